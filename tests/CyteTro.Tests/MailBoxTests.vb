''' <summary>
''' The mailbox of the root dealer: a mail sent from Send Mail arrives, opens on a double-click with its body, is
''' marked read and deleted from the mailbox's menu, and is answered from the opened mail's Reply.
''' </summary>
<Collection("server")>
Public Class MailBoxTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
    End Sub

    Private Shared Function Until(condition As Func(Of Boolean)) As Boolean
        Return AccountJobsTests.Until(condition)
    End Function

    ''' <summary>The editor's body, which its designer keeps private.</summary>
    Private Shared Function Body(editor As RichTextEditor.FirstLook.frmMailEditor) As Telerik.WinControls.UI.RadRichTextEditor
        Return DirectCast(GetType(RichTextEditor.FirstLook.frmMailEditor).GetField("radRichTextEditorMailBody", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(editor), Telerik.WinControls.UI.RadRichTextEditor)
    End Function

    ''' <summary>A mail to root from the ribbon's Send Mail, once it is in the mailbox.</summary>
    Private Shared Function Received(subject As String, text As String) As Mail
        Assert.True(Until(Function() mGeneral.systemIsReady))
        Forms.frmMDI.btnElementSendMail.PerformClick()
        Dim editor = Forms.frmMailEditor
        editor.txtUsernames.Text = "root"
        editor.txtSubject.Text = subject
        Body(editor).Text = text
        editor.btnSend.PerformClick()
        Assert.True(Until(Function() editor.lblNote.Text = "Mail Sent Successfully"), editor.lblNote.Text)
        Assert.True(Until(Function() mGeneral.mailsDic.Values.Any(Function(m) m.MailSubject = subject)))
        editor.Close()
        Return mGeneral.mailsDic.Values.First(Function(m) m.MailSubject = subject)
    End Function

    Private Shared Function Row(mail As Mail) As Telerik.WinControls.UI.GridViewRowInfo
        Return Forms.FrmMailBox.dgrdMailbox.Rows.FirstOrDefault(Function(r) CLng(r.Cells(frmMailboxColumns.Id).Value) = mail.MailId)
    End Function

    ''' <summary>The mailbox in sight, from the ribbon's Mailbox toggle (which hides it first when it was left on).</summary>
    Private Shared Sub ShowMailbox()
        Dim toggle = Forms.frmMDI.btnElementMailboxShowHide
        toggle.PerformClick()
        If Not Forms.FrmMailBox.Visible Then toggle.PerformClick()
        Assert.True(Until(Function() Forms.FrmMailBox.Visible AndAlso Forms.FrmMailBox.IsHandleCreated))
    End Sub

    ''' <summary>A double-click on the mail's row, which opens it in the mail editor.</summary>
    Private Shared Function Opened(mail As Mail) As RichTextEditor.FirstLook.frmMailEditor
        ShowMailbox()
        ShopTests.ClickRow(Forms.FrmMailBox.dgrdMailbox, Row(mail), "CellDoubleClick")
        Dim editor = Forms.frmMailEditor
        Assert.True(Until(Function() editor.Visible AndAlso editor.txtSubject.Text = mail.MailSubject))
        Return editor
    End Function

    <Fact>
    Public Sub MailIsOpenedMarkedReadAndDeleted()
        Dim mail = Received("Open " & Date.Now.Ticks, "Body to open")
        Dim editor = Opened(mail)
        Assert.Equal("Body to open", Body(editor).Text)
        Assert.True(editor.btnReply.Visible)
        Assert.False(editor.btnSend.Visible)
        editor.Close()

        ShopTests.ClickRow(Forms.FrmMailBox.dgrdMailbox, Row(mail))
        AccountJobsTests.Answer("Yes")
        Forms.FrmMailBox.RadMenuItemMarkAsRead.PerformClick()
        Assert.True(Until(Function() mGeneral.mailsDic(mail.MailId).MailRead))
        Assert.Equal(Drawing.Color.Gray, Row(mail).Cells(frmMailboxColumns.HeadLine).Style.ForeColor)

        AccountJobsTests.Answer("Yes")
        Forms.FrmMailBox.RadMenuItemDeleteChecked.PerformClick()
        Assert.True(Until(Function() Not mGeneral.mailsDic.ContainsKey(mail.MailId)))
        Assert.Null(Row(mail))
    End Sub

    <Fact>
    Public Sub ReplyGoesToTheSenderWithTheOriginalBody()
        Dim mail = Received("Ask " & Date.Now.Ticks, "A question")
        Dim editor = Opened(mail)
        editor.btnReply.PerformClick()
        Assert.Equal("root", editor.txtUsernames.Text)
        Assert.Equal("RE:" & mail.MailSubject, editor.txtSubject.Text)
        Assert.Contains("-----Original Body-----", Body(editor).Text)
        Assert.True(editor.btnSend.Visible)
        editor.btnSend.PerformClick()
        Assert.True(Until(Function() editor.lblNote.Text = "Mail Sent Successfully" AndAlso mGeneral.mailsDic.Values.Any(Function(m) m.MailSubject = "RE:" & mail.MailSubject)))
        Assert.NotNull(Row(mGeneral.mailsDic.Values.First(Function(m) m.MailSubject = "RE:" & mail.MailSubject)))
        editor.Close()
    End Sub

End Class
