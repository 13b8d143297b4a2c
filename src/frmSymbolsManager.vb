' Manages symbols (Currency records) through a tree of all symbols arranged by parent and a
' property grid for one symbol or for several at once. Double-clicking a node loads that symbol's
' properties into vSelectedSymbolTable as display strings. The Add, Update, Delete and Copy
' buttons and tree drag-and-drop read those strings back, convert them into request models for
' mServer, and then disable the action buttons. When more than one node is checked, a checkbox
' column appears and Update sends only the ticked properties, applying them to every checked
' symbol. The public node methods add, rename or remove single nodes without rebuilding the tree,
' and they skip the work while the form is hidden.
Imports Telerik.WinControls.Data
Imports Telerik.WinControls
''' <summary>
''' The tree, the grid and the buttons share two outside collections. One is symbolsDic, keyed by
''' currency id. The other is vSelectedSymbolTable, whose rows are looked up by their "Privilege ID"
''' value through Rows.Find and hold each property as display text.
''' </summary>
Public Class frmSymbolsManager

    ''' <summary>
    ''' Records whether the grid holds the blank template (NewSymbol, set by
    ''' FillDefaultSelectedSymbol) or a loaded symbol (UpdateSymbol, set by FillSelectedSymbol).
    ''' </summary>
    Private Enum CurrentMode_Enum
        NewSymbol = 1
        UpdateSymbol = 2
    End Enum

    ''' <summary>
    ''' Groups the grid rows. AddSelectedSymbolToDataTable and UpdateSelectedSymbolToDataTable turn
    ''' each value into a localized heading in the hidden Category column; a value outside these
    ''' three leaves that cell unset.
    ''' </summary>
    Public Enum Property_Category_Enum
        GeneralInformation = 1
        TimeConfiguration = 2
        CalculationFormulaSpecs = 3
    End Enum

    Dim CurrentMode As CurrentMode_Enum

    ''' <summary>
    ''' Designer node named "Root", found by InitializeNodes. Symbols with no shown parent go under
    ''' it, and deletes, updates, drags and loads exclude it by reference comparison.
    ''' </summary>
    Public RootNode As Telerik.WinControls.UI.RadTreeNode
    ''' <summary>
    ''' Caps how many names the delete and update confirmations list. With the default 3 and five
    ''' selected symbols, the first three names are shown, followed by "and 2 others".
    ''' </summary>
    Public NumOfShownScriptsShownOnMessage As Integer = 3


    ''' <summary>
    ''' Only users who pass either the Dealer or the Department check get past the first line; for
    ''' anyone else the form is neither filled nor shown. The grid is bound before its columns are
    ''' configured, because the columns come from the table's schema and must exist before they can
    ''' be hidden or styled. Calling this on an open form rebuilds the tree and resets the grid
    ''' without calling Show again.
    ''' </summary>
    Public Sub ShowForm()
        If Not CheckUserTypeValidity(UsersTypes_Enum.Dealer) And Not CheckUserTypeValidity(UsersTypes_Enum.Department) Then Exit Sub

        FillSymbolsTree()

        dgrdSelectedSymbol.DataSource = vSelectedSymbolTable
        dgrdSelectedSymbol.Columns("Privilege ID").IsVisible = False
        ' The checkbox column stays hidden until more than one tree node is checked, which is
        ' handled in TreeViewSymbols_NodeCheckedChanged.
        dgrdSelectedSymbol.Columns("✓").IsVisible = False
        dgrdSelectedSymbol.Columns("✓").Width = 35
        dgrdSelectedSymbol.Columns("Category").IsVisible = False
        dgrdSelectedSymbol.Columns("Property").ReadOnly = True
        dgrdSelectedSymbol.Columns("Property").HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        dgrdSelectedSymbol.Columns("Value").HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft

        MenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll

        ' Leaves the form in new-symbol state with empty values and no Tag. Add works at once,
        ' while Update and Delete ask for a selection unless tree nodes are checked.
        FillDefaultSelectedSymbol()

        If Not Me.Visible Then Me.Show(frmMDI)

    End Sub

    ''' <summary>
    ''' Loads one symbol into the grid as display strings. Booleans become ApproveString or
    ''' DeclineString, ids become names through lookup helpers, and days and times are formatted.
    ''' The table is cleared first because AddSelectedSymbolToDataTable skips ids already present;
    ''' without the Clear, the previous symbol's values would stay. GroupSelectedSymbols.Tag keeps
    ''' the currency id, which Delete, Update and Copy fall back on when no node is checked.
    ''' </summary>
    Public Sub FillSelectedSymbol(vSymbol As Currency)
        CurrentMode = CurrentMode_Enum.UpdateSymbol

        vSelectedSymbolTable.Clear()
        GroupSelectedSymbols.Text = "[" & vSymbol.CurrencyName & "]"
        GroupSelectedSymbols.Tag = vSymbol.CurrencyId

        MenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll


        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AmountUnit, "amountUnitId", GetAmountUnitName(vSymbol.AmountUnitId), Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AutoStopTrade, "autoStopTrade", IIf(vSymbol.AutoStopTrade = True, ApproveString, DeclineString), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AutoStopTradeAfter, "autoStopTradeSeconds", vSymbol.AutoStopTradeSeconds, Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CanBuy, "buyOnly", IIf(vSymbol.BuyOnly = True, ApproveString, DeclineString), Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CloseDay, "closeDay", mGeneral.GetDayString(vSymbol.CloseDay), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CloseTime, "closeTime", mGeneral.FormatSystemDateTime(vSymbol.CloseTime, DateTimeFormat_Enum.TimeOnly, Format_Enum.Same, False, False, True), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.Closed, "closed", IIf(vSymbol.Closed = True, ApproveString, DeclineString), Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ContractSize, "contractSize", vSymbol.ContractSize, Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ScriptFeederName, "currencyFeederName", vSymbol.CurrencyFeederName, Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ScriptName, "currencyName", vSymbol.CurrencyName, Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ScriptType, "currencyTypeId", GetCurrencyTypeString(vSymbol.CurrencyTypeId), Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeFrom1, "dailyCloseTimeFrom1", mGeneral.FormatSystemDateTime(vSymbol.dailyCloseTimeFrom1, DateTimeFormat_Enum.TimeOnly, Format_Enum.Same, False, False, True), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeTo1, "dailyCloseTimeTo1", mGeneral.FormatSystemDateTime(vSymbol.dailyCloseTimeTo1, DateTimeFormat_Enum.TimeOnly, Format_Enum.Same, False, False, True), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeFrom2, "dailyCloseTimeFrom2", mGeneral.FormatSystemDateTime(vSymbol.dailyCloseTimeFrom2, DateTimeFormat_Enum.TimeOnly, Format_Enum.Same, False, False, True), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeTo2, "dailyCloseTimeTo2", mGeneral.FormatSystemDateTime(vSymbol.dailyCloseTimeTo2, DateTimeFormat_Enum.TimeOnly, Format_Enum.Same, False, False, True), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeFrom3, "dailyCloseTimeFrom3", mGeneral.FormatSystemDateTime(vSymbol.dailyCloseTimeFrom3, DateTimeFormat_Enum.TimeOnly, Format_Enum.Same, False, False, True), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeTo3, "dailyCloseTimeTo3", mGeneral.FormatSystemDateTime(vSymbol.dailyCloseTimeTo3, DateTimeFormat_Enum.TimeOnly, Format_Enum.Same, False, False, True), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DecimalDigits, "decimalDigits", GetDecimalDegitString(vSymbol.DecimalDigits), Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.Description, "description", vSymbol.Description, Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DirectCalculation, "directCalculation", IIf(vSymbol.DirectCalculation = True, ApproveString, DeclineString), Property_Category_Enum.CalculationFormulaSpecs)
        ' A date equal to Date.MaxValue is shown as an empty cell, and BtnAdd_Click and
        ' BtnUpdate_Click turn an empty cell back into Date.MaxValue, so "no expiry" survives the
        ' round trip. Only the date part is compared, so any time on that last day also shows as
        ' empty.
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ExpiryDate, "expiryDate", IIf(vSymbol.ExpiryDate.Date = Date.MaxValue.Date, String.Empty, mGeneral.FormatSystemDateTime(vSymbol.ExpiryDate, DateTimeFormat_Enum.DateTime, Format_Enum.Same, False, False, False)), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.MoveIfClosed, "moveIfClosed", IIf(vSymbol.MoveIfClosed = True, ApproveString, DeclineString), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.OpenDay, "openDay", mGeneral.GetDayString(vSymbol.OpenDay), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.OpenTime, "openTime", mGeneral.FormatSystemDateTime(vSymbol.OpenTime, DateTimeFormat_Enum.TimeOnly, Format_Enum.Same, False, False, True), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.Parent, "parentId", mGeneral.GetCurrencyName(vSymbol.ParentId), Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.RefDirectCalculation, "refDirectCalculation", IIf(vSymbol.RefDirectCalculation = True, ApproveString, DeclineString), Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ReferenceScript, "referenceCurrencyId", mGeneral.GetCurrencyName(vSymbol.ReferenceCurrencyId), Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.RowColor, "rowColor", vSymbol.RowColor, Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CanSell, "sellOnly", IIf(vSymbol.SellOnly = True, ApproveString, DeclineString), Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.SpreadFromBid, "spreadFromBid", IIf(vSymbol.SpreadFromBid = True, ApproveString, DeclineString), Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.TickDigits, "tickDigits", vSymbol.TickDigits, Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.Used, "used", IIf(vSymbol.Used = True, ApproveString, DeclineString), Property_Category_Enum.GeneralInformation)

        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AutoCancelEntryOrders, "autoCancelEntryOrders", IIf(vSymbol.AutoCancelEntryOrders = True, ApproveString, DeclineString), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AutoCancelSltpOrders, "autoCancelSltpOrders", IIf(vSymbol.AutoCancelSltpOrders = True, ApproveString, DeclineString), Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CloseCancelAllOnExpiry, "closeCancelAllOnExpiry", IIf(vSymbol.CloseCancelAllOnExpiry = True, ApproveString, DeclineString), Property_Category_Enum.TimeConfiguration)

        ' For a group, every row except the name and the used flag is hidden, so only those two
        ' can be seen and edited. The rows are hidden, not removed, so GetValueByID in Update
        ' still reads their values. The next FillSelectedSymbol clears the table and creates fresh
        ' rows.
        If vSymbol.CurrencyTypeId = General.CurrencyType_Enum.Group Then
            Dim CurRow As Telerik.WinControls.UI.GridViewRowInfo
            For Each CurRow In dgrdSelectedSymbol.Rows
                If CurRow.Cells("Privilege ID").Value = "currencyName" Or CurRow.Cells("Privilege ID").Value = "used" Then
                    ' Keep visible
                Else
                    CurRow.IsVisible = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Inserts a property row only when no row with PropertyID exists yet. An existing row is left
    ''' untouched, value included, so a caller that wants new values must clear the table first or
    ''' use UpdateSelectedSymbolToDataTable. Rows.Find relies on the table's primary key, which all
    ''' these lookups treat as the "Privilege ID" column. New rows start unticked.
    ''' </summary>
    Public Sub AddSelectedSymbolToDataTable(PropertyeName As String, PropertyID As String, Value As String, Category As Property_Category_Enum)
        Dim row As System.Data.DataRow
        Dim Keys(0) As Object
        Keys(0) = PropertyID

        row = vSelectedSymbolTable.Rows.Find(Keys)

        If row Is Nothing Then
            row = vSelectedSymbolTable.NewRow()
            row("✓") = False
            row("Property") = PropertyeName
            row("Privilege ID") = PropertyID
            row("Value") = Value
            Select Case Category
                Case Property_Category_Enum.GeneralInformation : row("Category") = My.Resources.GeneralStrings.GeneralInformation
                Case Property_Category_Enum.TimeConfiguration : row("Category") = My.Resources.GeneralStrings.TimeConfiguration
                Case Property_Category_Enum.CalculationFormulaSpecs : row("Category") = My.Resources.GeneralStrings.CalculationFormulaSpecs
            End Select
            vSelectedSymbolTable.Rows.Add(row)
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of AddSelectedSymbolToDataTable. It rewrites the name, value and category of an
    ''' existing row and does nothing when PropertyID is absent, so it never adds rows. The row's
    ''' tick in the ✓ column is kept.
    ''' </summary>
    Public Sub UpdateSelectedSymbolToDataTable(PropertyeName As String, PropertyID As String, Value As String, Category As Property_Category_Enum)
        Dim row As System.Data.DataRow
        Dim Keys(0) As Object
        Keys(0) = PropertyID

        row = vSelectedSymbolTable.Rows.Find(Keys)

        If row IsNot Nothing Then
            row("Property") = PropertyeName
            row("Privilege ID") = PropertyID
            row("Value") = Value
            Select Case Category
                Case Property_Category_Enum.GeneralInformation : row("Category") = My.Resources.GeneralStrings.GeneralInformation
                Case Property_Category_Enum.TimeConfiguration : row("Category") = My.Resources.GeneralStrings.TimeConfiguration
                Case Property_Category_Enum.CalculationFormulaSpecs : row("Category") = My.Resources.GeneralStrings.CalculationFormulaSpecs
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the four action buttons together. Every request handler here calls it
    ''' with True after sending; this class never calls it with False itself.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnAdd.Enabled = Not Freeze
        btnUpdate.Enabled = Not Freeze
        btnDelete.Enabled = Not Freeze
        btnCopy.Enabled = Not Freeze
    End Sub

    ''' <summary>
    ''' Returns the cell text for PropID, or an empty string when the row is missing or its Value is
    ''' DBNull, so callers never get Nothing. A blank new-symbol grid, for example, gives "" for
    ''' every id.
    ''' </summary>
    Private Function GetValueByID(PropID As String) As String
        Dim CurrentValue As String = ""
        Dim row As System.Data.DataRow
        Dim Keys(0) As Object
        Keys(0) = PropID

        row = vSelectedSymbolTable.Rows.Find(Keys)

        If row IsNot Nothing AndAlso Not IsDBNull(row("Value")) Then
            CurrentValue = CType(row("Value"), String)
        End If

        Return CurrentValue
    End Function

    ''' <summary>
    ''' Reads a yes/no row as True only when the Value equals ApproveString exactly. DeclineString,
    ''' the empty cell from the defaults and a missing row all give False, so a new symbol whose
    ''' flags were never edited is created with every flag False.
    ''' </summary>
    Private Function GetBooleanPrivilegeValueByID(PropID As String) As Boolean
        Dim CurrentValue As Boolean = False
        Dim row As System.Data.DataRow
        Dim Keys(0) As Object
        Keys(0) = PropID

        row = vSelectedSymbolTable.Rows.Find(Keys)

        If row IsNot Nothing Then
            If row("Value") = ApproveString Then
                CurrentValue = True
            Else
                CurrentValue = False
            End If
        End If

        Return CurrentValue
    End Function

    ''' <summary>
    ''' Tells whether the row's ✓ cell is ticked; a missing row counts as unticked. BtnUpdate_Click
    ''' consults it only while the checkbox column is visible.
    ''' </summary>
    Private Function GetIfPropertyChecked(PropID As String) As Boolean
        Dim CurrentValue As Boolean = False
        Dim row As System.Data.DataRow
        Dim Keys(0) As Object
        Keys(0) = PropID

        row = vSelectedSymbolTable.Rows.Find(Keys)

        If row IsNot Nothing Then
            If row("✓") = True Then
                CurrentValue = True
            Else
                CurrentValue = False
            End If
        End If

        Return CurrentValue
    End Function

    ''' <summary>
    ''' Resets the grid to a blank template with one row per property, every value empty and no
    ''' currency id in Tag. The ids and categories match those in FillSelectedSymbol so both fills
    ''' yield the same rows. A new property must be added here, there, and in the Add and Update
    ''' handlers, or one of those paths will lack it.
    ''' </summary>
    Public Sub FillDefaultSelectedSymbol()
        CurrentMode = CurrentMode_Enum.NewSymbol

        vSelectedSymbolTable.Clear()
        GroupSelectedSymbols.Text = "[]"
        GroupSelectedSymbols.Tag = Nothing

        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AmountUnit, "amountUnitId", "", Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AutoStopTrade, "autoStopTrade", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AutoStopTradeAfter, "autoStopTradeSeconds", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CanBuy, "buyOnly", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CloseDay, "closeDay", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CloseTime, "closeTime", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.Closed, "closed", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ContractSize, "contractSize", "", Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ScriptFeederName, "currencyFeederName", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ScriptName, "currencyName", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ScriptType, "currencyTypeId", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeFrom1, "dailyCloseTimeFrom1", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeTo1, "dailyCloseTimeTo1", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeFrom2, "dailyCloseTimeFrom2", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeTo2, "dailyCloseTimeTo2", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeFrom3, "dailyCloseTimeFrom3", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DailyCloseTimeTo3, "dailyCloseTimeTo3", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DecimalDigits, "decimalDigits", "", Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.Description, "description", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.DirectCalculation, "directCalculation", "", Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ExpiryDate, "expiryDate", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.MoveIfClosed, "moveIfClosed", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.OpenDay, "openDay", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.OpenTime, "openTime", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.Parent, "parentId", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.RefDirectCalculation, "refDirectCalculation", "", Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.ReferenceScript, "referenceCurrencyId", "", Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.RowColor, "rowColor", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CanSell, "sellOnly", "", Property_Category_Enum.GeneralInformation)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.SpreadFromBid, "spreadFromBid", "", Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.TickDigits, "tickDigits", "", Property_Category_Enum.CalculationFormulaSpecs)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.Used, "used", "", Property_Category_Enum.GeneralInformation)

        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AutoCancelEntryOrders, "autoCancelEntryOrders", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.AutoCancelSltpOrders, "autoCancelSltpOrders", "", Property_Category_Enum.TimeConfiguration)
        AddSelectedSymbolToDataTable(My.Resources.GeneralStrings.CloseCancelAllOnExpiry, "closeCancelAllOnExpiry", "", Property_Category_Enum.TimeConfiguration)

    End Sub

    ''' <summary>
    ''' Hides the status note that SetNote shows for validation messages.
    ''' </summary>
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Collects the currency ids to delete: the checked tree nodes when any are checked, otherwise
    ''' the symbol loaded in the grid through its Tag. The root node is skipped, so checking only
    ''' the root leaves the list empty and shows the SelectCurrency note. Names for the confirmation
    ''' are gathered only for the first NumOfShownScriptsShownOnMessage ids; the rest are only
    ''' counted.
    ''' </summary>
    Private Sub BtnDelete_Click_1(sender As Object, e As System.EventArgs) Handles btnDelete.Click

        Dim DeleteCurrenciesModel As New DeleteCurrenciesModel
        DeleteCurrenciesModel.CurrencyId = New List(Of Long)
        Dim NodesNames As String = ""

        If TreeViewSymbols.CheckedNodes.Count = 0 Then
            If GroupSelectedSymbols.Tag Is Nothing Then
                SetNote(lblNote, My.Resources.GeneralStrings.SelectCurrency, False)
                Exit Sub
            Else
                DeleteCurrenciesModel.CurrencyId.Add(CLng(GroupSelectedSymbols.Tag))
                NodesNames = GroupSelectedSymbols.Text
            End If
        End If

        Dim CheckedNode As UI.RadTreeNode
        For Each CheckedNode In TreeViewSymbols.CheckedNodes
            If CheckedNode IsNot RootNode Then
                DeleteCurrenciesModel.CurrencyId.Add(CLng(CheckedNode.Name))
                ' Count already includes the id just added, so with a cap of 3 the fourth and
                ' later names are left out of NodesNames.
                If DeleteCurrenciesModel.CurrencyId.Count <= NumOfShownScriptsShownOnMessage Then
                    If NodesNames = "" Then
                        NodesNames = CheckedNode.Text
                    Else
                        NodesNames = NodesNames & "," & CheckedNode.Text
                    End If

                End If

            End If
        Next

        If DeleteCurrenciesModel.CurrencyId.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectCurrency, False)
            Exit Sub
        End If

        ' With five ids, the message lists three names and adds "and 2 others", since 5 - 3 = 2.
        ' With three or fewer ids the IIf adds an empty string.
        If Message(My.Resources.GeneralStrings.DoYouWantToDelete & " [" & NodesNames & "] " & IIf(DeleteCurrenciesModel.CurrencyId.Count > NumOfShownScriptsShownOnMessage, My.Resources.GeneralStrings._And & " " & DeleteCurrenciesModel.CurrencyId.Count - NumOfShownScriptsShownOnMessage & " " & My.Resources.GeneralStrings.Others & " ", "") & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.ScriptsManager, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' The request and the button freeze happen only on Yes; on No the form stays as it is.
            mServer.RequestDeleteCurrencies(DeleteCurrenciesModel, NodesNames, Me)
            FreezeUnFreezeControls(True)

        End If

        ' The model is disposed on both answers, after the request call has returned.
        DeleteCurrenciesModel.Dispose()
    End Sub

    ''' <summary>
    ''' Builds one UpdateCurrencyModel that applies to every selected id. The selection is found as
    ''' in BtnDelete_Click: checked nodes other than the root, or else the loaded symbol's Tag.
    ''' CheckedCurrenciesCounter counts those ids. It drives both the name cap in the message and
    ''' the rule that a name is sent only for a single currency.
    ''' </summary>
    Private Sub BtnUpdate_Click(sender As Object, e As System.EventArgs) Handles btnUpdate.Click

        Dim CurrencyIdList As New List(Of Long)
        Dim NodesNames As String = ""
        Dim CheckedCurrenciesCounter As Integer = 0

        If TreeViewSymbols.CheckedNodes.Count = 0 Then
            If GroupSelectedSymbols.Tag Is Nothing Then
                SetNote(lblNote, My.Resources.GeneralStrings.SelectCurrency, False)
                Exit Sub
            Else
                CurrencyIdList.Add(CLng(GroupSelectedSymbols.Tag))
                NodesNames = GroupSelectedSymbols.Text
                CheckedCurrenciesCounter = 1
            End If
        End If

        Dim CheckedNode As UI.RadTreeNode
        For Each CheckedNode In TreeViewSymbols.CheckedNodes
            If CheckedNode IsNot RootNode Then
                CheckedCurrenciesCounter = CheckedCurrenciesCounter + 1
                CurrencyIdList.Add(CLng(CheckedNode.Name))
                If CheckedCurrenciesCounter <= NumOfShownScriptsShownOnMessage Then
                    If NodesNames = "" Then
                        NodesNames = CheckedNode.Text
                    Else
                        NodesNames = NodesNames & "," & CheckedNode.Text
                    End If
                End If
            End If
        Next

        If CurrencyIdList.Count = 0 Then

            SetNote(lblNote, My.Resources.GeneralStrings.SelectCurrency, False)
            Exit Sub
        End If


        If Message(My.Resources.GeneralStrings.DoYouWantToUpdate & " [" & NodesNames & "]" & IIf(CheckedCurrenciesCounter > NumOfShownScriptsShownOnMessage, " " & My.Resources.GeneralStrings._And & " " & CheckedCurrenciesCounter - NumOfShownScriptsShownOnMessage & " " & My.Resources.GeneralStrings.Others, "") & " ?", My.Resources.GeneralStrings.ScriptsManager, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' The expiry text is read once, so the empty-to-MaxValue choice further down uses a
            ' single value.
            Dim ExpDate As String = GetValueByID("expiryDate")

            Dim UpdateCurrencyModel As New UpdateCurrencyModel
            With UpdateCurrencyModel
                ' Every field follows one rule. With the checkbox column hidden, the property is
                ' always sent from the grid; with it visible, only ticked properties are sent and
                ' unticked ones become Nothing. For example, with three symbols checked and only
                ' Closed ticked, all three get the grid's Closed value and every other field is
                ' Nothing. IIf evaluates all its arguments, so the lookups and conversions run
                ' even when Nothing is chosen.
                .AmountUnitsUnitId = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("amountUnitId") = True), GetAmountUnitID(GetValueByID("amountUnitId")), Nothing)
                .AutoStopTrade = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("autoStopTrade") = True), GetBooleanPrivilegeValueByID("autoStopTrade"), Nothing)
                .AutoStopTradeSeconds = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("autoStopTradeSeconds") = True), GetValueByID("autoStopTradeSeconds"), Nothing)
                .BuyOnly = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("buyOnly") = True), GetBooleanPrivilegeValueByID("buyOnly"), Nothing)

                .CloseDay = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("closeDay") = True), GetDayID(GetValueByID("closeDay")), Nothing)
                .CloseTime = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("closeTime") = True), GetValueByID("closeTime"), Nothing)
                .Closed = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("closed") = True), GetBooleanPrivilegeValueByID("closed"), Nothing)

                .ContractSize = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("contractSize") = True), GetValueByID("contractSize"), Nothing)

                .FeederName = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("currencyFeederName") = True), GetValueByID("currencyFeederName"), Nothing)
                ' A name is sent only when exactly one currency is selected, so a multi-symbol
                ' update cannot give several symbols the same name.
                .CurrencyName = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("currencyName") = True), IIf(CheckedCurrenciesCounter = 1, GetValueByID("currencyName"), Nothing), Nothing)

                .DailyCloseTimeFrom1 = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("dailyCloseTimeFrom1") = True), GetValueByID("dailyCloseTimeFrom1"), Nothing)
                .DailyCloseTimeFrom2 = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("dailyCloseTimeFrom2") = True), GetValueByID("dailyCloseTimeFrom2"), Nothing)
                .DailyCloseTimeFrom3 = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("dailyCloseTimeFrom3") = True), GetValueByID("dailyCloseTimeFrom3"), Nothing)
                .DailyCloseTimeTo1 = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("dailyCloseTimeTo1") = True), GetValueByID("dailyCloseTimeTo1"), Nothing)
                .DailyCloseTimeTo2 = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("dailyCloseTimeTo2") = True), GetValueByID("dailyCloseTimeTo2"), Nothing)
                .DailyCloseTimeTo3 = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("dailyCloseTimeTo3") = True), GetValueByID("dailyCloseTimeTo3"), Nothing)

                .DecimalDigits = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("decimalDigits") = True), GetDecimalDegitID(GetValueByID("decimalDigits")), Nothing)
                .Description = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("description") = True), GetValueByID("description"), Nothing)
                .DirectCalculation = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("directCalculation") = True), GetBooleanPrivilegeValueByID("directCalculation"), Nothing)
                ' An empty expiry cell means no expiry. It is sent as Date.MaxValue in the same
                ' format that FillSelectedSymbol reads back as an empty cell.
                .ExpiryDate = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("expiryDate") = True), IIf(ExpDate = String.Empty, FormatSystemDateTime(Date.MaxValue, DateTimeFormat_Enum.DateTime, Format_Enum.Same, False, False, False), ExpDate), Nothing)

                .MoveIfClosed = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("moveIfClosed") = True), GetBooleanPrivilegeValueByID("moveIfClosed"), Nothing)
                .OpenDay = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("openDay") = True), GetDayID(GetValueByID("openDay")), Nothing)
                .OpenTime = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("openTime") = True), GetValueByID("openTime"), Nothing)

                .RefDirectCalculation = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("refDirectCalculation") = True), GetBooleanPrivilegeValueByID("refDirectCalculation"), Nothing)
                .ReferenceCurrencyId = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("referenceCurrencyId") = True), GetCurrencyID(GetValueByID("referenceCurrencyId")), Nothing)
                ' Unlike the other fields, requotable is sent with the column hidden only when the
                ' table actually holds a requotable row; with the column visible, it depends on
                ' the tick. GetBooleanPrivilegeValueByID returns False when the row is absent.
                .Requotable = IIf((dgrdSelectedSymbol.Columns("✓").IsVisible = False AndAlso vSelectedSymbolTable.Rows.Find("requotable") IsNot Nothing) OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("requotable") = True), GetBooleanPrivilegeValueByID("requotable"), Nothing)
                .RowColor = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("rowColor") = True), GetValueByID("rowColor"), Nothing)
                .SellOnly = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("sellOnly") = True), GetBooleanPrivilegeValueByID("sellOnly"), Nothing)
                .SpreadFromBid = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("spreadFromBid") = True), GetBooleanPrivilegeValueByID("spreadFromBid"), Nothing)
                .TickDigits = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("tickDigits") = True), GetValueByID("tickDigits"), Nothing)
                .Used = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("used") = True), GetBooleanPrivilegeValueByID("used"), Nothing)


                .AutoCancelEntryOrders = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("autoCancelEntryOrders") = True), GetBooleanPrivilegeValueByID("autoCancelEntryOrders"), Nothing)
                .AutoCancelSltpOrders = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("autoCancelSltpOrders") = True), GetBooleanPrivilegeValueByID("autoCancelSltpOrders"), Nothing)
                .CloseCancelAllOnExpiry = IIf(dgrdSelectedSymbol.Columns("✓").IsVisible = False OrElse (dgrdSelectedSymbol.Columns("✓").IsVisible = True And GetIfPropertyChecked("closeCancelAllOnExpiry") = True), GetBooleanPrivilegeValueByID("closeCancelAllOnExpiry"), Nothing)

                ' This model carries neither parentId nor currencyTypeId; the parent is changed by
                ' drag-and-drop in TreeViewSymbols_DragEnding.
                .CurrencyId = CurrencyIdList
            End With

            ' The model is disposed right after the request call returns, and then the buttons are
            ' disabled.
            mServer.RequestUpdateCurrency(UpdateCurrencyModel, Me)
            UpdateCurrencyModel.Dispose()

            FreezeUnFreezeControls(True)

        End If

    End Sub

    ''' <summary>
    ''' Creates a currency from every grid row with no selection check or confirmation. If an
    ''' existing symbol is loaded, pressing Add submits its values, name included, as a new symbol.
    ''' Display names are turned back into ids by the Get...ID helpers, yes/no cells into booleans,
    ''' and an empty expiry into Date.MaxValue.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As Object, e As System.EventArgs) Handles btnAdd.Click

        Dim CreateCurrencyModel As New CreateCurrencyModel
        With CreateCurrencyModel
            .AmountUnitId = GetAmountUnitID(GetValueByID("amountUnitId"))
            .AutoStopTrade = GetBooleanPrivilegeValueByID("autoStopTrade")
            .AutoStopTradeSeconds = GetValueByID("autoStopTradeSeconds")
            .BuyOnly = GetBooleanPrivilegeValueByID("buyOnly")
            .CloseDay = GetDayID(GetValueByID("closeDay"))
            .CloseTime = GetValueByID("closeTime")
            .Closed = GetBooleanPrivilegeValueByID("closed")
            .ContractSize = GetValueByID("contractSize")
            .CurrencyFeederName = GetValueByID("currencyFeederName")
            .CurrencyName = GetValueByID("currencyName")
            .CurrencyType = GetCurrencyTypeID(GetValueByID("currencyTypeId"))
            .DailyCloseTimeFrom1 = GetValueByID("dailyCloseTimeFrom1")
            .DailyCloseTimeFrom2 = GetValueByID("dailyCloseTimeFrom2")
            .DailyCloseTimeFrom3 = GetValueByID("dailyCloseTimeFrom3")
            .DailyCloseTimeTo1 = GetValueByID("dailyCloseTimeTo1")
            .DailyCloseTimeTo2 = GetValueByID("dailyCloseTimeTo2")
            .DailyCloseTimeTo3 = GetValueByID("dailyCloseTimeTo3")
            .DecimalDigits = GetDecimalDegitID(GetValueByID("decimalDigits"))
            .Description = GetValueByID("description")
            .DirectCalculation = GetBooleanPrivilegeValueByID("directCalculation")
            .ExpiryDate = IIf(GetValueByID("expiryDate") = String.Empty, FormatSystemDateTime(Date.MaxValue, DateTimeFormat_Enum.DateTime, Format_Enum.Same, False, False, False), GetValueByID("expiryDate"))
            .MoveIfClosed = GetBooleanPrivilegeValueByID("moveIfClosed")
            .OpenDay = GetDayID(GetValueByID("openDay"))
            .OpenTime = GetValueByID("openTime")
            ' Unlike Update, Add sends the parent and the currency type, both chosen in the grid
            ' by name and converted back to ids here.
            .ParentCurrencyId = GetCurrencyID(GetValueByID("parentId"))

            .RefDirectCalculation = GetBooleanPrivilegeValueByID("refDirectCalculation")
            .ReferenceCurrencyId = GetCurrencyID(GetValueByID("referenceCurrencyId"))
            .Requotable = GetBooleanPrivilegeValueByID("requotable")
            .RowColor = GetValueByID("rowColor")
            .SellOnly = GetBooleanPrivilegeValueByID("sellOnly")
            .SpreadFromBid = GetBooleanPrivilegeValueByID("spreadFromBid")
            .TickDigits = GetValueByID("tickDigits")

            .AutoCancelEntryOrders = GetBooleanPrivilegeValueByID("autoCancelEntryOrders")
            .AutoCancelSltpOrders = GetBooleanPrivilegeValueByID("autoCancelSltpOrders")
            .CloseCancelAllOnExpiry = GetBooleanPrivilegeValueByID("closeCancelAllOnExpiry")

            .Used = GetBooleanPrivilegeValueByID("used")
        End With
        mServer.RequestCreateCurrency(CreateCurrencyModel, Me)
        CreateCurrencyModel.Dispose()
        FreezeUnFreezeControls(True)

    End Sub

    Private Sub BtnCancel_Click_1(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from symbolsDic between BeginUpdate and EndUpdate, so the control
    ''' redraws once. Root and super-root users see every symbol; others get only Currency-type
    ''' entries, re-keyed by CurrencyId. The filter text is cleared while nodes are built and
    ''' restored afterwards, which fires txtFilter_TextChanged and filters the new nodes.
    ''' </summary>
    Public Sub FillSymbolsTree()

        Dim CurFilter As String = txtFilter.Text
        txtFilter.Text = String.Empty

        TreeViewSymbols.BeginUpdate()

        InitializeNodes()
        ClearRootTreeNodes()

        Dim DictionaryValueCollection As Dictionary(Of Long, Currency)
        If IsSuperRootUser() Or IsRootUser() Then
            DictionaryValueCollection = symbolsDic
        Else
            ' This filter only chooses which symbols start the walk. FillSymbolIntoTree looks
            ' parents up in the full symbolsDic, so a group that is parent to a listed currency is
            ' still added.
            DictionaryValueCollection = symbolsDic.Values.Where(Function(Cur) Cur.CurrencyTypeId = General.CurrencyType_Enum.Currency).ToDictionary(Function(x) x.CurrencyId)
        End If

        For Each Cur As Currency In DictionaryValueCollection.Values
            FillSymbolIntoTree(Cur)
        Next

        TreeViewSymbols.EndUpdate()

        txtFilter.Text = CurFilter

    End Sub

    ''' <summary>
    ''' Places a symbol under its parent's node, adding missing ancestors first. A node already
    ''' present returns True at once, which also stops repeated work for a parent added during an
    ''' earlier child's walk. A self-parented symbol, or one whose parent is not in symbolsDic, goes
    ''' under RootNode. Example: child 7 has parent 3, and 3 is its own parent. Node 3 is missing,
    ''' so 3 is filled under the root, then the call for 7 runs again and finds node 3.
    ''' </summary>
    Private Function FillSymbolIntoTree(vSymbol As Currency) As Boolean
        Dim ReturnSymbolWasFilled As Boolean = False

        If TreeViewSymbols.GetNodeByName(vSymbol.CurrencyId) IsNot Nothing Then
            Return True
        End If

        Dim ParentNode As UI.RadTreeNode = TreeViewSymbols.GetNodeByName(vSymbol.ParentId)
        If ParentNode Is Nothing Then
            If vSymbol.ParentId = vSymbol.CurrencyId Then
                ReturnSymbolWasFilled = FillNode(RootNode, vSymbol, False)
            Else
                If symbolsDic.ContainsKey(vSymbol.ParentId) Then
                    ' The child is retried through this method rather than FillNode, so the parent
                    ' lookup runs again now that the parent node exists.
                    If FillSymbolIntoTree(symbolsDic(vSymbol.ParentId)) = True Then
                        ReturnSymbolWasFilled = FillSymbolIntoTree(vSymbol)
                    End If
                Else
                    ReturnSymbolWasFilled = FillNode(RootNode, vSymbol, False)
                End If
            End If
        Else
            ReturnSymbolWasFilled = FillNode(ParentNode, vSymbol, False)
        End If

        Return ReturnSymbolWasFilled
    End Function

    ''' <summary>
    ''' Adds one node named by the currency id, which is what makes later GetNodeByName and
    ''' CLng(node.Name) calls work. Its text is CurrencyNameWithId and its image depends on type and
    ''' Used: UsedSymbol or UnusedSymbol for currencies, UsedGroup or UnusedGroup for groups, and
    ''' none for other types. Every branch returns True. ShouldExpand opens the parent so a node
    ''' added at run time is visible, and a self-parented node is always expanded.
    ''' </summary>
    Public Function FillNode(ParentNode As UI.RadTreeNode, vSymbol As Currency, ShouldExpand As Boolean) As Boolean
        Dim node As UI.RadTreeNode
        Dim ReturnNodeFilled As Boolean
        If vSymbol.CurrencyTypeId = General.CurrencyType_Enum.Currency Then
            ' Image
            If vSymbol.Used = True Then
                node = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "UsedSymbol")
            Else
                node = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "UnusedSymbol")
            End If
            ReturnNodeFilled = True
        ElseIf vSymbol.CurrencyTypeId = General.CurrencyType_Enum.Group Then
            If vSymbol.Used = True Then
                node = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "UsedGroup")
            Else
                node = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "UnusedGroup")
            End If
            ReturnNodeFilled = True
        Else
            node = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "")
            ReturnNodeFilled = True
        End If

        If ShouldExpand Then
            ParentNode.Expand()
        End If
        If vSymbol.CurrencyId = vSymbol.ParentId Then
            node.Expand()
        End If
        Return ReturnNodeFilled
    End Function

    ''' <summary>
    ''' Finds the designer's "Root" node and labels it from the selected broker's CompanyName. The
    ''' filter text is emptied around the lookup so it runs on the unfiltered tree, and restoring it
    ''' reapplies the filter.
    ''' </summary>
    Private Sub InitializeNodes()
        Dim CurFilter As String = txtFilter.Text
        txtFilter.Text = String.Empty
        RootNode = TreeViewSymbols.GetNodeByName("Root")
        RootNode.Text = SelectedBroker.CompanyName & " Scripts"
        txtFilter.Text = CurFilter
    End Sub

    ''' <summary>
    ''' Removes every symbol node but keeps RootNode itself, so FillSymbolsTree can refill beneath
    ''' it.
    ''' </summary>
    Public Sub ClearRootTreeNodes()
        RootNode.Nodes.Clear()
    End Sub

    ''' <summary>
    ''' Switches the grid between single-edit and multi-edit as the number of checked nodes moves
    ''' past one. Entering multi-edit shows the column, resets the grid to the blank template and
    ''' clears every tick. This happens once, while the column is still hidden, so Update sends
    ''' every field as Nothing until the user ticks properties.
    ''' </summary>
    Private Sub TreeViewSymbols_NodeCheckedChanged(sender As Object, e As UI.TreeNodeCheckedEventArgs) Handles TreeViewSymbols.NodeCheckedChanged

        If e.Node Is Nothing Then Exit Sub

        If TreeViewSymbols.CheckedNodes.Count > 1 Then

            If dgrdSelectedSymbol.Columns("✓").IsVisible = False Then
                dgrdSelectedSymbol.Columns("✓").IsVisible = True
                FillDefaultSelectedSymbol()
                SelectUnSelectAllRows(False)
            End If

        Else
            ' Dropping back to one or no checked node hides the column. Update then returns to
            ' sending every property. When leaving multi-edit with one checked symbol, that
            ' symbol is loaded; otherwise the grid values are kept.
            If dgrdSelectedSymbol.Columns("✓").IsVisible = True AndAlso TreeViewSymbols.CheckedNodes.Count = 1 Then
                ' CheckedNodes holds exactly one entry here, so the loop simply takes it.
                Dim OnlyNode As UI.RadTreeNode = Nothing
                For Each CheckedNode As UI.RadTreeNode In TreeViewSymbols.CheckedNodes
                    OnlyNode = CheckedNode
                Next
                If OnlyNode IsNot Nothing AndAlso OnlyNode IsNot RootNode AndAlso symbolsDic.ContainsKey(CLng(OnlyNode.Name)) Then
                    FillSelectedSymbol(symbolsDic(CLng(OnlyNode.Name)))
                End If
            End If
            dgrdSelectedSymbol.Columns("✓").IsVisible = False
        End If

    End Sub

    ''' <summary>
    ''' Chooses the cell editor from the current row's property id: custom drop-downs for ids, days,
    ''' digits and yes/no flags, plus time, date and colour pickers. Ids not listed, such as
    ''' currencyName, description, currencyFeederName and autoStopTradeSeconds, keep the grid's
    ''' default editor.
    ''' </summary>
    Private Sub dgrdSelectedSymbol_EditorRequired(sender As Object, e As Telerik.WinControls.UI.EditorRequiredEventArgs) Handles dgrdSelectedSymbol.EditorRequired
        If dgrdSelectedSymbol.CurrentRow Is Nothing Then Exit Sub

        If dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "amountUnitId" Then
            e.EditorType = GetType(MyAmountUnitIdDropDown)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "autoStopTrade" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "autoCancelEntryOrders" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "autoCancelSltpOrders" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "closeCancelAllOnExpiry" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "buyOnly" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "closed" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "directCalculation" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "moveIfClosed" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "refDirectCalculation" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "requotable" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "sellOnly" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "spreadFromBid" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "used" Then
            e.EditorType = GetType(MyYesNoDropDown)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "openTime" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "closeTime" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "dailyCloseTimeFrom1" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "dailyCloseTimeFrom2" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "dailyCloseTimeFrom3" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "dailyCloseTimeTo1" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "dailyCloseTimeTo2" Or
            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "dailyCloseTimeTo3" Then
            e.EditorType = GetType(MyTimePicker)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "expiryDate" Then
            e.EditorType = GetType(MyDateTimePicker)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "closeDay" Or
                            dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "openDay" Then
            e.EditorType = GetType(MyDaysDropDown)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "decimalDigits" Then
            e.EditorType = GetType(MyDecimalDigitsDropDown)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "rowColor" Then
            e.EditorType = GetType(MyColorPicker)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "parentId" Then
            e.EditorType = GetType(MyParentsDropDown)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "currencyTypeId" Then
            e.EditorType = GetType(MyCurrencyTypeDropDown)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "referenceCurrencyId" Then
            e.EditorType = GetType(MyReferenceCurrencyDropDown)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "tickDigits" Then
            e.EditorType = GetType(MyIntegersZeroToHundredDropDown)
        ElseIf dgrdSelectedSymbol.CurrentRow.Cells("Privilege ID").Value = "contractSize" Then
            e.EditorType = GetType(MyDecimalsZeroToHundredDropDown)
        End If

    End Sub

    ''' <summary>
    ''' Discards the loaded symbol and returns to the blank new-symbol state, which also clears Tag,
    ''' so Copy then asks for a selection.
    ''' </summary>
    Private Sub LinkLabelClearValues_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelClearValues.LinkClicked
        FillDefaultSelectedSymbol()
    End Sub

    ''' <summary>
    ''' Removes a currency's node, together with the nodes beneath it. While the form is hidden the
    ''' tree is left alone, because ShowForm rebuilds it anyway. The filter text is cleared first so
    ''' the lookup works on the unfiltered tree.
    ''' </summary>
    Public Sub DeleteCurrencyNodeFromSymbolsTree(CurrencyID As String)

        If Not Me.Visible Then Exit Sub
        Dim CurFilter As String = txtFilter.Text
        txtFilter.Text = String.Empty

        Dim CurNode As UI.RadTreeNode = TreeViewSymbols.GetNodeByName(CurrencyID)
        If CurNode IsNot Nothing Then
            CurNode.Remove()
        End If

        txtFilter.Text = CurFilter
    End Sub

    ''' <summary>
    ''' Adds a node under its parent's node, or under RootNode when the parent is not in the tree,
    ''' and expands the parent so the node shows. Unlike FillSymbolIntoTree, it neither adds missing
    ''' ancestors nor checks for an existing node with the same id.
    ''' </summary>
    Public Sub AddCurrencyNodeToSymbolsTree(vSymbol As Currency)

        If Not Me.Visible Then Exit Sub

        Dim CurFilter As String = txtFilter.Text
        txtFilter.Text = String.Empty

        Dim ParentNode As UI.RadTreeNode = TreeViewSymbols.GetNodeByName(vSymbol.ParentId)

        If ParentNode IsNot Nothing Then
            FillNode(ParentNode, vSymbol, True)
        Else
            FillNode(RootNode, vSymbol, True)
        End If

        txtFilter.Text = CurFilter

    End Sub

    ''' <summary>
    ''' Refreshes the text and image of an existing node; a missing node is ignored. Here every
    ''' non-Currency type gets a group image, whereas FillNode gives other types none. The node is
    ''' not moved when ParentId has changed.
    ''' </summary>
    Public Sub UpdateCurrencyNodeInSymbolsTree(vSymbol As Currency)
        If Not Me.Visible Then Exit Sub

        Dim CurFilter As String = txtFilter.Text
        txtFilter.Text = String.Empty

        Dim CurNode As UI.RadTreeNode = TreeViewSymbols.GetNodeByName(vSymbol.CurrencyId)
        If CurNode IsNot Nothing Then
            CurNode.Text = vSymbol.CurrencyNameWithId
            If vSymbol.CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                ' Image
                If vSymbol.Used = True Then
                    CurNode.ImageKey = "UsedSymbol"
                Else
                    CurNode.ImageKey = "UnusedSymbol"
                End If
            Else
                If vSymbol.Used = True Then
                    CurNode.ImageKey = "UsedGroup"
                Else
                    CurNode.ImageKey = "UnusedGroup"
                End If
            End If
        End If
        txtFilter.Text = CurFilter
    End Sub

    ''' <summary>
    ''' Refuses a drop unless both nodes are real symbols in the RootNode tree and the drop is as a
    ''' child. Symbols therefore cannot be reordered as siblings, nor dropped onto or from the root.
    ''' </summary>
    Private Sub TreeViewSymbols_DragOverNode(sender As Object, e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewSymbols.DragOverNode
        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is RootNode OrElse e.TargetNode Is RootNode Then
            e.Cancel = True
            Exit Sub
        End If

        If Not (e.Node.RootNode Is RootNode And e.TargetNode.RootNode Is RootNode) Then
            e.Cancel = True
            Exit Sub
        End If

        If Not (e.DropPosition = UI.DropPosition.AsChildNode) Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Stops a drag that starts on the root or targets it.
    ''' </summary>
    Private Sub TreeViewSymbols_DragStarting(sender As Object, e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewSymbols.DragStarting
        If e.Node Is RootNode Or e.TargetNode Is RootNode Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Turns a drop into a transfer request. Every path sets e.Cancel, so the drag itself never
    ''' rearranges the tree. Dropping onto a currency transfers to that currency's parent, while
    ''' dropping onto a group transfers into the group. For example, dropping onto currency 12 whose
    ''' parent is 4 sends ToTarentCurrencyId 4. A drop that would leave the parent unchanged is
    ''' cancelled without asking.
    ''' </summary>
    Private Sub TreeViewSymbols_DragEnding(sender As Object, e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewSymbols.DragEnding
        Dim TargetSymbol As Currency = Nothing
        Dim targetSymbolName As String = ""
        Dim TargetNode As UI.RadTreeNode = Nothing

        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is RootNode OrElse e.TargetNode Is RootNode Then
            e.Cancel = True
            Exit Sub
        End If

        If symbolsDic.ContainsKey(CLng(e.TargetNode.Name)) Then
            TargetSymbol = symbolsDic(CLng(e.TargetNode.Name))
        End If

        If TargetSymbol IsNot Nothing Then
            If TargetSymbol.CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                targetSymbolName = TargetSymbol.ParentId
                TargetNode = TreeViewSymbols.GetNodeByName(targetSymbolName)
            Else
                targetSymbolName = TargetSymbol.CurrencyId
                TargetNode = TreeViewSymbols.GetNodeByName(targetSymbolName)
            End If
        Else
            e.Cancel = True
            SetNote(lblNote, My.Resources.GeneralStrings.ParentNotExist, False)
            Exit Sub
        End If

        Dim CurrencyToTransfer As Currency = Nothing
        If symbolsDic.ContainsKey(CLng(e.Node.Name)) Then
            CurrencyToTransfer = symbolsDic(CLng(e.Node.Name))
        End If

        If CurrencyToTransfer IsNot Nothing Then
            ' targetSymbolName holds the id as text, and CDbl converts it so it can be compared
            ' with the numeric ParentId.
            If CurrencyToTransfer.ParentId = CDbl(targetSymbolName) Then
                e.Cancel = True
                Exit Sub
            End If
        Else
            e.Cancel = True
            SetNote(lblNote, My.Resources.GeneralStrings.CurrencyNotAvailable, False)
            Exit Sub
        End If

        Dim NodeName As String
        ' TargetNode is Nothing when GetNodeByName finds no node for the target id; the message
        ' then shows the NoPrivNode text instead of a name.
        If TargetNode IsNot Nothing Then
            NodeName = TargetNode.Text
        Else
            NodeName = My.Resources.GeneralStrings.NoPrivNode
        End If

        If Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & e.Node.Text & "] " & My.Resources.GeneralStrings._To & " [" & NodeName & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.ScriptsManager, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            e.Cancel = True

            Dim TransferCurrencyModel As New TransferCurrencyModel
            TransferCurrencyModel.CurrencyId = CLng(e.Node.Name)
            TransferCurrencyModel.ToTarentCurrencyId = targetSymbolName
            mServer.RequestTransferCurrency(TransferCurrencyModel, Me)
            TransferCurrencyModel.Dispose()

        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Empties only the expiry cell and keeps the rest of the grid; Add and Update send the empty
    ''' value as Date.MaxValue.
    ''' </summary>
    Private Sub LinkLabelClearExpiryDates_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelClearExpiryDates.LinkClicked
        UpdateSelectedSymbolToDataTable(My.Resources.GeneralStrings.ExpiryDate, "expiryDate", String.Empty, Property_Category_Enum.TimeConfiguration)
    End Sub

    ''' <summary>
    ''' Empties only the row colour cell; Add and Update send that empty string as RowColor.
    ''' </summary>
    Private Sub LinkLabelClearRowColor_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelClearRowColor.LinkClicked
        UpdateSelectedSymbolToDataTable(My.Resources.GeneralStrings.RowColor, "rowColor", String.Empty, Property_Category_Enum.GeneralInformation)
    End Sub

    ''' <summary>
    ''' Sets every ✓ cell to the same value. It serves the select-all menu and clears the ticks on
    ''' entering multi-edit.
    ''' </summary>
    Private Sub SelectUnSelectAllRows(IsSelect As Boolean)
        For Each Row As DataRow In vSelectedSymbolTable.Rows
            Row("✓") = IsSelect
        Next
    End Sub

    ''' <summary>
    ''' The menu text holds the toggle state: SelectAll means the next click ticks everything.
    ''' ShowForm and FillSelectedSymbol reset it to SelectAll, but FillDefaultSelectedSymbol does
    ''' not.
    ''' </summary>
    Private Sub MenuItemSelectAll_Click(sender As Object, e As System.EventArgs) Handles MenuItemSelectAll.Click
        If MenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll Then
            MenuItemSelectAll.Text = My.Resources.GeneralStrings.UnselectAll
            SelectUnSelectAllRows(True)
        Else
            MenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll
            SelectUnSelectAllRows(False)
        End If
    End Sub

    ''' <summary>
    ''' The tick menu appears only in multi-edit, while the checkbox column is visible; otherwise no
    ''' context menu opens.
    ''' </summary>
    Private Sub dgrdSelectedSymbol_ContextMenuOpening(sender As Object, e As UI.ContextMenuOpeningEventArgs) Handles dgrdSelectedSymbol.ContextMenuOpening

        If dgrdSelectedSymbol.Columns("✓").IsVisible = False Then
            e.Cancel = True
            Exit Sub
        Else
            e.ContextMenu = RadContextMenuCurrencies.DropDown
        End If

    End Sub

    ''' <summary>
    ''' A double-click loads the symbol into the grid for editing. The root and ids missing from
    ''' symbolsDic are ignored.
    ''' </summary>
    Private Sub TreeViewSymbols_NodeMouseDoubleClick(sender As Object, e As UI.RadTreeViewEventArgs) Handles TreeViewSymbols.NodeMouseDoubleClick
        If e.Node IsNot Nothing Then
            If e.Node IsNot RootNode Then
                Dim CurSymbol As Currency = Nothing
                If symbolsDic.ContainsKey(CLng(e.Node.Name)) Then
                    CurSymbol = symbolsDic(CLng(e.Node.Name))
                End If
                If CurSymbol IsNot Nothing Then
                    FillSelectedSymbol(CurSymbol)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies only the symbol loaded in the grid, by its Tag id; checked tree nodes play no part
    ''' here.
    ''' </summary>
    Private Sub BtnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click

        If GroupSelectedSymbols.Tag Is Nothing Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectCurrency, False)
            Exit Sub
        End If

        If Message(My.Resources.GeneralStrings.DoYouWantToCopy & " " & GroupSelectedSymbols.Text & " ?", My.Resources.GeneralStrings.ScriptsManager, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            mServer.RequestCopyCurrency(CLng(GroupSelectedSymbols.Tag), Me)
            FreezeUnFreezeControls(True)
        End If

    End Sub

    ''' <summary>
    ''' Keeps the checkbox column in step with the checked count after a node disappears, for
    ''' instance through DeleteCurrencyNodeFromSymbolsTree. Unlike NodeCheckedChanged, it neither
    ''' resets nor reloads the grid.
    ''' </summary>
    Private Sub TreeViewSymbols_NodeRemoved(sender As Object, e As UI.RadTreeViewEventArgs) Handles TreeViewSymbols.NodeRemoved

        If TreeViewSymbols.CheckedNodes.Count > 1 Then

            If dgrdSelectedSymbol.Columns("✓").IsVisible = False Then
                dgrdSelectedSymbol.Columns("✓").IsVisible = True
            End If

        Else
            dgrdSelectedSymbol.Columns("✓").IsVisible = False
        End If


    End Sub

    ''' <summary>
    ''' Every text change filters the tree again, including the restores done by the tree-editing
    ''' methods after they clear the box.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        TreeViewSymbols.Filter = txtFilter.Text
    End Sub

    ''' <summary>
    ''' Escape empties the box, and through TextChanged that removes the tree filter.
    ''' </summary>
    Private Sub txtFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilter.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            txtFilter.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The Down arrow moves focus into the tree, and TreeViewSymbols_PreviewKeyDown provides the
    ''' way back.
    ''' </summary>
    Private Sub txtFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewSymbols.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Up arrow on the first top-level node returns focus to the filter box, mirroring the Down
    ''' arrow in txtFilter_KeyUp.
    ''' </summary>
    Private Sub TreeViewSymbols_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewSymbols.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            If Not TreeViewSymbols.SelectedNode Is Nothing Then
                If TreeViewSymbols.SelectedNode.Parent Is Nothing Then
                    If TreeViewSymbols.SelectedNode.Index = 0 Then
                        txtFilter.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blocks expanding or collapsing nodes while a drag is in progress, so the tree layout stays
    ''' fixed until the drop ends.
    ''' </summary>
    Private Sub TreeViewSymbols_NodeExpandedChanging(sender As Object, e As UI.RadTreeViewCancelEventArgs) Handles TreeViewSymbols.NodeExpandedChanging
        e.Cancel = TreeViewSymbols.TreeViewElement.DragDropService.State = RadServiceState.Working
    End Sub

End Class
