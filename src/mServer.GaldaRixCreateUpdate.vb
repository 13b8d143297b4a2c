Partial Module mServer

    ''' <summary>
    ''' Sends a new branch to the admin service and shows the service's own message, marked as
    ''' success or failure by its Success flag.
    ''' </summary>
    Public Async Sub CallCreateGaldaRixBranch(ByVal model As SouqBranchForm, ByVal CallerForm As FrmGaldaRixManager)
        ' The outer Try handles a failure of the service call itself, and the inner Try handles
        ' failures while showing the result. Because the method is an Async Sub, the caller cannot
        ' await it, so errors have to be handled here and never reach the caller.
        Try
            ' The form's controls are reached only through InvokeIfRequired below, so the UI work
            ' runs on the form's thread whichever thread resumes after this await.
            Dim oResult As Row(Of SouqBranchResult) = Await _LannoVia.AdminService.CreateSouqBranchAsync(model)

            ' The steps inside run in a fixed order: the note and sound are set while the result
            ' is still readable, then the result is disposed, and finally the controls are
            ' unfrozen.
            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        If oResult IsNot Nothing Then
                            If oResult.Success Then
                                ' The third argument of SetNote marks the note as success (True)
                                ' or failure (False), and the sound played next matches it.
                                SetNote(CallerForm.lblNote, oResult.Message, True)
                                PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                            Else
                                SetNote(CallerForm.lblNote, oResult.Message, False)
                                PlaySound(General.Sounds_Enum.Failed)
                            End If

                            ' The result is disposed only after its Message has been copied into
                            ' the note. Clearing the variable afterwards keeps the disposed object
                            ' from being used again.
                            oResult.Dispose()
                            oResult = Nothing
                        Else
                            ' A null result means no reply from the service. A general message box
                            ' is shown instead of the note, and no sound is played.
                            ShowGeneralMessage("Unable To Create E-Souq Branch, Please Try Again Later.")
                        End If

                        ' This call sits inside the inner Try. If an earlier step in the delegate
                        ' throws, this line is skipped and the inner Catch only writes to the log.
                        CallerForm.FreezeUnFreezeControls(False)
                    Catch ex As Exception
                        ' The log entry is prefixed with the name of the method that is currently
                        ' running, followed by the exception message.
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            ' The outer Catch is reached when the awaited call throws. In that case the delegate
            ' above was never queued, so the controls are unfrozen here instead.
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            ' The form's thread is reached through InvokeIfRequired again, because this Catch may
            ' run after the await.
            CallerForm.InvokeIfRequired(Sub() CallerForm.FreezeUnFreezeControls(False))
        End Try

    End Sub

    ''' <summary>
    ''' Sends a new item to the admin service. The handling matches CallCreateGaldaRixBranch.
    ''' </summary>
    Public Async Sub CallCreateGaldaRixItem(ByVal model As SouqItemForm, ByVal CallerForm As FrmGaldaRixManager)
        Try
            ' The reply is a single Row, so there are no per-row messages to collect. Only Success
            ' and Message decide what is shown.
            Dim oResult As Row(Of SouqItemResult) = Await _LannoVia.AdminService.CreateSouqItemAsync(model)

            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        If oResult IsNot Nothing Then
                            If oResult.Success Then
                                SetNote(CallerForm.lblNote, oResult.Message, True)
                                PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                            Else
                                SetNote(CallerForm.lblNote, oResult.Message, False)
                                PlaySound(General.Sounds_Enum.Failed)
                            End If

                            oResult.Dispose()
                            oResult = Nothing
                        Else
                            ' As with branch creation, a null reply shows a message box, plays no
                            ' sound and leaves the note unchanged.
                            ShowGeneralMessage("Unable To Create E-Souq Item, Please Try Again Later.")
                        End If

                        CallerForm.FreezeUnFreezeControls(False)
                    Catch ex As Exception
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            CallerForm.InvokeIfRequired(Sub() CallerForm.FreezeUnFreezeControls(False))
        End Try

    End Sub

    ''' <summary>
    ''' Sends a branch update. Row messages in the reply are treated as per-row failures that
    ''' override the overall Success flag.
    ''' </summary>
    Public Async Sub CallUpdateGaldaRixBranch(ByVal model As UpdateSouqBranchModel, ByVal CallerForm As FrmGaldaRixManager)
        Try
            ' A MultiRows reply carries an overall Success and Message, plus a Data collection of
            ' per-row results.
            Dim oResult As MultiRows(Of SouqBranchResult) = Await _LannoVia.AdminService.UpdateSouqBranchAsync(model)

            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        Dim sMessage As String

                        If oResult IsNot Nothing Then
                            If oResult.Success Then
                                ' The message is reset on every Success reply so that only rows
                                ' from this reply are joined.
                                sMessage = ""
                                If oResult.Data IsNot Nothing Then
                                    For Each oRow In oResult.Data
                                        ' Each row adds its message and a period, separated by a
                                        ' space from the previous one. For example, rows "Name
                                        ' taken" and "Bad id" give "Name taken. Bad id.". A row
                                        ' whose Message is Nothing still adds ".", because Nothing
                                        ' concatenates as an empty string.
                                        sMessage &= If(sMessage = "", "", " ") & oRow.Message & "."
                                    Next
                                End If

                                ' Any returned row makes this non-empty, because a period is
                                ' always appended. So a reply with rows is shown as a failure.
                                If sMessage <> "" Then
                                    SetNote(CallerForm.lblNote, sMessage, False)
                                    PlaySound(General.Sounds_Enum.Failed)
                                Else
                                    ' The service's overall message is shown as success only when
                                    ' Data is Nothing or empty.
                                    SetNote(CallerForm.lblNote, oResult.Message, True)
                                    PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                                End If
                            Else
                                ' When Success is False, the Data rows are not read, and only the
                                ' overall message is shown.
                                SetNote(CallerForm.lblNote, oResult.Message, False)
                                PlaySound(General.Sounds_Enum.Failed)
                            End If

                            ' Disposal comes after both the row messages and the overall message
                            ' have been used.
                            oResult.Dispose()
                            oResult = Nothing
                        Else
                            ShowGeneralMessage("Unable To Update E-Souq Branch, Please Try Again Later.")
                        End If

                        CallerForm.FreezeUnFreezeControls(False)
                    Catch ex As Exception
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            CallerForm.InvokeIfRequired(Sub() CallerForm.FreezeUnFreezeControls(False))
        End Try

    End Sub

    ''' <summary>
    ''' Sends an item update. The row-message rule matches CallUpdateGaldaRixBranch: any row in Data
    ''' turns the result into a failure note.
    ''' </summary>
    Public Async Sub CallUpdateGaldaRixItem(ByVal model As UpdateSouqItemModel, ByVal CallerForm As FrmGaldaRixManager)
        Try
            ' The flow follows CallUpdateGaldaRixBranch, with the item endpoint and item result
            ' rows.
            Dim oResult As MultiRows(Of SouqItemResult) = Await _LannoVia.AdminService.UpdateSouqItemAsync(model)

            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        Dim sMessage As String

                        If oResult IsNot Nothing Then
                            If oResult.Success Then
                                sMessage = ""
                                If oResult.Data IsNot Nothing Then
                                    For Each oRow In oResult.Data
                                        ' The rows are joined in the same way as branch updates.
                                        ' For example, one row "Stock low" gives "Stock low.".
                                        sMessage &= If(sMessage = "", "", " ") & oRow.Message & "."
                                    Next
                                End If

                                ' A non-empty joined message means at least one row came back. In
                                ' that case the overall message is ignored even though Success was
                                ' True.
                                If sMessage <> "" Then
                                    SetNote(CallerForm.lblNote, sMessage, False)
                                    PlaySound(General.Sounds_Enum.Failed)
                                Else
                                    SetNote(CallerForm.lblNote, oResult.Message, True)
                                    PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                                End If
                            Else
                                SetNote(CallerForm.lblNote, oResult.Message, False)
                                PlaySound(General.Sounds_Enum.Failed)
                            End If

                            oResult.Dispose()
                            oResult = Nothing
                        Else
                            ' A null reply leaves the note as it was and only shows this message
                            ' box before the controls are unfrozen.
                            ShowGeneralMessage("Unable To Update E-Souq Item, Please Try Again Later.")
                        End If

                        CallerForm.FreezeUnFreezeControls(False)
                    Catch ex As Exception
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            ' Reached only when UpdateSouqItemAsync throws. No note or sound is set, and the error
            ' is logged.
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
            CallerForm.InvokeIfRequired(Sub() CallerForm.FreezeUnFreezeControls(False))
        End Try

    End Sub

End Module
