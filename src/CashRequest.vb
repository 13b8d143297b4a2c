' Holds one cash request as a bindable model. Most setters store a new value only when it differs
' and then raise PropertyChanged with the property's name, so bound views refresh. StringAccount
' and RequestDateString are derived rather than stored: the first from the user id, the second
' from the request date. The setters behind them raise notifications for those derived names too.
' Setting BranchId also looks up and sets BranchName, so one change yields notifications for both.
Imports System.ComponentModel

Public Class CashRequest
    Implements IDisposable
    Implements INotifyPropertyChanged

#Region "Fields"

    Private _RequestId As Long
    Private _UserId As Long
    Private _Amount As Decimal
    Private _Comment As String
    Private _AdminComment As String
    Private _BranchName As String
    Private _BranchId As Long?
    Private _Status As General.CashRequestCreditLoanStatus_Enum
    Private _RequestDate As DateTime?

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Properties"

    Public Property RequestId() As Long
        Get
            Return _RequestId
        End Get
        Set(value As Long)
            If value <> _RequestId Then
                _RequestId = value
                NotifyPropertyChanged("RequestId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Computed on each read from _UserId through mGeneral.GetUserNodeName. It has no field of its
    ''' own, so bound views learn of a change only because UserId's setter names it.
    ''' </summary>
    Public ReadOnly Property StringAccount() As String
        Get
            Return mGeneral.GetUserNodeName(_UserId, False, True)
        End Get
    End Property

    Public Property UserId() As Long
        Get
            Return _UserId
        End Get
        Set(value As Long)
            If value <> _UserId Then
                _UserId = value
                NotifyPropertyChanged("UserId")
                ' StringAccount depends on _UserId, so it needs its own notification for bound
                ' views to redraw the account text.
                NotifyPropertyChanged("StringAccount")
            End If
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return _Amount
        End Get
        Set(value As Decimal)
            If value <> _Amount Then
                _Amount = value
                NotifyPropertyChanged("Amount")
            End If
        End Set
    End Property

    Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so switching
            ' between the two neither stores the value nor notifies; AdminComment and BranchName
            ' behave the same way.
            If value <> Comment Then
                _Comment = value
                NotifyPropertyChanged("Comment")
            End If
        End Set
    End Property

    Property AdminComment() As String
        Get
            Return _AdminComment
        End Get
        Set(value As String)
            If value <> AdminComment Then
                _AdminComment = value
                NotifyPropertyChanged("AdminComment")
            End If
        End Set
    End Property

    Property BranchName() As String
        Get
            Return _BranchName
        End Get
        Set(value As String)
            If value <> BranchName Then
                _BranchName = value
                NotifyPropertyChanged("BranchName")
            End If
        End Set
    End Property

    Property BranchId() As Long?
        Get
            Return _BranchId
        End Get
        Set(value As Long?)
            ' Object.Equals handles the nullable case: two empty values compare equal, and an
            ' empty value against a number compares unequal, where the = operator would yield
            ' Nothing.
            If Not Object.Equals(value, _BranchId) Then
                _BranchId = value
                ' BranchName is set before BranchId is announced, so a listener reacting to
                ' BranchId already reads the new name.
                BranchName = GetBranchName(_BranchId)
                NotifyPropertyChanged("BranchId")
            End If
        End Set
    End Property

    Property Status() As General.CashRequestCreditLoanStatus_Enum
        Get
            Return _Status
        End Get
        Set(value As General.CashRequestCreditLoanStatus_Enum)
            If value <> _Status Then
                _Status = value
                NotifyPropertyChanged("Status")
            End If
        End Set
    End Property

    Public ReadOnly Property RequestDateString As String
        Get
            ' An empty date gives an empty string rather than a formatted default date.
            If RequestDate.HasValue Then
                Return mGeneral.FormatSystemDateTime(RequestDate.Value, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            Else
                Return ""

            End If
        End Get
    End Property

    Public Property RequestDate As DateTime?
        Get
            Return _RequestDate
        End Get
        Set(value As DateTime?)
            ' The value is stored without comparison. A notification goes out only for
            ' RequestDateString and only when the new value holds a date, so clearing the date
            ' raises none.
            _RequestDate = value
            If _RequestDate.HasValue Then
                NotifyPropertyChanged("RequestDateString")
            End If
        End Set
    End Property

#End Region

#Region "NotifyPropertyChanged"

    ''' <summary>
    ''' Raises the event with the literal name passed in, so callers must spell property names
    ''' exactly as declared for bindings to match. An exception thrown by a handler is caught here.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "RDE: Variables"

    Private _disposed As Boolean = False

#End Region

#Region "RDE: Functions of Idisposable"

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only records that disposal happened, and calls after the first find the flag already set.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then

            _disposed = True
        End If
    End Sub

#End Region

End Class
