' Stand-in for Telerik UI for WinForms: the wizard, its pages, its command buttons and its events.
Namespace Telerik.WinControls.UI

    Public Class WizardPage
        Inherits LightVisualElement
        Public Property Title As String
        Public Property Header As String
        Public Property ContentArea As Panel
    End Class

    Public Class WizardWelcomePage
        Inherits WizardPage
    End Class

    Public Class WizardCompletionPage
        Inherits WizardPage
    End Class

    Public Class WizardCancelEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property SelectedPage As WizardPage
        Public ReadOnly Property NextPage As WizardPage
        Public Sub New(selectedPage As WizardPage, nextPage As WizardPage)
            Me.SelectedPage = selectedPage
            Me.NextPage = nextPage
        End Sub
    End Class

    Public Class SelectedPageChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PreviousPage As WizardPage
        Public ReadOnly Property SelectedPage As WizardPage
        Public Sub New(previousPage As WizardPage, selectedPage As WizardPage)
            Me.PreviousPage = previousPage
            Me.SelectedPage = selectedPage
        End Sub
    End Class

    Public Delegate Sub WizardCancelEventHandler(sender As Object, e As WizardCancelEventArgs)
    Public Delegate Sub SelectedPageChangedEventHandler(sender As Object, e As SelectedPageChangedEventArgs)

    ''' <summary>A command button of the wizard: an element that drives a real button and can be a form's accept or cancel button.</summary>
    Public Class WizardCommandAreaButtonElement
        Inherits LightVisualElement
        Implements IButtonControl
        Friend ReadOnly Button As New Button With {.AutoSize = True, .MinimumSize = New Size(75, 0)}
        Private _visibility As ElementVisibility = ElementVisibility.Visible
        Friend Shown As Boolean = True
        Friend Sub New(text As String)
            Me.Text = text
            Button.Text = text
            AddHandler Button.Click, Sub() PerformClick()
        End Sub

        Public Shadows Property Enabled As Boolean
            Get
                Return Button.Enabled
            End Get
            Set(value As Boolean)
                Button.Enabled = value
                MyBase.Enabled = value
            End Set
        End Property

        Public Shadows Property Visibility As ElementVisibility
            Get
                Return _visibility
            End Get
            Set(value As ElementVisibility)
                _visibility = value
                Sync()
            End Set
        End Property

        Friend Sub Sync()
            Button.Visible = Shown AndAlso _visibility = ElementVisibility.Visible
        End Sub

        Public Property DialogResult As DialogResult Implements IButtonControl.DialogResult

        Public Sub NotifyDefault(value As Boolean) Implements IButtonControl.NotifyDefault
            Button.NotifyDefault(value)
        End Sub

        Public Overrides Sub PerformClick() Implements IButtonControl.PerformClick
            If Button.Enabled Then MyBase.PerformClick()
        End Sub
    End Class

    ''' <summary>Shows one page's content area at a time, with a header and Back / Next / Finish / Cancel / Help buttons.</summary>
    Public Class RadWizard
        Inherits UserControl
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private ReadOnly tree As ComponentThemableElementTree
        Private ReadOnly headerLabel As New Label With {.Dock = DockStyle.Top, .Height = 44, .Padding = New Padding(8, 4, 8, 4), .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly sideImage As New PictureBox With {.Dock = DockStyle.Left, .Width = 164, .SizeMode = PictureBoxSizeMode.CenterImage}
        Private ReadOnly commands As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(4)}
        Private _selected As WizardPage

        Public ReadOnly Property Pages As New List(Of WizardPage)
        Public Property WelcomePage As WizardWelcomePage
        Public Property CompletionPage As WizardCompletionPage
        Public Property WelcomeImage As Image
        Public Property CompletionImage As Image
        ''' <summary>
        ''' PageHeaderIcon is stored but never drawn in this stub, unlike Telerik, which shows it in
        ''' the header of the inner pages.
        ''' </summary>
        Public Property PageHeaderIcon As Image
        ''' <summary>
        ''' ThemeName is only stored in this stub and changes nothing on screen; in Telerik, setting
        ''' it applies that theme to the wizard.
        ''' </summary>
        Public Property ThemeName As String
        Public ReadOnly Property HelpButton As New WizardCommandAreaButtonElement("Help")
        Public ReadOnly Property BackButton As New WizardCommandAreaButtonElement("< Back")
        Public ReadOnly Property NextButton As New WizardCommandAreaButtonElement("Next >")
        Public ReadOnly Property FinishButton As New WizardCommandAreaButtonElement("Finish")
        Public ReadOnly Property CancelButton As New WizardCommandAreaButtonElement("Cancel")

        Public Event [Next] As WizardCancelEventHandler
        Public Event Back As WizardCancelEventHandler
        Public Event Finish As EventHandler
        Public Event Cancel As EventHandler
        Public Event Help As EventHandler
        Public Event SelectedPageChanged As SelectedPageChangedEventHandler

        Public Sub New()
            tree = New ComponentThemableElementTree(Me)
            For Each b In {CancelButton, FinishButton, NextButton, BackButton, HelpButton}
                commands.Controls.Add(b.Button)
            Next
            Controls.Add(sideImage)
            Controls.Add(headerLabel)
            Controls.Add(commands)
            AddHandler NextButton.Click, Sub() GoBy(+1, NextButton)
            AddHandler BackButton.Click, Sub() GoBy(-1, BackButton)
            AddHandler FinishButton.Click, Sub() RaiseEvent Finish(Me, EventArgs.Empty)
            AddHandler CancelButton.Click, Sub() RaiseEvent Cancel(Me, EventArgs.Empty)
            AddHandler HelpButton.Click, Sub() RaiseEvent Help(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property ElementTree As ComponentThemableElementTree
            Get
                Return tree
            End Get
        End Property

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return tree.RootElement
            End Get
        End Property

        Public Function GetChildAt(index As Integer) As RadElement
            Return tree.RootElement.GetChildAt(index)
        End Function

        Public Property SelectedPage As WizardPage
            Get
                Return _selected
            End Get
            Set(value As WizardPage)
                If value Is _selected Then Return
                Dim previous = _selected
                _selected = value
                ShowPage()
                RaiseEvent SelectedPageChanged(Me, New SelectedPageChangedEventArgs(previous, value))
            End Set
        End Property

        Private Sub GoBy(stepBy As Integer, source As WizardCommandAreaButtonElement)
            Dim i = Pages.IndexOf(_selected) + stepBy
            Dim target = If(i >= 0 AndAlso i < Pages.Count, Pages(i), Nothing)
            Dim e As New WizardCancelEventArgs(_selected, target)
            If source Is NextButton Then RaiseEvent [Next](Me, e) Else RaiseEvent Back(Me, e)
            If Not e.Cancel AndAlso target IsNot Nothing Then SelectedPage = target
        End Sub

        Private Sub ShowPage()
            Dim p = _selected
            For Each page In Pages
                If page.ContentArea IsNot Nothing Then page.ContentArea.Visible = page Is p
            Next
            If p Is Nothing Then Return
            If p.ContentArea IsNot Nothing Then
                p.ContentArea.Dock = DockStyle.Fill
                p.ContentArea.BringToFront()
            End If
            Dim isEnd = TypeOf p Is WizardCompletionPage
            Dim isOuter = isEnd OrElse TypeOf p Is WizardWelcomePage
            sideImage.Image = If(isEnd, CompletionImage, WelcomeImage)
            sideImage.Visible = isOuter AndAlso sideImage.Image IsNot Nothing
            headerLabel.Visible = Not isOuter
            headerLabel.Text = p.Title & If(String.IsNullOrEmpty(p.Header), "", vbCrLf & p.Header)
            NextButton.Shown = Not isEnd
            FinishButton.Shown = isEnd
            BackButton.Shown = Pages.IndexOf(p) > 0
            For Each b In {HelpButton, BackButton, NextButton, FinishButton, CancelButton}
                b.Sync()
            Next
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            If _selected Is Nothing AndAlso Pages.Count > 0 Then SelectedPage = Pages(0) Else ShowPage()
        End Sub
    End Class

End Namespace
