' Holds one liquidation cockpit rule: a trigger made of a parameter, a comparison operation and a
' threshold Point, plus the action to take when it fires. It also exposes display strings for a
' bound grid. Setters change a backing field only when the value differs, then raise
' PropertyChanged under the name of the String* property that reads it, not the raw property name.
' The action-detail strings show "N/A" while Action is ClosePositions, so the Action setter
' re-announces all five of them. StringNextRule resolves the NextRule key against the EquityRules,
' PnlRules and MarginLevelRules collections to describe the chained rule.
Imports System.ComponentModel

Public Class LiquidationRule : Implements INotifyPropertyChanged

#Region "INotifyPropertyChanged and it Implementation"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Any exception thrown by a subscribed handler is caught and discarded, so a failing binding
    ''' never aborts the setter that raised the change.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Rule generic"
    ''' <summary>
    ''' These start at the type defaults: zero for the two enums and False for both flags.
    ''' </summary>
    Private _parameter As General.LiquidationRuleParam_Enum
    Private _operation As General.LiquidationRuleOperation_Enum
    Private _enabled As Boolean
    Private _backupEnabled As Boolean

    ''' <summary>
    ''' Auto-properties that raise no notification; StringNextRule uses Point as the third part of
    ''' the text that describes a rule.
    ''' </summary>
    Public Property Point As Double
    Public Property UserId As Long = 0
#End Region

#Region "Liquidation Actions"
    Public Property AccountId() As Long
        Get
            Return _accountId
        End Get
        Set(ByVal value As Long)
            If value <> _accountId Then
                _accountId = value
                NotifyPropertyChanged("StringAccount")
            End If
        End Set
    End Property
    Private _accountId As Long = 0

    Public Property Percentage() As Double
        Get
            Return _percentage
        End Get
        Set(ByVal value As Double)
            If value <> _percentage Then
                _percentage = value
                NotifyPropertyChanged("StringPercentage")
            End If
        End Set
    End Property
    Private _percentage As Double = 100.0

    Public Property Direction() As General.CoveringDirection_Enum
        Get
            Return _direction
        End Get
        Set(ByVal value As General.CoveringDirection_Enum)
            If value <> _direction Then
                _direction = value
                NotifyPropertyChanged("StringDirection")
            End If
        End Set
    End Property
    Private _direction As General.CoveringDirection_Enum = General.CoveringDirection_Enum.Same

    Public Property Action() As General.LiquidationCockpitAction_Enum
        Get
            Return _action
        End Get
        Set(ByVal value As General.LiquidationCockpitAction_Enum)
            If value <> _action Then
                _action = value
                NotifyPropertyChanged("StringAccount")
                NotifyPropertyChanged("StringPercentage")
                NotifyPropertyChanged("StringDirection")
                NotifyPropertyChanged("StringCancelRules")
                NotifyPropertyChanged("StringNextRule")
            End If
        End Set
    End Property
    ''' <summary>
    ''' With these defaults, a new rule shows "N/A" in the account, percentage, direction, cancel
    ''' and next-rule columns until Action is changed.
    ''' </summary>
    Private _action As General.LiquidationCockpitAction_Enum = General.LiquidationCockpitAction_Enum.ClosePositions

    Public Property CancelAllRulesWhenApplied() As Boolean
        Get
            Return _cancelAllRulesWhenApplied
        End Get
        Set(ByVal value As Boolean)
            If value <> _cancelAllRulesWhenApplied Then
                _cancelAllRulesWhenApplied = value
                NotifyPropertyChanged("StringCancelRules")
            End If
        End Set
    End Property
    Private _cancelAllRulesWhenApplied As Boolean = False

    Public Property NextRule() As String
        Get
            Return _nextRule
        End Get
        Set(ByVal value As String)
            If value <> _nextRule Then
                _nextRule = value
                NotifyPropertyChanged("StringNextRule")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Defaults to mGeneral.NoneNextRuleKey. StringNextRule also returns that key as its text when
    ''' no collection holds the key.
    ''' </summary>
    Private _nextRule As String = mGeneral.NoneNextRuleKey

