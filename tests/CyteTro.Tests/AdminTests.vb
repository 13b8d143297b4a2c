''' <summary>
''' The administration screens as the root dealer starts them: policies, symbols, eSouq, the
''' server-wide settings and the mailbox, each through its own form and buttons against the
''' server stand-in.
''' </summary>
<Collection("server")>
Public Class AdminTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
    End Sub

    <Fact>
    Public Sub ServerSettingsAreSavedAndReadBack()
        Dim form = Forms.frmSpacestationSettings
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.clientpublicnews)))
        form.ShowForm(Forms.frmMDI)
        Dim news = "News " & Date.Now.Ticks
        form.txtClientsSlideNews.Text = news
        form.chkStopSLTPOrders.Checked = Not form.chkStopSLTPOrders.Checked
        Dim stopped = form.chkStopSLTPOrders.Checked
        form.btnSubmit.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() form.IsDisposed OrElse Not form.Visible))
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.SpacestationSettingsDic(SpaceStationProperties.clientpublicnews).value = news))
        form = Forms.frmSpacestationSettings
        form.ShowForm(Forms.frmMDI)
        Assert.Equal(news, form.txtClientsSlideNews.Text)
        Assert.Equal(stopped, form.chkStopSLTPOrders.Checked)
        ' Nothing changed: no request, a note asks for a change.
        form.btnSubmit.PerformClick()
        Assert.True(form.lblNote.Visible)
        form.Close()
    End Sub

End Class
