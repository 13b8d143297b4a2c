Imports Newtonsoft.Json

Public Class FinancialStandingsReportItem
    Implements IDisposable

#Region "Variables"

    ''' <summary>
    ''' Backing fields for the properties below. Each numeric setter stores its value after
    ''' MathRound(value, 2, False), so the fields hold the rounded amounts and the display and share
    ''' properties read those rounded amounts.
    ''' </summary>
    Private _ignoreliquidation As Boolean
    Private _liquidated As Boolean
    Private _autoLiquidation As Boolean
    Private _userId As Long
    Private _balance As Decimal
    Private _credit As Decimal
    Private _usedMargin As Decimal
    Private _currentPl As Decimal
    Private _equity As Decimal
    Private _freeMargin As Decimal
    Private _marginLevel As Decimal
    Private _totalOpenCommission As Decimal
    Private _totalCloseCommission As Decimal
    Private _totalCloseProfit As Decimal

    ''' <summary>
    ''' BR values are multiplied by (first - second) and SB values by second. Both start at 1 until
    ''' a UserId lookup replaces them.
    ''' </summary>
    Private firstPercentageVal As Decimal = 1  'The percentage level for Assets Value and Assets Value BR
    Private secondPercentageVal As Decimal = 1 'The percentage level for Assets Value SB

#End Region

    ''' <summary>
    ''' Name, Username and Parent start as the no-privilege text and keep it until a UserId lookup
    ''' finds the user in usersDictionary, so a row for an unknown user still shows readable text.
    ''' </summary>
    Public Sub New()
        Name = My.Resources.GeneralStrings.NoPrivNode
        Username = My.Resources.GeneralStrings.NoPrivNode
        Parent = My.Resources.GeneralStrings.NoPrivNode
    End Sub

    <JsonProperty("userId")> Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' The shares are worked out only when UserId changes. A later change to
            ' usersDictionary or to the dealer policy has no effect until a different UserId is
            ' set.
            If value = _userId Then Exit Property

            ' The id is stored before the lookup. If the dictionary is missing or lacks the id,
            ' setting the same id again exits at the equality check above and does not retry the
            ' lookup, even after the dictionary has been filled.
            _userId = value

            'Perform Username lookup
            If usersDictionary Is Nothing OrElse usersDictionary.ContainsKey(_userId) = False Then Exit Property

            ' Username and Name come from the dictionary entry for this id. Name and Parent use
            ' GetUserNodeName with both flags False.
            Username = usersDictionary(_userId).GetUsername
            Name = GetUserNodeName(_userId, False, False)
            ' Parent falls back to the no-privilege text when the parent id is not in the
            ' dictionary.
            If usersDictionary.ContainsKey(usersDictionary(_userId).ParentId) Then
                Parent = GetUserNodeName(usersDictionary(_userId).ParentId, False, False)
            Else
                Parent = My.Resources.GeneralStrings.NoPrivNode
            End If

            'Percentages
            If loggedDealerGenericPolicy Is Nothing Then
                firstPercentageVal = 1
                secondPercentageVal = 0
            Else
                ' Example: with CanControlPercentage1 and PercentageLevel1 = 25, first is 1 and
                ' second is 0.25. The BR share is then 0.75 and the SB share is 0.25.
                If loggedDealerGenericPolicy.CanControlPercentage1 Then
                    firstPercentageVal = 1
                    secondPercentageVal = usersDictionary(_userId).PercentageLevel1 / 100
                ElseIf loggedDealerGenericPolicy.CanControlPercentage2 Then
                    ' Example: with PercentageLevel1 = 80 and PercentageLevel2 = 30, first is 0.8
                    ' and second is 0.3. BR values are multiplied by 0.5 and SB values by 0.3.
                    firstPercentageVal = usersDictionary(_userId).PercentageLevel1 / 100
                    secondPercentageVal = usersDictionary(_userId).PercentageLevel2 / 100
                ElseIf loggedDealerGenericPolicy.CanControlPercentage3 Then
                    firstPercentageVal = usersDictionary(_userId).PercentageLevel2 / 100
                    secondPercentageVal = usersDictionary(_userId).PercentageLevel3 / 100
                ElseIf loggedDealerGenericPolicy.CanControlPercentage4 Then
                    firstPercentageVal = usersDictionary(_userId).PercentageLevel3 / 100
                    secondPercentageVal = usersDictionary(_userId).PercentageLevel4 / 100
                Else
                    ' IIf evaluates both arguments, so PercentageLevel4 is read even when
                    ' EnablePercentageFeature is off. The Object result is converted to Decimal.
                    firstPercentageVal = IIf(EnablePercentageFeature, usersDictionary(_userId).PercentageLevel4 / 100, 1)
                    ' With none of the four flags set, the SB share is always zero. The BR share
                    ' is either PercentageLevel4 / 100 or the whole amount, depending on
                    ' EnablePercentageFeature.
                    secondPercentageVal = 0
                End If
            End If
        End Set
    End Property

    Public Property Name As String
    Public Property Username As String

    <JsonProperty("accountId")> Public Property AccountId As Long
    <JsonProperty("clientTelePass")> Public Property ClientTelePass As String

    ''' <summary>
    ''' LiquidationType and LiquidationPoint are plain auto-properties. They are filled from JSON
    ''' and are not rounded or reformatted.
    ''' </summary>
    <JsonProperty("liquidationType")> Public Property LiquidationType As General.LiquidationType_Enum
    <JsonProperty("liquidationPoint")> Public Property LiquidationPoint As Decimal

    Public Property StringIgnoreLiquidation As String
    ''' <summary>
    ''' Setting the flag also rewrites StringIgnoreLiquidation. Assigning the text property directly
    ''' can leave it out of step with the flag until the flag is set again.
    ''' </summary>
    <JsonProperty("ignoreLiquidation")> Public Property IgnoreLiquidation As Boolean
        Get
            Return _ignoreliquidation
        End Get
        Set(value As Boolean)
            _ignoreliquidation = value
            ' The display text is kept in step with the flag so a grid can bind to the text
            ' column.
            StringIgnoreLiquidation = IIf(value, "Yes", "No")
        End Set
    End Property

    Public Property StringLiquidated As String
    <JsonProperty("liquidated")> Public Property Liquidated As Boolean
        Get
            Return _liquidated
        End Get
        Set(value As Boolean)
            _liquidated = value
            ' Kept in step with the Liquidated flag in the same way as the ignore-liquidation
            ' text.
            StringLiquidated = IIf(value, "Yes", "No")
        End Set
    End Property

    Public Property StringAutoLiquidation As String
    <JsonProperty("autoLiquidation")> Public Property AutoLiquidation As Boolean
        Get
            Return _autoLiquidation
        End Get
        Set(value As Boolean)
            _autoLiquidation = value
            ' Kept in step with the AutoLiquidation flag in the same way as the ignore-liquidation
            ' text.
            StringAutoLiquidation = IIf(value, "Yes", "No")
        End Set
    End Property

    <JsonProperty("balance")> Public Property Balance As Decimal
        Get
            Return _balance
        End Get
        Set(value As Decimal)
            ' The incoming value is compared with the stored value, which has already passed
            ' through MathRound.
            If value = _balance Then Exit Property

            _balance = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property BalanceString
        Get
            ' Formats the stored, already rounded balance. The property has no declared type, so
            ' it returns Object.
            Return FormatMoney(Balance)
        End Get
    End Property

    <JsonProperty("currentPL")> Public Property CurrentPL As Decimal
        Get
            Return _currentPl
        End Get
        Set(value As Decimal)
            ' Same rule as Balance: an equal value is ignored, and any other value is stored
            ' rounded.
            If value = _currentPl Then Exit Property

            _currentPl = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property CurrentPLString
        Get
            Return FormatMoney(CurrentPL)
        End Get
    End Property

    'Credit
    <JsonProperty("credit")> Public Property OriginalCredit As Decimal
        Get
            Return _credit
        End Get
        Set(value As Decimal)
            If value = _credit Then Exit Property

            _credit = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property Credit As Decimal
        Get
            ' Applies the same rounding call to the value the setter already rounded. Credit and
            ' OriginalCredit therefore differ only if MathRound gives a different result on a
            ' second pass.
            Return MathRound(OriginalCredit, 2, False)
        End Get
    End Property
    Public ReadOnly Property CreditString
        Get
            Return FormatMoney(Credit)
        End Get
    End Property
    Public ReadOnly Property CreditBR As Decimal
        Get
            ' This uses the stored credit, not the Credit property, and the product is not rounded
            ' again, so it can carry more than two decimals.
            Return OriginalCredit * (firstPercentageVal - secondPercentageVal)
        End Get
    End Property
    'Assets value
    Public ReadOnly Property AssetsValueString As Decimal
        Get
            ' Assets value is Balance + CurrentPL. Example: balance 1000 and current P/L 200 give
            ' 1200 before formatting.
            Return FormatMoney(Balance + CurrentPL)
        End Get
    End Property
    'Assets value BR
    Public ReadOnly Property AssetsValueBRString As Decimal
        Get
            ' The BR share of assets. Using the 0.8 / 0.3 shares from the UserId example, 1200 *
            ' (0.8 - 0.3) gives 600.
            Return FormatMoney((Balance + CurrentPL) * (firstPercentageVal - secondPercentageVal))
        End Get
    End Property
    'Assets value SB
    Public ReadOnly Property AssetsValueSBString As Decimal
        Get
            ' The SB share of assets. With second = 0.3, 1200 * 0.3 gives 360. With no policy,
            ' second is 0, so this is 0.
            Return FormatMoney((Balance + CurrentPL) * secondPercentageVal)
        End Get
    End Property
    Public ReadOnly Property CreditBRString
        Get
            Return FormatMoney(CreditBR)
        End Get
    End Property
    Public ReadOnly Property CreditSB As Decimal
        Get
            ' As with CreditBR, the stored credit is multiplied by the SB share and not rounded
            ' again. The SB and BR parts add up to OriginalCredit * first.
            Return OriginalCredit * secondPercentageVal
        End Get
    End Property
    Public ReadOnly Property CreditSBString
        Get
            Return FormatMoney(CreditSB)
        End Get
    End Property

    'Equity
    <JsonProperty("equity")> Public Property OriginalEquity As Decimal
        Get
            Return _equity
        End Get
        Set(value As Decimal)
            If value = _equity Then Exit Property

            _equity = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property Equity As Decimal
        Get
            Return MathRound(OriginalEquity, 2, False)
        End Get
    End Property
    Public ReadOnly Property EquityString
        Get
            Return FormatMoney(Equity)
        End Get
    End Property
    Public ReadOnly Property EquityBR As Decimal
        Get
            ' Uses the stored equity and the same BR factor as CreditBR. The product is not
            ' rounded before FormatMoney.
            Return OriginalEquity * (firstPercentageVal - secondPercentageVal)
        End Get
    End Property
    Public ReadOnly Property EquityBRString
        Get
            Return FormatMoney(EquityBR)
        End Get
    End Property
    Public ReadOnly Property EquitySB As Decimal
        Get
            ' Example: equity 500 with second = 0.3 gives 150.
            Return OriginalEquity * secondPercentageVal
        End Get
    End Property
    Public ReadOnly Property EquitySBString
        Get
            Return FormatMoney(EquitySB)
        End Get
    End Property

    <JsonProperty("usedMargin")> Public Property UsedMargin As Decimal
        Get
            Return _usedMargin
        End Get
        Set(value As Decimal)
            If value = _usedMargin Then Exit Property

            ' Margin values follow the same rule: an equal incoming value is ignored, and any
            ' other value is stored after rounding.
            _usedMargin = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property UsedMarginString
        Get
            Return FormatMoney(UsedMargin)
        End Get
    End Property

    <JsonProperty("freeMargin")> Public Property FreeMargin As Decimal
        Get
            Return _freeMargin
        End Get
        Set(value As Decimal)
            If value = _freeMargin Then Exit Property

            _freeMargin = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property FreeMarginString
        Get
            Return FormatMoney(FreeMargin)
        End Get
    End Property

    <JsonProperty("marginLevel")> Public Property MarginLevel As Decimal
        Get
            Return _marginLevel
        End Get
        Set(value As Decimal)
            If value = _marginLevel Then Exit Property

            _marginLevel = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property MarginLevelString
        Get
            ' Margin level is shown with FormatCustomDigits to two digits instead of FormatMoney,
            ' unlike the money fields.
            Return FormatCustomDigits(MarginLevel, 2)
        End Get
    End Property

    Public ReadOnly Property PercentageValue As Decimal
        Get
            ' Shows the second (SB) share as a percentage. Example: 0.3 becomes 30.
            Return FormatCustomDigits(secondPercentageVal * 100, 2)
        End Get
    End Property

    Public ReadOnly Property Percentage As String
        Get
            ' The Decimal from PercentageValue is converted to text by concatenation, which uses
            ' the current culture, and "%" is appended.
            Return PercentageValue & "%"
        End Get
    End Property

#Region "Totals"

    ''' <summary>
    ''' Parent is set by the constructor and by the UserId setter. It holds the parent's node name,
    ''' or the no-privilege text when the parent is not found.
    ''' </summary>
    Public Property Parent As String

    <JsonProperty("totalOpenCommission")> Public Property TotalOpenCommission As Decimal
        Get
            Return _totalOpenCommission
        End Get
        Set(value As Decimal)
            If value = _totalOpenCommission Then Exit Property

            ' The total is stored rounded even while lastReportedWithTotals is False, so it
            ' appears as soon as that flag turns True.
            _totalOpenCommission = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property TotalOpenCommissionString
        Get
            ' While lastReportedWithTotals is False this returns "N/A", whatever total is stored.
            If lastReportedWithTotals = False Then Return "N/A"
            Return FormatMoney(TotalOpenCommission)
        End Get
    End Property

    <JsonProperty("totalCloseCommission")> Public Property TotalCloseCommission As Decimal
        Get
            Return _totalCloseCommission
        End Get
        Set(value As Decimal)
            If value = _totalCloseCommission Then Exit Property

            _totalCloseCommission = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property TotalCloseCommissionString
        Get
            ' Same rule as TotalOpenCommissionString: "N/A" is returned while
            ' lastReportedWithTotals is False.
            If lastReportedWithTotals = False Then Return "N/A"
            Return FormatMoney(TotalCloseCommission)
        End Get
    End Property

    <JsonProperty("totalCloseProfit")> Public Property TotalCloseProfit As Decimal
        Get
            Return _totalCloseProfit
        End Get
        Set(value As Decimal)
            If value = _totalCloseProfit Then Exit Property

            _totalCloseProfit = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property TotalCloseProfitString
        Get
            ' Same rule as the other totals: the close profit text depends on
            ' lastReportedWithTotals, not on whether a profit value was received.
            If lastReportedWithTotals = False Then Return "N/A"
            Return FormatMoney(TotalCloseProfit)
        End Get
    End Property

#End Region

#Region "IDisposable"

#Region "Private Variables"
    ''' <summary>
    ''' Set by Dispose(Boolean). No other shown member reads it.
    ''' </summary>
    Private _disposed As Boolean
#End Region

    ''' <summary>
    ''' No disposable members are held, so disposing only sets the flag. Repeated calls do nothing
    ''' more.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the runtime not to call a finalizer for this object after an explicit Dispose.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The disposing argument separates a call from Dispose() from any other caller. Only the True
    ''' path has a block, and that block is empty.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                'Add IDisposable objects here
            End If
        End If

        ' The flag is set after the check on every call, including repeated ones, so later calls
        ' skip the guarded block.
        _disposed = True
    End Sub

#End Region

End Class
