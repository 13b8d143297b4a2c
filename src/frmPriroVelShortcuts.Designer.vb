<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPriroVelShortcuts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPriroVelShortcuts))
        Me.lblBuyOrderDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblBuyOrderVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblMarketWatchVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblMarketWatchDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblDealsVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblDealsDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblNetDealsVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblNetDealsDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblModifyPendingVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblModifyPendingDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblLogoutVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblLogoutDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblCancelPendingVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblCancelPendingDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblHistoruVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblHistoruDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblOrdersVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblOrdersDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblSellOrderVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblSellOrderDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblCancelAllPendingOrdersVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblCancelAllPendingOrdersDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblSaveMarketWatchVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblSaveMarketWatchDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblNavigatorVal = New Telerik.WinControls.UI.RadLabel()
        Me.lblNavigatorDesc = New Telerik.WinControls.UI.RadLabel()
        Me.btnClose = New System.Windows.Forms.LinkLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.lblResetInterfaceDesc = New Telerik.WinControls.UI.RadLabel()
        CType(Me.lblBuyOrderDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBuyOrderVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMarketWatchVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMarketWatchDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDealsVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDealsDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNetDealsVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNetDealsDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblModifyPendingVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblModifyPendingDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLogoutVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLogoutDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCancelPendingVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCancelPendingDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHistoruVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHistoruDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOrdersVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOrdersDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSellOrderVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSellOrderDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCancelAllPendingOrdersVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCancelAllPendingOrdersDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSaveMarketWatchVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSaveMarketWatchDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNavigatorVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNavigatorDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblResetInterfaceDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBuyOrderDesc
        '
        resources.ApplyResources(Me.lblBuyOrderDesc, "lblBuyOrderDesc")
        Me.lblBuyOrderDesc.Name = "lblBuyOrderDesc"
        Me.lblBuyOrderDesc.ThemeName = "ControlDefault"
        '
        'lblBuyOrderVal
        '
        resources.ApplyResources(Me.lblBuyOrderVal, "lblBuyOrderVal")
        Me.lblBuyOrderVal.Name = "lblBuyOrderVal"
        Me.lblBuyOrderVal.ThemeName = "ControlDefault"
        '
        'lblMarketWatchVal
        '
        resources.ApplyResources(Me.lblMarketWatchVal, "lblMarketWatchVal")
        Me.lblMarketWatchVal.Name = "lblMarketWatchVal"
        Me.lblMarketWatchVal.ThemeName = "ControlDefault"
        '
        'lblMarketWatchDesc
        '
        resources.ApplyResources(Me.lblMarketWatchDesc, "lblMarketWatchDesc")
        Me.lblMarketWatchDesc.Name = "lblMarketWatchDesc"
        Me.lblMarketWatchDesc.ThemeName = "ControlDefault"
        '
        'lblDealsVal
        '
        resources.ApplyResources(Me.lblDealsVal, "lblDealsVal")
        Me.lblDealsVal.Name = "lblDealsVal"
        Me.lblDealsVal.ThemeName = "ControlDefault"
        '
        'lblDealsDesc
        '
        resources.ApplyResources(Me.lblDealsDesc, "lblDealsDesc")
        Me.lblDealsDesc.Name = "lblDealsDesc"
        Me.lblDealsDesc.ThemeName = "ControlDefault"
        '
        'lblNetDealsVal
        '
        resources.ApplyResources(Me.lblNetDealsVal, "lblNetDealsVal")
        Me.lblNetDealsVal.Name = "lblNetDealsVal"
        Me.lblNetDealsVal.ThemeName = "ControlDefault"
        '
        'lblNetDealsDesc
        '
        resources.ApplyResources(Me.lblNetDealsDesc, "lblNetDealsDesc")
        Me.lblNetDealsDesc.Name = "lblNetDealsDesc"
        Me.lblNetDealsDesc.ThemeName = "ControlDefault"
        '
        'lblModifyPendingVal
        '
        resources.ApplyResources(Me.lblModifyPendingVal, "lblModifyPendingVal")
        Me.lblModifyPendingVal.Name = "lblModifyPendingVal"
        Me.lblModifyPendingVal.ThemeName = "ControlDefault"
        '
        'lblModifyPendingDesc
        '
        resources.ApplyResources(Me.lblModifyPendingDesc, "lblModifyPendingDesc")
        Me.lblModifyPendingDesc.Name = "lblModifyPendingDesc"
        Me.lblModifyPendingDesc.ThemeName = "ControlDefault"
        '
        'lblLogoutVal
        '
        resources.ApplyResources(Me.lblLogoutVal, "lblLogoutVal")
        Me.lblLogoutVal.Name = "lblLogoutVal"
        Me.lblLogoutVal.ThemeName = "ControlDefault"
        '
        'lblLogoutDesc
        '
        resources.ApplyResources(Me.lblLogoutDesc, "lblLogoutDesc")
        Me.lblLogoutDesc.Name = "lblLogoutDesc"
        Me.lblLogoutDesc.ThemeName = "ControlDefault"
        '
        'lblCancelPendingVal
        '
        resources.ApplyResources(Me.lblCancelPendingVal, "lblCancelPendingVal")
        Me.lblCancelPendingVal.Name = "lblCancelPendingVal"
        Me.lblCancelPendingVal.ThemeName = "ControlDefault"
        '
        'lblCancelPendingDesc
        '
        resources.ApplyResources(Me.lblCancelPendingDesc, "lblCancelPendingDesc")
        Me.lblCancelPendingDesc.Name = "lblCancelPendingDesc"
        Me.lblCancelPendingDesc.ThemeName = "ControlDefault"
        '
        'lblHistoruVal
        '
        resources.ApplyResources(Me.lblHistoruVal, "lblHistoruVal")
        Me.lblHistoruVal.Name = "lblHistoruVal"
        Me.lblHistoruVal.ThemeName = "ControlDefault"
        '
        'lblHistoruDesc
        '
        resources.ApplyResources(Me.lblHistoruDesc, "lblHistoruDesc")
        Me.lblHistoruDesc.Name = "lblHistoruDesc"
        Me.lblHistoruDesc.ThemeName = "ControlDefault"
        '
        'lblOrdersVal
        '
        resources.ApplyResources(Me.lblOrdersVal, "lblOrdersVal")
        Me.lblOrdersVal.Name = "lblOrdersVal"
        Me.lblOrdersVal.ThemeName = "ControlDefault"
        '
        'lblOrdersDesc
        '
        resources.ApplyResources(Me.lblOrdersDesc, "lblOrdersDesc")
        Me.lblOrdersDesc.Name = "lblOrdersDesc"
        Me.lblOrdersDesc.ThemeName = "ControlDefault"
        '
        'lblSellOrderVal
        '
        resources.ApplyResources(Me.lblSellOrderVal, "lblSellOrderVal")
        Me.lblSellOrderVal.Name = "lblSellOrderVal"
        Me.lblSellOrderVal.ThemeName = "ControlDefault"
        '
        'lblSellOrderDesc
        '
        resources.ApplyResources(Me.lblSellOrderDesc, "lblSellOrderDesc")
        Me.lblSellOrderDesc.Name = "lblSellOrderDesc"
        Me.lblSellOrderDesc.ThemeName = "ControlDefault"
        '
        'lblCancelAllPendingOrdersVal
        '
        resources.ApplyResources(Me.lblCancelAllPendingOrdersVal, "lblCancelAllPendingOrdersVal")
        Me.lblCancelAllPendingOrdersVal.Name = "lblCancelAllPendingOrdersVal"
        Me.lblCancelAllPendingOrdersVal.ThemeName = "ControlDefault"
        '
        'lblCancelAllPendingOrdersDesc
        '
        resources.ApplyResources(Me.lblCancelAllPendingOrdersDesc, "lblCancelAllPendingOrdersDesc")
        Me.lblCancelAllPendingOrdersDesc.Name = "lblCancelAllPendingOrdersDesc"
        Me.lblCancelAllPendingOrdersDesc.ThemeName = "ControlDefault"
        '
        'lblSaveMarketWatchVal
        '
        resources.ApplyResources(Me.lblSaveMarketWatchVal, "lblSaveMarketWatchVal")
        Me.lblSaveMarketWatchVal.Name = "lblSaveMarketWatchVal"
        Me.lblSaveMarketWatchVal.ThemeName = "ControlDefault"
        '
        'lblSaveMarketWatchDesc
        '
        resources.ApplyResources(Me.lblSaveMarketWatchDesc, "lblSaveMarketWatchDesc")
        Me.lblSaveMarketWatchDesc.Name = "lblSaveMarketWatchDesc"
        Me.lblSaveMarketWatchDesc.ThemeName = "ControlDefault"
        '
        'lblNavigatorVal
        '
        resources.ApplyResources(Me.lblNavigatorVal, "lblNavigatorVal")
        Me.lblNavigatorVal.Name = "lblNavigatorVal"
        Me.lblNavigatorVal.ThemeName = "ControlDefault"
        '
        'lblNavigatorDesc
        '
        resources.ApplyResources(Me.lblNavigatorDesc, "lblNavigatorDesc")
        Me.lblNavigatorDesc.Name = "lblNavigatorDesc"
        Me.lblNavigatorDesc.ThemeName = "ControlDefault"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabStop = True
        '
        'RadLabel1
        '
        resources.ApplyResources(Me.RadLabel1, "RadLabel1")
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.ThemeName = "ControlDefault"
        '
        'lblResetInterfaceDesc
        '
        resources.ApplyResources(Me.lblResetInterfaceDesc, "lblResetInterfaceDesc")
        Me.lblResetInterfaceDesc.Name = "lblResetInterfaceDesc"
        Me.lblResetInterfaceDesc.ThemeName = "ControlDefault"
        '
        'frmPriroVelShortcuts
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.lblResetInterfaceDesc)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblNavigatorVal)
        Me.Controls.Add(Me.lblNavigatorDesc)
        Me.Controls.Add(Me.lblSaveMarketWatchVal)
        Me.Controls.Add(Me.lblSaveMarketWatchDesc)
        Me.Controls.Add(Me.lblCancelAllPendingOrdersVal)
        Me.Controls.Add(Me.lblCancelAllPendingOrdersDesc)
        Me.Controls.Add(Me.lblLogoutVal)
        Me.Controls.Add(Me.lblLogoutDesc)
        Me.Controls.Add(Me.lblCancelPendingVal)
        Me.Controls.Add(Me.lblCancelPendingDesc)
        Me.Controls.Add(Me.lblHistoruVal)
        Me.Controls.Add(Me.lblHistoruDesc)
        Me.Controls.Add(Me.lblOrdersVal)
        Me.Controls.Add(Me.lblOrdersDesc)
        Me.Controls.Add(Me.lblSellOrderVal)
        Me.Controls.Add(Me.lblSellOrderDesc)
        Me.Controls.Add(Me.lblModifyPendingVal)
        Me.Controls.Add(Me.lblModifyPendingDesc)
        Me.Controls.Add(Me.lblNetDealsVal)
        Me.Controls.Add(Me.lblNetDealsDesc)
        Me.Controls.Add(Me.lblDealsVal)
        Me.Controls.Add(Me.lblDealsDesc)
        Me.Controls.Add(Me.lblMarketWatchVal)
        Me.Controls.Add(Me.lblMarketWatchDesc)
        Me.Controls.Add(Me.lblBuyOrderVal)
        Me.Controls.Add(Me.lblBuyOrderDesc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPriroVelShortcuts"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblBuyOrderDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBuyOrderVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMarketWatchVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMarketWatchDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDealsVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDealsDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNetDealsVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNetDealsDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblModifyPendingVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblModifyPendingDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLogoutVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLogoutDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCancelPendingVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCancelPendingDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHistoruVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHistoruDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOrdersVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOrdersDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSellOrderVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSellOrderDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCancelAllPendingOrdersVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCancelAllPendingOrdersDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSaveMarketWatchVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSaveMarketWatchDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNavigatorVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNavigatorDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblResetInterfaceDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBuyOrderDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblBuyOrderVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblMarketWatchVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblMarketWatchDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblDealsVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblDealsDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNetDealsVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNetDealsDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblModifyPendingVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblModifyPendingDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblLogoutVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblLogoutDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblCancelPendingVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblCancelPendingDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblHistoruVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblHistoruDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblOrdersVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblOrdersDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSellOrderVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSellOrderDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblCancelAllPendingOrdersVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblCancelAllPendingOrdersDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSaveMarketWatchVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSaveMarketWatchDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNavigatorVal As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNavigatorDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnClose As System.Windows.Forms.LinkLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblResetInterfaceDesc As Telerik.WinControls.UI.RadLabel
End Class
