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
        mGeneral.LoadSystemSettings("")
        Logger.InitializeObject(mGeneral.registryAppName)
        mServer.CallLoadBrokers()
        started = True
    End Sub
End Module
