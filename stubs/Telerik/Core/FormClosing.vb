' Stand-in for Telerik UI for WinForms: a form's Closing is raised once at a time. A handler that
' calls Application.Exit while its form closes would otherwise, under Mono, raise Closing again
' on the same form without end; on .NET that second exit is ignored.
Namespace Telerik.WinControls.UI

    Partial Public Class RadForm
        Private closingNow As Boolean

        Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
            If closingNow Then Return
            closingNow = True
            Try
                MyBase.OnClosing(e)
            Finally
                closingNow = False
            End Try
        End Sub
    End Class

End Namespace
