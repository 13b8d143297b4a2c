' WinForms under Mono is not safe for forms made on several threads at once: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the program's start does before any screen works: the settings (frmSplash), the log and the
''' brokers list's address (frmMDI_Load).
''' </summary>
Public Module ProgramStart
    Private started As Boolean

    Public Sub Ensure()
        If started Then Return
        PlaceLoadedFiles()
        mGeneral.LoadSystemSettings("")
        Logger.InitializeObject(mGeneral.registryAppName)
        mServer.CallLoadBrokers()
        started = True
    End Sub

    ''' <summary>The start, then the seeded root dealer logged in from the main form, as a user does.</summary>
    Public Sub EnsureRootLoggedIn()
        Ensure()
        If mGeneral.loggedUserID = 1 Then Return
        Dim forms = Global.CyteTro.My.MyProject.Forms
        If forms.frmMDI.IsDisposed Then forms.frmMDI = Nothing
        forms.frmMDI.Show()
        Dim login = forms.frmLogin
        Assert.True(ServerFixture.WaitFor(Function() login.Visible AndAlso login.lblNote.Text <> ""))
        mServer.RequestConnectSystem(login, "root", "root1234")
        ServerFixture.WaitFor(Function() mGeneral.loggedUserID = 1)
    End Sub

    ''' <summary>
    ''' What start.sh puts where the program loads it on a new machine: the chart and signal libraries (the stand-ins of
    ''' this configuration), the news providers, whose feed is the tests' server, and the terms page.
    ''' </summary>
    Private Sub PlaceLoadedFiles()
        Dim output = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar))
        Dim root = output.Parent.Parent.Parent.Parent.Parent.FullName
        Dim built = Function(name As String) IO.Path.Combine(root, "stubs", name, "bin", output.Parent.Name, output.Name, name & ".dll")
        Dim onDisk = Function(path As String) path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(onDisk(mGeneral.ChartDllPath)))
        IO.File.Copy(built("Chart"), onDisk(mGeneral.ChartDllPath), True)
        IO.File.Copy(built("LiveDataAPI"), onDisk(mGeneral.SignalDllPath), True)
        IO.Directory.CreateDirectory(onDisk(mGeneral.ConfigPath))
        IO.File.WriteAllText(onDisk(mGeneral.ConfigPath & "\NewsProviders.dll"),
                             IO.File.ReadAllText(IO.Path.Combine(root, "stubs", "Server", "NewsProviders.dll")).Replace("127.0.0.1:5080", "127.0.0.1:" & ServerFixture.Port))
        IO.File.Copy(IO.Path.Combine(root, "src", "ARKEULATermsandConditions.html"), onDisk(mGeneral.ConfigPath & "\ARKEULATermsandConditions.html"), True)
    End Sub
End Module
