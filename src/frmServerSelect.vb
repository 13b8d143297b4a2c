' Lets the user pick a server by searching the broker list or choosing a recently used one, then
' passes the choice to the login form. Typing three or more characters filters brokersDictionary
' by company name or keyword into the upper grid. Recent servers come from systemSettings and are
' looked up in the same dictionary. Double-click or Enter in either grid, or Enter in the search
' box, all lead to KickOut, which ends a session tied to a different broker, fills the login
' form's server box and closes this dialog.
Imports System.Reflection
Imports Telerik.WinControls.UI

Public Class frmServerSelect
    Private brokersBindingSource As New SafeBindingSource()
    Private recentServersBindingSource As New SafeBindingSource()

    ''' <summary>
    ''' Clearing the search raises TextChanged when it held text, which empties the broker grid;
    ''' ShowDialog is skipped when the form is already visible, so a repeat call only refreshes it.
    ''' </summary>
    Public Overloads Sub ShowForm(owner As IWin32Window)
        txtSearch.Text = String.Empty
        txtSearch.Select()
        BindRecentServers()
        If Not Visible Then
            ShowDialog(owner)
        End If
    End Sub
#Region "Events"
    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        ' Three or more characters filter the list, so "ab" clears the grid while "abc" searches.
        If txtSearch.Text.Length > 2 Then
            BindBrokersGridview(False)
        Else
            BindBrokersGridview(True)
        End If
    End Sub

    Private Sub BindBrokersGridview(isClear As Boolean)
        Try
            Dim gotBrokers As Dictionary(Of String, Broker)

            If isClear Then
                gotBrokers = New Dictionary(Of String, Broker)
            Else
                ' Case-insensitive substring match on the company name or any keyword. Results are
                ' keyed by company name, so two matches with the same name make ToDictionary
                ' throw; the Catch then logs it without rebinding the grid.
                gotBrokers = (From broker In brokersDictionary.Values
                    Where broker.CompanyName.ToLower.Contains(txtSearch.Text.ToLower) _
                          Or broker.Keywords.Any(Function(keyword) keyword.ToLower.Contains(txtSearch.Text.ToLower))).ToDictionary(Function(x) x.CompanyName)
            End If


            If gotBrokers.Count = 0 Then
                brokersBindingSource.DataSource = Nothing
            Else
                brokersBindingSource.AllowNew = True
                brokersBindingSource.DataSource = gotBrokers.Values
            End If

            dgrdServers.DataSource = brokersBindingSource

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name()) & ex.Message,
                   General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BindRecentServers()
        Try
            ' Without settings or a recent list, the recent grid keeps whatever it was last bound
            ' to.
            If systemSettings Is Nothing OrElse systemSettings.RecentServers Is Nothing Then Exit Sub

            Dim recentServers As New Dictionary(Of String, Broker)

            ' Keeps the order of RecentServers and drops names no longer in brokersDictionary; a
            ' name listed twice makes Add throw, which the Catch logs.
            For Each recentServer In systemSettings.RecentServers
                If brokersDictionary.ContainsKey(recentServer) Then
                    recentServers.Add(recentServer, brokersDictionary(recentServer))
                End If
            Next

            If recentServers.Count = 0 Then
                recentServersBindingSource.DataSource = Nothing
                dgrdRecentServers.Visible = False
            Else
                recentServersBindingSource.AllowNew = True
                recentServersBindingSource.DataSource = recentServers.Values
                dgrdRecentServers.Visible = True
            End If

            dgrdRecentServers.DataSource = recentServersBindingSource

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name()) & ex.Message,
                     General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdServers_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdServers.CellDoubleClick
        ' Header rows report a negative index and are ignored; the current cell's text is taken as
        ' the server name.
        If e.RowIndex > -1 Then
            KickOut(dgrdServers.CurrentCell.Text)
        End If
    End Sub
    Private Sub dgrdRecentServers_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdRecentServers.CellDoubleClick
        If e.RowIndex > -1 Then
            KickOut(dgrdRecentServers.CurrentCell.Text)
        End If
    End Sub

    Private Sub lblForgotPassword_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblForgotPassword.LinkClicked
        frmMDI.RefreshServersAndCheckForUpdates(False)
    End Sub
    Private Sub btnClose_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnClose.LinkClicked
        Close()
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        ' Up or Down moves focus into the broker grid when it has rows, otherwise into the recent
        ' grid.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            If dgrdServers.Rows.Count > 0 Then
                dgrdServers.Select()
            ElseIf dgrdRecentServers.Rows.Count > 0 Then
                dgrdRecentServers.Select()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            If dgrdServers.CurrentRow IsNot Nothing AndAlso dgrdServers.CurrentRow.Index > -1 Then
                KickOut(dgrdServers.CurrentCell.Text)
            ElseIf dgrdRecentServers.CurrentRow IsNot Nothing AndAlso dgrdRecentServers.CurrentRow.Index > -1 Then
                KickOut(dgrdRecentServers.CurrentCell.Text)
            End If
        End If
    End Sub

    Private Sub dgrdServers_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdServers.KeyDown
        If e.KeyCode = Keys.Enter AndAlso dgrdServers.CurrentRow IsNot Nothing AndAlso dgrdServers.CurrentRow.Index > -1 Then
            KickOut(dgrdServers.CurrentCell.Text)
        End If
    End Sub
    Private Sub dgrdRecentServers_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdRecentServers.KeyDown
        If e.KeyCode = Keys.Enter AndAlso dgrdRecentServers.CurrentRow IsNot Nothing AndAlso dgrdRecentServers.CurrentRow.Index > -1 Then
            KickOut(dgrdRecentServers.CurrentCell.Text)
        End If
    End Sub
    Private Sub KickOut(serverName As String)
        ' Only a live session (non-empty tokenID) on a different broker is disconnected; picking
        ' the same server, or having no token, goes straight to the login form.
        If tokenID <> String.Empty AndAlso SelectedBroker.CompanyName <> serverName Then
            RequestDisconnectSystem(Me)
            SetConnectionInterface(False, My.Resources.GeneralStrings.SessionHasExpired & " due to changing server.")
        End If
        ' Focus goes to the username box so the user can log in as soon as this dialog closes.
        frmLogin.txtServer.Text = serverName
        frmLogin.txtUsername.Select()
        Close()
    End Sub
#End Region
End Class
