' Matches open buy positions against open sell positions and turns each pairing into a
' close-by-hedge request, adding the matched amount to PosClosedAmount on both positions. Each buy
' is paired with sells in dictionary order until the buy is fully matched. The collected requests
' are then sent to the server through mServer.CallCreateCloseByHedge in batches of
' hedgePackageSize, reusing one request model. The method returns an empty string after sending,
' or a message when nothing can be hedged.
Partial Module mGeneral

#Region "Close All Grid"

    Public Async Function CloseAllByHedge(BuyPositions As Dictionary(Of String, OpenPositionClone), SellPositions As Dictionary(Of String, OpenPositionClone), Comment As String, CallerForm As frmMarketTrading, generalCallerForm As Form) As Task(Of String)

        ' Both sides must hold at least one position; otherwise a fixed message is returned
        ' without contacting the server.
        If BuyPositions.Count > 0 And SellPositions.Count > 0 Then

            Dim hedgeList As New List(Of MultiCloseByHedge)

            For Each buyPos As OpenPositionClone In BuyPositions.Values

                If buyPos.PosOpenAmount > 0 Then

                    For Each sellPos As OpenPositionClone In SellPositions.Values

                        If sellPos.PosOpenAmount > 0 Then

                            ' Example: buy 5 against sell 3 closes 3 here, and the loop goes on to
                            ' the next sell for the same buy; equal amounts take the Else branch.
                            If buyPos.PosOpenAmount > sellPos.PosOpenAmount Then

                                'Sell position is closed completely
                                Dim hedge As New MultiCloseByHedge
                                hedge.OpenTicketId1 = CLng(buyPos.PosId)
                                hedge.OpenTicketId2 = CLng(sellPos.PosId)
                                hedge.CloseAmount = sellPos.PosOpenAmount
                                hedge.CloseComment = "Closed By Hedge" & IIf(Comment = "", "", "-" & Comment)
                                hedgeList.Add(hedge)

                                buyPos.PosClosedAmount += sellPos.PosOpenAmount
                                sellPos.PosClosedAmount += sellPos.PosOpenAmount

                            Else

                                'Buy position is closed completely
                                Dim hedge As New MultiCloseByHedge
                                hedge.OpenTicketId1 = CLng(buyPos.PosId)
                                hedge.OpenTicketId2 = CLng(sellPos.PosId)
                                hedge.CloseAmount = buyPos.PosOpenAmount
                                hedge.CloseComment = "Closed By Hedge" & IIf(Comment = "", "", "-" & Comment)
                                hedgeList.Add(hedge)

                                sellPos.PosClosedAmount += buyPos.PosOpenAmount
                                buyPos.PosClosedAmount += buyPos.PosOpenAmount

                                ' The buy side is fully matched, so the next buy position is
                                ' taken.
                                Exit For

                            End If

                        End If

                    Next

                End If

            Next

            ' Reached when every position on one side has no open amount.
            If hedgeList.Count = 0 Then
                Return cGeneralStrings.NoPositionsToBeHedged
            End If

            Dim counter As Integer = 0
            Dim hedgeModel As New CloseMarketByHedgeModel With {.MultiCloseMarketHedgeForm = New DisposableList(Of MultiCloseByHedge)}

            'Send the hedges to the server in packages
            For Each hedgeItem As MultiCloseByHedge In hedgeList

                hedgeModel.MultiCloseMarketHedgeForm.Add(hedgeItem)
                counter += 1

                ' Example: with a batch size of 2 and 5 hedges, batches of 2 and 2 are sent here
                ' and the last 1 below.
                If counter >= hedgePackageSize Then
                    counter = 0
                    Await mServer.CallCreateCloseByHedge(hedgeModel, CallerForm, generalCallerForm, Nothing)
                    ' Clearing only after the awaited call lets the same model be refilled for the
                    ' next batch.
                    hedgeModel.MultiCloseMarketHedgeForm.Clear()
                End If

            Next

            'Send the rest
            If hedgeModel.MultiCloseMarketHedgeForm.Count > 0 Then
                Await mServer.CallCreateCloseByHedge(hedgeModel, CallerForm, generalCallerForm, Nothing)
            End If

            hedgeModel.Dispose()

            Return ""

        Else

            Return "No opposite positions found for this script"

        End If

    End Function

#End Region

End Module
