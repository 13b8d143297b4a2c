' Holds the application's persisted preferences (display toggles, alert options, layout state,
' recent servers and per-event sound file paths) as one serializable object, with most members
' being auto-properties whose defaults come from their initializers. Three properties act on the
' running application when assigned rather than only storing a value. Setting the theme recolors
' the interface, toggling prices alerts mirrors the flag into vEnablePricesAlert, and toggling DDE
' registers or unregisters a DDE server. Any code that fills this object through its setters, as
' Json.NET does by default when deserializing, therefore also fires those side effects in property
' order.
Imports Newtonsoft.Json

Namespace Models

<Serializable()> Public Class SystemSettings

    ''' <summary>
    ''' Backing store for vCurrentTheme; the getter returns it unchanged and nothing here validates
    ''' it.
    ''' </summary>
    Private _currentThemeName As String

    Public Property IsGroupedDeals As Boolean
    Public Property IsGroupedQuotes As Boolean


    Public Property vLayoutMode As String

    Public Property vCurrentTheme As String
        Set(value As String)
            _currentThemeName = value
            ' The order is global coloring first, then the MDI form's bar, then the market trading
            ' instances.
            GlobalColoring()
            frmMDI.ColorBar()
            ColorMarketTradingInstances()

        End Set
        Get
            Return _currentThemeName
        End Get
    End Property

    Public Property CompanyName As String = ""
    Public Property dp As String = ""
    Public Property UpgradeURL As String = "arktrader"
    Public Property ExeUpgradeURL As String = "arkexe"
    Public Property vSelectedNewsProviderIndex As Integer
    Public Property IsMute As Boolean
    Public Property PriroVelType As General.PriroVelEnum = General.PriroVelEnum.None
    Public Property HeavenModeEnabled As Boolean
    Public Property SearchEnabled As Boolean
    Public Property GroupingEnabled As Boolean

    Public Property IsBackgroundColoring As Boolean = True
    Public Property ShowMarginLevel As Boolean = True
    Public Property ShowTotalValues As Boolean = True
    Public Property ShowTime As Boolean = True

    Public Property ShowGMTOffset As Boolean = True

    Public Property ShowAssetsValue As Boolean = True

    Public Property EnablePnlPricesColoring As Boolean = True

    Public Property EnableLiveTrxColoring As Boolean = True

    Public Property ShowCancelAlert As Boolean = True

    Public Property ExportVisualSettings As Boolean = True

    Public Property isMultiReport As Boolean

    Public Property un As String = ""

    Public Property pw As String = ""

    Public Property al As String = ""

    Public Property SignalPort As String = ""

    Public Property SignalAutoStart As Boolean = False

    Public Property ArkEmail As String = "team@vendor.example"

    Public Property ArkWebsite As String = "https://vendor.example/"

    Public Property HelpDesk As String = "https://help.vendor.example/index.php?/Knowledgebase/List/Index/5/client-help-articles"

    Public Property LoadChartOnFirstRun As Boolean = True

    Public Property lockAfterMins As Integer = 0

    Public Property enableAlerts As Boolean = True

    Public Property hideAlertAfterSeconds As Integer = 10

    Public Property showAlertWhenMargincallReachedUnreached As Boolean = True

    Public Property showAlertWhenUserTakeOff As Boolean = True

    Public Property showAlertWhenUserLand As Boolean = True

    Public Property showAlertWhenEntryOrderHit As Boolean = True

    Public Property showAlertWhenSLTPOrderHit As Boolean = True

    Public Property showAlertWhenUserLiquidated As Boolean = True

    Public Property SelectedHistoryMode As General.HistoryMode_Enum = General.HistoryMode_Enum.Simple

    Public Property ClientsPoliciesIsMaximized As Boolean
    Public Property DealersPoliciesIsMaximized As Boolean

    Public Property LiquidationCockpitIsMaximized As Boolean

    Public Property EnableFSCharting As Boolean


    Public Property ShowUserLastNames As Boolean = True


    Public Property BoldOfficesDepartmentsNodes As Boolean = True
    Public Property ReEnableLiquidationCockpitRules As Boolean
    Public Property ShowReloginOption As Boolean
    Public Property SetFormAsTopMost As Boolean

    Public Property ReloginWhenSessionExpired As Boolean
    Public Property WindowsCaptionsBar As Boolean = False

    Public Property OneClickExpanded As Boolean = True

    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so callers can add to it without a null check.
    ''' </summary>
    Public Property RecentServers As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Starts True to match the property's default, so the first assignment of True is treated as
    ''' no change.
    ''' </summary>
    Private _enablePricesAlert As Boolean = True

    Public Property EnablePricesAlert As Boolean
        Set(value As Boolean)
            ' Returns early on an unchanged value, so vEnablePricesAlert is written only on a real
            ' transition. For example, with the field True, setting True does nothing, while
            ' setting False updates both the field and vEnablePricesAlert to False.
            If value = _enablePricesAlert Then Exit Property

            _enablePricesAlert = value
            vEnablePricesAlert = value
        End Set
        Get
            Return _enablePricesAlert
        End Get
    End Property

    Public Property ShowUnusedScriptsInCurrenciesPolicies As Boolean = True

    ''' <summary>
    ''' Defaults to False, so no DDE server is registered when an instance is created; only a later
    ''' assignment of True registers one.
    ''' </summary>
    Private _ddeEnabled As Boolean

    Public Property DDEEnabled As Boolean
        Set(value As Boolean)
            ' The guard keeps registration tied to state changes. Setting True twice calls
            ' RegisterDDEServer once, and setting False on a fresh instance calls nothing.
            If value = _ddeEnabled Then Exit Property

            _ddeEnabled = value

            ' The field is updated before the branch, so the branch reads the new state.
            If _ddeEnabled Then
                RegisterDDEServer()
            Else
                UnRegisterDDEServer()
            End If


        End Set
        Get
            Return _ddeEnabled
        End Get
    End Property

    ''' <summary>
    ''' Each sound default is built once at construction by plain concatenation of generalSoundsPath
    ''' and a file name, with no separator added. generalSoundsPath therefore has to end in a path
    ''' separator for these to form valid paths. Later changes to generalSoundsPath do not affect an
    ''' existing instance.
    ''' </summary>
    Public Property AddDealSoundPath As String = generalSoundsPath & "AddDeal.wav"
    Public Property AddEntrySLTPSoundPath As String = generalSoundsPath & "AddEntry.wav"
    Public Property CloseDealSoundPath As String = generalSoundsPath & "CloseDeal.wav"
    Public Property CreateUserSoundPath As String = generalSoundsPath & "CreatUser.wav"
    Public Property SelectUserSoundPath As String = generalSoundsPath & "SelectUser.wav"
    Public Property DeleteEntrySoundPath As String = generalSoundsPath & "DeleteEntry.wav"
    Public Property DeleteMoneySoundPath As String = generalSoundsPath & "DeleteMoneyTrasaction.wav"
    Public Property DeletePolicySoundPath As String = generalSoundsPath & "DeletePolicy.wav"
    Public Property DeleteScriptSoundPath As String = generalSoundsPath & "DeleteScript.wav"
    ''' <summary>
    ''' The file names are kept exactly as written, including their spellings, because they must
    ''' match the files on disk.
    ''' </summary>
    Public Property FailedSoundPath As String = generalSoundsPath & "Faild.wav"
    Public Property LandSoundPath As String = generalSoundsPath & "Land.wav"
    Public Property NewMoneySoundPath As String = generalSoundsPath & "NewMoney.wav"
    Public Property NewScriptSoundPath As String = generalSoundsPath & "NewScript.wav"
    Public Property NewsReceivedSoundPath As String = generalSoundsPath & "NewsReceived.wav"
    Public Property MarginCallSoundPath As String = generalSoundsPath & "MarginCall.wav"
    Public Property TakeOffSoundPath As String = generalSoundsPath & "TakeOff.wav"
    Public Property PopupSoundPath As String = generalSoundsPath & "Popup.wav"
    Public Property UpdateDealEntrySLTPSoundPath As String = generalSoundsPath & "UpdateDeal.wav"
    Public Property UpdateEntrySoundPath As String = generalSoundsPath & "UpdateEntry.wav"
    Public Property UpdateMoneySoundPath As String = generalSoundsPath & "UpdateMoneyTrasaction.wav"
    Public Property UpdateScriptSoundPath As String = generalSoundsPath & "UpdateScript.wav"
    Public Property UpdateUserSoundPath As String = generalSoundsPath & "UpdateUser.wav"
    Public Property UpdatePolicySoundPath As String = generalSoundsPath & "UpdatePolicy.wav"
    Public Property LiveNewSoundPath As String = generalSoundsPath & "LiveNew.wav"
    Public Property LiveUpdateSoundPath As String = generalSoundsPath & "LiveUpdate.wav"
    Public Property LiveDeleteSoundPath As String = generalSoundsPath & "LiveDelete.wav"
    ''' <summary>
    ''' This is the only sound property whose name differs from its file name's stem; it points to
    ''' AddPolicy.wav.
    ''' </summary>
    Public Property NewPolicyAmountUnitSoundPath As String = generalSoundsPath & "AddPolicy.wav"
End Class

End Namespace
