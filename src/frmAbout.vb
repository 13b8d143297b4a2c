Public Class frmAbout


#Region "Constructor"

    Private loadedLogo As Image

    Public Sub New()

        ' Returns before InitializeComponent when settings or broker are missing, so the form then
        ' has no controls.
        If systemSettings Is Nothing OrElse SelectedBroker Is Nothing Then
            Exit Sub
        End If

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' The email and website blocks are added only when the setting is not empty, each after a
        ' blank line and a caption line.
        Dim description As String = "© Northwind Systems. All rights reserved." & vbCrLf & vbCrLf &
                                    "This program is protected by International copyright laws." & vbCrLf & vbCrLf &
                                    "Northwind Trader Mothership Software." & vbCrLf & vbCrLf &
                                    "Version " & AssemblyVersion & IIf(systemSettings.ArkEmail = "", "", vbCrLf & vbCrLf & "Email: " & vbCrLf & vbCrLf & systemSettings.ArkEmail) _
                                  & IIf(systemSettings.ArkWebsite = "", "", vbCrLf & vbCrLf & "Website: " & vbCrLf & vbCrLf & systemSettings.ArkWebsite)

        ' Runs after InitializeComponent so a logo file replaces the designer's Login resource
        ' image.
        SetCompanyLogo()

        Me.Text = String.Format(My.Resources.GeneralStrings.About & " {0}", SelectedBroker.CompanyName)
        Me.radLabelCompanyName.Text = SelectedBroker.CompanyName
        Me.radLabelVersion.Text = String.Format("{0}", AssemblyVersion)
        Me.lblWebsite.Text = SelectedBroker.CompanyWebsite
        Me.lblEmail.Text = SelectedBroker.CompanyEmail
        Me.radLabelAddress.Text = SelectedBroker.CompanyAddress
        Me.radTextBoxDescription.Text = description
        ' Each value and its caption are shown or hidden together. VB compares Nothing as equal to
        ' an empty string, so a missing value also hides both.
        Me.lblWebsite.Visible = SelectedBroker.CompanyWebsite <> String.Empty
        Me.lblWebsiteDesc.Visible = SelectedBroker.CompanyWebsite <> String.Empty
        Me.lblEmail.Visible = SelectedBroker.CompanyEmail <> String.Empty
        Me.lblEmailDesc.Visible = SelectedBroker.CompanyEmail <> String.Empty
        Me.radLabelAddress.Visible = SelectedBroker.CompanyAddress <> String.Empty
        Me.lblAddressDesc.Visible = SelectedBroker.CompanyAddress <> String.Empty


    End Sub

    ''' <summary>
    ''' The about logo wins over the login logo; if neither file exists the designer's Login image
    ''' stays. The file is read into an in-memory copy, so it is not kept open.
    ''' </summary>
    Public Sub SetCompanyLogo()
        Dim previousLogo As Image = loadedLogo
        If System.IO.File.Exists(aboutLogoPath) Then
            loadedLogo = LoadLogoCopy(aboutLogoPath)
            Me.logoPictureBox.BackgroundImage = loadedLogo
        ElseIf System.IO.File.Exists(loginLogoPath) Then
            loadedLogo = LoadLogoCopy(loginLogoPath)
            Me.logoPictureBox.BackgroundImage = loadedLogo
        End If
        If previousLogo IsNot Nothing AndAlso previousLogo IsNot loadedLogo Then
            previousLogo.Dispose()
        End If
    End Sub

    Private Sub frmAbout_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If loadedLogo IsNot Nothing Then
            loadedLogo.Dispose()
            loadedLogo = Nothing
        End If
    End Sub

    Public Overloads Sub ShowForm(ByVal owner As IWin32Window)
        ' Shows the form only when it is hidden, so repeated calls leave an open dialog as it is.
        If Not Me.Visible Then
            Me.Show(owner)
        End If
    End Sub

#End Region

