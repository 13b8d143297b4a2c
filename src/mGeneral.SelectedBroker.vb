' Holds the active broker and, whenever a different broker is assigned, copies its settings into
' module-wide flags, setup and executable paths and chart links, refreshes the login and trading
' UI to match, and rebuilds the LannoVia client when the company changes. Also declares the shared
' Redis connection.
#Region "Imports..."

Imports System
Imports System.Net.Sockets
Imports StackExchange.Redis

#End Region

Partial Module mGeneral

#Region "Variable Declarations..."

    ''' <summary>
    ''' WithEvents lets module methods handle this multiplexer's events through Handles clauses.
    ''' </summary>
    Public WithEvents connection As ConnectionMultiplexer

    Public Property SelectedBroker As Broker
        Get
            Return _selectedBroker
        End Get
        Set(ByVal value As Broker)
            ' This is a reference comparison, so assigning the same instance again skips every
            ' refresh below.
            If value IsNot _selectedBroker Then
                ' This stays empty on the first assignment, so the company-name check below then
                ' creates a LannoVia client for any non-blank company name.
                Dim previousCompanyName As String = ""
                If _selectedBroker IsNot Nothing Then
                    previousCompanyName = _selectedBroker.CompanyName
                End If
                _selectedBroker = value
                isFullSetup = _selectedBroker.IsFullSetup
                SetupPath = commonAppDataFolder & "\Media\CompanyDetails\arksetup" & _selectedBroker.DesktopVersion & ".exe"
                ' The fake path is the real path with the result of RandomString(4, False)
                ' appended after ".exe".
                FakeSetupPath = SetupPath & RandomString(4, False)
                NewExePath = commonAppDataFolder & "\Media\CompanyDetails\arkexe" & _selectedBroker.DesktopVersion & ".exe"
                FakeNewExePath = NewExePath & RandomString(4, False)
                My.Forms.frmLogin.ShowHideOpenAccountFields()
                showMilliseconds = Not _selectedBroker.HideMilliseconds
                EnableDDEServerUserIds = _selectedBroker.EnableDDEServerUserIds
                EnableSignalServerUserIds = _selectedBroker.EnableSignalServerUserIds
                EnableRobo = _selectedBroker.EnableRobo
                EnableAccountCopier = _selectedBroker.EnableAccountCopier
                EnableAgentCommission = _selectedBroker.EnableAgentCommission
                EnableHardDelete = _selectedBroker.EnableHardDelete
                CommissionAsPremium = _selectedBroker.CommissionAsPremium
                ReverseCloseSummary = _selectedBroker.ReverseCloseSummary
                CloseMarketTradingOnSuccess = _selectedBroker.CloseMarketTradingOnSuccess
                EnablePercentageFeature = _selectedBroker.EnablePercentageFeature
                HideTotalCommissions = _selectedBroker.HideTotalCommissions
                isForceUpdate = _selectedBroker.ForceUpdate
                isCreditTransferOnly = _selectedBroker.CreditTransferOnly
                isForceAccountGeneration = _selectedBroker.ForceAccountGeneration
                isEnableLocalSettlement = _selectedBroker.EnableLocalSettlement
                isExternalDeposit = _selectedBroker.ExternalDeposit
                ' IIf evaluates both branches; an empty broker URL falls back to the default link.
                PricesChartLink = CStr(IIf(_selectedBroker.PricesChartURL <> "", _selectedBroker.PricesChartURL, DefaultPricesChartLink))
                FSChartLink = CStr(IIf(_selectedBroker.FSChartURL <> "", _selectedBroker.FSChartURL, DefaultFSChartLink))
                OnlineDepositURL = _selectedBroker.OnlineDepositURL
                ShowHideMarketOrderHistoryItems()
                ShowHideDepositFields()
                ' The comparison ignores case and surrounding spaces, so " Alpha " and "alpha"
                ' count as the same company and the existing client is kept.
                If previousCompanyName.Trim().ToLower() <> _selectedBroker.CompanyName.Trim().ToLower() Then
                    ' The old client is disposed before it is replaced; the ?. operator skips this
                    ' when there is no client yet.
                    _LannoVia?.Dispose()
                    _LannoVia = Nothing
                    _LannoVia = New LannoVia(value.ServerURL)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Controls..."

#End Region

End Module
