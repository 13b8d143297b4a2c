' Stand-in for Telerik UI for WinForms: the basic controls, each built on the WinForms control it stands for.
' Every control here has ThemeName (kept), ElementTree / RootElement / GetChildAt (the element tree) and
' implements ISupportInitialize where its WinForms base does not, as the designer files cast them to it.
Imports System.ComponentModel
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.Enumerations
    Public Enum ToggleState
        Off
        [On]
        Indeterminate
    End Enum
End Namespace

Namespace Telerik.WinControls.UI

    Public Enum HeaderAlignment
        Near
        Center
        Far
    End Enum

    Public Class StateChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property ToggleState As ToggleState
        Public Sub New(state As ToggleState)
            ToggleState = state
        End Sub
    End Class
    Public Delegate Sub StateChangedEventHandler(sender As Object, args As StateChangedEventArgs)

    Public Class StateChangingEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property OldValue As ToggleState
        Public ReadOnly Property NewValue As ToggleState
        Public Sub New(oldValue As ToggleState, newValue As ToggleState, cancel As Boolean)
            MyBase.New(cancel)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
    End Class
    Public Delegate Sub StateChangingEventHandler(sender As Object, args As StateChangingEventArgs)

    Public Class ValueChangingEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
        Public Sub New(newValue As Object, oldValue As Object)
            Me.NewValue = newValue
            Me.OldValue = oldValue
        End Sub
    End Class
    Public Delegate Sub ValueChangingEventHandler(sender As Object, e As ValueChangingEventArgs)

    Friend Module ToggleMap
        Function ToToggle(state As CheckState) As ToggleState
            Return If(state = CheckState.Checked, ToggleState.On, If(state = CheckState.Indeterminate, ToggleState.Indeterminate, ToggleState.Off))
        End Function
        Function ToCheck(state As ToggleState) As CheckState
            Return If(state = ToggleState.On, CheckState.Checked, If(state = ToggleState.Indeterminate, CheckState.Indeterminate, CheckState.Unchecked))
        End Function
    End Module

    Partial Public Class RadLabel
        Inherits Label
        Implements ISupportInitialize
        ''' <summary>
        ''' ThemeName is only stored in this stub and changes nothing on screen, unlike Telerik,
        ''' where setting it applies that theme to the control; the same holds for every control
        ''' below that has the property.
        ''' </summary>
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        Public Sub New()
            AutoSize = True
        End Sub
        ''' <summary>A docked label spans its row at its designed height, as in WinForms; Mono's label
        ''' (and its dock layout) would shrink it to its text, also before the designer has placed it.</summary>
        Public Overrides Property AutoSize As Boolean
            Get
                Return MyBase.AutoSize AndAlso Dock = DockStyle.None AndAlso Parent IsNot Nothing
            End Get
            Set(value As Boolean)
                MyBase.AutoSize = value
            End Set
        End Property
        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            If Dock <> DockStyle.None Then Return Size
            Return MyBase.GetPreferredSize(proposedSize)
        End Function
        Public Property BorderVisible As Boolean
            Get
                Return BorderStyle <> BorderStyle.None
            End Get
            Set(value As Boolean)
                BorderStyle = If(value, BorderStyle.FixedSingle, BorderStyle.None)
            End Set
        End Property
    End Class

    Partial Public Class RadButton
        Inherits Button
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        ''' <summary>On a modal form the Click handlers run first and may set the form's DialogResult;
        ''' the button's own DialogResult closes the form only when they set none (Mono would close
        ''' it with the button's result before the handlers run).</summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            Dim form = FindForm()
            If DialogResult = DialogResult.None OrElse form Is Nothing OrElse Not form.Modal Then
                MyBase.OnClick(e)
                Return
            End If
            Dim result = DialogResult, handled = False
            Dim closing As FormClosingEventHandler = Sub() handled = True
            AddHandler form.FormClosing, closing
            DialogResult = DialogResult.None
            Try
                MyBase.OnClick(e)
            Finally
                DialogResult = result
                RemoveHandler form.FormClosing, closing
            End Try
            If Not handled Then form.DialogResult = result
        End Sub
    End Class

    Partial Public Class RadTextBox
        Inherits TextBox
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        ''' <summary>
        ''' ShowClearButton is only stored here and no clear button ever appears, whereas Telerik's
        ''' text box shows a button that empties the text when this is true.
        ''' </summary>
        Public Property ShowClearButton As Boolean
        Private hint As String
        ''' <summary>Drawn in grey while the box is empty (and, unless ShowNullText, not focused); Text stays empty.</summary>
        Public Property NullText As String
            Get
                Return hint
            End Get
            Set(value As String)
                hint = value
                Invalidate()
            End Set
        End Property
        Public Property ShowNullText As Boolean
        ''' <summary>A TextBox raises no OnPaint: the hint is drawn over the box after it paints itself.</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg <> &HF OrElse TextLength > 0 OrElse String.IsNullOrEmpty(hint) OrElse (Focused AndAlso Not ShowNullText) Then Return
            Using g = CreateGraphics()
                TextRenderer.DrawText(g, hint, Font, ClientRectangle, SystemColors.GrayText, BackColor, TextFormatFlags.TextBoxControl)
            End Using
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
    End Class

    Partial Public Class RadCheckBox
        Inherits CheckBox
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        Public Event ToggleStateChanged As StateChangedEventHandler
        Public Property ToggleState As ToggleState
            Get
                Return ToToggle(CheckState)
            End Get
            Set(value As ToggleState)
                CheckState = ToCheck(value)
            End Set
        End Property
        ''' <summary>A read-only box does not change when clicked.</summary>
        Public Property [ReadOnly] As Boolean
            Get
                Return Not AutoCheck
            End Get
            Set(value As Boolean)
                AutoCheck = Not value
            End Set
        End Property
        Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            RaiseToggleStateChanged()
        End Sub
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseToggleStateChanged()
        End Sub
        ''' <summary>Mono raises CheckedChanged alone when Checked is set, both when CheckState is: the event goes out once a change.</summary>
        Private raisedState As ToggleState
        Private Sub RaiseToggleStateChanged()
            If ToggleState = raisedState Then Return
            raisedState = ToggleState
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
        End Sub
    End Class

    Partial Public Class RadRadioButton
        Inherits RadioButton
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        Public Event ToggleStateChanged As StateChangedEventHandler
        Public Property IsChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Public Property ToggleState As ToggleState
            Get
                Return If(Checked, ToggleState.On, ToggleState.Off)
            End Get
            Set(value As ToggleState)
                Checked = (value = ToggleState.On)
            End Set
        End Property
        Public Property CheckState As CheckState
            Get
                Return If(Checked, CheckState.Checked, CheckState.Unchecked)
            End Get
            Set(value As CheckState)
                Checked = (value = CheckState.Checked)
            End Set
        End Property
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
        End Sub
    End Class

    Partial Public Class RadGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        ''' <summary>
        ''' HeaderAlignment is only stored in this stub, so the caption stays where the WinForms
        ''' GroupBox draws it, while Telerik moves the header to the near, center or far side.
        ''' </summary>
        Public Property HeaderAlignment As HeaderAlignment
    End Class

    Partial Public Class RadPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class RadPictureBox
        Inherits PictureBox
        Public Property ThemeName As String = ""
    End Class

    ''' <summary>A numeric box; ValueChanging is raised before the arrows or typed text change the value, and can cancel it.</summary>
    Partial Public Class RadSpinEditor
        Inherits NumericUpDown
        Public Property ThemeName As String = ""
        Public Event ValueChanging As ValueChangingEventHandler
        Private lastValue As Decimal
        Private reading, settingText As Boolean
        Private Function Allowed(newValue As Decimal, oldValue As Decimal) As Boolean
            Dim e As New ValueChangingEventArgs(newValue, oldValue)
            RaiseEvent ValueChanging(Me, e)
            Return Not e.Cancel
        End Function
        Public Overrides Sub UpButton()
            If Allowed(Math.Min(Maximum, Value + Increment), Value) Then MyBase.UpButton()
        End Sub
        Public Overrides Sub DownButton()
            If Allowed(Math.Max(Minimum, Value - Increment), Value) Then MyBase.DownButton()
        End Sub
        Protected Overrides Sub ValidateEditText()
            Dim v As Decimal
            If Not reading AndAlso Decimal.TryParse(Text, v) AndAlso v <> lastValue AndAlso Not Allowed(v, lastValue) Then
                UserEdit = False
                UpdateEditText()
                Return
            End If
            MyBase.ValidateEditText()
        End Sub
        Protected Overrides Sub OnValueChanged(e As EventArgs)
            reading = True
            lastValue = Value
            reading = False
            MyBase.OnValueChanged(e)
        End Sub
        ''' <summary>Text set by the program is taken as the value, before the control is shown too.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                Dim v As Decimal
                If settingText OrElse Not Decimal.TryParse(value, v) OrElse v = lastValue Then MyBase.Text = value : Return
                settingText = True
                Me.Value = Math.Max(Minimum, Math.Min(Maximum, v))
                settingText = False
            End Set
        End Property
    End Class

    Partial Public Class ToggleSwitchElement
        Inherits LightVisualElement
    End Class

    ''' <summary>An on/off switch: a push-like check box showing OnText or OffText.</summary>
    Partial Public Class RadToggleSwitch
        Inherits CheckBox
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        Private _onText As String = "ON"
        Private _offText As String = "OFF"
        Private ReadOnly tips As New ToolTip()
        Public ReadOnly Property ToggleSwitchElement As New ToggleSwitchElement()
        Public Event ValueChanged As EventHandler
        Public Sub New()
            Appearance = Appearance.Button
            TextAlign = ContentAlignment.MiddleCenter
            Text = _offText
        End Sub
        Public Property Value As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Public Property OnText As String
            Get
                Return _onText
            End Get
            Set(value As String)
                _onText = value
                Text = If(Checked, _onText, _offText)
            End Set
        End Property
        Public Property OffText As String
            Get
                Return _offText
            End Get
            Set(value As String)
                _offText = value
                Text = If(Checked, _onText, _offText)
            End Set
        End Property
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            Text = If(Checked, _onText, _offText)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            tips.SetToolTip(Me, ToggleSwitchElement.ToolTipText)
        End Sub
    End Class

    ''' <summary>The date part of a picker: the values a grid editor or a RadDateTimePicker reads and sets.</summary>
    Partial Public Class RadDateTimePickerElement
        Inherits LightVisualElement
        Private ReadOnly owner As DateTimePicker
        Private _value As Date?
        Private _format As DateTimePickerFormat = DateTimePickerFormat.Long
        Private _custom As String
        Private _showTime As Boolean
        Public Event ValueChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(owner As DateTimePicker)
            Me.owner = owner
        End Sub
        ''' <summary>
        ''' CalendarSize is kept but never read here, where Telerik sizes the drop-down calendar
        ''' from it.
        ''' </summary>
        Public Property CalendarSize As Size
        Public ReadOnly Property Calendar As New MonthCalendar()
        Public Property Value As Date?
            Get
                If owner IsNot Nothing Then Return owner.Value
                Return _value
            End Get
            Set(value As Date?)
                If owner IsNot Nothing Then
                    If value.HasValue Then owner.Value = value.Value
                    Return
                End If
                If Nullable.Equals(value, _value) Then Return
                _value = value
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Format As DateTimePickerFormat
            Get
                Return If(owner Is Nothing, _format, owner.Format)
            End Get
            Set(value As DateTimePickerFormat)
                _format = value
                If owner IsNot Nothing Then owner.Format = value
            End Set
        End Property
        Public Property CustomFormat As String
            Get
                Return If(owner Is Nothing, _custom, owner.CustomFormat)
            End Get
            Set(value As String)
                _custom = value
                If owner IsNot Nothing Then owner.CustomFormat = value
            End Set
        End Property
        ''' <summary>With the time shown, the picker's text holds the time as well, so the user can edit it.</summary>
        Public Property ShowTimePicker As Boolean
            Get
                Return _showTime
            End Get
            Set(value As Boolean)
                _showTime = value
                ' The picker's own custom format (the date and time unless the code set another) then shows.
                If value AndAlso owner IsNot Nothing AndAlso owner.Format <> DateTimePickerFormat.Custom AndAlso owner.Format <> DateTimePickerFormat.Time Then owner.Format = DateTimePickerFormat.Custom
            End Set
        End Property
    End Class

    ''' <summary>A date picker; Opened and Closed follow its calendar drop-down (RadPopupClosedEventArgs is in Extras/Popup.vb).</summary>
    Partial Public Class RadDateTimePicker
        Inherits DateTimePicker
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property DateTimePickerElement As New RadDateTimePickerElement(Me)
        ''' <summary>A Custom format left empty shows the date and time, where Mono's picker would show nothing.</summary>
        Public Sub New()
            Dim dtf = Globalization.CultureInfo.CurrentCulture.DateTimeFormat
            CustomFormat = dtf.ShortDatePattern & " " & dtf.LongTimePattern
        End Sub
        ''' <summary>A value outside the range the picker can show (the designer's New Date(0)) is kept as set and shown clamped, until the value changes.</summary>
        Private outside As Date?
        Public Shadows Property Value As Date
            Get
                Return If(outside, MyBase.Value)
            End Get
            Set(value As Date)
                MyBase.Value = If(value < MinDate, MinDate, If(value > MaxDate, MaxDate, value))
                outside = If(value < MinDate OrElse value > MaxDate, value, CType(Nothing, Date?))
            End Set
        End Property
        Protected Overrides Sub OnValueChanged(e As EventArgs)
            outside = Nothing
            MyBase.OnValueChanged(e)
        End Sub
        Public Event Opened As EventHandler
        Public Event Closed As RadPopupClosedEventHandler
        Protected Overrides Sub OnDropDown(e As EventArgs)
            MyBase.OnDropDown(e)
            RaiseEvent Opened(Me, e)
        End Sub
        Protected Overrides Sub OnCloseUp(e As EventArgs)
            MyBase.OnCloseUp(e)
            ' Closed always reports RadPopupCloseReason.Mouse in this stub, however the drop-down
            ' was closed, while Telerik passes the reason the popup actually closed.
            RaiseEvent Closed(Me, New RadPopupClosedEventArgs(RadPopupCloseReason.Mouse))
        End Sub
    End Class

End Namespace
