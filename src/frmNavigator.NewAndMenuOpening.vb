' Sets up the navigator form and decides when its account tree shows a context menu: only dealer
' and department users get one, and never on empty space or on the clients or dealers group nodes.
Imports CyteTro.General
Imports Telerik.WinControls.UI.Data
Imports Telerik.WinControls.UI
Imports StackExchange.Redis
Imports System.Net.Http
Imports CyteTro.PAMM

Partial Public Class frmNavigator
    Inherits Telerik.WinControls.UI.RadForm

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        InitializeNodes()
        ' Both transfer menu items get the same localized caption.
        MenuItemTransferClient.Text = My.Resources.GeneralStrings.TransferFromHere
        MenuItemTransferDealer.Text = My.Resources.GeneralStrings.TransferFromHere
    End Sub


    Private Sub TreeViewAccounts_ContextMenuOpening(sender As Object, e As TreeViewContextMenuOpeningEventArgs) Handles TreeViewAccounts.ContextMenuOpening
        ' This check does not exit, but the checks below only set Cancel to True and never clear
        ' it.
        If Not loggedUserTypeID = UsersTypes_Enum.Dealer And Not loggedUserTypeID = UsersTypes_Enum.Department Then
            e.Cancel = True
        End If

        If e.Node Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        ' Is compares references, so only these two node objects are blocked.
        If e.Node Is ClientsNode Or e.Node Is DealersNode Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
End Class
