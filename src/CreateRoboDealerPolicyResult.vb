' Holds the identifier returned for a created robo dealer policy, filled from the JSON key
' RoboDealerPolicyId when Newtonsoft.Json deserializes a response.
Imports Newtonsoft.Json

Public Class CreateRoboDealerPolicyResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An identifier of robo dealer policy.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("RoboDealerPolicyId")>
    Public Property RoboDealerPolicyId() As Long

#End Region

#Region "   Contructors"

#End Region

#Region "Destructor"

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only records that disposal happened; the disposing argument is not read, and repeated calls
    ''' leave the flag True.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub

#End Region

End Class
