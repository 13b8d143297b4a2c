Partial Module mServer

    ''' <summary>
    ''' Requests the branch list and reports the outcome on the calling form. CallerForm is typed as
    ''' Form but must be an FrmGaldaRixManager, because the cast below needs it.
    ''' </summary>
    Public Async Sub CallGetSouqBranches(ByVal CallerForm As Form)
        Try
            Dim oResult As MultiRows(Of SouqBranchForm) = Await _LannoVia.AdminService.GetSouqBranchsAsync()

            ' Form controls may only be touched on the thread that created them, so the note,
            ' sound and unfreeze all run inside InvokeIfRequired.
            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        Dim sMessage As String

                        ' If CallerForm is not an FrmGaldaRixManager, this cast throws
                        ' InvalidCastException. The inner Catch logs it, and the controls stay
                        ' frozen.
                        With DirectCast(CallerForm, FrmGaldaRixManager)
                            If oResult IsNot Nothing Then
                                If oResult.Success Then
                                    sMessage = ""
                                    If oResult.Data IsNot Nothing Then
                                        For Each oRow In oResult.Data
                                            ' Each row overwrites sMessage, so only the last row
                                            ' is kept. With rows "A" and "B" the note shows "B.".
                                            sMessage = oRow.Message & "."
                                        Next
                                    End If

                                    ' The period is always appended, so any row in Data makes
                                    ' sMessage non-empty, even a row whose Message is empty (that
                                    ' gives "."). In that case a call with Success = True is still
                                    ' reported as a failure. Success is shown only when Data is
                                    ' null or has no rows.
                                    If sMessage <> "" Then
                                        SetNote(.lblNote, sMessage, False)
                                        PlaySound(General.Sounds_Enum.Failed)
                                    Else
                                        SetNote(.lblNote, oResult.Message, True)
                                        PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                                    End If
                                Else
                                    SetNote(.lblNote, oResult.Message, False)
                                    PlaySound(General.Sounds_Enum.Failed)
                                End If

                                ' The result is not read after this point, so it is disposed here
                                ' on both the success and failure branches.
                                oResult.Dispose()
                                oResult = Nothing
                            Else
                                ShowGeneralMessage("Unable To Update E-Souq Branch, Please Try Again Later.")
                            End If

                            ' This sits outside the null check so the form is unfrozen whether or
                            ' not a result came back. An exception earlier in this Try skips it.
                            .FreezeUnFreezeControls(False)
                        End With
                    Catch ex As Exception
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Sends a new branch to the admin service and shows the service's own message, marked as
    ''' success or failure by its Success flag.
    ''' </summary>
    Public Async Sub CallCreateGaldaRixBranch(ByVal model As SouqBranchForm, ByVal CallerForm As FrmGaldaRixManager)
        Try
            Dim oResult As Row(Of SouqBranchResult) = Await _LannoVia.AdminService.CreateSouqBranchAsync(model)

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
                            ' A null result means no reply from the service. A general message box
                            ' is shown instead of the note, and no sound is played.
                            ShowGeneralMessage("Unable To Create E-Souq Branch, Please Try Again Later.")
                        End If

                        CallerForm.FreezeUnFreezeControls(False)
                    Catch ex As Exception
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sends a new item to the admin service. The handling matches CallCreateGaldaRixBranch.
    ''' </summary>
    Public Async Sub CallCreateGaldaRixItem(ByVal model As SouqItemForm, ByVal CallerForm As FrmGaldaRixManager)
        Try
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
                            ShowGeneralMessage("Unable To Create E-Souq Item, Please Try Again Later.")
                        End If

                        CallerForm.FreezeUnFreezeControls(False)
                    Catch ex As Exception
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sends a branch update. Row messages in the reply are treated as per-row failures that
    ''' override the overall Success flag.
    ''' </summary>
    Public Async Sub CallUpdateGaldaRixBranch(ByVal model As UpdateSouqBranchModel, ByVal CallerForm As FrmGaldaRixManager)
        Try
            Dim oResult As MultiRows(Of SouqBranchResult) = Await _LannoVia.AdminService.UpdateSouqBranchAsync(model)

            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        Dim sMessage As String

                        If oResult IsNot Nothing Then
                            If oResult.Success Then
                                sMessage = ""
                                If oResult.Data IsNot Nothing Then
                                    For Each oRow In oResult.Data
                                        sMessage = oRow.Message & "."
                                    Next
                                End If

                                ' Any returned row makes this non-empty, because a period is
                                ' always appended. So a reply with rows is shown as a failure.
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
                            ShowGeneralMessage("Unable To Update E-Souq Branch, Please Try Again Later.")
                        End If

                        CallerForm.FreezeUnFreezeControls(False)
                    Catch ex As Exception
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sends an item update. The row-message rule matches CallUpdateGaldaRixBranch: any row in Data
    ''' turns the result into a failure note.
    ''' </summary>
    Public Async Sub CallUpdateGaldaRixItem(ByVal model As UpdateSouqItemModel, ByVal CallerForm As FrmGaldaRixManager)
        Try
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
                                        sMessage = oRow.Message & "."
                                    Next
                                End If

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
                            ShowGeneralMessage("Unable To Update E-Souq Item, Please Try Again Later.")
                        End If

                        CallerForm.FreezeUnFreezeControls(False)
                    Catch ex As Exception
                        AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

End Module
