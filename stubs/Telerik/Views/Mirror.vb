' Stand-in for Telerik UI for WinForms: shows ribbon elements through plain WinForms buttons.
Imports Telerik.WinControls.UI

Namespace Telerik.WinControls

    ''' <summary>Shows elements through WinForms buttons and keeps them in step.</summary>
    Friend Module ElementMirror

        ''' <summary>A control that shows one element: a toggle, a drop-down button or a plain button;
        ''' its click acts as the user's click on the element.</summary>
        Friend Function ControlFor(el As RadItem) As Control
            Dim c As ButtonBase
            If TypeOf el Is RadToggleButtonElement Then
                c = New CheckBox() With {.Appearance = Appearance.Button, .AutoCheck = False}
            Else
                c = New Button()
            End If
            c.Text = el.Text
            c.Image = If(el.Image Is Nothing, Nothing, New Bitmap(el.Image, 24, 24))
            c.TextImageRelation = TextImageRelation.ImageAboveText
            c.AutoSize = True
            c.Tag = el
            Dim dd = TryCast(el, RadDropDownButtonElement)
            If dd IsNot Nothing Then
                AddHandler c.Click, Sub() dd.DropDownMenu.Show(c, New Point(0, c.Height))
            Else
                AddHandler c.Click, Sub()
                                        el.PerformClick()
                                        Sync(c)
                                    End Sub
            End If
            Return c
        End Function

        ''' <summary>Copies text, visibility, state and checked state of each tagged element onto its control.</summary>
        Friend Sub Sync(c As Control)
            Dim el = TryCast(c.Tag, RadElement)
            If el IsNot Nothing Then
                If Not TypeOf c Is TabPage Then c.Visible = el.Visibility = ElementVisibility.Visible ' a tab page shows while selected: its tab control decides
                c.Enabled = el.Enabled
                c.Text = el.Text
                If TypeOf el Is RadToggleButtonElement AndAlso TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = CType(el, RadToggleButtonElement).IsChecked
            End If
            For Each child As Control In c.Controls
                Sync(child)
            Next
        End Sub

        ''' <summary>Keeps the controls under a root in step with their elements, twice a second.</summary>
        Friend Sub Watch(root As Control, Optional more As Action = Nothing)
            Dim t As New Timer() With {.Interval = 500}
            AddHandler t.Tick, Sub()
                                   If Not root.Visible Then Return
                                   Sync(root)
                                   more?.Invoke()
                               End Sub
            AddHandler root.Disposed, Sub() t.Dispose()
            t.Start()
        End Sub

    End Module

End Namespace
