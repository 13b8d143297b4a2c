' Shared helpers for the dealer client: a report-permission check over the logged dealer's policy
' flags, lookup of the first active network adapter's hardware address, opening a client statement
' from the navigator tree, binding client users to drop-down lists, amount rounding and
' lot-multiple checks, market-watch row colouring, and caption-bar toggling for docked windows.
' They read module-wide state such as usersDictionary, MarketWatchBindingSource, systemSettings
' and AmountScale rather than taking it as arguments. Row colouring relies on each script's
' IndexInMarketWatch, so ApplyAllScriptRowColors calls OrderScriptsIndices before colouring any
' rows.
Imports System.Web
Imports System.Net.Http.Headers
Imports System.Net.NetworkInformation
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports System.Windows.Forms
Imports log4net
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI.Localization

Partial Module mGeneral

''' <summary>
''' Returns True as soon as any one report flag is set, so a dealer with access to a single report
''' still qualifies. Returns False when no policy has been loaded.
''' </summary>
Public Function HasReportPermission() As Boolean
    If loggedDealerGenericPolicy IsNot Nothing Then
        If loggedDealerGenericPolicy.canSeeReportCloseHistory OrElse _
            loggedDealerGenericPolicy.canSeeReportCloseRoboOrders OrElse _
            loggedDealerGenericPolicy.canSeeReportFinancialStandings OrElse _
            loggedDealerGenericPolicy.canSeeReportLoginHistory OrElse _
            loggedDealerGenericPolicy.canSeeReportMoneyTransactions OrElse _
            loggedDealerGenericPolicy.canSeeReportOpenHistory OrElse _
            loggedDealerGenericPolicy.canSeeReportOpenPositions OrElse _
            loggedDealerGenericPolicy.canSeeReportOpenRoboOrders OrElse _
            loggedDealerGenericPolicy.canSeeReportOrders OrElse _
            loggedDealerGenericPolicy.canSeeReportTransactionsLog OrElse _
            loggedDealerGenericPolicy.canSeeReportUserDetails OrElse _
            loggedDealerGenericPolicy.CanSeeReportCashRequest OrElse _
            loggedDealerGenericPolicy.CanSeeReportCreditLoans OrElse _
            loggedDealerGenericPolicy.CanSeeReportJournal Then
            Return True
        End If
    End If
    Return False
End Function

''' <summary>
''' Only up Ethernet or Wi-Fi adapters are considered, and the first match in enumeration order
''' wins. Any failure is logged and falls through to the empty result.
''' </summary>
Public Function GetMacAddress() As String
    Try
        For Each networkInterface As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If networkInterface.NetworkInterfaceType = NetworkInterfaceType.Ethernet OrElse networkInterface.NetworkInterfaceType = NetworkInterfaceType.Wireless80211 Then
                If networkInterface.OperationalStatus = OperationalStatus.Up Then
                    Return networkInterface.GetPhysicalAddress.ToString(":")
                End If
            End If
        Next
    Catch ex As Exception
        AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
    End Try

    Return ""
End Function

Public Sub ShowStatementForm()
    ' The two root group nodes are excluded before CLng parses the selected node's Name as a user
    ' id. AndAlso keeps the parse and ContainsKey from running on a missing or root node.
    If frmNavigator.TreeViewAccounts.SelectedNode IsNot Nothing AndAlso frmNavigator.TreeViewAccounts.SelectedNode IsNot frmNavigator.DealersNode AndAlso frmNavigator.TreeViewAccounts.SelectedNode IsNot frmNavigator.ClientsNode AndAlso usersDictionary.ContainsKey(CLng(frmNavigator.TreeViewAccounts.SelectedNode.Name)) = True Then
        Dim client As User = usersDictionary(CLng(frmNavigator.TreeViewAccounts.SelectedNode.Name))
        ' Only Client and Office users get a statement. Other user types are ignored silently.
        If client.UserTypeId = UsersTypes_Enum.Client Or client.UserTypeId = UsersTypes_Enum.Office Then
            frmSpecificPeriod.ShowForm(frmMDI, client.Id, SpecificPeriodType_Enum.Statement)
        End If
        client = Nothing
    End If
End Sub

''' <summary>
''' The list maps each drop-down to the user id it should preselect. Errors are logged here as well
''' as inside ExecuteFillUsers.
''' </summary>
Public Sub FillUsers(ByVal list As Dictionary(Of RadDropDownList, Long))
    Try
        ExecuteFillUsers(list)
    Catch ex As Exception
        AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
    End Try
