''' <summary>
''' Compares Order objects by OrderId alone, so distinct instances with the same OrderId are equal;
''' a Nothing argument equals only another Nothing, and a Nothing object or OrderId hashes to 0.
''' </summary>
Class OrdersComparer
    Inherits EqualityComparer(Of Order)

    Public Overrides Overloads Function Equals(ByVal x As Order, ByVal y As Order) As Boolean
        If Object.ReferenceEquals(x, y) Then
            Return True
        End If
        If Object.ReferenceEquals(x, Nothing) OrElse Object.ReferenceEquals(y, Nothing) Then
            Return False
        End If
        Return x.OrderId = y.OrderId
    End Function

    Public Overrides Overloads Function GetHashCode(ByVal obj As Order) As Integer
        If Object.ReferenceEquals(obj, Nothing) Then
            Return 0
        End If
        Return If(obj.OrderId Is Nothing, 0, obj.OrderId.GetHashCode())
    End Function
End Class
