''' <summary>
''' Compares OpenPosition objects by PosId alone, so distinct instances with the same PosId are
''' equal; a Nothing argument equals only another Nothing, and a Nothing object or PosId hashes to
''' 0.
''' </summary>
Class OpenPositionsComparer
    Inherits EqualityComparer(Of OpenPosition)

    Public Overrides Overloads Function Equals(ByVal x As OpenPosition, ByVal y As OpenPosition) As Boolean
        If Object.ReferenceEquals(x, y) Then
            Return True
        End If
        If Object.ReferenceEquals(x, Nothing) OrElse Object.ReferenceEquals(y, Nothing) Then
            Return False
        End If
        Return x.PosId = y.PosId
    End Function

    Public Overrides Overloads Function GetHashCode(ByVal obj As OpenPosition) As Integer
        If Object.ReferenceEquals(obj, Nothing) Then
            Return 0
        End If
        Return If(obj.PosId Is Nothing, 0, obj.PosId.GetHashCode())
    End Function
End Class
