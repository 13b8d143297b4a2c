<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMailBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMailBox))
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdMailbox = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuMailbox = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemSendNewMail = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMarkAsRead = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAllMails = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMarkAsUnRead = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDeleteChecked = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.dgrdMailbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdMailbox.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdMailbox
        '
        Me.dgrdMailbox.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdMailbox, "dgrdMailbox")
        '
        'dgrdMailbox.MasterTemplate
        '
        Me.dgrdMailbox.MasterTemplate.AllowAddNewRow = False
        Me.dgrdMailbox.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdMailbox.MasterTemplate.AllowDeleteRow = False
        Me.dgrdMailbox.MasterTemplate.AllowRowResize = False
        Me.dgrdMailbox.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdMailbox.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn1.AllowResize = False
        GridViewCheckBoxColumn1.EnableHeaderCheckBox = True
        resources.ApplyResources(GridViewCheckBoxColumn1, "GridViewCheckBoxColumn1")
        GridViewCheckBoxColumn1.Name = "cSelected"
        GridViewCheckBoxColumn1.VisibleInColumnChooser = False
        GridViewCheckBoxColumn1.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn1.FieldName = "SenderUsername"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "cFrom"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.Width = 290
        GridViewTextBoxColumn2.FieldName = "MailSubject"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "cHeadLine"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 443
        GridViewTextBoxColumn3.FieldName = "FormattedMailDate"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "cNewTime"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.Width = 472
        GridViewTextBoxColumn4.FieldName = "MailId"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.IsVisible = False
        GridViewTextBoxColumn4.Name = "Id"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.VisibleInColumnChooser = False
        GridViewTextBoxColumn4.Width = 217
        Me.dgrdMailbox.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4})
        Me.dgrdMailbox.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdMailbox.MasterTemplate.EnableGrouping = False
        Me.dgrdMailbox.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdMailbox.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdMailbox.Name = "dgrdMailbox"
        Me.dgrdMailbox.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdMailbox.ThemeName = "ControlDefault"
        '
        'RadContextMenuMailbox
        '
        Me.RadContextMenuMailbox.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemSendNewMail, Me.RadMenuItemDeleteChecked, Me.RadMenuItemMarkAsRead, Me.RadMenuItemMarkAsUnRead, Me.RadMenuItemAllMails, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuMailbox.ThemeName = "ControlDefault"
        '
        'RadContextMenuMailbox.DropDown
        '
        Me.RadContextMenuMailbox.DropDown.AnimationEnabled = False
        Me.RadMenuItemSendNewMail.Name = "RadMenuItemSendNewMail"
        resources.ApplyResources(Me.RadMenuItemSendNewMail, "RadMenuItemSendNewMail")
        Me.RadMenuItemMarkAsRead.Name = "RadMenuItemMarkAsRead"
        resources.ApplyResources(Me.RadMenuItemMarkAsRead, "RadMenuItemMarkAsRead")
        Me.RadMenuItemAllMails.Name = "RadMenuItemAllMails"
        resources.ApplyResources(Me.RadMenuItemAllMails, "RadMenuItemAllMails")
        Me.RadMenuItemMarkAsUnRead.Name = "RadMenuItemMarkAsUnRead"
        resources.ApplyResources(Me.RadMenuItemMarkAsUnRead, "RadMenuItemMarkAsUnRead")
        Me.RadMenuItemDeleteChecked.Name = "RadMenuItemDeleteChecked"
        resources.ApplyResources(Me.RadMenuItemDeleteChecked, "RadMenuItemDeleteChecked")
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        Me.RadMenuItemFontSettings.UseCompatibleTextRendering = False
        Me.RadMenuItemColumnChooser.Name = "RadMenuItemColumnChooser"
        resources.ApplyResources(Me.RadMenuItemColumnChooser, "RadMenuItemColumnChooser")
        Me.RadMenuItemExport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemExportXLSX, Me.RadMenuItemExportPDF, Me.RadMenuItemExportCSV, Me.RadMenuItemExportTXT})
        Me.RadMenuItemExport.Name = "RadMenuItemExport"
        resources.ApplyResources(Me.RadMenuItemExport, "RadMenuItemExport")
        Me.RadMenuItemExportXLSX.Name = "RadMenuItemExportXLSX"
        resources.ApplyResources(Me.RadMenuItemExportXLSX, "RadMenuItemExportXLSX")
        Me.RadMenuItemExportPDF.Name = "RadMenuItemExportPDF"
        resources.ApplyResources(Me.RadMenuItemExportPDF, "RadMenuItemExportPDF")
        Me.RadMenuItemExportCSV.Name = "RadMenuItemExportCSV"
        resources.ApplyResources(Me.RadMenuItemExportCSV, "RadMenuItemExportCSV")
        Me.RadMenuItemExportTXT.Name = "RadMenuItemExportTXT"
        resources.ApplyResources(Me.RadMenuItemExportTXT, "RadMenuItemExportTXT")
        Me.RadMenuItemAutoArrange.Name = "RadMenuItemAutoArrange"
        resources.ApplyResources(Me.RadMenuItemAutoArrange, "RadMenuItemAutoArrange")
        '
        'FrmMailBox
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdMailbox)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMailBox"
        '
        '
        '
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdMailbox.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdMailbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgrdMailbox As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuMailbox As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSendNewMail As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMarkAsRead As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAllMails As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMarkAsUnRead As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDeleteChecked As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
End Class
