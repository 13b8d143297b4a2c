' Wraps one shared log4net logger behind static info, error and fatal methods.
Imports log4net

Public Class Logger

#Region "PRIVATE VARIABLES"
    Private Shared loggerObj As ILog
#End Region

#Region "CONSTRUCTOR"
    Public Sub New()
    End Sub
#End Region

#Region "PUBLIC FUNCTIONS"
    ''' <summary>
    ''' Must run before any Log* call. loggerObj starts as Nothing, so logging earlier throws
    ''' NullReferenceException. Calling this again replaces the logger with one named by the fixed
    ''' prefix plus AppName.
    ''' </summary>
    Public Shared Sub InitializeObject(AppName As String)
        loggerObj = log4net.LogManager.GetLogger("Ark Trader - " & AppName)
    End Sub

    Public Shared Sub LogInfo(ByVal str As String)
        loggerObj.Info(str)
    End Sub

    Public Shared Sub LogError(ByVal str As String)
        loggerObj.Error(str)
    End Sub

    Public Shared Sub LogError(ByVal str As String, e As Exception)
        loggerObj.Error(str, e)
    End Sub

    Public Shared Sub LogFatal(ByVal str As String)
        loggerObj.Fatal(str)
    End Sub
#End Region

End Class
