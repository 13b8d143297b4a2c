' Sends credit loan and cash request operations to remote services and reports each outcome on the
' form that started it. Each public method is an Async Sub, so the caller's call returns at the
' first Await while the service call finishes in the background. When the result arrives, all
' handling goes through Extensions.InvokeIfRequired on the caller form, so notes, popups, sounds
' and form changes run on the thread that owns that form. A result marked successful can still
' carry per-item messages in Data; these are joined into one text and treated as a failure. The
' create methods close their form only when no such message comes back, while the accept methods
' never close their form and instead unfreeze the pending list's controls.
Imports System.Reflection

Partial Module mServer
#Region "AddCreditLoan"

    ''' <summary>
    ''' Creates a credit loan through the admin service. There are three outcomes: a Nothing result
    ''' or a thrown exception gives the generic note, a result that is not successful shows the
    ''' service's own Message, and a successful result either closes the form or, if Data holds any
    ''' items, shows their joined messages and leaves the form open so the user can correct the
    ''' input.
    ''' </summary>
    Public Async Sub CallCreateCreditLoan(model As NewCreditLoanModel, CallerForm As frmCreateUpdateCreditLoan)
        Try

            ' If the service call throws, the outer Catch logs it, shows the same generic note and
            ' unfreezes the form.
            Dim Result As MultiRows(Of CreditLoanResult) = Await _LannoVia.AdminService.CreateCreditLoanAsync(model)
            ' The lambda runs on the form's thread whichever thread the await resumed on, and it
            ' captures Result, so the result is read and disposed on that thread.
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        Try
                                                            ' A Nothing result means the service gave back no
                                                            ' result object; it gets the same generic note as an
                                                            ' exception.
                                                            If Result IsNot Nothing Then
                                                                ' Success only means the call was processed as a
                                                                ' whole; any item that comes back in Data is still
                                                                ' shown as a failure below.
                                                                If Result.Success Then
                                                                    Dim errorMsg As String = ""
                                                                    If Result.Data IsNot Nothing Then

                                                                        For Each item In Result.Data
                                                                            ' Each message gets a trailing period, and messages
                                                                            ' are separated by one space. Example: "Amount too
                                                                            ' high" and "Limit reached" give "Amount too high.
                                                                            ' Limit reached.". An item whose Message is Nothing
                                                                            ' still adds ".", so any item at all makes the text
                                                                            ' non-empty.
                                                                            errorMsg &= If(errorMsg = "", "", " ") & item.Message & "."
                                                                        Next
                                                                    End If
                                                                    ' The text is empty only when Data was Nothing or
                                                                    ' held no items, and only then is the loan taken as
                                                                    ' created.
                                                                    If errorMsg <> "" Then
                                                                        SetNote(CallerForm.lblNote, errorMsg, False)
                                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                    Else
                                                                        ' Closing the form is the only sign of success on
                                                                        ' this path; no note is set and no sound is played.
                                                                        CallerForm.Close()
                                                                    End If

                                                                Else
                                                                    ' A failure reported by the service shows its own
                                                                    ' Message, whatever it contains.
                                                                    SetNote(CallerForm.lblNote, Result.Message, False)
                                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                End If
                                                                ' Disposal comes after every read of Result.Message
                                                                ' and Result.Data above, so all text the form needs
                                                                ' has already been copied into the note.
                                                                Result.Dispose()
                                                                Result = Nothing
                                                            Else
                                                                SetNote(CallerForm.lblNote, "Unable To Create Loan Request, Please Try Again Later.", False)
                                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                            End If
                                                            ' Every branch above reaches this line, including
                                                            ' the one that has just closed the form, so the
                                                            ' controls are re-enabled whatever the outcome.
                                                            CallerForm.FreezeUnFreezeControls(False)
                                                        Catch ex As Exception
                                                            ' An exception while handling the result is logged,
                                                            ' and the user gets the same generic note as for a
                                                            ' Nothing result.
                                                            SetNote(CallerForm.lblNote, "Unable To Create Loan Request, Please Try Again Later.", False)
                                                            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                                                        End Try
                                                    End Sub)
        Catch ex As Exception
            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            ' The note and the unfreeze are sent through InvokeIfRequired again, because this
            ' Catch runs on whatever thread the await resumed on.
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        SetNote(CallerForm.lblNote, "Unable To Create Loan Request, Please Try Again Later.", False)
                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        End Try
    End Sub

#End Region

#Region "AddCashRequest"

    ''' <summary>
    ''' Creates a cash request through the trading service rather than the admin service, and
    ''' otherwise follows the same rules as CallCreateCreditLoan. Joined item messages keep the form
    ''' open, an empty Data closes it, and both a Nothing result and an exception from the awaited
    ''' call give a generic note. SetNote is called here without its third argument.
    ''' </summary>
    Public Async Sub CallCreateCashRequest(model As NewCashRequestModel, CallerForm As frmCreateUpdateCashRequest)
        Try

            ' A failure of the awaited call is logged by the outer Catch, which also shows a note
            ' and unfreezes the form.
            Dim Result As MultiRows(Of CashRequestResult) = Await _LannoVia.TradingService.CreateCashRequestAsync(model)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        Try
                                                            If Result IsNot Nothing Then
                                                                If Result.Success Then
                                                                    Dim errorMsg As String = ""
                                                                    If Result.Data IsNot Nothing Then

                                                                        For Each item In Result.Data
                                                                            ' This is the same joining as for loans. For
                                                                            ' example, one item "Balance too low" gives "Balance
                                                                            ' too low.", and two items are separated by a single
                                                                            ' space.
                                                                            errorMsg &= If(errorMsg = "", "", " ") & item.Message & "."
                                                                        Next
                                                                    End If
                                                                    If errorMsg <> "" Then
                                                                        SetNote(CallerForm.lblNote, errorMsg)
                                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                    Else
                                                                        ' The form closes only when the service reported
                                                                        ' success and sent back no item at all.
                                                                        CallerForm.Close()
                                                                    End If
                                                                Else
                                                                    SetNote(CallerForm.lblNote, Result.Message)
                                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                End If
                                                                Result.Dispose()
                                                                Result = Nothing
                                                            Else
                                                                SetNote(CallerForm.lblNote, "Unable To Create Cash Request, Please Try Again Later.")
                                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                            End If
                                                            ' This runs after every branch, so the form's
                                                            ' controls are unfrozen whatever the result.
                                                            CallerForm.FreezeUnFreezeControls(False)
                                                        Catch ex As Exception
                                                            ' An exception raised while showing the result is
                                                            ' only logged on this path.
                                                            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                                                        End Try
                                                    End Sub)
        Catch ex As Exception
            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        SetNote(CallerForm.lblNote, "Unable To Create Cash Request, Please Try Again Later.")
                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        End Try
    End Sub

#End Region

#Region "AcceptRejectCashRequest"

    ''' <summary>
    ''' Sends an accept or reject decision for cash requests to the admin service and reports the
    ''' result through general messages and a popup, not through a note on the form. A successful
    ''' call with no item in Data produces no message at all. The only visible change on that path
    ''' is that the transfer-positions controls of the pending list are unfrozen.
    ''' </summary>
    Public Async Sub CallAcceptRejectCashRequest(model As AcceptRejectCashRequestModel, CallerForm As frmPendingCashRequests)
        Try

            Dim Result As MultiRows(Of CashRequestResult) = Await _LannoVia.AdminService.AcceptRejectCashRequestAsync(model)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        Try
                                                            If Result IsNot Nothing Then
                                                                If Result.Success Then
                                                                    Dim errorMsg As String = ""
                                                                    If Result.Data IsNot Nothing Then

                                                                        For Each item In Result.Data
                                                                            ' Each item becomes "RequestId - Message", and items
                                                                            ' after the first are separated by a blank line made
                                                                            ' of two newlines. Example: request 12 with "Done"
                                                                            ' and request 15 with "Insufficient balance" give
                                                                            ' "12 - Done", an empty line, then "15 -
                                                                            ' Insufficient balance".
                                                                            Dim x = item.Message
                                                                            ' Checking for empty text keeps the first entry from
                                                                            ' starting with a blank line.
                                                                            If errorMsg = "" Then
                                                                                errorMsg = $"{item.RequestId} - {x}"
                                                                            Else
                                                                                errorMsg = errorMsg & vbNewLine + vbNewLine & $"{item.RequestId} - {x}"
                                                                            End If

                                                                        Next
                                                                    End If
                                                                    If errorMsg <> "" Then
                                                                        ' The joined list goes to ShowPopupMessage because
                                                                        ' it may span several lines, while failures of the
                                                                        ' whole call below use ShowGeneralMessage.
                                                                        ShowPopupMessage(errorMsg, "", False)
                                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                    End If
                                                                Else
                                                                    ' When the service reports that the call failed, its
                                                                    ' Message is shown as the general message instead of
                                                                    ' any per-item text.
                                                                    ShowGeneralMessage(Result.Message)
                                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                End If
                                                                ' The result is disposed only after RequestId and
                                                                ' Message have been copied into errorMsg or passed
                                                                ' on for display.
                                                                Result.Dispose()
                                                                Result = Nothing
                                                            Else
                                                                ShowGeneralMessage("Unable To Accept/Reject Withdraw Request, Please Try Again Later.")
                                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                            End If
                                                            ' This runs after each branch above, so the pending
                                                            ' list is unfrozen whether the call succeeded,
                                                            ' failed or returned Nothing.
                                                            CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                                                        Catch ex As Exception
                                                            ' An exception while handling the result gives the
                                                            ' same general message as a Nothing result, and the
                                                            ' error is then logged.
                                                            ShowGeneralMessage("Unable To Accept/Reject Withdraw Request, Please Try Again Later.")
                                                            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                                                        End Try
                                                    End Sub)
        Catch ex As Exception
            ' The error is logged first, before anything is shown. The message, the sound and the
            ' unfreeze are then marshalled to the form's thread, because this Catch may run
            ' elsewhere.
            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        ShowGeneralMessage("Unable To Accept/Reject Withdraw Request, Please Try Again Later.")
                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                                                    End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Works like CallAcceptRejectCashRequest, with the same model type, but calls the admin
    ''' service's accept-and-withdraw operation. Item results are formatted, disposed and unfrozen
    ''' the same way, and only the generic failure text is different.
    ''' </summary>
    Public Async Sub CallAcceptAndWitdhdrawCashRequest(model As AcceptRejectCashRequestModel, CallerForm As frmPendingCashRequests)
        Try

            Dim Result As MultiRows(Of CashRequestResult) = Await _LannoVia.AdminService.AcceptAndWitdhdrawCashRequestAsync(model)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        Try
                                                            If Result IsNot Nothing Then
                                                                If Result.Success Then
                                                                    Dim errorMsg As String = ""
                                                                    If Result.Data IsNot Nothing Then

                                                                        For Each item In Result.Data
                                                                            ' Each item's Message and RequestId are formatted as
                                                                            ' in the accept/reject method.
                                                                            Dim x = item.Message
                                                                            If errorMsg = "" Then
                                                                                errorMsg = $"{item.RequestId} - {x}"
                                                                            Else
                                                                                ' With one item, for example request 7 with "OK",
                                                                                ' the text is just "7 - OK" with no separator. A
                                                                                ' second item adds two newlines before its own
                                                                                ' entry.
                                                                                errorMsg = errorMsg & vbNewLine + vbNewLine & $"{item.RequestId} - {x}"
                                                                            End If

                                                                        Next
                                                                    End If
                                                                    ' With an empty Data list, nothing is shown and only
                                                                    ' the controls are unfrozen below.
                                                                    If errorMsg <> "" Then
                                                                        ShowPopupMessage(errorMsg, "", False)
                                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                    End If

                                                                Else
                                                                    ShowGeneralMessage(Result.Message)
                                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                End If
                                                                Result.Dispose()
                                                                Result = Nothing
                                                            Else
                                                                ShowGeneralMessage("Unable To Accept & Withdraw Cash Request, Please Try Again Later.")
                                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                            End If
                                                            ' The pending list is unfrozen on every path that
                                                            ' does not throw.
                                                            CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                                                        Catch ex As Exception
                                                            ShowGeneralMessage("Unable To Accept & Withdraw Cash Request, Please Try Again Later.")
                                                            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                                                        End Try
                                                    End Sub)
        Catch ex As Exception
            ' Only failures of the awaited call itself reach this Catch; they are logged, reported
            ' to the user, and the pending list is unfrozen.
            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        ShowGeneralMessage("Unable To Accept & Withdraw Cash Request, Please Try Again Later.")
                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                                                    End Sub)
        End Try
    End Sub

