' Closes out every open position in the open-positions report, either by hedging or by settlement.
' The hedge path copies each report item into a per-user, per-ticket dictionary, then splits each
' user's positions by currency into buy and sell sets for mGeneral.CloseAllByHedge. The settlement
' path prices each position from symbolsDic and builds MultiManualClose entries, sending them to
' CallManualClosePosition in batches of settlementPackageSize. The
' mGeneral.CloseSettlementInProcess flag blocks overlapping settlement runs. Both paths end by
' showing a popup on the calling form's thread.
Imports CyteTro.AdditionalCloseAPI
Imports IBApi
Imports IBApi.EClientSocket
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports ZaldeVan.Advanced_Bos_Log
Imports Newtonsoft.Json
Imports Telerik.WinControls.Data
Imports ZaldeVan.Business_Objects.API_Classes
Imports ZaldeVan.DTL.Data.Base
Imports ZaldeVan.DTL.Main_Functions
Imports CyteTro.New_WorkSpace_Forms
Imports CyteTro.ComplexRiskJson
Imports CyteTro.ComplexRiskLogic
Imports Zaldevan.bos.enums
Imports NewsTicker
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports CG.Business_Objects.Simple_Maturity

Partial Public Class FrmReports
    Inherits Telerik.WinControls.UI.RadForm

