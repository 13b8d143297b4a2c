' Key/value setting record that Json.NET maps to the JSON names id, key and value; keys are kept
' in lowercase, and disposing only marks the instance as disposed.
Imports Newtonsoft.Json

Public Class SpacestationSetting
    Implements IDisposable
    Private _id As Long
    Private _key As String
    Private _value As String
    Private _disposed As Boolean

    <JsonProperty("id")> _
    Public Property id As Long
        Get
            Return _id
        End Get
        Set(value As Long)
            _id = value
        End Set
    End Property

    <JsonProperty("key")> _
    Public Property key As String
        Get
            Return _key
        End Get
        Set(value As String)
            If _key = value Then Exit Property
            ' Stored lowercase, so assigning "MaxSpeed" reads back as "maxspeed", and the equality
            ' check above compares against that lowercase form.
            _key = value.ToLower

        End Set
    End Property

    <JsonProperty("value")> _
    Public Property value As String
        Get
            Return _value
        End Get
        Set(value As String)
            _value = value

        End Set

    End Property

    'Implement IDisposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' No resources are held; this only sets _disposed, so later calls change nothing.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' Set this flag to True.
            _disposed = True
        End If
    End Sub
End Class
