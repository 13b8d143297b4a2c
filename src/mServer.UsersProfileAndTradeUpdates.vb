' Sends admin and trading update requests through _LannoVia's AdminService or TradingService and
' reports each outcome back on the calling form. The requests cover user records, profile, manual
' close and new positions, pending entry orders, SL/TP exit orders and user deletion. Nearly every
' method follows the same path: await the service call, then run one delegate through the form's
' InvokeIfRequired. That delegate checks the result for Nothing and then for Success, shows a
' fixed text or result.Message, plays a sound, and disposes any non-Nothing result.
' CallUpdateUsers is the exception: it hands the result to the form unchanged and, unlike the
' others, returns a Task that callers can await.
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Net.Http
Imports CyteTro.TradingModel
Imports CyteTro.AdminModel

Partial Module mServer

#Region "Admin"


#Region "Users"

    ''' <summary>
    ''' The result is not checked for Nothing or disposed here; it goes to HandleUpdateUsersResult
    ''' exactly as the service returned it. Only one form is notified: ClientForm wins when both are
    ''' given, and DealerForm is used only when ClientForm is Nothing. When both are Nothing the
    ''' call still runs but nobody receives the result.
    ''' </summary>
    Public Async Function CallUpdateUsers(model As UpdateUsersModel, ClientForm As frmNewEditClient, DealerForm As frmNewEditDealer) As Task
        Dim result = Await _LannoVia.AdminService.UpdateUsersAsync(model)
        If (ClientForm IsNot Nothing) Then
            ClientForm.InvokeIfRequired(Sub() ClientForm.HandleUpdateUsersResult(result))
        ElseIf DealerForm IsNot Nothing Then
            DealerForm.InvokeIfRequired(Sub() DealerForm.HandleUpdateUsersResult(result))
        End If
    End Function

#End Region

#Region "Profile"

    ''' <summary>
    ''' As an Async Sub, this returns to the caller at the first await, so the caller cannot wait
    ''' for the update or catch its exceptions. On success the profile form is closed instead of
    ''' unfrozen, which is why FreezeUnFreezeControls(False) appears only on the two failure paths.
    ''' A failed or Nothing result leaves the form open with the message in lblNote.
    ''' </summary>
    Public Async Sub CallUpdateProfile(model As UpdateUserProfileModel, ClientForm As frmProfile)
        Dim result = Await _LannoVia.AdminService.UpdateProfileAsync(model)
        ClientForm.InvokeIfRequired(Sub()
                                        If result IsNot Nothing Then
                                            If result.Success Then
                                                ClientForm.Close()
                                                PlaySound(General.Sounds_Enum.UpdateUser)
                                            Else
                                                SetNote(ClientForm.lblNote, result.Message, False)
                                                ClientForm.FreezeUnFreezeControls(False)
                                                PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            ' Disposal comes after the branches above have
                                            ' finished reading Success and Message. Setting result
                                            ' to Nothing also clears the variable captured by this
                                            ' lambda.
                                            result.Dispose()
                                            result = Nothing
                                        Else
                                            ' A Nothing result is treated as a failure with a
                                            ' fixed text, since there is no Message to show.
                                            SetNote(ClientForm.lblNote, "Unable To Update Profile, Please Try Again Later.", False)
                                            ClientForm.FreezeUnFreezeControls(False)
                                            PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                    End Sub)
    End Sub

#End Region

#End Region

#Region "Trading"

#Region "Enter Manual Close Position"

    ''' <summary>
    ''' The form is never closed here, whatever the outcome; only its note, sound and controls
    ''' change. SetNote gets True for the success text and False for every failure text.
    ''' </summary>
    Public Async Sub CallUpdateClosePosition(model As MultiManualClose, CallerForm As frmManualClosePosition)
        Dim result = Await _LannoVia.TradingService.UpdateClosePositionAsync(model)
        CallerForm.InvokeIfRequired(Sub()
                                        If result IsNot Nothing Then
                                            If result.Success Then
                                                SetNote(CallerForm.lblNote, "Close Position Updated Successfully.", True)
                                                PlaySound(General.Sounds_Enum.UpdateDealEntrySLTP)
                                            Else
                                                SetNote(CallerForm.lblNote, result.Message, False)
                                                PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            result.Dispose()
                                            result = Nothing
                                        Else
                                            SetNote(CallerForm.lblNote, "Unable To Update Close Position, Please Try Again Later.", False)
                                            PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                        ' Placed after the whole If block, so
                                        ' FreezeUnFreezeControls(False) runs whether the update
                                        ' succeeded, failed or returned Nothing.
                                        CallerForm.FreezeUnFreezeControls(False)
                                    End Sub)
    End Sub

