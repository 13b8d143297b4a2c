' A ribbon form for composing and viewing mail messages, with the body shown in a rich text
' editor. ShowForm fills the subject and body, imports a non-empty body as HTML, switches between
' read-only and compose controls, and for a nonzero user id builds a comma-separated recipient
' list. btnSend_Click exports the document back to HTML, escapes quotes, drops duplicate lowercase
' usernames and passes a SendMailModel to mServer.RequestSendMail. ApplyHtmlView saves the raw
' text so the text-view button can restore it, and btnReply_Click calls ShowForm again with the
' stored sender, subject and body.
Imports System.Drawing.Printing
Imports Telerik.WinForms.Documents.FormatProviders.Html
Imports Telerik.WinForms.Documents.Model
Imports Telerik.WinForms.Documents.Layout
Imports Telerik.WinForms.Documents.Layout.Pagination
Imports Telerik.WinForms.Documents.FormatProviders.Pdf
Imports Telerik.WinControls.UI

Namespace RichTextEditor.FirstLook

Public Class frmMailEditor
    Inherits Telerik.WinControls.UI.RadRibbonForm
    ''' <summary>
    ''' Raw editor text saved by each ApplyHtmlView call; btnApplyTextView_Click restores it when it
    ''' is not empty.
    ''' </summary>
    Public textBeforeApply As String
    ''' <summary>
    ''' These three values come from the last ShowForm call and are what btnReply_Click uses to
    ''' build the reply.
    ''' </summary>
    Public vSenderUsername As String
    Public vEmailSubject As String
    Public vEmailBody As String
    Public Sub ShowForm(ByVal owner As System.Windows.Forms.IWin32Window, ByVal body As String, ByVal subject As String, ByVal senderUsername As String, ByVal isReadOnly As Boolean, ByVal userId As Long)
        radRichTextEditorMailBody.Text = body
        txtSubject.Text = subject
        ' Runs after Text is set, so the raw string is saved to textBeforeApply before the editor
        ' document is replaced by the imported HTML.
        ApplyHtmlView()
        radRichTextEditorMailBody.IsReadOnly = isReadOnly
        txtSubject.ReadOnly = isReadOnly
        txtUsernames.Visible = Not isReadOnly
        grpApplyView.Visible = Not isReadOnly
        btnSend.Visible = Not isReadOnly
        btnReply.Visible = isReadOnly
        vSenderUsername = senderUsername
        vEmailSubject = subject
        vEmailBody = body
        ' A userId of 0 skips recipient filling, so txtUsernames keeps its current text.
        If userId > 0 Then
            Dim userTypeId As General.UsersTypes_Enum = mGeneral.GetUserType(userId)
            Dim selectedNodes As New List(Of Long)
            ' Client and Office users take the checked client nodes, and Dealer and Department
            ' users take the checked dealer nodes. Any other type leaves the list empty and falls
            ' through to the single-user branch.
            If userTypeId = General.UsersTypes_Enum.Client Or userTypeId = General.UsersTypes_Enum.Office Then
                selectedNodes = mGeneral.GetCheckedClientsNodes
            ElseIf userTypeId = General.UsersTypes_Enum.Dealer Or userTypeId = General.UsersTypes_Enum.Department Then
                selectedNodes = mGeneral.GetCheckedDealersNodes
            End If
            ' With no checked nodes, the recipients come from the user itself or from its
            ' children.
            If selectedNodes.Count = 0 Then
                If mGeneral.usersDictionary IsNot Nothing AndAlso mGeneral.usersDictionary.ContainsKey(userId) Then
                    Dim user = mGeneral.usersDictionary.Item(userId)
                    If user.UserTypeId = General.UsersTypes_Enum.Client Or user.UserTypeId = General.UsersTypes_Enum.Dealer Then
                        Dim userUsername As String = user.GetUsername
                        ' A username equal to cGeneralStrings.Stars counts as having no username
                        ' and leaves the field empty.
                        txtUsernames.Text = IIf(userUsername = cGeneralStrings.Stars, "", userUsername)
                    ElseIf user.UserTypeId = General.UsersTypes_Enum.Office Or user.UserTypeId = General.UsersTypes_Enum.Department Then
                        Dim userUsername As String = ""
                        ' Scans every user for children of this Office or Department user, skips
                        ' Stars usernames and joins the rest with commas. For example, children
                        ' "a" and "b" give "a,b".
                        For Each chUser As User In mGeneral.usersDictionary.Values
                            If mGeneral.UserIsChild(chUser.Id, user.Id) Then
                                Dim chuserUsername = chUser.GetUsername
                                If Not chuserUsername = cGeneralStrings.Stars Then
                                    If userUsername = "" Then
                                        userUsername = chuserUsername
                                    Else
                                        userUsername = userUsername & "," & chuserUsername
                                    End If
                                End If
                            End If
                        Next
                        txtUsernames.Text = userUsername
                    End If
                    user = Nothing
                Else
                    ' An unknown id, or no loaded dictionary, clears the recipient field.
                    txtUsernames.Text = String.Empty
                End If
            Else
                Dim usernames As String = ""
                For Each nodeUserId In selectedNodes
                    Dim nodeUsername = mGeneral.GetUserUsername(nodeUserId)
                    If Not nodeUsername = cGeneralStrings.Stars Then
                        If usernames = "" Then
                            usernames = nodeUsername
                        Else
                            usernames = usernames & "," & nodeUsername
                        End If
                    End If
                Next
                txtUsernames.Text = usernames
            End If
        End If
        ' The form is shown only while it is hidden, so a later call such as a reply reuses the
        ' open form.
        If Me.Visible = False Then
            Me.Show(owner)
        End If
    End Sub
    Public Sub ApplyHtmlView()
        textBeforeApply = radRichTextEditorMailBody.Text
        Dim html As String = radRichTextEditorMailBody.Text
        ' Empty text leaves the current document in place.
        If Not html = "" Then
            Dim provider As HtmlFormatProvider = New HtmlFormatProvider()
            radRichTextEditorMailBody.Document = provider.Import(html)
        End If
    End Sub
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        If txtUsernames.Text = "" Then
            mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.PleaseEnterUsernames, False)
        Else
            Dim aHtmlFormatProvider = New Telerik.WinForms.Documents.FormatProviders.Html.HtmlFormatProvider
            ' An empty document exports as an empty string rather than as HTML markup.
            aHtmlFormatProvider.ExportSettings.ExportEmptyDocumentAsEmptyString = True
            Dim myHTML As String = aHtmlFormatProvider.Export(radRichTextEditorMailBody.Document)
            Dim model As New SendMailModel With {.Usernames = New List(Of String)}
            ' Line breaks are removed and every double quote gets a backslash before it, so say
            ' "hi" becomes say \"hi\".
            model.MailSubject = txtSubject.Text.Replace(vbCrLf, "").Replace("""", "\" & """")
            model.MailBody = myHTML.Replace(vbCrLf, "").Replace("""", "\" & """")
            ' Names are split on commas, lowercased and added once each, so "Bob,bob" gives the
            ' single recipient "bob".
            Dim spliter As String() = Split(txtUsernames.Text, ",")
            For Each usrn In spliter
                If Not model.Usernames.Contains(usrn.ToLower) Then model.Usernames.Add(usrn.ToLower)
            Next
            If model.Usernames.Count > 0 Then
                mServer.RequestSendMail(model, Me)
            End If
            model.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' When Freeze is True the send button is disabled, and when it is False the button is enabled
    ''' again.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnSend.Enabled = Not Freeze
    End Sub

    Private Sub btnApplyHTMLView_Click(sender As Object, e As EventArgs) Handles btnApplyHTMLView.Click
        ApplyHtmlView()
    End Sub

    Private Sub btnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    Private Sub btnApplyTextView_Click(sender As Object, e As EventArgs) Handles btnApplyTextView.Click
        If Not textBeforeApply = "" Then
            ' The text is cleared before the saved raw text is assigned back.
            radRichTextEditorMailBody.Text = ""
            radRichTextEditorMailBody.Text = textBeforeApply
        End If
    End Sub

    Private Sub frmMailEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stops the editor's element tree from taking the application theme name.
        radRichTextEditorMailBody.ElementTree.EnableApplicationThemeName = False
    End Sub

    Private Sub btnReply_Click(sender As Object, e As EventArgs) Handles btnReply.Click
        ' Passes userId 0 so recipients are not filled from the tree; the sender is set as
        ' recipient afterwards.
        ' The quote header is passed with the body, so it is imported as HTML above the
        ' original text.
        ShowForm(frmMDI, "<br/>-----Original Body-----<br/>" & vEmailBody, vEmailSubject, vSenderUsername, False, 0)
        txtUsernames.Text = vSenderUsername
        ' The prefix is always added, so replying to "RE:x" gives "RE:RE:x".
        txtSubject.Text = "RE:" & vEmailSubject
    End Sub
End Class
End Namespace
