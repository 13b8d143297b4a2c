' Holds one open position row for a report, filled from JSON by property name, and turns its raw
' ids and date into display text as they are set. Setting UserId looks up usersDictionary to fill
' Username, Account and Parent. Setting PosCurrencyID looks up symbolsDic to keep a Currency and
' fill the currency names. Setting PosDate fills FormattedDateTime. Those dictionaries must be
' loaded before values are assigned, because lookups run only in the setters and only on a changed
' value. Price, P&L, current price and value readouts go through the kept Currency and fall back
' to 0 or empty without one.
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports StackExchange.Redis

Public Class OpenPositionsReportItem
    Implements IDisposable

    Private _posCurrencyId As Long
    Private _posDate As DateTime

    Private _userId As Long
    Private _formattedDateTime As String

    ''' <summary>
    ''' Set from symbolsDic when PosCurrencyID is assigned; stays Nothing if the id isn't found,
    ''' which sends the price-based readouts to their fallbacks.
    ''' </summary>
    Private _currency As Currency 'reference only

    <JsonProperty("userId")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' Only a changed id triggers the lookup, so assigning 0 to a new item leaves the
            ' display strings at their NoPrivNode defaults.
            If value <> _userId Then
                _userId = value
                If usersDictionary IsNot Nothing AndAlso
                        usersDictionary.ContainsKey(_userId) Then
                    Username = usersDictionary.Item(_userId).GetUsername()
                    Account = GetUserNodeName(_userId, False, True)
                    ' Resolved from the user's ParentId, so this shows the parent node's name, not
                    ' this user's.
                    Parent = GetUserNodeName(usersDictionary.Item(_userId).ParentId, False, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' NoPrivNode stays as the shown text whenever the UserId or PosCurrencyID lookups find
    ''' nothing.
    ''' </summary>
    Public Property Account As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property Username As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property CurrencyName As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property ParentCurrencyName As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property Parent As String = My.Resources.GeneralStrings.NoPrivNode

    <JsonProperty("ticketID")>
    Public Property TicketID As Long

    <JsonProperty("clientTelePass")>
    Public Property ClientTelePass As String

    <JsonProperty("posCurrencyID")>
    Public Property PosCurrencyID As Long
        Get
            Return _posCurrencyId
        End Get
        Set(value As Long)
            If value <> _posCurrencyId Then
                _posCurrencyId = value
                If symbolsDic IsNot Nothing AndAlso
                        symbolsDic.ContainsKey(_posCurrencyId) Then
                    _currency = symbolsDic.Item(_posCurrencyId)
                    CurrencyName = symbolsDic.Item(_posCurrencyId).CurrencyName
                    ' ParentCurrencyName changes only when the currency's ParentId is itself in
                    ' symbolsDic; otherwise it keeps its current value.
                    If symbolsDic.ContainsKey(_currency.ParentId) Then
                        ParentCurrencyName = symbolsDic.Item(_currency.ParentId).CurrencyName
                    End If
                End If
            End If
        End Set
    End Property

    <JsonProperty("posDate")>
    Public Property PosDate As DateTime
        Get
            Return _posDate
        End Get
        Set(value As DateTime)
            If value <> _posDate Then
                _posDate = value
                FormattedDateTime = FormatSystemDateTime(_posDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    <JsonProperty("openAmount")>
    Public Property OpenAmount As Decimal

    ''' <summary>
    ''' Shows the amount still open, e.g. OpenAmount 10 and CloseAmount 4 give FormatAmount(6).
    ''' </summary>
    Public ReadOnly Property OpenAmountString
        Get
            Return FormatAmount(OpenAmount - CloseAmount)
        End Get
    End Property

    <JsonProperty("closeAmount")>
    Public Property CloseAmount As Decimal

    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum

    Private _price As Decimal

    <JsonProperty("posPrice")>
    Public Property PosPrice As Decimal
        Get
            ' Once a currency is known the price comes back through FormatPriceDigits, so posPnl
            ' and posValue receive that value, not the raw _price.
            If _currency Is Nothing Then
                Return _price
            Else
                Return _currency.FormatPriceDigits(_price)
            End If
        End Get
        Set(value As Decimal)
            If value <> _price Then
                _price = value
            End If
        End Set
    End Property

    <JsonProperty("openCommission")>
    Public Property OpenCommission() As Decimal

    Public ReadOnly Property OpenCommissionString
        Get
            ' Guards the division below; with nothing opened the commission shown is 0.
            If OpenAmount = 0 Then
                Return 0
            Else
                ' Scales the commission to the share still open and negates it: OpenAmount 10,
                ' CloseAmount 4, OpenCommission 5 gives (6 / 10) * 5 * -1 = -3.
                Return FormatMoney(((OpenAmount - CloseAmount) / OpenAmount) * OpenCommission * -1)
            End If
        End Get
    End Property

    <JsonProperty("posComment")>
    Public Property PosComment As String = ""

    Public Property FormattedDateTime As String
        Get
            Return _formattedDateTime
        End Get
        Set(value As String)
            If value <> _formattedDateTime Then
                _formattedDateTime = value
            End If
        End Set
    End Property

    Public ReadOnly Property posPnl As Decimal
        Get
            If _currency Is Nothing Then
                Return 0
            Else
                ' Passes the remaining amount and the PosPrice getter's value, with the position
                ' type deciding the direction of the P&L.
                Return _currency.CalculatePnL(OpenAmount - CloseAmount, PosPrice, PosType, False, -1, -1)
            End If
        End Get
    End Property

    Public ReadOnly Property posPnlString As Object
        Get
            Return FormatMoney(posPnl)
        End Get
    End Property

    Public ReadOnly Property posCurrentPrice As Decimal
        Get
            If _currency Is Nothing Then
                Return 0
            Else
                ' A buy position is priced at the source bid, any other type at the source ask.
                If PosType = General.NewPosition_Enum.Buy Then
                    Return _currency.SourceBid
                Else
                    Return _currency.SourceAsk
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property posCurrentPriceString As String
        Get
            If _currency Is Nothing Then
                Return ""
            Else
                Return _currency.FormatPriceDigits(posCurrentPrice)
            End If
        End Get
    End Property

    Public ReadOnly Property posValue As Decimal
        Get
            If _currency Is Nothing Then
                Return 0
            Else
                ' Value uses the same remaining amount and price as posPnl.
                Return _currency.CalculateValue(OpenAmount - CloseAmount, PosPrice, PosType)
            End If
        End Get
    End Property

    Public ReadOnly Property posValueString As Object
        Get
            Return FormatMoney(posValue)
        End Get
    End Property

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only records that disposal happened; nothing is released and repeated calls do nothing more.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
