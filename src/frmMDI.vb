Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm
    Implements IMessageFilter

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, any method whose Handles clause names this field is attached to whatever
    ''' element the field holds. Assigning a new element moves those handlers onto it, and setting
    ''' the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents btnElementStatement As Telerik.WinControls.UI.RadButtonElement
    ''' <summary>
    ''' Friend makes these elements reachable from any code in the same assembly, not just this
    ''' form, so other code can change their state directly.
    ''' </summary>
    Friend WithEvents btnElementSessionMonitorCockpit As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementNewChartWindow As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementNewFSChartWindow As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementeSouq As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementeDeposit As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementPriroVelBuyOrder As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementPriroVelSellOrder As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementBroadcastMessage As Telerik.WinControls.UI.RadButtonElement
    ''' <summary>
    ''' A RadRibbonBarGroup holds its elements in its Items collection. Collapsing the group's
    ''' Visibility hides every element inside it at once, without touching each element's own
    ''' Visibility value.
    ''' </summary>
    Friend WithEvents GroupOptions As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents btnElementOptions As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementSpacestationSettings As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementChangePassword As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementSendMail As Telerik.WinControls.UI.RadButtonElement
    ''' <summary>
    ''' Toggle button elements keep a checked state, unlike the plain button elements around them.
    ''' </summary>
    Friend WithEvents btnElementLiquidationCockpit As Telerik.WinControls.UI.RadToggleButtonElement
    ''' <summary>
    ''' As with the other toggles, ToggleStateChanged fires whether the state was changed by a click
    ''' or by code. A handler that sets the state itself can therefore run again from its own
    ''' change.
    ''' </summary>
    Friend WithEvents btnElementSignalBroadcaster As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementPriroVel As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementPriroVelShortcuts As Telerik.WinControls.UI.RadButtonElement
    ''' <summary>
    ''' These two view toggles are independent elements. Nothing in the toggle type makes them
    ''' exclusive, so both can be checked at once unless code clears one when the other is set.
    ''' </summary>
    Friend WithEvents btnElementArkSilverView As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementArkProView As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementShortcuts As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementLockSystem As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementSound As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementHeavenSound As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents GroupConnection As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents btnElementLand As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementTakeOff As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents GroupInterface As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents btnElementResetInterface As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementSaveInterface As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents GroupExitSystem As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents GroupDummy As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents btnElementExitSystem As Telerik.WinControls.UI.RadButtonElement
    ''' <summary>
    ''' In a ribbon, a tab's groups are shown only while that tab is selected. Elements in groups
    ''' under this tab are therefore out of sight, though still enabled, while another tab is
    ''' active.
    ''' </summary>
    Friend WithEvents TabView As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents GroupLanguages As Telerik.WinControls.UI.RadRibbonBarGroup
    ''' <summary>
    ''' A RadDropDownButtonElement shows its Items as RadMenuItem entries. Picking an entry raises
    ''' that item's Click, not a click on the drop-down itself.
    ''' </summary>
    Friend WithEvents DropDownElementLanguages As Telerik.WinControls.UI.RadDropDownButtonElement
    ''' <summary>
    ''' Despite the btn prefix, this is a drop-down button element and not a plain button.
    ''' </summary>
    Friend WithEvents btnElementSettlement As Telerik.WinControls.UI.RadDropDownButtonElement
    Friend WithEvents RadMenuItemEnglish As Telerik.WinControls.UI.RadMenuItem
    ''' <summary>
    ''' The settlement items are separate RadMenuItem objects, so each needs its own handler or its
    ''' own entry in a shared Handles list.
    ''' </summary>
    Friend WithEvents RadMenuItemWeeklySettlement As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemPositionsSettlement As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExpirySettlement As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMoneySettlement As Telerik.WinControls.UI.RadMenuItem
    ''' <summary>
    ''' These start-menu report items are distinct objects from any similar items elsewhere. One
    ''' method can serve both copies by listing each field in its Handles clause, for example
    ''' Handles a.Click, b.Click.
    ''' </summary>
    Friend WithEvents RadMenuItemStartMenuOrdersReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuFinancialStandingReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuLoginHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuDetailedOpenPositions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuOpenMarketHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuCloseMarketHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuNetOpenPositions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuDetailedFinancialStanding As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuFinancialStandingHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuNetFinancialStanding As Telerik.WinControls.UI.RadMenuItem
    ''' <summary>
    ''' Take-off, land, options and about also exist as ribbon buttons, and all but about also exist
    ''' as start menu items. Each is a separate element, so enabling, hiding or retexting one does
    ''' not carry over to its twins.
    ''' </summary>
    Friend WithEvents btnTitleTakeOff As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnTitleLand As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnTitleOptions As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnTitleAbout As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents StartMenuTakeOff As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents StartMenuLand As Telerik.WinControls.UI.RadMenuItem
    ''' <summary>
    ''' A RadMenuSeparatorItem only draws a dividing line and takes no clicks. The trailing numbers
    ''' are creation order, not position.
    ''' </summary>
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents StartMenuOptions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem2 As Telerik.WinControls.UI.RadMenuSeparatorItem
    ''' <summary>
    ''' A RadMenuItem that has entries in its own Items collection opens them as a submenu when
    ''' hovered. Such a parent item still raises Click if it is chosen directly.
    ''' </summary>
    Friend WithEvents StartMenuReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem3 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents StartMenuExit As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem4 As Telerik.WinControls.UI.RadMenuSeparatorItem
    ''' <summary>
    ''' A Telerik theme component makes its theme available by name once it is created. A control
    ''' uses the theme only when that name is given in the control's ThemeName, so keeping all three
    ''' components here does not by itself apply any of them.
    ''' </summary>
    Friend WithEvents Office2007BlackTheme1 As Telerik.WinControls.Themes.Office2007BlackTheme
    Friend WithEvents Office2007SilverTheme1 As Telerik.WinControls.Themes.Office2007SilverTheme
    ''' <summary>
    ''' Ticks on the UI thread. A tick cannot start while the previous handler is still running,
    ''' because the next one waits for the message loop.
    ''' </summary>
    Friend WithEvents TimerSessionChecker As System.Windows.Forms.Timer
    ''' <summary>
    ''' A RadWaitingBarElement animates only between calls to StartWaiting and StopWaiting. Like
    ''' other WinForms UI, those calls belong on the UI thread, so work running elsewhere must
    ''' marshal back before calling them.
    ''' </summary>
    Friend WithEvents WaitingBar As Telerik.WinControls.UI.RadWaitingBarElement
    ''' <summary>
    ''' Each of these four is its own RadMenuItem. Retexting, hiding or disabling one leaves the
    ''' matching item under the other name unchanged.
    ''' </summary>
    Friend WithEvents RadMenuItemClosedPositionsReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNetClosedPositionsReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuClosedPositionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuNetClosedPositionsReports As Telerik.WinControls.UI.RadMenuItem
    ''' <summary>
    ''' Two instances of the same ticker type, each keeping its own instance state. Text or settings
    ''' given to one do not show up in the other.
    ''' </summary>
    Friend WithEvents PrivateNT As NewsTicker.NewsTicker
    Friend WithEvents PublicNT As NewsTicker.NewsTicker
    Friend WithEvents FluentTheme1 As Telerik.WinControls.Themes.FluentTheme
    ''' <summary>
    ''' Each HostWindow wraps one panel docked inside DockManager. The ToolTabStrip fields are the
    ''' tabbed groups those windows sit in.
    ''' </summary>
    Friend WithEvents navigatorHost As Telerik.WinControls.UI.Docking.HostWindow
    ''' <summary>
    ''' In Telerik docking, tab strips are split panels that sit inside RadSplitContainer objects.
    ''' Where a strip ends up on screen therefore depends on which container it was added to.
    ''' </summary>
    Friend WithEvents RadSplitContainer1 As Telerik.WinControls.UI.RadSplitContainer
    Friend WithEvents ToolTabStrip1 As Telerik.WinControls.UI.Docking.ToolTabStrip
    Friend WithEvents ToolTabStrip2 As Telerik.WinControls.UI.Docking.ToolTabStrip
    ''' <summary>
    ''' A HostWindow keeps its own DockState, such as docked, floating, hidden or auto-hide. The
    ''' same host can move between tab strips at run time while this field still points to it.
    ''' </summary>
    Friend WithEvents marketWatchHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents openedSummaryHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents closedSummaryHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents reportsHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents liveUsersHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents transactionsLogHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents marginCallHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents pendingCashRequestsHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents pendingCreditLoansHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents chattingHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents pendingRoboOrdersHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents ToolTabStrip4 As Telerik.WinControls.UI.Docking.ToolTabStrip
    Friend WithEvents tradeHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents entryOrdersHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents historyHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents netTradeHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents newsHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents mailBoxHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents alertsHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents cashrequestsHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents creditLoansHost As Telerik.WinControls.UI.Docking.HostWindow
    Friend WithEvents ToolTabStrip5 As Telerik.WinControls.UI.Docking.ToolTabStrip

    ''' <summary>
    ''' Being Public, this field can be changed by any code that holds a reference to the form.
    ''' Until something assigns it, it is Nothing rather than an empty string, so any code that
    ''' reads it must handle Nothing.
    ''' </summary>
    Public StatePath As String

    ''' <summary>
    ''' Both flags start False until code sets them.
    ''' </summary>
    Private canChangeLiquidatioToogle As Boolean
    Private canChangeSignalToogle As Boolean

    ''' <summary>
    ''' A CancellationTokenSource cannot be reset once cancelled, so work started again after a
    ''' Cancel needs a new instance. This field is Nothing until one is created.
    ''' </summary>
    Private tokenSource As CancellationTokenSource
    ''' <summary>
    ''' Kept apart from tokenSource, so cancelling one source does not cancel the tokens handed out
    ''' by the other.
    ''' </summary>
    Private drawingTokenSource As CancellationTokenSource

End Class
