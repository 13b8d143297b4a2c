<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpacestationSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpacestationSettings))
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnSubmit = New Telerik.WinControls.UI.RadButton()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.grpSpacestationSettings = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblLockAccounts = New Telerik.WinControls.UI.RadLabel()
        Me.dropDownLockClientsDays = New Telerik.WinControls.UI.RadDropDownList()
        Me.TPFSStoreTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.lblStatementBCC = New Telerik.WinControls.UI.RadLabel()
        Me.txtStatementBCCs = New Telerik.WinControls.UI.RadTextBox()
        Me.lblFsTiming = New Telerik.WinControls.UI.RadLabel()
        Me.FPCheckboxes = New System.Windows.Forms.FlowLayoutPanel()
        Me.chklockaccountwhenliquidated = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkhitOrdersWithHighLowPrices = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkhitOrdersWithLastPrice = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkignoreLiquidationWhenLiquidated = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkpublicdisableaccountmirroring = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkpublicdisableagentcommission = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkEmergencyStopTrade = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkHideOrdersFromStatement = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkStopEntryOrders = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkStopSLTPOrders = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblDealerSlideNews = New Telerik.WinControls.UI.RadLabel()
        Me.lblClientsSlideNews = New Telerik.WinControls.UI.RadLabel()
        Me.dropDownDemoExpiryDays = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblDemoExpiryDays = New Telerik.WinControls.UI.RadLabel()
        Me.lblAmountScale = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownAmountScale = New Telerik.WinControls.UI.RadDropDownList()
        Me.txtClientsSlideNews = New Telerik.WinControls.UI.RadTextBox()
        Me.txtDealersSlideNews = New Telerik.WinControls.UI.RadTextBox()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.grpSpacestationSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSpacestationSettings.SuspendLayout()
        CType(Me.lblLockAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dropDownLockClientsDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TPFSStoreTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStatementBCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatementBCCs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFsTiming, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FPCheckboxes.SuspendLayout()
        CType(Me.chklockaccountwhenliquidated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkhitOrdersWithHighLowPrices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkhitOrdersWithLastPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkignoreLiquidationWhenLiquidated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkpublicdisableaccountmirroring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkpublicdisableagentcommission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmergencyStopTrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideOrdersFromStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStopEntryOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStopSLTPOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDealerSlideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblClientsSlideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dropDownDemoExpiryDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDemoExpiryDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmountScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAmountScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientsSlideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDealersSlideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnSubmit
        '
        resources.ApplyResources(Me.btnSubmit, "btnSubmit")
        Me.btnSubmit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.ThemeName = "ControlDefault"
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblNote.BorderVisible = True
        Me.lblNote.Controls.Add(Me.btnHideNote)
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblNote.Image = Global.CyteTro.My.Resources.Resources.Warning
        Me.lblNote.Name = "lblNote"
        Me.lblNote.ThemeName = "ControlDefault"
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
        '
        'grpSpacestationSettings
        '
        resources.ApplyResources(Me.grpSpacestationSettings, "grpSpacestationSettings")
        Me.grpSpacestationSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpSpacestationSettings.Controls.Add(Me.lblLockAccounts)
        Me.grpSpacestationSettings.Controls.Add(Me.dropDownLockClientsDays)
        Me.grpSpacestationSettings.Controls.Add(Me.TPFSStoreTime)
        Me.grpSpacestationSettings.Controls.Add(Me.lblStatementBCC)
        Me.grpSpacestationSettings.Controls.Add(Me.txtStatementBCCs)
        Me.grpSpacestationSettings.Controls.Add(Me.lblFsTiming)
        Me.grpSpacestationSettings.Controls.Add(Me.FPCheckboxes)
        Me.grpSpacestationSettings.Controls.Add(Me.lblDealerSlideNews)
        Me.grpSpacestationSettings.Controls.Add(Me.lblClientsSlideNews)
        Me.grpSpacestationSettings.Controls.Add(Me.dropDownDemoExpiryDays)
        Me.grpSpacestationSettings.Controls.Add(Me.lblDemoExpiryDays)
        Me.grpSpacestationSettings.Controls.Add(Me.lblAmountScale)
        Me.grpSpacestationSettings.Controls.Add(Me.DropDownAmountScale)
        Me.grpSpacestationSettings.Controls.Add(Me.txtClientsSlideNews)
        Me.grpSpacestationSettings.Controls.Add(Me.txtDealersSlideNews)
        Me.grpSpacestationSettings.Name = "grpSpacestationSettings"
        Me.grpSpacestationSettings.TabStop = False
        Me.grpSpacestationSettings.ThemeName = "ControlDefault"
        '
        'lblLockAccounts
        '
        resources.ApplyResources(Me.lblLockAccounts, "lblLockAccounts")
        Me.lblLockAccounts.Name = "lblLockAccounts"
        Me.lblLockAccounts.ThemeName = "ControlDefault"
        '
        'dropDownLockClientsDays
        '
        resources.ApplyResources(Me.dropDownLockClientsDays, "dropDownLockClientsDays")
        Me.dropDownLockClientsDays.AllowShowFocusCues = True
        Me.dropDownLockClientsDays.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.dropDownLockClientsDays.DropDownAnimationEnabled = True
        Me.dropDownLockClientsDays.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.dropDownLockClientsDays.Name = "dropDownLockClientsDays"
        Me.dropDownLockClientsDays.ThemeName = "ControlDefault"
        '
        'TPFSStoreTime
        '
        resources.ApplyResources(Me.TPFSStoreTime, "TPFSStoreTime")
        Me.TPFSStoreTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPFSStoreTime.Name = "TPFSStoreTime"
        Me.TPFSStoreTime.TabStop = False
        Me.TPFSStoreTime.ThemeName = "ControlDefault"
        Me.TPFSStoreTime.Value = New Date(2021, 10, 9, 0, 0, 0, 0)
        '
        'lblStatementBCC
        '
        resources.ApplyResources(Me.lblStatementBCC, "lblStatementBCC")
        Me.lblStatementBCC.Name = "lblStatementBCC"
        Me.lblStatementBCC.ThemeName = "ControlDefault"
        '
        'txtStatementBCCs
        '
        resources.ApplyResources(Me.txtStatementBCCs, "txtStatementBCCs")
        Me.txtStatementBCCs.Name = "txtStatementBCCs"
        Me.txtStatementBCCs.ShowClearButton = True
        Me.txtStatementBCCs.ThemeName = "ControlDefault"
        '
        'lblFsTiming
        '
        resources.ApplyResources(Me.lblFsTiming, "lblFsTiming")
        Me.lblFsTiming.Name = "lblFsTiming"
        Me.lblFsTiming.ThemeName = "ControlDefault"
        '
        'FPCheckboxes
        '
        resources.ApplyResources(Me.FPCheckboxes, "FPCheckboxes")
        Me.FPCheckboxes.Controls.Add(Me.chklockaccountwhenliquidated)
        Me.FPCheckboxes.Controls.Add(Me.chkhitOrdersWithHighLowPrices)
        Me.FPCheckboxes.Controls.Add(Me.chkhitOrdersWithLastPrice)
        Me.FPCheckboxes.Controls.Add(Me.chkignoreLiquidationWhenLiquidated)
        Me.FPCheckboxes.Controls.Add(Me.chkpublicdisableaccountmirroring)
        Me.FPCheckboxes.Controls.Add(Me.chkpublicdisableagentcommission)
        Me.FPCheckboxes.Controls.Add(Me.chkEmergencyStopTrade)
        Me.FPCheckboxes.Controls.Add(Me.chkHideOrdersFromStatement)
        Me.FPCheckboxes.Controls.Add(Me.chkStopEntryOrders)
        Me.FPCheckboxes.Controls.Add(Me.chkStopSLTPOrders)
        Me.FPCheckboxes.Name = "FPCheckboxes"
        '
        'chklockaccountwhenliquidated
        '
        resources.ApplyResources(Me.chklockaccountwhenliquidated, "chklockaccountwhenliquidated")
        Me.chklockaccountwhenliquidated.Name = "chklockaccountwhenliquidated"
        '
        'chkhitOrdersWithHighLowPrices
        '
        resources.ApplyResources(Me.chkhitOrdersWithHighLowPrices, "chkhitOrdersWithHighLowPrices")
        Me.chkhitOrdersWithHighLowPrices.Name = "chkhitOrdersWithHighLowPrices"
        '
        'chkhitOrdersWithLastPrice
        '
        resources.ApplyResources(Me.chkhitOrdersWithLastPrice, "chkhitOrdersWithLastPrice")
        Me.chkhitOrdersWithLastPrice.Name = "chkhitOrdersWithLastPrice"
        '
        'chkignoreLiquidationWhenLiquidated
        '
        resources.ApplyResources(Me.chkignoreLiquidationWhenLiquidated, "chkignoreLiquidationWhenLiquidated")
        Me.chkignoreLiquidationWhenLiquidated.Name = "chkignoreLiquidationWhenLiquidated"
        '
        'chkpublicdisableaccountmirroring
        '
        resources.ApplyResources(Me.chkpublicdisableaccountmirroring, "chkpublicdisableaccountmirroring")
        Me.chkpublicdisableaccountmirroring.Name = "chkpublicdisableaccountmirroring"
        '
        'chkpublicdisableagentcommission
        '
        resources.ApplyResources(Me.chkpublicdisableagentcommission, "chkpublicdisableagentcommission")
        Me.chkpublicdisableagentcommission.Name = "chkpublicdisableagentcommission"
        '
        'chkEmergencyStopTrade
        '
        resources.ApplyResources(Me.chkEmergencyStopTrade, "chkEmergencyStopTrade")
        Me.chkEmergencyStopTrade.Name = "chkEmergencyStopTrade"
        '
        'chkHideOrdersFromStatement
        '
        resources.ApplyResources(Me.chkHideOrdersFromStatement, "chkHideOrdersFromStatement")
        Me.chkHideOrdersFromStatement.Name = "chkHideOrdersFromStatement"
        '
        'chkStopEntryOrders
        '
        resources.ApplyResources(Me.chkStopEntryOrders, "chkStopEntryOrders")
        Me.chkStopEntryOrders.Name = "chkStopEntryOrders"
        '
        'chkStopSLTPOrders
        '
        resources.ApplyResources(Me.chkStopSLTPOrders, "chkStopSLTPOrders")
        Me.chkStopSLTPOrders.Name = "chkStopSLTPOrders"
        '
        'lblDealerSlideNews
        '
        resources.ApplyResources(Me.lblDealerSlideNews, "lblDealerSlideNews")
        Me.lblDealerSlideNews.Name = "lblDealerSlideNews"
        Me.lblDealerSlideNews.ThemeName = "ControlDefault"
        '
        'lblClientsSlideNews
        '
        resources.ApplyResources(Me.lblClientsSlideNews, "lblClientsSlideNews")
        Me.lblClientsSlideNews.Name = "lblClientsSlideNews"
        Me.lblClientsSlideNews.ThemeName = "ControlDefault"
        '
        'dropDownDemoExpiryDays
        '
        resources.ApplyResources(Me.dropDownDemoExpiryDays, "dropDownDemoExpiryDays")
        Me.dropDownDemoExpiryDays.AllowShowFocusCues = True
        Me.dropDownDemoExpiryDays.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.dropDownDemoExpiryDays.DropDownAnimationEnabled = True
        Me.dropDownDemoExpiryDays.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.dropDownDemoExpiryDays.Name = "dropDownDemoExpiryDays"
        Me.dropDownDemoExpiryDays.ThemeName = "ControlDefault"
        '
        'lblDemoExpiryDays
        '
        resources.ApplyResources(Me.lblDemoExpiryDays, "lblDemoExpiryDays")
        Me.lblDemoExpiryDays.Name = "lblDemoExpiryDays"
        Me.lblDemoExpiryDays.ThemeName = "ControlDefault"
        '
        'lblAmountScale
        '
        resources.ApplyResources(Me.lblAmountScale, "lblAmountScale")
        Me.lblAmountScale.Name = "lblAmountScale"
        Me.lblAmountScale.ThemeName = "ControlDefault"
        '
        'DropDownAmountScale
        '
        resources.ApplyResources(Me.DropDownAmountScale, "DropDownAmountScale")
        Me.DropDownAmountScale.AllowShowFocusCues = True
        Me.DropDownAmountScale.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownAmountScale.DropDownAnimationEnabled = True
        Me.DropDownAmountScale.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownAmountScale.Name = "DropDownAmountScale"
        Me.DropDownAmountScale.ThemeName = "ControlDefault"
        '
        'txtClientsSlideNews
        '
        resources.ApplyResources(Me.txtClientsSlideNews, "txtClientsSlideNews")
        Me.txtClientsSlideNews.Name = "txtClientsSlideNews"
        Me.txtClientsSlideNews.ShowClearButton = True
        Me.txtClientsSlideNews.ThemeName = "ControlDefault"
        '
        'txtDealersSlideNews
        '
        resources.ApplyResources(Me.txtDealersSlideNews, "txtDealersSlideNews")
        Me.txtDealersSlideNews.Name = "txtDealersSlideNews"
        Me.txtDealersSlideNews.ShowClearButton = True
        Me.txtDealersSlideNews.ThemeName = "ControlDefault"
        '
        'frmSpacestationSettings
        '
        Me.AcceptButton = Me.btnSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpSpacestationSettings)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpacestationSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.grpSpacestationSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSpacestationSettings.ResumeLayout(False)
        Me.grpSpacestationSettings.PerformLayout()
        CType(Me.lblLockAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dropDownLockClientsDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TPFSStoreTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStatementBCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatementBCCs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFsTiming, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FPCheckboxes.ResumeLayout(False)
        Me.FPCheckboxes.PerformLayout()
        CType(Me.chklockaccountwhenliquidated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkhitOrdersWithHighLowPrices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkhitOrdersWithLastPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkignoreLiquidationWhenLiquidated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkpublicdisableaccountmirroring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkpublicdisableagentcommission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmergencyStopTrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideOrdersFromStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStopEntryOrders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStopSLTPOrders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDealerSlideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblClientsSlideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dropDownDemoExpiryDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDemoExpiryDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmountScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownAmountScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientsSlideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDealersSlideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents grpSpacestationSettings As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents chklockaccountwhenliquidated As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkhitOrdersWithHighLowPrices As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkignoreLiquidationWhenLiquidated As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents txtDealersSlideNews As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblDealerSlideNews As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtClientsSlideNews As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblClientsSlideNews As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownAmountScale As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblAmountScale As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FPCheckboxes As FlowLayoutPanel
    Friend WithEvents lblDemoExpiryDays As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dropDownDemoExpiryDays As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chkpublicdisableaccountmirroring As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkpublicdisableagentcommission As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblFsTiming As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkEmergencyStopTrade As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkHideOrdersFromStatement As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblStatementBCC As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtStatementBCCs As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chkStopEntryOrders As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkStopSLTPOrders As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents TPFSStoreTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents chkhitOrdersWithLastPrice As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents dropDownLockClientsDays As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblLockAccounts As Telerik.WinControls.UI.RadLabel
End Class
