''' <summary>
''' Selects all the text when focus arrives by keyboard, or on the first click into the box unless
''' that click dragged a selection; leaving the box clears the selection.
''' </summary>
Public Class CustomTextBox : Inherits TextBox

    ''' <summary>
    ''' True once this focus period has done its select-all, so later clicks only place the caret.
    ''' </summary>
    Private alreadyFocused As Boolean

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        Me.SelectionLength = 0
        alreadyFocused = False
    End Sub


    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        ' Focus gained by a mouse click is left to OnMouseUp, after the click has placed the
        ' caret.
        If MouseButtons = Windows.Forms.MouseButtons.None Then
            Me.SelectAll()
            alreadyFocused = True
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(mevent)
        If Not alreadyFocused AndAlso Me.SelectionLength = 0 Then
            alreadyFocused = True
            Me.SelectAll()
        End If
    End Sub

End Class
