Partial Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Friend WithEvents RadTabbedFormControls As Telerik.WinControls.UI.RadTabbedFormControl
    Friend WithEvents TabEnterMarket As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents TabExitMarket As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents grpComment As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents grpPendingType As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optSellStop As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optSellLimit As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optBuyStop As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optBuyLimit As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents grpPendingPrice As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents btnMinusPendingPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnPlusPendingPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtEntryPrice As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents grpMarketPending As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optPendingOrder As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optMarket As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents grpCurrency As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents grpAmount As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DropDownAmount As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents grpTP As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lblMinusTP As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPlusTP As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtTP As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents grpSL As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lblPlusSL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtSL As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnBuy As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSellPlace As Telerik.WinControls.UI.RadButton
    Friend WithEvents grpCloseAmount As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DropDownCloseAmount As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents btnClosePlusHundred As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnClosePlusTen As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCloseMinusHundred As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCloseMinusTen As Telerik.WinControls.UI.RadButton
    Friend WithEvents grpTickets As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DropDownTicketId As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents grpCloseType As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optCloseByHedge As Telerik.WinControls.UI.RadRadioButton

End Class
