<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNavigator
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TreeViewAccounts As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents RadContextMenuClients As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents MenuItemNewAccount As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemEditAccount As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemMultiEditAccount As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadContextMenuDealers As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents MenuItemNewDealer As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemEditDealer As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemMultiEditDealer As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItemDeleteAccount As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemClientsDisconnectSession As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemClientsDisconnectAll As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemDeleteDealer As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemDealersDisconnectSession As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemDealersDisconnectAll As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemMoneyTransactions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemTransferMoney As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemTransferMoneyFrom As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemTransferMoneyTo As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemClientOfficeAnnounceNote As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemClientOfficeSendMail As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemDealerDepartmentAnnounceNote As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemDealerDepartmentSendMail As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents txtSelectAccount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem2 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem3 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem4 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemOverrideClientCurrenciesPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOverrideRoboDealerPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOverrideClientGenericPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOverridePercentages As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem5 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem6 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem7 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemOverrideDealerGenericPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOverrideDealerCurrenciesPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditClientGenericPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditClientCurrenciesPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditDealerGenericPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditDealerCurrenciesPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditRoboDealerPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditClientPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditDealerPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem8 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemOpenedSummary As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLiveTransactions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLiveUsers As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDealersLiveUsers As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStatement As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCopyAccount As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDeposit As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemTransferClient As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemTransferDealer As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemHardDeleteAccount As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemHideHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemResetFinancialStandings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditAccountCopierPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEditAgentCommissionPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOverrideAccountCopierPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOverrideAgentCommissionPolicy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel

    Public ClientsNode As Telerik.WinControls.UI.RadTreeNode
    Public DealersNode As Telerik.WinControls.UI.RadTreeNode

    Private TransferredClientNode As Telerik.WinControls.UI.RadTreeNode
    Private TransferredDealerNode As Telerik.WinControls.UI.RadTreeNode
End Class
