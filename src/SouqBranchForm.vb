' Describes a branch as a JSON object with address, name and id, with an empty Dispose pattern.
' Address and Name are left out when Nothing. Id is a plain Long, so Ignore never drops it, and 0
' is sent when it is unset.
Imports Newtonsoft.Json

Public Class SouqBranchForm
    Implements IDisposable
    <JsonProperty("address", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Address() As String
    <JsonProperty("name", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Name() As String
    <JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Id() As Long

#Region "IDisposable Support"
    ''' <summary>
    ''' Only marks the object disposed, since there is nothing to release.
    ''' </summary>
    Private _disposed As Boolean

    ' Public implementation of Dispose pattern callable by consumers.
    Public Sub Dispose() _
     Implements IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ' Protected implementation of Dispose pattern.
    Protected Sub Dispose(disposing As Boolean)
        If _disposed Then
            Return
        End If

        _disposed = True
    End Sub
#End Region
End Class
