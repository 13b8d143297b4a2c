' Shows a selected user's transaction history in a Telerik grid and drives all actions on it from
' a context menu. Period items request history for the selected user and mark one period as
' checked, while mode and type-filter items rebind the grid through BindHistoryGridView. The grid
' layout is saved and loaded per history mode, chosen by systemSettings.SelectedHistoryMode. Rows
' are marked through the IsSelected checkbox column, and the select menu items use their own Text
' as on/off state. DeleteChecked sorts the marked rows by type on a background thread and sends a
' single delete request, while keyboard search shares the typedChars buffer with searchTimer,
' which clears it.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Export
Imports System.Drawing
Imports CyteTro.My.Resources

Public Class FrmHistory
    ''' <summary>
    ''' Characters typed so far for the incremental search in dgrdHistory_KeyDown; searchTimer_Tick
    ''' empties it so that a pause starts a new search.
    ''' </summary>
    Private typedChars As String = ""
    ''' <summary>
    ''' Declared WithEvents so that searchTimer_Tick is wired to it; it is handed to the search
    ''' helper together with typedChars.
    ''' </summary>
    Private WithEvents searchTimer As New Timer
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it needs the designer-created grid; LoadLayout
        ' skips a missing layout file and ignores any load error.
        LoadLayout()

        ' Add any initialization after the InitializeComponent() call.
        DisableSelectLastAddedRow(dgrdHistory)

        'Change Position of SummaryRow
        dgrdHistory.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
        ' SummaryRows(0) assumes the designer defined at least one summary row; Fixed keeps the
        ' pinned bottom summary row in place while the data rows scroll.
        dgrdHistory.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed

        'Select
        RadMenuItemSelectAll.Text = GeneralStrings.SelectAll
        ' These texts also serve as toggle state, because each Select*_Click handler compares its
        ' item's Text with these strings; setting them here puts every select item in its "select"
        ' state.
        RadMenuItemSelectOpen.Text = GeneralStrings.SelectOpenTransactions
        RadMenuItemSelectClose.Text = GeneralStrings.SelectCloseTransactions
        RadMenuItemSelectMoney.Text = GeneralStrings.SelectMoneyTransactions
    End Sub
    ''' <summary>
    ''' Picks which context-menu items to show from three inputs: the current row's history type,
    ''' the logged user's type, and the dealer policy.
    ''' </summary>
    Private Sub dgrdHistory_ContextMenuOpening(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdHistory.ContextMenuOpening
        e.ContextMenu = RadContextMenuHistory.DropDown

        ' Update, Select and Delete are offered only when a row is focused, its HistoryType is
        ' numeric, and the user is a Dealer or Department user; AndAlso stops the cell from being
        ' read when CurrentRow is Nothing.
        If (dgrdHistory.CurrentRow IsNot Nothing AndAlso IsNumeric(dgrdHistory.CurrentRow.Cells(frmHistoryColumns.HistoryType).Value)) And (mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or loggedUserTypeID = General.UsersTypes_Enum.Department) Then
            RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Visible
            RadMenuItemSelect.Visibility = ElementVisibility.Visible
            ' Delete is shown if the policy allows either kind of deletion; when the policy is
            ' Nothing, Delete stays collapsed.
            If loggedDealerGenericPolicy IsNot Nothing AndAlso (loggedDealerGenericPolicy.CanUpdateDeletePosition Or loggedDealerGenericPolicy.CanUpdateDeleteMoneyTransaction) Then
                RadMenuItemDeleteChecked.Visibility = ElementVisibility.Visible
            Else
                RadMenuItemDeleteChecked.Visibility = ElementVisibility.Collapsed
            End If

            Dim selectedType = CType(dgrdHistory.CurrentRow.Cells(frmHistoryColumns.HistoryType).Value, General.History_Enum)
            ' With no policy, Update keeps the Visible state set above. With a policy, a Money row
            ' with CanUpdateDeleteMoneyTransaction False but CanUpdateDeletePosition True shows
            ' Delete and hides Update.
            If loggedDealerGenericPolicy IsNot Nothing Then

                ' SLTP and Entry rows are never editable, and a type matched by none of these
                ' branches keeps Update visible.
                If selectedType = General.History_Enum.SLTP Then
                    RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Collapsed
                ElseIf selectedType = General.History_Enum.Open Then
                    If loggedDealerGenericPolicy.CanUpdateDeletePosition Then
                        RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Visible
                    Else
                        RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Collapsed
                    End If
                ElseIf selectedType = General.History_Enum.Money Then
                    If loggedDealerGenericPolicy.CanUpdateDeleteMoneyTransaction Then
                        RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Visible
                    Else
                        RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Collapsed
                    End If
                ElseIf selectedType = General.History_Enum.Entry Then
                    RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Collapsed
                ElseIf selectedType = General.History_Enum.Close Then
                    If loggedDealerGenericPolicy.CanUpdateDeletePosition Then
                        RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Visible
                    Else
                        RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Collapsed
                    End If
                End If
            End If

        Else
            ' Reached when no row is focused, when the type is not numeric, or when the user is
            ' neither Dealer nor Department.
            RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Collapsed
            RadMenuItemDeleteChecked.Visibility = ElementVisibility.Collapsed
            RadMenuItemSelect.Visibility = ElementVisibility.Collapsed
        End If
    End Sub
    Private Sub RadMenuItemColumnChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemColumnChooser.Click

        ShowColumnChooser()

    End Sub
    ''' <summary>
    ''' Title and start position are reset on every call; Show runs only while the chooser is
    ''' hidden, so a repeated click leaves an open chooser as it is.
    ''' </summary>
    Private Sub ShowColumnChooser()
        dgrdHistory.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
        dgrdHistory.ColumnChooser.Text = GeneralStrings.ColumnChooser & " - " & GeneralStrings.History
        If dgrdHistory.ColumnChooser.Visible = False Then
            dgrdHistory.ColumnChooser.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Opens the edit form that matches the focused row's type, always in _Update mode and with the
    ''' row's id cell.
    ''' </summary>
    Private Sub RadMenuItemUpdateTransaction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemUpdateTransaction.Click
        If dgrdHistory.CurrentRow Is Nothing OrElse IsNumeric(dgrdHistory.CurrentRow.Cells(frmHistoryColumns.HistoryType).Value) = False Then
            Exit Sub
        End If

        Dim selectedType = CType(dgrdHistory.CurrentRow.Cells(frmHistoryColumns.HistoryType).Value, General.History_Enum)

        Select Case selectedType
            Case General.History_Enum.Open
                ' Open rows are edited against the selected user and take the currency straight
                ' from the CurrencyId cell.
                frmManualNewPosition.ShowForm(vSelectedUser.UserId, dgrdHistory.CurrentRow.Cells(frmHistoryColumns.CurrencyId).Value, lastSelectedUserName, General.New_Update_Enum._Update, dgrdHistory.CurrentRow.Cells(frmHistoryColumns.id).Value)

            Case General.History_Enum.Close
                ' Close rows pass the linked OpenPositionId, and the currency id is looked up from
                ' the CurrencyName cell text.
                frmManualClosePosition.ShowForm(dgrdHistory.CurrentRow.Cells(frmHistoryColumns.OpenPositionId).Value, lastSelectedUserName, General.New_Update_Enum._Update, mGeneral.GetCurrencyID(dgrdHistory.CurrentRow.Cells(frmHistoryColumns.CurrencyName).Value), dgrdHistory.CurrentRow.Cells(frmHistoryColumns.id).Value)
            Case General.History_Enum.Money
                ' Type stays 0 when the Type cell's description does not map to a
                ' MoneyTransaction_Enum value, because the exception is swallowed, so the money
                ' form still opens.
                Dim Type As General.MoneyTransaction_Enum = 0
                Try
                    Type = GetEnumValueFromDescription(Of General.MoneyTransaction_Enum)(dgrdHistory.CurrentRow.Cells(frmHistoryColumns.Type).Value)
                Catch ex As Exception

                End Try
                frmMoneyTransactions.ShowForm(Type, General.New_Update_Enum._Update, vSelectedUser.UserId, lastSelectedUserName, dgrdHistory.CurrentRow.Cells(frmHistoryColumns.id).Value)

            ' Entry, SLTP and any other type open nothing.
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' The same pattern runs in every period item: the UserId in the If is converted to Boolean, so
    ''' any nonzero id passes and 0 means no user is chosen. The range runs from the period start to
    ''' Date.MaxValue, so it has no upper bound. UncheckAllItems followed by checking this item
    ''' leaves exactly one period item checked.
    ''' </summary>
    Private Sub RadMenuItemLastDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemLastDay.Click
        If vSelectedUser.UserId Then
            RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.LastDay), Date.MaxValue, Me)
            UncheckAllItems()
            RadMenuItemLastDay.IsChecked = True
        Else
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        End If
    End Sub
    Private Sub RadMenuItemLast2Days_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemLast2Days.Click
        If vSelectedUser.UserId Then
            RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.Last2Days), Date.MaxValue, Me)
            UncheckAllItems()
            RadMenuItemLast2Days.IsChecked = True
        Else
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        End If
    End Sub

    Private Sub RadMenuItemLast4Days_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemLast4Days.Click
        If vSelectedUser.UserId Then
            RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.Last4Days), Date.MaxValue, Me)
            UncheckAllItems()
            RadMenuItemLast4Days.IsChecked = True
        Else
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        End If
    End Sub

    Private Sub RadMenuItemLastWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemLastWeek.Click
        If vSelectedUser.UserId Then
            RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.LastWeek), Date.MaxValue, Me)
            UncheckAllItems()
            RadMenuItemLastWeek.IsChecked = True
        Else
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        End If
    End Sub

    Private Sub RadMenuItemLast2Weeks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemLast2Weeks.Click
        If vSelectedUser.UserId Then
            RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.Last2Weeks), Date.MaxValue, Me)
            UncheckAllItems()
            RadMenuItemLast2Weeks.IsChecked = True
        Else
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        End If
    End Sub

    Private Sub RadMenuItemLastMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemLastMonth.Click
        If vSelectedUser.UserId Then
            RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.LastMonth), Date.MaxValue, Me)
            UncheckAllItems()
            RadMenuItemLastMonth.IsChecked = True
        Else
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        End If
    End Sub

    Private Sub RadMenuItemLast2Months_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemLast2Months.Click
        If vSelectedUser.UserId Then
            RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.Last2Months), Date.MaxValue, Me)
            UncheckAllItems()
            RadMenuItemLast2Months.IsChecked = True
        Else
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        End If
    End Sub

    ''' <summary>
    ''' All history still goes through SpecificPeriodInLocalTime for its start date; only the period
    ''' value differs from the other items.
    ''' </summary>
    Private Sub RadMenuItemAllHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemAllHistory.Click
        If vSelectedUser.UserId Then
            RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.AllHistory), Date.MaxValue, Me)
            UncheckAllItems()
            RadMenuItemAllHistory.IsChecked = True
        Else
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        End If
    End Sub

    ''' <summary>
    ''' Tests for 0 explicitly and opens the specific-period dialog instead of sending a request.
    ''' Nothing is checked here, so the period items keep their current checks until something else
    ''' updates them.
    ''' </summary>
    Private Sub RadMenuItemSpecificPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemSpecificPeriod.Click
        If vSelectedUser.UserId = 0 Then
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        Else
            frmSpecificPeriod.ShowForm(frmMDI, vSelectedUser.UserId, General.SpecificPeriodType_Enum.History)
        End If
    End Sub
    ''' <summary>
    ''' Public, so it can be called from outside the form. It also resets the four select items to
    ''' their "select" text, so the toggle state starts over along with the period choice.
    ''' </summary>
    Public Sub UncheckAllItems()
        RadMenuItemLastDay.IsChecked = False
        RadMenuItemLast2Days.IsChecked = False
        RadMenuItemLast4Days.IsChecked = False
        RadMenuItemLastWeek.IsChecked = False
        RadMenuItemLast2Weeks.IsChecked = False
        RadMenuItemLastMonth.IsChecked = False
        RadMenuItemLast2Months.IsChecked = False
        RadMenuItemAllHistory.IsChecked = False
        RadMenuItemSpecificPeriod.IsChecked = False

        'Select
        RadMenuItemSelectAll.Text = GeneralStrings.SelectAll
        RadMenuItemSelectOpen.Text = GeneralStrings.SelectOpenTransactions
        RadMenuItemSelectClose.Text = GeneralStrings.SelectCloseTransactions
        RadMenuItemSelectMoney.Text = GeneralStrings.SelectMoneyTransactions
    End Sub
    ''' <summary>
    ''' The mode-to-path mapping must stay identical to the one in LoadLayout, so that a layout
    ''' saved for a mode is the one read back for it. An unknown mode saves nothing, and any save
    ''' error is swallowed.
    ''' </summary>
    Public Sub SaveLayout()
        Try


            Dim LayoutURL As String = ""

            Select Case systemSettings.SelectedHistoryMode
                Case General.HistoryMode_Enum.Classic
                    LayoutURL = cLayoutsURLS.HistoryLayout
                Case General.HistoryMode_Enum.Positions
                    LayoutURL = cLayoutsURLS.PositionsHistoryLayout
                Case General.HistoryMode_Enum.Deals
                    LayoutURL = cLayoutsURLS.DealsHistoryLayout
                Case General.HistoryMode_Enum.Orders
                    LayoutURL = cLayoutsURLS.OrdersHistoryLayout
                Case General.HistoryMode_Enum.OrdersAndDeals
                    LayoutURL = cLayoutsURLS.OrdersAndDealsHistoryLayout
                Case General.HistoryMode_Enum.Simple
                    LayoutURL = cLayoutsURLS.SimpleHistoryLayout
                Case Else
                    Exit Sub
            End Select

            dgrdHistory.SaveLayout(LayoutURL)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Loads only when the file for the current mode exists, so the designer layout stays in place
    ''' on first run; errors are swallowed, so a bad file leaves the grid as designed.
    ''' </summary>
    Public Sub LoadLayout()
        Try


            Dim LayoutURL As String = ""
            Select Case systemSettings.SelectedHistoryMode
                Case General.HistoryMode_Enum.Classic
                    LayoutURL = cLayoutsURLS.HistoryLayout
                Case General.HistoryMode_Enum.Positions
                    LayoutURL = cLayoutsURLS.PositionsHistoryLayout
                Case General.HistoryMode_Enum.Deals
                    LayoutURL = cLayoutsURLS.DealsHistoryLayout
                Case General.HistoryMode_Enum.Orders
                    LayoutURL = cLayoutsURLS.OrdersHistoryLayout
                Case General.HistoryMode_Enum.OrdersAndDeals
                    LayoutURL = cLayoutsURLS.OrdersAndDealsHistoryLayout
                Case General.HistoryMode_Enum.Simple
                    LayoutURL = cLayoutsURLS.SimpleHistoryLayout
                Case Else
                    Exit Sub
            End Select
            If System.IO.File.Exists(LayoutURL) Then dgrdHistory.LoadLayout(LayoutURL)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Sets the checkbox of every row in dgrdHistory.Rows to the same value.
    ''' </summary>
    Private Sub SelectUnSelectAllRows(IsSelect As Boolean)
        For Each _row In dgrdHistory.Rows
            _row.Cells(frmHistoryColumns.IsSelected).Value = IsSelect
        Next
    End Sub
    ''' <summary>
    ''' Selecting replaces the whole selection instead of adding to it: for rows Open, Close and
    ''' Money the checkboxes become True, False, False. Unselecting clears every row, whatever its
    ''' type.
    ''' </summary>
    Private Sub SelectUnSelectOpenRows(IsSelect As Boolean)
        For Each _row In dgrdHistory.Rows
            If IsSelect Then
                ' The cell's Object value is compared with the enum through late binding, so a row
                ' with a non-numeric type gets False here.
                _row.Cells(frmHistoryColumns.IsSelected).Value = (_row.Cells(frmHistoryColumns.HistoryType).Value = General.History_Enum.Open)
            Else
                _row.Cells(frmHistoryColumns.IsSelected).Value = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works like the open-row version, but matches Close rows.
    ''' </summary>
    Private Sub SelectUnSelectCloseRows(IsSelect As Boolean)
        For Each _row In dgrdHistory.Rows
            If IsSelect Then
                _row.Cells(frmHistoryColumns.IsSelected).Value = (_row.Cells(frmHistoryColumns.HistoryType).Value = General.History_Enum.Close)
            Else
                _row.Cells(frmHistoryColumns.IsSelected).Value = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works like the open-row version, but matches Money rows.
    ''' </summary>
    Private Sub SelectUnSelectMoneyRows(IsSelect As Boolean)
        For Each _row In dgrdHistory.Rows
            If IsSelect Then
                _row.Cells(frmHistoryColumns.IsSelected).Value = (_row.Cells(frmHistoryColumns.HistoryType).Value = General.History_Enum.Money)
            Else
                _row.Cells(frmHistoryColumns.IsSelected).Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The item's Text is its state. Selecting all resets the three per-type items to "select",
    ''' because their partial selections have just been replaced.
    ''' </summary>
    Private Sub RadMenuItemSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemSelectAll.Click
        If RadMenuItemSelectAll.Text = GeneralStrings.SelectAll Then
            RadMenuItemSelectAll.Text = GeneralStrings.UnselectAll
            RadMenuItemSelectOpen.Text = GeneralStrings.SelectOpenTransactions
            RadMenuItemSelectClose.Text = GeneralStrings.SelectCloseTransactions
            RadMenuItemSelectMoney.Text = GeneralStrings.SelectMoneyTransactions
            SelectUnSelectAllRows(True)
        Else
            RadMenuItemSelectAll.Text = GeneralStrings.SelectAll
            SelectUnSelectAllRows(False)
        End If

    End Sub
    ''' <summary>
    ''' Checking open rows unchecks every other row, so the other three items go back to their
    ''' "select" text.
    ''' </summary>
    Private Sub RadMenuItemSelectOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemSelectOpen.Click
        If RadMenuItemSelectOpen.Text = GeneralStrings.SelectOpenTransactions Then
            RadMenuItemSelectOpen.Text = GeneralStrings.UnselectOpenTransactions
            RadMenuItemSelectAll.Text = GeneralStrings.SelectAll
            RadMenuItemSelectClose.Text = GeneralStrings.SelectCloseTransactions
            RadMenuItemSelectMoney.Text = GeneralStrings.SelectMoneyTransactions
            SelectUnSelectOpenRows(True)
        Else
            RadMenuItemSelectOpen.Text = GeneralStrings.SelectOpenTransactions
            SelectUnSelectOpenRows(False)
        End If
    End Sub
    ''' <summary>
    ''' Needs both a current row and a current column. Checked rows are gathered on the UI thread
    ''' and sorted by type on a worker thread; with nothing checked, only the focused row is used.
    ''' </summary>
    Private Sub DeleteChecked()
        If Not (dgrdHistory.CurrentRow Is Nothing Or dgrdHistory.CurrentColumn Is Nothing) Then

            Dim SelectedRows As New List(Of GridViewRowInfo)
            Dim SelectedOpenHistory As New List(Of Long)
            Dim SelectedCloseHistory As New List(Of Long)
            Dim SelectedMoneyHistory As New List(Of Long)
            ' Compares each checkbox value with True through late binding; rows whose cell is not
            ' True are left out.
            SelectedRows = dgrdHistory.Rows.Where(Function(T) T.Cells(frmHistoryColumns.IsSelected).Value = True).ToList()
            ' The focused row's type and id are read here on the UI thread, before the worker starts.
            Dim FocusedType As Object = dgrdHistory.CurrentRow.Cells(frmHistoryColumns.HistoryType).Value
            Dim FocusedId As Object = dgrdHistory.CurrentRow.Cells(frmHistoryColumns.id).Value
            Dim deleteThread As New Threading.Thread(
                Sub()
                    If SelectedRows.Count > 0 Then
                        For Each Row As GridViewRowInfo In SelectedRows
                            If Row IsNot Nothing AndAlso IsNumeric(Row.Cells(frmHistoryColumns.HistoryType).Value) Then
                                Dim selectedType = CType(Row.Cells(frmHistoryColumns.HistoryType).Value, General.History_Enum)

                                Select Case selectedType
                                    Case General.History_Enum.Open
                                        ' Unlike the context menu, a Nothing policy allows every
                                        ' deletion here; each id is read from the row's id cell.
                                        If loggedDealerGenericPolicy Is Nothing OrElse loggedDealerGenericPolicy.CanUpdateDeletePosition Then SelectedOpenHistory.Add(Row.Cells(frmHistoryColumns.id).Value)
                                    Case General.History_Enum.Close
                                        If loggedDealerGenericPolicy Is Nothing OrElse loggedDealerGenericPolicy.CanUpdateDeletePosition Then SelectedCloseHistory.Add(Row.Cells(frmHistoryColumns.id).Value)
                                    Case General.History_Enum.Money
                                        If loggedDealerGenericPolicy Is Nothing OrElse loggedDealerGenericPolicy.CanUpdateDeleteMoneyTransaction Then SelectedMoneyHistory.Add(Row.Cells(frmHistoryColumns.id).Value)
                                    Case Else
                                        ' Entry, SLTP and non-listed types are skipped, along with
                                        ' rows whose type is not numeric.
                                        Continue For
                                End Select
                            End If
                        Next
                    Else
                        ' The focused row is used only when no checkbox is set, and its values
                        ' come from the copies taken before the thread started.
                        If IsNumeric(FocusedType) Then

                            Dim selectedType = CType(FocusedType, General.History_Enum)

                            Select Case selectedType
                                Case General.History_Enum.Open
                                    If loggedDealerGenericPolicy Is Nothing OrElse loggedDealerGenericPolicy.CanUpdateDeletePosition Then SelectedOpenHistory.Add(FocusedId)

                                Case General.History_Enum.Close
                                    If loggedDealerGenericPolicy Is Nothing OrElse loggedDealerGenericPolicy.CanUpdateDeletePosition Then SelectedCloseHistory.Add(FocusedId)
                                Case General.History_Enum.Money
                                    If loggedDealerGenericPolicy Is Nothing OrElse loggedDealerGenericPolicy.CanUpdateDeleteMoneyTransaction Then SelectedMoneyHistory.Add(FocusedId)
                                Case Else

                            End Select
                        End If
                    End If

                    ' Only one request is sent, and open ids win over close ids. With 2 Open, 1
                    ' Close and 1 Money row checked, the 2 open ids and the 1 money id go out and
                    ' the close id is not sent. Money ids go alone only when no position ids were
                    ' collected.
                    If SelectedOpenHistory.Count > 0 Then
                        RequestDeleteOpenPositions(SelectedOpenHistory, SelectedMoneyHistory, Me)
                    ElseIf SelectedCloseHistory.Count > 0 Then
                        RequestDeleteClosePositions(SelectedCloseHistory, SelectedMoneyHistory, Me)
                    ElseIf SelectedMoneyHistory.Count > 0 Then
                        RequestDeleteMoneyTransactions(SelectedMoneyHistory,
                                                       Me)
                    End If
                    ' Drops the lists once the request call returns; the closure keeps no further
                    ' use of them.
                    SelectedOpenHistory = Nothing
                    SelectedCloseHistory = Nothing
                    SelectedMoneyHistory = Nothing
                End Sub)
            ' A background thread does not keep the process alive if the application exits while
            ' the request is pending.
            deleteThread.IsBackground = True
            deleteThread.Start()
            ' Runs right after the thread starts, without waiting for it. Only the menu texts are
            ' reset; the checkboxes in the grid keep their values.
            RadMenuItemSelectAll.Text = GeneralStrings.SelectAll
            RadMenuItemSelectOpen.Text = GeneralStrings.SelectOpenTransactions
            RadMenuItemSelectClose.Text = GeneralStrings.SelectCloseTransactions
            RadMenuItemSelectMoney.Text = GeneralStrings.SelectMoneyTransactions
        End If
    End Sub
    ''' <summary>
    ''' Checking close rows unchecks every other row, so the other three items go back to their
    ''' "select" text.
    ''' </summary>
    Private Sub RadMenuItemSelectClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemSelectClose.Click
        If RadMenuItemSelectClose.Text = GeneralStrings.SelectCloseTransactions Then
            RadMenuItemSelectClose.Text = GeneralStrings.UnselectCloseTransactions
            RadMenuItemSelectAll.Text = GeneralStrings.SelectAll
            RadMenuItemSelectOpen.Text = GeneralStrings.SelectOpenTransactions
            RadMenuItemSelectMoney.Text = GeneralStrings.SelectMoneyTransactions
            SelectUnSelectCloseRows(True)
        Else
            RadMenuItemSelectClose.Text = GeneralStrings.SelectCloseTransactions
            SelectUnSelectCloseRows(False)
        End If
    End Sub
    ''' <summary>
    ''' Checking money rows unchecks every other row, so the other three items go back to their
    ''' "select" text.
    ''' </summary>
    Private Sub RadMenuItemSelectMoney_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemSelectMoney.Click
        If RadMenuItemSelectMoney.Text = GeneralStrings.SelectMoneyTransactions Then
            RadMenuItemSelectMoney.Text = GeneralStrings.UnselectMoneyTransactions
            RadMenuItemSelectAll.Text = GeneralStrings.SelectAll
            RadMenuItemSelectOpen.Text = GeneralStrings.SelectOpenTransactions
            RadMenuItemSelectClose.Text = GeneralStrings.SelectCloseTransactions
            SelectUnSelectMoneyRows(True)
        Else
            RadMenuItemSelectMoney.Text = GeneralStrings.SelectMoneyTransactions
            SelectUnSelectMoneyRows(False)
        End If
    End Sub
    ''' <summary>
    ''' Opens the shared font dialog for this grid, titled with the History string.
    ''' </summary>
    Private Sub RadMenuItemFontSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdHistory, GeneralStrings.History)
    End Sub

    ''' <summary>
    ''' Shows the history menu at the click point, relative to the grid.
    ''' </summary>
    Private Sub dgrdHistory_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgrdHistory.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.RadContextMenuHistory.Show(Me.dgrdHistory, e.X, e.Y)
        End If

    End Sub

    ''' <summary>
    ''' Deletion runs only after a Yes in the confirmation box; any other answer does nothing.
    ''' </summary>
    Private Sub RadMenuItemDeleteChecked_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemDeleteChecked.Click
        If Message(GeneralStrings.DoYouWantToDeleteChecked, GeneralStrings.DeleteChecked, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            DeleteChecked()
        End If
    End Sub
#Region "Export dgrdHistory"
    ''' <summary>
    ''' Each export item hands the whole grid and one SpreadExportFormat to ExportGridView.
    ''' </summary>
    Private Sub RadMenuItemExportXLSX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdHistory, SpreadExportFormat.Xlsx, "")
    End Sub

    Private Sub RadMenuItemExportTXT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdHistory, SpreadExportFormat.Txt, "")
    End Sub

    Private Sub RadMenuItemExportPDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdHistory, SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdHistory, SpreadExportFormat.Csv, "")
    End Sub
