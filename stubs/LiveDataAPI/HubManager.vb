' Stand-in for the signal library (LiveDataAPI.dll) that the program loads at run time: its HubManager, which the program
' starts on a port, hands the messages to broadcast and stops. Here the hub serves, over HTTP on that port, the last
' message broadcast on each channel, one line each: channel, a tab, the message.
Imports System.Net

Namespace LiveDataAPI

    Public Class HubManager
        Private listener As HttpListener
        Private ReadOnly lastMessages As New Dictionary(Of String, String)

        Public Sub Start(port As Integer)
            [Stop]()
            listener = New HttpListener
            listener.Prefixes.Add($"http://*:{port}/")
            listener.Start()
            Dim l = listener
            Threading.Tasks.Task.Run(Sub() Serve(l))
        End Sub

        Public Sub Broadcast(channel As String, message As String)
            SyncLock lastMessages
                lastMessages(channel) = message
            End SyncLock
        End Sub

        Public Sub [Stop]()
            listener?.Close()
            listener = Nothing
        End Sub

        Private Sub Serve(l As HttpListener)
            Do While l.IsListening
                Dim ctx As HttpListenerContext
                Try
                    ctx = l.GetContext()
                Catch ex As Exception
                    Exit Do
                End Try
                Dim reply As String
                SyncLock lastMessages
                    reply = String.Concat(lastMessages.Select(Function(m) m.Key & vbTab & m.Value & vbLf))
                End SyncLock
                Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
                ctx.Response.ContentType = "text/plain; charset=utf-8"
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                ctx.Response.Close()
            Loop
        End Sub
    End Class

End Namespace