#Region "Assembly Attribute Accessors"

    ''' <summary>
    ''' Only the first Title attribute is used; with none or an empty title, the assembly file name
    ''' from CodeBase is returned.
    ''' </summary>
    Public ReadOnly Property AssemblyTitle() As String
        Get
            ' Obtiene todos los atributos Title del ensamblado actual
            Dim attributes() As Object = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(GetType(System.Reflection.AssemblyTitleAttribute), False)
            ' Si hay al menos un atributo Title...
            If attributes.Length > 0 Then
                ' Selecciona el primer atributo
                Dim titleAttribute As System.Reflection.AssemblyTitleAttribute = _
                    CType(attributes(0), System.Reflection.AssemblyTitleAttribute)
                ' Si no es una cadena vacía, devuelve su valor
                If titleAttribute.Title <> "" Then
                    Return titleAttribute.Title
                End If
            End If
            ' Si no hay ningún atributo Title o el valor del atributo era una
            ' cadena vacía, devuelve el nombre sin extensión de module
            Return System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().CodeBase)
        End Get
    End Property

    Public ReadOnly Property AssemblyDescription() As String
        Get
            ' Obtiene todos los atributos Description del ensamblado actual
            Dim attributes() As Object = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(GetType(System.Reflection.AssemblyDescriptionAttribute), False)
            ' Si no hay ningún atributo Description, devuelve una cadena vacía
            If attributes.Length = 0 Then
                Return ""
            End If
            ' Si hay un atributo Description, devuelve su valor
            Return CType(attributes(0), System.Reflection.AssemblyDescriptionAttribute).Description
        End Get
    End Property

    Public ReadOnly Property AssemblyProduct() As String
        Get
            ' Obtiene todos los atributos Product del ensamblado actual
            Dim attributes() As Object = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(GetType(System.Reflection.AssemblyProductAttribute), False)
            ' Si no hay ningún atributo Product, devuelve una cadena vacía
            If attributes.Length = 0 Then
                Return ""
            End If
            ' Si hay un atributo Product, devuelve su valor
            Return CType(attributes(0), System.Reflection.AssemblyProductAttribute).Product
        End Get
    End Property

    Public ReadOnly Property AssemblyCopyright() As String
        Get
            ' Obtiene todos los atributos Copyright del ensamblado actual
            Dim attributes() As Object = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(GetType(System.Reflection.AssemblyCopyrightAttribute), False)
            ' Si no hay ningún atributo Copyright, devuelve una cadena vacía
            If attributes.Length = 0 Then
                Return ""
            End If
            ' Si hay un atributo Copyright, devuelve su valor
            Return CType(attributes(0), System.Reflection.AssemblyCopyrightAttribute).Copyright
        End Get
    End Property

    Public ReadOnly Property AssemblyCompany() As String
        Get
            ' Obtiene todos los atributos Company del ensamblado actual
            Dim attributes() As Object = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(GetType(System.Reflection.AssemblyCompanyAttribute), False)
            ' Si no hay ningún atributo Company, devuelve una cadena vacía
            If attributes.Length = 0 Then
                Return ""
            End If
            ' Si hay un atributo Company, devuelve su valor
            Return CType(attributes(0), System.Reflection.AssemblyCompanyAttribute).Company
        End Get
    End Property

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' The button's Cancel DialogResult closes only a modal dialog, so Close is needed when the
    ''' form is shown modeless through ShowForm.
    ''' </summary>
    Private Sub okRadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okRadButton.Click
        Me.Close()
    End Sub

    Private Sub lblWebsite_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWebsite.LinkClicked

        ' The link text itself is passed to StartProcess; any failure is swallowed and the dialog
        ' stays open with no message.
        Try
            Dim url As String = Me.lblWebsite.Text
            Call StartProcess(url)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblEmail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEmail.LinkClicked

        Try
            ' The e-mail text carries no scheme, so mailto: is prefixed here.
            Dim address As String = String.Format("mailto:{0}", Me.lblEmail.Text)
            StartProcess(address)

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
