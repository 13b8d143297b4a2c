Public NotInheritable Class frmSplash
    Sub New()
        ' Settings are loaded before the controls are built, so the Load handler can already read
        ' systemSettings.
        LoadSystemSettings("")
        InitializeComponent()
    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim AKcopyright As String = ""
        ' The title falls back from the settings company name, to the assembly title, to the
        ' assembly file name without extension.
        If Not systemSettings Is Nothing AndAlso systemSettings.CompanyName <> "" Then
            Me.ApplicationTitle.Text = systemSettings.CompanyName
        ElseIf My.Application.Info.Title <> "" Then
            Me.ApplicationTitle.Text = My.Application.Info.Title
        Else
            Me.ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        If Not systemSettings Is Nothing Then
            ' The email and website lines are appended only when their settings are non-empty.
            AKcopyright = "© Northwind Systems Ltd. " & Year(Now) & ". " & "All rights reserved." & vbCrLf & "This program is protected by International copyright laws." & vbCrLf & "Northwind Trader Mothership Software. Version " & AssemblyVersion & IIf(systemSettings.ArkEmail = "", "", vbCrLf & "Email: " & systemSettings.ArkEmail) & IIf(systemSettings.ArkWebsite = "", "", vbCrLf & "Website: " & systemSettings.ArkWebsite)
        End If

        ' AKcopyright stays empty only when systemSettings is Nothing, which leaves a short
        ' one-line notice.
        If AKcopyright = "" Then
            Me.Copyright.Text = "© Northwind Systems Ltd. " & Year(Now)
        Else
            Me.Copyright.Text = AKcopyright
        End If
        SetCompanyLogo()
    End Sub


    Public Sub SetCompanyLogo()
        ' Splash logo wins over login logo; with neither file, the built-in image stays.
        ' The file is read into an in-memory copy, so it is not kept open.
        Dim logoPath As String = If(IO.File.Exists(splashLogoPath), splashLogoPath, loginLogoPath)
        If IO.File.Exists(logoPath) Then
            logoPictureBox.BackgroundImage = LoadLogoCopy(logoPath)
        End If

        ' The window icon is replaced only when the desktopIcon file exists.
        If IO.File.Exists(desktopIcon) Then
            Dim nIcon As Icon = New Icon(desktopIcon)
            Me.Icon = nIcon
        End If
    End Sub
End Class