#End Region

#Region "AcceptCreditLoan"

    ''' <summary>
    ''' Accepts pending credit loans through the admin service. The items come back as
    ''' CreditLoanResult rather than CashRequestResult, but each item's RequestId and Message are
    ''' formatted, shown and disposed exactly as in the cash request accept methods. The same
    ''' pending-list controls are unfrozen at the end.
    ''' </summary>
    Public Async Sub CallAcceptCreditLoan(model As AcceptCreditLoanModel, CallerForm As frmPendingCreditLoans)
        Try

            Dim Result As MultiRows(Of CreditLoanResult) = Await _LannoVia.AdminService.AcceptCreditLoanAsync(model)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        Try
                                                            If Result IsNot Nothing Then
                                                                If Result.Success Then
                                                                    Dim errorMsg As String = ""
                                                                    If Result.Data IsNot Nothing Then

                                                                        For Each item In Result.Data
                                                                            Dim x = item.Message
                                                                            If errorMsg = "" Then
                                                                                ' A single item, for example request 3 with "Loan
                                                                                ' accepted", produces "3 - Loan accepted". Further
                                                                                ' items are appended after a blank line.
                                                                                errorMsg = $"{item.RequestId} - {x}"
                                                                            Else
                                                                                errorMsg = errorMsg & vbNewLine + vbNewLine & $"{item.RequestId} - {x}"
                                                                            End If

                                                                        Next
                                                                    End If
                                                                    ' Any item in Data produces the popup and the
                                                                    ' failure sound, even if its message reports
                                                                    ' success.
                                                                    If errorMsg <> "" Then
                                                                        ShowPopupMessage(errorMsg, "", False)
                                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                    End If
                                                                Else
                                                                    ShowGeneralMessage(Result.Message)
                                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                End If
                                                                ' Disposal follows all reads of Result, so the popup
                                                                ' text is already built when the result is released.
                                                                Result.Dispose()
                                                                Result = Nothing
                                                            Else
                                                                ShowGeneralMessage("Unable To Accept Loan Request, Please Try Again Later.")
                                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                            End If
                                                            ' Runs after every non-exception branch, so the
                                                            ' pending loans list becomes usable again after the
                                                            ' call.
                                                            CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                                                        Catch ex As Exception
                                                            ShowGeneralMessage("Unable To Accept Loan Request, Please Try Again Later.")
                                                            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                                                        End Try
                                                    End Sub)
        Catch ex As Exception
            ' The awaited call failed; this is logged, reported to the user, and the list is unfrozen.
            mGeneral.AddLog(MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            ' This reports the failure on the form's thread, unfreezing the list the same way as
            ' the normal path does.
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        ShowGeneralMessage("Unable To Accept Loan Request, Please Try Again Later.")
                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                                                    End Sub)
        End Try
    End Sub

#End Region

End Module
