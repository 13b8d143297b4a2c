' Holds one money-transaction row read from JSON (user id, id, time, amount, type, comment) and
' derives display values from it. Setting UserId looks the user up in the shared usersDictionary
' to fill the name fields and pick two percentage factors based on the logged dealer's policy.
' Amount, AmountBR and AmountSB split OriginalAmount using those factors. Each change to
' OriginalAmount or TransactionTypeId adds the current Amount to the matching total in the shared
' MoneyReportTotals. Set UserId before those two so the totals use the user's factor rather than
' the default of 1.
Imports System.ComponentModel
Imports ArkFormatters
Imports Newtonsoft.Json

Public Class MoneyTransactionsReportItem
    Implements IDisposable

#Region "General"

    ''' <summary>
    ''' Set once by Dispose(Boolean), so later Dispose calls do nothing.
    ''' </summary>
    Private _disposed As Boolean

#End Region ' " General "

#Region "Properties"

    <JsonProperty("userId")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' The lookup runs only when the value changes, so assigning 0 to a new item does
            ' nothing and Account and Username keep their NoPrivNode defaults.
            If value <> _userId Then
                _userId = value
                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(_userId) Then
                    Username = usersDictionary(_userId).GetUsername
                    Me.Account = GetUserNodeName(_userId, False, True)
                    ' The first policy flag that is true picks the pair of adjacent percentage
                    ' levels. Example: with CanControlPercentage2, PercentageLevel1 = 80 and
                    ' PercentageLevel2 = 30, firstPercentageVal is 0.8 and secondPercentageVal is
                    ' 0.3.
                    If loggedDealerGenericPolicy.CanControlPercentage1 Then
                        firstPercentageVal = 1
                        secondPercentageVal = (usersDictionary(_userId).PercentageLevel1 / 100)
                    ElseIf loggedDealerGenericPolicy.CanControlPercentage2 Then
                        firstPercentageVal = (usersDictionary(_userId).PercentageLevel1 / 100)
                        secondPercentageVal = (usersDictionary(_userId).PercentageLevel2 / 100)
                    ElseIf loggedDealerGenericPolicy.CanControlPercentage3 Then
                        firstPercentageVal = (usersDictionary(_userId).PercentageLevel2 / 100)
                        secondPercentageVal = (usersDictionary(_userId).PercentageLevel3 / 100)
                    ElseIf loggedDealerGenericPolicy.CanControlPercentage4 Then
                        firstPercentageVal = (usersDictionary(_userId).PercentageLevel3 / 100)
                        secondPercentageVal = (usersDictionary(_userId).PercentageLevel4 / 100)
                    Else
                        ' When no control flag is set, the whole share comes from PercentageLevel4
                        ' if EnablePercentageFeature is on, otherwise factor 1. The second factor
                        ' is 0, so AmountSB is 0 and AmountBR equals Amount.
                        firstPercentageVal = IIf(EnablePercentageFeature, (usersDictionary(_userId).PercentageLevel4 / 100), 1)
                        secondPercentageVal = 0
                    End If
                End If
            End If
        End Set
    End Property
    Private _userId As Long

    <JsonProperty("id")>
    Public Property TrxId As Long


    ''' <summary>
    ''' Stays at the NoPrivNode text unless the UserId setter finds the user in usersDictionary.
    ''' </summary>
    Public Property Account As String = My.Resources.GeneralStrings.NoPrivNode


    Public Property Username As String = My.Resources.GeneralStrings.NoPrivNode


    <JsonProperty("transactionTime")>
    Public Property DateTime As Date
        Get
            Return _date
        End Get
        Set(ByVal value As Date)
            If value <> _date Then
                _date = value
                ' FormattedTime is refreshed here whenever the date changes, so it always matches
                ' the last DateTime assigned.
                FormattedTime = FormatSystemDateTime(_date, DateTimeFormat_Enum.DateTime, Format_Enum.FromServer,
                                                     True, False, True)
            End If
        End Set
    End Property
    Private _date As Date


    <JsonProperty("amount")>
    Public Property OriginalAmount As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            If value <> _amount AndAlso value <> _amount Then
                ' The stored value is rounded to two places before the totals are updated, so the
                ' totals add rounded figures.
                _amount = mGeneral.MathRound(value, 2, True)
                ' The totals use Amount, and Amount depends on firstPercentageVal. If UserId has
                ' not been set yet, the full amount is added at factor 1.
                SetMoneyReportTotals()
            End If
        End Set
    End Property
    Private _amount As Decimal
    Public ReadOnly Property Amount As Decimal
        Get
            ' Example: OriginalAmount 1000 with firstPercentageVal 0.8 gives 800.00.
            Return mGeneral.MathRound(OriginalAmount * firstPercentageVal, 2, True)
        End Get
    End Property
    Public ReadOnly Property AmountString
        Get
            ' Withdrawals and credit-outs have their sign flipped for display, so 800 is shown as
            ' the formatted -800. The stored Amount keeps its sign.
            If TransactionTypeId = MoneyTransaction_Enum.Withdrawal Or TransactionTypeId = MoneyTransaction_Enum.Credit_Out Then
                Return mGeneral.FormatMoney((Amount * -1))
            Else
                Return mGeneral.FormatMoney(Amount)
            End If
        End Get
    End Property
    Private firstPercentageVal As Decimal = 1
    ''' <summary>
    ''' This is the part between the two factors, and it is not rounded. Example: 1000 × (0.8 − 0.3)
    ''' = 500.
    ''' </summary>
    Public ReadOnly Property AmountBR As Decimal
        Get
            Return OriginalAmount * (firstPercentageVal - secondPercentageVal)
        End Get
    End Property
    Public ReadOnly Property AmountBRString
        Get
            If TransactionTypeId = MoneyTransaction_Enum.Withdrawal Or TransactionTypeId = MoneyTransaction_Enum.Credit_Out Then
                Return mGeneral.FormatMoney((AmountBR * -1))
            Else
                Return mGeneral.FormatMoney(AmountBR)
            End If
        End Get
    End Property

    Private secondPercentageVal As Decimal = 1
    ''' <summary>
    ''' This is the share at the second factor, so AmountBR + AmountSB = Amount before rounding.
    ''' Example: 1000 × 0.3 = 300.
    ''' </summary>
    Public ReadOnly Property AmountSB As Decimal
        Get
            Return OriginalAmount * secondPercentageVal
        End Get
    End Property
    Public ReadOnly Property AmountSBString
        Get
            If TransactionTypeId = MoneyTransaction_Enum.Withdrawal Or TransactionTypeId = MoneyTransaction_Enum.Credit_Out Then
                Return mGeneral.FormatMoney((AmountSB * -1))
            Else
                Return mGeneral.FormatMoney(AmountSB)
            End If
        End Get
    End Property
    Public Property StringTransactionType As String
    <JsonProperty("transactionTypeId")>
    Public Property TransactionTypeId As MoneyTransaction_Enum
        Get
            Return _moneyTransaction_Enum
        End Get
        Set(value As MoneyTransaction_Enum)
            If value <> _moneyTransaction_Enum Then
                _moneyTransaction_Enum = value
                ' The display text comes from the enum's description and is refreshed only when
                ' the type actually changes.
                StringTransactionType = mGeneral.GetEnumDescription(_moneyTransaction_Enum, True)
                ' Each call adds Amount again to whichever total matches the current type. Totals
                ' therefore depend on how many times these setters fire and in what order.
                SetMoneyReportTotals()
            End If
        End Set
    End Property
    Private _moneyTransaction_Enum As MoneyTransaction_Enum

    <JsonProperty("comment")>
    Public Property Comment As String


    Public Property FormattedTime As String
        Get
            Return _formattedTime
        End Get
        Set(ByVal value As String)
            If value <> _formattedTime Then
                _formattedTime = value

            End If
        End Set
    End Property
    Private _formattedTime As String
