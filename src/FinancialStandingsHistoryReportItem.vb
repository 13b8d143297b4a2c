Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports Newtonsoft.Json

''' <summary>
''' One row of the account-standing history report, filled from JSON through the JsonProperty names.
''' The percentage fields split amounts between two hierarchy levels. Those fields are set only when
''' UserId resolves to a known user.
''' </summary>
Public Class FinancialStandingsHistoryReportItem
    Implements IDisposable

    ''' <summary>
    ''' Backing flags for the three liquidation booleans. Each setter also writes a "Yes" or "No"
    ''' text into its String* companion, so the text form is ready as soon as the flag is set.
    ''' </summary>
    Dim _ignoreliquidation, _liquidated, _autoLiquidation As Boolean
    ''' <summary>
    ''' _userId starts at 0, and the UserId setter compares each incoming value against it. An
    ''' incoming id of 0 therefore never triggers the name and percentage lookup.
    ''' </summary>
    Dim _userId, _Id, _AccountId As Long
    ''' <summary>
    ''' Amount fields. Their setters store the value only after passing it through MathRound with 2
    ''' digits, and the getters return it as stored.
    ''' </summary>
    Dim _balance, _credit, _usedMargin, _currentPl, _equity, _freeMargin, _marginLevel, _totalOpenCommission As Decimal
    Dim _totalCloseCommission, _totalCloseProfit As Decimal
    ''' <summary>
    ''' With both defaults at 1, the *BR amounts are zero and the *SB amounts are the full value
    ''' until UserId resolves. For example, Equity 1000 gives EquityBR 0 and EquitySB 1000.
    ''' </summary>
    Dim firstPercentageVal As Decimal = 1
    ''' <summary>
    ''' Every *SB amount multiplies by this value alone, while every *BR amount multiplies by
    ''' firstPercentageVal minus this value. BR plus SB is therefore always the full value times
    ''' firstPercentageVal. Example: 1000 with shares 0.8 and 0.3 gives 500 + 300 = 800.
    ''' </summary>
    Dim secondPercentageVal As Decimal = 1
    Dim _createdDate As Date
    ''' <summary>
    ''' Name, Username and Parent start as the NoPrivNode resource text and keep it unless UserId is
    ''' found in usersDictionary.
    ''' </summary>
    Dim _Name As String = My.Resources.GeneralStrings.NoPrivNode
    Dim _Username As String = My.Resources.GeneralStrings.NoPrivNode
    Dim _ClientTelePass As String
    Dim _LiquidationType As General.LiquidationType_Enum
    ''' <summary>
    ''' Unlike the other Decimal fields, LiquidationPoint is stored exactly as received, with no
    ''' MathRound call in its setter.
    ''' </summary>
    Dim _LiquidationPoint As Decimal
    ''' <summary>
    ''' These text fields are derived, but their setters are public. A direct assignment is
    ''' overwritten the next time IgnoreLiquidation is set or CreatedDate changes.
    ''' </summary>
    Dim _StringIgnoreLiquidation, _FormattedDateTime As String
    Dim _StringLiquidated As String
    Dim _StringAutoLiquidation As String
    Dim _Parent As String = My.Resources.GeneralStrings.NoPrivNode

