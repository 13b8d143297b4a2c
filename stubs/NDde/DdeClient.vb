' Stand-in for the NDde library (NDde.Client): a client that reaches a DdeServer of this
' stand-in registered in the same process, as a DDE client reaches a server on Windows.
Imports NDde.Server

Namespace NDde.Client

    Public Class DdeAdviseEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As String
        Public ReadOnly Property Format As Integer
        Public ReadOnly Property Data As Byte()
        Public ReadOnly Property Text As String
            Get
                Return DdeClient.Decode(Data)
            End Get
        End Property
        Friend Sub New(item As String, format As Integer, data As Byte())
            Me.Item = item
            Me.Format = format
            Me.Data = data
        End Sub
    End Class

    Public Class DdeClient
        Implements IDisposable

        Private server As DdeServer
        Private conversation As DdeConversation

        Public ReadOnly Property Service As String
        Public ReadOnly Property Topic As String

        Public Event Advise As EventHandler(Of DdeAdviseEventArgs)
        Public Event Disconnected As EventHandler

        Public Sub New(service As String, topic As String)
            Me.Service = service
            Me.Topic = topic
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return conversation IsNot Nothing
            End Get
        End Property

        Public Sub Connect()
            If IsConnected Then Throw New DdeException("The client is already connected.")
            Dim s = DdeServer.Find(Service)
            If s Is Nothing Then Throw New DdeException("The client failed to connect to " & Service & "|" & Topic & ".")
            Dim c = s.Connect(Topic, Me)
            If c Is Nothing Then Throw New DdeException("The server refused the topic " & Topic & ".")
            server = s
            conversation = c
        End Sub

        Public Sub Disconnect()
            Live().Disconnect(conversation)
        End Sub

        ''' <summary>
        ''' The timeout argument is ignored here and in every other method of this stub that takes
        ''' one, unlike NDde, where it limits how long the client waits for the server to answer.
        ''' </summary>
        Public Function Request(item As String, timeout As Integer) As String
            Return Decode(Request(item, 1, timeout))
        End Function

        Public Function Request(item As String, format As Integer, timeout As Integer) As Byte()
            Dim r = Live().Request(conversation, item, format)
            If r.Code <> 1 Then Throw New DdeException("The server did not process the request for " & item & ".")
            Return r.Data
        End Function

        Public Sub Poke(item As String, data As String, timeout As Integer)
            Poke(item, Text.Encoding.Default.GetBytes(data & ChrW(0)), 1, timeout)
        End Sub

        Public Sub Poke(item As String, data As Byte(), format As Integer, timeout As Integer)
            If Live().Poke(conversation, item, data, format).Code <> 1 Then Throw New DdeException("The server did not process the poke of " & item & ".")
        End Sub

        Public Sub Execute(command As String, timeout As Integer)
            If Live().Execute(conversation, command).Code <> 1 Then Throw New DdeException("The server did not process the command.")
        End Sub

        ''' <summary>Starts an advise loop; a hot link also sends the current value at once.</summary>
        Public Sub StartAdvise(item As String, format As Integer, hot As Boolean, timeout As Integer)
            Dim s = Live()
            If Not s.StartAdvise(conversation, item, format) Then Throw New DdeException("The server refused the advise loop for " & item & ".")
            If hot Then
                Dim data = s.AdviseNow(conversation, item, format)
                If data IsNot Nothing Then RaiseAdvise(item, format, data)
            End If
        End Sub

        Public Sub StopAdvise(item As String, timeout As Integer)
            Live().StopAdvise(conversation, item)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If IsConnected Then Disconnect()
        End Sub

        Private Function Live() As DdeServer
            If conversation Is Nothing Then Throw New DdeException("The client is not connected.")
            Return server
        End Function

        Friend Sub RaiseAdvise(item As String, format As Integer, data As Byte())
            RaiseEvent Advise(Me, New DdeAdviseEventArgs(item, format, data))
        End Sub

        Friend Sub Dropped()
            conversation = Nothing
            server = Nothing
            RaiseEvent Disconnected(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Text data ends at its first null character.</summary>
        Friend Shared Function Decode(data As Byte()) As String
            If data Is Nothing Then Return Nothing
            Dim s = Text.Encoding.Default.GetString(data)
            Dim i = s.IndexOf(ChrW(0))
            Return If(i >= 0, s.Substring(0, i), s)
        End Function

    End Class

End Namespace