#End Region

    ''' <summary>
    ''' Runs the incremental search over the CurrencyName column using the shared buffer and timer.
    ''' Space moves focus to the IsSelected checkbox cell. AutoSizeColumns receives the key, and the
    ''' Auto Arrange check is then synced with the grid's resulting Fill mode.
    ''' </summary>
    Private Sub dgrdHistory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgrdHistory.KeyDown

        SearchIntoGridViewWhenKeyDown(dgrdHistory, searchTimer, typedChars, sender, e, frmHistoryColumns.CurrencyName)
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(dgrdHistory, frmHistoryColumns.IsSelected)
        End If
        AutoSizeColumns(dgrdHistory, e)

        RadMenuItemAutoArrange.IsChecked = (dgrdHistory.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
    End Sub

    ''' <summary>
    ''' Fires after a typing pause: it clears the buffer and stops the timer, so the next key starts
    ''' a new search.
    ''' </summary>
    Private Sub searchTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles searchTimer.Tick
        typedChars = String.Empty
        searchTimer.Stop()
    End Sub
    ''' <summary>
    ''' Checks all five type filters and then rebinds in Classic mode, since the type filters belong
    ''' to the Classic view.
    ''' </summary>
    Private Sub RadMenuItemAllTypes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemAllTypes.Click
        RadMenuItemOpenType.IsChecked = True
        RadMenuItemCloseType.IsChecked = True
        RadMenuItemEntryType.IsChecked = True
        RadMenuItemSLTPType.IsChecked = True
        RadMenuItemMoneyType.IsChecked = True
        BindHistoryGridView(General.HistoryMode_Enum.Classic, False)
    End Sub

    ''' <summary>
    ''' Each type item flips its own check and rebinds in Classic mode, so a filter click also
    ''' switches the grid to Classic mode.
    ''' </summary>
    Private Sub RadMenuItemOpenType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemOpenType.Click
        RadMenuItemOpenType.IsChecked = Not RadMenuItemOpenType.IsChecked
        BindHistoryGridView(General.HistoryMode_Enum.Classic, False)

    End Sub

    Private Sub RadMenuItemCloseType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemCloseType.Click
        RadMenuItemCloseType.IsChecked = Not RadMenuItemCloseType.IsChecked
        BindHistoryGridView(General.HistoryMode_Enum.Classic, False)
    End Sub


    Private Sub RadMenuItemEntryType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemEntryType.Click
        RadMenuItemEntryType.IsChecked = Not RadMenuItemEntryType.IsChecked
        BindHistoryGridView(General.HistoryMode_Enum.Classic, False)
    End Sub

    Private Sub RadMenuItemSLTPType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemSLTPType.Click
        RadMenuItemSLTPType.IsChecked = Not RadMenuItemSLTPType.IsChecked
        BindHistoryGridView(General.HistoryMode_Enum.Classic, False)
    End Sub

    Private Sub RadMenuItemMoneyType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemMoneyType.Click
        RadMenuItemMoneyType.IsChecked = Not RadMenuItemMoneyType.IsChecked
        BindHistoryGridView(General.HistoryMode_Enum.Classic, False)
    End Sub

    ''' <summary>
    ''' Clears all five type filters before rebinding in Classic mode.
    ''' </summary>
    Private Sub RadMenuItemNoneTypes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemNoneTypes.Click
        RadMenuItemOpenType.IsChecked = False
        RadMenuItemCloseType.IsChecked = False
        RadMenuItemEntryType.IsChecked = False
        RadMenuItemSLTPType.IsChecked = False
        RadMenuItemMoneyType.IsChecked = False
        BindHistoryGridView(General.HistoryMode_Enum.Classic, False)
    End Sub


    ''' <summary>
    ''' Passes Nothing because no key is involved, then syncs the check with the resulting Fill
    ''' mode.
    ''' </summary>
    Private Sub RadMenuItemAutoArrange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemAutoArrange.Click
        AutoSizeColumns(dgrdHistory, Nothing)
        RadMenuItemAutoArrange.IsChecked = (dgrdHistory.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
    End Sub


    ''' <summary>
    ''' Each mode item only rebinds with its mode and False; saving and loading the layout per mode
    ''' are handled elsewhere.
    ''' </summary>
    Private Sub RadMenuItemClassicMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemClassicMode.Click
        BindHistoryGridView(General.HistoryMode_Enum.Classic, False)
    End Sub


    Private Sub RadMenuItemDealsMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemDealsMode.Click
        BindHistoryGridView(General.HistoryMode_Enum.Deals, False)
    End Sub


    Private Sub RadMenuItemOrdersMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemOrdersMode.Click
        BindHistoryGridView(General.HistoryMode_Enum.Orders, False)
    End Sub


    Private Sub RadMenuItemOrdersAndDealsMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemOrdersAndDealsMode.Click
        BindHistoryGridView(General.HistoryMode_Enum.OrdersAndDeals, False)
    End Sub


    Private Sub RadMenuItemPositionsMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemPositionsMode.Click
        BindHistoryGridView(General.HistoryMode_Enum.Positions, False)
    End Sub


    ''' <summary>
    ''' Builds one status line from the five HistoryTotals, each formatted by FormatMoney. When
    ''' CommissionAsPremium is True, the Advance, Refund, TrustIn and TrustOut labels replace
    ''' Deposit, Withdraw, CreditIn and CreditOut; Adjustment stays the same in both cases.
    ''' </summary>
    Public Sub SetHistoryTotals()
        lblTotals.Text = IIf(mGeneral.CommissionAsPremium, GeneralStrings.Advance, GeneralStrings.Deposit) & ": " & mGeneral.FormatMoney(mGeneral.HistoryTotals.TotalDeposits) & " " & IIf(mGeneral.CommissionAsPremium, GeneralStrings.Refund, GeneralStrings.Withdraw) & ": " & mGeneral.FormatMoney(mGeneral.HistoryTotals.TotalWithdrawals) & " " & GeneralStrings.Adjustment & ": " & mGeneral.FormatMoney(mGeneral.HistoryTotals.TotalAdjustments) & " " & IIf(mGeneral.CommissionAsPremium, GeneralStrings.TrustIn, GeneralStrings.CreditIn) & ": " & mGeneral.FormatMoney(mGeneral.HistoryTotals.TotalCreditIn) & " " & IIf(mGeneral.CommissionAsPremium, GeneralStrings.TrustOut, GeneralStrings.CreditOut) & ": " & mGeneral.FormatMoney(mGeneral.HistoryTotals.TotalCreditOut)
    End Sub

    ''' <summary>
    ''' Simple mode goes through the same rebind path as the other modes.
    ''' </summary>
    Private Sub RadMenuItemSimpleMode_Click(sender As Object, e As EventArgs) Handles RadMenuItemSimpleMode.Click
        BindHistoryGridView(General.HistoryMode_Enum.Simple, False)
    End Sub

End Class