#Region "Properties"
    ''' <summary>
    ''' The setter reads usersDictionary and loggedDealerGenericPolicy at the moment it runs and
    ''' caches the resulting shares in the two percentage fields. Rows filled while the dictionary
    ''' is Nothing keep placeholders. A policy change after filling does not alter the split amounts
    ''' of existing rows.
    ''' </summary>
    <JsonProperty("userId")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' Names and percentages are recalculated only when the id changes. Setting the default
            ' id 0 leaves every placeholder in place.
            If value <> _userId Then
                _userId = value
                ' For a user missing from usersDictionary, the names stay as NoPrivNode and the
                ' percentages stay at their defaults.
                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(_userId) Then
                    ' Username comes from the entry's GetUsername. Name and Parent both go through
                    ' GetUserNodeName with the same two False flags.
                    Username = usersDictionary(_userId).GetUsername
                    Name = GetUserNodeName(_userId, False, False)
                    ' Parent is looked up by the entry's ParentId. When that id is not a key,
                    ' Parent is set back to NoPrivNode explicitly, so a Parent from a previously
                    ' assigned user does not linger.
                    If usersDictionary.ContainsKey(usersDictionary(_userId).ParentId) Then
                        Parent = GetUserNodeName(usersDictionary(_userId).ParentId, False, False)
                    Else
                        Parent = My.Resources.GeneralStrings.NoPrivNode
                    End If

                    ' Only the first matching CanControlPercentage flag counts, so the order of
                    ' these checks decides which two levels are used. The stored PercentageLevel
                    ' values are on a 0-100 scale and are divided down to fractions. Example:
                    ' level 1 = 80 and level 2 = 30 give 0.8 and 0.3. Equity 1000 then splits into
                    ' EquityBR 500 (0.8 - 0.3) and EquitySB 300.
                    If loggedDealerGenericPolicy IsNot Nothing Then
                        ' CanControlPercentage1 pairs a first share of 1 with PercentageLevel1.
                        ' Example: level 1 = 40 gives shares 1 and 0.4, so Credit 200 splits into
                        ' CreditBR 120 and CreditSB 80.
                        If loggedDealerGenericPolicy.CanControlPercentage1 Then
                            firstPercentageVal = 1
                            secondPercentageVal = usersDictionary(_userId).PercentageLevel1 / 100
                        ElseIf loggedDealerGenericPolicy.CanControlPercentage2 Then
                            firstPercentageVal = usersDictionary(_userId).PercentageLevel1 / 100
                            secondPercentageVal = usersDictionary(_userId).PercentageLevel2 / 100
                        ElseIf loggedDealerGenericPolicy.CanControlPercentage3 Then
                            firstPercentageVal = usersDictionary(_userId).PercentageLevel2 / 100
                            secondPercentageVal = usersDictionary(_userId).PercentageLevel3 / 100
                        ElseIf loggedDealerGenericPolicy.CanControlPercentage4 Then
                            firstPercentageVal = usersDictionary(_userId).PercentageLevel3 / 100
                            secondPercentageVal = usersDictionary(_userId).PercentageLevel4 / 100
                        Else
                            ' With a second share of 0, every *SB amount is zero. When the
                            ' percentage feature is off, the *BR amounts equal the full value.
                            firstPercentageVal = IIf(EnablePercentageFeature, usersDictionary(_userId).PercentageLevel4 / 100, 1)
                            secondPercentageVal = 0
                        End If
                    Else
                        ' Without a policy, the *BR amounts carry the whole value and the *SB
                        ' amounts are zero.
                        firstPercentageVal = 1
                        secondPercentageVal = 0
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Id and AccountId are plain JSON fields with no side effects, unlike UserId.
    ''' </summary>
    <JsonProperty("id")>
    Public Property Id As Long
        Get
            Return _Id
        End Get
        Set(value As Long)
            _Id = value
        End Set
    End Property

    ''' <summary>
    ''' Name has a public setter, so the looked-up text can be replaced from outside. The next
    ''' UserId change to a known id overwrites it again.
    ''' </summary>
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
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

    <JsonProperty("accountId")>
    Public Property AccountId As Long
        Get
            Return _AccountId
        End Get
        Set(value As Long)
            _AccountId = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as received; no other member of this class reads it.
    ''' </summary>
    <JsonProperty("clientTelePass")>
    Public Property ClientTelePass As String
        Get
            Return _ClientTelePass
        End Get
        Set(value As String)
            _ClientTelePass = value
        End Set
    End Property

    <JsonProperty("liquidationType")>
    Public Property LiquidationType As General.LiquidationType_Enum
        Get
            Return _LiquidationType
        End Get
        Set(value As General.LiquidationType_Enum)
            _LiquidationType = value
        End Set
    End Property

    <JsonProperty("liquidationPoint")>
    Public Property LiquidationPoint As Decimal
        Get
            Return _LiquidationPoint
        End Get
        Set(value As Decimal)
            _LiquidationPoint = value
        End Set
    End Property

    Public Property StringIgnoreLiquidation As String
        Get
            Return _StringIgnoreLiquidation
        End Get
        Set(value As String)
            _StringIgnoreLiquidation = value
        End Set
    End Property

    ''' <summary>
    ''' The formatted text is cached in FormattedDateTime at set time rather than computed in the
    ''' getter. It only follows createdDate through this setter and the FromServer conversion done
    ''' there.
    ''' </summary>
    <JsonProperty("createdDate")>
    Public Property CreatedDate As Date
        Get
            Return _createdDate
        End Get
        Set(value As Date)
            ' The date is formatted only when it changes. A row whose createdDate equals the
            ' default Date keeps FormattedDateTime as Nothing.
            If value <> _createdDate Then
                _createdDate = value
                FormattedDateTime = mGeneral.FormatSystemDateTime(_createdDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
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

    <JsonProperty("ignoreLiquidation")>
    Public Property IgnoreLiquidation As Boolean
        Get
            Return _ignoreliquidation
        End Get
        Set(value As Boolean)
            ' The backing flag is written before the text, so both stay in step. Unlike the
            ' NoPrivNode placeholders, "Yes" and "No" are fixed literals rather than resource
            ' strings.
            _ignoreliquidation = value
            ' IIf returns Object, which is converted to String here.
            StringIgnoreLiquidation = IIf(value, "Yes", "No")
        End Set
    End Property

    Public Property StringLiquidated As String
        Get
            Return _StringLiquidated
        End Get
        Set(value As String)
            _StringLiquidated = value
        End Set
    End Property

    <JsonProperty("liquidated")>
    Public Property Liquidated As Boolean
        Get
            Return _liquidated
        End Get
        Set(value As Boolean)
            _liquidated = value
            ' Same pattern as IgnoreLiquidation. The text is rewritten on every set, even when the
            ' flag does not change.
            StringLiquidated = IIf(value, "Yes", "No")
        End Set
    End Property

    Public Property StringAutoLiquidation As String
        Get
            Return _StringAutoLiquidation
        End Get
        Set(value As String)
            _StringAutoLiquidation = value
        End Set
    End Property

    <JsonProperty("autoLiquidation")>
    Public Property AutoLiquidation As Boolean
        Get
            Return _autoLiquidation
        End Get
        Set(value As Boolean)
            _autoLiquidation = value
            ' Same pattern again, keeping StringAutoLiquidation in step with the flag.
            StringAutoLiquidation = IIf(value, "Yes", "No")
        End Set
    End Property

    <JsonProperty("balance")>
    Public Property Balance As Decimal
        Get
            Return _balance
        End Get
        Set(value As Decimal)
            ' The incoming value is compared against the already rounded stored value. An input
            ' that differs only beyond two decimals still passes the check and is rounded again.
            ' An incoming 0 on a fresh row is skipped and leaves the 0 default in place.
            If value <> _balance Then
                _balance = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The property has no declared type, so it returns Object holding FormatMoney's result. The
    ''' same applies to the other untyped *String properties.
    ''' </summary>
    Public ReadOnly Property BalanceString
        Get
            Return mGeneral.FormatMoney(Me.Balance)
        End Get
    End Property

    ''' <summary>
    ''' The JSON "totalPnL" field maps to CurrentPL. The AssetsValue properties add it to Balance
    ''' before any split.
    ''' </summary>
    <JsonProperty("totalPnL")>
    Public Property CurrentPL As Decimal
        Get
            Return _currentPl
        End Get
        Set(value As Decimal)
            If value <> _currentPl Then
                _currentPl = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    Public ReadOnly Property CurrentPLString
        Get
            Return mGeneral.FormatMoney(Me.CurrentPL)
        End Get
    End Property

    ''' <summary>
    ''' The JSON "credit" field lands here. Credit and the split amounts are computed from this
    ''' value.
    ''' </summary>
    <JsonProperty("credit")>
    Public Property OriginalCredit As Decimal
        Get
            Return _credit
        End Get
        Set(value As Decimal)
            If value <> _credit Then
                _credit = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Credit passes the already rounded OriginalCredit through MathRound a second time. CreditBR
    ''' and CreditSB instead use OriginalCredit directly.
    ''' </summary>
    Public ReadOnly Property Credit As Decimal
        Get
            Return mGeneral.MathRound(Me.OriginalCredit, 2, False)
        End Get
    End Property
    Public ReadOnly Property CreditString
        Get
            Return mGeneral.FormatMoney(Me.Credit)
        End Get
    End Property

    Public ReadOnly Property CreditBR As Decimal
        Get
            ' The split amounts are not rounded, so CreditBR + CreditSB can show more than two
            ' decimals. Example: 100.01 × 0.5 = 50.005.
            Return Me.OriginalCredit * (firstPercentageVal - secondPercentageVal)
        End Get
    End Property
    ''' <summary>
    ''' Assets value is Balance plus CurrentPL. Example: Balance 1000 and CurrentPL -250 give 750.
    ''' With shares 1 and 0.3, that splits into an AssetsValueBR of 525 and an AssetsValueSB of 225.
    ''' </summary>
    Public ReadOnly Property AssetsValueString As Decimal
        Get
            Return mGeneral.FormatMoney(Me.Balance + Me.CurrentPL)
        End Get
    End Property
    Public ReadOnly Property AssetsValueBRString As Decimal
        Get
            Return mGeneral.FormatMoney((Me.Balance + Me.CurrentPL) * (firstPercentageVal - secondPercentageVal))
        End Get
    End Property
    Public ReadOnly Property AssetsValueSBString As Decimal
        Get
            Return mGeneral.FormatMoney((Me.Balance + Me.CurrentPL) * secondPercentageVal)
        End Get
    End Property
    Public ReadOnly Property CreditBRString
        Get
            Return mGeneral.FormatMoney(Me.CreditBR)
        End Get
    End Property
    ''' <summary>
    ''' The SB part uses the second share alone, so it is 0 whenever secondPercentageVal is 0, as in
    ''' the no-policy and fallback branches.
    ''' </summary>
    Public ReadOnly Property CreditSB As Decimal
        Get
            Return Me.OriginalCredit * secondPercentageVal
        End Get
    End Property
    Public ReadOnly Property CreditSBString
        Get
            Return mGeneral.FormatMoney(Me.CreditSB)
        End Get
    End Property

    ''' <summary>
    ''' Equity follows the same shape as credit. The JSON value is stored rounded in OriginalEquity,
    ''' and Equity, EquityBR and EquitySB are computed from it on each read.
    ''' </summary>
    <JsonProperty("equity")>
    Public Property OriginalEquity As Decimal
        Get
            Return _equity
        End Get
        Set(value As Decimal)
            If value <> _equity Then
                _equity = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    Public ReadOnly Property Equity As Decimal
        Get
            Return mGeneral.MathRound(Me.OriginalEquity, 2, False)
        End Get
    End Property
    Public ReadOnly Property EquityString
        Get
            Return mGeneral.FormatMoney(Me.Equity)
        End Get
    End Property
    ''' <summary>
    ''' Example: OriginalEquity 1000 with shares 0.8 and 0.3 gives 1000 × 0.5 = 500.
    ''' </summary>
    Public ReadOnly Property EquityBR As Decimal
        Get
            Return Me.OriginalEquity * (firstPercentageVal - secondPercentageVal)
        End Get
    End Property
    Public ReadOnly Property EquityBRString
        Get
            Return mGeneral.FormatMoney(Me.EquityBR)
        End Get
    End Property
    Public ReadOnly Property EquitySB As Decimal
        Get
            Return Me.OriginalEquity * secondPercentageVal
        End Get
    End Property
    Public ReadOnly Property EquitySBString
        Get
            Return mGeneral.FormatMoney(Me.EquitySB)
        End Get
    End Property

    ''' <summary>
    ''' UsedMargin and FreeMargin are stored rounded and are not split between levels.
    ''' </summary>
    <JsonProperty("usedMargin")>
    Public Property UsedMargin As Decimal
        Get
            Return _usedMargin
        End Get
        Set(value As Decimal)
            If value <> _usedMargin Then
                _usedMargin = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    Public ReadOnly Property UsedMarginString
        Get
            Return mGeneral.FormatMoney(Me.UsedMargin)
        End Get
    End Property

    <JsonProperty("freeMargin")>
    Public Property FreeMargin As Decimal
        Get
            Return _freeMargin
        End Get
        Set(value As Decimal)
            If value <> _freeMargin Then
                _freeMargin = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    Public ReadOnly Property FreeMarginString
        Get
            Return mGeneral.FormatMoney(Me.FreeMargin)
        End Get
    End Property

    <JsonProperty("marginLevel")>
    Public Property MarginLevel As Decimal
        Get
            Return _marginLevel
        End Get
        Set(value As Decimal)
            If value <> _marginLevel Then
                _marginLevel = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Margin level is formatted with FormatCustomDigits and two digits rather than FormatMoney,
    ''' unlike the amount fields.
    ''' </summary>
    Public ReadOnly Property MarginLevelString
        Get
            Return mGeneral.FormatCustomDigits(Me.MarginLevel, 2)
        End Get
    End Property

    Public ReadOnly Property PercentageValue As Decimal
        Get
            ' Shows the second share as a percentage. Example: 0.3 becomes 30.00, which Percentage
            ' displays as "30.00%".
            Return mGeneral.FormatCustomDigits(secondPercentageVal * 100, 2)
        End Get
    End Property
    ''' <summary>
    ''' Only the second share is shown, even when the first share is below 1. Example:
    ''' CanControlPercentage2 with levels 80 and 30 displays "30.00%", while the BR amounts use 0.5.
    ''' </summary>
    Public ReadOnly Property Percentage As String
        Get
            Return PercentageValue & "%"
        End Get
    End Property

    ''' <summary>
    ''' Set by the UserId setter, either from the parent's node name or as NoPrivNode when ParentId
    ''' is unknown.
    ''' </summary>
    Public Property Parent As String
        Get
            Return _Parent
        End Get
        Set(value As String)
            _Parent = value
        End Set
    End Property

    ''' <summary>
    ''' The commission and close-profit amounts are stored whatever lastReportedWithTotals is. Only
    ''' their *String getters replace them with "N/A".
    ''' </summary>
    <JsonProperty("totalOpenCommission")>
    Public Property TotalOpenCommission As Decimal
        Get
            Return _totalOpenCommission
        End Get
        Set(value As Decimal)
            If value <> _totalOpenCommission Then
                _totalOpenCommission = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    Public ReadOnly Property TotalOpenCommissionString
        Get
            ' lastReportedWithTotals is read each time the property is accessed. Every row follows
            ' the current flag, whatever it was when the row was filled.
            If Not lastReportedWithTotals Then
                Return "N/A"
            Else
                Return mGeneral.FormatMoney(Me.TotalOpenCommission)
            End If
        End Get
    End Property

    <JsonProperty("totalCloseCommission")>
    Public Property TotalCloseCommission As Decimal
        Get
            Return _totalCloseCommission
        End Get
        Set(value As Decimal)
            If value <> _totalCloseCommission Then
                _totalCloseCommission = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rule as TotalOpenCommissionString: the current lastReportedWithTotals decides between
    ''' "N/A" and the formatted amount.
    ''' </summary>
    Public ReadOnly Property TotalCloseCommissionString
        Get
            If Not lastReportedWithTotals Then
                Return "N/A"
            Else
                Return mGeneral.FormatMoney(Me.TotalCloseCommission)
            End If
        End Get
    End Property

    <JsonProperty("totalCloseProfit")>
    Public Property TotalCloseProfit As Decimal
        Get
            Return _totalCloseProfit
        End Get
        Set(value As Decimal)
            If value <> _totalCloseProfit Then
                _totalCloseProfit = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rule again for the close profit: the flag is read on every access.
    ''' </summary>
    Public ReadOnly Property TotalCloseProfitString
        Get
            If Not lastReportedWithTotals Then
                Return "N/A"
            Else
                Return mGeneral.FormatMoney(Me.TotalCloseProfit)
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' This is the only disposal state. It is set once by Dispose and never read elsewhere in the
    ''' class.
    ''' </summary>
    Private _disposed As Boolean

    ''' <summary>
    ''' Public Dispose forwards disposing = True and then tells the garbage collector not to run a
    ''' finalizer for this object.
    ''' </summary>
    Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The disposing argument is not read, so both paths only set _disposed.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        ' The only state is the flag, so a second call returns at once and nothing else is
        ' released.
        If _disposed Then
            Return
        End If
        _disposed = True
    End Sub
End Class
