' Hands user-initiated updates to background threads and keeps the dealer's per-currency open and
' closed position summaries up to date. Each Request routine starts a background thread that runs
' the matching Call routine and passes along the caller form or forms. The three policy requests
' tied to an enable flag start nothing when that flag is off. AddUpdateOpenSummaryRecord and
' AddUpdateClosedSummaryRecord change the shared openedSummaryDic and closedSummaryDic in place,
' keeping amount-weighted average prices. CallLoadBrokers downloads the broker list as JSON and
' replaces brokersDictionary.
Imports System.Net.Http.Headers
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Net.Http

Imports System.Collections.Generic
Imports System.Net
Imports System.IO

Partial Module mServer

#Region "Others Functions"


    ''' <summary>
    ''' Returns at once. The Call routine runs on a background thread, so a slow server cannot
    ''' freeze the calling form. IsBackground means the thread does not keep the process alive on
    ''' exit. Any result has to come back through the form passed along.
    ''' </summary>
    Public Sub RequestUpdateAmountUnit(UnitId As Long, model As AmountUnitModel, ByVal CallerForm As frmAmountUnits)
        Dim th As New Threading.Thread(Sub() CallUpdateAmountUnit(UnitId, model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub

    Public Sub RequestUpdateSpacestationSettings(model As UpdateSpacestationSettingsModel, ByVal CallerForm As frmSpacestationSettings)
        Dim th As New Threading.Thread(Sub() CallUpdateSpacestationSettings(model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub
    Public Sub RequestUpdateHistoryVisibility(ByVal userId As Long, fromDate As DateTime, toDate As DateTime, visible As Boolean, CallerForm As frmShowHideHistory)
        Dim th As New Threading.Thread(Sub() CallUpdateHistoryVisibility(userId, fromDate, toDate, visible, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub

    Public Sub RequestUpdateMailsRead(model As UpdateMailsReadModel, CallerForm As Form)
        Dim th As New Threading.Thread(Sub() CallUpdateMailsRead(model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub

    Public Sub RequestUpdateMoneyTransaction(ByVal trxId As Long, model As MultiMoneyTransaction, CallerForm As frmMoneyTransactions)
        Dim th As New Threading.Thread(Sub() CallUpdateMoneyTransaction(trxId, model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub
    Public Sub RequestTransferMoney(ByVal model As TransferMoneyModel, ByVal CallerForm As frmTransferMoney)
        Dim th As New Threading.Thread(Sub() CallTransferMoney(model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub

    Public Sub RequestTransferPosition(ByVal model As TransferPositionModel, ByVal CallerForm As frmTransferMoney)
        Dim th As New Threading.Thread(Sub() CallTransferPosition(model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub
    Public Sub RequestUpdateDealerCurrenciesPolicy(model As UpdateDealerCurrencyPolicyModel, CallerForm As frmDealersPolicies, AddOrUpdate As General.New_Update_Enum)
        Dim th As New Threading.Thread(Sub() CallUpdateDealerCurrencyPolicy(model, CallerForm, AddOrUpdate)) With {.IsBackground = True}
        th.Start()
    End Sub
    Public Sub RequestUpdateClientCurrenciesPolicy(model As UpdateClientCurrenciesPolicyModel, CallerForm As frmClientsPolicies, AddOrUpdate As General.New_Update_Enum)
        Dim th As New Threading.Thread(Sub() CallUpdateClientCurrencyPolicy(model, CallerForm, AddOrUpdate)) With {.IsBackground = True}
        th.Start()
    End Sub
    Public Sub RequestUpdateRoboDealerPolicy(model As UpdateRoboDealerPolicyModel, CallerForm As frmClientsPolicies, AddOrUpdate As General.New_Update_Enum)
        ' When EnableRobo is False no thread starts and CallUpdateRoboDealerPolicy never runs, so
        ' the caller form gets nothing back from this request.
        If EnableRobo Then
            Dim th As New Threading.Thread(Sub() CallUpdateRoboDealerPolicy(model, CallerForm, AddOrUpdate)) With {.IsBackground = True}
            th.Start()
        End If
    End Sub
    Public Sub RequestUpdateAccountCopierPolicy(model As UpdateAccountMirroringPolicyModel, CallerForm As frmClientsPolicies, AddOrUpdate As General.New_Update_Enum)
        ' Same gate as the robo policy: with EnableAccountCopier off, the request is silently
        ' dropped.
        If EnableAccountCopier Then
            Dim th As New Threading.Thread(Sub() CallUpdateAccountCopierPolicy(model, CallerForm, AddOrUpdate)) With {.IsBackground = True}
            th.Start()
        End If
    End Sub
    Public Sub RequestUpdateAgentCommissionPolicy(model As UpdateAgentCommissionPolicyModel, CallerForm As frmClientsPolicies, AddOrUpdate As General.New_Update_Enum)
        ' With EnableAgentCommission off, the request is silently dropped and no thread is
        ' created.
        If EnableAgentCommission Then
            Dim th As New Threading.Thread(Sub() CallUpdateAgentCommissionPolicy(model, CallerForm, AddOrUpdate)) With {.IsBackground = True}
            th.Start()
        End If
    End Sub
    ''' <summary>
    ''' Both the client and the dealer form are passed unchanged to CallUpdateUser, which decides
    ''' which of them to use.
    ''' </summary>
    Public Sub RequestUpdateUser(UserID As Long, model As CreateUpdateUserModel, ClientForm As frmNewEditClient, DealerForm As frmNewEditDealer)
        Dim th As New Threading.Thread(Sub() CallUpdateUser(UserID, model, ClientForm, DealerForm)) With {.IsBackground = True}
        th.Start()
    End Sub
    Public Sub RequestUpdateUsers(model As UpdateUsersModel, ClientForm As frmNewEditClient, DealerForm As frmNewEditDealer)
        Dim th As New Threading.Thread(Sub() CallUpdateUsers(model, ClientForm, DealerForm)) With {.IsBackground = True}
        th.Start()
    End Sub
    Public Sub RequestUpdateProfile(model As UpdateUserProfileModel, ClientForm As frmProfile)
        Dim th As New Threading.Thread(Sub() CallUpdateProfile(model, ClientForm)) With {.IsBackground = True}
        th.Start()
    End Sub

    Public Sub RequestUpdateOpenPosition(model As MultiManualNewPosition, CallerForm As frmManualNewPosition)
        Dim th As New Threading.Thread(Sub() CallUpdateOpenPosition(model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub
    Public Sub RequestUpdateClosePosition(model As MultiManualClose, CallerForm As frmManualClosePosition)
        Dim th As New Threading.Thread(Sub() CallUpdateClosePosition(model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub
    ''' <summary>
    ''' All three trading-screen forms are forwarded as they are to CallUpdateEntryOrder together
    ''' with the order id.
    ''' </summary>
    Public Sub RequestUpdateEntryOrder(ByVal OrderId As Long, model As MultiEntry, CallerForm As frmMarketTrading, PriroVelCallerForm As frmPriroVelBuySellOrders, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        Dim th As New Threading.Thread(Sub() CallUpdateEntryOrder(OrderId, model, CallerForm, PriroVelCallerForm, LegacyViewCallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub

    Public Sub RequestUpdateExitOrder(model As MultiSLTP, CallerForm As frmExitOrder)
        Dim th As New Threading.Thread(Sub() CallUpdateExitOrder(model, CallerForm)) With {.IsBackground = True}
        th.Start()
    End Sub


#End Region

#Region "Update Open/Close Summary"


    ''' <summary>
    ''' Adds a single position event to the open summary row for its currency, scaled by the
    ''' percentage the logged dealer is allowed to see. The row is created on the first _New event,
    ''' averaged on later events, and removed when both sides reach zero.
    ''' </summary>
    Public Sub AddUpdateOpenSummaryRecord(ByVal userID As Long,
                                          ByVal posType As General.NewPosition_Enum,
                                          ByVal currencyID As String,
                                          ByVal openAmount As Decimal,
                                          ByVal openprice As Decimal,
                                          ByVal TrxType As General.TrxLogAction_Enum,
                                          ByVal FirstTime As Boolean)
        ' Each guard exits without changing anything. The checks are: the dealer policy is missing
        ' or hides the floating screen, the symbol is not in symbolsDic, the user is a demo
        ' account, or the user is outside the hierarchy last requested for the open summary.
        If loggedDealerGenericPolicy Is Nothing OrElse Not loggedDealerGenericPolicy.CanSeeFloatingScreen Then Exit Sub
        If Not symbolsDic.ContainsKey(currencyID) Then Exit Sub                                                             'Symbol Is Not Loaded Yet
        If usersDictionary.ContainsKey(userID) AndAlso usersDictionary(userID).Demo Then Exit Sub                           'Do Not Add Demo Amounts
        If Not UserIsChild(userID, LastRequestedOpenedSummaryUserId) Then Exit Sub                                          'Do not add to summary, it is not under the current selected hierarchy


        ' The dealer's control level picks two factors. AmountPercentage scales the main amount
        ' and SafetyAmountPercentage scales the SB amount. Example: with CanControlPercentage2 and
        ' a user at PercentageLevel1 80 and PercentageLevel2 50, an open of 1000 adds 800 to the
        ' main amount and 500 to SB.
        Dim AmountPercentage As Decimal = 1                                                                                 'Default To 1 (i.e 100%)
        Dim SafetyAmountPercentage As Decimal = 1                                                                           'Default To 1 (i.e 100%)
        ' A user missing from usersDictionary keeps both factors at 1, so the full amount is
        ' counted on both sides.
        If usersDictionary.ContainsKey(userID) Then
            If loggedDealerGenericPolicy.CanControlPercentage1 Then
                AmountPercentage = 1
                SafetyAmountPercentage = usersDictionary(userID).PercentageLevel1 / 100
            ElseIf loggedDealerGenericPolicy.CanControlPercentage2 Then
                AmountPercentage = usersDictionary(userID).PercentageLevel1 / 100
                SafetyAmountPercentage = usersDictionary(userID).PercentageLevel2 / 100
            ElseIf loggedDealerGenericPolicy.CanControlPercentage3 Then
                AmountPercentage = usersDictionary(userID).PercentageLevel2 / 100
                SafetyAmountPercentage = usersDictionary(userID).PercentageLevel3 / 100
            ElseIf loggedDealerGenericPolicy.CanControlPercentage4 Then
                AmountPercentage = usersDictionary(userID).PercentageLevel3 / 100
                SafetyAmountPercentage = usersDictionary(userID).PercentageLevel4 / 100
            Else
                ' IIf evaluates both arguments, so PercentageLevel4 is read whichever way the flag
                ' goes. The result comes back as Object and is converted to Decimal. With the
                ' feature off, the full amount counts.
                AmountPercentage = IIf(EnablePercentageFeature, usersDictionary(userID).PercentageLevel4 / 100, 1)
                ' A zero factor means this dealer level adds nothing to the SB amounts.
                SafetyAmountPercentage = 0
            End If
        End If

        ' The existing-row path handles every TrxType. A type other than _New or _Delete leaves
        ' Deals as it is and adds the amount with its sign unchanged.
        If openedSummaryDic.ContainsKey(currencyID) Then

            Dim tmpRecord As OpenSummaryRecord = openedSummaryDic(currencyID)
            Dim AvgPrice As Decimal

            If TrxType = General.TrxLogAction_Enum._New Then
                tmpRecord.Deals += 1
            ElseIf TrxType = General.TrxLogAction_Enum._Delete Then
                ' Flipping the sign lets the same weighted-average formula below take the position
                ' back out instead of adding it.
                tmpRecord.Deals -= 1
                openAmount = -openAmount
            End If

            ' The scaled amount drives both the main total and the price weighting. The SB total
            ' uses the raw amount with its own factor.
            Dim mResNew = openAmount * AmountPercentage

            If posType = General.NewPosition_Enum.Buy Then

                ' Guards against dividing by zero when this event brings the side's total back to
                ' exactly zero. In that case the average is reset to 0.
                If tmpRecord.BuyAmountsFirst + mResNew = 0 Then
                    AvgPrice = 0
                Else
                    ' Worked example: 1000 held at 1.10 plus 500 at 1.20 gives (1100 + 600) / 1500
                    ' ≈ 1.1333. Deleting that 500 later gives (1700 − 600) / 1000 = 1.10, which
                    ' restores the old average.
                    AvgPrice = (tmpRecord.BuyAmountsFirst * tmpRecord.BuyAvgPrice + mResNew * openprice) / (tmpRecord.BuyAmountsFirst + mResNew)
                End If

                ' The average is stored before the amount grows because the formula above needs
                ' the amount as it was before this event.
                tmpRecord.BuyAvgPrice = AvgPrice
                tmpRecord.BuyAmountsFirst += mResNew
                ' openAmount is already negated for deletes, so the SB total falls by the same
                ' event.
                tmpRecord.BuyAmountsSB += openAmount * SafetyAmountPercentage
            Else
                If tmpRecord.SellAmountsFirst + mResNew = 0 Then
                    AvgPrice = 0
                Else
                    AvgPrice = (tmpRecord.SellAmountsFirst * tmpRecord.SellAvgPrice + mResNew * openprice) / (tmpRecord.SellAmountsFirst + mResNew)

                End If

                tmpRecord.SellAvgPrice = AvgPrice
                tmpRecord.SellAmountsFirst += mResNew
                tmpRecord.SellAmountsSB += openAmount * SafetyAmountPercentage
            End If

            ' The row is dropped only when both the buy and the sell main totals are zero or
            ' below. Any remaining SB amounts go with it.
            If tmpRecord.SellAmountsFirst <= 0 And tmpRecord.BuyAmountsFirst <= 0 Then
                DeleteOpenSummary(currencyID)
            End If
        ElseIf TrxType = General.TrxLogAction_Enum._New Then

            ' A row is created only for a _New event. A delete or other event for a currency with
            ' no row is ignored.
            Dim newRecord As New OpenSummaryRecord

            Dim mResNew = openAmount * AmountPercentage
            newRecord.CurrencyId = currencyID
            ' Deals starts from the record's default value, so a new row counts this first deal.
            newRecord.Deals += 1

            If posType = General.NewPosition_Enum.Buy Then
                newRecord.BuyAmountsFirst = mResNew
                newRecord.BuyAmountsSB = openAmount * SafetyAmountPercentage
                newRecord.BuyAvgPrice = openprice
            Else
                newRecord.SellAmountsFirst = mResNew
                newRecord.SellAmountsSB = openAmount * SafetyAmountPercentage
                newRecord.SellAvgPrice = openprice
            End If
            ' FirstTime is passed to AddOpenSummary unchanged, together with the completed row.
            AddOpenSummary(newRecord, FirstTime)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the open summary for settled positions. It keeps three weighted averages per side
    ''' (open, close and reference close), all weighted by the same scaled amounts.
    ''' </summary>
    Public Sub AddUpdateClosedSummaryRecord(ByVal userID As Long,
                                            ByVal posType As General.NewPosition_Enum,
                                            ByVal currencyID As String,
                                            ByVal closeAmount As Decimal,
                                            ByVal openprice As Decimal,
                                            ByVal closeprice As Decimal,
                                            ByVal refcloseprice As Decimal,
                                            ByVal TrxType As General.TrxLogAction_Enum,
                                            ByVal Firsttime As Boolean)
        ' Uses the settled-screen permission and the hierarchy last requested for the closed
        ' summary. The symbol and demo checks are the same as for the open summary.
        If loggedDealerGenericPolicy Is Nothing OrElse Not loggedDealerGenericPolicy.CanSeeSettledScreen Then Exit Sub
        If Not symbolsDic.ContainsKey(currencyID) Then Exit Sub
        If usersDictionary.ContainsKey(userID) AndAlso usersDictionary(userID).Demo Then Exit Sub                           'Do Not Add Demo Amounts
        If Not UserIsChild(userID, LastRequestedClosedSummaryUserId) Then Exit Sub                                          'Do not add to summary, it is not under the current selected hierarchy

        ' Same percentage ladder as the open summary. Any change to one ladder has to be copied to
        ' the other, or the two screens will scale the same user differently.
        Dim AmountPercentage As Decimal = 1                                                                                 'Default To 1 (i.e 100%)
        Dim SafetyAmountPercentage As Decimal = 1                                                                           'Default To 1 (i.e 100%)
        If usersDictionary.ContainsKey(userID) Then
            If loggedDealerGenericPolicy.CanControlPercentage1 Then
                AmountPercentage = 1
                SafetyAmountPercentage = usersDictionary(userID).PercentageLevel1 / 100
            ElseIf loggedDealerGenericPolicy.CanControlPercentage2 Then
                AmountPercentage = usersDictionary(userID).PercentageLevel1 / 100
                SafetyAmountPercentage = usersDictionary(userID).PercentageLevel2 / 100
            ElseIf loggedDealerGenericPolicy.CanControlPercentage3 Then
                AmountPercentage = usersDictionary(userID).PercentageLevel2 / 100
                SafetyAmountPercentage = usersDictionary(userID).PercentageLevel3 / 100
            ElseIf loggedDealerGenericPolicy.CanControlPercentage4 Then
                AmountPercentage = usersDictionary(userID).PercentageLevel3 / 100
                SafetyAmountPercentage = usersDictionary(userID).PercentageLevel4 / 100
            Else
                AmountPercentage = IIf(EnablePercentageFeature, usersDictionary(userID).PercentageLevel4 / 100, 1)
                SafetyAmountPercentage = 0
            End If
        End If

        If closedSummaryDic.ContainsKey(currencyID) Then
            Dim tmpRecord As CloseSummaryRecord = closedSummaryDic(currencyID)
            Dim AvgOpPrice As Decimal
            Dim AvgClPrice As Decimal
            Dim AvgRefClPrice As Decimal

            If TrxType = General.TrxLogAction_Enum._New Then
                tmpRecord.Deals += 1
            ElseIf TrxType = General.TrxLogAction_Enum._Delete Then
                tmpRecord.Deals -= 1
                ' The negated amount removes the closed deal from all three averages and both
                ' totals through the formulas below.
                closeAmount = -closeAmount
            End If

            Dim mResNew = closeAmount * AmountPercentage

            If posType = General.NewPosition_Enum.Buy Then

                ' A zero resulting total resets all three averages together, so no single one is
                ' left holding a stale value.
                If tmpRecord.BuyAmountsFirst + mResNew = 0 Then
                    AvgOpPrice = 0
                    AvgClPrice = 0
                    AvgRefClPrice = 0
                Else
                    ' Each average has the same denominator. Example: 200 closed at open 1.00 and
                    ' close 1.05, plus 200 at open 1.10 and close 1.15, gives an open average of
                    ' 1.05 and a close average of 1.10.
                    AvgOpPrice = (tmpRecord.BuyAmountsFirst * tmpRecord.BuyOpenAvgPrice + mResNew * openprice) / (tmpRecord.BuyAmountsFirst + mResNew)
                    AvgClPrice = (tmpRecord.BuyAmountsFirst * tmpRecord.BuyCloseAvgPrice + mResNew * closeprice) / (tmpRecord.BuyAmountsFirst + mResNew)
                    AvgRefClPrice = (tmpRecord.BuyAmountsFirst * tmpRecord.RefBuyCloseAvgPrice + mResNew * refcloseprice) / (tmpRecord.BuyAmountsFirst + mResNew)
                End If
                ' The averages are assigned before BuyAmountsFirst changes because the formulas
                ' used the old total as their weight.
                tmpRecord.BuyOpenAvgPrice = AvgOpPrice
                tmpRecord.BuyCloseAvgPrice = AvgClPrice
                tmpRecord.RefBuyCloseAvgPrice = AvgRefClPrice
                tmpRecord.BuyAmountsFirst += mResNew
                tmpRecord.BuyAmountsSB += closeAmount * SafetyAmountPercentage
            Else
                If tmpRecord.SellAmountsFirst + mResNew = 0 Then
                    AvgOpPrice = 0
                    AvgClPrice = 0
                    AvgRefClPrice = 0
                Else
                    AvgOpPrice = (tmpRecord.SellAmountsFirst * tmpRecord.SellOpenAvgPrice + mResNew * openprice) / (tmpRecord.SellAmountsFirst + mResNew)
                    AvgClPrice = (tmpRecord.SellAmountsFirst * tmpRecord.SellCloseAvgPrice + mResNew * closeprice) / (tmpRecord.SellAmountsFirst + mResNew)
                    AvgRefClPrice = (tmpRecord.SellAmountsFirst * tmpRecord.RefSellCloseAvgPrice + mResNew * refcloseprice) / (tmpRecord.SellAmountsFirst + mResNew)
                End If

                tmpRecord.SellOpenAvgPrice = AvgOpPrice
                tmpRecord.SellCloseAvgPrice = AvgClPrice
                tmpRecord.RefSellCloseAvgPrice = AvgRefClPrice
                tmpRecord.SellAmountsFirst += mResNew
                tmpRecord.SellAmountsSB += closeAmount * SafetyAmountPercentage
            End If

            ' The removal rule matches the open summary: both main totals must be zero or below.
            If tmpRecord.SellAmountsFirst <= 0 And tmpRecord.BuyAmountsFirst <= 0 Then
                DeleteClosedSummary(currencyID)
            End If
        ElseIf TrxType = General.TrxLogAction_Enum._New Then
            ' As with the open summary, a new row is made only for _New events. Other events for
            ' an unknown currency change nothing.
            Dim newRecord As New CloseSummaryRecord

            Dim mResNew = closeAmount * AmountPercentage
            newRecord.CurrencyId = currencyID

            newRecord.Deals += 1

            If posType = General.NewPosition_Enum.Buy Then
                newRecord.BuyAmountsFirst = mResNew
                ' On a fresh record, += simply assigns, because the SB total starts at its
                ' default.
                newRecord.BuyAmountsSB += closeAmount * SafetyAmountPercentage
                newRecord.BuyOpenAvgPrice = openprice
                newRecord.BuyCloseAvgPrice = closeprice
                newRecord.RefBuyCloseAvgPrice = refcloseprice
            Else
                newRecord.SellAmountsFirst = mResNew
                newRecord.SellAmountsSB += closeAmount * SafetyAmountPercentage
                newRecord.SellOpenAvgPrice = openprice
                newRecord.SellCloseAvgPrice = closeprice
                newRecord.RefSellCloseAvgPrice = refcloseprice
            End If
            ' The finished row and the Firsttime flag are handed to AddClosedSummary.
            AddClosedSummary(newRecord, Firsttime)
        End If

    End Sub
