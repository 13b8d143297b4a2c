''' <summary>
''' Accumulates five money totals alongside per-account amounts in TransactionsDic. When an instance
''' is built as history totals, every changed total calls FrmHistory.SetHistoryTotals to refresh the
''' history display. Other instances just store the values.
''' </summary>
Public Class MoneyTotals
    Public TransactionsDic As New Dictionary(Of Long, Decimal) 'ID, decimal value. ID is account id. value can be the credit in/ out value or Deposit/ Withdrawal Amount
    Private _totalDeposits As Decimal = 0D
    Private _totalWithdrawals As Decimal = 0D
    Private _totalAdjustments As Decimal = 0D
    Private _totalCreditIn As Decimal = 0D
    Private _totalCreditOut As Decimal = 0D
    ''' <summary>
    ''' Fixed at construction; it decides for the object's lifetime whether setters push updates to
    ''' FrmHistory.
    ''' </summary>
    Private vIsHistoryTotals As Boolean

    Public Sub New(isHistoryTotals As Boolean)
        vIsHistoryTotals = isHistoryTotals
    End Sub

    Public Property TotalDeposits() As Decimal
        Get
            Return _totalDeposits
        End Get
        Set(ByVal value As Decimal)
            ' Equal assignments are skipped, so rewriting the same total triggers no refresh.
            ' Updating all five totals with new values calls SetHistoryTotals five times, and
            ' between those calls the form can read a mix of new and old totals.
            If _totalDeposits <> value Then
                _totalDeposits = value
                If vIsHistoryTotals Then FrmHistory.SetHistoryTotals()
            End If
        End Set
    End Property

    Public Property TotalWithdrawals() As Decimal
        Get
            Return _totalWithdrawals
        End Get
        Set(ByVal value As Decimal)
            If _totalWithdrawals <> value Then
                _totalWithdrawals = value
                If vIsHistoryTotals Then FrmHistory.SetHistoryTotals()
            End If
        End Set
    End Property

    Public Property TotalAdjustments() As Decimal
        Get
            Return _totalAdjustments
        End Get
        Set(ByVal value As Decimal)
            If _totalAdjustments <> value Then
                _totalAdjustments = value
                If vIsHistoryTotals Then FrmHistory.SetHistoryTotals()
            End If
        End Set
    End Property

    Public Property TotalCreditIn() As Decimal
        Get
            Return _totalCreditIn
        End Get
        Set(ByVal value As Decimal)
            If _totalCreditIn <> value Then
                _totalCreditIn = value
                If vIsHistoryTotals Then FrmHistory.SetHistoryTotals()
            End If
        End Set
    End Property

    Public Property TotalCreditOut() As Decimal
        Get
            Return _totalCreditOut
        End Get
        Set(ByVal value As Decimal)
            If _totalCreditOut <> value Then
                _totalCreditOut = value
                If vIsHistoryTotals Then FrmHistory.SetHistoryTotals()
            End If
        End Set
    End Property

End Class
