' A dialog that writes a note with a subject and body and sends it through mServer, either to one
' user or to every checked node in the tree that matches that user's type. ShowForm must run
' first: it stores the user id that the announce handler reads later, sets the title, and sets the
' button state. Editing either text box keeps the Announce button enabled only while both fields
' hold text, and a send disables it through FreezeUnFreezeControls.
Imports Telerik.WinControls

Public Class frmAnnounceNote

    ''' <summary>
    ''' Only ShowForm sets this. BtnAnnounce_Click uses it to look up the user type and as the only
    ''' recipient when nothing is checked, so it stays 0 if ShowForm never ran.
    ''' </summary>
    Private requiredUserId As Int64

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overloads Sub ShowForm(ByVal owner As System.Windows.Forms.IWin32Window, ByVal userId As Int64)

        requiredUserId = userId
        Dim currentUser As General.UsersTypes_Enum = mGeneral.GetUserType(userId)

        Dim checkedNodes As List(Of Long)
        ' Client and Office users take their checked nodes from the clients list and every other
        ' type from the dealers list. BtnAnnounce_Click repeats this same split, so the two must
        ' stay in step.
        If currentUser = General.UsersTypes_Enum.Client OrElse currentUser = General.UsersTypes_Enum.Office Then
            checkedNodes = mGeneral.GetCheckedClientsNodes
        Else
            checkedNodes = mGeneral.GetCheckedDealersNodes
        End If

        If checkedNodes.Count > 0 Then
            Me.Text = String.Format("{0} - {1}", My.Resources.GeneralStrings.AnnounceNote, My.Resources.GeneralStrings.MultiNodes)
        Else
            Me.Text = String.Format("{0} - {1}", My.Resources.GeneralStrings.AnnounceNote, mGeneral.GetUserNodeName(userId, True, False))
        End If

        ValidateData()

        ' The form is shown only when it is hidden, so calling ShowForm on an open form just
        ' refreshes its title, stored user and button state.
        If Not Me.Visible Then Me.Show(owner)
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnAnnounce.Enabled = Not Freeze
    End Sub

    Private Sub BtnAnnounce_Click(sender As Object, e As EventArgs) Handles btnAnnounce.Click

        ' This repeats ValidateData as a guard; Or evaluates both sides, which does no harm here.
        If txtBody.Text = String.Empty Or txtSubject.Text = String.Empty Then
            mGeneral.SetNote(lblNote, "Please fill all fields.", False)
            Exit Sub
        End If

        Dim model As New SendAnnounceNoteModel With {.AnnounceNoteForms = New DisposableList(Of AnnounceNoteForm)}

        Dim currentUser As General.UsersTypes_Enum = mGeneral.GetUserType(requiredUserId)
        Dim checkedNodes As List(Of Long)

        ' CRLF pairs are removed and each double quote gets a backslash before it, so He said "hi"
        ' becomes He said \"hi\". A lone line feed is left in place.
        Dim subeject As String = txtSubject.Text.Replace(vbCrLf, "").Replace(Chr(34), "\""")
        Dim body As String = txtBody.Text.Replace(vbCrLf, "").Replace(Chr(34), "\""")

        If currentUser = General.UsersTypes_Enum.Client Or currentUser = General.UsersTypes_Enum.Office Then
            checkedNodes = mGeneral.GetCheckedClientsNodes

            ' With nothing checked, the note goes only to the form's user. Otherwise one
            ' AnnounceNoteForm is added per checked id with the same subject and body, so three
            ' checked ids give three entries.
            If checkedNodes.Count = 0 Then
                model.AnnounceNoteForms.Add(New AnnounceNoteForm With {.UserId = requiredUserId, .NoteSubject = subeject, .NoteBody = body})
            Else
                For Each checkedNode In checkedNodes
                    model.AnnounceNoteForms.Add(New AnnounceNoteForm With {.UserId = checkedNode, .NoteSubject = subeject, .NoteBody = body})
                Next
            End If
        Else  ' Dealer or Agent
            checkedNodes = mGeneral.GetCheckedDealersNodes()

            If checkedNodes.Count = 0 Then
                model.AnnounceNoteForms.Add(New AnnounceNoteForm With {.UserId = requiredUserId, .NoteSubject = subeject, .NoteBody = body})
            Else
                For Each checkedNode In checkedNodes
                    model.AnnounceNoteForms.Add(New AnnounceNoteForm With {.UserId = checkedNode, .NoteSubject = subeject, .NoteBody = body})
                Next
            End If
        End If

        ' Only a send to checked nodes asks for confirmation. Answering No sends nothing and
        ' leaves the button enabled.
        If checkedNodes.Count > 0 Then
            Dim confirmationText As String = mGeneral.GetCheckedNodesConfirmationText(checkedNodes)
            If mGeneral.Message(String.Format("{0} {1} {2}?", My.Resources.GeneralStrings.DoYouWantToSendAnnounceNote, My.Resources.GeneralStrings._To, confirmationText), My.Resources.GeneralStrings.AnnounceNote, MessageBoxButtons.YesNo, RadMessageIcon.Info) = DialogResult.Yes Then
                mServer.RequestSendAnnounceNote(model, Me)
                FreezeUnFreezeControls(True)
            End If
        Else
            mServer.RequestSendAnnounceNote(model, Me)
            FreezeUnFreezeControls(True)
        End If

        ' The model is disposed as soon as the request call returns, whether or not a request was
        ' made.
        model.Dispose()
    End Sub

    Public Sub ValidateData()
        If txtBody.Text = String.Empty Or txtSubject.Text = String.Empty Then
            btnAnnounce.Enabled = False
        Else
            btnAnnounce.Enabled = True
        End If
    End Sub

    Private Sub txtSubject_TextChanged(sender As Object, e As EventArgs) Handles txtSubject.TextChanged
        ValidateData()
    End Sub

    Private Sub txtBody_TextChanged(sender As Object, e As EventArgs) Handles txtBody.TextChanged
        ValidateData()
    End Sub
End Class