#End Region

    ''' <summary>
    ''' BackupEnabled can differ from Enabled. For example, Enabled False with BackupEnabled True
    ''' still shows "Yes" as the second half of StringEnabled if re-enabling is switched on in the
    ''' system settings.
    ''' </summary>
    Public Property BackupEnabled() As Boolean
        Get
            Return _backupEnabled
        End Get
        Set(ByVal value As Boolean)
            If value <> _backupEnabled Then
                _backupEnabled = value
                NotifyPropertyChanged("StringEnabled")
            End If
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            If value <> _enabled Then
                _enabled = value
                ' Every change to Enabled also overwrites BackupEnabled. That nested setter may
                ' raise StringEnabled once more before the line below raises it again.
                BackupEnabled = value
                NotifyPropertyChanged("StringEnabled")
            End If
        End Set
    End Property

    Public Property Parameter() As General.LiquidationRuleParam_Enum
        Get
            Return _parameter
        End Get
        Set(ByVal value As General.LiquidationRuleParam_Enum)
            If value <> _parameter Then
                _parameter = value
                NotifyPropertyChanged("StringParameter")
            End If
        End Set
    End Property

    Public Property Operation() As General.LiquidationRuleOperation_Enum
        Get
            Return _operation
        End Get
        Set(ByVal value As General.LiquidationRuleOperation_Enum)
            If value <> _operation Then
                _operation = value
                NotifyPropertyChanged("StringOperation")
            End If
        End Set
    End Property

#Region "Displayed strings"

    Public ReadOnly Property StringParameter() As String
        Get
            ' StringDirection uses Direction.ToString, but these two go through
            ' mGeneral.GetEnumDescription.
            Return mGeneral.GetEnumDescription(Parameter, True)
        End Get
    End Property

    Public ReadOnly Property StringOperation() As String
        Get
            Return mGeneral.GetEnumDescription(Operation, True)
        End Get
    End Property

    Public ReadOnly Property StringEnabled() As String
        Get
            ' The format is "current / backup". Enabled True, BackupEnabled True and
            ' ReEnableLiquidationCockpitRules off gives "Yes / No". The backup half reads "Yes"
            ' only when BackupEnabled and that setting are both true.
            Dim current As String = IIf(Me.Enabled, "Yes", "No")
            Dim backup As String = IIf(Me.BackupEnabled AndAlso mGeneral.systemSettings?.ReEnableLiquidationCockpitRules, "Yes", "No")
            Return String.Format("{0} / {1}", current, backup)
        End Get
    End Property

    Public ReadOnly Property StringAccount() As String
        Get
            Return If(Action = General.LiquidationCockpitAction_Enum.ClosePositions, "N/A", CStr(AccountId))
        End Get
    End Property

    Public ReadOnly Property StringPercentage() As String
        Get
            ' CStr uses the current culture, so 12.5 may appear as "12.5" or "12,5".
            Return If(Action = General.LiquidationCockpitAction_Enum.ClosePositions, "N/A", CStr(Percentage))
        End Get
    End Property

    Public ReadOnly Property StringDirection() As String
        Get
            Return If(Action = General.LiquidationCockpitAction_Enum.ClosePositions, "N/A", Direction.ToString)
        End Get
    End Property

    Public ReadOnly Property StringCancelRules() As String
        Get
            Return If(Action = General.LiquidationCockpitAction_Enum.ClosePositions, "N/A", If(CancelAllRulesWhenApplied, "Yes", "No"))
        End Get
    End Property

    Public ReadOnly Property StringNextRule() As String
        Get
            ' Searches EquityRules first, then PnlRules, then MarginLevelRules, and describes the
            ' first match as "parameter operation point". For example, descriptions P and O with
            ' Point 500 give "P O 500". If no collection has the key, the text is NoneNextRuleKey
            ' itself.
            Return If(Action = General.LiquidationCockpitAction_Enum.ClosePositions, "N/A", If(EquityRules.ContainsKey(NextRule), String.Format("{0} {1} {2}", EquityRules(NextRule).StringParameter, EquityRules(NextRule).StringOperation, EquityRules(NextRule).Point),
                                                                                If(PnlRules.ContainsKey(NextRule), String.Format("{0} {1} {2}", PnlRules(NextRule).StringParameter, PnlRules(NextRule).StringOperation, PnlRules(NextRule).Point),
                                                                                If(MarginLevelRules.ContainsKey(NextRule), String.Format("{0} {1} {2}", MarginLevelRules(NextRule).StringParameter, MarginLevelRules(NextRule).StringOperation, MarginLevelRules(NextRule).Point),
                                                                                   NoneNextRuleKey))))
        End Get
    End Property

#End Region


End Class
