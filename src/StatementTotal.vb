''' <summary>
''' Total line of statement history
''' </summary>
Public Class StatementTotal
    ''' <summary>
    ''' Per-money-type totals keyed by type name; it starts as an empty dictionary so entries can be
    ''' added directly, though the public setter can replace it with any dictionary or Nothing.
    ''' </summary>
    Private _moneyTypesTotalsDic As New Dictionary(Of String, Decimal)
    Private _amount As Decimal
    Private _profit As Decimal
    Private _commission As Decimal
    ''' <summary>
    ''' Kept apart from commission; this class does no arithmetic, so every total here, this one
    ''' included, is stored exactly as assigned and nothing sums or checks them.
    ''' </summary>
    Private _openCommission As Decimal
    Private _value As Decimal

    Public Property moneyTypesTotalsDic As Dictionary(Of String, Decimal)
        Get
            Return _moneyTypesTotalsDic
        End Get
        Set(value As Dictionary(Of String, Decimal))
            _moneyTypesTotalsDic = value
        End Set
    End Property

    Public Property amount() As Decimal
        Get
            Return _amount
        End Get
        Set(value As Decimal)
            _amount = value
        End Set
    End Property

    Public Property profit() As Decimal
        Get
            Return _profit
        End Get
        Set(value As Decimal)
            _profit = value
        End Set
    End Property

    Public Property commission() As Decimal
        Get
            Return _commission
        End Get
        Set(value As Decimal)
            _commission = value
        End Set
    End Property

    Public Property openCommission() As Decimal
        Get
            Return _openCommission
        End Get
        Set(value As Decimal)
            _openCommission = value
        End Set
    End Property


    Public Property value() As Decimal
        Get
            Return _value
        End Get
        Set(value As Decimal)
            ' Inside this setter, value names the incoming argument, not the property, so the
            ' assignment stores the argument in _value.
            _value = value
        End Set
    End Property
End Class
