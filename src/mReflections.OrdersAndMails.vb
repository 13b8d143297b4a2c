' Handlers that apply pushed "reflection" messages to the client's in-memory state and UI:
' hard-delete progress, mail read and delete changes, entry and SL/TP order changes, copied
' currencies, order-hit alerts and liquidations. Each handler gets an affected id and a raw
' message string. It returns at once while finalizingSystem is True, then filters on that id
' against module state (loggedUserID, vSelectedUser, usersDictionary, symbolsDic). After that it
' converts the message into a typed Row(Of T) with _LannoVia.ExctractReflection, applies the
' payload and disposes the row. The order handlers keep vSelectedUser's OrdersDic, HistoryDic and
' history binding source in step, using GetHistoryKey and HandleHistoryShouldAddOrRemove.
Imports Newtonsoft.Json
Imports Telerik.WinControls.UI
Imports StackExchange.Redis
Imports System.Reflection

Partial Module mReflections

    ''' <summary>
    ''' Shows the running count of a hard delete, but only to the logged-in user and only when the
    ''' payload token matches this client's tokenID.
    ''' </summary>
    Public Sub HardDeleteProgressReflection(affectedId As Long, message As String)

        ' Every handler starts with this guard, so nothing is parsed or shown while
        ' finalizingSystem is True.
        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If affectedID <> loggedUserID Then
            Exit Sub
        End If

        Dim _Row As Row(Of HardDeleteCounterProgressRef) = _LannoVia.ExctractReflection(Of Row(Of HardDeleteCounterProgressRef))(message)

        ' The payload carries the bare token, for example "abc". It becomes "Bearer abc" before
        ' the comparison, so tokenID must hold the prefixed form or every message is dropped.
        _Row.Data.Token = String.Format("Bearer {0}", _Row.Data.Token)

        ' On a token mismatch the row is disposed here, because the Exit Sub skips the disposal at
        ' the end.
        If tokenID <> _Row.Data.Token Then
            _Row.Dispose()
            Exit Sub
        End If

        ' The text is the resource prefix plus ", {Counter} {UsersHasBeenDeleted}...". A Counter
        ' of 12 gives "<ProcessingHardDelete>, 12 <UsersHasBeenDeleted>...".
        ShowGeneralMessage(My.Resources.GeneralStrings.ProcessingHardDelete & String.Format(", {0} {1}...", _Row.Data.Counter, My.Resources.GeneralStrings.UsersHasBeenDeleted))

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Ends a hard delete with the same user and bearer-token gates as the progress handler, then
    ''' clears the waiting bar and reports success with a sound.
    ''' </summary>
    Public Sub HardDeleteFinishedReflection(affectedId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If affectedID <> loggedUserID Then
            Exit Sub
        End If

        Dim _Row As Row(Of HardDeleteCompletedRef) = _LannoVia.ExctractReflection(Of Row(Of HardDeleteCompletedRef))(message)

        _Row.Data.Token = String.Format("Bearer {0}", _Row.Data.Token)

        If tokenID <> _Row.Data.Token Then
            _Row.Dispose()
            Exit Sub
        End If


        ' The waiting bar is stopped before the final message, so the last progress text is
        ' replaced by the done message.
        StopWaitingBar()
        ShowGeneralMessage(My.Resources.GeneralStrings.HardDeleteDoneSuccessfully)
        PlaySound(Sounds_Enum.DeletePolicy)

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Syncs a mail's read flag. Mails not cached in mailsDic are ignored, so an unknown MailId is
    ''' a no-op.
    ''' </summary>
    Public Sub UpdateMailReflection(affectedId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If
        If affectedID <> loggedUserID Then
            Exit Sub
        End If

        Dim _Row As Row(Of UpdateMailRef) = _LannoVia.ExctractReflection(Of Row(Of UpdateMailRef))(message)

        If mailsDic.ContainsKey(_Row.Data.MailId) Then
            mailsDic(_Row.Data.MailId).MailRead = _Row.Data.IsMailRead
            ' The cached flag is set first, so MarkMailRead receives a mail object that already
            ' carries the new state as well as the explicit flag.
            MarkMailRead(mailsDic(_Row.Data.MailId), _Row.Data.IsMailRead)
        End If

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Only MailId is read from the Mail payload. Removal, and whatever happens for an id that is
    ''' not cached, is left to DeleteMailFromDictionary.
    ''' </summary>
    Public Sub DeleteMailReflection(affectedId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If affectedID <> loggedUserID Then
            Exit Sub
        End If

        Dim _Row As Row(Of Mail) = _LannoVia.ExctractReflection(Of Row(Of Mail))(message)

        DeleteMailFromDictionary(_Row.Data.MailId)

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Adds a new entry order, and possibly its history row, to the currently selected user. The
    ''' check uses Or rather than OrElse, so both sides are evaluated and vSelectedUser must be set
    ''' even when the user is unknown.
    ''' </summary>
    Public Sub NewEntryReflection(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Or vSelectedUser.UserId <> affectedUserId Then
            Exit Sub
        End If

        ' The raw message is logged before parsing, so a payload that fails to convert is still on
        ' record.
        AddLog("NewEntryOrder Reflection: " & vbCrLf & message, LogType_Enum._Info, Nothing)

        Dim _Row As Row(Of EntryOrderRef) = _LannoVia.ExctractReflection(Of Row(Of EntryOrderRef))(message)

        ' Only these payload fields are copied into the Order; any field not listed keeps its
        ' default.
        vSelectedUser.AddOrder(
                       New Order With {.OrderId = _Row.Data.OrderID,
                                       .OrderCurrencyId = _Row.Data.OrderCurrencyID,
                                       .OrderDate = _Row.Data.OrderDate,
                                       .ExpiryDate = _Row.Data.ExpiryDate,
                                       .OrderAmount = _Row.Data.OrderAmount,
                                       .OrderPrice = _Row.Data.OrderPrice,
                                       .OrderSl = _Row.Data.OrderSLPrice,
                                       .OrderTp = _Row.Data.OrderTPPrice,
                                       .OrderType = _Row.Data.OrderType,
                                       .OrderComment = _Row.Data.OrderComment
                                       })

        ' A history row is added only while LatestHistoryToDate is Date.MaxValue. Otherwise the
        ' order is recorded without a history entry. The Type text comes from GetEnumDescription
        ' of the order type.
        If vSelectedUser.LatestHistoryToDate = Date.MaxValue Then
            Dim _History As New History With
                 {.Amount = _Row.Data.OrderAmount,
                  .Comment = _Row.Data.OrderComment,
                  .CurrencyId = _Row.Data.OrderCurrencyID,
                  .DateTime = _Row.Data.OrderDate,
                  .HistoryType = History_Enum.Entry,
                  .id = _Row.Data.OrderID,
                  .OpenPrice = _Row.Data.OrderPrice,
                  .OrderSLPrice = _Row.Data.OrderSLPrice,
                  .OrderTPPrice = _Row.Data.OrderTPPrice,
                  .Type = GetEnumDescription(_Row.Data.OrderType, True)
                  }

            vSelectedUser.AddHistory(_History)
        End If

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Applies an edited entry order. The order in OrdersDic and the Entry history row are updated
    ''' independently, and either is skipped if its key is missing.
    ''' </summary>
    Public Sub UpdateEntryReflection(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Or vSelectedUser.UserId <> affectedUserId Then
            Exit Sub
        End If

        AddLog("UpdateEntryOrder Reflection: " & vbCrLf & message, LogType_Enum._Info, Nothing)

        Dim _Row As Row(Of EntryOrderRef) = _LannoVia.ExctractReflection(Of Row(Of EntryOrderRef))(message)

        If vSelectedUser.OrdersDic.ContainsKey(_Row.Data.OrderID) Then
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderCurrencyId = _Row.Data.OrderCurrencyID
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderDate = _Row.Data.OrderDate
            vSelectedUser.OrdersDic(_Row.Data.OrderID).ExpiryDate = _Row.Data.ExpiryDate
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderAmount = _Row.Data.OrderAmount
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderPrice = _Row.Data.OrderPrice
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderSl = _Row.Data.OrderSLPrice
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderTp = _Row.Data.OrderTPPrice
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderType = _Row.Data.OrderType
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderComment = _Row.Data.OrderComment
        End If

        ' The history key combines the order id with History_Enum.Entry. An SL/TP history row for
        ' the same id lives under a different key and is untouched here.
        If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(_Row.Data.OrderID, History_Enum.Entry)) Then
            Dim History As History = vSelectedUser.HistoryDic(GetHistoryKey(_Row.Data.OrderID, History_Enum.Entry))
            History.Amount = _Row.Data.OrderAmount
            History.Comment = _Row.Data.OrderComment
            History.DateTime = _Row.Data.OrderDate
            History.OpenPrice = _Row.Data.OrderPrice
            History.OrderSLPrice = _Row.Data.OrderSLPrice
            History.OrderTPPrice = _Row.Data.OrderTPPrice

            Dim DoAddHistory As Boolean = False

            ' Once the fields are refreshed, HandleHistoryShouldAddOrRemove decides from the
            ' updated history whether it belongs in the current view. The flag starts False.
            HandleHistoryShouldAddOrRemove(History, DoAddHistory)

        End If

        _Row.Dispose()
    End Sub

    ''' <summary>
    ''' Removes an entry order. Before that it writes the final values, including OrderHitDate, into
    ''' the Entry history row and refreshes the history view.
    ''' </summary>
    Public Sub DeleteEntryReflection(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Or vSelectedUser.UserId <> affectedUserId Then
            Exit Sub
        End If

        AddLog("DeleteEntryOrder Reflection: " & vbCrLf & message, LogType_Enum._Info, Nothing)

        Dim _Row As Row(Of EntryOrderRef) = _LannoVia.ExctractReflection(Of Row(Of EntryOrderRef))(message)

        If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(_Row.Data.OrderID, History_Enum.Entry)) Then
            Dim History As History = vSelectedUser.HistoryDic(GetHistoryKey(_Row.Data.OrderID, History_Enum.Entry))
            History.Amount = _Row.Data.OrderAmount
            History.Comment = _Row.Data.OrderComment
            History.DateTime = _Row.Data.OrderDate
            History.OpenPrice = _Row.Data.OrderPrice
            History.OrderSLPrice = _Row.Data.OrderSLPrice
            History.OrderTPPrice = _Row.Data.OrderTPPrice
            History.OrderHitDate = _Row.Data.OrderHitDate

            ' When this is the only history entry, the whole grid is rebound in the selected mode
            ' instead of being adjusted row by row.
            If vSelectedUser.HistoryDic.Count = 1 Then
                BindHistoryGridView(systemSettings.SelectedHistoryMode, False)
            Else
                Dim doAddHistory As Boolean = False
                ' doAddHistory starts False and is read after the call. When it comes back True,
                ' an empty binding source triggers a full rebind. Otherwise the row is added only
                ' if it is absent, so a repeated message cannot create a duplicate row.
                ' SetHistoryText then refreshes the summary.
                HandleHistoryShouldAddOrRemove(History, doAddHistory)

                If doAddHistory Then
                    If vSelectedUser.HistoryBindingSource.Count = 0 Then
                        BindHistoryGridView(systemSettings.SelectedHistoryMode, False)
                    Else
                        If vSelectedUser.HistoryBindingSource.Contains(History) = False Then
                            vSelectedUser.HistoryBindingSource.Add(History)
                        End If
                    End If
                    SetHistoryText()
                End If
            End If
        End If


        ' The order is deleted after the history update and whether or not a history row matched.
        vSelectedUser.DeleteOrder(_Row.Data.OrderID)

        _Row.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a new SL/TP exit order for the selected user, with the same gates as
    ''' NewEntryReflection. PosTicketID links it to an open position through OpenTicketId, and no
    ''' OrderPrice is set.
    ''' </summary>
    Public Sub NewExitReflection(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Or vSelectedUser.UserId <> affectedUserId Then
            Exit Sub
        End If

        AddLog("NewExitOrder Reflection: " & vbCrLf & message, LogType_Enum._Info, Nothing)

        Dim _Row As Row(Of SLTPOrderRef) = _LannoVia.ExctractReflection(Of Row(Of SLTPOrderRef))(message)

        vSelectedUser.AddOrder(
                       New Order With {.OrderId = _Row.Data.OrderID,
                                       .OpenTicketId = _Row.Data.PosTicketID,
                                       .OrderAmount = _Row.Data.OrderAmount,
                                       .OrderSl = _Row.Data.OrderSLPrice,
                                       .OrderTp = _Row.Data.OrderTPPrice,
                                       .OrderDate = _Row.Data.OrderDate,
                                       .ExpiryDate = _Row.Data.ExpiryDate,
                                       .OrderCurrencyId = _Row.Data.OrderCurrencyID,
                                       .OrderComment = _Row.Data.OrderComment,
                                       .OrderType = _Row.Data.OrderType
                                       })

        ' Same Date.MaxValue rule as for entries. The row is typed History_Enum.SLTP and carries
        ' OpenPositionId instead of OpenPrice.
        If vSelectedUser.LatestHistoryToDate = Date.MaxValue Then
            Dim _History As New History With
                 {.Amount = _Row.Data.OrderAmount,
                  .Comment = _Row.Data.OrderComment,
                  .CurrencyId = _Row.Data.OrderCurrencyID,
                  .DateTime = _Row.Data.OrderDate,
                  .HistoryType = History_Enum.SLTP,
                  .id = _Row.Data.OrderID,
                  .OpenPositionId = _Row.Data.PosTicketID,
                  .OrderSLPrice = _Row.Data.OrderSLPrice,
                  .OrderTPPrice = _Row.Data.OrderTPPrice,
                  .Type = GetEnumDescription(_Row.Data.OrderType, True)
                  }

            vSelectedUser.AddHistory(_History)
        End If

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Updates an exit order and its SLTP history row. Unlike the entry update it also refreshes
    ''' OpenTicketId, and it does not touch the history OpenPrice.
    ''' </summary>
    Public Sub UpdateExitReflection(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Or vSelectedUser.UserId <> affectedUserId Then
            Exit Sub
        End If

        AddLog("UpdateExitOrder Reflection: " & vbCrLf & message, LogType_Enum._Info, Nothing)

        Dim _Row As Row(Of SLTPOrderRef) = _LannoVia.ExctractReflection(Of Row(Of SLTPOrderRef))(message)

        If vSelectedUser.OrdersDic.ContainsKey(_Row.Data.OrderID) Then
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderCurrencyId = _Row.Data.OrderCurrencyID
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderDate = _Row.Data.OrderDate
            vSelectedUser.OrdersDic(_Row.Data.OrderID).ExpiryDate = _Row.Data.ExpiryDate
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderAmount = _Row.Data.OrderAmount
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OpenTicketId = _Row.Data.PosTicketID
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderSl = _Row.Data.OrderSLPrice
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderTp = _Row.Data.OrderTPPrice
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderType = _Row.Data.OrderType
            vSelectedUser.OrdersDic(_Row.Data.OrderID).OrderComment = _Row.Data.OrderComment
        End If

        ' The lookup uses History_Enum.SLTP, so an Entry history row for the same order id is left
        ' alone.
        If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(_Row.Data.OrderID, History_Enum.SLTP)) Then
            Dim History As History = vSelectedUser.HistoryDic(GetHistoryKey(_Row.Data.OrderID, History_Enum.SLTP))
            History.Amount = _Row.Data.OrderAmount
            History.Comment = _Row.Data.OrderComment
            History.DateTime = _Row.Data.OrderDate
            History.OrderSLPrice = _Row.Data.OrderSLPrice
            History.OrderTPPrice = _Row.Data.OrderTPPrice

            Dim DoAddHistory As Boolean = False

            HandleHistoryShouldAddOrRemove(History, DoAddHistory)

        End If

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Removes an exit order the same way DeleteEntryReflection does, but with the SLTP history key
    ''' and without OpenPrice.
    ''' </summary>
    Public Sub DeleteExitReflection(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Or vSelectedUser.UserId <> affectedUserId Then
            Exit Sub
        End If

        AddLog("DeleteExitOrder Reflection: " & vbCrLf & message, LogType_Enum._Info, Nothing)

        Dim _Row As Row(Of SLTPOrderRef) = _LannoVia.ExctractReflection(Of Row(Of SLTPOrderRef))(message)

        If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(_Row.Data.OrderID, History_Enum.SLTP)) Then
            Dim History As History = vSelectedUser.HistoryDic(GetHistoryKey(_Row.Data.OrderID, History_Enum.SLTP))
            History.Amount = _Row.Data.OrderAmount
            History.Comment = _Row.Data.OrderComment
            History.DateTime = _Row.Data.OrderDate
            History.OrderSLPrice = _Row.Data.OrderSLPrice
            History.OrderTPPrice = _Row.Data.OrderTPPrice
            History.OrderHitDate = _Row.Data.OrderHitDate

            ' A single remaining history entry forces a full rebind, as in the entry delete.
            If vSelectedUser.HistoryDic.Count = 1 Then
                BindHistoryGridView(systemSettings.SelectedHistoryMode, False)
            Else
                Dim doAddHistory As Boolean = False
                HandleHistoryShouldAddOrRemove(History, doAddHistory)

                If doAddHistory Then
                    If vSelectedUser.HistoryBindingSource.Count = 0 Then
                        BindHistoryGridView(systemSettings.SelectedHistoryMode, False)
                    Else
                        If vSelectedUser.HistoryBindingSource.Contains(History) = False Then
                            vSelectedUser.HistoryBindingSource.Add(History)
                        End If
                    End If
                    SetHistoryText()
                End If
            End If
        End If


        ' DeleteOrder runs whether or not an SLTP history row was found.
        vSelectedUser.DeleteOrder(_Row.Data.OrderID)

        _Row.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a copied currency. The message is processed only if affectedCurrencyId is already in
    ''' symbolsDic, and the payload currency is added only if its own CurrencyId is not yet there.
    ''' </summary>
    Public Sub CopyCurrencyReflection(affectedCurrencyId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If symbolsDic.ContainsKey(affectedCurrencyId) = False Then
            Exit Sub
        End If

        Dim _Row As Row(Of Currency) = _LannoVia.ExctractReflection(Of Row(Of Currency))(message)

        If symbolsDic.ContainsKey(_Row.Data.CurrencyId) = False Then
            ' A tree node is created only when AddCurrencyToDictionary reports success. The insert
            ' sits between BeginUpdate and EndUpdate, so the symbols tree redraws once.
            If AddCurrencyToDictionary(_Row.Data, _Row.Data.CopiedCurrencyId) Then
                frmSymbolsManager.TreeViewSymbols.BeginUpdate()
                frmSymbolsManager.AddCurrencyNodeToSymbolsTree(_Row.Data)
                frmSymbolsManager.TreeViewSymbols.EndUpdate()
            End If
        End If

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Alerts on an entry-order hit for any known user, not only the selected one. The name comes
    ''' from the payload's UserId rather than from affectedUserId.
    ''' </summary>
    Public Sub EntryOrderHit(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Then
            Exit Sub
        End If

        Dim _Row As Row(Of EntryOrderHitRef) = _LannoVia.ExctractReflection(Of Row(Of EntryOrderHitRef))(message)

        If systemSettings.showAlertWhenEntryOrderHit = True Then
            ' An order 123 hit at 1.2345 reads "<name> <EntryOrder> (123) <HitAtPrice>: 1.2345",
            ' with the success icon and the popup sound.
            frmMDI.ShowAlert(My.Resources.GeneralStrings.EntryOrderHit, GetUserNodeName(_Row.Data.UserId, True, True) + " " + My.Resources.GeneralStrings.EntryOrder + " (" & _Row.Data.OrderId & ") " & My.Resources.GeneralStrings.HitAtPrice & ": " & _Row.Data.OrderHitPrice, My.Resources.AlertSuccess, Sounds_Enum.Popup)
        End If

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Same flow as EntryOrderHit, but for SL/TP hits, with its own alert setting and resource
    ''' strings.
    ''' </summary>
    Public Sub SLTPOrderHit(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Then
            Exit Sub
        End If

        Dim _Row As Row(Of SLTPOrderHitRef) = _LannoVia.ExctractReflection(Of Row(Of SLTPOrderHitRef))(message)

        ' When showAlertWhenSLTPOrderHit is off, the row is still parsed and disposed but nothing
        ' is shown.
        If systemSettings.showAlertWhenSLTPOrderHit = True Then
            frmMDI.ShowAlert(My.Resources.GeneralStrings.SLTPOrderHit, GetUserNodeName(_Row.Data.UserId, True, True) + " " + My.Resources.GeneralStrings.SLTPOrder + " (" & _Row.Data.OrderId & ") " & My.Resources.GeneralStrings.HitAtPrice & ": " & _Row.Data.OrderHitPrice, My.Resources.AlertSuccess, Sounds_Enum.Popup)
        End If

        _Row.Dispose()

    End Sub

    ''' <summary>
    ''' Announces a liquidation of any known user, with a popup and a sound.
    ''' </summary>
    Public Sub UserLiquidated(affectedUserId As Long, message As String)

        If (finalizingSystem = True) Then
            Exit Sub
        End If

        If (usersDictionary.ContainsKey(affectedUserId) = False) Then
            Exit Sub
        End If

        ' The setting is checked before parsing. If systemSettings is Nothing, the
        ' null-conditional gives Nothing, Nothing <> True is Nothing, and If treats that as False,
        ' so the handler goes on and shows the popup.
        If systemSettings?.showAlertWhenUserLiquidated <> True Then
            Exit Sub
        End If

        Dim _Row As Row(Of AccountLiquidatedRef) = _LannoVia.ExctractReflection(Of Row(Of AccountLiquidatedRef))(message)

        ' A liquidation point of 50 gives "<name> <HasBeenLiquidatedAtPoint> (50)" under the
        ' UserLiquidation title. The NewsReceived sound follows the popup.
        ShowPopupMessage(GetUserNodeName(_Row.Data.UserId, True, True) & " " & My.Resources.GeneralStrings.HasBeenLiquidatedAtPoint & " (" & _Row.Data.UserLiquidationPoint & ")", My.Resources.GeneralStrings.UserLiquidation, True)
        PlaySound(Sounds_Enum.NewsReceived)

        _Row.Dispose()

    End Sub

End Module
