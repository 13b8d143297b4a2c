Imports System.Diagnostics
Imports System.IO

''' <summary>
''' Runs the server stand-in (stubs/Server) on a port of its own while the tests of the collection
''' "server" run, and selects its broker as the program does after reading the brokers list.
''' </summary>
Public Class ServerFixture
    Implements IDisposable

    Public Const Port As Integer = 5381
    Private ReadOnly server As Process

    Public Sub New()
        ' bin/<configuration>/net48 of this project, then the same folders of the server project.
        Dim output = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar))
        Dim root = output.Parent.Parent.Parent.Parent.Parent.FullName
        Dim serverDir = Path.Combine(root, "stubs", "Server", "bin", output.Parent.Name, output.Name)
        server = Process.Start(New ProcessStartInfo("mono", $"""{Path.Combine(serverDir, "Server.exe")}"" {Port} ""{Path.Combine(root, "stubs", "Server", "seed.json")}"" ""{Path.Combine(output.FullName, "CyteTro.exe")}""") With {.UseShellExecute = False})
        Dim brokers As String = Nothing
        For attempt = 1 To 100
            Try
                Using client As New Net.WebClient
                    brokers = client.DownloadString($"http://127.0.0.1:{Port}/brokers.json")
                End Using
                Exit For
            Catch ex As Net.WebException
                Threading.Thread.Sleep(100)
            End Try
        Next
        ProgramStart.Ensure()
        mGeneral.SelectedBroker = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Broker())(brokers)(0)
    End Sub

    ''' <summary>Lets the forms' threads run until the condition holds or the seconds (ten unless given) pass.</summary>
    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim deadline = Date.Now.AddSeconds(seconds)
        While Not condition() AndAlso Date.Now < deadline
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        server.Dispose()
    End Sub

End Class

<CollectionDefinition("server")>
Public Class ServerCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class
