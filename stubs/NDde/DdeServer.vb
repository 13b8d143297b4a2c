' Stand-in for the NDde library (NDde.Server): DDE is Windows-only, so services and their
' conversations live in this process, and a DdeClient of this stand-in reaches them directly.
Namespace NDde

    Public Class DdeException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace

Namespace NDde.Server

    ''' <summary>One client's link to a topic of a registered service.</summary>
    Public NotInheritable Class DdeConversation
        Public ReadOnly Property Service As String
        Public ReadOnly Property Topic As String
        Public Property Tag As Object
        Friend ReadOnly Client As Client.DdeClient
        ''' <summary>Items under an advise loop, with the format each asked for.</summary>
        Friend ReadOnly Advised As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(service As String, topic As String, client As Client.DdeClient)
            Me.Service = service
            Me.Topic = topic
            Me.Client = client
        End Sub

        Public Overrides Function ToString() As String
            Return Service & "|" & Topic
        End Function
    End Class

    Public MustInherit Class DdeServer
        Implements IDisposable

        Private Shared ReadOnly registry As New Dictionary(Of String, DdeServer)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly conversations As New List(Of DdeConversation)

        Public ReadOnly Property Service As String

        Public Sub New(service As String)
            Me.Service = service
        End Sub

        Public ReadOnly Property IsRegistered As Boolean
            Get
                SyncLock registry
                    Dim s As DdeServer = Nothing
                    Return registry.TryGetValue(Service, s) AndAlso s Is Me
                End SyncLock
            End Get
        End Property

        Public Overridable Sub Register()
            SyncLock registry
                If registry.ContainsKey(Service) Then Throw New DdeException("The service " & Service & " is already registered.")
                registry(Service) = Me
            End SyncLock
        End Sub

        Public Overridable Sub Unregister()
            SyncLock registry
                If Not IsRegistered Then Throw New DdeException("The service " & Service & " is not registered.")
                registry.Remove(Service)
            End SyncLock
            For Each c In Snapshot()
                Disconnect(c)
            Next
        End Sub

        ''' <summary>Sends the current value of an item to every conversation on the topic that advises it.</summary>
        Public Overridable Sub Advise(topic As String, item As String)
            ' In NDde, Advise goes through DDEML's post-advise call and reaches clients as DDE
            ' messages. This stub instead calls OnAdvise on the calling thread, once for each
            ' conversation on the topic that advises the item, and hands any bytes it returns
            ' straight to that conversation's client.
            For Each c In Snapshot()
                Dim format As Integer
                SyncLock c.Advised
                    If Not String.Equals(c.Topic, topic, StringComparison.OrdinalIgnoreCase) OrElse Not c.Advised.TryGetValue(item, format) Then Continue For
                End SyncLock
                Dim data = OnAdvise(topic, item, format)
                If data IsNot Nothing Then c.Client.RaiseAdvise(item, format, data)
            Next
        End Sub

        Public Overridable Sub Disconnect(conversation As DdeConversation)
            Dim removed As Boolean
            SyncLock conversations
                removed = conversations.Remove(conversation)
            End SyncLock
            If removed Then
                OnDisconnect(conversation)
                conversation.Client.Dropped()
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If IsRegistered Then Unregister()
        End Sub

        Private Function Snapshot() As List(Of DdeConversation)
            SyncLock conversations
                Return New List(Of DdeConversation)(conversations)
            End SyncLock
        End Function

        Protected Overridable Function OnBeforeConnect(topic As String) As Boolean
            Return True
        End Function
        Protected Overridable Sub OnAfterConnect(conversation As DdeConversation)
        End Sub
        Protected Overridable Sub OnDisconnect(conversation As DdeConversation)
        End Sub
        Protected Overridable Function OnStartAdvise(conversation As DdeConversation, item As String, format As Integer) As Boolean
            Return False
        End Function
        Protected Overridable Sub OnStopAdvise(conversation As DdeConversation, item As String)
        End Sub
        Protected Overridable Function OnExecute(conversation As DdeConversation, command As String) As ExecuteResult
            Return ExecuteResult.NotProcessed
        End Function
        Protected Overridable Function OnPoke(conversation As DdeConversation, item As String, data As Byte(), format As Integer) As PokeResult
            Return PokeResult.NotProcessed
        End Function
        Protected Overridable Function OnRequest(conversation As DdeConversation, item As String, format As Integer) As RequestResult
            Return RequestResult.NotProcessed
        End Function
        Protected Overridable Function OnAdvise(topic As String, item As String, format As Integer) As Byte()
            Return Nothing
        End Function

        ' The client side of this stand-in comes in through these.
        Friend Shared Function Find(service As String) As DdeServer
            SyncLock registry
                Dim s As DdeServer = Nothing
                registry.TryGetValue(service, s)
                Return s
            End SyncLock
        End Function

        Friend Function Connect(topic As String, client As Client.DdeClient) As DdeConversation
            If Not OnBeforeConnect(topic) Then Return Nothing
            Dim c As New DdeConversation(Service, topic, client)
            SyncLock conversations
                conversations.Add(c)
            End SyncLock
            OnAfterConnect(c)
            Return c
        End Function

        Friend Function StartAdvise(c As DdeConversation, item As String, format As Integer) As Boolean
            If Not OnStartAdvise(c, item, format) Then Return False
            SyncLock c.Advised
                c.Advised(item) = format
            End SyncLock
            Return True
        End Function

        Friend Sub StopAdvise(c As DdeConversation, item As String)
            SyncLock c.Advised
                If Not c.Advised.Remove(item) Then Return
            End SyncLock
            OnStopAdvise(c, item)
        End Sub

        Friend Function Execute(c As DdeConversation, command As String) As ExecuteResult
            Return OnExecute(c, command)
        End Function

        Friend Function Poke(c As DdeConversation, item As String, data As Byte(), format As Integer) As PokeResult
            Return OnPoke(c, item, data, format)
        End Function

        Friend Function Request(c As DdeConversation, item As String, format As Integer) As RequestResult
            Return OnRequest(c, item, format)
        End Function

        Friend Function AdviseNow(c As DdeConversation, item As String, format As Integer) As Byte()
            Return OnAdvise(c.Topic, item, format)
        End Function

        Public Structure ExecuteResult
            Friend ReadOnly Code As Integer
            Private Sub New(code As Integer)
                Me.Code = code
            End Sub
            Public Shared ReadOnly Processed As New ExecuteResult(1)
            Public Shared ReadOnly NotProcessed As New ExecuteResult(0)
            Public Shared ReadOnly TooBusy As New ExecuteResult(2)
        End Structure

        Public Structure PokeResult
            Friend ReadOnly Code As Integer
            Private Sub New(code As Integer)
                Me.Code = code
            End Sub
            Public Shared ReadOnly Processed As New PokeResult(1)
            Public Shared ReadOnly NotProcessed As New PokeResult(0)
            Public Shared ReadOnly TooBusy As New PokeResult(2)
        End Structure

        Public Structure RequestResult
            Friend ReadOnly Data As Byte()
            Friend ReadOnly Code As Integer
            Public Sub New(data As Byte())
                Me.Data = data
                Code = 1
            End Sub
            Private Sub New(code As Integer)
                Me.Code = code
            End Sub
            Public Shared ReadOnly NotProcessed As New RequestResult(0)
            Public Shared ReadOnly TooBusy As New RequestResult(2)
        End Structure

    End Class

End Namespace
