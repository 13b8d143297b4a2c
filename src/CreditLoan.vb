''' <summary>
''' Bindable record of one credit or loan request: each setter ignores an unchanged value, stores
''' the new one and raises PropertyChanged, and also renotifies any display property derived from
''' it. StringAccount and BranchName are resolved from the user and branch ids through
''' GetUserNodeName and GetBranchName, and RequestDateString formats the request date. Dispose only
''' marks the instance as disposed.
''' </summary>
Public Class CreditLoan
    Implements IDisposable, ComponentModel.INotifyPropertyChanged

    Private _RequestId As Int64
    Private _UserId As Int64
    Private _Amount As Decimal
    Private _Comment As String
    Private _AdminComment As String
    Private _Status As General.CashRequestCreditLoanStatus_Enum
    Private _RequestDate As Date?
    Private _BranchName As String
    Private _BranchId As Int64?

    Public Property RequestId As Int64
        Get
            Return _RequestId
        End Get
        Set(ByVal value As Int64)
            If _RequestId = value Then
                Exit Property
            End If
            _RequestId = value
            NotifyPropertyChanged("RequestId")
        End Set
    End Property

    Public ReadOnly Property StringAccount() As String
        Get

            ' Resolved on every read rather than cached; it stays current because the UserId
            ' setter renotifies it.
            Return GetUserNodeName(_UserId, False, True)
        End Get
    End Property


    Public Property UserId As Int64
        Get
            Return _UserId
        End Get
        Set(ByVal value As Int64)
            If _UserId = value Then
                Exit Property
            End If
            _UserId = value
            NotifyPropertyChanged("UserId")
            NotifyPropertyChanged("StringAccount")
        End Set
    End Property


    Public Property Amount As Decimal
        Get
            Return _Amount
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality is numeric, so 1.0 and 1.00 count as the same amount and raise no
            ' notification.
            If _Amount.Equals(value) Then
                Exit Property
            End If
            _Amount = value
            NotifyPropertyChanged("Amount")
        End Set
    End Property


    Public Property Comment As String
        Get
            Return _Comment
        End Get
        Set(ByVal value As String)
            ' VB string equality treats Nothing and an empty string as equal, so changing one to
            ' the other is ignored.
            If Not _Comment = value Then
                _Comment = value
                NotifyPropertyChanged("Comment")
            End If
        End Set
    End Property


    Public Property AdminComment As String
        Get
            Return _AdminComment
        End Get
        Set(ByVal value As String)
            If Not _AdminComment = value Then
                _AdminComment = value
                NotifyPropertyChanged("AdminComment")
            End If
        End Set
    End Property

    Public Property Status As General.CashRequestCreditLoanStatus_Enum
        Get
            Return _Status
        End Get
        Set(ByVal value As General.CashRequestCreditLoanStatus_Enum)
            If _Status.Equals(value) Then
                Exit Property
            End If
            _Status = value
            NotifyPropertyChanged("Status")
        End Set
    End Property


    Public ReadOnly Property RequestDateString() As String
        Get

            If Me.RequestDate.HasValue Then
                ' Formats through FormatSystemDateTime with the DateTime and FromServer options; a
                ' missing date shows as an empty string.
                Return FormatSystemDateTime(Me.RequestDate.Value, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            Else
                Return ""
            End If
        End Get
    End Property

    Public Property RequestDate As Date?
        Get
            Return _RequestDate
        End Get
        Set(ByVal value As Date?)
            ' There is no equality check: the value is always stored, and RequestDateString is
            ' renotified for every non-Nothing date, even a repeated one, while assigning Nothing
            ' clears the field without any notification.
            _RequestDate = value
            If Me.RequestDate.HasValue = False Then
                Exit Property
            End If
            NotifyPropertyChanged("RequestDateString")
        End Set
    End Property


    Public Property BranchName As String
        Get
            Return _BranchName
        End Get
        Set(ByVal value As String)
            If Not _BranchName = value Then
                _BranchName = value
                NotifyPropertyChanged("BranchName")
            End If
        End Set
    End Property

    Public Property BranchId As Int64?
        Get
            Return _BranchId
        End Get
        Set(ByVal value As Int64?)
            ' Object.Equals handles the nullable cases: two Nothing values match, while Nothing
            ' compared with a number does not, so clearing the branch still runs the update.
            If Object.Equals(value, _BranchId) Then
                Exit Property
            End If
            _BranchId = value
            ' BranchName is refreshed first and raises its own notification before BranchId is
            ' announced.
            Me.BranchName = GetBranchName(_BranchId)
            NotifyPropertyChanged("BranchId")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            ' Exceptions thrown by a handler are swallowed, so one failing subscriber cannot break
            ' a setter.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))

        Catch excep As Exception

        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean = False

    Protected Sub Dispose(ByVal disposing As Boolean)
        ' Only records disposal; the instance holds nothing to release.
        If Not Me._disposed Then
            Me._disposed = True
        End If

    End Sub

End Class
