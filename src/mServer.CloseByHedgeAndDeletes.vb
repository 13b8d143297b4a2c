' Sends close-by-hedge and delete requests to the trading and admin services of _LannoVia and
' reports each outcome on the user's forms with notes, popups, general messages and sounds. Each
' Call function awaits one service call, fills a new callback object with the response and any
' caller forms, then hands one of that object's Show methods to a form's InvokeIfRequired. The
' Show methods share one pattern: a Nothing response means no result came back, a Success of False
' shows the server message, and a Success of True lists each Data row as a failed item, so no rows
' means every item went through. After a response is shown it is disposed and its field cleared,
' so a second call on the same callback takes the Nothing branch.
Imports System.Web
Imports ARK.WebApp.Model
Partial Module mServer

    Partial Friend Class CloseByHedgeCallback
        ''' <summary>
        ''' Result of the close-by-hedge call, or Nothing when no response arrived; when Success is
        ''' True, Data holds only the ticket pairs that failed to close.
        ''' </summary>
        Public Response As MultiRows(Of CloseMarketByHedgeResult)
        ''' <summary>
        ''' Read by ShowResult on every path, including the Nothing-response path, so it must be set
        ''' before ShowResult runs.
        ''' </summary>
        Public CallerForm As frmMarketTrading
        Public LegacyViewCallerForm As frmLegacyViewMarketTrading

        ''' <summary>
        ''' Copies the fields of other; Nothing leaves them unset.
        ''' </summary>
        Public Sub New(ByVal other As CloseByHedgeCallback)
            ' The Call functions here pass Nothing to get an empty callback, then set its fields
            ' one at a time.
            If other IsNot Nothing Then
                Response = other.Response
                CallerForm = other.CallerForm
                LegacyViewCallerForm = other.LegacyViewCallerForm
            End If
        End Sub

        ''' <summary>
        ''' The failed pairs of Response, one sentence each, separated by a blank line; "" when none failed.
        ''' </summary>
        Private Function FailedPairs() As String
            Dim msg As String = ""
            ' A Data of Nothing is treated like an empty list and yields an empty message, which
            ' the callers read as full success.
            If Response.Data IsNot Nothing Then
                For Each rsp As CloseMarketByHedgeResult In Response.Data
                    ' Each row adds one sentence, and rows after the first are preceded by two
                    ' line breaks. For example, rows (10, 11, "x") and (12, 13, "y") give
                    ' "Positions 10 & 11 were not closed by hedge successfully due to x." then a
                    ' blank line, then the same sentence for 12 & 13 with y.
                    msg = msg & IIf(msg = "", "", vbCrLf & vbCrLf) & "Positions " & rsp.OpenTicketID1 & " & " & rsp.OpenTicketID2 & " were not closed by hedge successfully due to " & rsp.Message & "."
                Next
            End If
            Return msg
        End Function

        ''' <summary>
        ''' Shows a close-by-hedge response on the trading form, as CallMarketCloseByHedge does.
        ''' </summary>
        Friend Sub ShowResult()
            If Response IsNot Nothing Then
                ' Success only means the request was handled; single pairs can still fail, and
                ' those pairs come back in Data.
                If Response.Success = True Then
                    Dim msg As String = FailedPairs()
                    If msg = "" Then
                        SetNote(CallerForm.lblCloseNote, "Positions closed by hedge successfully.", True)
                        PlaySound(General.Sounds_Enum.CloseDeal)
                        ' CloseMarketTradingOnSuccess is module state read at this point; when it
                        ' is True, the form also gets the success text through
                        ' HandleSuccessCloseButton.
                        If CloseMarketTradingOnSuccess = True Then CallerForm.HandleSuccessCloseButton("Positions closed by hedge successfully.")
                    Else
                        ' Failures go to a popup instead of the note label, because the text can
                        ' hold several paragraphs.
                        ShowPopupMessage(msg, "", False)
                        PlaySound(General.Sounds_Enum.Failed)
                    End If
                Else
                    SetNote(CallerForm.lblCloseNote, Response.Message, False)
                    PlaySound(General.Sounds_Enum.Failed)
                End If
                ' Disposed only after every read of Response; clearing the field keeps a later
                ' call from using the disposed object.
                Response.Dispose()
                Response = Nothing
            Else
                SetNote(CallerForm.lblCloseNote, "Unable To Make Close Positions By Hedge, Please Try Again Later.", False)
                PlaySound(General.Sounds_Enum.Failed)
            End If
            ' Runs on every path, so the exit controls are unfrozen whatever the outcome.
            CallerForm.FreezeUnFreezeExitMarketControls(False)
        End Sub

        ''' <summary>
        ''' Shows a close-by-hedge response from any other form: a sound on success, a popup or a
        ''' general message on failure.
        ''' </summary>
        Friend Sub ShowGeneralResult()
            ' Reads no form field, so it works when both CallerForm and LegacyViewCallerForm are
            ' Nothing.
            If Response IsNot Nothing Then
                If Response.Success = True Then
                    Dim msg As String = FailedPairs()
                    If msg = "" Then
                        PlaySound(General.Sounds_Enum.CloseDeal)
                    Else
                        ShowPopupMessage(msg, "", False)
                        PlaySound(General.Sounds_Enum.Failed)
                    End If
                Else
                    ShowGeneralMessage(Response.Message)
                    PlaySound(General.Sounds_Enum.Failed)
                End If
                Response.Dispose()
                Response = Nothing
            Else
                ShowGeneralMessage("Unable To Make Close Positions By Hedge, Please Try Again Later.")
                PlaySound(General.Sounds_Enum.Failed)
            End If
        End Sub


        ''' <summary>
        ''' Shows a close-by-hedge response on the legacy view. LegacyViewCallerForm is read on every path, so it
        ''' must be set before this runs, even when Response is Nothing.
        ''' </summary>
        Friend Sub ShowLegacyViewResult()
            If Response IsNot Nothing Then
                If Response.Success = True Then

                    ' Built inline with the same sentence and separator that FailedPairs uses.
                    Dim msg As String = ""

                    If Response.Data IsNot Nothing Then

                        For Each rsp As CloseMarketByHedgeResult In Response.Data
                            Dim openTikcketID1 As String = rsp.OpenTicketID1
                            Dim openTikcketID2 As String = rsp.OpenTicketID2
                            Dim rspMsg As String = rsp.Message
                            If msg = "" Then
                                msg = "Positions " & openTikcketID1 & " & " & openTikcketID2 & " were not closed by hedge successfully due to " & rspMsg & "."
                            Else
                                msg = msg & vbCrLf & vbCrLf & "Positions " & openTikcketID1 & " & " & openTikcketID2 & " were not closed by hedge successfully due to " & rspMsg & "."
                            End If
                        Next rsp

                    End If

                    ' Unlike ShowResult, a clean success here does not check
                    ' CloseMarketTradingOnSuccess.
                    If msg <> "" Then
                        ShowPopupMessage(msg, "", False)
                        PlaySound(General.Sounds_Enum.Failed)
                    Else
                        SetNote(LegacyViewCallerForm.lblNote, "Positions closed by hedge successfully.", True)
                        PlaySound(General.Sounds_Enum.CloseDeal)
                    End If

                Else
                    SetNote(LegacyViewCallerForm.lblNote, Response.Message, False)
                    PlaySound(General.Sounds_Enum.Failed)
                End If
                Response.Dispose()
                Response = Nothing
            Else
                SetNote(LegacyViewCallerForm.lblNote, "Unable To Make Close Positions By Hedge, Please Try Again Later.", False)
                PlaySound(General.Sounds_Enum.Failed)
            End If

            ' Runs on every path, so the legacy view's controls are released whether or not the
            ' close worked.
            LegacyViewCallerForm.FreezeUnFreezeControls(False)
        End Sub

    End Class

    ''' <summary>
    ''' Only one Show method runs, chosen by the first form that is not Nothing in the order
    ''' CallerForm, generalCallerForm, LegacyViewCallerForm. For example, with CallerForm Nothing
    ''' and both others set, ShowGeneralResult runs. If all three are Nothing, the response is never
    ''' shown.
    ''' </summary>
    Public Async Function CallCreateCloseByHedge(ByVal model As CloseMarketByHedgeModel, ByVal CallerForm As frmMarketTrading, ByVal generalCallerForm As System.Windows.Forms.Form, ByVal LegacyViewCallerForm As frmLegacyViewMarketTrading) As Task
        ' The Show methods work on forms, so they are passed to InvokeIfRequired instead of being
        ' called directly.
        Dim rsp = Await _LannoVia.TradingService.ClosePositionByHedgeAsync(model)

        ' The delegate made by AddressOf holds a reference to this unnamed callback, which keeps
        ' it alive after End With.
        With New CloseByHedgeCallback(Nothing)
            .Response = rsp
            .CallerForm = CallerForm
            .LegacyViewCallerForm = LegacyViewCallerForm
            If CallerForm IsNot Nothing Then
                ' LegacyViewCallerForm is also stored, but ShowResult never reads it.
                CallerForm.InvokeIfRequired(AddressOf .ShowResult)
            ElseIf generalCallerForm IsNot Nothing Then
                generalCallerForm.InvokeIfRequired(AddressOf .ShowGeneralResult)
            ElseIf LegacyViewCallerForm IsNot Nothing Then
                LegacyViewCallerForm.InvokeIfRequired(AddressOf .ShowLegacyViewResult) 'NOTE: Used only for LegacyView
            End If
        End With

    End Function

    ''' <summary>
    ''' Callback for deleting open positions; when Success is True, Data lists each position that
    ''' failed, with its TicketId and reason.
    ''' </summary>
    Friend Class DeleteOpenPositionCallback
        Public Response As MultiRows(Of DeletePositionResult)

        Public Sub New(ByVal other As DeleteOpenPositionCallback)
            If other IsNot Nothing Then
                Me.Response = other.Response
            End If
        End Sub
        Friend Sub ShowResult()
            If Response IsNot Nothing Then
                If Response.Success = True Then

                    Dim msg As String = ""

                    If Response.Data IsNot Nothing Then
                        ' The sentences join with two line breaks, as in FailedPairs, and each one
                        ' starts with "Open position".
                        For Each rsp As DeletePositionResult In Response.Data
                            Dim mTicketId As String = rsp.TicketId
                            Dim mMessage As String = rsp.Message

                            If msg = "" Then
                                msg = "Open position " & mTicketId & " was not deleted successfully due to " & mMessage & "."
                            Else
                                msg = msg & vbCrLf & vbCrLf & "Open position " & mTicketId & " was not deleted successfully due to " & mMessage & "."
                            End If
                        Next
                    End If

                    If msg <> "" Then
                        ShowPopupMessage(msg, "", False)
                        PlaySound(General.Sounds_Enum.Failed)
                    Else
                        ' An empty Data, or a Data of Nothing, counts as every position deleted.
                        PlaySound(General.Sounds_Enum.DeleteEntry)
                    End If
                Else
                    ' A Success of False shows the server message and plays no sound; the Nothing
                    ' branch below also plays none.
                    ShowGeneralMessage(Response.Message)
                End If

                Response.Dispose()
                Response = Nothing

            Else
                ShowGeneralMessage("Unable To Delete Open Position, Please Try Again Later.")
            End If

        End Sub

    End Class

    ''' <summary>
    ''' The position ids go to the service in one call. ShowResult is invoked through CallerForm, so
    ''' every reply is reported on that form.
    ''' </summary>
    Public Async Function CallDeleteOpenPosition(ByVal PositionIds As List(Of Long), ByVal CallerForm As System.Windows.Forms.Form) As Task

        Dim rsp = Await _LannoVia.TradingService.DeleteOpenPositionAsync(PositionIds)

        With New DeleteOpenPositionCallback(Nothing)
            .Response = rsp
            CallerForm.InvokeIfRequired(AddressOf .ShowResult)
        End With
    End Function

    Friend Class DeleteEntryOrderCallback
        Public Response As MultiRows(Of DeleteOrderResult)
        ''' <summary>
        ''' When this is True and MarketModel is set, a new market position is requested after every
        ''' order cancels.
        ''' </summary>
        Public IsGoToMarket As Boolean
        Public MarketModel As NewMarketModel
        Public CallerForm As System.Windows.Forms.Form

        Public Sub New(ByVal other As DeleteEntryOrderCallback)
            If other IsNot Nothing Then
                Me.Response = other.Response
                Me.IsGoToMarket = other.IsGoToMarket
                Me.MarketModel = other.MarketModel
                Me.CallerForm = other.CallerForm
            End If
        End Sub
        Friend Sub ShowResult()
            If Response IsNot Nothing Then
                If Response.Success = True Then

                    Dim msg As String = ""

                    If Response.Data IsNot Nothing Then
                        ' Each row is an entry order that failed to cancel; its sentence uses
                        ' OrderID.
                        For Each rsp As DeleteOrderResult In Response.Data
                            Dim mOrderID As String = rsp.OrderID
                            Dim mMessage As String = rsp.Message

                            If msg = "" Then
                                msg = "Entry order " & mOrderID & " was not cancelled successfully due to " & mMessage & "."
                            Else
                                msg = msg & vbCrLf & vbCrLf & "Entry order " & mOrderID & " was not cancelled successfully due to " & mMessage & "."
                            End If
                        Next
                    End If

                    If msg <> "" Then
                        ShowPopupMessage(msg, "", False)
                        PlaySound(General.Sounds_Enum.Failed)
                    Else
                        ' Both tests must pass, and the block sits in the no-failure branch. So a
                        ' False IsGoToMarket, a Nothing MarketModel, or any failed order skips the
                        ' follow-up and only a sound plays.
                        If IsGoToMarket = True And MarketModel IsNot Nothing Then
                            ' Runs before the DeleteEntry sound and passes CallerForm on, so the
                            ' new request reports to the same form.
                            RequestCreateNewMarketPosition(MarketModel, Nothing, CallerForm, Nothing, Nothing)
                        End If

                        PlaySound(General.Sounds_Enum.DeleteEntry)
                    End If
                Else
                    ShowGeneralMessage(Response.Message)
                    PlaySound(General.Sounds_Enum.Failed)
                End If

                Response.Dispose()
                Response = Nothing

            Else
                ShowGeneralMessage("Unable To Cancel Pending Order, Please Try Again Later.")
                PlaySound(General.Sounds_Enum.Failed)
            End If

        End Sub

    End Class
    ''' <param name="newMarketModel">Can be nothing in cases that isGoToMarket = false </param>
    Public Async Function CallDeleteEntryOrder(ByVal deleteEntryOrderModel As DeleteEntryOrderModel, ByVal isGoToMarket As Boolean, ByVal newMarketModel As NewMarketModel, ByVal CallerForm As Form) As Task

        ' newMarketModel is not sent to the service; it is only kept for the follow-up request in
        ' ShowResult.
        Dim rsp = Await _LannoVia.TradingService.DeleteEntryOrderAsync(deleteEntryOrderModel)

        With New DeleteEntryOrderCallback(Nothing)
            .Response = rsp
            .IsGoToMarket = isGoToMarket
            .MarketModel = newMarketModel
            .CallerForm = CallerForm
            CallerForm.InvokeIfRequired(AddressOf .ShowResult)
        End With
    End Function

    Friend Class DeleteMailsCallback
        ''' <summary>
        ''' The row carries no payload; ShowResult reads only Success and Message.
        ''' </summary>
        Public Response As Row(Of Dummy)

        Public Sub New()
        End Sub
        Friend Sub ShowResult()
            If Response IsNot Nothing Then
                If Response.Success = True Then
                    ' Success shows a general message and plays no sound, unlike the other
                    ' callbacks in this module.
                    ShowGeneralMessage("Mail Deleted Successfully")
                Else
                    ShowGeneralMessage(Response.Message)
                    PlaySound(General.Sounds_Enum.Failed)
                End If

                Response.Dispose()
                Response = Nothing

            Else
                ShowGeneralMessage("Unable To Delete Mails, Please Try Again Later.")
                PlaySound(General.Sounds_Enum.Failed)
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Declared Async Sub, so callers cannot await it, unlike the Call functions here that return
    ''' Task.
    ''' </summary>
    Public Async Sub CallDeleteMails(ByVal mailsList As List(Of Long), ByVal CallerForm As Form)

        Dim rsp = Await _LannoVia.AdminService.DeleteMailsAsync(mailsList)

        ' Uses the parameterless constructor, because Response is the only field to set.
        With New DeleteMailsCallback
            .Response = rsp
            CallerForm.InvokeIfRequired(AddressOf .ShowResult)
        End With
    End Sub

    Friend Class DeleteExitOrderCallback
        Public Response As MultiRows(Of DeleteOrderResult)
        Public IsGoToMarket As Boolean
        ''' <summary>
        ''' This is a CloseMarketModel, used to request a market close after the SL/TP orders are
        ''' cancelled.
        ''' </summary>
        Public MarketModel As CloseMarketModel
        Public CallerForm As System.Windows.Forms.Form

        Public Sub New(ByVal other As DeleteExitOrderCallback)
            If other IsNot Nothing Then
                Me.Response = other.Response
                Me.IsGoToMarket = other.IsGoToMarket
                Me.MarketModel = other.MarketModel
                Me.CallerForm = other.CallerForm
            End If
        End Sub
        Friend Sub ShowResult()
            If Response IsNot Nothing Then
                If Response.Success = True Then

                    Dim msg As String = ""

                    If Response.Data IsNot Nothing Then
                        For Each rsp As DeleteOrderResult In Response.Data
                            Dim mOrderID As String = rsp.OrderID
                            Dim mMessage As String = rsp.Message

                            If msg = "" Then
                                ' The wording here is "SL/TP order"; otherwise the message is
                                ' built the same way as in DeleteEntryOrderCallback.
                                msg = "SL/TP order " & mOrderID & " was not cancelled successfully due to " & mMessage & "."
                            Else
                                msg = msg & vbCrLf & vbCrLf & "SL/TP order " & mOrderID & " was not cancelled successfully due to " & mMessage & "."
                            End If
                        Next
                    End If

                    If msg <> "" Then
                        ShowPopupMessage(msg, "", False)
                        PlaySound(General.Sounds_Enum.Failed)
                    Else
                        ' Same rule as for entry orders: the close request is made only when
                        ' nothing failed, IsGoToMarket is True and a model was given.
                        If IsGoToMarket = True And MarketModel IsNot Nothing Then
                            ' Calls RequestCreateMarketClosePosition with one argument fewer than
                            ' RequestCreateNewMarketPosition, and passes CallerForm on for the
                            ' reply.
                            RequestCreateMarketClosePosition(MarketModel, Nothing, CallerForm, Nothing)
                        End If

                        PlaySound(General.Sounds_Enum.DeleteEntry)
                    End If
                Else
                    ShowGeneralMessage(Response.Message)
                    PlaySound(General.Sounds_Enum.Failed)
                End If

                Response.Dispose()
                Response = Nothing

            Else
                ShowGeneralMessage("Unable To Cancel SL/TP Order, Please Try Again Later.")
                PlaySound(General.Sounds_Enum.Failed)
            End If

        End Sub

    End Class
    ''' <param name="closeMarketModel">Can be Nothing in case isGoToMarket = false </param>
    Public Async Function CallDeleteExitOrder(ByVal deleteExitOrderModel As DeleteExitOrderModel, ByVal isGoToMarket As Boolean, ByVal closeMarketModel As CloseMarketModel, ByVal CallerForm As Form) As Task

        ' closeMarketModel is only stored for ShowResult and is never sent with the delete.
        Dim rsp = Await _LannoVia.TradingService.DeleteExitOrderAsync(deleteExitOrderModel)

        With New DeleteExitOrderCallback(Nothing)
            .Response = rsp
            .IsGoToMarket = isGoToMarket
            .MarketModel = closeMarketModel
            .CallerForm = CallerForm
            CallerForm.InvokeIfRequired(AddressOf .ShowResult)
        End With
    End Function

    ''' <summary>
    ''' Follows the same flow as DeleteOpenPositionCallback over the same DeletePositionResult rows.
    ''' </summary>
    Friend Class DeleteClosePositionCallback
        Public Response As MultiRows(Of DeletePositionResult)

        Public Sub New(ByVal other As DeleteClosePositionCallback)
            If other IsNot Nothing Then
                Me.Response = other.Response
            End If
        End Sub
        ''' <summary>
        ''' ShowResult words each failure as "Close position". A Success of False shows the server message
        ''' with no sound.
        ''' </summary>
        Friend Sub ShowResult()
            If Response IsNot Nothing Then
                If Response.Success = True Then

                    Dim msg As String = ""

                    If Response.Data IsNot Nothing Then
                        ' Each entry in Response.Data is a position that failed to delete. No entries
                        ' plays the DeleteEntry sound.
                        For Each rsp As DeletePositionResult In Response.Data
                            Dim mTicketId As String = rsp.TicketId
                            Dim mMessage As String = rsp.Message

                            If msg = "" Then
                                msg = "Close position " & mTicketId & " was not deleted successfully due to " & mMessage & "."
                            Else
                                msg = msg & vbCrLf & vbCrLf & "Close position " & mTicketId & " was not deleted successfully due to " & mMessage & "."
                            End If
                        Next
                    End If

                    If msg <> "" Then
                        ShowPopupMessage(msg, "", False)
                        PlaySound(General.Sounds_Enum.Failed)
                    Else
                        PlaySound(General.Sounds_Enum.DeleteEntry)
                    End If
                Else
                    ShowGeneralMessage(Response.Message)
                End If

                Response.Dispose()
                Response = Nothing

            Else
                ' A Nothing response also plays no sound, matching the Success False branch above.
                ShowGeneralMessage("Unable To Delete Close Position, Please Try Again Later.")
            End If

        End Sub

    End Class
End Module
