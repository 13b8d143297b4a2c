' Serves currency quotes over DDE, with the conversation topic naming a currency and the item
' naming a price field. Each topic connects, but only text format 1 (the Windows CF_TEXT clipboard
' format) gets data, both for one-off requests and for advise links. OnRequest and OnAdvise repeat
' the same lookup through mGeneral.GetCurrencyByNameCaseInsensitive. Both answer with
' null-terminated ASCII text. Execute and poke are acknowledged but change nothing.
Imports NDde.Server
Public Class ARKDDEServer
    Inherits DdeServer

    Public Sub New(ByVal service As String)
        MyBase.New(service)
    End Sub

    ''' <summary>
    ''' A topic with no matching currency still connects; its requests later return empty text
    ''' rather than failing.
    ''' </summary>
    Protected Overrides Function OnBeforeConnect(ByVal topic As String) As Boolean
        Return True
    End Function

    Protected Overrides Sub OnAfterConnect(ByVal conversation As DdeConversation)

        ' You may want to do some initialization after the connection
        ' has been successfully established.

    End Sub

    Protected Overrides Sub OnDisconnect(ByVal conversation As DdeConversation)

        ' The conversation has been terminated. It would be good to
        ' release resources here.

    End Sub

    ''' <summary>
    ''' Advise links are refused for any format other than 1, because OnAdvise only produces data
    ''' for format 1.
    ''' </summary>
    Protected Overrides Function OnStartAdvise(ByVal conversation As DdeConversation, ByVal item As String, ByVal format As Integer) As Boolean

        Return (format = 1)

    End Function

    Protected Overrides Sub OnStopAdvise(ByVal conversation As DdeConversation, ByVal item As String)

    End Sub

    Protected Overrides Function OnExecute(ByVal conversation As DdeConversation, ByVal command As String) As DdeServer.ExecuteResult

        Return ExecuteResult.Processed

    End Function

    Protected Overrides Function OnPoke(ByVal conversation As DdeConversation, ByVal item As String, ByVal data() As Byte, ByVal format As Integer) As DdeServer.PokeResult

        Return PokeResult.Processed

    End Function

    ''' <summary>
    ''' The request format must be 1, or the request is reported as NotProcessed.
    ''' </summary>
    Protected Overrides Function OnRequest(ByVal conversation As DdeConversation, ByVal item As String, ByVal format As Integer) As DdeServer.RequestResult
        If format = 1 Then
            Dim valToRet As String = ""
            Dim c As Currency = mGeneral.GetCurrencyByNameCaseInsensitive(conversation.Topic)
            If Not c Is Nothing Then
                ' Items are lowercased before matching, so "BID" and "Bid" both select Bid. An
                ' unknown item or a missing currency leaves valToRet empty.
                If item.ToLower.Equals("bid") Then
                    valToRet = c.Bid
                ElseIf item.ToLower.Equals("ask") Then
                    valToRet = c.Ask
                ElseIf item.ToLower.Equals("high") Then
                    valToRet = c.High
                ElseIf item.ToLower.Equals("low") Then
                    valToRet = c.Low
                ElseIf item.ToLower.Equals("last") Then
                    valToRet = c.LastPrice
                ElseIf item.ToLower.Equals("open") Then
                    valToRet = c.Open
                ElseIf item.ToLower.Equals("close") Then
                    valToRet = c.Close
                End If
            End If
            c = Nothing
            ' A zero byte is appended because CF_TEXT is null-terminated. For an unknown item the
            ' reply is that single zero byte.
            Return New RequestResult(System.Text.Encoding.ASCII.GetBytes(valToRet & Convert.ToChar(0)))
        End If

        Return RequestResult.NotProcessed
    End Function

    ''' <summary>
    ''' This mirrors OnRequest but receives only the topic string, so the item list here must be
    ''' kept in step with it.
    ''' </summary>
    Protected Overrides Function OnAdvise(ByVal topic As String, ByVal item As String, ByVal format As Integer) As Byte()
        If format = 1 Then
            Dim valToRet As String = ""
            Dim c As Currency = mGeneral.GetCurrencyByNameCaseInsensitive(topic)
            If Not c Is Nothing Then
                If item.ToLower.Equals("bid") Then
                    valToRet = c.Bid
                ElseIf item.ToLower.Equals("ask") Then
                    valToRet = c.Ask
                ElseIf item.ToLower.Equals("high") Then
                    valToRet = c.High
                ElseIf item.ToLower.Equals("low") Then
                    valToRet = c.Low
                ElseIf item.ToLower.Equals("last") Then
                    valToRet = c.LastPrice
                ElseIf item.ToLower.Equals("open") Then
                    valToRet = c.Open
                ElseIf item.ToLower.Equals("close") Then
                    valToRet = c.Close
                End If
            End If
            c = Nothing
            Return System.Text.Encoding.ASCII.GetBytes(valToRet & Convert.ToChar(0))
        End If

        ' Nothing is returned for formats other than 1.
        Return Nothing
    End Function

End Class
