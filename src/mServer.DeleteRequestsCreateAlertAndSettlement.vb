' Sends delete, create-alert and settlement requests to the trading and admin services of
' _LannoVia and reports each outcome on the calling form. Every method awaits one service call,
' then passes a lambda to CallerForm.InvokeIfRequired, which reads the response, shows a message
' or note, plays a sound and disposes the response. For the three deletes, a successful response
' whose Data holds rows is a list of items that were not deleted. The alert and settlement methods
' also write to the form's lblNote and call FreezeUnFreezeControls(False) on their failure paths.
' All methods are Async Sub, so callers cannot await them, and each catches and logs its own
' exceptions.
Imports System.Reflection
Imports CyteTro.General
Imports Newtonsoft.Json

Partial Module mServer

    ''' <summary>
    ''' Deletes cash requests described by model and tells the user which ones failed. Because it is
    ''' Async Sub, the caller gets control back at the first Await and cannot see the result or any
    ''' exception.
    ''' </summary>
    Public Async Sub CallDeleteCashRequestAsync(model As DeleteCashRequestModel, CallerForm As Form)
        Try
            ' An exception from the service call skips the lambda entirely and lands in the outer
            ' Catch, which only logs it.
            Dim response As MultiRows(Of CashRequestResult) = Await _LannoVia.TradingService.DeleteCashRequestAsync(model)
            ' All reading of response and all UI feedback happen inside this lambda, which
            ' captures response from the enclosing method.
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                ' A Nothing response gets the generic message and is
                                                ' not disposed, since there is nothing to dispose.
                                                If response IsNot Nothing Then
                                                    ' Success here means the service handled the
                                                    ' request, not that every item was removed: each row
                                                    ' in Data names one request that stayed, and its
                                                    ' reason.
                                                    If response.Success Then
                                                        Dim Message As String = ""
                                                        If response.Data IsNot Nothing Then
                                                            ' Each row adds one sentence. For rows (R1,
                                                            ' "insufficient balance") and (R2, "locked"),
                                                            ' Message becomes "Request R1 was not deleted
                                                            ' successfully due to insufficient balance." then a
                                                            ' blank line, then "Request R2 was not deleted
                                                            ' successfully due to locked."
                                                            For Each res As CashRequestResult In response.Data
                                                                Dim CashRequestId As String = res.RequestId
                                                                Dim ReasonMessage As String = res.Message

                                                                If Message = "" Then
                                                                    Message = "Request " & CashRequestId & " was not deleted successfully due to " & ReasonMessage & "."
                                                                Else
                                                                    ' Two vbNewLine values put an empty line between
                                                                    ' sentences, so each failed request stands apart in
                                                                    ' the popup.
                                                                    Message += vbNewLine & vbNewLine & "Request " & CashRequestId & " was not deleted successfully due to " & ReasonMessage & "."
                                                                End If
                                                            Next
                                                        End If

                                                        ' A non-empty Message means at least one row came
                                                        ' back, so the popup and Failed sound are used. Data
                                                        ' that is Nothing or empty gives the DeleteEntry
                                                        ' sound and no popup.
                                                        If Message <> "" Then
                                                            ShowPopupMessage(Message)
                                                            PlaySound(Sounds_Enum.Failed)
                                                        Else
                                                            PlaySound(Sounds_Enum.DeleteEntry)
                                                        End If

                                                    Else
                                                        ' When Success is False, the service's own message
                                                        ' is shown as is and no sound is played.
                                                        ShowGeneralMessage(response.Message)
                                                    End If

                                                    ' Dispose runs on both the success and the
                                                    ' not-success branches, after all reads of response
                                                    ' are done. Any use of response placed below this
                                                    ' line would hit a disposed or Nothing object.
                                                    response.Dispose()
                                                    response = Nothing
                                                Else
                                                    ShowGeneralMessage("Unable To Delete Loan Request, Please Try Again Later.")
                                                End If

                                            Catch ex As Exception
                                                ShowGeneralMessage("Unable To Delete Loan Request, Please Try Again Later.")
                                                AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
                                            End Try
                                        End Sub)
        Catch ex As Exception
            ' This catch covers only the Await and the InvokeIfRequired call itself. The user sees
            ' no message here, only a log entry.
            AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as CallDeleteCashRequestAsync but calls AdminService. Each row in a
    ''' successful response is a loan that was not deleted.
    ''' </summary>
    Public Async Sub CallDeleteCreditLoanAsync(model As DeleteCreditLoanModel, CallerForm As Form)
        Try
            Dim response As MultiRows(Of CreditLoanResult) = Await _LannoVia.AdminService.DeleteCreditLoanAsync(model)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                If response IsNot Nothing Then
                                                    If response.Success Then
                                                        Dim Message As String = ""
                                                        If response.Data IsNot Nothing Then
                                                            For Each creditLoan As CreditLoanResult In response.Data
                                                                ' RequestId is passed through CStr before it is
                                                                ' joined into the message text.
                                                                Dim RequestId As String = CStr(creditLoan.RequestId)
                                                                Dim ReasonMessage As String = creditLoan.Message

                                                                If Message = "" Then
                                                                    Message = "Loan " & RequestId & " was not deleted successfully due to " & ReasonMessage & "."
                                                                Else
                                                                    ' As for cash requests, sentences are separated by a
                                                                    ' blank line, one per loan that remained.
                                                                    Message += vbNewLine & vbNewLine & "Loan " & RequestId & " was not deleted successfully due to " & ReasonMessage & "."
                                                                End If
                                                            Next
                                                        End If

                                                        ' Any returned row switches from the DeleteEntry
                                                        ' sound to the popup plus Failed sound. There is no
                                                        ' mixed outcome for partly successful deletes.
                                                        If Message <> "" Then
                                                            ShowPopupMessage(Message)
                                                            PlaySound(Sounds_Enum.Failed)
                                                        Else
                                                            PlaySound(Sounds_Enum.DeleteEntry)
                                                        End If

                                                    Else
                                                        ShowGeneralMessage(response.Message)
                                                    End If

                                                    ' The response is disposed on both branches once its
                                                    ' Message and Data have been read.
                                                    response.Dispose()
                                                    response = Nothing
                                                Else
                                                    ' Both the null-response and exception paths show
                                                    ' the same fixed text, so the user cannot tell which
                                                    ' one happened.
                                                    ShowGeneralMessage("Unable To Delete Loan Request, Please Try Again Later.")
                                                End If
                                            Catch ex As Exception
                                                ShowGeneralMessage("Unable To Delete Loan Request, Please Try Again Later.")
                                                AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
                                            End Try
                                        End Sub)

        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes frequent price alerts and reports each one that failed, in the same pattern as the
    ''' other delete calls.
    ''' </summary>
    Public Async Sub CallDeleteFrequentPriceAlertAsync(model As DeleteFrequentPriceAlertModel, CallerForm As Form)
        Try
            Dim response As MultiRows(Of FrequentPriceAlertResult) = Await _LannoVia.TradingService.DeleteFrequentPriceAlertAsync(model)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                If response IsNot Nothing Then
                                                    If response.Success Then
                                                        Dim Message As String = ""
                                                        If response.Data IsNot Nothing Then
                                                            For Each freqAlert As FrequentPriceAlertResult In response.Data
                                                                ' The alert's Id is converted with CStr and used as
                                                                ' the number shown to the user.
                                                                Dim SerialNumber As String = CStr(freqAlert.Id)
                                                                Dim ReasonMessage As String = freqAlert.Message

                                                                If Message = "" Then
                                                                    Message = "Frequent Alert " & SerialNumber & " was not deleted successfully due to " & ReasonMessage & "."
                                                                Else
                                                                    Message += vbNewLine & vbNewLine & "Frequent Alert " & SerialNumber & " was not deleted successfully due to " & ReasonMessage & "."
                                                                End If
                                                            Next
                                                        End If

                                                        ' An empty Message, which comes from Nothing or
                                                        ' empty Data, counts as full success and plays
                                                        ' DeleteEntry.
                                                        If Message <> "" Then
                                                            ShowPopupMessage(Message)
                                                            PlaySound(Sounds_Enum.Failed)
                                                        Else
                                                            PlaySound(Sounds_Enum.DeleteEntry)
                                                        End If

                                                    Else
                                                        ShowGeneralMessage(response.Message)
                                                    End If

                                                    response.Dispose()
                                                    response = Nothing
                                                Else
                                                    ' Unlike the loan deletes, this path and the catch
                                                    ' below name frequent alerts in their text.
                                                    ShowGeneralMessage("Unable To Delete Frequent Alerts, Please Try Again Later.")
                                                End If
                                            Catch ex As Exception
                                                ShowGeneralMessage("Unable To Delete Frequent Alerts, Please Try Again Later.")
                                                AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
                                            End Try
                                        End Sub)

        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a price alert from FrmPriceAlert and either closes the form or writes the reason
    ''' into its lblNote. Feedback goes to the form's note label rather than to a popup, and the
    ''' form's controls are unfrozen on every path that does not close it first.
    ''' </summary>
    Public Async Sub CallCreatePriceAlert(model As NewPriceAlertModel, CallerForm As FrmPriceAlert)
        Try
            ' If this Await throws, the outer Catch below still updates the note and unfreezes the
            ' form, so the user is not left with frozen controls.
            Dim response As MultiRows(Of PriceAlertResult) = Await _LannoVia.TradingService.CreatePriceAlertAsync(model)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                If response IsNot Nothing Then
                                                    If response.Success Then
                                                        Dim Message As String = ""
                                                        ' A successful response with rows means the alert
                                                        ' was refused for the reasons those rows give.
                                                        If response.Data IsNot Nothing Then
                                                            For Each res As PriceAlertResult In response.Data
                                                                ' Each row's text, with a full stop added, is joined
                                                                ' to Message with a space, so every row reaches the
                                                                ' note.
                                                                Message &= If(Message = "", "", " ") & res.Message & "."
                                                            Next
                                                        End If

                                                        ' For rows "Price too close" and "Symbol halted",
                                                        ' Message is "Price too close. Symbol halted." and
                                                        ' is shown in lblNote with the Failed sound. With no
                                                        ' rows, the alert counts as created.
                                                        If Message <> "" Then
                                                            SetNote(CallerForm.lblNote, Message)
                                                            PlaySound(Sounds_Enum.Failed)
                                                        Else
                                                            ' Closing the form is the only success signal. No
                                                            ' note or sound is given, and FreezeUnFreezeControls
                                                            ' still runs on the closed form just below.
                                                            CallerForm.Close()
                                                        End If

                                                    Else
                                                        ' A not-success response puts the service's message
                                                        ' into the note and plays the Failed sound, the same
                                                        ' as a refusal.
                                                        SetNote(CallerForm.lblNote, response.Message)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    End If

                                                    response.Dispose()
                                                    response = Nothing
                                                Else
                                                    SetNote(CallerForm.lblNote, "Unable To Create Alert, Please Try Again Later.")
                                                    PlaySound(Sounds_Enum.Failed)
                                                End If

                                                ' This sits after the whole If block, so controls
                                                ' are unfrozen on the success, refusal and null
                                                ' paths. The Catch below repeats it for exceptions.
                                                CallerForm.FreezeUnFreezeControls(False)
                                            Catch ex As Exception
                                                ' Inside the lambda an exception updates the note
                                                ' and unfreezes but plays no sound. The outer Catch
                                                ' does play one.
                                                SetNote(CallerForm.lblNote, "Unable To Create Alert, Please Try Again Later.")
                                                AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
                                                CallerForm.FreezeUnFreezeControls(False)
                                            End Try
                                        End Sub)

        Catch ex As Exception
            ' The service call failed before any lambda ran, so the form is updated through a
            ' second InvokeIfRequired call that sets the note, plays Failed and unfreezes
            ' controls.
            AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
            CallerForm.InvokeIfRequired(Sub()
                                            SetNote(CallerForm.lblNote, "Unable To Create Alert, Please Try Again Later.")
                                            PlaySound(Sounds_Enum.Failed)
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Submits a settlement from frmSettlement. Only failures are reported here: a successful
    ''' response leaves the note, sound and frozen controls as they are, so anything that follows a
    ''' good settlement is left to other code.
    ''' </summary>
    Public Async Sub CallDoSettlement(model As SettlementModel, CallerForm As frmSettlement)
        Try
            ' The response is a Row(Of Dummy), so only Success and Message are read. No data is
            ' taken from it.
            Dim response As Row(Of Dummy) = Await _LannoVia.TradingService.DoSettlement(model)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                If response IsNot Nothing Then
                                                    ' Only a False Success is acted on: the service
                                                    ' message goes to lblNote, Failed sounds and the
                                                    ' controls are unfrozen so the user can try again.
                                                    If Not response.Success Then
                                                        SetNote(CallerForm.lblNote, response.Message)
                                                        PlaySound(Sounds_Enum.Failed)
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End If

                                                    ' Disposal happens whether or not the settlement
                                                    ' succeeded, as long as response is not Nothing.
                                                    response.Dispose()
                                                    response = Nothing
                                                Else
                                                    ' A Nothing response is treated like a failure, with
                                                    ' a fixed note, the Failed sound and unfrozen
                                                    ' controls.
                                                    SetNote(CallerForm.lblNote, "Unable To Do Settlemnt, Please Try Again Later.")
                                                    PlaySound(Sounds_Enum.Failed)
                                                    CallerForm.FreezeUnFreezeControls(False)
                                                End If
                                            Catch ex As Exception
                                                ' An exception inside the lambda unfreezes the
                                                ' controls but plays no sound.
                                                SetNote(CallerForm.lblNote, "Unable To Do Settlemnt, Please Try Again Later.")
                                                AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
                                                CallerForm.FreezeUnFreezeControls(False)
                                            End Try
                                        End Sub)

        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod.Name & ": " & ex.Message, LogType_Enum._Error, ex)
            ' If the Await throws, no lambda has run yet, so the failure note, sound and unfreeze
            ' are sent to the form here.
            CallerForm.InvokeIfRequired(Sub()
                                            SetNote(CallerForm.lblNote, "Unable To Do Settlemnt, Please Try Again Later.")
                                            PlaySound(Sounds_Enum.Failed)
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        End Try
    End Sub

End Module
