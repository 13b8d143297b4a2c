' Holds two commission totals, one for open and one for close commissions, each starting at zero.
' Setters store only values that differ and raise no change events, so readers must read the
' properties again to see updates.
Namespace Models

Public Class LiveTransactionsTotals
    Private _totalOpeneCommissions As Decimal = 0D
    Private _totalCloseCommissions As Decimal = 0D

    Public Property TotalOpenCommission() As Decimal
        Get
            Return _totalOpeneCommissions
        End Get
        Set(ByVal value As Decimal)
            If _totalOpeneCommissions <> value Then
                _totalOpeneCommissions = value
            End If
        End Set
    End Property

    Public Property TotalCloseCommission() As Decimal
        Get
            Return _totalCloseCommissions
        End Get
        Set(ByVal value As Decimal)
            If _totalCloseCommissions <> value Then
                _totalCloseCommissions = value
            End If
        End Set
    End Property
End Class

End Namespace
