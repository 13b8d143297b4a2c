' Represents one row of a cash request report read from JSON and shown for display. Several
' setters fill display properties as a side effect. A user id fills Account with the user's node
' name, a request date fills FormattedTime, and the amount is rounded to two places on the way in.
' BranchName and AmountString are computed on each read instead.
Imports Newtonsoft.Json

Public Class CashRequestReportItem
    Implements System.IDisposable


#Region "Fields"
    Private _userId As Long
    Private _amount As Decimal
    Private _date As Date
    Private _formattedTime As String
    Private _RequestID As Long
    ''' <summary>
    ''' Account starts as the NoPrivNode resource text and keeps it while UserId stays at its
    ''' default 0, because the UserId setter looks up a name only when the id changes.
    ''' </summary>
    Private _Account As String = My.Resources.GeneralStrings.NoPrivNode
    Private _Status As General.CashRequestCreditLoanStatus_Enum
    Private _Comment As String
    Private _AdminComment As String
    Private _BranchId As Long?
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

                ' Account is a snapshot taken here, so it changes again only if UserId is set to a
                ' different id or Account is assigned directly.
                Account = GetUserNodeName(_userId, False, True)
            End If
        End Set
    End Property


    <JsonProperty("requestID")>
    Public Property RequestID As Long
        Get
            Return _RequestID
        End Get
        Set(value As Long)
            _RequestID = value
        End Set
    End Property

    Public Property Account As String
        Get
            Return _Account
        End Get
        Set(value As String)
            _Account = value
        End Set
    End Property

    ''' <summary>
    ''' The JSON field requestDate lands in a property named DateTime. FormattedTime is filled only
    ''' when the value differs from the stored one, so a date equal to the default Date value leaves
    ''' FormattedTime Nothing.
    ''' </summary>
    <JsonProperty("requestDate")>
    Public Property DateTime As Date
        Get
            Return _date
        End Get
        Set(value As Date)
            If value <> _date Then
                _date = value
                Me.FormattedTime = FormatSystemDateTime(_date, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    <JsonProperty("requestAmount")>
    Public Property Amount As Decimal
        Get
            Return _amount
        End Get
        Set(value As Decimal)
            If value <> _amount Then
                If value <> _amount Then
                    ' Rounds through mGeneral.MathRound to two decimals, so the stored value can
                    ' differ from the one set. The change test compares the new raw value against
                    ' that rounded one.
                    _amount = mGeneral.MathRound(value, 2, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so it returns Object; it formats Amount through
    ''' mGeneral.FormatMoney on every read.
    ''' </summary>
    Public ReadOnly Property AmountString
        Get
            Return mGeneral.FormatMoney(Me.Amount)
        End Get
    End Property

    <JsonProperty("status")>
    Public Property Status As General.CashRequestCreditLoanStatus_Enum
        Get
            Return _Status
        End Get
        Set(value As General.CashRequestCreditLoanStatus_Enum)
            _Status = value
        End Set
    End Property

    <JsonProperty("requestComment")>
    Public Property Comment As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            _Comment = value
        End Set
    End Property

    <JsonProperty("adminComment")>
    Public Property AdminComment As String
        Get
            Return _AdminComment
        End Get
        Set(value As String)
            _AdminComment = value
        End Set
    End Property

    <JsonProperty("branchId")>
    Public Property BranchId As Long?
        Get
            Return _BranchId
        End Get
        Set(value As Long?)
            _BranchId = value
        End Set
    End Property

    ''' <summary>
    ''' Looked up on each read from BranchId, so it follows the id without a stored name.
    ''' </summary>
    Public ReadOnly Property BranchName As String
        Get
            Return mGeneral.GetBranchName(Me.BranchId)
        End Get
    End Property

    Public Property FormattedTime As String
        Get
            Return _formattedTime
        End Get
        Set(value As String)
            If value <> _formattedTime Then
                _formattedTime = value
            End If
        End Set
    End Property

#End Region

#Region "RDE: Variables"

    Private _disposed As Boolean = False

#End Region

#Region "RDE: Functions of Idisposable"

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then

            _disposed = True
        End If
    End Sub

#End Region

End Class