#End Region
#Region "Startup Form functions"
    ''' <summary>
    ''' Tries each URL in order and stops at the first OK response with a non-empty body. Returns
    ''' True only then, and False if every URL fails.
    ''' </summary>
    ' Read once, at the module's first use: under Mono, System.Web's first use replaces the settings that ConfigurationManager reads.
    Private ReadOnly BrokersURLSetting As String = System.Configuration.ConfigurationManager.AppSettings("BrokersURL")

    ''' <summary>
    ''' Runs synchronously, so the caller waits while each URL is tried in turn. Any exception
    ''' inside the loop moves on to the next URL. For example, a duplicate CompanyName makes
    ''' ToDictionary throw, the inner Catch swallows it, and that URL counts as failed.
    ''' </summary>
    Public Function CallLoadBrokers() As Boolean
        Dim MyRes As Boolean = False

        Try
            ' The random query value, between 0 and 99,999,999, makes each request URL differ so a
            ' cached copy is not returned.
            Dim rnd As New Random
            Dim urls As New List(Of String)

            urls.Add("https://downloads.example/serials/mobilecompanies.json?rnd=" & rnd.Next(100000000))
            urls.Add("https://mirror.example/mobilecompanies.json?dl=0")
            ' The brokers-list address in the program's settings (App.config), when set, is the only one read.
            If BrokersURLSetting <> "" Then urls = New List(Of String) From {BrokersURLSetting}

            For Each mURL As String In urls
                Try
                    ' SecurityProtocol is process-wide. Setting it here also forces TLS 1.2 on
                    ' every other connection the program opens afterwards.
                    System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
                    Select Case mURL
                        ' An empty entry is skipped without making a request.
                        Case ""
                            Continue For
                        Case Else
                            Dim rqst As HttpWebRequest
                            Dim resp As HttpWebResponse

                            ' WebRequest.Create returns a WebRequest. The assignment relies on an
                            ' implicit narrowing conversion to HttpWebRequest, which holds for
                            ' http and https addresses.
                            rqst = WebRequest.Create(mURL)
                            rqst.Method = "GET"
                            ' HttpWebRequest.Timeout is in milliseconds.
                            rqst.Timeout = 500000
                            rqst.ContentType = "application/json"
                            rqst.Accept = "application/json;odata=verbose"
                            rqst.IfModifiedSince = DateTime.MinValue

                            ' GetResponse throws a WebException for error statuses, so only
                            ' success codes get to the check below. Any success other than 200
                            ' falls through to the next URL.
                            resp = rqst.GetResponse()

                            If resp.StatusCode = HttpStatusCode.OK Then
                                Dim receivedStr = ""
                                Using sr As StreamReader = New StreamReader(resp.GetResponseStream())
                                    receivedStr = sr.ReadToEnd()
                                End Using
                                ' An empty body counts as a failure, and the loop goes on to the
                                ' next URL.
                                If receivedStr <> "" Then
                                    Dim mBrokers As Broker()
                                    mBrokers = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Broker())(receivedStr)
                                    ' If the body deserializes to Nothing, such as the JSON
                                    ' literal null, brokersDictionary keeps its previous contents.
                                    ' The result is still True, and no further URL is tried.
                                    If mBrokers IsNot Nothing Then
                                        brokersDictionary = mBrokers.ToDictionary(Function(x) x.CompanyName)
                                    End If
                                    MyRes = True                'we got records, end
                                    Exit For
                                End If
                            End If
                    End Select

                Catch wex As WebException
                    ' Closing the error response frees its connection before the next URL is
                    ' tried.
                    If wex.Response IsNot Nothing Then wex.Response.Close()
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

        End Try
        ' False means that no URL returned a non-empty 200 body and brokersDictionary was not
        ' replaced.
        Return MyRes
    End Function
#End Region
End Module
