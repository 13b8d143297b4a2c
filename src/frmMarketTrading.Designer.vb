Partial Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarketTrading))
        Dim GridViewCommandColumn9 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewCommandColumn10 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCommandColumn11 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewCommandColumn12 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim TableViewDefinition11 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewCommandColumn13 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewCommandColumn14 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCommandColumn15 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim GridViewCommandColumn16 As Telerik.WinControls.UI.GridViewCommandColumn = New Telerik.WinControls.UI.GridViewCommandColumn()
        Dim TableViewDefinition12 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.UsersContainer = New Telerik.WinControls.UI.RadPopupContainer()
        Me.PanelMode = New Telerik.WinControls.UI.RadCollapsiblePanel()
        Me.dgrdOneClick = New Telerik.WinControls.UI.RadGridView()
        Me.btnOneClickCancelAllOrders = New Telerik.WinControls.UI.RadButton()
        Me.PanelCloseMode = New Telerik.WinControls.UI.RadCollapsiblePanel()
        Me.dgrdSLTPOneClick = New Telerik.WinControls.UI.RadGridView()
        Me.btnSLTPOneClickCancelAllOrders = New Telerik.WinControls.UI.RadButton()
        Me.RadTabbedFormControls = New Telerik.WinControls.UI.RadTabbedFormControl()
        Me.TabEnterMarket = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.btnSuccessOpen = New Telerik.WinControls.UI.RadButton()
        Me.grpExpiration = New Telerik.WinControls.UI.RadGroupBox()
        Me.chkGoodTillCancel = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblExpiration = New Telerik.WinControls.UI.RadLabel()
        Me.TPExpiration = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.grpMarketSLTP = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblMarketTP = New Telerik.WinControls.UI.RadLabel()
        Me.lblMarketSL = New Telerik.WinControls.UI.RadLabel()
        Me.txtMarketTP = New Telerik.WinControls.UI.RadSpinEditor()
        Me.txtMarketSL = New Telerik.WinControls.UI.RadSpinEditor()
        Me.grpComment = New Telerik.WinControls.UI.RadGroupBox()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.grpSL = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblMinusSL = New Telerik.WinControls.UI.RadLabel()
        Me.lblPlusSL = New Telerik.WinControls.UI.RadLabel()
        Me.txtSL = New Telerik.WinControls.UI.RadTextBox()
        Me.grpAskPrice = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblAskPrice = New Telerik.WinControls.UI.RadLabel()
        Me.grpTP = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblMinusTP = New Telerik.WinControls.UI.RadLabel()
        Me.lblPlusTP = New Telerik.WinControls.UI.RadLabel()
        Me.txtTP = New Telerik.WinControls.UI.RadTextBox()
        Me.grpBidPrice = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblBidPrice = New Telerik.WinControls.UI.RadLabel()
        Me.grpPendingType = New Telerik.WinControls.UI.RadGroupBox()
        Me.optSellStop = New Telerik.WinControls.UI.RadRadioButton()
        Me.optSellLimit = New Telerik.WinControls.UI.RadRadioButton()
        Me.optBuyStop = New Telerik.WinControls.UI.RadRadioButton()
        Me.optBuyLimit = New Telerik.WinControls.UI.RadRadioButton()
        Me.grpPendingPrice = New Telerik.WinControls.UI.RadGroupBox()
        Me.btnMinusPendingPrice = New Telerik.WinControls.UI.RadLabel()
        Me.btnPlusPendingPrice = New Telerik.WinControls.UI.RadLabel()
        Me.txtEntryPrice = New Telerik.WinControls.UI.RadTextBox()
        Me.grpMarketPending = New Telerik.WinControls.UI.RadGroupBox()
        Me.optPendingOrder = New Telerik.WinControls.UI.RadRadioButton()
        Me.optMarket = New Telerik.WinControls.UI.RadRadioButton()
        Me.grpCurrency = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownUsers = New Telerik.WinControls.UI.RadPopupEditor()
        Me.lblScriptInfo = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.grpAmount = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblUnit = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownAmount = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnBuy = New Telerik.WinControls.UI.RadButton()
        Me.btnSellPlace = New Telerik.WinControls.UI.RadButton()
        Me.TabExitMarket = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.btnCloseForm = New System.Windows.Forms.LinkLabel()
        Me.grpHedgedTicketInfo = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblHedgedTicketScript = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoHedgedTicketScript = New Telerik.WinControls.UI.RadLabel()
        Me.lblHedgedTicketType = New Telerik.WinControls.UI.RadLabel()
        Me.lblHedgedTicketPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblHedgedTicketAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblHedgedTicketId = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoHedgedTicketType = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoHedgedTicketPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoHedgedTicketAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoHedgedTicketId = New Telerik.WinControls.UI.RadLabel()
        Me.grpClosePrices = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblClosePrice = New Telerik.WinControls.UI.RadLabel()
        Me.grpOpenTicketInfo = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblOpenTicketScript = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoOpenTicketScript = New Telerik.WinControls.UI.RadLabel()
        Me.lblOpenTicketAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblOpenTicketType = New Telerik.WinControls.UI.RadLabel()
        Me.lblOpenTicketPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblOpenTicketId = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoOpenTicketType = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoOpenTicketOpenPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoOpenTicketAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblInfoOpenTicketId = New Telerik.WinControls.UI.RadLabel()
        Me.lblCloseNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideCloseNote = New System.Windows.Forms.LinkLabel()
        Me.grpCloseComment = New Telerik.WinControls.UI.RadGroupBox()
        Me.txtCloseComment = New Telerik.WinControls.UI.RadTextBox()
        Me.grpCloseAmount = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblCloseUnit = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCloseAmount = New Telerik.WinControls.UI.RadDropDownList()
        Me.btnClosePlusHundred = New Telerik.WinControls.UI.RadButton()
        Me.btnClosePlusTen = New Telerik.WinControls.UI.RadButton()
        Me.btnCloseMinusHundred = New Telerik.WinControls.UI.RadButton()
        Me.btnCloseMinusTen = New Telerik.WinControls.UI.RadButton()
        Me.grpTickets = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownHedgedTicketId = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownTicketId = New Telerik.WinControls.UI.RadDropDownList()
        Me.grpCloseType = New Telerik.WinControls.UI.RadGroupBox()
        Me.optCloseByHedge = New Telerik.WinControls.UI.RadRadioButton()
        Me.optNormalClose = New Telerik.WinControls.UI.RadRadioButton()
        Me.btnCloseAllByHedge = New Telerik.WinControls.UI.RadButton()
        Me.btnClose = New Telerik.WinControls.UI.RadButton()
        Me.btnSuccessClose = New Telerik.WinControls.UI.RadButton()
        Me.lblDPR = New Telerik.WinControls.UI.RadLabel()
        CType(Me.UsersContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsersContainer.SuspendLayout()
        CType(Me.PanelMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMode.PanelContainer.SuspendLayout()
        Me.PanelMode.SuspendLayout()
        CType(Me.dgrdOneClick, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdOneClick.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOneClickCancelAllOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelCloseMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCloseMode.PanelContainer.SuspendLayout()
        Me.PanelCloseMode.SuspendLayout()
        CType(Me.dgrdSLTPOneClick, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdSLTPOneClick.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSLTPOneClickCancelAllOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadTabbedFormControls.SuspendLayout()
        Me.TabEnterMarket.SuspendLayout()
        CType(Me.btnSuccessOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpExpiration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpExpiration.SuspendLayout()
        CType(Me.chkGoodTillCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblExpiration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TPExpiration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMarketSLTP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMarketSLTP.SuspendLayout()
        CType(Me.lblMarketTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMarketSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMarketTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMarketSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpComment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpComment.SuspendLayout()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSL.SuspendLayout()
        CType(Me.lblMinusSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPlusSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAskPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAskPrice.SuspendLayout()
        CType(Me.lblAskPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTP.SuspendLayout()
        CType(Me.lblMinusTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPlusTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBidPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBidPrice.SuspendLayout()
        CType(Me.lblBidPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPendingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPendingType.SuspendLayout()
        CType(Me.optSellStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSellLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optBuyStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optBuyLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPendingPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPendingPrice.SuspendLayout()
        CType(Me.btnMinusPendingPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPlusPendingPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEntryPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMarketPending, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMarketPending.SuspendLayout()
        CType(Me.optPendingOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMarket, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCurrency.SuspendLayout()
        CType(Me.DropDownUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DropDownUsers.SuspendLayout()
        CType(Me.lblScriptInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAmount.SuspendLayout()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnBuy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSellPlace, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabExitMarket.SuspendLayout()
        CType(Me.grpHedgedTicketInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHedgedTicketInfo.SuspendLayout()
        CType(Me.lblHedgedTicketScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoHedgedTicketScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHedgedTicketType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHedgedTicketPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHedgedTicketAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHedgedTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoHedgedTicketType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoHedgedTicketPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoHedgedTicketAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoHedgedTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpClosePrices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpClosePrices.SuspendLayout()
        CType(Me.lblClosePrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOpenTicketInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOpenTicketInfo.SuspendLayout()
        CType(Me.lblOpenTicketScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoOpenTicketScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenTicketAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenTicketType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenTicketPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoOpenTicketType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoOpenTicketOpenPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoOpenTicketAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfoOpenTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCloseNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblCloseNote.SuspendLayout()
        CType(Me.grpCloseComment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCloseComment.SuspendLayout()
        CType(Me.txtCloseComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCloseAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCloseAmount.SuspendLayout()
        CType(Me.lblCloseUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCloseAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClosePlusHundred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClosePlusTen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCloseMinusHundred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCloseMinusTen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTickets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTickets.SuspendLayout()
        CType(Me.DropDownHedgedTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCloseType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCloseType.SuspendLayout()
        CType(Me.optCloseByHedge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optNormalClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCloseAllByHedge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSuccessClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDPR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UsersContainer
        '
        resources.ApplyResources(Me.UsersContainer, "UsersContainer")
        Me.UsersContainer.Name = "UsersContainer"
        resources.ApplyResources(Me.UsersContainer.PanelContainer, "UsersContainer.PanelContainer")
        '
        'PanelMode
        '
        Me.PanelMode.AnimationFrames = 2
        resources.ApplyResources(Me.PanelMode, "PanelMode")
        Me.PanelMode.EnableAnimation = False
        Me.PanelMode.ExpandDirection = Telerik.WinControls.UI.RadDirection.Right
        Me.PanelMode.IsExpanded = False
        Me.PanelMode.Name = "PanelMode"
        Me.PanelMode.OwnerBoundsCache = New System.Drawing.Rectangle(427, 0, 460, 484)
        '
        'PanelMode.PanelContainer
        '
        Me.PanelMode.PanelContainer.Controls.Add(Me.dgrdOneClick)
        Me.PanelMode.PanelContainer.Controls.Add(Me.btnOneClickCancelAllOrders)
        resources.ApplyResources(Me.PanelMode.PanelContainer, "PanelMode.PanelContainer")
        '
        'dgrdOneClick
        '
        Me.dgrdOneClick.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdOneClick, "dgrdOneClick")
        '
        'dgrdOneClick.MasterTemplate
        '
        Me.dgrdOneClick.MasterTemplate.AllowAddNewRow = False
        Me.dgrdOneClick.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdOneClick.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdOneClick.MasterTemplate.AllowDeleteRow = False
        Me.dgrdOneClick.MasterTemplate.AllowDragToGroup = False
        Me.dgrdOneClick.MasterTemplate.AllowRowResize = False
        Me.dgrdOneClick.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCommandColumn9.AllowReorder = False
        GridViewCommandColumn9.AllowSort = False
        GridViewCommandColumn9.FieldName = "SellOrders"
        resources.ApplyResources(GridViewCommandColumn9, "GridViewCommandColumn9")
        GridViewCommandColumn9.MaxWidth = 74
        GridViewCommandColumn9.MinWidth = 74
        GridViewCommandColumn9.Name = "SellOrders"
        GridViewCommandColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCommandColumn9.Width = 74
        GridViewCommandColumn10.AllowReorder = False
        GridViewCommandColumn10.AllowSort = False
        GridViewCommandColumn10.FieldName = "SellTrade"
        resources.ApplyResources(GridViewCommandColumn10, "GridViewCommandColumn10")
        GridViewCommandColumn10.MaxWidth = 78
        GridViewCommandColumn10.MinWidth = 78
        GridViewCommandColumn10.Name = "SellTrade"
        GridViewCommandColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCommandColumn10.Width = 78
        GridViewTextBoxColumn3.AllowReorder = False
        GridViewTextBoxColumn3.AllowSort = False
        GridViewTextBoxColumn3.FieldName = "Price"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.Name = "Price"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn3.Width = 110
        GridViewCommandColumn11.AllowReorder = False
        GridViewCommandColumn11.AllowSort = False
        GridViewCommandColumn11.FieldName = "BuyTrade"
        resources.ApplyResources(GridViewCommandColumn11, "GridViewCommandColumn11")
        GridViewCommandColumn11.MaxWidth = 78
        GridViewCommandColumn11.MinWidth = 78
        GridViewCommandColumn11.Name = "BuyTrade"
        GridViewCommandColumn11.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCommandColumn11.Width = 78
        GridViewCommandColumn12.AllowReorder = False
        GridViewCommandColumn12.AllowSort = False
        GridViewCommandColumn12.FieldName = "BuyOrders"
        resources.ApplyResources(GridViewCommandColumn12, "GridViewCommandColumn12")
        GridViewCommandColumn12.MaxWidth = 88
        GridViewCommandColumn12.MinWidth = 88
        GridViewCommandColumn12.Name = "BuyOrders"
        GridViewCommandColumn12.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCommandColumn12.Width = 88
        Me.dgrdOneClick.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCommandColumn9, GridViewCommandColumn10, GridViewTextBoxColumn3, GridViewCommandColumn11, GridViewCommandColumn12})
        Me.dgrdOneClick.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdOneClick.MasterTemplate.EnableGrouping = False
        Me.dgrdOneClick.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdOneClick.MasterTemplate.ViewDefinition = TableViewDefinition11
        Me.dgrdOneClick.Name = "dgrdOneClick"
        Me.dgrdOneClick.ThemeName = "ControlDefault"
        '
        'btnOneClickCancelAllOrders
        '
        Me.btnOneClickCancelAllOrders.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnOneClickCancelAllOrders, "btnOneClickCancelAllOrders")
        Me.btnOneClickCancelAllOrders.Name = "btnOneClickCancelAllOrders"
        Me.btnOneClickCancelAllOrders.ThemeName = "ControlDefault"
        '
        'PanelCloseMode
        '
        Me.PanelCloseMode.AnimationFrames = 2
        resources.ApplyResources(Me.PanelCloseMode, "PanelCloseMode")
        Me.PanelCloseMode.EnableAnimation = False
        Me.PanelCloseMode.ExpandDirection = Telerik.WinControls.UI.RadDirection.Right
        Me.PanelCloseMode.IsExpanded = False
        Me.PanelCloseMode.Name = "PanelCloseMode"
        Me.PanelCloseMode.OwnerBoundsCache = New System.Drawing.Rectangle(427, 0, 460, 468)
        '
        'PanelCloseMode.PanelContainer
        '
        Me.PanelCloseMode.PanelContainer.Controls.Add(Me.dgrdSLTPOneClick)
        Me.PanelCloseMode.PanelContainer.Controls.Add(Me.btnSLTPOneClickCancelAllOrders)
        resources.ApplyResources(Me.PanelCloseMode.PanelContainer, "PanelCloseMode.PanelContainer")
        '
        'dgrdSLTPOneClick
        '
        Me.dgrdSLTPOneClick.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdSLTPOneClick, "dgrdSLTPOneClick")
        '
        'dgrdSLTPOneClick.MasterTemplate
        '
        Me.dgrdSLTPOneClick.MasterTemplate.AllowAddNewRow = False
        Me.dgrdSLTPOneClick.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdSLTPOneClick.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdSLTPOneClick.MasterTemplate.AllowDeleteRow = False
        Me.dgrdSLTPOneClick.MasterTemplate.AllowDragToGroup = False
        Me.dgrdSLTPOneClick.MasterTemplate.AllowRowResize = False
        Me.dgrdSLTPOneClick.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCommandColumn13.AllowReorder = False
        GridViewCommandColumn13.AllowSort = False
        GridViewCommandColumn13.FieldName = "SellOrders"
        resources.ApplyResources(GridViewCommandColumn13, "GridViewCommandColumn13")
        GridViewCommandColumn13.MaxWidth = 74
        GridViewCommandColumn13.MinWidth = 74
        GridViewCommandColumn13.Name = "SellOrders"
        GridViewCommandColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCommandColumn13.Width = 74
        GridViewCommandColumn14.AllowReorder = False
        GridViewCommandColumn14.AllowSort = False
        GridViewCommandColumn14.FieldName = "SellTrade"
        resources.ApplyResources(GridViewCommandColumn14, "GridViewCommandColumn14")
        GridViewCommandColumn14.MaxWidth = 78
        GridViewCommandColumn14.MinWidth = 78
        GridViewCommandColumn14.Name = "SellTrade"
        GridViewCommandColumn14.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCommandColumn14.Width = 78
        GridViewTextBoxColumn4.AllowReorder = False
        GridViewTextBoxColumn4.AllowSort = False
        GridViewTextBoxColumn4.FieldName = "Price"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.Name = "Price"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn4.Width = 110
        GridViewCommandColumn15.AllowReorder = False
        GridViewCommandColumn15.AllowSort = False
        GridViewCommandColumn15.FieldName = "BuyTrade"
        resources.ApplyResources(GridViewCommandColumn15, "GridViewCommandColumn15")
        GridViewCommandColumn15.MaxWidth = 78
        GridViewCommandColumn15.MinWidth = 78
        GridViewCommandColumn15.Name = "BuyTrade"
        GridViewCommandColumn15.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCommandColumn15.Width = 78
        GridViewCommandColumn16.AllowReorder = False
        GridViewCommandColumn16.AllowSort = False
        GridViewCommandColumn16.FieldName = "BuyOrders"
        resources.ApplyResources(GridViewCommandColumn16, "GridViewCommandColumn16")
        GridViewCommandColumn16.MaxWidth = 88
        GridViewCommandColumn16.MinWidth = 88
        GridViewCommandColumn16.Name = "BuyOrders"
        GridViewCommandColumn16.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCommandColumn16.Width = 88
        Me.dgrdSLTPOneClick.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCommandColumn13, GridViewCommandColumn14, GridViewTextBoxColumn4, GridViewCommandColumn15, GridViewCommandColumn16})
        Me.dgrdSLTPOneClick.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdSLTPOneClick.MasterTemplate.EnableGrouping = False
        Me.dgrdSLTPOneClick.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdSLTPOneClick.MasterTemplate.ViewDefinition = TableViewDefinition12
        Me.dgrdSLTPOneClick.Name = "dgrdSLTPOneClick"
        Me.dgrdSLTPOneClick.ThemeName = "ControlDefault"
        '
        'btnSLTPOneClickCancelAllOrders
        '
        Me.btnSLTPOneClickCancelAllOrders.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnSLTPOneClickCancelAllOrders, "btnSLTPOneClickCancelAllOrders")
        Me.btnSLTPOneClickCancelAllOrders.Name = "btnSLTPOneClickCancelAllOrders"
        Me.btnSLTPOneClickCancelAllOrders.ThemeName = "ControlDefault"
        '
        'RadTabbedFormControls
        '
        Me.RadTabbedFormControls.Controls.Add(Me.TabEnterMarket)
        Me.RadTabbedFormControls.Controls.Add(Me.TabExitMarket)
        Me.RadTabbedFormControls.ItemDragMode = Telerik.WinControls.UI.TabItemDragMode.None
        resources.ApplyResources(Me.RadTabbedFormControls, "RadTabbedFormControls")
        Me.RadTabbedFormControls.Name = "RadTabbedFormControls"
        Me.RadTabbedFormControls.SelectedTab = Me.TabEnterMarket
        Me.RadTabbedFormControls.ShowNewTabButton = False
        Me.RadTabbedFormControls.ShowTabCloseButton = False
        Me.RadTabbedFormControls.TabHeight = 28
        Me.RadTabbedFormControls.TabSpacing = -2
        Me.RadTabbedFormControls.ThemeName = "ControlDefault"
        '
        'TabEnterMarket
        '
        Me.TabEnterMarket.Controls.Add(Me.btnSuccessOpen)
        Me.TabEnterMarket.Controls.Add(Me.PanelMode)
        Me.TabEnterMarket.Controls.Add(Me.grpExpiration)
        Me.TabEnterMarket.Controls.Add(Me.grpMarketSLTP)
        Me.TabEnterMarket.Controls.Add(Me.grpComment)
        Me.TabEnterMarket.Controls.Add(Me.grpSL)
        Me.TabEnterMarket.Controls.Add(Me.grpAskPrice)
        Me.TabEnterMarket.Controls.Add(Me.grpTP)
        Me.TabEnterMarket.Controls.Add(Me.grpBidPrice)
        Me.TabEnterMarket.Controls.Add(Me.grpPendingType)
        Me.TabEnterMarket.Controls.Add(Me.grpPendingPrice)
        Me.TabEnterMarket.Controls.Add(Me.grpMarketPending)
        Me.TabEnterMarket.Controls.Add(Me.grpCurrency)
        Me.TabEnterMarket.Controls.Add(Me.grpAmount)
        Me.TabEnterMarket.Controls.Add(Me.lblNote)
        Me.TabEnterMarket.Controls.Add(Me.btnBuy)
        Me.TabEnterMarket.Controls.Add(Me.btnSellPlace)
        resources.ApplyResources(Me.TabEnterMarket, "TabEnterMarket")
        Me.TabEnterMarket.Name = "TabEnterMarket"
        Me.TabEnterMarket.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSuccessOpen
        '
        Me.btnSuccessOpen.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnSuccessOpen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnSuccessOpen, "btnSuccessOpen")
        Me.btnSuccessOpen.Name = "btnSuccessOpen"
        Me.btnSuccessOpen.ThemeName = "ControlDefault"
        '
        'grpExpiration
        '
        Me.grpExpiration.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpExpiration.Controls.Add(Me.chkGoodTillCancel)
        Me.grpExpiration.Controls.Add(Me.lblExpiration)
        Me.grpExpiration.Controls.Add(Me.TPExpiration)
        resources.ApplyResources(Me.grpExpiration, "grpExpiration")
        Me.grpExpiration.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpExpiration.Name = "grpExpiration"
        Me.grpExpiration.ThemeName = "ControlDefault"
        '
        'chkGoodTillCancel
        '
        resources.ApplyResources(Me.chkGoodTillCancel, "chkGoodTillCancel")
        Me.chkGoodTillCancel.Name = "chkGoodTillCancel"
        Me.chkGoodTillCancel.ThemeName = "ControlDefault"
        '
        'lblExpiration
        '
        resources.ApplyResources(Me.lblExpiration, "lblExpiration")
        Me.lblExpiration.Name = "lblExpiration"
        '
        'TPExpiration
        '
        resources.ApplyResources(Me.TPExpiration, "TPExpiration")
        Me.TPExpiration.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPExpiration.Name = "TPExpiration"
        Me.TPExpiration.TabStop = False
        Me.TPExpiration.ThemeName = "ControlDefault"
        Me.TPExpiration.Value = New Date(0)
        '
        'grpMarketSLTP
        '
        Me.grpMarketSLTP.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpMarketSLTP.Controls.Add(Me.lblMarketTP)
        Me.grpMarketSLTP.Controls.Add(Me.lblMarketSL)
        Me.grpMarketSLTP.Controls.Add(Me.txtMarketTP)
        Me.grpMarketSLTP.Controls.Add(Me.txtMarketSL)
        resources.ApplyResources(Me.grpMarketSLTP, "grpMarketSLTP")
        Me.grpMarketSLTP.Name = "grpMarketSLTP"
        Me.grpMarketSLTP.ThemeName = "ControlDefault"
        '
        'lblMarketTP
        '
        resources.ApplyResources(Me.lblMarketTP, "lblMarketTP")
        Me.lblMarketTP.Name = "lblMarketTP"
        '
        'lblMarketSL
        '
        resources.ApplyResources(Me.lblMarketSL, "lblMarketSL")
        Me.lblMarketSL.Name = "lblMarketSL"
        '
        'txtMarketTP
        '
        resources.ApplyResources(Me.txtMarketTP, "txtMarketTP")
        Me.txtMarketTP.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.txtMarketTP.Name = "txtMarketTP"
        '
        'txtMarketSL
        '
        resources.ApplyResources(Me.txtMarketSL, "txtMarketSL")
        Me.txtMarketSL.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.txtMarketSL.Name = "txtMarketSL"
        '
        'grpComment
        '
        Me.grpComment.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpComment.Controls.Add(Me.txtComment)
        resources.ApplyResources(Me.grpComment, "grpComment")
        Me.grpComment.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpComment.Name = "grpComment"
        Me.grpComment.ThemeName = "ControlDefault"
        '
        'txtComment
        '
        resources.ApplyResources(Me.txtComment, "txtComment")
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ShowClearButton = True
        Me.txtComment.ThemeName = "ControlDefault"
        '
        'grpSL
        '
        Me.grpSL.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpSL.Controls.Add(Me.lblMinusSL)
        Me.grpSL.Controls.Add(Me.lblPlusSL)
        Me.grpSL.Controls.Add(Me.txtSL)
        resources.ApplyResources(Me.grpSL, "grpSL")
        Me.grpSL.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpSL.Name = "grpSL"
        Me.grpSL.ThemeName = "ControlDefault"
        '
        'lblMinusSL
        '
        resources.ApplyResources(Me.lblMinusSL, "lblMinusSL")
        Me.lblMinusSL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMinusSL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.lblMinusSL.Name = "lblMinusSL"
        Me.lblMinusSL.ThemeName = "ControlDefault"
        '
        'lblPlusSL
        '
        resources.ApplyResources(Me.lblPlusSL, "lblPlusSL")
        Me.lblPlusSL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlusSL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(107, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblPlusSL.Name = "lblPlusSL"
        Me.lblPlusSL.ThemeName = "ControlDefault"
        '
        'txtSL
        '
        resources.ApplyResources(Me.txtSL, "txtSL")
        Me.txtSL.Name = "txtSL"
        Me.txtSL.ShowClearButton = True
        Me.txtSL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSL.ThemeName = "ControlDefault"
        '
        'grpAskPrice
        '
        Me.grpAskPrice.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpAskPrice.Controls.Add(Me.lblAskPrice)
        resources.ApplyResources(Me.grpAskPrice, "grpAskPrice")
        Me.grpAskPrice.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpAskPrice.Name = "grpAskPrice"
        Me.grpAskPrice.ThemeName = "ControlDefault"
        '
        'lblAskPrice
        '
        resources.ApplyResources(Me.lblAskPrice, "lblAskPrice")
        Me.lblAskPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(107, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblAskPrice.Name = "lblAskPrice"
        Me.lblAskPrice.ThemeName = "ControlDefault"
        '
        'grpTP
        '
        Me.grpTP.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpTP.Controls.Add(Me.lblMinusTP)
        Me.grpTP.Controls.Add(Me.lblPlusTP)
        Me.grpTP.Controls.Add(Me.txtTP)
        resources.ApplyResources(Me.grpTP, "grpTP")
        Me.grpTP.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpTP.Name = "grpTP"
        Me.grpTP.ThemeName = "ControlDefault"
        '
        'lblMinusTP
        '
        resources.ApplyResources(Me.lblMinusTP, "lblMinusTP")
        Me.lblMinusTP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMinusTP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.lblMinusTP.Name = "lblMinusTP"
        Me.lblMinusTP.ThemeName = "ControlDefault"
        '
        'lblPlusTP
        '
        resources.ApplyResources(Me.lblPlusTP, "lblPlusTP")
        Me.lblPlusTP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPlusTP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(107, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblPlusTP.Name = "lblPlusTP"
        Me.lblPlusTP.ThemeName = "ControlDefault"
        '
        'txtTP
        '
        resources.ApplyResources(Me.txtTP, "txtTP")
        Me.txtTP.Name = "txtTP"
        Me.txtTP.ShowClearButton = True
        Me.txtTP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTP.ThemeName = "ControlDefault"
        '
        'grpBidPrice
        '
        Me.grpBidPrice.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpBidPrice.Controls.Add(Me.lblBidPrice)
        resources.ApplyResources(Me.grpBidPrice, "grpBidPrice")
        Me.grpBidPrice.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpBidPrice.Name = "grpBidPrice"
        Me.grpBidPrice.ThemeName = "ControlDefault"
        '
        'lblBidPrice
        '
        resources.ApplyResources(Me.lblBidPrice, "lblBidPrice")
        Me.lblBidPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(107, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblBidPrice.Name = "lblBidPrice"
        Me.lblBidPrice.ThemeName = "ControlDefault"
        '
        'grpPendingType
        '
        Me.grpPendingType.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpPendingType.Controls.Add(Me.optSellStop)
        Me.grpPendingType.Controls.Add(Me.optSellLimit)
        Me.grpPendingType.Controls.Add(Me.optBuyStop)
        Me.grpPendingType.Controls.Add(Me.optBuyLimit)
        resources.ApplyResources(Me.grpPendingType, "grpPendingType")
        Me.grpPendingType.Name = "grpPendingType"
        Me.grpPendingType.ThemeName = "ControlDefault"
        '
        'optSellStop
        '
        resources.ApplyResources(Me.optSellStop, "optSellStop")
        Me.optSellStop.Name = "optSellStop"
        Me.optSellStop.TabStop = False
        '
        'optSellLimit
        '
        resources.ApplyResources(Me.optSellLimit, "optSellLimit")
        Me.optSellLimit.Name = "optSellLimit"
        Me.optSellLimit.TabStop = False
        '
        'optBuyStop
        '
        resources.ApplyResources(Me.optBuyStop, "optBuyStop")
        Me.optBuyStop.Name = "optBuyStop"
        Me.optBuyStop.TabStop = False
        '
        'optBuyLimit
        '
        Me.optBuyLimit.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.optBuyLimit, "optBuyLimit")
        Me.optBuyLimit.Name = "optBuyLimit"
        Me.optBuyLimit.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'grpPendingPrice
        '
        Me.grpPendingPrice.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpPendingPrice.Controls.Add(Me.lblDPR)
        Me.grpPendingPrice.Controls.Add(Me.btnMinusPendingPrice)
        Me.grpPendingPrice.Controls.Add(Me.btnPlusPendingPrice)
        Me.grpPendingPrice.Controls.Add(Me.txtEntryPrice)
        resources.ApplyResources(Me.grpPendingPrice, "grpPendingPrice")
        Me.grpPendingPrice.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpPendingPrice.Name = "grpPendingPrice"
        Me.grpPendingPrice.ThemeName = "ControlDefault"
        '
        'btnMinusPendingPrice
        '
        resources.ApplyResources(Me.btnMinusPendingPrice, "btnMinusPendingPrice")
        Me.btnMinusPendingPrice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMinusPendingPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.btnMinusPendingPrice.Name = "btnMinusPendingPrice"
        Me.btnMinusPendingPrice.ThemeName = "ControlDefault"
        '
        'btnPlusPendingPrice
        '
        resources.ApplyResources(Me.btnPlusPendingPrice, "btnPlusPendingPrice")
        Me.btnPlusPendingPrice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlusPendingPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(107, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.btnPlusPendingPrice.Name = "btnPlusPendingPrice"
        Me.btnPlusPendingPrice.ThemeName = "ControlDefault"
        '
        'txtEntryPrice
        '
        resources.ApplyResources(Me.txtEntryPrice, "txtEntryPrice")
        Me.txtEntryPrice.Name = "txtEntryPrice"
        Me.txtEntryPrice.ShowClearButton = True
        Me.txtEntryPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtEntryPrice.ThemeName = "ControlDefault"
        '
        'grpMarketPending
        '
        Me.grpMarketPending.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpMarketPending.Controls.Add(Me.optPendingOrder)
        Me.grpMarketPending.Controls.Add(Me.optMarket)
        resources.ApplyResources(Me.grpMarketPending, "grpMarketPending")
        Me.grpMarketPending.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpMarketPending.Name = "grpMarketPending"
        Me.grpMarketPending.ThemeName = "ControlDefault"
        '
        'optPendingOrder
        '
        resources.ApplyResources(Me.optPendingOrder, "optPendingOrder")
        Me.optPendingOrder.Name = "optPendingOrder"
        Me.optPendingOrder.TabStop = False
        '
        'optMarket
        '
        Me.optMarket.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.optMarket, "optMarket")
        Me.optMarket.Name = "optMarket"
        Me.optMarket.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'grpCurrency
        '
        Me.grpCurrency.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpCurrency.BackColor = System.Drawing.Color.Transparent
        Me.grpCurrency.Controls.Add(Me.DropDownUsers)
        Me.grpCurrency.Controls.Add(Me.lblScriptInfo)
        Me.grpCurrency.Controls.Add(Me.DropDownCurrencies)
        resources.ApplyResources(Me.grpCurrency, "grpCurrency")
        Me.grpCurrency.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpCurrency.Name = "grpCurrency"
        Me.grpCurrency.ThemeName = "ControlDefault"
        '
        'DropDownUsers
        '
        Me.DropDownUsers.AssociatedControl = Me.UsersContainer
        Me.DropDownUsers.Controls.Add(Me.UsersContainer)
        resources.ApplyResources(Me.DropDownUsers, "DropDownUsers")
        Me.DropDownUsers.Name = "DropDownUsers"
        Me.DropDownUsers.ShowTextBox = False
        '
        'lblScriptInfo
        '
        Me.lblScriptInfo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblScriptInfo, "lblScriptInfo")
        Me.lblScriptInfo.Name = "lblScriptInfo"
        Me.lblScriptInfo.ThemeName = "ControlDefault"
        '
        'DropDownCurrencies
        '
        Me.DropDownCurrencies.AllowShowFocusCues = True
        Me.DropDownCurrencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCurrencies.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownCurrencies, "DropDownCurrencies")
        Me.DropDownCurrencies.Name = "DropDownCurrencies"
        Me.DropDownCurrencies.ThemeName = "ControlDefault"
        '
        'grpAmount
        '
        Me.grpAmount.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpAmount.Controls.Add(Me.lblUnit)
        Me.grpAmount.Controls.Add(Me.DropDownAmount)
        resources.ApplyResources(Me.grpAmount, "grpAmount")
        Me.grpAmount.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpAmount.Name = "grpAmount"
        Me.grpAmount.ThemeName = "ControlDefault"
        '
        'lblUnit
        '
        resources.ApplyResources(Me.lblUnit, "lblUnit")
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.ThemeName = "ControlDefault"
        '
        'DropDownAmount
        '
        Me.DropDownAmount.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownAmount, "DropDownAmount")
        Me.DropDownAmount.Name = "DropDownAmount"
        Me.DropDownAmount.ThemeName = "ControlDefault"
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
        'btnBuy
        '
        Me.btnBuy.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnBuy.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnBuy, "btnBuy")
        Me.btnBuy.Name = "btnBuy"
        Me.btnBuy.ThemeName = "ControlDefault"
        '
        'btnSellPlace
        '
        Me.btnSellPlace.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.btnSellPlace, "btnSellPlace")
        Me.btnSellPlace.Name = "btnSellPlace"
        Me.btnSellPlace.ThemeName = "ControlDefault"
        '
        'TabExitMarket
        '
        Me.TabExitMarket.Controls.Add(Me.PanelCloseMode)
        Me.TabExitMarket.Controls.Add(Me.btnCloseForm)
        Me.TabExitMarket.Controls.Add(Me.grpHedgedTicketInfo)
        Me.TabExitMarket.Controls.Add(Me.grpClosePrices)
        Me.TabExitMarket.Controls.Add(Me.grpOpenTicketInfo)
        Me.TabExitMarket.Controls.Add(Me.lblCloseNote)
        Me.TabExitMarket.Controls.Add(Me.grpCloseComment)
        Me.TabExitMarket.Controls.Add(Me.grpCloseAmount)
        Me.TabExitMarket.Controls.Add(Me.grpTickets)
        Me.TabExitMarket.Controls.Add(Me.grpCloseType)
        Me.TabExitMarket.Controls.Add(Me.btnCloseAllByHedge)
        Me.TabExitMarket.Controls.Add(Me.btnClose)
        Me.TabExitMarket.Controls.Add(Me.btnSuccessClose)
        resources.ApplyResources(Me.TabExitMarket, "TabExitMarket")
        Me.TabExitMarket.Name = "TabExitMarket"
        Me.TabExitMarket.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCloseForm
        '
        resources.ApplyResources(Me.btnCloseForm, "btnCloseForm")
        Me.btnCloseForm.Name = "btnCloseForm"
        Me.btnCloseForm.TabStop = True
        '
        'grpHedgedTicketInfo
        '
        Me.grpHedgedTicketInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblHedgedTicketScript)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblInfoHedgedTicketScript)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblHedgedTicketType)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblHedgedTicketPrice)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblHedgedTicketAmount)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblHedgedTicketId)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblInfoHedgedTicketType)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblInfoHedgedTicketPrice)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblInfoHedgedTicketAmount)
        Me.grpHedgedTicketInfo.Controls.Add(Me.lblInfoHedgedTicketId)
        resources.ApplyResources(Me.grpHedgedTicketInfo, "grpHedgedTicketInfo")
        Me.grpHedgedTicketInfo.Name = "grpHedgedTicketInfo"
        Me.grpHedgedTicketInfo.ThemeName = "ControlDefault"
        '
        'lblHedgedTicketScript
        '
        resources.ApplyResources(Me.lblHedgedTicketScript, "lblHedgedTicketScript")
        Me.lblHedgedTicketScript.Name = "lblHedgedTicketScript"
        Me.lblHedgedTicketScript.ThemeName = "ControlDefault"
        '
        'lblInfoHedgedTicketScript
        '
        resources.ApplyResources(Me.lblInfoHedgedTicketScript, "lblInfoHedgedTicketScript")
        Me.lblInfoHedgedTicketScript.Name = "lblInfoHedgedTicketScript"
        Me.lblInfoHedgedTicketScript.ThemeName = "ControlDefault"
        '
        'lblHedgedTicketType
        '
        resources.ApplyResources(Me.lblHedgedTicketType, "lblHedgedTicketType")
        Me.lblHedgedTicketType.Name = "lblHedgedTicketType"
        Me.lblHedgedTicketType.ThemeName = "ControlDefault"
        '
        'lblHedgedTicketPrice
        '
        resources.ApplyResources(Me.lblHedgedTicketPrice, "lblHedgedTicketPrice")
        Me.lblHedgedTicketPrice.Name = "lblHedgedTicketPrice"
        Me.lblHedgedTicketPrice.ThemeName = "ControlDefault"
        '
        'lblHedgedTicketAmount
        '
        resources.ApplyResources(Me.lblHedgedTicketAmount, "lblHedgedTicketAmount")
        Me.lblHedgedTicketAmount.Name = "lblHedgedTicketAmount"
        Me.lblHedgedTicketAmount.ThemeName = "ControlDefault"
        '
        'lblHedgedTicketId
        '
        resources.ApplyResources(Me.lblHedgedTicketId, "lblHedgedTicketId")
        Me.lblHedgedTicketId.Name = "lblHedgedTicketId"
        Me.lblHedgedTicketId.ThemeName = "ControlDefault"
        '
        'lblInfoHedgedTicketType
        '
        resources.ApplyResources(Me.lblInfoHedgedTicketType, "lblInfoHedgedTicketType")
        Me.lblInfoHedgedTicketType.Name = "lblInfoHedgedTicketType"
        Me.lblInfoHedgedTicketType.ThemeName = "ControlDefault"
        '
        'lblInfoHedgedTicketPrice
        '
        resources.ApplyResources(Me.lblInfoHedgedTicketPrice, "lblInfoHedgedTicketPrice")
        Me.lblInfoHedgedTicketPrice.Name = "lblInfoHedgedTicketPrice"
        Me.lblInfoHedgedTicketPrice.ThemeName = "ControlDefault"
        '
        'lblInfoHedgedTicketAmount
        '
        resources.ApplyResources(Me.lblInfoHedgedTicketAmount, "lblInfoHedgedTicketAmount")
        Me.lblInfoHedgedTicketAmount.Name = "lblInfoHedgedTicketAmount"
        Me.lblInfoHedgedTicketAmount.ThemeName = "ControlDefault"
        '
        'lblInfoHedgedTicketId
        '
        resources.ApplyResources(Me.lblInfoHedgedTicketId, "lblInfoHedgedTicketId")
        Me.lblInfoHedgedTicketId.Name = "lblInfoHedgedTicketId"
        Me.lblInfoHedgedTicketId.ThemeName = "ControlDefault"
        '
        'grpClosePrices
        '
        Me.grpClosePrices.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpClosePrices.Controls.Add(Me.lblClosePrice)
        resources.ApplyResources(Me.grpClosePrices, "grpClosePrices")
        Me.grpClosePrices.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpClosePrices.Name = "grpClosePrices"
        Me.grpClosePrices.ThemeName = "ControlDefault"
        '
        'lblClosePrice
        '
        resources.ApplyResources(Me.lblClosePrice, "lblClosePrice")
        Me.lblClosePrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(107, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblClosePrice.Name = "lblClosePrice"
        Me.lblClosePrice.ThemeName = "ControlDefault"
        '
        'grpOpenTicketInfo
        '
        Me.grpOpenTicketInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpOpenTicketInfo.Controls.Add(Me.lblOpenTicketScript)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblInfoOpenTicketScript)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblOpenTicketAmount)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblOpenTicketType)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblOpenTicketPrice)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblOpenTicketId)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblInfoOpenTicketType)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblInfoOpenTicketOpenPrice)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblInfoOpenTicketAmount)
        Me.grpOpenTicketInfo.Controls.Add(Me.lblInfoOpenTicketId)
        resources.ApplyResources(Me.grpOpenTicketInfo, "grpOpenTicketInfo")
        Me.grpOpenTicketInfo.Name = "grpOpenTicketInfo"
        Me.grpOpenTicketInfo.ThemeName = "ControlDefault"
        '
        'lblOpenTicketScript
        '
        resources.ApplyResources(Me.lblOpenTicketScript, "lblOpenTicketScript")
        Me.lblOpenTicketScript.Name = "lblOpenTicketScript"
        Me.lblOpenTicketScript.ThemeName = "ControlDefault"
        '
        'lblInfoOpenTicketScript
        '
        resources.ApplyResources(Me.lblInfoOpenTicketScript, "lblInfoOpenTicketScript")
        Me.lblInfoOpenTicketScript.Name = "lblInfoOpenTicketScript"
        Me.lblInfoOpenTicketScript.ThemeName = "ControlDefault"
        '
        'lblOpenTicketAmount
        '
        resources.ApplyResources(Me.lblOpenTicketAmount, "lblOpenTicketAmount")
        Me.lblOpenTicketAmount.Name = "lblOpenTicketAmount"
        Me.lblOpenTicketAmount.ThemeName = "ControlDefault"
        '
        'lblOpenTicketType
        '
        resources.ApplyResources(Me.lblOpenTicketType, "lblOpenTicketType")
        Me.lblOpenTicketType.Name = "lblOpenTicketType"
        Me.lblOpenTicketType.ThemeName = "ControlDefault"
        '
        'lblOpenTicketPrice
        '
        resources.ApplyResources(Me.lblOpenTicketPrice, "lblOpenTicketPrice")
        Me.lblOpenTicketPrice.Name = "lblOpenTicketPrice"
        Me.lblOpenTicketPrice.ThemeName = "ControlDefault"
        '
        'lblOpenTicketId
        '
        resources.ApplyResources(Me.lblOpenTicketId, "lblOpenTicketId")
        Me.lblOpenTicketId.Name = "lblOpenTicketId"
        Me.lblOpenTicketId.ThemeName = "ControlDefault"
        '
        'lblInfoOpenTicketType
        '
        resources.ApplyResources(Me.lblInfoOpenTicketType, "lblInfoOpenTicketType")
        Me.lblInfoOpenTicketType.Name = "lblInfoOpenTicketType"
        Me.lblInfoOpenTicketType.ThemeName = "ControlDefault"
        '
        'lblInfoOpenTicketOpenPrice
        '
        resources.ApplyResources(Me.lblInfoOpenTicketOpenPrice, "lblInfoOpenTicketOpenPrice")
        Me.lblInfoOpenTicketOpenPrice.Name = "lblInfoOpenTicketOpenPrice"
        Me.lblInfoOpenTicketOpenPrice.ThemeName = "ControlDefault"
        '
        'lblInfoOpenTicketAmount
        '
        resources.ApplyResources(Me.lblInfoOpenTicketAmount, "lblInfoOpenTicketAmount")
        Me.lblInfoOpenTicketAmount.Name = "lblInfoOpenTicketAmount"
        Me.lblInfoOpenTicketAmount.ThemeName = "ControlDefault"
        '
        'lblInfoOpenTicketId
        '
        resources.ApplyResources(Me.lblInfoOpenTicketId, "lblInfoOpenTicketId")
        Me.lblInfoOpenTicketId.Name = "lblInfoOpenTicketId"
        Me.lblInfoOpenTicketId.ThemeName = "ControlDefault"
        '
        'lblCloseNote
        '
        resources.ApplyResources(Me.lblCloseNote, "lblCloseNote")
        Me.lblCloseNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblCloseNote.BorderVisible = True
        Me.lblCloseNote.Controls.Add(Me.btnHideCloseNote)
        Me.lblCloseNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblCloseNote.Image = My.Resources.Resources.Warning
        Me.lblCloseNote.Name = "lblCloseNote"
        Me.lblCloseNote.ThemeName = "ControlDefault"
        '
        'btnHideCloseNote
        '
        resources.ApplyResources(Me.btnHideCloseNote, "btnHideCloseNote")
        Me.btnHideCloseNote.Name = "btnHideCloseNote"
        Me.btnHideCloseNote.TabStop = True
        '
        'grpCloseComment
        '
        Me.grpCloseComment.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpCloseComment.Controls.Add(Me.txtCloseComment)
        resources.ApplyResources(Me.grpCloseComment, "grpCloseComment")
        Me.grpCloseComment.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpCloseComment.Name = "grpCloseComment"
        Me.grpCloseComment.ThemeName = "ControlDefault"
        '
        'txtCloseComment
        '
        resources.ApplyResources(Me.txtCloseComment, "txtCloseComment")
        Me.txtCloseComment.Name = "txtCloseComment"
        Me.txtCloseComment.ShowClearButton = True
        Me.txtCloseComment.ThemeName = "ControlDefault"
        '
        'grpCloseAmount
        '
        Me.grpCloseAmount.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpCloseAmount.Controls.Add(Me.lblCloseUnit)
        Me.grpCloseAmount.Controls.Add(Me.DropDownCloseAmount)
        Me.grpCloseAmount.Controls.Add(Me.btnClosePlusHundred)
        Me.grpCloseAmount.Controls.Add(Me.btnClosePlusTen)
        Me.grpCloseAmount.Controls.Add(Me.btnCloseMinusHundred)
        Me.grpCloseAmount.Controls.Add(Me.btnCloseMinusTen)
        resources.ApplyResources(Me.grpCloseAmount, "grpCloseAmount")
        Me.grpCloseAmount.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpCloseAmount.Name = "grpCloseAmount"
        Me.grpCloseAmount.ThemeName = "ControlDefault"
        '
        'lblCloseUnit
        '
        resources.ApplyResources(Me.lblCloseUnit, "lblCloseUnit")
        Me.lblCloseUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblCloseUnit.Name = "lblCloseUnit"
        Me.lblCloseUnit.ThemeName = "ControlDefault"
        '
        'DropDownCloseAmount
        '
        Me.DropDownCloseAmount.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownCloseAmount, "DropDownCloseAmount")
        Me.DropDownCloseAmount.Name = "DropDownCloseAmount"
        Me.DropDownCloseAmount.ThemeName = "ControlDefault"
        '
        'btnClosePlusHundred
        '
        Me.btnClosePlusHundred.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnClosePlusHundred.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClosePlusHundred, "btnClosePlusHundred")
        Me.btnClosePlusHundred.Name = "btnClosePlusHundred"
        Me.btnClosePlusHundred.ThemeName = "ControlDefault"
        '
        'btnClosePlusTen
        '
        Me.btnClosePlusTen.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnClosePlusTen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClosePlusTen, "btnClosePlusTen")
        Me.btnClosePlusTen.Name = "btnClosePlusTen"
        Me.btnClosePlusTen.ThemeName = "ControlDefault"
        '
        'btnCloseMinusHundred
        '
        Me.btnCloseMinusHundred.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCloseMinusHundred.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCloseMinusHundred, "btnCloseMinusHundred")
        Me.btnCloseMinusHundred.Name = "btnCloseMinusHundred"
        Me.btnCloseMinusHundred.ThemeName = "ControlDefault"
        '
        'btnCloseMinusTen
        '
        Me.btnCloseMinusTen.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCloseMinusTen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCloseMinusTen, "btnCloseMinusTen")
        Me.btnCloseMinusTen.Name = "btnCloseMinusTen"
        Me.btnCloseMinusTen.ThemeName = "ControlDefault"
        '
        'grpTickets
        '
        Me.grpTickets.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpTickets.Controls.Add(Me.DropDownHedgedTicketId)
        Me.grpTickets.Controls.Add(Me.DropDownTicketId)
        resources.ApplyResources(Me.grpTickets, "grpTickets")
        Me.grpTickets.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpTickets.Name = "grpTickets"
        Me.grpTickets.ThemeName = "ControlDefault"
        '
        'DropDownHedgedTicketId
        '
        Me.DropDownHedgedTicketId.DropDownAnimationEnabled = False
        Me.DropDownHedgedTicketId.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownHedgedTicketId, "DropDownHedgedTicketId")
        Me.DropDownHedgedTicketId.Name = "DropDownHedgedTicketId"
        Me.DropDownHedgedTicketId.ThemeName = "ControlDefault"
        '
        'DropDownTicketId
        '
        Me.DropDownTicketId.DropDownAnimationEnabled = False
        Me.DropDownTicketId.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownTicketId, "DropDownTicketId")
        Me.DropDownTicketId.Name = "DropDownTicketId"
        Me.DropDownTicketId.ThemeName = "ControlDefault"
        '
        'grpCloseType
        '
        Me.grpCloseType.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpCloseType.Controls.Add(Me.optCloseByHedge)
        Me.grpCloseType.Controls.Add(Me.optNormalClose)
        resources.ApplyResources(Me.grpCloseType, "grpCloseType")
        Me.grpCloseType.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpCloseType.Name = "grpCloseType"
        Me.grpCloseType.ThemeName = "ControlDefault"
        '
        'optCloseByHedge
        '
        resources.ApplyResources(Me.optCloseByHedge, "optCloseByHedge")
        Me.optCloseByHedge.Name = "optCloseByHedge"
        Me.optCloseByHedge.TabStop = False
        '
        'optNormalClose
        '
        Me.optNormalClose.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.optNormalClose, "optNormalClose")
        Me.optNormalClose.Name = "optNormalClose"
        Me.optNormalClose.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'btnCloseAllByHedge
        '
        Me.btnCloseAllByHedge.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(102, Byte), Integer))
        resources.ApplyResources(Me.btnCloseAllByHedge, "btnCloseAllByHedge")
        Me.btnCloseAllByHedge.Name = "btnCloseAllByHedge"
        Me.btnCloseAllByHedge.ThemeName = "ControlDefault"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ThemeName = "ControlDefault"
        '
        'btnSuccessClose
        '
        Me.btnSuccessClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnSuccessClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnSuccessClose, "btnSuccessClose")
        Me.btnSuccessClose.Name = "btnSuccessClose"
        Me.btnSuccessClose.ThemeName = "ControlDefault"
        '
        'lblDPR
        '
        Me.lblDPR.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDPR, "lblDPR")
        Me.lblDPR.Name = "lblDPR"
        Me.lblDPR.ThemeName = "ControlDefault"
        '
        'frmMarketTrading
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCloseForm
        Me.Controls.Add(Me.RadTabbedFormControls)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMarketTrading"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ThemeName = "ControlDefault"
        CType(Me.UsersContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsersContainer.ResumeLayout(False)
        Me.PanelMode.PanelContainer.ResumeLayout(False)
        CType(Me.PanelMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMode.ResumeLayout(False)
        CType(Me.dgrdOneClick.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdOneClick, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOneClickCancelAllOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCloseMode.PanelContainer.ResumeLayout(False)
        CType(Me.PanelCloseMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCloseMode.ResumeLayout(False)
        CType(Me.dgrdSLTPOneClick.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdSLTPOneClick, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSLTPOneClickCancelAllOrders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadTabbedFormControls.ResumeLayout(False)
        Me.TabEnterMarket.ResumeLayout(False)
        CType(Me.btnSuccessOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpExpiration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExpiration.ResumeLayout(False)
        Me.grpExpiration.PerformLayout()
        CType(Me.chkGoodTillCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblExpiration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TPExpiration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMarketSLTP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMarketSLTP.ResumeLayout(False)
        Me.grpMarketSLTP.PerformLayout()
        CType(Me.lblMarketTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMarketSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMarketTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMarketSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpComment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpComment.ResumeLayout(False)
        Me.grpComment.PerformLayout()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSL.ResumeLayout(False)
        Me.grpSL.PerformLayout()
        CType(Me.lblMinusSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPlusSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAskPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAskPrice.ResumeLayout(False)
        CType(Me.lblAskPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTP.ResumeLayout(False)
        Me.grpTP.PerformLayout()
        CType(Me.lblMinusTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPlusTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBidPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBidPrice.ResumeLayout(False)
        CType(Me.lblBidPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPendingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPendingType.ResumeLayout(False)
        Me.grpPendingType.PerformLayout()
        CType(Me.optSellStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSellLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optBuyStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optBuyLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPendingPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPendingPrice.ResumeLayout(False)
        Me.grpPendingPrice.PerformLayout()
        CType(Me.btnMinusPendingPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPlusPendingPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEntryPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMarketPending, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMarketPending.ResumeLayout(False)
        Me.grpMarketPending.PerformLayout()
        CType(Me.optPendingOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMarket, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCurrency.ResumeLayout(False)
        Me.grpCurrency.PerformLayout()
        CType(Me.DropDownUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DropDownUsers.ResumeLayout(False)
        Me.DropDownUsers.PerformLayout()
        CType(Me.lblScriptInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAmount.ResumeLayout(False)
        Me.grpAmount.PerformLayout()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnBuy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSellPlace, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabExitMarket.ResumeLayout(False)
        Me.TabExitMarket.PerformLayout()
        CType(Me.grpHedgedTicketInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHedgedTicketInfo.ResumeLayout(False)
        Me.grpHedgedTicketInfo.PerformLayout()
        CType(Me.lblHedgedTicketScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoHedgedTicketScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHedgedTicketType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHedgedTicketPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHedgedTicketAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHedgedTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoHedgedTicketType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoHedgedTicketPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoHedgedTicketAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoHedgedTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpClosePrices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpClosePrices.ResumeLayout(False)
        CType(Me.lblClosePrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOpenTicketInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOpenTicketInfo.ResumeLayout(False)
        Me.grpOpenTicketInfo.PerformLayout()
        CType(Me.lblOpenTicketScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoOpenTicketScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenTicketAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenTicketType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenTicketPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoOpenTicketType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoOpenTicketOpenPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoOpenTicketAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfoOpenTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCloseNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblCloseNote.ResumeLayout(False)
        Me.lblCloseNote.PerformLayout()
        CType(Me.grpCloseComment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCloseComment.ResumeLayout(False)
        Me.grpCloseComment.PerformLayout()
        CType(Me.txtCloseComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCloseAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCloseAmount.ResumeLayout(False)
        Me.grpCloseAmount.PerformLayout()
        CType(Me.lblCloseUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCloseAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClosePlusHundred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClosePlusTen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCloseMinusHundred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCloseMinusTen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTickets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTickets.ResumeLayout(False)
        Me.grpTickets.PerformLayout()
        CType(Me.DropDownHedgedTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCloseType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCloseType.ResumeLayout(False)
        Me.grpCloseType.PerformLayout()
        CType(Me.optCloseByHedge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optNormalClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCloseAllByHedge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSuccessClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDPR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
