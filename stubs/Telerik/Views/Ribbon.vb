' Stand-in for Telerik UI for WinForms: the ribbon bar, its tabs and groups, drop-down buttons and screen tips.
Namespace Telerik.WinControls.UI

    Public Enum RibbonLayout
        [Default]
        Simplified
    End Enum

    Public Enum ChunkVisibilityState
        Expanded
        NoText
        SmallImages
        Collapsed
    End Enum

    Public Enum DropDownButtonArrowPosition
        Left
        Right
        Top
        Bottom
    End Enum

    Public Class ItemVisiblityStateChangingEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property NextVisibilityState As ChunkVisibilityState
        Public Sub New(nextState As ChunkVisibilityState)
            NextVisibilityState = nextState
        End Sub
    End Class

    Public Delegate Sub ItemVisiblityStateChangingEventHandler(sender As Object, args As ItemVisiblityStateChangingEventArgs)

    ''' <summary>A tab of the ribbon; its Items are the groups.</summary>
    Public Class RibbonTab
        Inherits RadItem
        Public ReadOnly Property Items As New RadItemOwnerCollection(Me)
        Public Property IsSelected As Boolean
        Public Property AutoEllipsis As Boolean
        Public Property UseMnemonic As Boolean
        Public Property BorderBottomColor As Color
        Public Property TextRenderingHint As Drawing.Text.TextRenderingHint
        Public Property DisabledTextRenderingHint As Drawing.Text.TextRenderingHint
    End Class

    ''' <summary>A captioned group of buttons on a ribbon tab.</summary>
    Public Class RadRibbonBarGroup
        Inherits LightVisualElement
        Public ReadOnly Property Items As New RadItemOwnerCollection(Me)
        Public Property EnableFocusBorderAnimation As Boolean
    End Class

    Public Class RadRibbonBarButtonGroup
        Inherits RadRibbonBarGroup
    End Class

    ''' <summary>A button that drops down a menu of its Items.</summary>
    Public Class RadDropDownButtonElement
        Inherits LightVisualElement
        Public ReadOnly Property DropDownMenu As RadDropDownMenu
        Public Sub New()
            DropDownMenu = New RadDropDownMenu(New RadItemOwnerCollection(Me))
        End Sub
        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return DropDownMenu.Items
            End Get
        End Property
        Public Property ArrowButtonMinSize As Size
        Public Property ArrowPosition As DropDownButtonArrowPosition = DropDownButtonArrowPosition.Right
        Public Property DropDownDirection As RadDirection = RadDirection.Down
        Public Property ExpandArrowButton As Boolean
    End Class

    Public Class RadSplitButtonElement
        Inherits RadDropDownButtonElement
    End Class

    ''' <summary>A button control that drops down a menu of its Items.</summary>
    Public Class RadDropDownButton
        Inherits Button
        Implements ISupportInitialize
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property DropDownButtonElement As New RadDropDownButtonElement()
        ''' <summary>
        ''' SvgImageXml and ThemeName are stored but never read, whereas Telerik draws the SVG image
        ''' and applies the theme.
        ''' </summary>
        Public Property SvgImageXml As String
        Public Property ThemeName As String
        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return DropDownButtonElement.Items
            End Get
        End Property
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            DropDownButtonElement.DropDownMenu.Show(Me, New Point(0, Height))
        End Sub
    End Class

    Public Class RibbonLocalizationSettings
        Public Property LayoutModeText As String
    End Class

    ''' <summary>The exit and options buttons of the start menu.</summary>
    Public Class RadMenuButtonItem
        Inherits RadItem
        Public ReadOnly Property ButtonElement As New RadButtonElement()
    End Class

    Public Class RadApplicationMenuButtonElement
        Inherits RadItem
        Public Property ShowTwoColumnDropDownMenu As Boolean
    End Class

    Public Class RadRibbonBarElement
        Inherits RadItem
        Public Event ItemVisiblityStateChanging As ItemVisiblityStateChangingEventHandler
        Public ReadOnly Property LayoutModeTextElement As New LightVisualElement()
        Public ReadOnly Property ApplicationButtonElement As New RadApplicationMenuButtonElement()
        Friend Function AskVisibility(group As RadElement, state As ChunkVisibilityState) As Boolean
            Dim e As New ItemVisiblityStateChangingEventArgs(state)
            RaiseEvent ItemVisiblityStateChanging(group, e)
            Return Not e.Cancel
        End Function
    End Class

    ''' <summary>The ribbon: a start button and quick access buttons above one tab page per ribbon tab,
    ''' each page showing its groups and their buttons.</summary>
    Public Class RadRibbonBar
        Inherits Panel
        Implements ISupportInitialize
        Private ReadOnly tabs As New TabControl() With {.Dock = DockStyle.Fill}
        Private ReadOnly topBar As New FlowLayoutPanel() With {.Dock = DockStyle.Top, .Height = 30, .WrapContents = False}
        Private ReadOnly startButton As New Button() With {.Width = 40, .Height = 26}
        Private _layout As RibbonLayout = RibbonLayout.Default
        Private built As Boolean
        Public ReadOnly Property RibbonBarElement As New RadRibbonBarElement()
        Public ReadOnly Property CommandTabs As New RadItemOwnerCollection(RibbonBarElement)
        Public ReadOnly Property QuickAccessToolBarItems As New RadItemOwnerCollection(RibbonBarElement)
        Private ReadOnly startMenu As New RadDropDownMenu(New RadItemOwnerCollection(RibbonBarElement))
        ''' <summary>
        ''' Neither button is ever added to the start menu here, whereas Telerik shows them at the
        ''' foot of the application menu.
        ''' </summary>
        Public ReadOnly Property ExitButton As New RadMenuButtonItem()
        Public ReadOnly Property OptionsButton As New RadMenuButtonItem()
        Public ReadOnly Property LocalizationSettings As New RibbonLocalizationSettings()
        Public Property ShowLayoutModeButton As Boolean
        Public Property SimplifiedHeight As Integer
        Public Property ThemeName As String

        Public Sub New()
            Dock = DockStyle.Top
            Height = 160
            Controls.Add(tabs)
            Controls.Add(topBar)
            topBar.Controls.Add(startButton)
            AddHandler startButton.Click, Sub() startMenu.Show(startButton, New Point(0, startButton.Height))
        End Sub

        Public ReadOnly Property StartMenuItems As RadItemOwnerCollection
            Get
                Return startMenu.Items
            End Get
        End Property

        Public Property StartButtonImage As Image
            Get
                Return startButton.Image
            End Get
            Set(value As Image)
                ' The getter then returns this 24-by-24 copy, not the image that was set, unlike
                ' Telerik, which returns the assigned image.
                startButton.Image = If(value Is Nothing, Nothing, New Bitmap(value, 24, 24))
            End Set
        End Property

        Public Property LayoutMode As RibbonLayout
            Get
                Return _layout
            End Get
            Set(value As RibbonLayout)
                If value = _layout Then Return
                _layout = value
                Dim showText = value = RibbonLayout.Default
                ' Simplified only raises the NoText question for each group and drops the answers.
                ' SimplifiedHeight and ShowLayoutModeButton are never read, whereas Telerik
                ' rearranges the ribbon into its simplified row.
                If Not showText Then
                    For Each t In CommandTabs.OfType(Of RibbonTab)()
                        For Each g In t.Items
                            RibbonBarElement.AskVisibility(g, ChunkVisibilityState.NoText)
                        Next
                    Next
                End If
                ' The height stays: the groups keep their buttons as they are, which a shorter ribbon would hide.
            End Set
        End Property

        ''' <summary>Builds the pages from the tabs, groups and items once they are all given.</summary>
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            ' The pages are built once, at first creation, so tabs, groups or items added later
            ' never appear, whereas Telerik shows such changes at once.
            If built Then Return
            built = True
            For Each q In QuickAccessToolBarItems
                Dim b = ElementMirror.ControlFor(q)
                CType(b, ButtonBase).TextImageRelation = TextImageRelation.ImageBeforeText
                topBar.Controls.Add(b)
            Next
            For Each t In CommandTabs.OfType(Of RibbonTab)()
                Dim page As New TabPage(t.Text) With {.Tag = t}
                Dim flow As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
                page.Controls.Add(flow)
                For Each g In t.Items
                    Dim box As New GroupBox() With {.Text = g.Text, .Tag = g}
                    Dim inner As New FlowLayoutPanel() With {.Location = New Point(4, 16), .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False}
                    box.Controls.Add(inner)
                    AddHandler inner.SizeChanged, Sub() box.Size = inner.Size + New Size(10, 22) ' the group fits the buttons it shows
                    For Each i In CType(g, RadRibbonBarGroup).Items
                        inner.Controls.Add(ElementMirror.ControlFor(i))
                    Next
                    box.Size = inner.PreferredSize + New Size(10, 22)
                    flow.Controls.Add(box)
                Next
                tabs.TabPages.Add(page)
                If t.IsSelected Then tabs.SelectedTab = page
            Next
            AddHandler tabs.SelectedIndexChanged, Sub()
                                                      For Each p As TabPage In tabs.TabPages
                                                          CType(p.Tag, RibbonTab).IsSelected = p Is tabs.SelectedTab
                                                      Next
                                                  End Sub
            ElementMirror.Watch(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class RadRibbonForm
        ''' <summary>The ribbon bar among the form's controls.</summary>
        Public ReadOnly Property RibbonBar As RadRibbonBar
            Get
                Return Controls.OfType(Of RadRibbonBar)().FirstOrDefault()
            End Get
        End Property
    End Class

End Namespace
