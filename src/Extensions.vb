' Extension helpers that run a delegate on a control's UI thread when needed, and format a
' hardware address as separated hex bytes.
Imports System.Net.NetworkInformation
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Public Module Extensions

    <Extension()>
    Function InvokeIfRequired(ByVal Control As Control, ByVal Method As [Delegate], ByVal ParamArray Parameters() As Object) As Object

        Try
            ' Skipped, returning Nothing, once the control is disposed or IsClosing is set.
            If Control.IsDisposed Or IsClosing Then
                Return Nothing
            End If

            If Parameters IsNot Nothing AndAlso Parameters.Length = 0 Then Parameters = Nothing

            If Control.InvokeRequired Then
                ' Invoke blocks until the UI thread has run the delegate; any exception in either
                ' path ends as Nothing.
                Return Control.Invoke(Method, Parameters)
            Else
                Return Method.DynamicInvoke(Parameters)
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The same for AddressOf, which needs a delegate type to convert to.
    ''' </summary>
    <Extension()>
    Function InvokeIfRequired(ByVal Control As Control, ByVal Method As Action) As Object
        Return InvokeIfRequired(Control, CType(Method, [Delegate]))
    End Function

    <Extension()>
    Public Function ToString(ByVal address As PhysicalAddress, ByVal separator As String) As String
        Try
            ' Each byte becomes two uppercase hex digits, so bytes 0x00 and 0x1A with "-" give
            ' "00-1A".
            Return String.Join(separator, address.GetAddressBytes().Select(Function(x) x.ToString("X2")))
        Catch ex As Exception
            Return address.ToString
        End Try

    End Function

End Module