End Sub

Public Function ExecuteFillUsers(list As Dictionary(Of RadDropDownList, Long))
    Try
        ' Only Client-type users are offered, and every drop-down in the list shares this one
        ' filtered dictionary as its data source.
        Dim usersOptions As Dictionary(Of Long, User) = usersDictionary.Where(Function(user) user.Value.UserTypeId = UsersTypes_Enum.Client).ToDictionary(Function(p) p.Key, Function(p) p.Value)
        For Each dropDownList In list
            ' The display member is a nested path into the KeyValuePair's User value, while the
            ' key, the user id, serves as the value.
            dropDownList.Key.DisplayMember = "Value.NodeText"
            dropDownList.Key.ValueMember = "Key"
            dropDownList.Key.DataSource = usersOptions
            ' This is set after DataSource so the id is matched against the newly bound items.
            dropDownList.Key.SelectedValue = dropDownList.Value
        Next
        usersOptions = Nothing
    Catch ex As Exception
        AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
    End Try
End Function

''' <summary>
''' When isAmount is True, the decimals argument is ignored and AmountScale is used instead.
''' Math.Round on a Decimal rounds half to even, so 2.345 to 2 places gives 2.34.
''' </summary>
Public Function MathRound(d As Decimal, decimals As Integer, Optional ByVal isAmount As Boolean = False) As Decimal
    If isAmount Then
        Return Math.Round(d, AmountScale)
    Else
        Return Math.Round(d, decimals)
    End If
End Function

Public Sub ApplyAllScriptRowColors()
    Try
        If symbolsDic Is Nothing OrElse _
            MarketWatchBindingSource Is Nothing OrElse _
            symbolsDic.Count = 0 OrElse _
            MarketWatchBindingSource.Count = 0 Then Return

        OrderScriptsIndices()

        For Each script As Currency In MarketWatchBindingSource
            ApplySingleScriptColor(script)
        Next
    Catch ex As Exception

    End Try

End Sub

''' <summary>
''' With isClearing True, the row's styles are reset even when RowColor is empty. Otherwise an empty
''' RowColor leaves the row untouched.
''' </summary>
Public Sub ApplySingleScriptColor(ByVal script As Currency, Optional ByVal isClearing As Boolean = False)
    Try
        If MarketWatchBindingSource Is Nothing OrElse _
            Not MarketWatchBindingSource.Contains(script) OrElse
             script.RowColor = "" And Not isClearing Then Return

        ' The grid row is located by position, not by the script itself, so a stale or
        ' out-of-range index throws and the method ends without changes.
        Dim mRow As GridViewRowInfo = frmMarketWatch.dgrdSymbols.Rows.Item(script.IndexInMarketWatch)
        If isClearing Then
            For i As Integer = 0 To mRow.Cells.Count - 1
                mRow.Cells.Item(i).Style.Reset()
            Next
            Return
        End If

        Dim red, green, blue As Integer
        ' The accepted forms are "A,R,G,B", "R,G,B" or a single colour name. For example,
        ' "255,10,20,30" gives RGB 10,20,30, and "10,20,30" gives the same. Two parts or five or
        ' more return without styling.
        Dim colorParts As String() = Split(script.RowColor, ",")
        Dim colorName As String = ""
        If colorParts.Length = 4 Then
            Dim alpha As Integer = CInt(colorParts(0)) 'ignoring the alpha value
            ' A non-numeric part makes CInt throw, and the catch ends the method with the row
            ' unchanged.
            red = CInt(colorParts(1))
            green = CInt(colorParts(2))
            blue = CInt(colorParts(3))
        ElseIf colorParts.Length = 3 Then
            red = CInt(colorParts(0))
            green = CInt(colorParts(1))
            blue = CInt(colorParts(2))
        ElseIf colorParts.Length = 1 Then
            colorName = colorParts(0)
        Else : Return
        End If
        If colorParts.Length = 1 Then
            For i As Integer = 0 To mRow.Cells.Count - 1
                ' The colour is applied as the fore colour of every cell, so the whole row's text
                ' takes the script colour.
                mRow.Cells.Item(i).Style.ForeColor = Color.FromName(colorName)
            Next
        Else
            For i As Integer = 0 To mRow.Cells.Count - 1
                mRow.Cells.Item(i).Style.ForeColor = Color.FromArgb(red, green, blue)
            Next
        End If
    Catch ex As Exception

    End Try
