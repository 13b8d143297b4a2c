''' <summary>
''' Holds a profile-update request that Newtonsoft.Json serializes, where every property is an
''' optional string whose key is left out of the JSON while it is Nothing. Because of that, one
''' instance can carry only contact details or only a password change. The passwords come in three
''' old, new and confirm triplets: main, second and investor. Dispose only marks the instance as
''' disposed.
''' </summary>
Public Class UpdateUserProfileModel
    Implements IDisposable


    ''' <summary>
    ''' An empty string is not null, so it is still written, giving "address":"" rather than
    ''' dropping the key.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("address", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Address As String

    ''' <summary>
    ''' Confirm fields are serialized exactly as set; nothing in this class compares them with the
    ''' matching New fields.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("confirmPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property ConfirmPassword As String

    <Newtonsoft.Json.JsonProperty("confirmSecondPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property ConfirmSecondPassword As String


    <Newtonsoft.Json.JsonProperty("confirmInvestorPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property ConfirmInvestorPassword As String

    <Newtonsoft.Json.JsonProperty("country", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Country As String

    <Newtonsoft.Json.JsonProperty("email", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Email As String

    <Newtonsoft.Json.JsonProperty("firstName", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property FirstName As String

    <Newtonsoft.Json.JsonProperty("lastName", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property LastName As String

    <Newtonsoft.Json.JsonProperty("mobile", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Mobile As String

    ''' <summary>
    ''' Each New password pairs with the Old and Confirm fields of the same kind; for example,
    ''' NewInvestorPassword goes with OldInvestorPassword and ConfirmInvestorPassword.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("newPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property NewPassword As String

    <Newtonsoft.Json.JsonProperty("newSecondPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property NewSecondPassword As String

    <Newtonsoft.Json.JsonProperty("newInvestorPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property NewInvestorPassword As String

    <Newtonsoft.Json.JsonProperty("oldPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property OldPassword As String

    <Newtonsoft.Json.JsonProperty("oldSecondPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property OldSecondPassword As String

    <Newtonsoft.Json.JsonProperty("oldInvestorPassword", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property OldInvestorPassword As String

    <Newtonsoft.Json.JsonProperty("telephonePass", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property TelephonePass As String

    <Newtonsoft.Json.JsonProperty("username", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Username As String

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' This only sets the flag; the string fields hold nothing to release, so the disposing
    ''' argument goes unused.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region

End Class