#End Region

#Region "Enter Manual New Position"

    ''' <summary>
    ''' Result handling matches CallUpdateClosePosition line for line; only the service call and the
    ''' message texts differ.
    ''' </summary>
    Public Async Sub CallUpdateOpenPosition(model As MultiManualNewPosition, CallerForm As frmManualNewPosition)
        Dim result = Await _LannoVia.TradingService.UpdateOpenPositionAsync(model)
        CallerForm.InvokeIfRequired(Sub()
                                        If result IsNot Nothing Then
                                            If result.Success Then
                                                SetNote(CallerForm.lblNote, "Position Updated Successfully.", True)
                                                PlaySound(General.Sounds_Enum.UpdateDealEntrySLTP)
                                            Else
                                                SetNote(CallerForm.lblNote, result.Message, False)
                                                PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            result.Dispose()
                                            result = Nothing
                                        Else
                                            SetNote(CallerForm.lblNote, "Unable To Update Position, Please Try Again Later.", False)
                                            PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                        ' As in the close-position handler, this runs on every
                                        ' outcome.
                                        CallerForm.FreezeUnFreezeControls(False)
                                    End Sub)
    End Sub

#End Region

#Region "Pending Order"

    ''' <summary>
    ''' Only the first non-Nothing form gets the outcome, checked in the order CallerForm,
    ''' PriroVelCallerForm, LegacyViewCallerForm. If all three are Nothing, the result is neither
    ''' shown nor disposed.
    ''' </summary>
    Public Async Sub CallUpdateEntryOrder(OrderID As Long, model As MultiEntry, CallerForm As frmMarketTrading, PriroVelCallerForm As frmPriroVelBuySellOrders, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        ' The update is requested before any form is checked, so it is sent even when all three
        ' form arguments are Nothing. OrderID travels separately from the model.
        Dim result = Await _LannoVia.TradingService.UpdateEntryOrderAsync(OrderID, model)
        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(Sub()
                                            If result IsNot Nothing Then
                                                If result.Success Then
                                                    SetNote(CallerForm.lblNote, "Pending Order Updated Successfully.", True)
                                                    PlaySound(General.Sounds_Enum.UpdateDealEntrySLTP)
                                                    ' CloseMarketTradingOnSuccess is consulted only in
                                                    ' this branch; the other two forms never get a
                                                    ' success handler call. HandleSuccessOpenButton
                                                    ' receives the same text already written to lblNote.
                                                    If CloseMarketTradingOnSuccess Then
                                                        CallerForm.HandleSuccessOpenButton("Pending Order Updated Successfully.")
                                                    End If
                                                Else
                                                    SetNote(CallerForm.lblNote, result.Message, False)
                                                    PlaySound(General.Sounds_Enum.Failed)
                                                End If
                                                result.Dispose()
                                                result = Nothing
                                            Else
                                                SetNote(CallerForm.lblNote, "Unable To Update Pending Order, Please Try Again Later.", False)
                                                PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            ' frmMarketTrading is unfrozen through
                                            ' FreezeUnFreezeEnterMarketControls, whereas the other
                                            ' two forms use FreezeUnFreezeControls. It runs on
                                            ' every outcome, including a Nothing result.
                                            CallerForm.FreezeUnFreezeEnterMarketControls(False)
                                        End Sub)
        ElseIf PriroVelCallerForm IsNot Nothing Then
            ' Same handling as the first branch, without the CloseMarketTradingOnSuccess step.
            PriroVelCallerForm.InvokeIfRequired(Sub()
                                                   If result IsNot Nothing Then
                                                       If result.Success Then
                                                           SetNote(PriroVelCallerForm.lblNote, "Pending Order Updated Successfully.", True)
                                                           PlaySound(General.Sounds_Enum.UpdateDealEntrySLTP)
                                                       Else
                                                           SetNote(PriroVelCallerForm.lblNote, result.Message, False)
                                                           PlaySound(General.Sounds_Enum.Failed)
                                                       End If
                                                       result.Dispose()
                                                       result = Nothing
                                                   Else
                                                       SetNote(PriroVelCallerForm.lblNote, "Unable To Update Pending Order, Please Try Again Later.", False)
                                                       PlaySound(General.Sounds_Enum.Failed)
                                                   End If
                                                   PriroVelCallerForm.FreezeUnFreezeControls(False)
                                               End Sub)
        ElseIf LegacyViewCallerForm IsNot Nothing Then
            ' Reached only when both CallerForm and PriroVelCallerForm are Nothing.
            LegacyViewCallerForm.InvokeIfRequired(Sub()
                                                      If result IsNot Nothing Then
                                                          If result.Success Then
                                                              SetNote(LegacyViewCallerForm.lblNote, "Pending Order Updated Successfully.", True)
                                                              PlaySound(General.Sounds_Enum.UpdateDealEntrySLTP)
                                                          Else
                                                              SetNote(LegacyViewCallerForm.lblNote, result.Message, False)
                                                              PlaySound(General.Sounds_Enum.Failed)
                                                          End If
                                                          result.Dispose()
                                                          result = Nothing
                                                      Else
                                                          SetNote(LegacyViewCallerForm.lblNote, "Unable To Update Pending Order, Please Try Again Later.", False)
                                                          PlaySound(General.Sounds_Enum.Failed)
                                                      End If
                                                      LegacyViewCallerForm.FreezeUnFreezeControls(False)
                                                  End Sub)
        End If
    End Sub

#End Region

#Region "Exit SLTP"

    ''' <summary>
    ''' Follows the position-update pattern with one addition. When CloseMarketTradingOnSuccess is
    ''' set, HandleSuccessButton runs after the note and sound, with the same text.
    ''' </summary>
    Public Async Sub CallUpdateExitOrder(model As MultiSLTP, CallerForm As frmExitOrder)
        Dim result = Await _LannoVia.TradingService.UpdateExitOrderAsync(model)
        CallerForm.InvokeIfRequired(Sub()
                                        If result IsNot Nothing Then
                                            If result.Success Then
                                                SetNote(CallerForm.lblNote, "SL/TP Order Updated Successfully.", True)
                                                PlaySound(General.Sounds_Enum.UpdateDealEntrySLTP)
                                                If CloseMarketTradingOnSuccess Then
                                                    CallerForm.HandleSuccessButton("SL/TP Order Updated Successfully.")
                                                End If
                                            Else
                                                SetNote(CallerForm.lblNote, result.Message, False)
                                                PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            result.Dispose()
                                            result = Nothing
                                        Else
                                            SetNote(CallerForm.lblNote, "Unable To Update SL/TP Order, Please Try Again Later.", False)
                                            PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                        ' Runs for every outcome, and on success it comes after
                                        ' any HandleSuccessButton call.
                                        CallerForm.FreezeUnFreezeControls(False)
                                    End Sub)
    End Sub

#End Region

#End Region

#Region "Delete User"

    ''' <summary>
    ''' CallerForm can be any Form; it is used only to reach InvokeIfRequired, and none of its
    ''' controls are touched.
    ''' </summary>
    Public Async Sub CallDeleteUser(UserID As Long, CallerForm As Form)
        Dim result = Await _LannoVia.AdminService.DeleteUserAsync(UserID)
        CallerForm.InvokeIfRequired(Sub()
                                        If result IsNot Nothing Then
                                            ' Success is silent: a message box appears only on
                                            ' failure or on a Nothing result. No controls are
                                            ' unfrozen on any path.
                                            If Not result.Success Then
                                                ShowGeneralMessage(result.Message)
                                            End If
                                            result.Dispose()
                                            result = Nothing
                                        Else
                                            ' A Nothing result has no Message, so a fixed text is
                                            ' shown instead.
                                            ShowGeneralMessage("Unable To Delete User, Please Try Again Later.")
                                        End If
                                    End Sub)
    End Sub

#End Region

End Module
