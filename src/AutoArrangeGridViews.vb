''' <summary>
''' Holds one flag per screen, named after its form. Every flag starts False until set.
''' </summary>
Public Class AutoArrangeGridViews

    ''' <summary>
    ''' Each flag is an auto-implemented property with a public getter and setter and no validation,
    ''' so setting one never changes another.
    ''' </summary>
    Public Property frmClosedSummary As Boolean
    Public Property FrmHistory As Boolean
    Public Property frmLiveTransactions As Boolean
    Public Property frmMarginCall As Boolean
    Public Property frmPendingCashRequests As Boolean
    Public Property frmPendingCreditLoans As Boolean
    Public Property frmChattingScreen As Boolean

    ''' <summary>
    ''' Visual Basic ignores case, so the mixed frm and Frm prefixes match however callers spell
    ''' them.
    ''' </summary>
    Public Property frmPendingRoboOrders As Boolean
    Public Property FrmLiveUsers As Boolean
    Public Property FrmMailBox As Boolean
    Public Property FrmMarketWatch As Boolean
    Public Property frmNetTrade As Boolean
    Public Property FrmNews As Boolean
    Public Property frmOpenedSummary As Boolean
    Public Property frmOrders As Boolean
    Public Property FrmReports As Boolean
    Public Property FrmTrade As Boolean
    Public Property FrmAlerts As Boolean
    Public Property frmCashRequests As Boolean
    ''' <summary>
    ''' Nothing in this class lists or counts the flags.
    ''' </summary>
    Public Property frmCreditLoans As Boolean
End Class
