<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChattingScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChattingScreen))
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewDecimalColumn1 As Telerik.WinControls.UI.GridViewDecimalColumn = New Telerik.WinControls.UI.GridViewDecimalColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn10 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn11 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn12 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn13 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn14 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn15 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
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
        Me.btnAccept = New Telerik.WinControls.UI.RadButton()
        Me.dgrdItems = New Telerik.WinControls.UI.RadGridView()
        CType(Me.grpAcceptReject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAcceptReject.SuspendLayout()
        CType(Me.btnReject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdItems.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadContextMenuItems
        '
        Me.RadContextMenuItems.AnimationEnabled = False
        Me.RadContextMenuItems.AnimationType = Telerik.WinControls.UI.PopupAnimationTypes.None
        Me.RadContextMenuItems.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuItems.ThemeName = "ControlDefault"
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
        'btnAccept
        '
        resources.ApplyResources(Me.btnAccept, "btnAccept")
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.ThemeName = "ControlDefault"
        '
        'dgrdItems
        '
        Me.dgrdItems.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdItems, "dgrdItems")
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
        GridViewTextBoxColumn1.FieldName = "Id"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "Id"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.Width = 55
        GridViewTextBoxColumn2.FieldName = "StringAccount"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "StringAccount"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 88
        GridViewTextBoxColumn3.FieldName = "RequestDateString"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "RequestDateString"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.Width = 129
        GridViewTextBoxColumn4.FieldName = "OpenAmount"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn4.Name = "OpenAmount"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn4.Width = 102
        GridViewTextBoxColumn5.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn5.Name = "CurrencyName"
        GridViewTextBoxColumn5.ReadOnly = True
        GridViewTextBoxColumn5.Width = 78
        GridViewTextBoxColumn6.FieldName = "HandlingInfo"
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn6.Name = "HandlingInfo"
        GridViewTextBoxColumn6.ReadOnly = True
        GridViewTextBoxColumn6.Width = 88
        GridViewDecimalColumn1.FieldName = "RequestedPriceString"
        resources.ApplyResources(GridViewDecimalColumn1, "GridViewDecimalColumn1")
        GridViewDecimalColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewDecimalColumn1.Name = "RequestedPriceString"
        GridViewDecimalColumn1.ReadOnly = False
        GridViewDecimalColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewDecimalColumn1.Width = 86
        GridViewTextBoxColumn8.FieldName = "NewOrCloseString"
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn8.Name = "NewOrCloseString"
        GridViewTextBoxColumn8.ReadOnly = True
        GridViewTextBoxColumn8.Width = 56
        GridViewTextBoxColumn9.FieldName = "MarketOrderTypeId"
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn9.Name = "MarketOrderTypeId"
        GridViewTextBoxColumn9.ReadOnly = True
        GridViewTextBoxColumn9.Width = 65
        GridViewTextBoxColumn10.FieldName = "CommissionString"
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Name = "CommissionString"
        GridViewTextBoxColumn10.ReadOnly = True
        GridViewTextBoxColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Width = 65
        GridViewTextBoxColumn11.FieldName = "MethodType"
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn11.Name = "MethodType"
        GridViewTextBoxColumn11.ReadOnly = True
        GridViewTextBoxColumn11.Width = 65
        GridViewTextBoxColumn12.FieldName = "OpenPositionId"
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn12.Name = "OpenPositionId"
        GridViewTextBoxColumn12.ReadOnly = True
        GridViewTextBoxColumn12.Width = 74
        GridViewTextBoxColumn13.FieldName = "ProfitString"
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Name = "ProfitString"
        GridViewTextBoxColumn13.ReadOnly = True
        GridViewTextBoxColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Width = 54
        GridViewTextBoxColumn14.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn14.IsVisible = False
        GridViewTextBoxColumn14.Name = "CurrencyId"
        GridViewTextBoxColumn14.ReadOnly = True
        GridViewTextBoxColumn14.VisibleInColumnChooser = False
        GridViewTextBoxColumn14.Width = 56
        GridViewTextBoxColumn15.FieldName = "UserId"
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn15.IsVisible = False
        GridViewTextBoxColumn15.Name = "UserId"
        GridViewTextBoxColumn15.ReadOnly = True
        GridViewTextBoxColumn15.VisibleInColumnChooser = False
        GridViewTextBoxColumn15.Width = 89
        GridViewTextBoxColumn16.FieldName = "NewOrClose"
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn16.IsVisible = False
        GridViewTextBoxColumn16.Name = "NewOrClose"
        GridViewTextBoxColumn16.ReadOnly = True
        GridViewTextBoxColumn16.VisibleInColumnChooser = False
        GridViewTextBoxColumn16.Width = 89
        Me.dgrdItems.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn5, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn4, GridViewDecimalColumn1, GridViewTextBoxColumn6, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn10, GridViewTextBoxColumn13, GridViewTextBoxColumn14, GridViewTextBoxColumn15, GridViewTextBoxColumn16})
        Me.dgrdItems.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdItems.MasterTemplate.EnableGrouping = False
        Me.dgrdItems.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdItems.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgrdItems.Name = "dgrdItems"
        Me.dgrdItems.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdItems.ThemeName = "ControlDefault"
        '
        'frmChattingScreen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdItems)
        Me.Controls.Add(Me.grpAcceptReject)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChattingScreen"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.grpAcceptReject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAcceptReject.ResumeLayout(False)
        CType(Me.btnReject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAccept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdItems.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents btnAccept As Telerik.WinControls.UI.RadButton
    Friend WithEvents dgrdItems As Telerik.WinControls.UI.RadGridView
End Class
