' Each public routine sends one request to an admin service method, waits for the reply, and then
' hands it to Extensions.InvokeIfRequired so the form or shared state is updated on the UI thread.
' The delete and checkout routines read per-row messages on a successful reply. They set a note on
' the calling form, play a sound and unfreeze the form's controls both at the end of the callback
' and in their catch blocks. CallGetMails replaces the shared mailsDic, and CallGetMailBody only
' shows a body for a mail already in that dictionary, so mails must be loaded first.
' CallGetSpacestationSettings rebuilds SpacestationSettingsDic before the news ticker and the
' expiration message run.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI
Imports System.Web

Partial Module mServer

    ''' <summary>
    ''' Being an Async Sub, this returns to its caller at the first Await, so the caller cannot wait
    ''' for the result. The form learns the outcome only through its note label, the sound, or a
    ''' general message, and through FreezeUnFreezeControls(False) once the reply is handled.
    ''' </summary>
    Public Async Sub CallDeleteGaldaRixBranch(model As DeleteSouqBranchModel, CallerForm As FrmGaldaRixManager)
        ' Declared outside the Try so the callback lambda captures it and can clear it after
        ' disposing.
        Dim Res As MultiRows(Of SouqBranchResult)
        Try
            ' InvokeIfRequired runs the callback on the form's thread, whichever thread this
            ' continuation resumes on. The form's controls are therefore touched only there.
            Res = Await _LannoVia.AdminService().DeleteSouqBranchAsync(model)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        Dim Msg As String = ""
                                                        If (Res IsNot Nothing) Then
                                                            If Res.Success Then
                                                                Msg = ""
                                                                If (Res.Data IsNot Nothing) Then
                                                                    For Each item As SouqBranchResult In Res.Data
                                                                        ' Only the first message gets no leading space,
                                                                        ' because Msg is still empty at that point. For
                                                                        ' example, rows with messages "Has items" and "Not
                                                                        ' found" give "Has items. Not found.".
                                                                        Msg &= If(Msg = "", "", " ") & item.Message & "."
                                                                    Next
                                                                End If
                                                                ' A successful response that still carries rows is
                                                                ' reported as a failure. The loop above adds each
                                                                ' row's message, separated by a space, so the note
                                                                ' shows every row's message with a period added.
                                                                If Not Msg = "" Then
                                                                    ' The third SetNote argument is False on every
                                                                    ' failure path and True only when the reply succeeds
                                                                    ' with no row messages.
                                                                    SetNote(CallerForm.lblNote, Msg, False)
                                                                    PlaySound(Sounds_Enum.Failed)
                                                                Else
                                                                    ' The success note uses the reply's overall Message
                                                                    ' rather than any row text.
                                                                    SetNote(CallerForm.lblNote, Res.Message, True)
                                                                    PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                                                                End If
                                                            Else
                                                                ' When Success is False, the note shows the server's
                                                                ' Message and the rows are not read.
                                                                SetNote(CallerForm.lblNote, Res.Message, False)
                                                                PlaySound(Sounds_Enum.Failed)
                                                            End If
                                                            ' SetNote has already received the message strings,
                                                            ' so disposing here comes after they are used.
                                                            ' Setting Res to Nothing clears the variable the
                                                            ' lambda shares with the outer method.
                                                            Res.Dispose()
                                                            Res = Nothing
                                                        Else
                                                            ' A Nothing reply gets a general message instead of
                                                            ' the note, and no sound is played.
                                                            ShowGeneralMessage("Unable To Delete E-Souq Branch, Please Try Again Later.")
                                                        End If
                                                        ' Runs after every branch above, so the form is
                                                        ' unfrozen whether the reply succeeded, failed or
                                                        ' was Nothing.
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        Catch ex As Exception
            ' The log entry is prefixed with the current method's name and keeps the exception
            ' object.
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
            ' When the service call throws, no reply reaches the callback, so only the controls
            ' are unfrozen and the note is left unchanged.
            Extensions.InvokeIfRequired(CallerForm, Sub() CallerForm.FreezeUnFreezeControls(False))
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as CallDeleteGaldaRixBranch, except that the callback has its own
    ''' Try. An exception while updating the form is then logged inside the callback, and the
    ''' controls are still unfrozen there.
    ''' </summary>
    Public Async Sub CallDeleteGaldaRixItem(model As DeleteSouqItemModel, CallerForm As FrmGaldaRixManager)
        Dim Res As MultiRows(Of SouqItemResult)
        Try
            Res = Await _LannoVia.AdminService().DeleteSouqItemAsync(model)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        Try
                                                            Dim Msg As String
                                                            If (Res IsNot Nothing) Then
                                                                If Res.Success Then
                                                                    Msg = ""
                                                                    If (Res.Data IsNot Nothing) Then
                                                                        For Each item As SouqItemResult In Res.Data
                                                                            Msg &= If(Msg = "", "", " ") & item.Message & "."
                                                                        Next
                                                                    End If
                                                                    ' As in branch deletion, rows on a successful
                                                                    ' response mean failure, and every row's message
                                                                    ' reaches the note.
                                                                    If Not Msg = "" Then
                                                                        SetNote(CallerForm.lblNote, Msg, False)
                                                                        PlaySound(Sounds_Enum.Failed)
                                                                    Else
                                                                        SetNote(CallerForm.lblNote, Res.Message, True)
                                                                        PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                                                                    End If
                                                                Else
                                                                    SetNote(CallerForm.lblNote, Res.Message, False)
                                                                    PlaySound(Sounds_Enum.Failed)
                                                                End If
                                                                Res.Dispose()
                                                                Res = Nothing
                                                            Else
                                                                ShowGeneralMessage("Unable To Delete E-Souq Item, Please Try Again Later.")
                                                            End If
                                                            CallerForm.FreezeUnFreezeControls(False)
                                                        Catch ex As Exception
                                                            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
                                                            ' Repeated here because
                                                            ' FreezeUnFreezeControls(False) in the Try is
                                                            ' skipped when an earlier statement throws.
                                                            CallerForm.FreezeUnFreezeControls(False)
                                                        End Try
                                                    End Sub)
        Catch ex As Exception
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
            Extensions.InvokeIfRequired(CallerForm, Sub() CallerForm.FreezeUnFreezeControls(False))
        End Try
    End Sub

    ''' <summary>
    ''' Each row message is prefixed with its item's name, and rows are separated by a blank line.
    ''' How failure is shown depends on how many items were checked out. On success the ordered
    ''' items are cleared and after-trade processing starts.
    ''' </summary>
    Public Async Sub CallCheckoutGaldarixItems(model As CheckoutModel, CallerForm As frmGaldaRix)
        Dim Res As MultiRows(Of CheckoutResult)
        Try
            Res = Await _LannoVia.AdminService().CheckoutAsync(model)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        Try
                                                            If (Res IsNot Nothing) Then
                                                                If Res.Success Then
                                                                    Dim Msg As String = ""
                                                                    If (Res.Data IsNot Nothing) Then
                                                                        For Each item As CheckoutResult In Res.Data
                                                                            Dim message As String = ""
                                                                            Dim ItemName As String = "No Priv Item"
                                                                            ' souqItemsDic?.ContainsKey yields Nothing when the
                                                                            ' dictionary is Nothing, and If treats that as
                                                                            ' False. ItemName then stays "No Priv Item".
                                                                            If souqItemsDic?.ContainsKey(item.ItemId) Then
                                                                                ItemName = souqItemsDic?(item.ItemId).Name
                                                                            End If
                                                                            ' For example, rows for items named Gold and Silver,
                                                                            ' both with message "sold out", end up as "Gold sold
                                                                            ' out." and "Silver sold out." with two line breaks
                                                                            ' between them.
                                                                            message = String.Format("{0} {1}", ItemName, item.Message)
                                                                            If Msg = "" Then
                                                                                Msg = message & "."
                                                                            Else
                                                                                Msg = Msg & vbNewLine & vbNewLine & message & "."
                                                                            End If
                                                                        Next
                                                                    End If
                                                                    If Not Msg = "" Then
                                                                        ' With more than one checkout entry, all messages go
                                                                        ' to a popup. A single entry is checked for the
                                                                        ' insufficient-deals text, compared in lower case,
                                                                        ' and any other message goes to the note.
                                                                        If model.MultiCheckout.Count > 1 Then
                                                                            mGeneral.ShowPopupMessage(Msg, "", False)
                                                                        ElseIf Msg.ToLower().Contains("insufficient opened deals") Then
                                                                            ' Choosing Yes opens a new market trading instance
                                                                            ' for the script of the first checkout item.
                                                                            ' ?.ScriptId passes Nothing when that item's
                                                                            ' dictionary value is Nothing.
                                                                            If Message(My.Resources.GeneralStrings.InsufficientOpenedDealsDoYouWantToTradeMore, Msg, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then
                                                                                CreateMarketTradingInstance(New_Update_Enum._New, "", NewOrClose_Enum._New, souqItemsDic(model.MultiCheckout.First().ItemId)?.ScriptId)
                                                                            End If
                                                                        Else
                                                                            SetNote(CallerForm.lblNote, Msg, False)
                                                                        End If
                                                                        ' The failure sound plays for all three ways of
                                                                        ' showing the row messages.
                                                                        PlaySound(Sounds_Enum.Failed)
                                                                    Else
                                                                        ' Success with no row messages is the only path that
                                                                        ' clears the ordered items.
                                                                        SetNote(CallerForm.lblNote, Res.Message, True)
                                                                        PlaySound(Sounds_Enum.NewMoney)
                                                                        CallerForm.ClearOrderedItems()
                                                                        ' Only the first checkout item's currency is passed
                                                                        ' on. The ?. chain hands GetGaldarixItemCurrencyId a
                                                                        ' Nothing id when the model, its list or the item id
                                                                        ' is Nothing.
                                                                        ProccessPhysicalAfterTradeMessage(GetGaldarixItemCurrencyId(model?.MultiCheckout?.First()?.ItemId), PhysicalAfterTradeAction_Enum.Delivery, CallerForm)
                                                                    End If
                                                                Else
                                                                    SetNote(CallerForm.lblNote, Res.Message, False)
                                                                    PlaySound(Sounds_Enum.Failed)
                                                                End If
                                                                Res.Dispose()
                                                                Res = Nothing
                                                            Else
                                                                ShowGeneralMessage("Unable To Checkout E-Souq Items, Please Try Again Later.")
                                                            End If
                                                        Catch ex As Exception
                                                            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
                                                        End Try
                                                        ' Placed after the inner Try so the checkout
                                                        ' controls are unfrozen even when handling the reply
                                                        ' throws.
                                                        CallerForm.FreezeUnFreezeCheckoutControls(False)
                                                    End Sub)
        Catch ex As Exception
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
            ' When the service call itself fails, this unfreezes the checkout controls, not the
            ' general controls the delete routines use.
            Extensions.InvokeIfRequired(CallerForm, Sub() CallerForm.FreezeUnFreezeCheckoutControls(False))
        End Try
    End Sub

    ''' <summary>
    ''' No controls are frozen here, so the catch has nothing to restore. The reply is used to
    ''' refresh the shared mail list and to raise popups for unread mails.
    ''' </summary>
    Public Async Sub CallGetMails(fromDate As Date, toDate As Date, CallerForm As Form)
        Dim Res As MultiRows(Of Mail)
        Try
            Res = Await _LannoVia.AdminService().GetMailsAsync(fromDate, toDate)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        If Res IsNot Nothing Then
                                                            If (Res.Success) Then
                                                                If (Res.Data IsNot Nothing) Then
                                                                    ' The dictionary is replaced, not merged, so mails
                                                                    ' outside the new date range drop out. ToDictionary
                                                                    ' throws if two mails share a MailId.
                                                                    mailsDic = Res.Data.ToDictionary(Function(x) x.MailId)
                                                                End If
                                                                ' Runs even when Data is Nothing, in which case the
                                                                ' grid and the loop below use the previous mailsDic.
                                                                BindMailsGridView()
                                                                For Each item As Mail In mailsDic.Values
                                                                    ' Every mail's read state is applied, and each
                                                                    ' unread mail opens its own popup. Ten unread mails
                                                                    ' therefore give ten popups.
                                                                    MarkMailRead(item, item.MailRead)
                                                                    If Not item.MailRead Then
                                                                        ShowMailPopup(item)
                                                                    End If
                                                                Next
                                                            Else
                                                                ShowGeneralMessage(Res.Message)
                                                            End If
                                                            Res.Dispose()
                                                            Res = Nothing
                                                        Else
                                                            ShowGeneralMessage("Unable To Get Mails, Please Try Again Later.")
                                                        End If
                                                    End Sub)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A body is fetched only when asked for, and is stored on the cached mail so the editor can
    ''' show it. An id that is not in mailsDic drops the fetched body, and nothing is shown.
    ''' </summary>
    Public Async Sub CallGetMailBody(mailId As Long, CallerForm As Form)
        Dim Res As Row(Of Mail)
        Try
            Res = Await _LannoVia.AdminService().GetMailBodyAsync(mailId)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        If Res IsNot Nothing Then
                                                            If (Res.Success) Then
                                                                If mailsDic.ContainsKey(mailId) Then
                                                                    ' Res.Data?.MailBody gives Nothing when Data is
                                                                    ' missing, and the editor then still opens with that
                                                                    ' empty body.
                                                                    mailsDic(mailId).MailBody = Res.Data?.MailBody
                                                                    frmMailEditor.ShowForm(frmMDI, mailsDic(mailId).MailBody, mailsDic(mailId).MailSubject, mailsDic(mailId).SenderUsername, True, 0L)
                                                                End If
                                                            Else
                                                                ShowGeneralMessage(Res.Message)
                                                            End If
                                                            Res.Dispose()
                                                            Res = Nothing
                                                        Else
                                                            ShowGeneralMessage("Unable To Get Mail Body, Please Try Again Later.")
                                                        End If
                                                    End Sub)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the shared settings and then refreshes whatever reads them.
    ''' </summary>
    Public Async Sub CallGetSpacestationSettings()
        Dim Res As MultiRows(Of SpacestationSetting)
        Try
            Res = Await _LannoVia.AdminService().GetSpacestationSettingsAsync()
            ' There is no caller form here, so the open main form is used to reach the UI thread.
            Extensions.InvokeIfRequired(Application.OpenForms("frmMDI"), Sub()
                                                    If Res IsNot Nothing Then
                                                        If (Res.Success) Then
                                                            If (Res.Data IsNot Nothing) Then
                                                                ' Keys are lowercased, so lookups into this
                                                                ' dictionary need lowercased keys. Two keys that
                                                                ' differ only by case make ToDictionary throw.
                                                                SpacestationSettingsDic = Res.Data.ToDictionary(Function(x) x.key.ToLower())
                                                            End If
                                                            ' Called even when Data is Nothing, so the ticker is
                                                            ' rebuilt from the settings already held.
                                                            FillPublicNewsTicker()
                                                        Else
                                                            ShowGeneralMessage(Res.Message)
                                                        End If
                                                        Res.Dispose()
                                                        Res = Nothing
                                                        ' Runs after both success and failure, but not when
                                                        ' the reply is Nothing. It reads whichever settings
                                                        ' dictionary is current at that point.
                                                        ShowSystemExpirationMessage()
                                                    Else
                                                        ShowGeneralMessage("Unable To Get Spacestation Settings, Please Try Again Later.")
                                                    End If
                                                End Sub)
        Catch ex As Exception
        End Try
    End Sub
End Module
