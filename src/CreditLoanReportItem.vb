Imports Newtonsoft.Json

''' <summary>
''' Row of the credit loans report (GET report/creditLoan/{userIds}). It mirrors
''' CashRequestReportItem column for column, as the report screen does.
''' </summary>
Public Class CreditLoanReportItem
    Implements IDisposable

#Region "Fields"
    ''' <summary>
    ''' Starts at 0, and the UserId setter ignores a value equal to the stored one, so a userId of 0
    ''' leaves Account at its default and GetUserNodeName is never called for it.
    ''' </summary>
    Private _userId As Long
    Private _date As Date
    Private _amount As Decimal
#End Region

#Region "Properties"

    <JsonProperty("userId")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            If value <> _userId Then
                _userId = value
                Account = GetUserNodeName(_userId, False, True)
            End If
        End Set
    End Property

    <JsonProperty("requestID")>
    Public Property RequestID As Long

    Public Property Account As String = My.Resources.GeneralStrings.NoPrivNode

    <JsonProperty("requestDate")>
    Public Property DateTime As Date
        Get
            Return _date
        End Get
        Set(value As Date)
            ' Same change check as UserId: a requestDate equal to the default Date value leaves
            ' FormattedTime at Nothing.
            If value <> _date Then
                _date = value
                FormattedTime = FormatSystemDateTime(_date, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    <JsonProperty("requestAmount")>
    Public Property Amount As Decimal
        Get
            Return _amount
        End Get
        Set(value As Decimal)
            ' Every assignment goes through MathRound with a precision argument of 2 before it is
            ' stored, so Amount, AmountString and later readers see the processed value, never the
            ' raw JSON number.
            _amount = mGeneral.MathRound(value, 2, True)
        End Set
    End Property

    Public ReadOnly Property AmountString As String
        Get
            Return mGeneral.FormatMoney(Me.Amount)
        End Get
    End Property

    <JsonProperty("status")>
    Public Property Status As General.CashRequestCreditLoanStatus_Enum

    <JsonProperty("requestComment")>
    Public Property Comment As String

    <JsonProperty("adminComment")>
    Public Property AdminComment As String

    <JsonProperty("branchId")>
    Public Property BranchId As Long?

    Public ReadOnly Property BranchName As String
        Get
            Return mGeneral.GetBranchName(Me.BranchId)
        End Get
    End Property

    ''' <summary>
    ''' Filled by the DateTime setter. It is also publicly settable, and a direct assignment holds
    ''' until the date next changes.
    ''' </summary>
    Public Property FormattedTime As String

#End Region

#Region "IDisposable Support"

    ''' <summary>
    ''' No field holds a resource, so Dispose only suppresses finalization and the item stays usable
    ''' afterwards.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
