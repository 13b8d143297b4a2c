<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrders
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrders))
    Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
    Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn10 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn11 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn12 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn13 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim GridViewTextBoxColumn14 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
    Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
    Me.dgrdOrders = New Telerik.WinControls.UI.RadGridView()
    Me.RadContextMenuOrders = New Telerik.WinControls.UI.RadContextMenu(Me.components)
    Me.RadMenuItemUpdateOrder = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemCancelChecked = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemGoToMarket = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
    Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
    Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
    Me.lblCancelSelected = New Telerik.WinControls.UI.RadLabelElement()
    CType(Me.dgrdOrders, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.dgrdOrders.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'dgrdOrders
    '
    resources.ApplyResources(Me.dgrdOrders, "dgrdOrders")
    Me.dgrdOrders.AutoSizeRows = True
    '
    'dgrdOrders.MasterTemplate
    '
    Me.dgrdOrders.MasterTemplate.AllowAddNewRow = False
    Me.dgrdOrders.MasterTemplate.AllowColumnHeaderContextMenu = False
    Me.dgrdOrders.MasterTemplate.AllowDeleteRow = False
    Me.dgrdOrders.MasterTemplate.AllowRowResize = False
    Me.dgrdOrders.MasterTemplate.AutoGenerateColumns = False
    Me.dgrdOrders.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
    GridViewCheckBoxColumn1.AllowResize = False
    GridViewCheckBoxColumn1.EnableHeaderCheckBox = True
    resources.ApplyResources(GridViewCheckBoxColumn1, "GridViewCheckBoxColumn1")
    GridViewCheckBoxColumn1.Name = "OrderSelected"
    GridViewCheckBoxColumn1.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
    GridViewTextBoxColumn1.FieldName = "OrderCurrencyName"
    resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
    GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn1.Name = "OrderCurrencyName"
    GridViewTextBoxColumn1.ReadOnly = True
    GridViewTextBoxColumn1.Width = 103
    GridViewTextBoxColumn2.FieldName = "OrderId"
    resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
    GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn2.Name = "OrderId"
    GridViewTextBoxColumn2.ReadOnly = True
    GridViewTextBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn2.Width = 152
    GridViewTextBoxColumn3.FieldName = "OrderFormattedDateTime"
    resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
    GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn3.Name = "OrderDate"
    GridViewTextBoxColumn3.ReadOnly = True
    GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn3.Width = 179
    GridViewTextBoxColumn14.FieldName = "OrderFormattedExpiryDate"
    resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
    GridViewTextBoxColumn14.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn14.Name = "ExpiryDate"
    GridViewTextBoxColumn14.ReadOnly = True
    GridViewTextBoxColumn14.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn14.Width = 179
    GridViewTextBoxColumn4.FieldName = "OrderTypeTkt"
    resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
    GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn4.Name = "StrOrderType"
    GridViewTextBoxColumn4.ReadOnly = True
    GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn4.Width = 148
    GridViewTextBoxColumn5.FieldName = "OrderAmountString"
    resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
    GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn5.Name = "OrderAmount"
    GridViewTextBoxColumn5.ReadOnly = True
    GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn5.Width = 148
    GridViewTextBoxColumn6.FieldName = "OrderPriceString"
    resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
    GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn6.Name = "OrderPrice"
    GridViewTextBoxColumn6.ReadOnly = True
    GridViewTextBoxColumn6.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn6.Width = 154
    GridViewTextBoxColumn7.FieldName = "OrderCurrentPriceString"
    resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
    GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn7.Name = "OrderCurrentPrice"
    GridViewTextBoxColumn7.ReadOnly = True
    GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn7.Width = 79
    GridViewTextBoxColumn8.FieldName = "OrderSlString"
    resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
    GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn8.Name = "OrderSl"
    GridViewTextBoxColumn8.ReadOnly = True
    GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn8.Width = 98
    GridViewTextBoxColumn9.FieldName = "OrderTpString"
    resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
    GridViewTextBoxColumn9.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn9.Name = "OrderTp"
    GridViewTextBoxColumn9.ReadOnly = True
    GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
    GridViewTextBoxColumn9.Width = 40
    GridViewTextBoxColumn10.FieldName = "OrderComment"
    resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
    GridViewTextBoxColumn10.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn10.Name = "OrderComment"
    GridViewTextBoxColumn10.ReadOnly = True
    GridViewTextBoxColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn10.Width = 111
    GridViewTextBoxColumn11.FieldName = "OrderType"
    resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
    GridViewTextBoxColumn11.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn11.IsVisible = False
    GridViewTextBoxColumn11.Name = "OrderType"
    GridViewTextBoxColumn11.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn11.VisibleInColumnChooser = False
    GridViewTextBoxColumn11.Width = 49
    GridViewTextBoxColumn12.FieldName = "OpenTicketId"
    resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
    GridViewTextBoxColumn12.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn12.IsVisible = False
    GridViewTextBoxColumn12.Name = "OpenTicketId"
    GridViewTextBoxColumn12.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    GridViewTextBoxColumn12.VisibleInColumnChooser = False
    GridViewTextBoxColumn13.FieldName = "OrderCurrencyId"
    resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
    GridViewTextBoxColumn13.IsVisible = False
    GridViewTextBoxColumn13.Name = "OrderCurrencyId"
    GridViewTextBoxColumn13.VisibleInColumnChooser = False
    GridViewTextBoxColumn13.Width = 49
    Me.dgrdOrders.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn14})
    Me.dgrdOrders.MasterTemplate.EnableAlternatingRowColor = True
    Me.dgrdOrders.MasterTemplate.EnableGrouping = False
    Me.dgrdOrders.MasterTemplate.ShowRowHeaderColumn = False
    Me.dgrdOrders.MasterTemplate.ViewDefinition = TableViewDefinition1
    Me.dgrdOrders.Name = "dgrdOrders"
    Me.dgrdOrders.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.dgrdOrders.ThemeName = "ControlDefault"
    '
    'RadContextMenuOrders
    '
    Me.RadContextMenuOrders.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemUpdateOrder, Me.RadMenuItemCancelChecked, Me.RadMenuItemGoToMarket, Me.RadMenuSeparatorItem1, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
    Me.RadContextMenuOrders.ThemeName = "ControlDefault"
    '
    'RadContextMenuOrders.DropDown
    '
    Me.RadContextMenuOrders.DropDown.AnimationEnabled = False
    '
    'RadMenuItemUpdateOrder
    '
    Me.RadMenuItemUpdateOrder.Name = "RadMenuItemUpdateOrder"
    resources.ApplyResources(Me.RadMenuItemUpdateOrder, "RadMenuItemUpdateOrder")
    '
    'RadMenuItemCancelChecked
    '
    Me.RadMenuItemCancelChecked.Name = "RadMenuItemCancelChecked"
    resources.ApplyResources(Me.RadMenuItemCancelChecked, "RadMenuItemCancelChecked")
    '
    'RadMenuItemGoToMarket
    '
    Me.RadMenuItemGoToMarket.Name = "RadMenuItemGoToMarket"
    resources.ApplyResources(Me.RadMenuItemGoToMarket, "RadMenuItemGoToMarket")
    '
    'RadMenuSeparatorItem1
    '
    Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
    resources.ApplyResources(Me.RadMenuSeparatorItem1, "RadMenuSeparatorItem1")
    '
    'RadMenuItemFontSettings
    '
    Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
    resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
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
    'RadStatusStrip1
    '
    resources.ApplyResources(Me.RadStatusStrip1, "RadStatusStrip1")
    Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.lblCancelSelected})
    Me.RadStatusStrip1.Name = "RadStatusStrip1"
    Me.RadStatusStrip1.ThemeName = "ControlDefault"
    '
    'lblCancelSelected
    '
    Me.lblCancelSelected.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCancelSelected.Name = "lblCancelSelected"
    Me.RadStatusStrip1.SetSpring(Me.lblCancelSelected, False)
    resources.ApplyResources(Me.lblCancelSelected, "lblCancelSelected")
    Me.lblCancelSelected.TextWrap = True
    '
    'frmOrders
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.dgrdOrders)
    Me.Controls.Add(Me.RadStatusStrip1)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmOrders"
    Me.RootElement.ApplyShapeToControl = True
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.ThemeName = "ControlDefault"
    CType(Me.dgrdOrders.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dgrdOrders, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents dgrdOrders As Telerik.WinControls.UI.RadGridView
  Friend WithEvents RadContextMenuOrders As Telerik.WinControls.UI.RadContextMenu
  Friend WithEvents RadMenuItemUpdateOrder As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuItemCancelChecked As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
  Friend WithEvents lblCancelSelected As Telerik.WinControls.UI.RadLabelElement
  Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
  Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
  Friend WithEvents RadMenuItemGoToMarket As Telerik.WinControls.UI.RadMenuItem
End Class
