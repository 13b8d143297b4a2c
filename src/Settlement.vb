''' <summary>
''' Holds one settlement row for display: position id, amount, comment, open, close and
''' reference-currency prices, commission and position type, plus text fields derived from ids.
''' Assigning UserId fills Username and Account from usersDictionary, assigning currencyId fills
''' CurrencyName from symbolsDic, and assigning posDate fills FormattedDateTime. The other
''' properties only store what they are given. These lookups run only inside those setters, so the
''' dictionaries must already hold the id when it is assigned. Reassigning the same id later does
''' nothing, because each of these setters returns early on an unchanged value.
''' </summary>
Public Class Settlement
    Private _userId As Long
    Private _currencyId As Long
    Private _posDate As DateTime
    ''' <summary>
    ''' Account, Username, CurrencyName and FormattedDateTime are normally filled by the UserId,
    ''' currencyId and posDate setters, but their own setters are public, so a direct assignment
    ''' overwrites the derived text until the source value changes again.
    ''' </summary>
    Private _Account As String
    Private _Username As String
    Private _CurrencyName As String
    Private _FormattedDateTime As String


    Private _positionId As Long
    Private _amount As Decimal
    Private _comment As String
    Private _openPrice As Decimal
    Private _closePrice As Decimal
    Private _refCurPrice As Decimal
    Private _commission As Decimal
    Private _type As General.NewPosition_Enum

    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' A new instance starts at 0, so assigning 0 returns here and leaves Username and
            ' Account as Nothing.
            If value = _userId Then Exit Property
            _userId = value

            ' When the lookup fails the new id is still kept, but Username and Account keep their
            ' earlier text, so they can still describe the previous user.
            If usersDictionary Is Nothing OrElse Not usersDictionary.ContainsKey(_userId) Then Exit Property

            Username = usersDictionary(_userId).GetUsername()
            Account = GetUserNodeName(_userId, False, True)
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

    Public Property Username As String
        Get
            Return _Username
        End Get
        Set(value As String)
            _Username = value
        End Set
    End Property

    Public Property CurrencyName As String
        Get
            Return _CurrencyName
        End Get
        Set(value As String)
            _CurrencyName = value
        End Set
    End Property

    Public Property FormattedDateTime As String
        Get
            Return _FormattedDateTime
        End Get
        Set(value As String)
            _FormattedDateTime = value
        End Set
    End Property

    Public Property positionId As Long
        Get
            Return _positionId
        End Get
        Set(value As Long)
            _positionId = value
        End Set
    End Property

    Public Property amount As Decimal
        Get
            Return _amount
        End Get
        Set(value As Decimal)
            _amount = value
        End Set
    End Property

    Public Property comment As String
        Get
            Return _comment
        End Get
        Set(value As String)
            _comment = value
        End Set
    End Property

    Public Property posDate As DateTime
        Get
            Return _posDate
        End Get
        Set(value As DateTime)

            ' Date.Compare returns 0 for equal tick counts, so an unchanged date skips
            ' reformatting; since the default is DateTime.MinValue, assigning MinValue to a new
            ' instance leaves FormattedDateTime as Nothing.
            If Date.Compare(value, _posDate) = 0 Then
                Exit Property
            Else
                _posDate = value
                FormattedDateTime = FormatSystemDateTime(_posDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.Same, True, False, True)
            End If
        End Set
    End Property

    Public Property openPrice As Decimal
        Get
            Return _openPrice
        End Get
        Set(value As Decimal)
            _openPrice = value
        End Set
    End Property

    Public Property closePrice As Decimal
        Get
            Return _closePrice
        End Get
        Set(value As Decimal)
            _closePrice = value
        End Set
    End Property

    Public Property refCurPrice As Decimal
        Get
            Return _refCurPrice
        End Get
        Set(value As Decimal)
            _refCurPrice = value
        End Set
    End Property

    Public Property commission As Decimal
        Get
            Return _commission
        End Get
        Set(value As Decimal)
            _commission = value
        End Set
    End Property

    Public Property currencyId As Long
        Get
            Return _currencyId
        End Get
        Set(value As Long)
            If value = _currencyId Then Exit Property
            _currencyId = value

            ' Same rule as UserId: an unknown currency id is stored, but CurrencyName keeps its
            ' previous text.
            If symbolsDic Is Nothing OrElse Not symbolsDic.ContainsKey(_currencyId) Then Exit Property
            CurrencyName = symbolsDic(_currencyId).CurrencyName
        End Set
    End Property

    Public Property type As General.NewPosition_Enum
        Get
            Return _type
        End Get
        Set(value As General.NewPosition_Enum)
            _type = value
        End Set
    End Property



End Class
