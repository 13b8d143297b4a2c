' Keeps an account's money figures (balance, profit and loss, credit, used margin and total
' values), each rounded to two decimals on store, and exposes them as formatted strings in the
' user's base currency for labels on frmMDI. Each setter raises PropertyChanged for each string
' that depends on the changed value, but only while binding is enabled by BindProperties;
' DisableBind switches it off. Equity, free margin, margin level and fund balance are computed on
' every read. Setting profit and loss, and reading equity or margin level, runs the matching
' liquidation rules through frmMDI.CheckLiquidity.
Imports Telerik.WinControls

Public Class FinancialStandings
    Implements System.ComponentModel.INotifyPropertyChanged

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Events are dropped while BindEnabled is False. Values set in that state are stored quietly,
    ''' and the labels only catch up when BindProperties announces every string again.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        If BindEnabled Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
        End If
    End Sub

    ''' <summary>
    ''' Starts as False, so a new instance raises no events until BindProperties is called.
    ''' </summary>
    Dim BindEnabled As Boolean

    Private _balance As Decimal
    Public Property Balance As Decimal
        Get
            Return _balance
        End Get
        Set(value As Decimal)
            _balance = mGeneral.MathRound(value, 2, False)
            ' Balance feeds equity, free margin, margin level, assets value and fund balance, so
            ' all of those strings are re-announced along with its own.
            NotifyPropertyChanged("BalanceString")
            NotifyPropertyChanged("EquityString")
            NotifyPropertyChanged("FreeMarginString")
            NotifyPropertyChanged("MarginLevelString")
            NotifyPropertyChanged("AssetsValueString")
            NotifyPropertyChanged("FundBalanceString")
        End Set
    End Property
    Public ReadOnly Property BalanceString As String
        Get
            ' The conversion and formatting happen on each read, so a label shows a new result
            ' only when a notification makes it read again.
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.Balance, -1D))
        End Get
    End Property

    Private _totalPnL As Decimal
    Public Property TotalPnL As Decimal
        Get
            Return _totalPnL
        End Get
        Set(value As Decimal)
            _totalPnL = mGeneral.MathRound(value, 2, False)
            NotifyPropertyChanged("TotalPnLString")
            NotifyPropertyChanged("EquityString")
            NotifyPropertyChanged("FreeMarginString")
            NotifyPropertyChanged("MarginLevelString")
            NotifyPropertyChanged("AssetsValueString")

            ' The liquidation check runs on every set, not only when the value changes. It is
            ' skipped when there are no rules or the stored profit and loss is zero.
            If mGeneral.PnlRules.Count > 0 AndAlso Me.TotalPnL <> 0 Then
                For Each R As LiquidationRule In mGeneral.PnlRules.Values
                    frmMDI.CheckLiquidity(R, Me.TotalPnL)
                Next
            End If

        End Set
    End Property
    Public ReadOnly Property TotalPnLString As String
        Get
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.TotalPnL, -1D))
        End Get
    End Property

    Private _credit As Decimal
    Public Property Credit As Decimal
        Get
            Return _credit
        End Get
        Set(value As Decimal)
            _credit = mGeneral.MathRound(value, 2, False)

            ' If no user is selected, the ?. comparison gives Nothing, which If treats as False,
            ' so the credit labels collapse. They show only for non-zero credit, outside user
            ' selection, and for a user whose trading type is not physical.
            If _credit <> 0 AndAlso Not mGeneral.isSelectingUser AndAlso mGeneral.vSelectedUser?.TradingType <> General.TradingType_Enum.Physical_Trading Then
                frmMDI.lblCreditDesc.Visibility = ElementVisibility.Visible
                frmMDI.lblCreditValue.Visibility = ElementVisibility.Visible
                frmMDI.CommandBarSeparatorCredit.Visibility = ElementVisibility.Visible
            Else
                frmMDI.lblCreditDesc.Visibility = ElementVisibility.Collapsed
                frmMDI.lblCreditValue.Visibility = ElementVisibility.Collapsed
                frmMDI.CommandBarSeparatorCredit.Visibility = ElementVisibility.Collapsed
            End If

            NotifyPropertyChanged("CreditString")
            NotifyPropertyChanged("EquityString")
            NotifyPropertyChanged("FreeMarginString")
            NotifyPropertyChanged("MarginLevelString")

            ' Fund balance includes credit but not profit and loss, so AssetsValueString is not
            ' raised here.
            NotifyPropertyChanged("FundBalanceString")
        End Set
    End Property
    Public ReadOnly Property CreditString As String
        Get
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.Credit, -1D))
        End Get
    End Property

    ReadOnly Property Equity As Decimal
        Get
            ' Equity is Balance + Credit + TotalPnL, e.g. 1000 + 200 + (-150) = 1050. The getter
            ' has a side effect: any read, including through EquityString, FreeMargin or
            ' MarginLevel, runs the equity rules again.
            Dim val As Decimal = mGeneral.MathRound(Me.Balance + Me.Credit + Me.TotalPnL, 2, False)

            If mGeneral.EquityRules.Count > 0 AndAlso val <> 0 Then
                For Each R As LiquidationRule In mGeneral.EquityRules.Values
                    frmMDI.CheckLiquidity(R, val)
                Next
            End If

            Return val
        End Get
    End Property
    ReadOnly Property EquityString As String
        Get
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.Equity, -1D))
        End Get
    End Property

    ReadOnly Property FundBalance As Decimal
        Get
            ' Unlike equity, profit and loss is left out, e.g. 1000 + 200 - 300 = 900.
            Return mGeneral.MathRound(Me.Balance + Me.Credit - Me.UsedMargin, 2, False)
        End Get
    End Property
    Public ReadOnly Property FundBalanceString As String
        Get
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.FundBalance, -1D))
        End Get
    End Property

    Private _usedMargin As Decimal
    Public Property UsedMargin As Decimal
        Get
            Return _usedMargin
        End Get
        Set(value As Decimal)
            _usedMargin = mGeneral.MathRound(value, 2, False)
            NotifyPropertyChanged("UsedMarginString")
            NotifyPropertyChanged("FreeMarginString")
            NotifyPropertyChanged("MarginLevelString")
            NotifyPropertyChanged("FundBalanceString")
        End Set
    End Property
    Public ReadOnly Property UsedMarginString As String
        Get
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.UsedMargin, -1D))
        End Get
    End Property

    ReadOnly Property FreeMargin As Decimal
        Get
            ' Reads Equity, so the equity rules are checked here too. For example, 1050 - 300 =
            ' 750.
            Return mGeneral.MathRound(Me.Equity - Me.UsedMargin, 2, False)
        End Get
    End Property
    Public ReadOnly Property FreeMarginString As String
        Get
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.FreeMargin, -1D))
        End Get
    End Property
    ReadOnly Property MarginLevel As Decimal
        Get
            Dim marginlevel_ As Decimal

            ' Zero used margin is reported as 100 rather than dividing by zero; in that case
            ' Equity is not read. Otherwise 1050 / 300 * 100 gives 350.
            If Me.UsedMargin = 0 Then
                marginlevel_ = 100
            Else
                marginlevel_ = mGeneral.MathRound(Me.Equity / Me.UsedMargin * 100, 2, False)
            End If

            ' A level of zero, reached when equity is zero while margin is used, skips the
            ' margin-level rules.
            If mGeneral.MarginLevelRules.Count > 0 AndAlso marginlevel_ <> 0 Then
                For Each R As LiquidationRule In mGeneral.MarginLevelRules.Values
                    frmMDI.CheckLiquidity(R, marginlevel_)
                Next
            End If

            Return marginlevel_
        End Get
    End Property
    Public ReadOnly Property MarginLevelString As String
        Get
            ' Shown as a plain two-digit percentage with no currency conversion.
            Return mGeneral.FormatCustomDigitsString(Me.MarginLevel, 2) & "%"
        End Get
    End Property

    Sub New()
        ' Clears any earlier bindings first, so labels are not left bound to a previous
        ' FinancialStandings instance as well as this one.
        With frmMDI
            .lblBalanceValue.DataBindings.Clear()
            .lblFundBalanceValue.DataBindings.Clear()
            .lblPnlValue.DataBindings.Clear()
            .lblCreditValue.DataBindings.Clear()
            .lblEquityValue.DataBindings.Clear()
            .lblUsedMarginValue.DataBindings.Clear()
            .lblFreeMarginValue.DataBindings.Clear()
            .lblMarginLevelValue.DataBindings.Clear()
            .lblTotalValuesValue.DataBindings.Clear()
            .lblAssetsValueValue.DataBindings.Clear()

            .lblBalanceValue.DataBindings.Add("Text", Me, "BalanceString")
            .lblFundBalanceValue.DataBindings.Add("Text", Me, "FundBalanceString")
            .lblPnlValue.DataBindings.Add("Text", Me, "TotalPnLString")
            .lblCreditValue.DataBindings.Add("Text", Me, "CreditString")
            .lblEquityValue.DataBindings.Add("Text", Me, "EquityString")
            .lblUsedMarginValue.DataBindings.Add("Text", Me, "UsedMarginString")
            .lblFreeMarginValue.DataBindings.Add("Text", Me, "FreeMarginString")
            .lblMarginLevelValue.DataBindings.Add("Text", Me, "MarginLevelString")
            .lblTotalValuesValue.DataBindings.Add("Text", Me, "TotalValuesString")
            .lblAssetsValueValue.DataBindings.Add("Text", Me, "AssetsValueString")
        End With
    End Sub

    Private _totalValues As Decimal
    Public Property TotalValues As Decimal
        Get
            Return _totalValues
        End Get
        Set(value As Decimal)
            _totalValues = mGeneral.MathRound(value, 2, False)
            ' Total values feed no other figure, so only their own string is announced.
            NotifyPropertyChanged("TotalValuesString")
        End Set
    End Property
    Public ReadOnly Property TotalValuesString As String
        Get
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.TotalValues, -1D))
        End Get
    End Property

    Public ReadOnly Property AssetsValueString As String
        Get
            ' Balance plus profit and loss without credit, summed here without the MathRound step
            ' the other derived figures use.
            Return mGeneral.FormatMoneyString(mGeneral.convertToUserBaseCurrency(Me.Balance + Me.TotalPnL, -1D))
        End Get
    End Property

    Friend Sub BindProperties()
        ' Enabling comes first, because NotifyPropertyChanged would drop the announcements below
        ' otherwise. Call this after the figures are set so all ten bound labels refresh in one
        ' pass.
        BindEnabled = True

        NotifyPropertyChanged("BalanceString")
        NotifyPropertyChanged("FundBalanceString")
        NotifyPropertyChanged("TotalPnLString")
        NotifyPropertyChanged("CreditString")
        NotifyPropertyChanged("EquityString")
        NotifyPropertyChanged("UsedMarginString")
        NotifyPropertyChanged("FreeMarginString")
        NotifyPropertyChanged("MarginLevelString")
        NotifyPropertyChanged("TotalValuesString")
        NotifyPropertyChanged("AssetsValueString")
    End Sub
    Friend Sub DisableBind()
        ' Stored values still change after this; only the label updates stop until BindProperties
        ' is called again.
        BindEnabled = False
    End Sub
End Class
