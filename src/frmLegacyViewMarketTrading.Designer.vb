<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLegacyViewMarketTrading
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLegacyViewMarketTrading))
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnBuy = New Telerik.WinControls.UI.RadButton()
        Me.DropDownAmount = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownPositionType = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownPendingType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblScript = New Telerik.WinControls.UI.RadLabel()
        Me.lblAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblType = New Telerik.WinControls.UI.RadLabel()
        Me.lblPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblPendingType = New Telerik.WinControls.UI.RadLabel()
        Me.lblComment = New Telerik.WinControls.UI.RadLabel()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.btnSell = New Telerik.WinControls.UI.RadButton()
        Me.grpPlaceOrder = New System.Windows.Forms.GroupBox()
        Me.btnPlaceOrder = New Telerik.WinControls.UI.RadButton()
        Me.btnClose = New Telerik.WinControls.UI.RadButton()
        Me.lblDelimiter = New Telerik.WinControls.UI.RadLabel()
        Me.lblAskPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblBidPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblSL = New Telerik.WinControls.UI.RadLabel()
        Me.lblTP = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownHedgedTicketId = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownTicketId = New Telerik.WinControls.UI.RadDropDownList()
        Me.grpCloseByHedge = New System.Windows.Forms.GroupBox()
        Me.btnCloseByHedge = New Telerik.WinControls.UI.RadButton()
        Me.lblUnit = New Telerik.WinControls.UI.RadLabel()
        Me.grpHedgedTicketId = New Telerik.WinControls.UI.RadGroupBox()
        Me.grpTicketId = New Telerik.WinControls.UI.RadGroupBox()
        Me.txtEntryPrice = New Telerik.WinControls.UI.RadSpinEditor()
        Me.txtSL = New Telerik.WinControls.UI.RadSpinEditor()
        Me.txtTP = New Telerik.WinControls.UI.RadSpinEditor()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBuy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownPositionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownPendingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPendingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSell, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPlaceOrder.SuspendLayout()
        CType(Me.btnPlaceOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAskPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBidPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownHedgedTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCloseByHedge.SuspendLayout()
        CType(Me.btnCloseByHedge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpHedgedTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHedgedTicketId.SuspendLayout()
        CType(Me.grpTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTicketId.SuspendLayout()
        CType(Me.txtEntryPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnBuy
        '
        Me.btnBuy.BackColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnBuy.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnBuy, "btnBuy")
        Me.btnBuy.Name = "btnBuy"
        Me.btnBuy.ThemeName = "ControlDefault"
        '
        'DropDownAmount
        '
        Me.DropDownAmount.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownAmount, "DropDownAmount")
        Me.DropDownAmount.Name = "DropDownAmount"
        Me.DropDownAmount.ThemeName = "ControlDefault"
        '
        'DropDownCurrencies
        '
        Me.DropDownCurrencies.AllowShowFocusCues = True
        Me.DropDownCurrencies.DropDownAnimationEnabled = False
        Me.DropDownCurrencies.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownCurrencies, "DropDownCurrencies")
        Me.DropDownCurrencies.Name = "DropDownCurrencies"
        Me.DropDownCurrencies.ThemeName = "ControlDefault"
        '
        'DropDownPositionType
        '
        Me.DropDownPositionType.AllowShowFocusCues = True
        Me.DropDownPositionType.DropDownAnimationEnabled = False
        Me.DropDownPositionType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownPositionType, "DropDownPositionType")
        Me.DropDownPositionType.Name = "DropDownPositionType"
        Me.DropDownPositionType.ThemeName = "ControlDefault"
        '
        'DropDownPendingType
        '
        Me.DropDownPendingType.AllowShowFocusCues = True
        Me.DropDownPendingType.DropDownAnimationEnabled = False
        Me.DropDownPendingType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownPendingType, "DropDownPendingType")
        Me.DropDownPendingType.Name = "DropDownPendingType"
        Me.DropDownPendingType.ThemeName = "ControlDefault"
        '
        'lblScript
        '
        resources.ApplyResources(Me.lblScript, "lblScript")
        Me.lblScript.Name = "lblScript"
        Me.lblScript.ThemeName = "ControlDefault"
        '
        'lblAmount
        '
        resources.ApplyResources(Me.lblAmount, "lblAmount")
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.ThemeName = "ControlDefault"
        '
        'lblType
        '
        resources.ApplyResources(Me.lblType, "lblType")
        Me.lblType.Name = "lblType"
        Me.lblType.ThemeName = "ControlDefault"
        '
        'lblPrice
        '
        resources.ApplyResources(Me.lblPrice, "lblPrice")
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.ThemeName = "ControlDefault"
        '
        'lblPendingType
        '
        resources.ApplyResources(Me.lblPendingType, "lblPendingType")
        Me.lblPendingType.Name = "lblPendingType"
        Me.lblPendingType.ThemeName = "ControlDefault"
        '
        'lblComment
        '
        resources.ApplyResources(Me.lblComment, "lblComment")
        Me.lblComment.Name = "lblComment"
        Me.lblComment.ThemeName = "ControlDefault"
        '
        'txtComment
        '
        resources.ApplyResources(Me.txtComment, "txtComment")
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ShowClearButton = True
        Me.txtComment.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtComment.ThemeName = "ControlDefault"
        '
        'btnSell
        '
        Me.btnSell.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.btnSell.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnSell, "btnSell")
        Me.btnSell.Name = "btnSell"
        Me.btnSell.ThemeName = "ControlDefault"
        '
        'grpPlaceOrder
        '
        Me.grpPlaceOrder.Controls.Add(Me.btnPlaceOrder)
        Me.grpPlaceOrder.Controls.Add(Me.btnClose)
        resources.ApplyResources(Me.grpPlaceOrder, "grpPlaceOrder")
        Me.grpPlaceOrder.Name = "grpPlaceOrder"
        Me.grpPlaceOrder.TabStop = False
        '
        'btnPlaceOrder
        '
        Me.btnPlaceOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnPlaceOrder.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnPlaceOrder, "btnPlaceOrder")
        Me.btnPlaceOrder.Name = "btnPlaceOrder"
        Me.btnPlaceOrder.ThemeName = "ControlDefault"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ThemeName = "ControlDefault"
        '
        'lblDelimiter
        '
        resources.ApplyResources(Me.lblDelimiter, "lblDelimiter")
        Me.lblDelimiter.Name = "lblDelimiter"
        '
        'lblAskPrice
        '
        resources.ApplyResources(Me.lblAskPrice, "lblAskPrice")
        Me.lblAskPrice.Name = "lblAskPrice"
        '
        'lblBidPrice
        '
        resources.ApplyResources(Me.lblBidPrice, "lblBidPrice")
        Me.lblBidPrice.Name = "lblBidPrice"
        '
        'lblSL
        '
        resources.ApplyResources(Me.lblSL, "lblSL")
        Me.lblSL.Name = "lblSL"
        Me.lblSL.ThemeName = "ControlDefault"
        '
        'lblTP
        '
        resources.ApplyResources(Me.lblTP, "lblTP")
        Me.lblTP.Name = "lblTP"
        Me.lblTP.ThemeName = "ControlDefault"
        '
        'DropDownHedgedTicketId
        '
        resources.ApplyResources(Me.DropDownHedgedTicketId, "DropDownHedgedTicketId")
        Me.DropDownHedgedTicketId.DropDownAnimationEnabled = False
        Me.DropDownHedgedTicketId.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownHedgedTicketId.Name = "DropDownHedgedTicketId"
        Me.DropDownHedgedTicketId.ThemeName = "ControlDefault"
        '
        'DropDownTicketId
        '
        resources.ApplyResources(Me.DropDownTicketId, "DropDownTicketId")
        Me.DropDownTicketId.DropDownAnimationEnabled = False
        Me.DropDownTicketId.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownTicketId.Name = "DropDownTicketId"
        Me.DropDownTicketId.ThemeName = "ControlDefault"
        '
        'grpCloseByHedge
        '
        Me.grpCloseByHedge.Controls.Add(Me.btnCloseByHedge)
        resources.ApplyResources(Me.grpCloseByHedge, "grpCloseByHedge")
        Me.grpCloseByHedge.Name = "grpCloseByHedge"
        Me.grpCloseByHedge.TabStop = False
        '
        'btnCloseByHedge
        '
        Me.btnCloseByHedge.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.btnCloseByHedge.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCloseByHedge, "btnCloseByHedge")
        Me.btnCloseByHedge.Name = "btnCloseByHedge"
        Me.btnCloseByHedge.ThemeName = "ControlDefault"
        '
        'lblUnit
        '
        resources.ApplyResources(Me.lblUnit, "lblUnit")
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.ThemeName = "ControlDefault"
        '
        'grpHedgedTicketId
        '
        Me.grpHedgedTicketId.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpHedgedTicketId.Controls.Add(Me.DropDownHedgedTicketId)
        resources.ApplyResources(Me.grpHedgedTicketId, "grpHedgedTicketId")
        Me.grpHedgedTicketId.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpHedgedTicketId.Name = "grpHedgedTicketId"
        Me.grpHedgedTicketId.ThemeName = "ControlDefault"
        '
        'grpTicketId
        '
        Me.grpTicketId.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpTicketId.Controls.Add(Me.DropDownTicketId)
        resources.ApplyResources(Me.grpTicketId, "grpTicketId")
        Me.grpTicketId.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpTicketId.Name = "grpTicketId"
        Me.grpTicketId.ThemeName = "ControlDefault"
        '
        'txtEntryPrice
        '
        resources.ApplyResources(Me.txtEntryPrice, "txtEntryPrice")
        Me.txtEntryPrice.Name = "txtEntryPrice"
        '
        'txtSL
        '
        resources.ApplyResources(Me.txtSL, "txtSL")
        Me.txtSL.Name = "txtSL"
        '
        'txtTP
        '
        resources.ApplyResources(Me.txtTP, "txtTP")
        Me.txtTP.Name = "txtTP"
        '
        'frmLegacyViewMarketTrading
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.txtTP)
        Me.Controls.Add(Me.txtSL)
        Me.Controls.Add(Me.txtEntryPrice)
        Me.Controls.Add(Me.grpTicketId)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.grpCloseByHedge)
        Me.Controls.Add(Me.grpHedgedTicketId)
        Me.Controls.Add(Me.lblTP)
        Me.Controls.Add(Me.lblSL)
        Me.Controls.Add(Me.lblBidPrice)
        Me.Controls.Add(Me.lblAskPrice)
        Me.Controls.Add(Me.lblDelimiter)
        Me.Controls.Add(Me.grpPlaceOrder)
        Me.Controls.Add(Me.btnSell)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.lblPendingType)
        Me.Controls.Add(Me.DropDownPendingType)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.DropDownPositionType)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.DropDownAmount)
        Me.Controls.Add(Me.lblScript)
        Me.Controls.Add(Me.DropDownCurrencies)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnBuy)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLegacyViewMarketTrading"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBuy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownPositionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownPendingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPendingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSell, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPlaceOrder.ResumeLayout(False)
        CType(Me.btnPlaceOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAskPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBidPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownHedgedTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCloseByHedge.ResumeLayout(False)
        CType(Me.btnCloseByHedge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpHedgedTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHedgedTicketId.ResumeLayout(False)
        Me.grpHedgedTicketId.PerformLayout()
        CType(Me.grpTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTicketId.ResumeLayout(False)
        Me.grpTicketId.PerformLayout()
        CType(Me.txtEntryPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnBuy As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownAmount As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownPositionType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownPendingType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblScript As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPendingType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblComment As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnSell As Telerik.WinControls.UI.RadButton
    Friend WithEvents grpPlaceOrder As System.Windows.Forms.GroupBox
    Friend WithEvents btnPlaceOrder As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblDelimiter As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblAskPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblBidPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblTP As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnClose As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownHedgedTicketId As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownTicketId As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents grpCloseByHedge As System.Windows.Forms.GroupBox
    Friend WithEvents btnCloseByHedge As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblUnit As Telerik.WinControls.UI.RadLabel
    Friend WithEvents grpHedgedTicketId As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents grpTicketId As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtEntryPrice As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents txtSL As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents txtTP As Telerik.WinControls.UI.RadSpinEditor
End Class
