' Imports and exports policy grids as CSV files for the client and dealer policy forms, looks up a
' user by account id, and keeps the liquidation cockpit log list in step with its grid. The import
' and export handlers share two module-level references, ImportExportGridView and
' ImportExportGroupingButton, which must both be set before either menu item is clicked. Both
' handlers first run the owning form's grouping toggle when grouping looks active. Import maps CSV
' header text to grid column names, then writes each data row into the existing policy object
' found by currency id in that form's dictionary. Cockpit logs live in a dictionary keyed by date
' string and reach the cockpit grid through a shared binding source.
Imports System.IO
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports log4net
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports System.Reflection
Imports Newtonsoft.Json
Imports System.Web
Imports System.Drawing
Imports StackExchange.Redis
Imports System.Timers
Imports Telerik.WinControls
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Export
Imports Telerik.WinControls.Data

Partial Module mGeneral

    ''' <summary>
    ''' Reads a CSV chosen by the user and copies its values into the in-memory policy objects
    ''' behind the current grid. No rows are added or removed; only existing entries are changed,
    ''' one field at a time, so the grid shows the new values only through those objects.
    ''' </summary>
    Private Sub ImportMenuItem_Click(sender As Object, e As EventArgs) Handles ImportMenuItem.Click
        Try
            ' Both shared references must be set by whoever opened the grid; if either is missing
            ' the click does nothing, with no dialog and no message.
            If ImportExportGridView Is Nothing OrElse ImportExportGroupingButton Is Nothing Then Return

            ' The button text equal to the DisableGrouping resource string is taken to mean
            ' grouping is on. The owning form's own click handler is then called, so the same
            ' toggle runs as if the user had clicked the link.
            If ImportExportGroupingButton.Text = My.Resources.GeneralStrings.DisableGrouping Then
                ' Buttons are matched by reference, so only these five known buttons are handled.
                ' Any other button that shows the same text is left as it is.
                If ImportExportGroupingButton Is frmClientsPolicies.btnEnabledDisableGroupng Then
                    frmClientsPolicies.BtnEnabledDisableGroupng_LinkClicked(frmClientsPolicies.btnEnabledDisableGroupng, Nothing)
                ElseIf ImportExportGroupingButton Is frmClientsPolicies.btnRoboEnabledDisableGroupng Then
                    frmClientsPolicies.btnRoboEnabledDisableGroupng_LinkClicked(frmClientsPolicies.btnRoboEnabledDisableGroupng, Nothing)
                ElseIf ImportExportGroupingButton Is frmClientsPolicies.btnAccountCopierEnabledDisableGroupng Then
                    frmClientsPolicies.btnAccountCopierEnabledDisableGroupng_LinkClicked(frmClientsPolicies.btnAccountCopierEnabledDisableGroupng, Nothing)
                ElseIf ImportExportGroupingButton Is frmClientsPolicies.btnAgentCommissionEnabledDisableGroupng Then
                    frmClientsPolicies.btnAgentCommissionEnabledDisableGroupng_LinkClicked(frmClientsPolicies.btnAgentCommissionEnabledDisableGroupng, Nothing)
                ElseIf ImportExportGroupingButton Is frmDealersPolicies.btnEnabledDisableGroupng Then
                    frmDealersPolicies.BtnEnabledDisableGroupng_LinkClicked(frmDealersPolicies.btnEnabledDisableGroupng, Nothing)
                End If
            End If

            ' Maps a grid column Name to its field position in the CSV. For example, with a header
            ' row "A,B" and a grid column whose HeaderText is "B" and whose Name is "colB", the
            ' map holds colB → 1.
            Dim columnsIndex As New Dictionary(Of String, Integer)

            ' The dialog object is reused, so FileName is cleared each time to keep the previous
            ' choice from being preselected.
            With ImportExportOpenFileDialog
                .Title = "Please Select a CSV File"
                .InitialDirectory = "C:\"
                .Filter = ("CSV Files|*.Csv")
                .FileName = ""
            End With

            ' Cancel, an empty name or a file that no longer exists ends the handler silently.
            If ImportExportOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK AndAlso ImportExportOpenFileDialog.FileName <> "" AndAlso System.IO.File.Exists(ImportExportOpenFileDialog.FileName) Then
                ' TextFieldParser splits the fields, including quoted ones. The Using block closes
                ' the file even when a conversion below throws.
                Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(ImportExportOpenFileDialog.FileName)
                parser.Delimiters = New String() {","}
                parser.TextFieldType = FileIO.FieldType.Delimited

                ' The first record is always treated as the header row, so data is read from the
                ' second record on.
                Dim currentRow As String() = parser.ReadFields
                ' Each header field is compared exactly, with case, to every column's HeaderText,
                ' and the first matching column wins. If a second header maps to a column already
                ' in the map, the later position is ignored, so duplicate headers keep their first
                ' position. Headers that match no column are ignored.
                For i As Integer = 0 To currentRow.Length - 1
                    For Each column As GridViewDataColumn In ImportExportGridView.Columns
                        If currentRow(i).ToString = column.HeaderText Then
                            If columnsIndex.ContainsKey(column.Name) Then Exit For
                            columnsIndex.Add(column.Name, i)
                            Exit For
                        End If
                    Next
                Next

                ' Picks the import layout by comparing the grid's Name with the names of the five
                ' known grids. For any other grid, the data rows are never read.
                Select Case ImportExportGridView.Name
                    Case frmClientsPolicies.dgrdCurrenciesSelectedPolicy.Name
                        ' For each data row, the symbol text is turned into a currency id. The row
                        ' is skipped when the symbol column is absent, the id is -1, or the
                        ' current policy dictionary has no entry for that id.
                        While Not parser.EndOfData
                            Dim currentRowLine As String() = parser.ReadFields
                            Dim currencyId As Long = -1
                            If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cSymbolName) Then currencyId = GetCurrencyID(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cSymbolName)))
                            If currencyId <> -1 AndAlso frmClientsPolicies.CurrentDic.ContainsKey(currencyId) Then
                                ' The dictionary holds the policy object itself, and it is changed
                                ' in place; nothing else commits the change here.
                                Dim currentClientPolicy As ClientCurrenciesPolicyDetails = frmClientsPolicies.CurrentDic(currencyId)

                                ' Each field is assigned only when its column appeared in the
                                ' header, so columns left out of the file keep their current
                                ' values. Enum columns are read from their description text. A
                                ' value that fails CDec, CInt, CBool or the description lookup, or
                                ' a short row, throws. That stops the import at that row, and rows
                                ' already applied stay changed.
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cCloseCommissionType) Then currentClientPolicy.CloseCommissionType = GetEnumValueFromDescription(Of CommissionType_Enum)(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cCloseCommissionType)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cLimitOffsetType) Then currentClientPolicy.LimitOffsetType = GetEnumValueFromDescription(Of OffsetType_Enum)(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cLimitOffsetType)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cStopOffsetType) Then currentClientPolicy.StopOffsetType = GetEnumValueFromDescription(Of OffsetType_Enum)(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cStopOffsetType)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cClosedCommissionValue) Then currentClientPolicy.ClosedCommissionValue = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cClosedCommissionValue)))
                                ' The header for auto orders feeds EntryAutoBroker. Further down,
                                ' auto market feeds MarketAutoBroker, so the column and property
                                ' names differ.
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cAutoOrders) Then currentClientPolicy.EntryAutoBroker = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cAutoOrders)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cLimitOffset) Then currentClientPolicy.LimitOffset = CInt(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cLimitOffset)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cAutoMarket) Then currentClientPolicy.MarketAutoBroker = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cAutoMarket)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cMaximumAmountPerDeal) Then currentClientPolicy.MaximumAmountPerDeal = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cMaximumAmountPerDeal)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cMaximumQuantity) Then currentClientPolicy.MaximumQuantity = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cMaximumQuantity)))
                                ' Maximum value and percentage are stored as raw text in their
                                ' String properties, with no number conversion at this point.
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cMaximumValue) Then currentClientPolicy.MaximumValueString = currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cMaximumValue))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cPercentage) Then currentClientPolicy.PercentageString = currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cPercentage))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cMinimumAmountPerDeal) Then currentClientPolicy.MinimumAmountPerDeal = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cMinimumAmountPerDeal)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cOpenCommissionType) Then currentClientPolicy.OpenCommissionType = GetEnumValueFromDescription(Of CommissionType_Enum)(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cOpenCommissionType)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cOpenCommissionValue) Then currentClientPolicy.OpenCommissionValue = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cOpenCommissionValue)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cIntraDayCommissionType) Then currentClientPolicy.IntraDayCommissionType = GetEnumValueFromDescription(Of CommissionType_Enum)(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cIntraDayCommissionType)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cIntraDayCommissionValue) Then currentClientPolicy.IntraDayCommissionValue = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cIntraDayCommissionValue)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cRequiredMargin) Then currentClientPolicy.RequiredMargin = CDec(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cRequiredMargin)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cRequiredMarginType) Then currentClientPolicy.RequiredMarginType = GetEnumValueFromDescription(Of RequiredMarginType_Enum)(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cRequiredMarginType)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cSpread) Then currentClientPolicy.Spread = CInt(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cSpread)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cSpreadBalance) Then currentClientPolicy.SpreadBalance = CInt(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cSpreadBalance)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cSpreadType) Then currentClientPolicy.SpreadType = GetEnumValueFromDescription(Of SpreadType_Enum)(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cSpreadType)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cStopOffset) Then currentClientPolicy.StopOffset = CInt(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cStopOffset)))
                                ' CBool accepts "True" or "False" in any case and also numeric
                                ' text, where any nonzero value is True.
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cVisible) Then currentClientPolicy.Visible = CBool(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cVisible)))
                                ' The can-buy column is written to BuyOnly and the can-sell column
                                ' to SellOnly.
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cCanBuy) Then currentClientPolicy.BuyOnly = CBool(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cCanBuy)))
                                If columnsIndex.ContainsKey(ClientCurrenciesPoliciesColumns.cCanSell) Then currentClientPolicy.SellOnly = CBool(currentRowLine(columnsIndex(ClientCurrenciesPoliciesColumns.cCanSell)))
                            End If
                        End While

                    ' Robo dealer rows follow the same pattern against CurrentRoboDic. Markups and
                    ' values are whole numbers, and each handling mode is read from its
                    ' description text.
                    Case frmClientsPolicies.dgrdRoboSelectedPolicy.Name
                        While Not parser.EndOfData
                            Dim currentRowLine As String() = parser.ReadFields
                            Dim currencyId As Long = -1
                            If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cSymbolName) Then currencyId = GetCurrencyID(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cSymbolName)))
                            If currencyId <> -1 AndAlso frmClientsPolicies.CurrentRoboDic.ContainsKey(currencyId) Then
                                Dim currentRoboPolicy As RoboDealerPolicyDetails = frmClientsPolicies.CurrentRoboDic(currencyId)
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cLimitMarkup) Then currentRoboPolicy.LimitHandlingMarkup = CInt(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cLimitMarkup)))
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cLimitMode) Then currentRoboPolicy.LimitHandlingMode = GetEnumValueFromDescription(Of RoboHandling_Enum)(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cLimitMode)))
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cLimitValue) Then currentRoboPolicy.LimitHandlingValue = CInt(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cLimitValue)))
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cStopMarkup) Then currentRoboPolicy.StopHandlingMarkup = CInt(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cStopMarkup)))
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cStopMode) Then currentRoboPolicy.StopHandlingMode = GetEnumValueFromDescription(Of RoboHandling_Enum)(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cStopMode)))
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cStopValue) Then currentRoboPolicy.StopHandlingValue = CInt(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cStopValue)))
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cMarketMarkup) Then currentRoboPolicy.MarketHandlingMarkup = CInt(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cMarketMarkup)))
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cMarketMode) Then currentRoboPolicy.MarketHandlingMode = GetEnumValueFromDescription(Of RoboHandling_Enum)(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cMarketMode)))
                                If columnsIndex.ContainsKey(RoboDealerPoliciesColumns.cMarketValue) Then currentRoboPolicy.MarketHandlingValue = CInt(currentRowLine(columnsIndex(RoboDealerPoliciesColumns.cMarketValue)))
                            End If
                        End While

                    ' Account copier rows update flags, the mirror choices and the slippage of the
                    ' entry in CurrentAccountCopierDic for that currency.
                    Case frmClientsPolicies.dgrdAccountCopierSelectedPolicy.Name
                        While Not parser.EndOfData
                            Dim currentRowLine As String() = parser.ReadFields
                            Dim currencyId As Long = -1
                            If columnsIndex.ContainsKey(AccountCopierPoliciesColumns.cSymbolName) Then currencyId = GetCurrencyID(currentRowLine(columnsIndex(AccountCopierPoliciesColumns.cSymbolName)))
                            If currencyId <> -1 AndAlso frmClientsPolicies.CurrentAccountCopierDic.ContainsKey(currencyId) Then
                                Dim currentAccCopierPolicy As AccountCopierPolicyDetails = frmClientsPolicies.CurrentAccountCopierDic(currencyId)
                                If columnsIndex.ContainsKey(AccountCopierPoliciesColumns.cEnable) Then currentAccCopierPolicy.Enable = CBool(currentRowLine(columnsIndex(AccountCopierPoliciesColumns.cEnable)))
                                If columnsIndex.ContainsKey(AccountCopierPoliciesColumns.cOppositeMirrorIfCloseNotFound) Then currentAccCopierPolicy.OppositeMirrorIfCloseNotFound = CBool(currentRowLine(columnsIndex(AccountCopierPoliciesColumns.cOppositeMirrorIfCloseNotFound)))
                                If columnsIndex.ContainsKey(AccountCopierPoliciesColumns.cOrdersToMirror) Then currentAccCopierPolicy.OrdersToMirror = GetEnumValueFromDescription(Of OrdersToMirror)(currentRowLine(columnsIndex(AccountCopierPoliciesColumns.cOrdersToMirror)))
                                If columnsIndex.ContainsKey(AccountCopierPoliciesColumns.cPercentageValue) Then currentAccCopierPolicy.PercentageValue = CDec(currentRowLine(columnsIndex(AccountCopierPoliciesColumns.cPercentageValue)))
                                If columnsIndex.ContainsKey(AccountCopierPoliciesColumns.cSameDirection) Then currentAccCopierPolicy.SameDirection = CBool(currentRowLine(columnsIndex(AccountCopierPoliciesColumns.cSameDirection)))
                                If columnsIndex.ContainsKey(AccountCopierPoliciesColumns.cSlippage) Then currentAccCopierPolicy.Slippage = CInt(currentRowLine(columnsIndex(AccountCopierPoliciesColumns.cSlippage)))
                                If columnsIndex.ContainsKey(AccountCopierPoliciesColumns.cTypesToMirror) Then currentAccCopierPolicy.TypesToMirror = GetEnumValueFromDescription(Of TypesToMirror)(currentRowLine(columnsIndex(AccountCopierPoliciesColumns.cTypesToMirror)))
                            End If
                        End While

                    ' Agent commission rows set the broker flag plus the open and close commission
                    ' types and values.
                    Case frmClientsPolicies.dgrdAgentCommissionSelectedPolicy.Name
                        While Not parser.EndOfData
                            Dim currentRowLine As String() = parser.ReadFields
                            Dim currencyId As Long = -1
                            If columnsIndex.ContainsKey(AgentCommissionPoliciesColumns.cSymbolName) Then currencyId = GetCurrencyID(currentRowLine(columnsIndex(AgentCommissionPoliciesColumns.cSymbolName)))
                            If currencyId <> -1 AndAlso frmClientsPolicies.CurrentAgentCommissionDic.ContainsKey(currencyId) Then
                                Dim currentAgentCommissionPolicy As AgentCommissionPolicyDetails = frmClientsPolicies.CurrentAgentCommissionDic(currencyId)
                                If columnsIndex.ContainsKey(AgentCommissionPoliciesColumns.cBrokerCommission) Then currentAgentCommissionPolicy.BrokerCommission = CBool(currentRowLine(columnsIndex(AgentCommissionPoliciesColumns.cBrokerCommission)))
                                If columnsIndex.ContainsKey(AgentCommissionPoliciesColumns.cCloseCommissionType) Then currentAgentCommissionPolicy.CloseCommissionType = GetEnumValueFromDescription(Of CommissionType_Enum)(currentRowLine(columnsIndex(AgentCommissionPoliciesColumns.cCloseCommissionType)))
                                If columnsIndex.ContainsKey(AgentCommissionPoliciesColumns.cCloseCommission) Then currentAgentCommissionPolicy.CloseCommissionValue = CDec(currentRowLine(columnsIndex(AgentCommissionPoliciesColumns.cCloseCommission)))
                                If columnsIndex.ContainsKey(AgentCommissionPoliciesColumns.cOpenCommissionType) Then currentAgentCommissionPolicy.OpenCommissionType = GetEnumValueFromDescription(Of CommissionType_Enum)(currentRowLine(columnsIndex(AgentCommissionPoliciesColumns.cOpenCommissionType)))
                                If columnsIndex.ContainsKey(AgentCommissionPoliciesColumns.cOpenCommission) Then currentAgentCommissionPolicy.OpenCommissionValue = CDec(currentRowLine(columnsIndex(AgentCommissionPoliciesColumns.cOpenCommission)))
                            End If
                        End While

                    ' For the dealer currencies grid, only the Visible flag is imported; every
                    ' other column in the file is ignored.
                    Case frmDealersPolicies.dgrdSelectedCurrenciesPolicy.Name
                        While Not parser.EndOfData
                            Dim currentRowLine As String() = parser.ReadFields
                            Dim currencyId As Long = -1
                            If columnsIndex.ContainsKey(DealerCurrenciesPoliciesColumns.cSymbolName) Then currencyId = GetCurrencyID(currentRowLine(columnsIndex(DealerCurrenciesPoliciesColumns.cSymbolName)))
                            If currencyId <> -1 AndAlso frmDealersPolicies.CurrentDic.ContainsKey(currencyId) Then
                                Dim currentDealerPolicy As DealerCurrenciesPolicyDetails = frmDealersPolicies.CurrentDic(currencyId)

                                If columnsIndex.ContainsKey(DealerCurrenciesPoliciesColumns.cVisible) Then currentDealerPolicy.Visible = CBool(currentRowLine(columnsIndex(DealerCurrenciesPoliciesColumns.cVisible)))
                            End If
                        End While

                End Select
                End Using

            End If
        Catch ex As Exception
            ' Failures are logged with the method name and then shown to the user. Changes made
            ' before the failure are not rolled back.
            AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
            Message("Error while importing policy settings." + vbCrLf + ex.Message, "Import policy settings.", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the current grid to a CSV file after the same grouping check as the import handler.
    ''' </summary>
    Private Sub ExportMenuItem_Click(sender As Object, e As EventArgs) Handles ExportMenuItem.Click
        Try
            If ImportExportGridView Is Nothing OrElse ImportExportGroupingButton Is Nothing Then Return

            ' Grouping is switched off through the owning form's handler before exporting, using
            ' the same reference match as the import handler.
            If ImportExportGroupingButton.Text = My.Resources.GeneralStrings.DisableGrouping Then
                If ImportExportGroupingButton Is frmClientsPolicies.btnEnabledDisableGroupng Then
                    frmClientsPolicies.BtnEnabledDisableGroupng_LinkClicked(frmClientsPolicies.btnEnabledDisableGroupng, Nothing)
                ElseIf ImportExportGroupingButton Is frmClientsPolicies.btnRoboEnabledDisableGroupng Then
                    frmClientsPolicies.btnRoboEnabledDisableGroupng_LinkClicked(frmClientsPolicies.btnRoboEnabledDisableGroupng, Nothing)
                ElseIf ImportExportGroupingButton Is frmClientsPolicies.btnAccountCopierEnabledDisableGroupng Then
                    frmClientsPolicies.btnAccountCopierEnabledDisableGroupng_LinkClicked(frmClientsPolicies.btnAccountCopierEnabledDisableGroupng, Nothing)
                ElseIf ImportExportGroupingButton Is frmClientsPolicies.btnAgentCommissionEnabledDisableGroupng Then
                    frmClientsPolicies.btnAgentCommissionEnabledDisableGroupng_LinkClicked(frmClientsPolicies.btnAgentCommissionEnabledDisableGroupng, Nothing)
                ElseIf ImportExportGroupingButton Is frmDealersPolicies.btnEnabledDisableGroupng Then
                    frmDealersPolicies.BtnEnabledDisableGroupng_LinkClicked(frmDealersPolicies.btnEnabledDisableGroupng, Nothing)
                End If
            End If


            With ImportExportSaveFileDialog
                .Title = "Please Save File as CSV (Comma Separated)"
                .InitialDirectory = "C:\"
                .Filter = ("CSV Files (Comma Separated)|*.Csv")
                .FileName = ""
            End With
            ' Only a non-empty file name is required here, since the save dialog allows a path
            ' that does not exist yet.
            If ImportExportSaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK AndAlso
                    ImportExportSaveFileDialog.FileName <> "" Then
                ' For the client currencies grid only, ShowHideColumns(True) runs first, so the
                ' column set that form chooses is in place when the grid is written.
                If ImportExportGridView Is frmClientsPolicies.dgrdCurrenciesSelectedPolicy Then
                    frmClientsPolicies.ShowHideColumns(True)
                End If
                ' The import handler matches CSV headers against column HeaderText, so a file can
                ' be read back only if its headers equal those texts.
                ExportGridView(ImportExportGridView, SpreadExportFormat.Csv, ImportExportSaveFileDialog.FileName)
            End If
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
            Message("Error while exporting policy settings." + vbCrLf + ex.Message, "Export policy settings.", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Scans every user in usersDictionary for the given AccountID. Returns the first match in
    ''' dictionary order, or Nothing when there is no match or the dictionary is not loaded yet.
    ''' </summary>
    Public Function GetUserByAccountId(accountId As Long) As User
        If usersDictionary Is Nothing Then Return Nothing
        Dim currentUser = From user In usersDictionary.Values Where (user.AccountID = accountId)
        ' Count followed by First runs the query twice, so this is two passes over the users.
        If currentUser.Count > 0 Then
            GetUserByAccountId = currentUser.First
        Else
            GetUserByAccountId = Nothing
        End If
    End Function
#Region "Liquidation Cockpit logging"
    ''' <summary>
    ''' Adds one cockpit log unless a log with the same LogDateString is already stored; a duplicate
    ''' key is dropped without notice. The first log rebinds the whole grid, and later logs are
    ''' appended to the binding source.
    ''' </summary>
    Public Sub AddLiquidationCockpitLog(log As LiquidationCockpitLog)
        Try
            ' During shutdown, logs are ignored so that nothing touches forms that are being torn
            ' down.
            If finalizingSystem Then Exit Sub
            If Not LiquidationCockpitLogsDic.ContainsKey(log.LogDateString) Then
                LiquidationCockpitLogsDic.Add(log.LogDateString, log)
                ' A count of 1 means the dictionary was empty before this add. The grid is bound
                ' only if the cockpit form is currently visible.
                If LiquidationCockpitLogsDic.Count = 1 Then
                    If frmLiquidationCockpit.Visible Then
                        BindLiquidationCockpitLogs()
                    End If
                Else
                    LiquidationCockpitLogsBindingSource.Add(log)
                End If
            End If
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Points the cockpit log grid at the shared binding source, and fills that source from the log
    ''' dictionary.
    ''' </summary>
    Public Sub BindLiquidationCockpitLogs()
        Try
            ' Skipped while the system is shutting down, for the same reason as in the add method.
            If finalizingSystem Then Exit Sub
            ' An empty dictionary clears the data source instead of binding an empty collection.
            If LiquidationCockpitLogsDic.Count = 0 Then
                LiquidationCockpitLogsBindingSource.DataSource = Nothing
            Else
                ' AllowNew is switched on before the dictionary values become the data source.
                LiquidationCockpitLogsBindingSource.AllowNew = True
                LiquidationCockpitLogsBindingSource.DataSource = LiquidationCockpitLogsDic.Values
            End If
            ' The grid's data source is reassigned on every call, so calling this again refreshes
            ' the grid from the dictionary.
            frmLiquidationCockpit.dgrdLogs.DataSource = LiquidationCockpitLogsBindingSource
            ' Selects the first log when there is at least one.
            If LiquidationCockpitLogsBindingSource.Count > 0 Then LiquidationCockpitLogsBindingSource.Position = 0
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Builds a display name for a liquidation rule from its parameter, operation and point,
    ''' separated by single spaces. For example, a parameter "Equity", an operation "&lt;" and a
    ''' point of 50 give "Equity &lt; 50". A missing rule gives an empty string.
    ''' </summary>
    Public Function GenerateLiquidationRuleName(rule As LiquidationRule) As String
        If rule Is Nothing Then Return String.Empty
        Return String.Format("{0} {1} {2}", rule.StringParameter, rule.StringOperation, rule.Point)
    End Function
    ''' <summary>
    ''' Rounds a price to the given number of decimals by formatting it as text and converting it
    ''' back to Decimal. For example, 1.23456 with digits 2 gives "1.23" and then 1.23. Both steps
    ''' use the current culture, so the decimal separator matches.
    ''' </summary>
    Public Function FormatPriceToDynamicDigits(vPrice As Decimal, digits As Integer) As Decimal
        Return vPrice.ToString("F" & digits)
    End Function
End Module
