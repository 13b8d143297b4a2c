<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGaldaRix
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGaldaRix))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.lvwOrderItems = New Telerik.WinControls.UI.RadListView()
        Me.lvwItems = New Telerik.WinControls.UI.RadListView()
        Me.lblCart = New Telerik.WinControls.UI.RadLabel()
        Me.lblProducts = New Telerik.WinControls.UI.RadLabel()
        Me.btnCheckout = New Telerik.WinControls.UI.RadButton()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.GrbMain = New Telerik.WinControls.UI.RadGroupBox()
        Me.btnClose = New System.Windows.Forms.LinkLabel()
        Me.grpPaymentMethod = New Telerik.WinControls.UI.RadGroupBox()
        Me.optOpenPositions = New Telerik.WinControls.UI.RadRadioButton()
        Me.optFreeMargin = New Telerik.WinControls.UI.RadRadioButton()
        Me.grpTotals = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdTotals = New Telerik.WinControls.UI.RadGridView()
        CType(Me.lvwOrderItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvwItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCheckout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.GrbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrbMain.SuspendLayout()
        CType(Me.grpPaymentMethod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPaymentMethod.SuspendLayout()
        CType(Me.optOpenPositions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optFreeMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTotals.SuspendLayout()
        CType(Me.dgrdTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdTotals.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvwOrderItems
        '
        resources.ApplyResources(Me.lvwOrderItems, "lvwOrderItems")
        Me.lvwOrderItems.GroupItemSize = New System.Drawing.Size(200, 28)
        Me.lvwOrderItems.ItemSize = New System.Drawing.Size(200, 28)
        Me.lvwOrderItems.Name = "lvwOrderItems"
        Me.lvwOrderItems.ThemeName = "ControlDefault"
        '
        'lvwItems
        '
        resources.ApplyResources(Me.lvwItems, "lvwItems")
        Me.lvwItems.GroupItemSize = New System.Drawing.Size(200, 28)
        Me.lvwItems.ItemSize = New System.Drawing.Size(200, 28)
        Me.lvwItems.Name = "lvwItems"
        Me.lvwItems.ThemeName = "ControlDefault"
        '
        'lblCart
        '
        resources.ApplyResources(Me.lblCart, "lblCart")
        Me.lblCart.Name = "lblCart"
        Me.lblCart.ThemeName = "ControlDefault"
        '
        'lblProducts
        '
        resources.ApplyResources(Me.lblProducts, "lblProducts")
        Me.lblProducts.Name = "lblProducts"
        Me.lblProducts.ThemeName = "ControlDefault"
        '
        'btnCheckout
        '
        resources.ApplyResources(Me.btnCheckout, "btnCheckout")
        Me.btnCheckout.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCheckout.Name = "btnCheckout"
        Me.btnCheckout.ThemeName = "ControlDefault"
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblNote.BorderVisible = True
        Me.lblNote.Controls.Add(Me.btnHideNote)
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblNote.Image = My.Resources.Resources.Warning
        Me.lblNote.Name = "lblNote"
        Me.lblNote.ThemeName = "ControlDefault"
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
        '
        'GrbMain
        '
        Me.GrbMain.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GrbMain.Controls.Add(Me.btnClose)
        Me.GrbMain.Controls.Add(Me.grpPaymentMethod)
        Me.GrbMain.Controls.Add(Me.lvwOrderItems)
        Me.GrbMain.Controls.Add(Me.lvwItems)
        Me.GrbMain.Controls.Add(Me.btnCheckout)
        Me.GrbMain.Controls.Add(Me.lblCart)
        Me.GrbMain.Controls.Add(Me.lblProducts)
        resources.ApplyResources(Me.GrbMain, "GrbMain")
        Me.GrbMain.Name = "GrbMain"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabStop = True
        '
        'grpPaymentMethod
        '
        Me.grpPaymentMethod.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.grpPaymentMethod, "grpPaymentMethod")
        Me.grpPaymentMethod.Controls.Add(Me.optOpenPositions)
        Me.grpPaymentMethod.Controls.Add(Me.optFreeMargin)
        Me.grpPaymentMethod.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpPaymentMethod.Name = "grpPaymentMethod"
        '
        'optOpenPositions
        '
        resources.ApplyResources(Me.optOpenPositions, "optOpenPositions")
        Me.optOpenPositions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.optOpenPositions.Name = "optOpenPositions"
        Me.optOpenPositions.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'optFreeMargin
        '
        resources.ApplyResources(Me.optFreeMargin, "optFreeMargin")
        Me.optFreeMargin.Name = "optFreeMargin"
        Me.optFreeMargin.TabStop = False
        '
        'grpTotals
        '
        Me.grpTotals.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.grpTotals, "grpTotals")
        Me.grpTotals.Controls.Add(Me.dgrdTotals)
        Me.grpTotals.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpTotals.Name = "grpTotals"
        '
        'dgrdTotals
        '
        Me.dgrdTotals.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdTotals, "dgrdTotals")
        Me.dgrdTotals.MasterTemplate.AllowAddNewRow = False
        Me.dgrdTotals.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdTotals.MasterTemplate.AllowDeleteRow = False
        Me.dgrdTotals.MasterTemplate.AllowRowResize = False
        Me.dgrdTotals.MasterTemplate.AutoExpandGroups = True
        Me.dgrdTotals.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.AllowSort = False
        GridViewTextBoxColumn1.FieldName = "PropertyName"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.Name = "PropertyName"
        GridViewTextBoxColumn1.VisibleInColumnChooser = False
        GridViewTextBoxColumn1.Width = 201
        GridViewTextBoxColumn2.AllowSort = False
        GridViewTextBoxColumn2.FieldName = "Value"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.Name = "Value"
        GridViewTextBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn2.VisibleInColumnChooser = False
        GridViewTextBoxColumn2.Width = 144
        GridViewTextBoxColumn3.AllowSort = False
        GridViewTextBoxColumn3.FieldName = "Category"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.IsVisible = False
        GridViewTextBoxColumn3.Name = "Category"
        GridViewTextBoxColumn3.VisibleInColumnChooser = False
        GridViewTextBoxColumn3.Width = 43
        Me.dgrdTotals.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3})
        Me.dgrdTotals.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdTotals.MasterTemplate.EnableSorting = False
        Me.dgrdTotals.MasterTemplate.ShowColumnHeaders = False
        Me.dgrdTotals.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdTotals.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdTotals.Name = "dgrdTotals"
        Me.dgrdTotals.ReadOnly = True
        Me.dgrdTotals.ShowGroupPanel = False
        Me.dgrdTotals.ThemeName = "ControlDefault"
        '
        'frmGaldaRix
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.grpTotals)
        Me.Controls.Add(Me.GrbMain)
        Me.Controls.Add(Me.lblNote)
        Me.MinimizeBox = False
        Me.Name = "frmGaldaRix"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.lvwOrderItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProducts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCheckout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.GrbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrbMain.ResumeLayout(False)
        Me.GrbMain.PerformLayout()
        CType(Me.grpPaymentMethod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPaymentMethod.ResumeLayout(False)
        Me.grpPaymentMethod.PerformLayout()
        CType(Me.optOpenPositions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFreeMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTotals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTotals.ResumeLayout(False)
        CType(Me.dgrdTotals.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdTotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lvwOrderItems As Telerik.WinControls.UI.RadListView
    Private WithEvents lvwItems As Telerik.WinControls.UI.RadListView
    Private lblCart As Telerik.WinControls.UI.RadLabel
    Private lblProducts As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnCheckout As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents GrbMain As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents grpTotals As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents grpPaymentMethod As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optOpenPositions As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optFreeMargin As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents btnClose As System.Windows.Forms.LinkLabel
    Friend WithEvents dgrdTotals As Telerik.WinControls.UI.RadGridView
End Class
