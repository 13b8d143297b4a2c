''' <summary>
''' Holds one open position's amount, price, type and currency, and formats them as a one-line Info
''' summary; CurrencyName is refreshed from GetCurrencyName whenever CurrencyId is set to a new
''' value.
''' </summary>
Public Class NetOpenPositionRecord
    Private _CurrencyId As Long

    Public Property Amount As Decimal
    Public Property CurrencyName As String
    Public Property CurrencyId As Long
        Get
            Return _CurrencyId
        End Get
        Set(value As Long)
            ' Lookup runs only on change. A first assignment of 0 leaves CurrencyName as Nothing.
            If Not value = _CurrencyId Then
                _CurrencyId = value
                CurrencyName = GetCurrencyName(_CurrencyId)
            End If
        End Set
    End Property
    Public Property PosType As General.NewPosition_Enum
    Public Property Price As Decimal
    Public ReadOnly Property Info As String
        Get
            ' A CurrencyName that is still Nothing interpolates as empty, so Info then starts with
            ' a comma.
            Return $"{CurrencyName}, {PosType} {Amount} @{Price}"
        End Get
    End Property
End Class
