' Sends exit-order, manual-close, market-close and close-by-hedge requests to
' _LannoVia.TradingService and reports each outcome on the form that started the request. Every
' method follows the same path. It gets a MultiRows result and passes it to the first non-Nothing
' caller form through that form's InvokeIfRequired. Inside the callback a missing result gives a
' fixed "try again later" text, an unsuccessful result shows its top-level Message, and a
' successful result is judged by the per-position messages in its Data rows. The result is
' disposed after it is read, and several paths end by unfreezing the caller's controls so the user
' can act again.
Imports ARK.Web.API.Results
Imports ARK.Web.API.Models
Imports Cyvotec.Web.API.Models

Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.Runtime.InteropServices.WindowsRuntime

Partial Module mServer

    ''' <summary>
    ''' Creating New Exit Order, Stop Loss Or Take Profit
    ''' </summary>
    ''' <param name="model">Contains the new exit order models</param>
    ''' <param name="CallerForm">Contains the caller from</param>
    ''' <param name="oneClickCallerForm">Specifies the sender market trading form of one click trading</param>
    Public Async Sub CallNewExitOrder(ByVal model As NewExitOrderModel, ByVal CallerForm As frmExitOrder, ByVal oneClickCallerForm As frmMarketTrading)

        ' Code after this Await runs only once the service replies. Because the method is an Async
        ' Sub, a caller cannot await its completion or catch an exception from the service call
        ' through a Task.
        Dim result As MultiRows(Of NewExitOrderResult) = Await _LannoVia.TradingService.NewExitOrderAsync(model)

        ' Only one form is notified. CallerForm is used when both forms are given. When both are
        ' Nothing, the result produces no note, no sound and no Dispose call.
        If CallerForm IsNot Nothing Then
            ' All label and sound updates for this form happen inside the lambda passed to
            ' InvokeIfRequired. The lambda captures the variable result, so the Dispose call and
            ' the Nothing assignment at its end act on the same reference that is read here.
            CallerForm.InvokeIfRequired(Sub()
                                            ' A Nothing result means the service returned no
                                            ' result object, so the fixed retry text is shown and
                                            ' no server message is available.
                                            If result IsNot Nothing Then
                                                ' Success = True does not by itself mean the orders
                                                ' were placed. Rows in Data that carry messages are
                                                ' still treated as failures below.
                                                If result.Success = True Then
                                                    Dim msg As String = ""

                                                    If result.Data IsNot Nothing Then
                                                        ' Each row's message plus "." is added to msg,
                                                        ' separated by a space, so the note shows every row.
                                                        ' Any row makes msg non-empty, even one whose
                                                        ' Message is Nothing (it becomes "."). The success
                                                        ' note therefore appears only when Data is Nothing
                                                        ' or empty.
                                                        For Each exitOrderResult As NewExitOrderResult In result.Data
                                                            ' Worked example: two rows with messages "Price too
                                                            ' close" and "Invalid lot" leave msg = "Price too
                                                            ' close. Invalid lot.", which is shown as a failure
                                                            ' note.
                                                            msg &= If(msg = "", "", " ") & exitOrderResult.Message & "."
                                                        Next
                                                    End If

                                                    ' An empty msg is the only route to the success note
                                                    ' and the AddEntrySLTP sound.
                                                    If msg = "" Then
                                                        ' The third argument of SetNote is True for success
                                                        ' notes and False for failure notes everywhere in
                                                        ' this file.
                                                        SetNote(CallerForm.lblNote, "SL/TP Order Successfully Taken.", True)
                                                        PlaySound(Sounds_Enum.AddEntrySLTP)
                                                        ' When the CloseMarketTradingOnSuccess setting is
                                                        ' True, the form's success handler receives the same
                                                        ' text that was just put in the note.
                                                        If CloseMarketTradingOnSuccess = True Then
                                                            CallerForm.HandleSuccessButton("SL/TP Order Successfully Taken.")
                                                        End If
                                                    Else
                                                        ' The joined row messages become the note text, so
                                                        ' one failing row among several still makes the
                                                        ' whole request read as failed.
                                                        SetNote(CallerForm.lblNote, msg, False)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    End If

                                                Else
                                                    ' When Success is False the rows in Data are not
                                                    ' examined. Only the result's own Message is shown.
                                                    SetNote(CallerForm.lblNote, result.Message, False)
                                                    PlaySound(Sounds_Enum.Failed)
                                                End If

                                                ' Dispose runs for every non-Nothing result, whether
                                                ' it succeeded or not, and only after the last read
                                                ' of Data and Message. Moving a read below this line
                                                ' would access a disposed object.
                                                result.Dispose()
                                                result = Nothing
                                            Else
                                                SetNote(CallerForm.lblNote, "Unable To Make SL/TP Order, Please Try Again Later.", False)
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                            ' This call sits outside the result checks, so the
                                            ' exit-order form's controls are unfrozen on every
                                            ' outcome, including a Nothing result.
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        ElseIf oneClickCallerForm IsNot Nothing Then
            ' One-click path. It makes the same decision as the exit-order path, but notes go to
            ' lblCloseNote, a configured success calls HandleSuccessCloseButton, and this callback
            ' contains no FreezeUnFreezeControls call.
            oneClickCallerForm.InvokeIfRequired(Sub()
                                                    If result IsNot Nothing Then
                                                        If result.Success = True Then
                                                            Dim msg As String = ""

                                                            If result.Data IsNot Nothing Then
                                                                ' In the one-click path msg again joins every row's
                                                                ' message the same way. Any row means failure, and the
                                                                ' note is written to lblCloseNote.
                                                                For Each exitOrderResult As NewExitOrderResult In result.Data
                                                                    ' Same join as above. For example, one row with
                                                                    ' message "Rejected" gives msg = "Rejected." and a
                                                                    ' failure note on lblCloseNote.
                                                                    msg &= If(msg = "", "", " ") & exitOrderResult.Message & "."
                                                                Next
                                                            End If

                                                            If msg = "" Then
                                                                SetNote(oneClickCallerForm.lblCloseNote, "SL/TP Order Successfully Taken.", True)
                                                                PlaySound(Sounds_Enum.AddEntrySLTP)
                                                                If CloseMarketTradingOnSuccess = True Then
                                                                    ' This is reached only when msg is empty and
                                                                    ' CloseMarketTradingOnSuccess is True. It mirrors
                                                                    ' HandleSuccessButton on the exit-order form.
                                                                    oneClickCallerForm.HandleSuccessCloseButton("SL/TP Order Successfully Taken.")
                                                                End If
                                                            Else
                                                                SetNote(oneClickCallerForm.lblCloseNote, msg, False)
                                                                PlaySound(Sounds_Enum.Failed)
                                                            End If

                                                        Else
                                                            ' A request the service marks as unsuccessful shows
                                                            ' its top-level Message on the one-click form's
                                                            ' close note.
                                                            SetNote(oneClickCallerForm.lblCloseNote, result.Message, False)
                                                            PlaySound(Sounds_Enum.Failed)
                                                        End If

                                                        ' Disposal happens after every read of the result,
                                                        ' as in the exit-order path.
                                                        result.Dispose()
                                                        result = Nothing
                                                    Else
                                                        SetNote(oneClickCallerForm.lblCloseNote, "Unable To Make SL/TP Order, Please Try Again Later.", False)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    End If
                                                End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Manual Closing Position
    ''' </summary>
    ''' <param name="model">Contains the manual closing positions model</param>
    ''' <param name="settlementDic">Specifies the settlement dictionary</param>
    ''' <param name="withCommission">Checks if closing with commission</param>
    ''' <param name="CallerForm">Specifies the sender form of manual close position</param>
    ''' <param name="generalCallerForm">Specifies the sender of general forms</param>
    Public Async Function CallManualClosePosition(ByVal model As ManualCloseMarketModel, ByVal settlementDic As Dictionary(Of String, Settlement), ByVal withCommission As Boolean _
                                                , ByVal CallerForm As frmManualClosePosition, ByVal generalCallerForm As Form) As Task

        ' This method is an Async Function returning a Task, unlike the Subs in this file, so a
        ' caller can await it and observe an exception thrown by the service call.
        Dim result As MultiRows(Of ManualCloseMarketResult) = Await _LannoVia.TradingService.ManualClosePositionAsync(model)

        ' Dispatch rule: CallerForm is used first, generalCallerForm only when CallerForm is
        ' Nothing, and nothing is reported when both are Nothing.
        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(Sub()
                                            If result IsNot Nothing Then
                                                If result.Success = True Then
                                                    Dim msg As String = ""

                                                    If result.Data IsNot Nothing Then
                                                        ' Each row's message plus "." is added to msg, separated
                                                        ' by a space, and any row marks the close as failed on this
                                                        ' form. The success note requires Data to be Nothing
                                                        ' or empty.
                                                        For Each closeOpenPositionResult As ManualCloseMarketResult In result.Data
                                                            ' Example: a single row with message "Market closed"
                                                            ' gives msg = "Market closed.", so the manual-close
                                                            ' form shows a failure note instead of the success
                                                            ' text.
                                                            msg &= If(msg = "", "", " ") & closeOpenPositionResult.Message & "."
                                                        Next
                                                    End If

                                                    ' Success requires Data to produce no rows. The
                                                    ' CloseDeal sound plays only on this branch.
                                                    If msg = "" Then
                                                        SetNote(CallerForm.lblNote, "Position Successfully Closed.", True)
                                                        PlaySound(Sounds_Enum.CloseDeal)
                                                    Else
                                                        SetNote(CallerForm.lblNote, msg, False)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    End If

                                                Else
                                                    ' The top-level Message of an unsuccessful result is
                                                    ' shown as it is, and any Data rows are ignored.
                                                    SetNote(CallerForm.lblNote, result.Message, False)
                                                    PlaySound(Sounds_Enum.Failed)
                                                End If

                                                ' The result is disposed only after every field has
                                                ' been read. The variable is then cleared so the
                                                ' captured reference is not reused.
                                                result.Dispose()
                                                result = Nothing
                                            Else
                                                SetNote(CallerForm.lblNote, "Unable To Make Manual Close Position, Please Try Again Later.", False)
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                            ' Controls on the manual-close form are unfrozen after
                                            ' every outcome, because this call sits outside the
                                            ' result checks.
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        ElseIf generalCallerForm IsNot Nothing Then
            ' General-form path. Failures are listed in one popup keyed by ticket, and
            ' settlementDic is kept in step with the positions that were not reported as failed.
            generalCallerForm.InvokeIfRequired(Sub()
                                                   If result IsNot Nothing Then
                                                       If result.Success = True Then
                                                           Dim msg As String = ""

                                                           If result.Data IsNot Nothing Then
                                                               For Each closeOpenPositionResult As ManualCloseMarketResult In result.Data
                                                                   ' Each row names a position that did not close. Its
                                                                   ' OpenTicketId is both the label in the popup and
                                                                   ' the key removed from settlementDic.
                                                                   Dim openPosTickId As String = closeOpenPositionResult.OpenTicketId
                                                                   Dim errMsg As String = closeOpenPositionResult.Message

                                                                   ' Example: rows for T1 ("Market closed") and T2
                                                                   ' ("Timeout") build "Position T1 was not closed
                                                                   ' successfully due to Market closed." followed by a
                                                                   ' blank line and "Position T2 was not closed
                                                                   ' successfully due to Timeout.".
                                                                   If msg = "" Then
                                                                       msg = String.Concat("Position ", openPosTickId, " was not closed successfully due to ", errMsg, ".")
                                                                   Else
                                                                       msg = String.Concat(msg, vbCrLf & vbCrLf, "Position ", openPosTickId, " was not closed successfully due to ", errMsg, ".")
                                                                   End If

                                                                   'Remove this open position from the setttlement dictionary
                                                                   If settlementDic IsNot Nothing AndAlso settlementDic.ContainsKey(openPosTickId) Then
                                                                       ' settlementDic is the caller's own dictionary
                                                                       ' object, passed by reference value, so removals
                                                                       ' made here are visible to the caller after the
                                                                       ' callback runs.
                                                                       settlementDic.Remove(openPosTickId)
                                                                   End If
                                                               Next
                                                           End If

                                                           ' When no rows came back the outcome is silent apart
                                                           ' from the CloseDeal sound: no note and no popup
                                                           ' appear on a general form.
                                                           If msg = "" Then
                                                               PlaySound(Sounds_Enum.CloseDeal)
                                                           Else
                                                               ShowPopupMessage(msg, "", False)
                                                               PlaySound(Sounds_Enum.Failed)
                                                           End If

                                                           ' Saving happens after the loop, so only tickets
                                                           ' with no failure row are stored. Example: keys T1,
                                                           ' T2, T3 with a failure row for T2 save T1 and T3.
                                                           ' When every key was removed, or the dictionary is
                                                           ' Nothing, SaveSettlementDic is not called. It runs
                                                           ' even when the failure popup was shown.
                                                           If settlementDic IsNot Nothing AndAlso settlementDic.Count > 0 Then
                                                               SaveSettlementDic(settlementDic, withCommission, "")
                                                           End If
                                                       Else
                                                           ' A plain Form has no known note label, so this path
                                                           ' reports through ShowGeneralMessage, and row
                                                           ' failures go through ShowPopupMessage.
                                                           ShowGeneralMessage(result.Message)
                                                           PlaySound(Sounds_Enum.Failed)
                                                       End If

                                                       ' The result is disposed only after the row loop and
                                                       ' the settlement save have finished with its data.
                                                       result.Dispose()
                                                       result = Nothing
                                                   Else
                                                       ' A Nothing result leaves settlementDic untouched,
                                                       ' because the removal and save steps are inside the
                                                       ' Success branch.
                                                       ShowGeneralMessage("Unable To Make Manual Close Position, Please Try Again Later.")
                                                       PlaySound(Sounds_Enum.Failed)
                                                   End If
                                               End Sub)
        End If

    End Function

    ''' <summary>
    ''' Closing Market Order
    ''' </summary>
    ''' <param name="model">Contains the close market order models</param>
    ''' <param name="CallerForm">Specifies the market trading form</param>
    ''' <param name="generalCallerForm">Specifies the general form</param>
    ''' <param name="LegacyViewCallerForm">Specifies the legacy view form</param>
    Public Async Sub CallMarketClosePosition(ByVal model As CloseMarketModel, ByVal CallerForm As frmMarketTrading _
                                                                      , ByVal generalCallerForm As Form _
                                                                      , ByVal LegacyViewCallerForm As frmLegacyViewMarketTrading)

        ' openTicketId is taken from the first MultiCloseMarket entry only. With several entries,
        ' later tickets are not named in the success text. With no entries it stays empty. model
        ' and MultiCloseMarket must not be Nothing, because Count is read without a check.
        Dim openTicketId As String = ""
        If model.MultiCloseMarket.Count > 0 Then
            openTicketId = model.MultiCloseMarket.First.OpenTicketId
        End If
        ' The currency id is looked up before the close request is sent. It is the value later
        ' passed to ProccessPhysicalAfterTradeMessage on the success branches.
        Dim currencyId As Long = mGeneral.GetOpenPositionCurrencyId(openTicketId)
        ' Code after this Await runs once the service replies. The Async Sub gives the caller no
        ' Task to await.
        Dim result As MultiRows(Of CloseMarketResult) = Await _LannoVia.TradingService.MarketClosePositionAsync(model)

        ' Dispatch order is CallerForm, then generalCallerForm, then LegacyViewCallerForm. Only
        ' the first non-Nothing form is notified.
        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(Sub()
                                            If result IsNot Nothing Then
                                                If result.Success = True Then
                                                    Dim msg As String = ""

                                                    If result.Data IsNot Nothing Then
                                                        For Each closeOpenPositionResult As CloseMarketResult In result.Data
                                                            ' msg is overwritten on each pass, so only the last
                                                            ' row's message survives. Example: rows "Closed" and
                                                            ' "Rejected" leave msg = "Rejected.".
                                                            msg = closeOpenPositionResult.Message & "."
                                                        Next
                                                    End If

                                                    ' Failure needs a non-empty msg that
                                                    ' IsErrorContainsSuccessMessage does not accept. An
                                                    ' empty msg (no rows) and a message it accepts both
                                                    ' go to the success branch.
                                                    If mGeneral.IsErrorContainsSuccessMessage(msg) = False AndAlso msg <> "" Then
                                                        SetNote(CallerForm.lblCloseNote, msg, False)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    Else
                                                        Dim notification As String
                                                        ' A server message that
                                                        ' IsErrorContainsSuccessMessage accepts is shown
                                                        ' exactly as received. Otherwise a generic text is
                                                        ' built. Example: openTicketId "T9" gives "Position
                                                        ' T9 was successfully closed.", and an empty id
                                                        ' gives "Position was successfully closed.".
                                                        If mGeneral.IsErrorContainsSuccessMessage(msg) Then
                                                            notification = msg
                                                        Else
                                                            notification = "Position " & IIf(openTicketId = "", "", openTicketId & " ") & "was successfully closed."
                                                        End If
                                                        SetNote(CallerForm.lblCloseNote, notification, True)
                                                        PlaySound(Sounds_Enum.CloseDeal)

                                                        If CloseMarketTradingOnSuccess = True Then
                                                            ' HandleSuccessCloseButton gets the same
                                                            ' notification text that the note shows. It runs
                                                            ' only when CloseMarketTradingOnSuccess is True.
                                                            CallerForm.HandleSuccessCloseButton(notification)
                                                        End If
                                                        ' After-trade processing runs only on the success
                                                        ' branch. It uses the currency id captured before
                                                        ' the request and the CloseTrade action.
                                                        mGeneral.ProccessPhysicalAfterTradeMessage(currencyId, PhysicalAfterTradeAction_Enum.CloseTrade, CallerForm)
                                                    End If

                                                Else
                                                    ' An unsuccessful result shows its top-level Message
                                                    ' on lblCloseNote, and after-trade processing is
                                                    ' skipped.
                                                    SetNote(CallerForm.lblCloseNote, result.Message, False)
                                                    PlaySound(Sounds_Enum.Failed)
                                                End If

                                                result.Dispose()
                                                result = Nothing
                                            Else
                                                SetNote(CallerForm.lblCloseNote, "Unable To Make Market Close Position, Please Try Again Later.", False)
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                            ' The exit-market controls are unfrozen on every
                                            ' outcome, because this call sits outside the result
                                            ' checks.
                                            CallerForm.FreezeUnFreezeExitMarketControls(False)

                                        End Sub)
        ElseIf generalCallerForm IsNot Nothing Then
            ' General-form path. Unlike the market form, every row is reported with its ticket id,
            ' and failure is decided per row instead of from the last message.
            generalCallerForm.InvokeIfRequired(Sub()
                                                   If result IsNot Nothing Then
                                                       If result.Success = True Then
                                                           Dim msg As String = ""

                                                           ' hasFailedRow is needed because msg is non-empty
                                                           ' even for rows whose message reads as success, so
                                                           ' msg alone cannot tell success from failure here.
                                                           Dim hasFailedRow As Boolean = False
                                                           If result.Data IsNot Nothing Then
                                                               For Each closeOpenPositionResult As CloseMarketResult In result.Data
                                                                   Dim openPosTickId As String = closeOpenPositionResult.OpenTicketId
                                                                   Dim errMsg As String = closeOpenPositionResult.Message
                                                                   If mGeneral.IsErrorContainsSuccessMessage(errMsg) = False Then hasFailedRow = True

                                                                   If msg = "" Then
                                                                       ' A row becomes "Position <id> - <message>." when
                                                                       ' IsErrorContainsSuccessMessage accepts its message,
                                                                       ' or "Position <id> was not closed successfully due
                                                                       ' to <message>." otherwise. Rows are separated by a
                                                                       ' blank line.
                                                                       msg = "Position " & openPosTickId & IIf(mGeneral.IsErrorContainsSuccessMessage(errMsg), String.Format(" - {0}", errMsg), " was not closed successfully due to " & errMsg) & "."
                                                                   Else
                                                                       ' Example: if T1's message is accepted and T2's ("No
                                                                       ' quote") is not, msg holds two paragraphs and
                                                                       ' hasFailedRow is True. The popup then shows both
                                                                       ' lines, including T1's success text.
                                                                       msg = msg & vbCrLf & vbCrLf & "Position " & openPosTickId & IIf(mGeneral.IsErrorContainsSuccessMessage(errMsg), String.Format(" - {0}", errMsg), " was not closed successfully due to " & errMsg) & "."
                                                                   End If
                                                               Next
                                                           End If

                                                           ' This check uses the per-row result, so the whole
                                                           ' batch takes one path: a single popup listing all
                                                           ' rows when any row failed, or the success sound plus
                                                           ' after-trade processing. An empty msg, which comes
                                                           ' from Nothing or empty Data, takes the success
                                                           ' path.
                                                           If hasFailedRow Then
                                                               ' The popup lists every row, success rows included,
                                                               ' whenever at least one row failed.
                                                               ShowPopupMessage(msg, "", False)
                                                               PlaySound(Sounds_Enum.Failed)
                                                           Else
                                                               PlaySound(Sounds_Enum.CloseDeal)
                                                               ' CloseFromOutside is the action passed for closes
                                                               ' reported on a general form. The market and legacy
                                                               ' forms pass CloseTrade.
                                                               mGeneral.ProccessPhysicalAfterTradeMessage(currencyId, PhysicalAfterTradeAction_Enum.CloseFromOutside, generalCallerForm)
                                                           End If

                                                       Else
                                                           ' An unsuccessful result is shown through
                                                           ' ShowGeneralMessage with its top-level Message. No
                                                           ' row text is built.
                                                           ShowGeneralMessage(result.Message)
                                                           PlaySound(Sounds_Enum.Failed)
                                                       End If

                                                       ' The result is disposed only after the row loop has
                                                       ' read every OpenTicketId and Message.
                                                       result.Dispose()
                                                       result = Nothing
                                                   Else
                                                       ShowGeneralMessage("Unable To Make Market Close Position, Please Try Again Later.")
                                                       PlaySound(Sounds_Enum.Failed)
                                                   End If

                                               End Sub)
        ElseIf LegacyViewCallerForm IsNot Nothing Then
            ' Legacy-view path. It makes the same last-row decision as the market form, but notes
            ' go to lblNote, HandleSuccessCloseButton is not called, and unfreezing uses
            ' FreezeUnFreezeControls.
            LegacyViewCallerForm.InvokeIfRequired(Sub()
                                                      If result IsNot Nothing Then
                                                          If result.Success = True Then
                                                              Dim msg As String = ""

                                                              If result.Data IsNot Nothing Then
                                                                  For Each closeOpenPositionResult As CloseMarketResult In result.Data
                                                                      ' Only the last row's message is kept here too, so
                                                                      ' the decision below depends on a single message.
                                                                      msg = closeOpenPositionResult.Message & "."
                                                                  Next
                                                              End If

                                                              If mGeneral.IsErrorContainsSuccessMessage(msg) = False AndAlso msg <> "" Then
                                                                  SetNote(LegacyViewCallerForm.lblNote, msg, False)
                                                                  PlaySound(Sounds_Enum.Failed)
                                                              Else
                                                                  Dim notification As String
                                                                  If mGeneral.IsErrorContainsSuccessMessage(msg) Then
                                                                      notification = msg
                                                                  Else
                                                                      ' The same generic text as on the market form is
                                                                      ' built from the first ticket id when no accepted
                                                                      ' server message is available.
                                                                      notification = "Position " & IIf(openTicketId = "", "", openTicketId & " ") & "was successfully closed."
                                                                  End If
                                                                  SetNote(LegacyViewCallerForm.lblNote, notification, True)
                                                                  PlaySound(Sounds_Enum.CloseDeal)
                                                                  ' After-trade processing on the legacy form also
                                                                  ' uses CloseTrade and the currency id captured
                                                                  ' before the request.
                                                                  mGeneral.ProccessPhysicalAfterTradeMessage(currencyId, PhysicalAfterTradeAction_Enum.CloseTrade, LegacyViewCallerForm)
                                                              End If

                                                          Else
                                                              ' The top-level Message of an unsuccessful result is
                                                              ' written to lblNote as a failure note.
                                                              SetNote(LegacyViewCallerForm.lblNote, result.Message, False)
                                                              PlaySound(Sounds_Enum.Failed)
                                                          End If

                                                          result.Dispose()
                                                          result = Nothing
                                                      Else
                                                          SetNote(LegacyViewCallerForm.lblNote, "Unable To Make Market Close Position, Please Try Again Later.", False)
                                                          PlaySound(Sounds_Enum.Failed)
                                                      End If

                                                      ' The legacy form's controls are unfrozen on every
                                                      ' outcome, because this call sits outside the result
                                                      ' checks.
                                                      LegacyViewCallerForm.FreezeUnFreezeControls(False)

                                                  End Sub)
        End If

    End Sub

    ''' <summary>
    ''' Closing Market Order By Hedge
    ''' </summary>
    ''' <param name="model">Contains the close by hedge models</param>
    ''' <param name="CallerForm">Specifies the market trading form</param>
    ''' <param name="generalCallerForm">Specifies the general forms</param>
    ''' <param name="LegacyViewCallerForm">Specifies the legacy view form</param>
    Public Sub CallMarketCloseByHedge(ByVal model As CloseMarketByHedgeModel, ByVal CallerForm As frmMarketTrading _
                                                                            , ByVal generalCallerForm As Form _
                                                                            , ByVal LegacyViewCallerForm As frmLegacyViewMarketTrading)

        ' The method is not Async. Result blocks the calling thread until the service task
        ' finishes, so the dispatch below always sees a finished result. A faulted task throws an
        ' AggregateException here, and no note is set.
        Dim result As MultiRows(Of CloseMarketByHedgeResult) = _LannoVia.TradingService.ClosePositionByHedgeAsync(model).Result

        ' Dispatch order matches CallMarketClosePosition: the market form first, then a general
        ' form, then the legacy view.
        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(Sub()
                                            If result IsNot Nothing Then
                                                If result.Success = True Then
                                                    Dim msg As String = ""

                                                    If result.Data IsNot Nothing Then
                                                        For Each closeMarketByHedgeResult As CloseMarketByHedgeResult In result.Data
                                                            ' Each row describes a hedge pair that did not
                                                            ' close: OpenTicketID1 and OpenTicketID2 are the two
                                                            ' positions and Message is the reason.
                                                            Dim ticketId As String = closeMarketByHedgeResult.OpenTicketID1
                                                            Dim ticketId2 As String = closeMarketByHedgeResult.OpenTicketID2
                                                            Dim errMsg As String = closeMarketByHedgeResult.Message

                                                            If msg = "" Then
                                                                ' Example: rows (T1, T2, "E1") and (T3, T4, "E2")
                                                                ' give "Positions T1 & T2 were not closed by hedge
                                                                ' successfully due to E1." followed by a blank line
                                                                ' and the same sentence for T3 & T4 with E2.
                                                                msg = String.Concat("Positions ", ticketId, " & ", ticketId2, " were not closed by hedge successfully due to ", errMsg, ".")
                                                            Else
                                                                msg = String.Concat(msg, vbCrLf & vbCrLf, "Positions ", ticketId, " & ", ticketId2, " were not closed by hedge successfully due to ", errMsg, ".")
                                                            End If
                                                        Next
                                                    End If

                                                    ' An empty msg, meaning no rows or Nothing Data, is
                                                    ' the only success case. Success text goes to
                                                    ' lblCloseNote.
                                                    If msg = "" Then
                                                        SetNote(CallerForm.lblCloseNote, "Positions closed by hedge successfully.", True)
                                                        PlaySound(Sounds_Enum.CloseDeal)

                                                        If CloseMarketTradingOnSuccess = True Then
                                                            CallerForm.HandleSuccessCloseButton("Positions closed by hedge successfully.")
                                                        End If
                                                    Else
                                                        ' On this form failures use a popup instead of
                                                        ' lblCloseNote, and the popup text may list several
                                                        ' pairs on separate paragraphs.
                                                        ShowPopupMessage(msg, "", False)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    End If

                                                Else
                                                    ' An unsuccessful result writes its top-level
                                                    ' Message to lblCloseNote, and the rows are ignored.
                                                    SetNote(CallerForm.lblCloseNote, result.Message, False)
                                                    PlaySound(Sounds_Enum.Failed)
                                                End If

                                                ' The result is disposed after all row fields have
                                                ' been read.
                                                result.Dispose()
                                                result = Nothing
                                            Else
                                                SetNote(CallerForm.lblCloseNote, "Unable To Make Close Positions By Hedge, Please Try Again Later.", False)
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                            ' The exit-market controls are unfrozen on every
                                            ' outcome, because this call sits outside the result
                                            ' checks.
                                            CallerForm.FreezeUnFreezeExitMarketControls(False)

                                        End Sub)
        ElseIf generalCallerForm IsNot Nothing Then
            ' General-form path. It builds the same per-pair text, but success is silent apart
            ' from the CloseDeal sound.
            generalCallerForm.InvokeIfRequired(Sub()
                                                   If result IsNot Nothing Then
                                                       If result.Success = True Then
                                                           Dim msg As String = ""

                                                           If result.Data IsNot Nothing Then
                                                               For Each closeMarketByHedgeResult As CloseMarketByHedgeResult In result.Data
                                                                   Dim ticketId As String = closeMarketByHedgeResult.OpenTicketID1
                                                                   Dim ticketId2 As String = closeMarketByHedgeResult.OpenTicketID2
                                                                   Dim errMsg As String = closeMarketByHedgeResult.Message

                                                                   If msg = "" Then
                                                                       msg = String.Concat("Positions ", ticketId, " & ", ticketId2, " were not closed by hedge successfully due to ", errMsg, ".")
                                                                   Else
                                                                       msg = String.Concat(msg, vbCrLf & vbCrLf, "Positions ", ticketId, " & ", ticketId2, " were not closed by hedge successfully due to ", errMsg, ".")
                                                                   End If
                                                               Next
                                                           End If

                                                           If msg = "" Then
                                                               PlaySound(Sounds_Enum.CloseDeal)
                                                           Else
                                                               ' Failed pairs are listed in one popup, in row
                                                               ' order, separated by blank lines.
                                                               ShowPopupMessage(msg, "", False)
                                                               PlaySound(Sounds_Enum.Failed)
                                                           End If

                                                       Else
                                                           ' An unsuccessful result is shown through
                                                           ' ShowGeneralMessage, because a plain Form has no
                                                           ' note label.
                                                           ShowGeneralMessage(result.Message)
                                                           PlaySound(Sounds_Enum.Failed)
                                                       End If

                                                       result.Dispose()
                                                       result = Nothing
                                                   Else
                                                       ShowGeneralMessage("Unable To Make Close Positions By Hedge, Please Try Again Later.")
                                                       PlaySound(Sounds_Enum.Failed)
                                                   End If

                                               End Sub)
        ElseIf LegacyViewCallerForm IsNot Nothing Then
            ' Legacy-view path. It builds the same text, but failures, even when they list several
            ' pairs, are written to lblNote instead of a popup.
            LegacyViewCallerForm.InvokeIfRequired(Sub()
                                                      If result IsNot Nothing Then
                                                          If result.Success = True Then
                                                              Dim msg As String = ""

                                                              If result.Data IsNot Nothing Then
                                                                  For Each closeMarketByHedgeResult As CloseMarketByHedgeResult In result.Data
                                                                      Dim ticketId As String = closeMarketByHedgeResult.OpenTicketID1
                                                                      Dim ticketId2 As String = closeMarketByHedgeResult.OpenTicketID2
                                                                      Dim errMsg As String = closeMarketByHedgeResult.Message

                                                                      If msg = "" Then
                                                                          msg = String.Concat("Positions ", ticketId, " & ", ticketId2, " were not closed by hedge successfully due to ", errMsg, ".")
                                                                      Else
                                                                          msg = String.Concat(msg, vbCrLf & vbCrLf, "Positions ", ticketId, " & ", ticketId2, " were not closed by hedge successfully due to ", errMsg, ".")
                                                                      End If
                                                                  Next
                                                              End If

                                                              If msg = "" Then
                                                                  ' The success note and CloseDeal sound follow only
                                                                  ' when no failed pair was reported.
                                                                  SetNote(LegacyViewCallerForm.lblNote, "Positions closed by hedge successfully.", True)
                                                                  PlaySound(Sounds_Enum.CloseDeal)
                                                              Else
                                                                  SetNote(LegacyViewCallerForm.lblNote, msg, False)
                                                                  PlaySound(Sounds_Enum.Failed)
                                                              End If

                                                          Else
                                                              ' An unsuccessful result writes its top-level
                                                              ' Message to lblNote.
                                                              SetNote(LegacyViewCallerForm.lblNote, result.Message, False)
                                                              PlaySound(Sounds_Enum.Failed)
                                                          End If

                                                          result.Dispose()
                                                          result = Nothing
                                                      Else
                                                          SetNote(LegacyViewCallerForm.lblNote, "Unable To Make Close Positions By Hedge, Please Try Again Later.", False)
                                                          PlaySound(Sounds_Enum.Failed)
                                                      End If

                                                      ' The legacy form's controls are unfrozen on every
                                                      ' outcome, because this call sits outside the result
                                                      ' checks.
                                                      LegacyViewCallerForm.FreezeUnFreezeControls(False)

                                                  End Sub)
        End If
    End Sub

End Module