#End Region ' " Properties "


    ''' <summary>
    ''' MoneyReportTotals is shared by every item, so one item can add to it several times. Types
    ''' other than the five listed add nothing.
    ''' </summary>
    Private Sub SetMoneyReportTotals()
        ' check if that is a money report since we use the same class for many repos
        If MoneyReportTotals IsNot Nothing Then
            If TransactionTypeId = MoneyTransaction_Enum.Deposit Then
                MoneyReportTotals.TotalDeposits += Amount
            ElseIf TransactionTypeId = MoneyTransaction_Enum.Withdrawal Then
                MoneyReportTotals.TotalWithdrawals += Amount
            ElseIf TransactionTypeId = MoneyTransaction_Enum.Adjustment Then
                MoneyReportTotals.TotalAdjustments += Amount
            ElseIf TransactionTypeId = MoneyTransaction_Enum.Credit_In Then
                MoneyReportTotals.TotalCreditIn += Amount
            ElseIf TransactionTypeId = MoneyTransaction_Enum.Credit_Out Then
                MoneyReportTotals.TotalCreditOut += Amount
            End If
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Put cleanup code in Dispose(disposing As Boolean).
        Dispose(True)
        ' Finalization is suppressed after the flag is set, even though the class declares no
        ' finalizer of its own.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only flips _disposed; the class holds nothing else to release.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            ' If you have any unmanaged resources, de-allocate them here
            Me._disposed = True
        End If
    End Sub

End Class
