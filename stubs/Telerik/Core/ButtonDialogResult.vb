' Stand-in for Telerik UI for WinForms: a button's DialogResult as .NET applies it. .NET gives the form the
' button's result before the Click handlers and closes the dialog only afterwards, so a handler can set another
' result (which a Closing handler may cancel). Mono closes the dialog the moment the button sets its result,
' before the handlers run: here the handlers run first, and the button's result is given only when they started
' no close of their own.

Namespace Telerik.WinControls.UI

    Partial Public Class RadButton

        Protected Overrides Sub OnClick(e As EventArgs)
            Dim form = FindForm()
            Dim result = DialogResult
            If result = DialogResult.None OrElse form Is Nothing OrElse Not form.Modal Then
                MyBase.OnClick(e)
                Return
            End If
            Dim closeStarted As Boolean
            Dim watch As CancelEventHandler = Sub() closeStarted = True
            AddHandler form.Closing, watch
            DialogResult = DialogResult.None
            Try
                MyBase.OnClick(e)
            Finally
                DialogResult = result
                RemoveHandler form.Closing, watch
            End Try
            If Not closeStarted AndAlso Not form.IsDisposed Then form.DialogResult = result
        End Sub

    End Class

End Namespace
