' Sends admin requests to _LannoVia.AdminService to delete, hard delete or disconnect users, and
' reports the outcome on the calling form. Each Async Sub awaits its service call, then passes a
' lambda to Extensions.InvokeIfRequired so that all message boxes, sounds and form actions run on
' CallerForm's thread. Every handler follows the same three-way split. A Nothing result gets a
' fixed "try again later" text. A result with Success False shows the service's own Message. A
' successful result is handled according to the operation. Whenever a result exists it is disposed
' and cleared afterwards, so no handler keeps it past the report.
Partial Module mServer

    ''' <summary>
    ''' Success from the service does not mean every user was deleted. result.Data lists the users
    ''' that failed, each with a reason, and these are merged into one popup. Because this is an
    ''' Async Sub, the caller cannot await it and continues as soon as the request is sent.
    ''' </summary>
    Public Async Sub CallDeleteUsers(ByVal model As DeleteUsersModel, ByVal CallerForm As Form)
        Dim result As MultiRows(Of UserIdMessageResult) = Await _LannoVia.AdminService.DeleteUsersAsync(model)
        ' InvokeIfRequired runs the lambda on CallerForm's thread whichever thread the await
        ' resumed on. ShowPopupMessage and the other UI calls depend on that.
        Extensions.InvokeIfRequired(CallerForm, Sub()
                                                    'show Errs
                                                    Dim errMsgs As String
                                                    If result IsNot Nothing Then
                                                        If result.Success Then
                                                            ' errMsgs starts empty so the first entry has no
                                                            ' leading newlines. Each later entry is prefixed
                                                            ' with two vbNewLine. For rows for users A (reason
                                                            ' X) and B (reason Y), the text is "A was not
                                                            ' deleted successfully due to X", a blank line, then
                                                            ' "B was not deleted successfully due to Y".
                                                            errMsgs = ""
                                                            If result.Data IsNot Nothing Then

                                                                ' Every row in Data is a failed user. Successfully
                                                                ' deleted users do not appear here.
                                                                For Each row As UserIdMessageResult In result.Data

                                                                    If errMsgs = "" Then
                                                                        errMsgs = String.Format("{0} was not deleted successfully due to {1}", GetUserNodeName(row.UserId, False, False), row.Message)
                                                                    Else
                                                                        errMsgs = errMsgs & String.Format("{0}{1}{2} was not deleted successfully due to {3}", vbNewLine, vbNewLine, GetUserNodeName(row.UserId, False, False), row.Message)
                                                                    End If
                                                                Next
                                                            End If

                                                            ' errMsgs is still empty when Data is Nothing or has
                                                            ' no rows, so a fully successful delete shows
                                                            ' nothing and plays no sound.
                                                            If errMsgs <> "" Then
                                                                ShowPopupMessage(errMsgs, "", False)
                                                                PlaySound(General.Sounds_Enum.Failed)
                                                            End If
                                                        Else
                                                            ' A service-level failure shows only the service's
                                                            ' message, not a per-user list.
                                                            ShowGeneralMessage(result.Message)
                                                            PlaySound(General.Sounds_Enum.Failed)
                                                        End If

                                                        ' Dispose runs after both the success and failure
                                                        ' branches. Only the Nothing branch skips it,
                                                        ' because it has nothing to dispose.
                                                        result.Dispose()
                                                        result = Nothing
                                                    Else
                                                        ShowGeneralMessage("Unable To Delete Users, Please Try Again Later.")
                                                        PlaySound(General.Sounds_Enum.Failed)
                                                    End If
                                                End Sub)
    End Sub

    ''' <summary>
    ''' Hard delete returns a Row(Of Dummy), which carries only Success and Message, so there is no
    ''' per-user error list. Unlike the delete and multi-disconnect handlers, this handler plays no
    ''' sound.
    ''' </summary>
    Public Async Sub CallHardDeleteUsers(ByVal UserIDs As List(Of Long), ByVal CallerForm As Form)
        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.HardDeleteUsersAsync(UserIDs)
        Extensions.InvokeIfRequired(CallerForm, Sub()
                                                    If result IsNot Nothing Then
                                                        If result.Success Then
                                                            ' On success the message is shown and the waiting
                                                            ' bar is started before CallerForm is closed.
                                                            ' Nothing after Close touches the form except
                                                            ' disposing the result.
                                                            ShowGeneralMessage(My.Resources.GeneralStrings.ProcessingHardDelete)
                                                            StartWaitingBar()
                                                            CallerForm.Close()
                                                        Else
                                                            ShowGeneralMessage(result.Message)
                                                        End If
                                                        result.Dispose()
                                                        result = Nothing
                                                    Else
                                                        ShowGeneralMessage("Unable To Hard Delete User, Please Try Again Later.")
                                                    End If
                                                End Sub)
    End Sub

    ''' <summary>
    ''' Disconnects a single user by ID. Success is silent, and only a failed result or a Nothing
    ''' result produces a message, without a sound.
    ''' </summary>
    Public Async Sub CallDisconnectUsersInside(ByVal UserID As Long, ByVal CallerForm As Form)
        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.DisconnectUsersInsideAsync(UserID)
        Extensions.InvokeIfRequired(CallerForm, Sub()
                                                    If result IsNot Nothing Then
                                                        If Not result.Success Then
                                                            ShowGeneralMessage(result.Message)
                                                        End If

                                                        result.Dispose()
                                                        result = Nothing

                                                    Else
                                                        ShowGeneralMessage("Unable To Disconnect Users, Please Try Again Later.")
                                                    End If
                                                End Sub)
    End Sub

    ''' <summary>
    ''' Mirrors CallDeleteUsers step for step with "disconnected" wording. A change to how one of
    ''' the two builds or shows messages likely needs the same change in the other.
    ''' </summary>
    Public Async Sub CallDisconnectUsers(ByVal model As DisconnectUsersModel, ByVal CallerForm As Form)
        Dim result As MultiRows(Of UserIdMessageResult) = Await _LannoVia.AdminService.DisconnectUsersAsync(model)
        Extensions.InvokeIfRequired(CallerForm, Sub()
                                                    'show Errs
                                                    Dim errMsgs As String
                                                    If result IsNot Nothing Then
                                                        If result.Success Then
                                                            ' Same accumulation as in CallDeleteUsers: the first
                                                            ' failure is unprefixed, and each later one is
                                                            ' separated by a blank line.
                                                            errMsgs = ""
                                                            If result.Data IsNot Nothing Then

                                                                For Each row As UserIdMessageResult In result.Data

                                                                    If errMsgs = "" Then
                                                                        errMsgs = String.Format("{0} was not disconnected successfully due to {1}", GetUserNodeName(row.UserId, False, False), row.Message)
                                                                    Else
                                                                        errMsgs = errMsgs & String.Format("{0}{1}{2} was not disconnected successfully due to {3}", vbNewLine, vbNewLine, GetUserNodeName(row.UserId, False, False), row.Message)
                                                                    End If
                                                                Next
                                                            End If

                                                            ' No failed rows means every requested user was
                                                            ' disconnected, so nothing is shown.
                                                            If errMsgs <> "" Then
                                                                ShowPopupMessage(errMsgs, "", False)
                                                                PlaySound(General.Sounds_Enum.Failed)
                                                            End If
                                                        Else
                                                            ShowGeneralMessage(result.Message)
                                                            PlaySound(General.Sounds_Enum.Failed)
                                                        End If

                                                        result.Dispose()
                                                        result = Nothing
                                                    Else
                                                        ' Same text as the Nothing case in
                                                        ' CallDisconnectUsersInside, but this path also
                                                        ' plays the failure sound.
                                                        ShowGeneralMessage("Unable To Disconnect Users, Please Try Again Later.")
                                                        PlaySound(General.Sounds_Enum.Failed)
                                                    End If
                                                End Sub)
    End Sub

End Module