End Sub

Public Function ValidateAmountMultiplication(ByVal amount As Decimal, ByVal CurrencyMinPD As Decimal) As Boolean
    ' Both values are scaled to whole units of AmountScale decimals and then compared with an
    ' integer remainder. With AmountScale 2, an amount of 1.50 and minimum 0.50 give 150 Mod 50 =
    ' 0, which is valid. An amount of 1.25 gives 125 Mod 50 = 25, which is invalid.
    Dim tmpInt As Long = CLng(Convert.ToDouble(amount) * (10 ^ (AmountScale)))
    Dim lot As Long = CLng(Convert.ToDouble(CurrencyMinPD) * (10 ^ (AmountScale)))
    ' The lot > 0 test stops a zero or negative minimum from reaching Mod, so those always return
    ' False.
    Return lot > 0 AndAlso tmpInt Mod lot = 0
End Function

Public Function IsErrorContainsSuccessMessage(errorMessage As String) As Boolean
    ' Only the incoming message is lower-cased, so each constant matches only as it is stored. The
    ' check passes if any one of the three success texts appears anywhere in the message.
    Return errorMessage.ToLower().Contains(cGeneralStrings.roboSuccessMessage) OrElse _
    errorMessage.ToLower().Contains(cGeneralStrings.CloseByHedgeSuccessMessage) OrElse _
    errorMessage.ToLower().Contains(cGeneralStrings.PhysicalCloseMarketSuccessMessage)
End Function

Public Sub ApplyWindowsCaptionVisiblity()
    Try
        ' Dealer and Department users also get the management panels' captions set. All users get
        ' the common panels below.
        If loggedUserTypeID = UsersTypes_Enum.Dealer Or loggedUserTypeID = UsersTypes_Enum.Department Then
            ' A host has a Parent only once it is docked, so undocked hosts are skipped. A Parent
            ' that is not a ToolTabStrip makes CType throw, and the error is logged, leaving the
            ' remaining hosts unprocessed.
            If frmMDI.closedSummaryHost.Parent IsNot Nothing Then CType(frmMDI.closedSummaryHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.openedSummaryHost.Parent IsNot Nothing Then CType(frmMDI.openedSummaryHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.liveUsersHost.Parent IsNot Nothing Then CType(frmMDI.liveUsersHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.transactionsLogHost.Parent IsNot Nothing Then CType(frmMDI.transactionsLogHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.marginCallHost.Parent IsNot Nothing Then CType(frmMDI.marginCallHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.pendingCashRequestsHost.Parent IsNot Nothing Then CType(frmMDI.pendingCashRequestsHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.pendingCreditLoansHost.Parent IsNot Nothing Then CType(frmMDI.pendingCreditLoansHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.chattingHost.Parent IsNot Nothing Then CType(frmMDI.chattingHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.pendingRoboOrdersHost.Parent IsNot Nothing Then CType(frmMDI.pendingRoboOrdersHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
            If frmMDI.reportsHost.Parent IsNot Nothing Then CType(frmMDI.reportsHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        End If
        ' These panels are updated for every user type, using the same WindowsCaptionsBar setting.
        If frmMDI.marketWatchHost.Parent IsNot Nothing Then CType(frmMDI.marketWatchHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.navigatorHost.Parent IsNot Nothing Then CType(frmMDI.navigatorHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.mailBoxHost.Parent IsNot Nothing Then CType(frmMDI.mailBoxHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.historyHost.Parent IsNot Nothing Then CType(frmMDI.historyHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.tradeHost.Parent IsNot Nothing Then CType(frmMDI.tradeHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.netTradeHost.Parent IsNot Nothing Then CType(frmMDI.netTradeHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.entryOrdersHost.Parent IsNot Nothing Then CType(frmMDI.entryOrdersHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.newsHost.Parent IsNot Nothing Then CType(frmMDI.newsHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.alertsHost.Parent IsNot Nothing Then CType(frmMDI.alertsHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.cashrequestsHost.Parent IsNot Nothing Then CType(frmMDI.cashrequestsHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
        If frmMDI.creditLoansHost.Parent IsNot Nothing Then CType(frmMDI.creditLoansHost.Parent, ToolTabStrip).CaptionVisible = systemSettings.WindowsCaptionsBar
    Catch ex As Exception
        AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
    End Try
End Sub

End Module
