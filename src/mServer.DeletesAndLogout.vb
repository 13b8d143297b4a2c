' Sends delete and logout requests to the server through the _LannoVia service objects and reports
' each outcome on the calling form. Each method awaits one service call, then passes result
' handling to the form with InvokeIfRequired. In that handler, a null result means no usable
' response and gets a generic retry message, a failed result shows its Message, and a successful
' one shows a confirmation or plays a sound. Result rows are disposed inside that handler once
' they have been read. The Async Sub methods give callers no Task to await, while the Async
' Function ones do.
Imports CyteTro.General

Imports Newtonsoft.Json
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports StackExchange.Redis

Partial Module mServer

    Public Async Function CallDeleteClosePosition(PositionIds As List(Of Long), CallerForm As Form) As Task

        ' The position ids go to the service unchanged, and the whole result list is handed to the
        ' callback object for display.
        Dim rw As MultiRows(Of DeletePositionResult) = Await _LannoVia.TradingService.DeleteClosePositionAsync(PositionIds)

        ' Response is set before ShowResult is queued on the form, so ShowResult already sees this
        ' result when it runs.
        With New DeleteClosePositionCallback(Nothing)
            .Response = rw
            CallerForm.InvokeIfRequired(AddressOf .ShowResult)
        End With

    End Function

    Public Async Function CallDisconnectSystem(CallerForm As Form, Optional isRelogin As Boolean = False) As Task

        ' LogoutAsync carries no payload (Dummy), so only Success and Message are read from the
        ' result.
        Dim rw As Row(Of Dummy) = Await _LannoVia.LoginService.LogoutAsync()

        CallerForm.InvokeIfRequired(
            Sub()

                If rw IsNot Nothing Then

                    If rw.Success Then

                        ' On a successful logout the connection interface is reset only for a
                        ' relogin; a plain logout that succeeds shows nothing here.
                        If isRelogin Then

                            SetConnectionInterface(False, "")

                        End If

                    Else

                        ShowGeneralMessage(rw.Message)

                    End If

                    ' The handler captures rw, so it is disposed only here, after its Success and
                    ' Message have been read.
                    rw.Dispose()
                    rw = Nothing

                Else

                    ' Reached when the service returned no row at all, as opposed to a row
                    ' reporting failure.
                    ShowGeneralMessage("Unable To Log-Out, Please Try Again Later.")

                End If

            End Sub)

    End Function

    ''' <summary>
    ''' Async Sub, so the caller gets no Task and cannot tell when the result has been shown.
    ''' </summary>
    Public Async Sub CallDeleteAmountUnit(unitId As Long, CallerForm As frmAmountUnits)
        Dim rw As Row(Of Dummy) = Await _LannoVia.AdminService.DeleteAmountUnitAsync(unitId)

        CallerForm.InvokeIfRequired(
            Sub()
                If rw IsNot Nothing Then
                    If rw.Success Then
                        SetNote(CallerForm.lblNote, "Amount Unit Deleted Successfully.", True)
                        PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                    Else
                        SetNote(CallerForm.lblNote, rw.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If
                    rw.Dispose()
                    rw = Nothing
                Else
                    SetNote(CallerForm.lblNote, "Unable To Delete Amount Unit, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If
                ' Runs after every branch, so the form's controls are released whether the delete
                ' succeeded, failed or got no response.
                CallerForm.FreezeUnFreezeControls(False)
            End Sub)
    End Sub

    Public Async Sub CallDeleteMoneyTransaction(trxIds As List(Of Long), CallerForm As Form)
        ' A successful call can still return rows in Data, and each row describes one transaction
        ' that was not deleted.
        Dim rw As MultiRows(Of DeleteMoneyTransactionResult) = Await _LannoVia.AdminService.DeleteMoneyTransactionAsync(trxIds)
        CallerForm.InvokeIfRequired(
            Sub()
                If rw IsNot Nothing Then
                    If rw.Success Then
                        ' Collects one sentence per failed ticket; an empty string after the loop
                        ' means nothing in Data failed.
                        Dim GeneralMsg As String = ""

                        ' A null or empty Data list is treated as every transaction having been
                        ' deleted.
                        If rw.Data IsNot Nothing Then
                            For Each del In rw.Data
                                ' The first failure starts the text with no separator, and later
                                ' ones are joined by a blank line; failures for tickets 5 and 9
                                ' give two sentences split by vbCrLf twice.
                                If GeneralMsg = "" Then
                                    GeneralMsg = "Money transaction " & CStr(del.TicketId) & " was not deleted successfully due to " &
                                                 del.Message & "."
                                Else
                                    GeneralMsg &= vbCrLf & vbCrLf & "Money transaction " & CStr(del.TicketId) & " was not deleted successfully due to " &
                                                  del.Message & "."

                                End If
                            Next
                        End If

                        ' A partial failure inside a successful call still shows the popup and
                        ' plays the Failed sound instead of DeleteMoney.
                        If GeneralMsg <> "" Then
                            ShowPopupMessage(GeneralMsg, "", False)
                            PlaySound(Sounds_Enum.Failed)
                        Else
                            PlaySound(Sounds_Enum.DeleteMoney)
                        End If
                    Else
                        ShowGeneralMessage(rw.Message)
                        PlaySound(Sounds_Enum.Failed)
                    End If
                    rw.Dispose()
                    rw = Nothing
                Else
                    ShowGeneralMessage("Unable To Delete Money Transaction, Please Try Again Later.")
                    PlaySound(Sounds_Enum.Failed)
                End If
            End Sub)
    End Sub

    ''' <summary>
    ''' This policy id is taken as a String, while the other policy deletes in this module take a
    ''' Long.
    ''' </summary>
    Public Async Function CallDeleteDealerGenericPolicy(ByVal PolicyID As String, CallerForm As frmDealersPolicies) As Task
        Dim rw As Row(Of Dummy) = Await _LannoVia.AdminService.DeleteDealerGenericPolicyAsync(PolicyID)


        CallerForm.InvokeIfRequired(
            Sub()

                If rw IsNot Nothing Then

                    If rw.Success Then

                        ' Results go to the form's generic-policy note, with True marking a
                        ' success note and False a failure.
                        CallerForm.SetGenericNote("Policy Deleted Successfully.", True)
                        PlaySound(Sounds_Enum.DeletePolicy)

                    Else

                        CallerForm.SetGenericNote(rw.Message, False)
                        PlaySound(Sounds_Enum.Failed)

                    End If

                    rw.Dispose()
                    rw = Nothing

                Else

                    CallerForm.SetGenericNote("Unable To Delete Dealer Generic Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)

                End If

            End Sub)

    End Function

    ''' <summary>
    ''' Public Function used to call the server wich will delete a dealer's currencies policy
    ''' </summary>
    Public Async Function CallDeleteDealerCurrenciesPolicy(ByVal PolicyID As Long, CallerForm As frmDealersPolicies, IsUpdate As Boolean) As Task
        Dim rw As Row(Of Dummy) = Await _LannoVia.AdminService.DeleteDealerCurrenciesPolicyAsync(PolicyID)


        CallerForm.InvokeIfRequired(
            Sub()

                If rw IsNot Nothing Then

                    If rw.Success Then

                        ' When the delete is one step of an update, success stays silent so the
                        ' update can report the outcome itself, but failures are still shown.
                        If Not IsUpdate Then
                            CallerForm.SetCurrenciesNote("Policy Deleted Successfully.", True)
                            PlaySound(Sounds_Enum.DeletePolicy)
                        End If

                    Else

                        CallerForm.SetCurrenciesNote(rw.Message, False)
                        PlaySound(Sounds_Enum.Failed)

                    End If

                    rw.Dispose()
                    rw = Nothing

                Else

                    ' A null result on the currencies delete is shown on the currencies note with
                    ' this fixed retry text.
                    CallerForm.SetCurrenciesNote("Unable To Delete Dealer Scripts Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)

                End If

            End Sub)

    End Function


    Public Async Function CallDeleteClientCurrenciesPolicy(ByVal PolicyID As Long, CallerForm As frmClientsPolicies, IsUpdate As Boolean) As Task

        Dim rw As Row(Of Dummy) = Await _LannoVia.AdminService.DeleteClientCurrenciesPolicyAsync(PolicyID)


        CallerForm.InvokeIfRequired(
            Sub()

                If rw IsNot Nothing Then

                    If rw.Success Then

                        ' Same IsUpdate rule as the dealer currencies delete: success is only
                        ' announced for a standalone delete.
                        If Not IsUpdate Then
                            CallerForm.SetCurrenciesNote("Policy Deleted Successfully.", True)
                            PlaySound(Sounds_Enum.DeletePolicy)
                        End If
                    Else

                        CallerForm.SetCurrenciesNote(rw.Message, False)
                        PlaySound(Sounds_Enum.Failed)

                    End If

                    rw.Dispose()
                    rw = Nothing

                Else

                    ' Every outcome for this call goes to the client form's currencies note,
                    ' including the no-response case.
                    CallerForm.SetCurrenciesNote("Unable To Delete Client Scripts Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)

                End If

            End Sub)


    End Function

    Public Async Function CallDeleteRoboDealerPolicy(ByVal mPolicyID As Long, CallerForm As frmClientsPolicies, IsUpdate As Boolean) As Task

        Dim rw As Row(Of Dummy) = Await _LannoVia.AdminService.DeleteRoboDealerPolicyAsync(mPolicyID)

        CallerForm.InvokeIfRequired(
            Sub()

                If rw IsNot Nothing Then

                    If rw.Success Then

                        ' With IsUpdate set, a successful robo-dealer delete neither writes the
                        ' note nor plays DeletePolicy.
                        If Not IsUpdate Then

                            CallerForm.SetRoboNote("Policy Deleted Successfully.", True)
                            PlaySound(Sounds_Enum.DeletePolicy)

                        End If

                    Else

                        CallerForm.SetRoboNote(rw.Message, False)
                        PlaySound(Sounds_Enum.Failed)

                    End If

                    rw.Dispose()
                    rw = Nothing

                Else

                    ' A null result is reported on the robo note with the Failed sound, the same
                    ' as a failed row.
                    CallerForm.SetRoboNote("Unable To Delete Robo Dealer Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)

                End If

            End Sub)

    End Function
End Module
