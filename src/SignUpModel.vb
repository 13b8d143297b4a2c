' Carries sign-up data that Newtonsoft.Json reads and writes under the camelCase keys named in
' each JsonProperty attribute; no member is nullable or marked to be ignored, so unset strings are
' written as null and unset numbers as 0.
Imports Newtonsoft.Json

Public Class SignUpModel
    Implements IDisposable

    ''' <summary>
    ''' Set by Dispose(Boolean) so later Dispose calls skip the work.
    ''' </summary>
    Private _disposed As Boolean

    <JsonProperty("country")> _
    Public Property Country As String

    <JsonProperty("deposit")> _
    Public Property Deposit As Decimal

    <JsonProperty("email")> _
    Public Property Email As String

    <JsonProperty("firstName")> _
    Public Property FirstName As String

    <JsonProperty("lastName")> _
    Public Property LastName As String

    <JsonProperty("mobile")> _
    Public Property Mobile As String

    ''' <summary>
    ''' A missing parentId key leaves this at 0.
    ''' </summary>
    <JsonProperty("parentId")> _
    Public Property ParentId As Long

    <JsonProperty("password")> _
    Public Property Password As String

    <JsonProperty("userName")> _
    Public Property UserName As String

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then

            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub


End Class