#Region "Close All Functions"
    ''' <summary>
    ''' Hedges each user's open positions one currency at a time, with that currency's buy positions on
    ''' one side and its sell positions on the other.
    ''' </summary>
    Public Async Sub CloseAllByHedgeForAllUsers(ByVal CallerForm As Form)
        Dim returnMessage As String = ""
        ' Starts as the no-positions message and changes to the success text once any
        ' CloseAllByHedge call returns an empty string; a later non-empty result does not change
        ' it back.
        Dim messageOnFinish As String = cGeneralStrings.NoPositionsToBeHedged
        Dim openPosClone As New Dictionary(Of Long, Dictionary(Of String, OpenPositionClone))
        For Each posItem As OpenPositionsReportItem In openPositionsReportDic
            Dim posClone As New OpenPositionClone

            ' Only the unclosed remainder is hedged; for example, an open amount of 10 with 4
            ' already closed gives 6.
            posClone.PosAmount = posItem.OpenAmount - posItem.CloseAmount
            posClone.PosClosedAmount = 0
            posClone.PosComment = posItem.PosComment
            posClone.PosCurrencyId = posItem.PosCurrencyID
            posClone.PosCurrencyName = posItem.CurrencyName
            posClone.PosDate = posItem.PosDate
            posClone.PosId = posItem.TicketID
            posClone.PosOpenCommission = posItem.OpenCommission
            posClone.PosPrice = posItem.PosPrice
            posClone.PosType = posItem.PosType
            ' Groups clones by user and then by ticket ID; Dictionary.Add throws if the same
            ' ticket appears twice for one user.
            If Not openPosClone.ContainsKey(posItem.UserId) Then
                openPosClone.Add(posItem.UserId, New Dictionary(Of String, OpenPositionClone))
            End If
            openPosClone(posItem.UserId).Add(posClone.PosId, posClone)
            posClone = Nothing
        Next
        For Each userPositions In openPosClone
            ' Each distinct currency held by the user becomes one hedge call, so a user with two
            ' currencies produces two awaited calls.
            Dim userCurrencyIds = (From position In userPositions.Value
                                   Select position.Value.PosCurrencyId).Distinct.ToList
            For Each ccy_id In userCurrencyIds
                ' Positions whose type is neither Buy nor Sell fall into neither set; a currency
                ' with only buys still gets a call, with an empty sell set.
                Dim buyPositions = (From position In userPositions.Value
                                    Where position.Value.PosCurrencyId = ccy_id AndAlso position.Value.PosType = General.NewPosition_Enum.Buy
                                    Select position).ToDictionary(Function(p) p.Key, Function(p) p.Value)
                Dim sellPositions = (From position In userPositions.Value
                                     Where position.Value.PosCurrencyId = ccy_id AndAlso position.Value.PosType = General.NewPosition_Enum.Sell
                                     Select position).ToDictionary(Function(p) p.Key, Function(p) p.Value)
                ' Calls are awaited one after another, so currencies and users are hedged strictly
                ' in sequence.
                returnMessage = Await mGeneral.CloseAllByHedge(buyPositions, sellPositions, "", Nothing, Me)
                If returnMessage = "" Then
                    messageOnFinish = "Close all by hedge finished successfully."
                End If
            Next
        Next

        ' The popup is marshalled to the caller form's thread because the code runs after awaits.
        CallerForm.InvokeIfRequired(Sub()
                                        mGeneral.ShowPopupMessage(messageOnFinish, "", True)
                                    End Sub)

    End Sub

    ''' <summary>
    ''' Settles every report position at current source prices, with withCommission switching
    ''' between the expiry and settlement comments and commission.
    ''' </summary>
    Public Async Sub CloseAllPositionsAsSettlement(ByVal callerForm As Form, ByVal withCommission As Boolean)
        ' The guard flag is set before the first Await and cleared in the Finally block, so a
        ' second call made while a run is active only shows a wait message.
        If mGeneral.CloseSettlementInProcess Then
            callerForm.InvokeIfRequired(Sub() mGeneral.ShowPopupMessage("Close Settlement In Process, Please Wait.", "", True))
            Exit Sub
        End If
        mGeneral.CloseSettlementInProcess = True
        Dim manualClosedForm As New ManualCloseMarketModel()
        Try
        manualClosedForm.ManualMultiCloseMarketForm = New DisposableList(Of MultiManualClose)
        Dim positionCounter As Integer = 0
        Dim settlementDic As New Dictionary(Of String, Settlement)
        For Each settPos As OpenPositionsReportItem In openPositionsReportDic
            ' If the currency is missing from symbolsDic, the position is closed at price 0 with a
            ' reference price of 1.
            Dim closePriceSettlement As Decimal = 0
            Dim refCurrClosePrice As Decimal = 1
            If symbolsDic.ContainsKey(settPos.PosCurrencyID) Then
                Dim ccy As Currency = symbolsDic(settPos.PosCurrencyID)
                ' Buys close at the source bid and sells at the source ask, and the reference
                ' currency price is chosen by the same rule.
                If settPos.PosType = General.NewPosition_Enum.Buy Then
                    closePriceSettlement = ccy.SourceBid
                ElseIf settPos.PosType = General.NewPosition_Enum.Sell Then
                    closePriceSettlement = ccy.SourceAsk
                End If
                If symbolsDic.ContainsKey(ccy.ReferenceCurrencyId) Then
                    Dim refCurr As Currency = symbolsDic(ccy.ReferenceCurrencyId)
                    ' A reference currency equal to SuperRootCurrencyID needs no conversion, so
                    ' its price is fixed at 1.
                    If refCurr.CurrencyId = SuperRootCurrencyID Then
                        refCurrClosePrice = 1
                    ElseIf settPos.PosType = General.NewPosition_Enum.Buy Then
                        refCurrClosePrice = refCurr.SourceBid
                    ElseIf settPos.PosType = General.NewPosition_Enum.Sell Then
                        refCurrClosePrice = refCurr.SourceAsk
                    End If
                    refCurr = Nothing
                End If
                ccy = Nothing
            End If
            Dim settlementPosition As New Settlement
            settlementPosition.amount = settPos.OpenAmount - settPos.CloseAmount
            If Not String.IsNullOrEmpty(settPos.PosComment) Then
                ' Strips the settlement-open marker from the comment; for example, the marker
                ' followed by " - note" leaves "note", and the marker alone leaves an empty
                ' comment.
                If settPos.PosComment.Contains($"{settlementOpenComment} - ") Then
                    settlementPosition.comment = settPos.PosComment.Replace($"{settlementOpenComment} - ", "")
                Else
                    settlementPosition.comment = settPos.PosComment.Replace(settlementOpenComment, "")
                End If
            End If
            settlementPosition.commission = 0
            settlementPosition.posDate = AppNow()
            settlementPosition.positionId = settPos.TicketID
            settlementPosition.openPrice = settPos.PosPrice
            settlementPosition.closePrice = closePriceSettlement
            settlementPosition.refCurPrice = refCurrClosePrice
            settlementPosition.UserId = settPos.UserId
            settlementPosition.currencyId = settPos.PosCurrencyID
            settlementPosition.type = settPos.PosType
            ' A ticket already queued in the current batch is skipped and is not counted toward
            ' the batch size.
            If settlementDic.ContainsKey(settlementPosition.positionId) Then
                settlementPosition = Nothing
                Continue For
            End If
            settlementDic.Add(settlementPosition.positionId, settlementPosition)
            ' When PosComment was empty, comment stays Nothing, and in VB Nothing = "" is True, so
            ' no " - " suffix is appended.
            Dim manualCloseComment As String = IIf(withCommission, expiryCloseComment, settlementCloseComment) & IIf(settlementPosition.comment = "", "", $" - {settlementPosition.comment}")
            ' With commission the close commission is -1; otherwise it is the 0 set above.
            Dim closeCommission As Decimal = CDec(IIf(withCommission, -1, settlementPosition.commission))
            Dim MMC As New MultiManualClose()
            MMC.CloseAmount = settlementPosition.amount
            MMC.CloseComment = manualCloseComment
            MMC.CloseCommission = closeCommission
            MMC.CloseDate = FormatSystemDateTime(settlementPosition.posDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, True, False, True)
            MMC.ClosePrice = settlementPosition.closePrice
            MMC.OpenTicketId = settlementPosition.positionId
            MMC.RefCurrencyClosePrice = settlementPosition.refCurPrice
            manualClosedForm.ManualMultiCloseMarketForm.Add(MMC)
            positionCounter += 1
            ' Positions are sent in packages; with a size of 50 and 120 positions, the calls carry
            ' 50, 50, and then the remaining 20 from the check after the loop.
            If positionCounter >= settlementPackageSize Then
                positionCounter = 0
                Await CallManualClosePosition(manualClosedForm, settlementDic, withCommission, Nothing, Me)
                manualClosedForm.ManualMultiCloseMarketForm.Clear()
                ' The dictionary is replaced after each package, so the duplicate check above
                ' covers only the current batch.
                settlementDic = New Dictionary(Of String, Settlement)
            End If
            settlementPosition = Nothing
        Next
        ' Sends the final partial package, which stays unsent if nothing reached the package-size
        ' threshold.
        If manualClosedForm.ManualMultiCloseMarketForm.Count > 0 Then
            Await CallManualClosePosition(manualClosedForm, settlementDic, withCommission, Nothing, Me)
        End If
        callerForm.InvokeIfRequired(Sub()
                                        If withCommission Then
                                            mGeneral.ShowPopupMessage("Expiry close finished successfully.", "", True)
                                        Else
                                            mGeneral.ShowPopupMessage("Settlement finished successfully.", "", True)
                                        End If
                                    End Sub)
        Finally
            ' Runs even when a close call throws, so the flag is always released and the close
            ' list is disposed.
            mGeneral.CloseSettlementInProcess = False
            manualClosedForm.Dispose()
        End Try
    End Sub

#End Region

End Class
