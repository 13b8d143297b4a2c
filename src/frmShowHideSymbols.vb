' Shows market symbols as a tree under a root node and lets the user mark currency entries as
' shown or hidden. FillSymbolsTree rebuilds the tree from mGeneral.symbolsDic: each used symbol
' goes in through FillSymbolIntoTree, which places its parents first, and FillNode, which picks an
' icon from the symbol type and its IsShown flag. The Show and Hide buttons and a double-click
' pass the chosen subtree to ShowHideCurrencies. That method sets IsShown, refreshes the icons,
' then rebinds the market watch grid and saves the shown set. Several methods blank the filter
' text before looking up or adding nodes and restore it afterwards, which clears the tree's filter
' through txtFilter_TextChanged.
Imports Telerik.WinControls.UI

Public Class frmShowHideSymbols
    ''' <summary>
    ''' Set by InitializeNodes from the node named "Root". It is the parent of top-level symbols,
    ''' and toggling skips it.
    ''' </summary>
    Public RootNode As RadTreeNode

    Public Sub ShowForm()
        ' The tree is rebuilt on every call, even when the form is already open, so it reflects
        ' the current symbol dictionary.
        FillSymbolsTree()
        If Not Visible Then Show(frmMDI)
    End Sub

    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnShow.Enabled = Not Freeze
        btnHide.Enabled = Not Freeze
    End Sub

    Private Sub BtnCancel_Click_1(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Public Sub FillSymbolsTree()
        Try
            Dim TmpSymbolsDic As Dictionary(Of Long, Currency) = Nothing
            Dim SavedFilter As String = txtFilter.Text
            txtFilter.Text = String.Empty
            TreeViewSymbols.BeginUpdate()
            InitializeNodes()
            ClearRootTreeNodes()
            If mGeneral.IsSuperRootUser() Or mGeneral.IsRootUser() Then
                TmpSymbolsDic = mGeneral.symbolsDic
            ElseIf mGeneral.symbolsDic IsNot Nothing Then
                ' Non-root users get only Currency-type entries. Root users get the whole
                ' dictionary, groups included.
                TmpSymbolsDic = mGeneral.symbolsDic.Values.Where(Function(Cur) Cur.CurrencyTypeId = General.CurrencyType_Enum.Currency).ToDictionary(Function(x) x.CurrencyId)
            End If
            If TmpSymbolsDic IsNot Nothing Then
                For Each Symbol In TmpSymbolsDic.Values
                    'fill symbols tree only used symbols
                    If Symbol.Used Then FillSymbolIntoTree(Symbol)
                Next
            End If
            ' Restoring the saved text re-applies the user's filter to the rebuilt tree.
            TreeViewSymbols.EndUpdate()
            txtFilter.Text = SavedFilter
        Catch ex As Exception
            mGeneral.AddLog($"{Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the symbol's node exists or was added. A symbol whose ParentId equals its
    ''' own id, or whose parent is unknown, goes under RootNode. For example, symbol 5 with parent 2
    ''' (2 being self-parented): node 2 is missing, so 2 is added under the root, and a second call
    ''' for 5 then finds node 2 and adds 5 beneath it.
    ''' </summary>
    Private Function FillSymbolIntoTree(vSymbol As Currency) As Boolean
        Dim RetVal As Boolean = False
        ' Node names are currency ids, so this lookup stops the same symbol from being added
        ' twice.
        If TreeViewSymbols.GetNodeByName(vSymbol.CurrencyId) IsNot Nothing Then
            RetVal = True
        Else
            Dim ParentNode = TreeViewSymbols.GetNodeByName(vSymbol.ParentId)
            If ParentNode Is Nothing Then
                If vSymbol.ParentId = vSymbol.CurrencyId Then
                    RetVal = FillNode(RootNode, vSymbol, False)
                Else
                    ' The parent comes from the full dictionary, so it is added even if it is not
                    ' Used or was left out by the non-root filter.
                    If mGeneral.symbolsDic.ContainsKey(vSymbol.ParentId) Then
                        If FillSymbolIntoTree(mGeneral.symbolsDic(vSymbol.ParentId)) Then
                            RetVal = FillSymbolIntoTree(vSymbol)
                        End If
                    Else
                        RetVal = FillNode(RootNode, vSymbol, False)
                    End If
                End If
            Else
                RetVal = FillNode(ParentNode, vSymbol, False)
            End If
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Filling node returing a bool if everything gone recht
    ''' </summary>
    ''' <param name="ParentNode">father node of the filled node</param>
    ''' <param name="vSymbol">symbol to fill</param>
    ''' <returns>return true if every thing gone well</returns>
    Public Function FillNode(ParentNode As RadTreeNode, vSymbol As Currency, ShouldExpand As Boolean) As Boolean
        ' Always returns True. Currencies get "UsedSymbol" or "UnusedSymbol" depending on IsShown,
        ' groups get "UsedGroup", and other types get no image. Self-parented, top-level nodes are
        ' expanded.
        Dim RetVal As Boolean
        Dim NewNode As RadTreeNode
        If vSymbol.CurrencyTypeId = General.CurrencyType_Enum.Currency Then
            If vSymbol.IsShown Then
                NewNode = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "UsedSymbol")
            Else
                NewNode = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "UnusedSymbol")
            End If
            RetVal = True
        ElseIf vSymbol.CurrencyTypeId = General.CurrencyType_Enum.Group Then
            NewNode = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "UsedGroup")
            RetVal = True
        Else
            NewNode = ParentNode.Nodes.Add(vSymbol.CurrencyId, vSymbol.CurrencyNameWithId, "")
            RetVal = True
        End If
        If ShouldExpand Then ParentNode.Expand()
        If vSymbol.CurrencyId = vSymbol.ParentId Then
            NewNode.Expand()
        End If

        Return RetVal
    End Function

    Private Sub InitializeNodes()
        Dim SavedFilter As String = txtFilter.Text
        txtFilter.Text = String.Empty
        ' Expects the tree to already hold a node named "Root". Its caption is rebuilt from the
        ' selected broker's company name.
        RootNode = TreeViewSymbols.GetNodeByName("Root")
        RootNode.Text = mGeneral.SelectedBroker.CompanyName & " Scripts"
        txtFilter.Text = SavedFilter
    End Sub

    Public Sub ClearRootTreeNodes()
        RootNode.Nodes.Clear()
    End Sub

    ''' <summary>
    ''' Walks the subtree depth first. Only Currency entries have IsShown changed; groups and the
    ''' root only pass the call on to their children. Node names are parsed as Long ids to find the
    ''' dictionary entry.
    ''' </summary>
    Public Sub ShowHideCurrencies(parentNode As RadTreeNode, IsShow As Boolean)
        Dim SmbClass As Currency
        If parentNode IsNot Nothing Then
            If parentNode IsNot RootNode AndAlso mGeneral.symbolsDic.ContainsKey(CLng(parentNode.Name)) Then
                SmbClass = mGeneral.symbolsDic.Item(CLng(parentNode.Name))
                If SmbClass.CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                    SmbClass.IsShown = IsShow
                    ' Icons change only while the form is visible, because
                    ' UpdateCurrencyNodeInSymbolsTree does nothing otherwise.
                    UpdateCurrencyNodeInSymbolsTree(SmbClass)
                End If
                SmbClass = Nothing
            End If
            For Each oNode As RadTreeNode In parentNode.Nodes
                ShowHideCurrencies(oNode, IsShow)
            Next
        End If
    End Sub

    Private Sub BtnShow_Click(sender As Object, e As EventArgs) Handles btnShow.Click
        If TreeViewSymbols.SelectedNode IsNot Nothing Then
            ShowHideCurrencies(TreeViewSymbols.SelectedNode, True)
            ' Once the flags are set, the grid is rebound and the shown currencies are saved, so
            ' both match the tree.
            mGeneral.BindMarketWatchGridView(True, Nothing, SortOrder.None, General.MWSortProperty.CurrencyName)
            mGeneral.SaveShownCurrencies("")
        End If
    End Sub

    Private Sub BtnHide_Click(sender As Object, e As EventArgs) Handles btnHide.Click
        If TreeViewSymbols.SelectedNode IsNot Nothing Then
            ShowHideCurrencies(TreeViewSymbols.SelectedNode, False)
            mGeneral.BindMarketWatchGridView(True, Nothing, SortOrder.None, General.MWSortProperty.CurrencyName)
            mGeneral.SaveShownCurrencies("")
        End If
    End Sub

    Public Sub UpdateCurrencyNodeInSymbolsTree(vSymbol As Currency)
        If Visible Then
            Dim SavedFilter As String = txtFilter.Text
            txtFilter.Text = String.Empty
            Dim oNode As RadTreeNode = TreeViewSymbols.GetNodeByName(vSymbol.CurrencyId)
            ' Group nodes keep their image, and only currency nodes switch between the used and
            ' unused icons.
            If oNode IsNot Nothing AndAlso vSymbol.CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                If vSymbol.IsShown Then
                    oNode.ImageKey = "UsedSymbol"
                Else
                    oNode.ImageKey = "UnusedSymbol"
                End If
            End If
            txtFilter.Text = SavedFilter
        End If
    End Sub

    Private Sub TreeViewSymbols_NodeMouseDoubleClick(sender As Object, e As RadTreeViewEventArgs) Handles TreeViewSymbols.NodeMouseDoubleClick
        If (e.Node Is Nothing) Or mGeneral.IsClosing Then Return
        If e.Node IsNot RootNode AndAlso mGeneral.symbolsDic.ContainsKey(CLng(e.Node.Name)) Then
            Dim SmbClass As Currency = mGeneral.symbolsDic.Item(CLng(e.Node.Name))
            ' Double-clicking a group does nothing. Otherwise the clicked node's current state is
            ' inverted and applied to it and every descendant.
            If SmbClass.CurrencyTypeId <> General.CurrencyType_Enum.Group Then
                ShowHideCurrencies(e.Node, Not SmbClass.IsShown)
                mGeneral.BindMarketWatchGridView(True, Nothing, SortOrder.None, General.MWSortProperty.CurrencyName)
                mGeneral.SaveShownCurrencies("")
            End If
        End If
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        TreeViewSymbols.Filter = txtFilter.Text
    End Sub

    Private Sub txtFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilter.KeyPress
        ' Clearing the text also removes the tree filter through the TextChanged handler.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            txtFilter.Clear()
        End If
    End Sub

    Private Sub txtFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFilter.KeyUp
        ' Works together with the tree's PreviewKeyDown handler so the arrow keys move between the
        ' filter box and the tree.
        If e.KeyCode = Keys.Down Then
            TreeViewSymbols.Focus()
        End If
    End Sub

    Private Sub TreeViewSymbols_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewSymbols.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso
            TreeViewSymbols.SelectedNode IsNot Nothing AndAlso
            TreeViewSymbols.SelectedNode.Parent Is Nothing AndAlso
            TreeViewSymbols.SelectedNode.Index = 0 Then

            ' Up on the first top-level node returns focus to the filter box.
            txtFilter.Focus()
        End If
    End Sub
End Class
