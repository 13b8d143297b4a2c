' Stand-in for Telerik UI for WinForms: message box, localization, themes, keyboard shortcuts
' and the tool-tip / screen-tip event data.
Imports System.ComponentModel

Namespace Telerik.WinControls

    Public Enum RadMessageIcon
        None
        Info
        Question
        Exclamation
        [Error]
    End Enum

    ''' <summary>Shows a real MessageBox and answers with the button the user chose.</summary>
    Public NotInheritable Class RadMessageBox
        Private Sub New()
        End Sub
        ''' <summary>
        ''' This stub shows the system MessageBox, so the theme and the localized button strings are
        ''' not used, unlike Telerik, which shows its own themed dialog form.
        ''' </summary>
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As RadMessageIcon,
                                    defaultButton As MessageBoxDefaultButton, rtl As RightToLeft) As DialogResult
            Dim icons = {MessageBoxIcon.None, MessageBoxIcon.Information, MessageBoxIcon.Question, MessageBoxIcon.Exclamation, MessageBoxIcon.Error}
            Dim options As MessageBoxOptions = If(rtl = RightToLeft.Yes, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign, 0)
            Return MessageBox.Show(owner, text, caption, buttons, icons(icon), defaultButton, options)
        End Function
    End Class

    ''' <summary>The ids of the message box's strings.</summary>
    Public NotInheritable Class RadMessageStringID
        Public Const AbortButton As String = "AbortButton"
        Public Const CancelButton As String = "CancelButton"
        Public Const IgnoreButton As String = "IgnoreButton"
        Public Const NoButton As String = "NoButton"
        Public Const OKButton As String = "OKButton"
        Public Const RetryButton As String = "RetryButton"
        Public Const YesButton As String = "YesButton"
        Public Const Yes As String = YesButton
        Public Const No As String = NoButton
    End Class

    ''' <summary>The message box's strings, in English.</summary>
    Partial Public Class RadMessageLocalizationProvider
        Public Overridable Function GetLocalizedString(id As String) As String
            Select Case id
                Case RadMessageStringID.AbortButton : Return "Abort"
                Case RadMessageStringID.CancelButton : Return "Cancel"
                Case RadMessageStringID.IgnoreButton : Return "Ignore"
                Case RadMessageStringID.NoButton : Return "No"
                Case RadMessageStringID.OKButton : Return "OK"
                Case RadMessageStringID.RetryButton : Return "Retry"
                Case RadMessageStringID.YesButton : Return "Yes"
            End Select
            Return ""
        End Function
    End Class

    ''' <summary>The application's theme name, as chosen; it changes no colours.</summary>
    Public NotInheritable Class ThemeResolutionService
        Private Sub New()
        End Sub
        ''' <summary>
        ''' Setting ApplicationThemeName only stores the name in this stub, unlike Telerik, where it
        ''' applies that theme to every themable control.
        ''' </summary>
        Public Shared Property ApplicationThemeName As String = ""
    End Class

    ''' <summary>A key combination: modifier keys and the keys pressed with them.</summary>
    Partial Public Class RadShortcut
        Public ReadOnly Property Modifiers As Keys
        Public ReadOnly Property KeyMappings As Keys()
        Public Sub New(modifiers As Keys, ParamArray keyMappings As Keys())
            Me.Modifiers = modifiers
            Me.KeyMappings = keyMappings
        End Sub
        ''' <summary>As "Ctrl+L", "Alt+F6", "F1", "Ins".</summary>
        Public Function GetDisplayText() As String
            Dim parts As New List(Of String)
            If (Modifiers And Keys.Control) = Keys.Control Then parts.Add("Ctrl")
            If (Modifiers And Keys.Alt) = Keys.Alt Then parts.Add("Alt")
            If (Modifiers And Keys.Shift) = Keys.Shift Then parts.Add("Shift")
            Dim names = KeyMappings.Select(Function(k) KeyName(k))
            Return String.Join("+", parts.Concat({String.Join(",", names)}))
        End Function
        Private Shared Function KeyName(k As Keys) As String
            Select Case k
                Case Keys.Insert : Return "Ins"
                Case Keys.Delete : Return "Del"
                Case Keys.PageUp : Return "PgUp"
                Case Keys.PageDown : Return "PgDn"
                Case Keys.D0 To Keys.D9 : Return ChrW(AscW("0"c) + (k - Keys.D0))
            End Select
            Return k.ToString()
        End Function
    End Class

    Public Class ShortcutEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
        Public ReadOnly Property Shortcut As RadShortcut
        Public ReadOnly Property FocusedControl As Control
        Public Sub New(focusedControl As Control, shortcut As RadShortcut)
            Me.FocusedControl = focusedControl
            Me.Shortcut = shortcut
        End Sub
    End Class

    Public Class PartialShortcutEventArgs
        Inherits ShortcutEventArgs
        Public Sub New(focusedControl As Control, shortcut As RadShortcut)
            MyBase.New(focusedControl, shortcut)
        End Sub
    End Class

    Public Interface IShortcutProvider
        ReadOnly Property Shortcuts As RadShortcutCollection
        Sub OnShortcut(e As ShortcutEventArgs)
        Sub OnPartialShortcut(e As PartialShortcutEventArgs)
        Sub OnShortcutsChanged()
    End Interface

    ''' <summary>The shortcuts of a provider; a change calls the provider's OnShortcutsChanged.</summary>
    Partial Public Class RadShortcutCollection
        Inherits ObjectModel.Collection(Of RadShortcut)
        Private ReadOnly owner As IShortcutProvider
        Public Sub New(owner As IShortcutProvider)
            Me.owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadShortcut)
            MyBase.InsertItem(index, item)
            owner?.OnShortcutsChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            owner?.OnShortcutsChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            owner?.OnShortcutsChanged()
        End Sub
    End Class

    ''' <summary>Watches the application's key presses and calls OnShortcut of the providers whose shortcut was pressed.</summary>
    Public NotInheritable Class RadShortcutManager
        Implements IMessageFilter
        Public Shared ReadOnly Property Instance As New RadShortcutManager()
        Private ReadOnly providers As New List(Of IShortcutProvider)
        Private filtering As Boolean
        Private Sub New()
        End Sub
        Public Sub AddShortcutProvider(provider As IShortcutProvider)
            If providers.Contains(provider) Then Return
            providers.Add(provider)
            If Not filtering Then
                Application.AddMessageFilter(Me)
                filtering = True
            End If
        End Sub
        Public Sub RemoveShortcutProvider(provider As IShortcutProvider)
            providers.Remove(provider)
        End Sub
        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Const WM_KEYDOWN = &H100, WM_SYSKEYDOWN = &H104
            If m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN Then Return False
            Dim key = CType(m.WParam.ToInt64() And &HFFFF, Keys)
            If key = Keys.ControlKey OrElse key = Keys.ShiftKey OrElse key = Keys.Menu Then Return False
            Dim mods = Control.ModifierKeys
            Dim focused = Control.FromChildHandle(m.HWnd)
            For Each p In providers.ToArray()
                For Each s In p.Shortcuts.ToArray()
                    ' This stub matches only shortcuts with exactly one key mapping and never
                    ' calls OnPartialShortcut, unlike Telerik, which also handles key sequences
                    ' such as Ctrl+K followed by another key.
                    If s.Modifiers = mods AndAlso s.KeyMappings.Length = 1 AndAlso s.KeyMappings(0) = key Then
                        Dim e As New ShortcutEventArgs(focused, s)
                        p.OnShortcut(e)
                        If e.Handled Then Return True
                    End If
                Next
            Next
            Return False
        End Function
    End Class

    ''' <summary>Asks for the tool-tip text of an item.</summary>
    Public Class ToolTipTextNeededEventArgs
        Inherits EventArgs
        Public Property ToolTipText As String
        Public ReadOnly Property Item As Object
        Public Sub New(item As Object, toolTipText As String)
            Me.Item = item
            Me.ToolTipText = toolTipText
        End Sub
    End Class
    Public Delegate Sub ToolTipTextNeededEventHandler(sender As Object, e As ToolTipTextNeededEventArgs)

    ''' <summary>Asks for the screen tip of an item (set the item's ScreenTip).</summary>
    Public Class ScreenTipNeededEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As RadItem
        Public Sub New(item As RadItem)
            Me.Item = item
        End Sub
    End Class
    Public Delegate Sub ScreenTipNeededEventHandler(sender As Object, e As ScreenTipNeededEventArgs)

End Namespace

Namespace Telerik.WinControls.Localization
    ''' <summary>Holds the current provider of one kind of strings.</summary>
    Public NotInheritable Class LocalizationProvider(Of T As New)
        Private Shared _current As T
        Public Shared Property CurrentProvider As T
            Get
                If _current Is Nothing Then _current = New T()
                Return _current
            End Get
            Set(value As T)
                _current = value
            End Set
        End Property
    End Class
End Namespace

Namespace Telerik.WinControls.Themes
    ''' <summary>A theme component; adding one to a form changes no colours.</summary>
    Partial Public Class RadThemeComponentBase
        Inherits Component
        ''' <summary>The theme's name, as the controls' ThemeName takes it: "VisualStudio2012Dark", "Fluent".</summary>
        Public Overridable ReadOnly Property ThemeName As String
            Get
                Return [GetType]().Name.Replace("Theme", "")
            End Get
        End Property
    End Class
    Partial Public Class FluentTheme
        Inherits RadThemeComponentBase
    End Class
    Partial Public Class Office2007SilverTheme
        Inherits RadThemeComponentBase
    End Class
    Partial Public Class Office2007BlackTheme
        Inherits RadThemeComponentBase
    End Class
    Partial Public Class VisualStudio2012LightTheme
        Inherits RadThemeComponentBase
    End Class
    Partial Public Class VisualStudio2012DarkTheme
        Inherits RadThemeComponentBase
    End Class
End Namespace
