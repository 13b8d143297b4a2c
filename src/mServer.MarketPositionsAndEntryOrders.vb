' Sends new market positions and new pending entry orders through the trading service, then
' reports each outcome on whichever calling form was supplied. Each method awaits one service call
' and checks its form parameters in a fixed order. Only the first form that is not Nothing is
' handled, and all of its UI work runs inside that form's InvokeIfRequired. The result is read in
' three layers: a Nothing result, a result whose Success is False (its own Message is shown), and
' a successful result whose Data entries are joined into one text that picks the failure or
' success path. The result is disposed and its captured variable cleared only after every read of
' it, and the PriroVel and legacy-view forms are unfrozen whichever way the call ended.
Partial Module mServer
    ''' <summary>
    ''' Being an Async Sub, this returns to its caller at the first Await and cannot itself be
    ''' awaited, so the caller learns the outcome only through the form updates below. Pass Nothing
    ''' for the forms that are not in play.
    ''' </summary>
    Public Async Sub CallNewMarketPosition(model As NewMarketModel, CallerForm As frmMarketTrading, generalCallerForm As Form, PriroVelCallerForm As frmPriroVelBuySellOrders, LegacyViewCallerForm As frmLegacyViewMarketTrading)

        ' The awaited call completes before any form is touched, so every branch below sees the
        ' whole result, which may itself be Nothing.
        Dim result = Await _LannoVia.TradingService.NewMarketPositionAsync(model)

        ' Precedence is CallerForm, then generalCallerForm, then PriroVelCallerForm, then
        ' LegacyViewCallerForm; if all four are Nothing the result is fetched but nothing is shown
        ' or played.
        If CallerForm IsNot Nothing Then

            ' The frmMarketTrading and general-form branches report through popups and general
            ' messages rather than a note label, and neither unfreezes any controls afterwards.
            CallerForm.InvokeIfRequired(Sub()

                                            If result IsNot Nothing Then

                                                ' Success here means the service call itself went
                                                ' through; each order's own outcome is in the Data
                                                ' entries examined next, while a False Success shows
                                                ' result.Message as a whole.
                                                If result.Success Then

                                                    Dim message As String = ""


                                                    If result.Data IsNot Nothing Then


                                                        ' Entries are joined in order, separated by a blank
                                                        ' line, and each is prefixed with its currency name
                                                        ' when symbolsDic holds the PosCurrencyId; otherwise
                                                        ' the name is simply left out.
                                                        For Each itemre As NewMarketResult In result.Data


                                                            Dim tmpCurName As String = ""
                                                            If symbolsDic.ContainsKey(itemre.PosCurrencyId) Then
                                                                tmpCurName = symbolsDic(itemre.PosCurrencyId).CurrencyName
                                                            End If
                                                            Dim tmpmessage = itemre.Message


                                                            If message = "" Then
                                                                ' An entry whose text passes
                                                                ' IsErrorContainsSuccessMessage is kept as " -
                                                                ' text", and any other entry is worded as a failure
                                                                ' reason. For example, a first entry for a currency
                                                                ' named N with a non-success text T gives "N
                                                                ' Position was not opened successfully due to T."
                                                                message = IIf(tmpCurName = "", "", tmpCurName) & IIf(IsErrorContainsSuccessMessage(tmpmessage), $" - {tmpmessage}", " Position was not opened successfully due to " & tmpmessage) & "."
                                                            Else
                                                                ' Later entries follow two line breaks. Here a space
                                                                ' is added after the currency name, before the
                                                                ' branch text, which starts with its own space.
                                                                message = message + vbNewLine + vbNewLine & IIf(tmpCurName = "", "", tmpCurName & " ") & IIf(IsErrorContainsSuccessMessage(tmpmessage), $" - {tmpmessage}", " Position was not opened successfully due to " & tmpmessage) & "."
                                                            End If
                                                        Next

                                                    End If


                                                    ' The check runs once on the combined text, not per
                                                    ' entry, so with several entries the outcome follows
                                                    ' what IsErrorContainsSuccessMessage finds in the
                                                    ' joined string. An empty message, from Data being
                                                    ' Nothing or having no entries, falls to the success
                                                    ' branch.
                                                    If Not (IsErrorContainsSuccessMessage(message)) AndAlso message <> "" Then

                                                        ShowPopupMessage(message, "", False)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    Else
                                                        ' The success path also covers the empty-message
                                                        ' case, so a successful call with no entries still
                                                        ' plays the deal sound and runs the after-trade
                                                        ' step.
                                                        PlaySound(Sounds_Enum.AddDeal)


                                                        ' The message is lowercased before the search, so
                                                        ' the marker can match only if its own letters are
                                                        ' lowercase. A match reports the first form's
                                                        ' currency as CloseFromOutside; otherwise it is
                                                        ' reported as a new trade.
                                                        If message.ToLower.Contains(cGeneralStrings.PhysicalCloseMarketSuccessMessage) Then
                                                            ' Only the first item of MultiNewMarketForm supplies
                                                            ' the currency, even when several forms were sent.
                                                            ' The null-conditional chain yields Nothing when
                                                            ' model or the list is Nothing.
                                                            ProccessPhysicalAfterTradeMessage(model?.MultiNewMarketForm?.First?.PosCurrencyId, PhysicalAfterTradeAction_Enum.CloseFromOutside, generalCallerForm)
                                                        Else
                                                            ProccessPhysicalAfterTradeMessage(model?.MultiNewMarketForm?.First?.PosCurrencyId, PhysicalAfterTradeAction_Enum.NewTrade, generalCallerForm)
                                                        End If
                                                    End If


                                                Else
                                                    ' A failed call shows the service's own Message
                                                    ' instead of any per-entry texts.
                                                    ShowGeneralMessage(result.Message)
                                                    PlaySound(Sounds_Enum.Failed)
                                                End If


                                                ' Dispose comes last because Data and Message must
                                                ' be read first. Clearing result also drops the
                                                ' reference held by the lambda's captured variable.
                                                result.Dispose()
                                                result = Nothing


                                            Else
                                                ' Reached when the service returned Nothing, so
                                                ' there is neither a Message nor Data to show.
                                                ShowGeneralMessage("Unable To Make New Market Position, Please Try Again Later.")
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                        End Sub)


        ElseIf generalCallerForm IsNot Nothing Then

            ' Same handling as the frmMarketTrading branch, used only when that form was not
            ' given. The texts, sounds and after-trade calls match it line for line.
            generalCallerForm.InvokeIfRequired(Sub()

                                                   If result IsNot Nothing Then

                                                       If result.Success Then

                                                           Dim message As String = ""


                                                           If result.Data IsNot Nothing Then


                                                               ' As above, each entry gets its currency name when
                                                               ' symbolsDic knows it, and entries are separated by
                                                               ' a blank line.
                                                               For Each itemre As NewMarketResult In result.Data


                                                                   Dim tmpCurName As String = ""
                                                                   If symbolsDic.ContainsKey(itemre.PosCurrencyId) Then
                                                                       tmpCurName = symbolsDic(itemre.PosCurrencyId).CurrencyName
                                                                   End If
                                                                   Dim tmpmessage = itemre.Message


                                                                   If message = "" Then
                                                                       message = IIf(tmpCurName = "", "", tmpCurName) & IIf(IsErrorContainsSuccessMessage(tmpmessage), $" - {tmpmessage}", " Position was not opened successfully due to " & tmpmessage) & "."
                                                                   Else
                                                                       message = message + vbNewLine + vbNewLine & IIf(tmpCurName = "", "", tmpCurName & " ") & IIf(IsErrorContainsSuccessMessage(tmpmessage), $" - {tmpmessage}", " Position was not opened successfully due to " & tmpmessage) & "."
                                                                   End If
                                                               Next

                                                           End If


                                                           ' An empty or success-bearing combined text goes to
                                                           ' the success branch. Any other text is shown in a
                                                           ' popup.
                                                           If Not (IsErrorContainsSuccessMessage(message)) AndAlso message <> "" Then

                                                               ShowPopupMessage(message, "", False)
                                                               PlaySound(Sounds_Enum.Failed)
                                                           Else
                                                               PlaySound(Sounds_Enum.AddDeal)


                                                               ' Like the first branch, this reports a close as
                                                               ' CloseFromOutside, whereas the PriroVel and
                                                               ' legacy-view branches report CloseTrade.
                                                               If message.ToLower.Contains(cGeneralStrings.PhysicalCloseMarketSuccessMessage) Then
                                                                   ProccessPhysicalAfterTradeMessage(model?.MultiNewMarketForm?.First?.PosCurrencyId, PhysicalAfterTradeAction_Enum.CloseFromOutside, generalCallerForm)
                                                               Else
                                                                   ProccessPhysicalAfterTradeMessage(model?.MultiNewMarketForm?.First?.PosCurrencyId, PhysicalAfterTradeAction_Enum.NewTrade, generalCallerForm)
                                                               End If
                                                           End If


                                                       Else
                                                           ShowGeneralMessage(result.Message)
                                                           PlaySound(Sounds_Enum.Failed)
                                                       End If


                                                       result.Dispose()
                                                       result = Nothing


                                                   Else
                                                       ShowGeneralMessage("Unable To Make New Market Position, Please Try Again Later.")
                                                       PlaySound(Sounds_Enum.Failed)
                                                   End If

                                               End Sub)


        ElseIf PriroVelCallerForm IsNot Nothing Then

            ' The PriroVel branch writes to the form's lblNote instead of general messages, and
            ' its texts carry no currency names.
            PriroVelCallerForm.InvokeIfRequired(Sub()

                                                   If result IsNot Nothing Then

                                                       If result.Success Then
                                                           Dim message As String = ""


                                                           If result.Data IsNot Nothing Then

                                                               ' Each entry's text ends with a period. When the
                                                               ' model carried more than one form, " - " plus
                                                               ' GetUserNodeName for the entry's UserId is placed
                                                               ' before that period, so two forms give "T1 -
                                                               ' name1." and "T2 - name2." separated by a blank
                                                               ' line.
                                                               For Each itemre As NewMarketResult In result.Data


                                                                   Dim tmpmessage = itemre.Message

                                                                   If message = "" Then
                                                                       message = tmpmessage & IIf(model.MultiNewMarketForm.Count > 1, $" - {GetUserNodeName(itemre.UserId, False, False)}.", ".")
                                                                   Else
                                                                       message = message + vbNewLine + vbNewLine + tmpmessage & IIf(model.MultiNewMarketForm.Count > 1, $" - {GetUserNodeName(itemre.UserId, False, False)}.", ".")
                                                                   End If
                                                               Next

                                                           End If


                                                           ' Failures of a multi-form order go to a popup,
                                                           ' because the combined text holds one part per user.
                                                           ' A single-form failure goes to the note label with
                                                           ' SetNote's False flag, which the success path sets
                                                           ' to True.
                                                           If Not (IsErrorContainsSuccessMessage(message)) AndAlso message <> "" Then
                                                               If model.MultiNewMarketForm.Count > 1 Then
                                                                   ShowPopupMessage(message, "", False)
                                                               Else
                                                                   SetNote(PriroVelCallerForm.lblNote, message, False)
                                                               End If

                                                               PlaySound(Sounds_Enum.Failed)
                                                           Else

                                                               Dim finalMessage$

                                                               ' Here message is either empty or has passed the
                                                               ' success check. A non-empty message is shown as the
                                                               ' service worded it, while an empty one, from no
                                                               ' Data entries, gets a text built from the first
                                                               ' form.
                                                               If IsErrorContainsSuccessMessage(message) Then
                                                                   finalMessage = message
                                                               Else
                                                                   Dim posCurrencyName As String = GetCurrencyName(model?.MultiNewMarketForm?.First?.PosCurrencyId)
                                                                   ' For example, currency name N and PosAmount 1000
                                                                   ' give "N Position Successfully Taken With 1000
                                                                   ' Amount."; a Nothing amount from the
                                                                   ' null-conditional chain concatenates as an empty
                                                                   ' string.
                                                                   finalMessage = posCurrencyName & " Position Successfully Taken With " & model?.MultiNewMarketForm?.First?.PosAmount & " Amount."
                                                               End If

                                                               SetNote(PriroVelCallerForm.lblNote, finalMessage, True)
                                                               PlaySound(Sounds_Enum.AddDeal)


                                                               ' The lowercase marker test is the same as in the
                                                               ' general branches, but a match is reported as
                                                               ' CloseTrade against this form.
                                                               If message.ToLower.Contains(cGeneralStrings.PhysicalCloseMarketSuccessMessage) Then
                                                                   ProccessPhysicalAfterTradeMessage(model?.MultiNewMarketForm?.First?.PosCurrencyId, PhysicalAfterTradeAction_Enum.CloseTrade, PriroVelCallerForm)
                                                               Else
                                                                   ProccessPhysicalAfterTradeMessage(model?.MultiNewMarketForm?.First?.PosCurrencyId, PhysicalAfterTradeAction_Enum.NewTrade, PriroVelCallerForm)
                                                               End If


                                                           End If


                                                       Else
                                                           ' A failed call shows result.Message in the note
                                                           ' label rather than a popup.
                                                           SetNote(PriroVelCallerForm.lblNote, result.Message, False)
                                                           PlaySound(Sounds_Enum.Failed)
                                                       End If


                                                       ' Disposed only after result.Message and result.Data
                                                       ' are no longer needed, for the same reason as in
                                                       ' the branches above.
                                                       result.Dispose()
                                                       result = Nothing


                                                   Else
                                                       ' Reached only for a Nothing result, and this text
                                                       ' is written to the label instead of a general
                                                       ' message.
                                                       SetNote(PriroVelCallerForm.lblNote, "Unable To Make New Market Position, Please Try Again Later.", False)
                                                       PlaySound(Sounds_Enum.Failed)
                                                   End If


                                                   ' Placed after the whole If, so it runs for a
                                                   ' Nothing result, a failed call and a success alike.
                                                   ' Moving it inside one branch would leave the form's
                                                   ' controls frozen on the others.
                                                   PriroVelCallerForm.FreezeUnFreezeControls(False)

                                               End Sub)


        ElseIf LegacyViewCallerForm IsNot Nothing Then

            ' The legacy-view branch mirrors the PriroVel one: it uses the note label, adds user
            ' names for multi-form orders, builds the same fallback success text and unfreezes at
            ' the end.
            LegacyViewCallerForm.InvokeIfRequired(Sub()

                                                      If result IsNot Nothing Then

                                                          If result.Success Then
                                                              Dim message As String = ""


                                                              If result.Data IsNot Nothing Then

                                                                  For Each itemre As NewMarketResult In result.Data


                                                                      Dim tmpmessage = itemre.Message

                                                                      If message = "" Then
                                                                          ' With a single form only "." is appended, so one
                                                                          ' entry T reads "T."; with more forms the user node
                                                                          ' name for itemre.UserId goes before the period.
                                                                          message = tmpmessage & IIf(model.MultiNewMarketForm.Count > 1, $" - {GetUserNodeName(itemre.UserId, False, False)}.", ".")
                                                                      Else
                                                                          message = message + vbNewLine + vbNewLine + tmpmessage & IIf(model.MultiNewMarketForm.Count > 1, $" - {GetUserNodeName(itemre.UserId, False, False)}.", ".")
                                                                      End If
                                                                  Next

                                                              End If


                                                              ' The same rule as in the PriroVel branch applies: a
                                                              ' non-empty text without the success marker is a
                                                              ' failure, shown in a popup for multi-form orders
                                                              ' and on the label otherwise.
                                                              If Not (IsErrorContainsSuccessMessage(message)) AndAlso message <> "" Then
                                                                  If model.MultiNewMarketForm.Count > 1 Then
                                                                      ShowPopupMessage(message, "", False)
                                                                  Else
                                                                      SetNote(LegacyViewCallerForm.lblNote, message, False)
                                                                  End If

                                                                  PlaySound(Sounds_Enum.Failed)
                                                              Else

                                                                  Dim finalMessage$
                                                                  ' A non-empty message that reaches this point passed
                                                                  ' the success check and is shown unchanged, so the
                                                                  ' built text below is used only when no entries came
                                                                  ' back.
                                                                  If IsErrorContainsSuccessMessage(message) Then
                                                                      finalMessage = message
                                                                  Else
                                                                      Dim posCurrencyName As String = GetCurrencyName(model?.MultiNewMarketForm?.First?.PosCurrencyId)
                                                                      finalMessage = posCurrencyName & " Position Successfully Taken With " & model?.MultiNewMarketForm?.First?.PosAmount & " Amount."
                                                                  End If


                                                                  SetNote(LegacyViewCallerForm.lblNote, finalMessage, True)
                                                                  PlaySound(Sounds_Enum.AddDeal)

                                                                  ' A close found in the lowercased text is reported
                                                                  ' as CloseTrade with this form as the target;
                                                                  ' anything else is reported as NewTrade.
                                                                  If message.ToLower.Contains(cGeneralStrings.PhysicalCloseMarketSuccessMessage) Then
                                                                      ProccessPhysicalAfterTradeMessage(model?.MultiNewMarketForm?.First?.PosCurrencyId, PhysicalAfterTradeAction_Enum.CloseTrade, LegacyViewCallerForm)
                                                                  Else
                                                                      ProccessPhysicalAfterTradeMessage(model?.MultiNewMarketForm?.First?.PosCurrencyId, PhysicalAfterTradeAction_Enum.NewTrade, LegacyViewCallerForm)
                                                                  End If

                                                              End If


                                                          Else
                                                              SetNote(LegacyViewCallerForm.lblNote, result.Message, False)
                                                              PlaySound(Sounds_Enum.Failed)
                                                          End If


                                                          result.Dispose()
                                                          result = Nothing


                                                      Else
                                                          SetNote(LegacyViewCallerForm.lblNote, "Unable To Make New Market Position, Please Try Again Later.", False)
                                                          PlaySound(Sounds_Enum.Failed)
                                                      End If


                                                      ' Runs after every outcome, matching the PriroVel
                                                      ' branch, so the legacy form is never left frozen by
                                                      ' this call.
                                                      LegacyViewCallerForm.FreezeUnFreezeControls(False)

                                                  End Sub)
        End If


    End Sub

    ''' <summary>
    ''' Uses the same caller precedence as CallNewMarketPosition but has no general-form parameter:
    ''' frmMarketTrading first, then PriroVel, then legacy view, and each reports on its own
    ''' lblNote. It also returns at the Await and cannot be awaited.
    ''' </summary>
    Public Async Sub CallNewEntryOrder(model As NewEntryOrderModel, CallerForm As frmMarketTrading, PriroVelCallerForm As frmPriroVelBuySellOrders, LegacyViewCallerForm As frmLegacyViewMarketTrading)

        ' Awaited before any form is touched, so result is complete, or Nothing, by the time a
        ' branch reads it.
        Dim result = Await _LannoVia.TradingService.NewEntryOrderAsync(model)

        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(Sub()
                                            If result IsNot Nothing Then

                                                If result.Success Then
                                                    Dim message As String = ""
                                                    ' Entries are joined on one line with single spaces,
                                                    ' unlike the blank-line separation used for market
                                                    ' positions, so texts A and B read "A. B.".
                                                    If result.Data IsNot Nothing Then

                                                        For Each itemre As NewEntryOrderResult In result.Data

                                                            ' Each entry's text is added to message, separated
                                                            ' by a space. Because "." is
                                                            ' always appended, any returned entry leads to the
                                                            ' failure branch. Success is shown only when Data is
                                                            ' Nothing or empty.
                                                            message &= If(message = "", "", " ") & itemre.Message & "."

                                                        Next

                                                    End If


                                                    ' Here any non-empty text counts as failure; unlike
                                                    ' the market path, no success marker is looked for.
                                                    If message <> "" Then
                                                        SetNote(CallerForm.lblNote, message, False)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    Else

                                                        ' The success text is fixed and names no currency or
                                                        ' amount, since no entries came back to describe the
                                                        ' order.
                                                        SetNote(CallerForm.lblNote, "Pending Order Successfully Taken.", True)
                                                        PlaySound(Sounds_Enum.AddEntrySLTP)

                                                        ' Only this frmMarketTrading branch goes further:
                                                        ' when CloseMarketTradingOnSuccess is set, the form
                                                        ' also receives the same success text through
                                                        ' HandleSuccessOpenButton.
                                                        If CloseMarketTradingOnSuccess Then CallerForm.HandleSuccessOpenButton("Pending Order Successfully Taken.")

                                                    End If


                                                Else
                                                    ' A False Success shows the service's own Message on
                                                    ' the label, with SetNote's False flag.
                                                    SetNote(CallerForm.lblNote, result.Message, False)
                                                    PlaySound(Sounds_Enum.Failed)
                                                End If

                                                ' Disposal follows every read of result, and the
                                                ' captured variable is cleared with it.
                                                result.Dispose()
                                                result = Nothing

                                            Else
                                                SetNote(CallerForm.lblNote, "Unable To Make Pending Order, Please Try Again Later.", False)
                                                PlaySound(Sounds_Enum.Failed)
                                            End If


                                            ' frmMarketTrading re-enables its enter-market
                                            ' controls, rather than calling the
                                            ' FreezeUnFreezeControls used by the other two forms.
                                            ' It sits outside the result checks, so it runs on
                                            ' every outcome.
                                            CallerForm.FreezeUnFreezeEnterMarketControls(False)

                                        End Sub)


        ElseIf PriroVelCallerForm IsNot Nothing Then

            ' Handled like the frmMarketTrading branch, with the same texts and sounds, but
            ' without the HandleSuccessOpenButton step.
            PriroVelCallerForm.InvokeIfRequired(Sub()
                                                   If result IsNot Nothing Then

                                                       If result.Success Then
                                                           Dim message As String = ""
                                                           If result.Data IsNot Nothing Then

                                                               For Each itemre As NewEntryOrderResult In result.Data

                                                                   ' Each entry's text is added to message, separated
                                                                   ' by a space. Because "." is
                                                                   ' always appended, any returned entry leads to the
                                                                   ' failure branch. Success is shown only when Data is
                                                                   ' Nothing or empty.
                                                                   message &= If(message = "", "", " ") & itemre.Message & "."

                                                               Next

                                                           End If


                                                           ' Any text built from entries is treated as a
                                                           ' failure and shown on the PriroVel label.
                                                           If message <> "" Then
                                                               SetNote(PriroVelCallerForm.lblNote, message, False)
                                                               PlaySound(Sounds_Enum.Failed)
                                                           Else

                                                               SetNote(PriroVelCallerForm.lblNote, "Pending Order Successfully Taken.", True)
                                                               PlaySound(Sounds_Enum.AddEntrySLTP)

                                                           End If


                                                       Else
                                                           SetNote(PriroVelCallerForm.lblNote, result.Message, False)
                                                           PlaySound(Sounds_Enum.Failed)
                                                       End If

                                                       result.Dispose()
                                                       result = Nothing

                                                   Else
                                                       SetNote(PriroVelCallerForm.lblNote, "Unable To Make Pending Order, Please Try Again Later.", False)
                                                       PlaySound(Sounds_Enum.Failed)
                                                   End If


                                                   ' Sits after all three outcomes, so the PriroVel
                                                   ' form's controls are released whichever way the
                                                   ' call ended.
                                                   PriroVelCallerForm.FreezeUnFreezeControls(False)

                                               End Sub)


        ElseIf LegacyViewCallerForm IsNot Nothing Then
            ' The legacy-view branch repeats the PriroVel handling for pending orders against its
            ' own note label.
            LegacyViewCallerForm.InvokeIfRequired(Sub()
                                                      If result IsNot Nothing Then

                                                          If result.Success Then
                                                              Dim message As String = ""
                                                              If result.Data IsNot Nothing Then

                                                                  For Each itemre As NewEntryOrderResult In result.Data

                                                                      ' Each entry's text is added to message, separated
                                                                      ' by a space. Because "." is
                                                                      ' always appended, any returned entry leads to the
                                                                      ' failure branch. Success is shown only when Data is
                                                                      ' Nothing or empty.
                                                                      message &= If(message = "", "", " ") & itemre.Message & "."

                                                                  Next

                                                              End If


                                                              ' As in the other branches, any joined entry text
                                                              ' means failure here, and only an empty text reports
                                                              ' success.
                                                              If message <> "" Then
                                                                  SetNote(LegacyViewCallerForm.lblNote, message, False)
                                                                  PlaySound(Sounds_Enum.Failed)
                                                              Else

                                                                  SetNote(LegacyViewCallerForm.lblNote, "Pending Order Successfully Taken.", True)
                                                                  PlaySound(Sounds_Enum.AddEntrySLTP)

                                                              End If


                                                          Else
                                                              SetNote(LegacyViewCallerForm.lblNote, result.Message, False)
                                                              PlaySound(Sounds_Enum.Failed)
                                                          End If

                                                          result.Dispose()
                                                          result = Nothing

                                                      Else
                                                          SetNote(LegacyViewCallerForm.lblNote, "Unable To Make Pending Order, Please Try Again Later.", False)
                                                          PlaySound(Sounds_Enum.Failed)
                                                      End If


                                                      ' Runs after every outcome, including a Nothing
                                                      ' result, so the legacy form's controls are
                                                      ' re-enabled in each case.
                                                      LegacyViewCallerForm.FreezeUnFreezeControls(False)

                                                  End Sub)
        End If


    End Sub

End Module
