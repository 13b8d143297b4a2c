Imports System.Windows.Forms

''' <summary>
''' The account and money jobs of the back office as a dealer runs them: each starts from the form's
''' ShowForm or the menu item's handler and its button, against the server stand-in, logged in as root.
''' </summary>
<Collection("server")>
Public Class AccountJobsTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        LogInAsRoot()
    End Sub

    ''' <summary>As SessionTests' constructor, waiting with Until.</summary>
    Friend Shared Sub LogInAsRoot()
        ProgramStart.Ensure()
        If mGeneral.loggedUserID <> 1 Then
            If Forms.frmMDI.IsDisposed Then Forms.frmMDI = Nothing
            Forms.frmMDI.Show()
            Dim login = Forms.frmLogin
            Assert.True(Until(Function() login.Visible AndAlso login.lblNote.Text <> ""))
            mServer.RequestConnectSystem(login, "root", "root1234")
            Until(Function() mGeneral.loggedUserID = 1 AndAlso mGeneral.systemIsReady)
        End If
    End Sub

    ''' <summary>
    ''' ServerFixture.WaitFor with the market watch grid out of sight. Application.DoEvents returns only
    ''' once the queue is empty, and with live prices the market watch never empties it: each Bid cell's
    ''' formatting sets Currency.StatusImage to a new image from My.Resources, which notifies, which
    ''' repaints the grid, which formats the cell again. A grid out of sight is not painted.
    ''' </summary>
    Friend Shared Function Until(condition As Func(Of Boolean)) As Boolean
        Dim grid = Forms.FrmMarketWatch.dgrdSymbols
        grid.Visible = False
        Try
            Return ServerFixture.WaitFor(condition)
        Finally
            grid.Visible = True
        End Try
    End Function

    ''' <summary>Answers the next message box with the given button, as a user would, once it shows.</summary>
    Friend Shared Sub Answer(button As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.GetType().Namespace = "System.Windows.Forms")
                                   If box Is Nothing Then Return
                                   timer.Dispose()
                                   box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub AmountUnitIsAddedUpdatedAndDeleted()
        Forms.frmMDI.btnElementAmountUnits.PerformClick()
        Dim units = Forms.frmAmountUnits
        Dim name = "Unit" & Date.Now.Ticks Mod 100000
        units.txtUnitName.Text = name
        units.txtUnitFactor.Text = "25"
        units.btnAdd.PerformClick()
        Assert.True(Until(Function() units.lblNote.Text = "Amount Unit Created Successfully." AndAlso mGeneral.amountUnitsDic.Values.Any(Function(u) u.UnitName = name)))
        Dim unit = mGeneral.amountUnitsDic.Values.First(Function(u) u.UnitName = name)
        Assert.True(units.dgrdAmountUnits.Rows.Any(Function(r) r.Cells(frmAmountUnitsColumns.UnitName).Value = name))

        units.FillSelectedAmountUnit(unit)
        units.txtUnitFactor.Text = "50"
        Answer("Yes")
        units.btnUpdate.PerformClick()
        Assert.True(Until(Function() unit.UnitFactor = 50))

        Answer("Yes")
        units.btnDelete.PerformClick()
        Assert.True(Until(Function() Not mGeneral.amountUnitsDic.ContainsKey(unit.UnitId)))
        Assert.False(units.dgrdAmountUnits.Rows.Any(Function(r) r.Cells(frmAmountUnitsColumns.UnitName).Value = name))

        ' With no name the unit can't be added.
        units.txtUnitName.Text = ""
        Assert.False(units.btnAdd.Enabled)
        units.Close()
    End Sub

End Class
