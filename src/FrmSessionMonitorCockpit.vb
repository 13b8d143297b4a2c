' Lets the user maintain the shared SessionMonitorCockpitManager.SessionsAddresses dictionary,
' keyed by address text, where each entry carries an action and an enabled flag; it also edits the
' SameIPAlert switch. ShowForm fills the action list, binds the grid to the dictionary values
' through SessionMonitorAddressesBindingSource, and shows the form owned by frmMDI. Add, update
' and delete change the dictionary and the binding source together so the grid stays in step.
' Clicking a row loads that entry into the editor and stores its key in grpSelectedAddress.Tag,
' which Update and Delete read. Most methods log exceptions through AddLog instead of rethrowing.
Imports Telerik.WinControls.UI

Public Class FrmSessionMonitorCockpit

    Friend Sub ShowForm()
        Try
            ' A repeat call while the form is open returns here, so it neither rebinds nor shows
            ' the form again.
            If Me.Visible Then
                Exit Sub
            End If

            FillActions()
            BindAddressesGridView()
            ' Runs after binding so Add and Update match whatever address text is present when the
            ' form opens.
            ValidateData()

            dgrdAddresses.AllowSearchRow = systemSettings.SearchEnabled
            dgrdAddresses.EnableGrouping = systemSettings.GroupingEnabled

            chkSameIPAlert.Checked = SessionMonitorCockpitManager.SameIPAlert

            Me.Show(My.Forms.frmMDI)
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Add and Update are enabled only while the address text is non-empty; the action selection is
    ''' not checked, although changing it also calls this.
    ''' </summary>
    Private Sub ValidateData()
        Try
            If String.IsNullOrEmpty(txtAddress.Text) Then
                btnAdd.Enabled = False
                btnUpdate.Enabled = False
            Else
                btnAdd.Enabled = True
                btnUpdate.Enabled = True
            End If
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BindAddressesGridView()

        Try
            ' An empty dictionary leaves the source cleared instead of bound to an empty
            ' collection; AddSessionAddressToDictionary rebinds when the count returns to 1.
            If SessionMonitorCockpitManager.SessionsAddresses.Count = 0 Then
                SessionMonitorAddressesBindingSource.DataSource = Nothing
            Else
                SessionMonitorAddressesBindingSource.DataSource = SessionMonitorCockpitManager.SessionsAddresses.Values
            End If
            dgrdAddresses.DataSource = SessionMonitorAddressesBindingSource
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try

    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Sub FillActions()
        Try

            ' Cleared before DisplayMember and ValueMember are set so a repeat call starts from an
            ' unbound list.
            DropDownActions.DataSource = Nothing

            ' Keys are the enum values passed through CStr, which is the same conversion
            ' FillSessionAddress uses to select an entry's action; the shown text comes from
            ' GetEnumDescription.
            Dim actionsDataSource As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
            {CStr(General.SessionMonitorAction_Enum.AnnounceMessage), GetEnumDescription(General.SessionMonitorAction_Enum.AnnounceMessage, True)},
            {CStr(General.SessionMonitorAction_Enum.DisconnectSession), GetEnumDescription(General.SessionMonitorAction_Enum.DisconnectSession, True)},
            {CStr(General.SessionMonitorAction_Enum.Both), GetEnumDescription(General.SessionMonitorAction_Enum.Both, True)}
            }

            DropDownActions.DisplayMember = "Value"
            DropDownActions.ValueMember = "Key"
            DropDownActions.DataSource = New BindingSource(actionsDataSource, Nothing)
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            Dim newSessionAddress As New SessionAddress
            newSessionAddress.Address = txtAddress.Text
            ' SelectedValue is the Key string of the chosen pair, not the display text.
            newSessionAddress.Action = DropDownActions.SelectedValue
            newSessionAddress.Enabled = chkEnabled.Checked
            AddSessionAddressToDictionary(newSessionAddress)
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The address text is the key, so a duplicate only shows the AlreadyExist note; a new entry is
    ''' then loaded into the editor, which makes it the target of Update and Delete.
    ''' </summary>
    Public Sub AddSessionAddressToDictionary(sessionAddress As SessionAddress)
        Try
            If Not SessionMonitorCockpitManager.SessionsAddresses.ContainsKey(sessionAddress.Address) Then
                SessionMonitorCockpitManager.SessionsAddresses.Add(sessionAddress.Address, sessionAddress)
                ' The first entry needs a full rebind because the source was set to Nothing while
                ' the dictionary was empty. For example, adding to an empty dictionary gives a
                ' count of 1 and rebinds, and a second add gives a count of 2 and goes through
                ' BindingSource.Add.
                If SessionMonitorCockpitManager.SessionsAddresses.Count = 1 Then
                    BindAddressesGridView()
                Else
                    SessionMonitorAddressesBindingSource.Add(sessionAddress)
                End If
                FillSessionAddress(sessionAddress.Address)
            Else
                SetNote(lblNote, My.Resources.GeneralStrings.AlreadyExist, False)
            End If
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' An unknown key leaves the editor fields and the stored Tag unchanged.
    ''' </summary>
    Private Sub FillSessionAddress(key As String)
        Try
            If SessionMonitorCockpitManager.SessionsAddresses.ContainsKey(key) Then

                Dim selectedAddress As SessionAddress = SessionMonitorCockpitManager.SessionsAddresses(key)

                txtAddress.Text = selectedAddress.Address
                DropDownActions.SelectedValue = CStr(selectedAddress.Action)
                chkEnabled.Checked = selectedAddress.Enabled
                grpSelectedAddress.Text = selectedAddress.StringAddress + " " + selectedAddress.StringAction
                ' The key stored here is what Update and Delete act on, not the current text box
                ' value.
                grpSelectedAddress.Tag = key

            End If
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub ChkSameIPAlert_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkSameIPAlert.ToggleStateChanged
        Try
            ' Writes straight to the shared manager on every toggle; there is no separate save
            ' step.
            SessionMonitorCockpitManager.SameIPAlert = chkSameIPAlert.Checked
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BtnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Try
            If grpSelectedAddress.Tag Is Nothing Then
                Exit Sub
            End If
            Dim selectedKey As String = grpSelectedAddress.Tag
            ' The prompt is shown before checking that the key still exists.
            Dim dr As DialogResult = mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToUpdate + " [" + grpSelectedAddress.Text + "]?", My.Resources.GeneralStrings.SessionMonitorCockpit, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            If SessionMonitorCockpitManager.SessionsAddresses.ContainsKey(selectedKey) Then
                If dr = Windows.Forms.DialogResult.Yes Then
                    ' This blocks renaming onto another entry's key. Editing "A" to "B" while "B"
                    ' exists stops here, while keeping "A" passes because the text equals
                    ' selectedKey.
                    If txtAddress.Text <> selectedKey AndAlso SessionMonitorCockpitManager.SessionsAddresses.ContainsKey(txtAddress.Text) Then
                        SetNote(lblNote, My.Resources.GeneralStrings.AlreadyExist, False)
                        Exit Sub
                    End If
                    ' Update is a delete followed by an add, so the entry moves to the end of the
                    ' binding source. If it was the only entry, the add takes the count-of-1
                    ' rebind path.
                    DeleteAddressFromDictionary(selectedKey)
                    Dim newSessionMonitorAddress As New SessionAddress
                    newSessionMonitorAddress.Address = txtAddress.Text
                    newSessionMonitorAddress.Action = DropDownActions.SelectedValue
                    newSessionMonitorAddress.Enabled = chkEnabled.Checked
                    AddSessionAddressToDictionary(newSessionMonitorAddress)
                End If
            Else
                SetNote(lblNote, My.Resources.GeneralStrings.SessionAddressNotAvailable, False)
            End If
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If grpSelectedAddress.Tag Is Nothing Then
                Exit Sub
            End If
            Dim selectedKey As String = grpSelectedAddress.Tag
            Dim dr As DialogResult = mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDelete + " [" + grpSelectedAddress.Text + "] " + My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.SessionMonitorCockpit, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            If dr = Windows.Forms.DialogResult.Yes Then
                ' Tag still holds the deleted key afterwards, so a later Update finds it missing
                ' and shows SessionAddressNotAvailable.
                DeleteAddressFromDictionary(selectedKey)
            End If
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub DeleteAddressFromDictionary(key As String)
        If SessionMonitorCockpitManager.SessionsAddresses.ContainsKey(key) Then
            ' The item is removed from the binding source before the dictionary, because finding
            ' it needs the key to be present.
            SessionMonitorAddressesBindingSource.Remove(SessionMonitorCockpitManager.SessionsAddresses.Item(key))
            SessionMonitorCockpitManager.SessionsAddresses.Remove(key)
            ' Clearing the source at zero pairs with the count-of-1 rebind in
            ' AddSessionAddressToDictionary.
            If SessionMonitorCockpitManager.SessionsAddresses.Count = 0 Then
                SessionMonitorAddressesBindingSource.DataSource = Nothing
            End If
        End If
    End Sub

    Private Sub DgrdAddresses_CellClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdAddresses.CellClick
        Try
            ' Only clicks with a non-negative row index load an entry.
            If e.RowIndex > -1 Then
                ' The Address cell holds the dictionary key for the row.
                Dim key As String = e.Row.Cells(FrmSessionMonitorCockpitColumns.Address).Value
                FillSessionAddress(key)
            End If

        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub TxtAddress_TextChanged(sender As Object, e As EventArgs) Handles txtAddress.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownActions_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownActions.SelectedIndexChanged
        ValidateData()
    End Sub
End Class
