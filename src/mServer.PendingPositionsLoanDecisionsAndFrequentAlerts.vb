' Sends requests to accept pending positions, partially accept or reject credit loans and create
' frequent price alerts to remote services, then reports the outcome on the calling form. Each
' method awaits a service call that returns a MultiRows result and hands all handling of it to
' CallerForm.InvokeIfRequired. Inside that lambda, the per-row messages are joined and shown, or
' Result.Message is shown when Success is False. An exception from the Await lands in the outer
' Catch, which logs it and shows the same generic text through InvokeIfRequired. The normal path
' and each Catch end by unfreezing the form's controls, so they are released after success,
' service failure, a null result or a caught exception.
Partial Module mServer


#Region "Orders"

    ''' <summary>
    ''' Because this is an Async Sub, control returns to the caller at the first Await, so the
    ''' caller cannot await completion and learns the outcome only through the form updates made in
    ''' the lambda below.
    ''' </summary>
    Public Async Sub CallAcceptPendingPosition(
                         ByVal model As AcceptPendingPositionModel,
                         ByVal CallerForm As frmChattingScreen
                     )

        Try

            ' If this Await throws, only the outer Catch runs. It logs the error, tells the user and
            ' unlocks the caller's controls.
            Dim Result As MultiRows(Of AcceptPendingPositionForm) = Await _LannoVia.AdminService.AcceptPendingPositionAsync(model)

            ' Result is captured by the lambda, and everything that touches the form runs inside
            ' it rather than directly after the Await.
            CallerForm.InvokeIfRequired(
                Sub()

                    Try

                        ' A null Result is handled like a failure and gets the generic text
                        ' instead of a server message.
                        If Result IsNot Nothing Then

                            If Result.Success Then

                                Dim strMessage As String = ""

                                If Result.Data IsNot Nothing Then

                                    ' Each row becomes "PendingPositionId - Message", and rows
                                    ' after the first are preceded by two newlines. For example,
                                    ' ids 5 and 7 with messages Done and Expired show as "5 -
                                    ' Done", a blank line, then "7 - Expired".
                                    For Each AcceptPendingPositionForm As AcceptPendingPositionForm In Result.Data

                                        Dim resultMessage As String = AcceptPendingPositionForm.Message

                                        ' The format always adds " - ", so strMessage is non-empty
                                        ' after the first row and this test picks out only that
                                        ' first row.
                                        If strMessage = "" Then

                                            strMessage = String.Format("{0} - {1}", AcceptPendingPositionForm.PendingPositionId, resultMessage)

                                        Else

                                            strMessage = strMessage & vbNewLine & vbNewLine & String.Format("{0} - {1}", AcceptPendingPositionForm.PendingPositionId, resultMessage)

                                        End If

                                    Next

                                End If

                                '5] Message To The Client IF Its Valid
                                If Not strMessage = "" Then

                                    ' A successful call with null or empty Data leaves strMessage
                                    ' empty, so nothing is shown and no sound plays.
                                    ShowPopupMessage(strMessage, "", False)

                                    ' The Failed sound plays whenever row messages are shown, even
                                    ' though Success was True.
                                    PlaySound(General.Sounds_Enum.Failed)

                                End If

                            Else

                                ' When Success is False, only the server's own Message is shown
                                ' and Data is not read.
                                ShowGeneralMessage(Result.Message)

                                PlaySound(General.Sounds_Enum.Failed)

                            End If

                            ' Dispose runs only for a non-null Result, after its rows have already
                            ' been copied into strMessage.
                            Result.Dispose()
                            Result = Nothing

                        Else

                            ShowGeneralMessage("Unable To Accept Pending Position, Please Try Again Later.")

                            PlaySound(General.Sounds_Enum.Failed)

                        End If

                        ' Releases the controls after both the Success and the non-Success
                        ' branches.
                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)

                    Catch ex As Exception

                        ' Exceptions raised while building or showing the messages are caught here
                        ' and get the same generic text as a null Result.
                        ShowGeneralMessage("Unable To Accept Pending Position, Please Try Again Later.")

                        AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) + ex.Message, General.LogType_Enum._Error, ex)

                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)

                    End Try

                End Sub
            )

        Catch ex As Exception

            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) + ex.Message, General.LogType_Enum._Error, ex)

            ' The outer handler also goes through InvokeIfRequired, so its message and unfreeze
            ' take the same route as the normal result handling.
            CallerForm.InvokeIfRequired(
                Sub()
                    ShowGeneralMessage("Unable To Accept Pending Position, Please Try Again Later.")
                    PlaySound(General.Sounds_Enum.Failed)
                    CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                End Sub
            )

        End Try

    End Sub

#End Region

#Region "Credit Loans"

    ''' <summary>
    ''' Follows the same flow as CallAcceptPendingPosition, but calls PartialAcceptCreditLoanAsync,
    ''' keys each row by RequestId and uses its own failure text.
    ''' </summary>
    Public Async Sub CallPartialAcceptCreditLoan(
                         ByVal model As PartialAcceptCreditLoanModel,
                         ByVal CallerForm As frmPendingCreditLoans
                     )

        Try

            ' An exception from this Await skips the lambda and goes straight to the outer Catch.
            Dim Result As MultiRows(Of CreditLoanResult) = Await _LannoVia.AdminService.PartialAcceptCreditLoanAsync(model)

            CallerForm.InvokeIfRequired(
                Sub()

                    Try

                        If Result IsNot Nothing Then

                            If Result.Success Then

                                Dim strMessage As String = ""

                                If Result.Data IsNot Nothing Then

                                    For Each LoanForm As CreditLoanResult In Result.Data

                                        Dim resultMessage As String = LoanForm.Message

                                        If strMessage = "" Then

                                            ' Each row appears as "RequestId - Message". For
                                            ' example, RequestId 12 with message Approved gives
                                            ' "12 - Approved".
                                            strMessage = String.Format("{0} - {1}", LoanForm.RequestId, resultMessage)

                                        Else

                                            strMessage = strMessage & vbNewLine & vbNewLine & String.Format("{0} - {1}", LoanForm.RequestId, resultMessage)

                                        End If

                                    Next

                                End If

                                '5] Message To The Client IF Its Valid
                                If Not strMessage = "" Then

                                    ' Shown only when at least one row came back. With no rows, a
                                    ' successful call gives no visible feedback.
                                    ShowPopupMessage(strMessage, "", False)

                                    PlaySound(General.Sounds_Enum.Failed)

                                End If

                            Else

                                ShowGeneralMessage(Result.Message)

                                PlaySound(General.Sounds_Enum.Failed)

                            End If

                            Result.Dispose()
                            Result = Nothing

                        Else

                            ShowGeneralMessage("Unable To Accept Loan Request Partially, Please Try Again Later.")

                            PlaySound(General.Sounds_Enum.Failed)

                        End If

                        ' The form is frmPendingCreditLoans, but the unfreeze still goes through
                        ' the member named FreezeUnFreezeTransferPositionsControls.
                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)

                    Catch ex As Exception

                        ShowGeneralMessage("Unable To Accept Loan Request Partially, Please Try Again Later.")

                        AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) + ex.Message, General.LogType_Enum._Error, ex)

                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)

                    End Try

                End Sub
            )

        Catch ex As Exception

            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) + ex.Message, General.LogType_Enum._Error, ex)

            CallerForm.InvokeIfRequired(
                Sub()
                    ShowGeneralMessage("Unable To Accept Loan Request Partially, Please Try Again Later.")
                    PlaySound(General.Sounds_Enum.Failed)
                    CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                End Sub
            )

        End Try

    End Sub

    ''' <summary>
    ''' Matches CallPartialAcceptCreditLoan step for step. Only the service call,
    ''' RejectCreditLoanAsync, and the failure text differ.
    ''' </summary>
    Public Async Sub CallRejectCreditLoan(
                       ByVal model As RejectCreditLoanModel,
                       ByVal CallerForm As frmPendingCreditLoans
                    )

        Try

            Dim Result As MultiRows(Of CreditLoanResult) = Await _LannoVia.AdminService.RejectCreditLoanAsync(model)

            CallerForm.InvokeIfRequired(
                Sub()

                    Try

                        If Result IsNot Nothing Then

                            If Result.Success Then

                                Dim strMessage As String = ""

                                If Result.Data IsNot Nothing Then

                                    ' Rows are keyed by RequestId and separated by a blank line,
                                    ' as in the partial-accept handler.
                                    For Each LoanForm As CreditLoanResult In Result.Data

                                        Dim resultMessage As String = LoanForm.Message

                                        If strMessage = "" Then

                                            strMessage = String.Format("{0} - {1}", LoanForm.RequestId, resultMessage)

                                        Else

                                            strMessage = strMessage & vbNewLine & vbNewLine & String.Format("{0} - {1}", LoanForm.RequestId, resultMessage)

                                        End If

                                    Next

                                End If

                                '5] Message To The Client IF Its Valid
                                If Not strMessage = "" Then

                                    ShowPopupMessage(strMessage, "", False)

                                    PlaySound(General.Sounds_Enum.Failed)

                                End If

                            Else

                                ShowGeneralMessage(Result.Message)

                                PlaySound(General.Sounds_Enum.Failed)

                            End If

                            Result.Dispose()
                            Result = Nothing

                        Else

                            ' A null Result gets this generic rejection text instead of a server
                            ' message.
                            ShowGeneralMessage("Unable To Reject Loan Request, Please Try Again Later.")

                            PlaySound(General.Sounds_Enum.Failed)

                        End If

                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)

                    Catch ex As Exception

                        ShowGeneralMessage("Unable To Reject Loan Request, Please Try Again Later.")

                        AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) + ex.Message, General.LogType_Enum._Error, ex)

                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)

                    End Try

                End Sub
            )

        Catch ex As Exception

            ' Logs first, then reports through the form, so the log entry is written even if the
            ' form update fails.
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) + ex.Message, General.LogType_Enum._Error, ex)

            CallerForm.InvokeIfRequired(
                Sub()
                    ShowGeneralMessage("Unable To Reject Loan Request, Please Try Again Later.")
                    PlaySound(General.Sounds_Enum.Failed)
                    CallerForm.FreezeUnFreezeTransferPositionsControls(False)
                End Sub
            )

        End Try

    End Sub

#End Region

#Region "Frequent Price Alerts"

    ''' <summary>
    ''' Unlike the other methods, this one reports results in CallerForm.lblNote through SetNote,
    ''' and it closes the form when the server returns no row messages.
    ''' </summary>
    Public Async Sub CallCreateFrequentPriceAlert(
                        ByVal model As NewFrequentPriceAlertModel,
                        ByVal CallerForm As FrmPriceAlert
                      )

        Try

            Dim Result As MultiRows(Of FrequentPriceAlertResult) = Await _LannoVia.TradingService.CreateFrequentPriceAlertAsync(model)

            CallerForm.InvokeIfRequired(
                Sub()

                    Try

                        If Result IsNot Nothing Then

                            If Result.Success Then

                                Dim strMessage As String = ""

                                If Result.Data IsNot Nothing Then

                                    ' For rows with the messages "Price too low" and "Limit
                                    ' reached", the text becomes "Price too low. Limit reached.".
                                    For Each Data As FrequentPriceAlertResult In Result.Data

                                        ' Each row's Message plus "." is added to strMessage,
                                        ' separated by a space. Any row at all makes strMessage
                                        ' non-empty, because "." is always added.
                                        strMessage &= If(strMessage = "", "", " ") & Data.Message & "."

                                    Next

                                End If

                                ' After a successful call, an empty strMessage happens only when
                                ' Data was null or had no rows. That is the only case that closes
                                ' the form; any row keeps it open with the note shown.
                                If Not strMessage = "" Then

                                    SetNote(CallerForm.lblNote, strMessage, False)

                                    PlaySound(General.Sounds_Enum.Failed)

                                Else

                                    CallerForm.Close()

                                End If

                            Else

                                ' When Success is False, the server's message goes to the note
                                ' label and the form stays open.
                                SetNote(CallerForm.lblNote, Result.Message, False)

                                PlaySound(General.Sounds_Enum.Failed)

                            End If

                            Result.Dispose()
                            Result = Nothing

                        Else

                            ' A null Result leaves the form open with the generic note.
                            SetNote(CallerForm.lblNote, "Unable To Create Frequent Alert, Please Try Again Later.", False)

                            PlaySound(General.Sounds_Enum.Failed)

                        End If

                        ' This form uses FreezeUnFreezeControls rather than the transfer-positions
                        ' variant used by the other methods.
                        CallerForm.FreezeUnFreezeControls(False)

                    Catch ex As Exception

                        SetNote(CallerForm.lblNote, "Unable To Create Frequent Alert, Please Try Again Later.", False)

                        AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) + ex.Message, General.LogType_Enum._Error, ex)

                        CallerForm.FreezeUnFreezeControls(False)

                    End Try

                End Sub
            )

        Catch ex As Exception

            ' Reached when the Await throws. The note, sound and unfreeze then run through
            ' InvokeIfRequired, as on the normal path.
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) + ex.Message, General.LogType_Enum._Error, ex)

            CallerForm.InvokeIfRequired(
                Sub()
                    SetNote(CallerForm.lblNote, "Unable To Create Frequent Alert, Please Try Again Later.", False)
                    PlaySound(General.Sounds_Enum.Failed)
                    CallerForm.FreezeUnFreezeControls(False)
                End Sub
            )

        End Try

    End Sub

#End Region

End Module
