<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPendingCashRequests
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPendingCashRequests))
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn1 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdItems = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuItems = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.grpAcceptReject = New Telerik.WinControls.UI.RadPanel()
        Me.btnReject = New Telerik.WinControls.UI.RadButton()
        Me.btnConditionalAccept = New Telerik.WinControls.UI.RadButton()
        Me.btnAccept = New Telerik.WinControls.UI.RadButton()
        CType(Me.dgrdItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdItems.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAcceptReject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAcceptReject.SuspendLayout()
        CType(Me.btnReject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnConditionalAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdItems
        '
        Me.dgrdItems.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdItems, "dgrdItems")
        '
        'dgrdItems.MasterTemplate
        '
        Me.dgrdItems.MasterTemplate.AllowAddNewRow = False
        Me.dgrdItems.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdItems.MasterTemplate.AllowDeleteRow = False
        Me.dgrdItems.MasterTemplate.AllowRowResize = False
        Me.dgrdItems.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdItems.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn1.AllowResize = False
        GridViewCheckBoxColumn1.EnableHeaderCheckBox = True
        resources.ApplyResources(GridViewCheckBoxColumn1, "GridViewCheckBoxColumn1")
        GridViewCheckBoxColumn1.Name = "cSelected"
        GridViewCheckBoxColumn1.VisibleInColumnChooser = False
        GridViewCheckBoxColumn1.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn1.FieldName = "RequestId"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "RequestId"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.Width = 55
        GridViewTextBoxColumn2.FieldName = "StringAccount"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "StringAccount"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 88
        GridViewTextBoxColumn3.FieldName = "UserId"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.IsVisible = False
        GridViewTextBoxColumn3.Name = "UserId"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.VisibleInColumnChooser = False
        GridViewTextBoxColumn3.Width = 89
        GridViewTextBoxColumn4.FieldName = "Amount"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.Name = "Amount"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.Width = 112
        GridViewTextBoxColumn5.FieldName = "Comment"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn5.Name = "Comment"
        GridViewTextBoxColumn5.ReadOnly = True
        GridViewTextBoxColumn5.Width = 188
        GridViewTextBoxColumn6.FieldName = "AdminComment"
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn6.Name = "AdminComment"
        GridViewTextBoxColumn6.Width = 188
        GridViewComboBoxColumn1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn1.FieldName = "BranchId"
        resources.ApplyResources(GridViewComboBoxColumn1, "GridViewComboBoxColumn1")
        GridViewComboBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn1.Name = "BranchId"
        GridViewComboBoxColumn1.Width = 163
        GridViewTextBoxColumn7.FieldName = "RequestDateString"
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn7.Name = "RequestDate"
        GridViewTextBoxColumn7.ReadOnly = True
        GridViewTextBoxColumn7.Width = 205
        Me.dgrdItems.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewComboBoxColumn1, GridViewTextBoxColumn7})
        Me.dgrdItems.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdItems.MasterTemplate.EnableGrouping = False
        Me.dgrdItems.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdItems.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdItems.Name = "dgrdItems"
        Me.dgrdItems.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdItems.ThemeName = "ControlDefault"
        '
        'RadContextMenuItems
        '
        Me.RadContextMenuItems.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuItems.ThemeName = "ControlDefault"
        '
        'RadContextMenuItems.DropDown
        '
        Me.RadContextMenuItems.DropDown.AnimationEnabled = False
        '
        'RadMenuItemFontSettings
        '
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        Me.RadMenuItemFontSettings.UseCompatibleTextRendering = False
        '
        'RadMenuItemColumnChooser
        '
        Me.RadMenuItemColumnChooser.Name = "RadMenuItemColumnChooser"
        resources.ApplyResources(Me.RadMenuItemColumnChooser, "RadMenuItemColumnChooser")
        '
        'RadMenuItemExport
        '
        Me.RadMenuItemExport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemExportXLSX, Me.RadMenuItemExportPDF, Me.RadMenuItemExportCSV, Me.RadMenuItemExportTXT})
        Me.RadMenuItemExport.Name = "RadMenuItemExport"
        resources.ApplyResources(Me.RadMenuItemExport, "RadMenuItemExport")
        '
        'RadMenuItemExportXLSX
        '
        Me.RadMenuItemExportXLSX.Name = "RadMenuItemExportXLSX"
        resources.ApplyResources(Me.RadMenuItemExportXLSX, "RadMenuItemExportXLSX")
        '
        'RadMenuItemExportPDF
        '
        Me.RadMenuItemExportPDF.Name = "RadMenuItemExportPDF"
        resources.ApplyResources(Me.RadMenuItemExportPDF, "RadMenuItemExportPDF")
        '
        'RadMenuItemExportCSV
        '
        Me.RadMenuItemExportCSV.Name = "RadMenuItemExportCSV"
        resources.ApplyResources(Me.RadMenuItemExportCSV, "RadMenuItemExportCSV")
        '
        'RadMenuItemExportTXT
        '
        Me.RadMenuItemExportTXT.Name = "RadMenuItemExportTXT"
        resources.ApplyResources(Me.RadMenuItemExportTXT, "RadMenuItemExportTXT")
        '
        'RadMenuItemAutoArrange
        '
        Me.RadMenuItemAutoArrange.Name = "RadMenuItemAutoArrange"
        resources.ApplyResources(Me.RadMenuItemAutoArrange, "RadMenuItemAutoArrange")
        '
        'grpAcceptReject
        '
        Me.grpAcceptReject.Controls.Add(Me.btnReject)
        Me.grpAcceptReject.Controls.Add(Me.btnConditionalAccept)
        Me.grpAcceptReject.Controls.Add(Me.btnAccept)
        resources.ApplyResources(Me.grpAcceptReject, "grpAcceptReject")
        Me.grpAcceptReject.Name = "grpAcceptReject"
        '
        'btnReject
        '
        resources.ApplyResources(Me.btnReject, "btnReject")
        Me.btnReject.Name = "btnReject"
        Me.btnReject.ThemeName = "ControlDefault"
        '
        'btnConditionalAccept
        '
        resources.ApplyResources(Me.btnConditionalAccept, "btnConditionalAccept")
        Me.btnConditionalAccept.Name = "btnConditionalAccept"
        Me.btnConditionalAccept.ThemeName = "ControlDefault"
        '
        'btnAccept
        '
        resources.ApplyResources(Me.btnAccept, "btnAccept")
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.ThemeName = "ControlDefault"
        '
        'frmPendingCashRequests
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdItems)
        Me.Controls.Add(Me.grpAcceptReject)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPendingCashRequests"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdItems.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAcceptReject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAcceptReject.ResumeLayout(False)
        CType(Me.btnReject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnConditionalAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgrdItems As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuItems As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents grpAcceptReject As Telerik.WinControls.UI.RadPanel
    Friend WithEvents btnReject As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnConditionalAccept As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAccept As Telerik.WinControls.UI.RadButton
End Class
