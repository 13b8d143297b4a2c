Imports CyteTro.API
Imports CyteTro.LoginService.Forms
''' <summary>
''' Contract for authentication. LoginAsync and VerifyOTPAsync both return Row(Of LoginResult).
''' VerifyOTPAsync takes the same LoginModel plus the OTP code, so the caller must keep the
''' LoginModel from the login step to pass again. SignUpAsync, VerifyAccountAsync and
''' ResendVerificationTokenAsync return Row(Of Dummy), so only the outcome or MESSAGE is meaningful.
''' Dispose and UpdateToken have the same signatures as on the other service interfaces.
''' </summary>
Public Interface ILoginService

#Region "  Variables  "

#End Region

#Region "  Methods  "

    ''' <summary>
    ''' Disposes the http client
    ''' </summary>
    Sub Dispose()

    ''' <summary>
    ''' Will update the access token to be send to server
    ''' </summary>
    ''' <param name="value"></param>
    Sub UpdateToken(value As String)

    ''' <summary>
    ''' This method should be the first one called before querying other methods of the API. Accepts credentials and returns an access token and logged-in user info.
    ''' </summary>
    ''' <param name="Model">LoginModel</param>
    ''' <returns>
    ''' If the login is completed successfully, the result will contain the user information with his/her access token. Otherwise, the result will be a corresponding MESSAGE.
    ''' </returns>
    Function LoginAsync(Model As LoginModel) As Task(Of Row(Of LoginResult))
    ''' <summary>
    ''' To verify OTP CODE and get Access TOKEN
    ''' </summary>
    ''' <param name="Model">model</param>
    ''' <param name="code">OTP code</param>
    ''' <returns>
    ''' If the login is completed successfully, the result will contain the user information with his/her access token. Otherwise, the result will be a corresponding MESSAGE.
    ''' </returns>
    Function VerifyOTPAsync(Model As LoginModel, code As String) As Task(Of Row(Of LoginResult))

    ''' <summary>
    ''' This method should be the first one called before querying other methods of the API. To logout and revoke the access token provided.
    ''' </summary>

    ''' <returns>
    ''' If the logout is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </returns>
    Function LogoutAsync() As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To check if the access token provided is valid and belongs to a valid user with enough permissions to access API.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns>
    ''' If the SP runs successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </returns>
    Function VerifyAccountAsync(model As VerifyAccountModel) As Task(Of Row(Of Dummy))


    ''' <summary>
    ''' This endpoint can be used to create new users
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns>
    ''' If there is no error occurred, the result will contain DATA with the inserted device information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </returns>
    Function SignUpAsync(model As SignUpModel) As Task(Of Row(Of Dummy))


    ''' <summary>
    ''' To resend new verification token to the email.
    ''' </summary>
    ''' <param name="email">String</param>
    ''' <returns>
    ''' If there is no error occurred, the result will contain DATA with a new verification token. Otherwise, the result will be a corresponding MESSAGE.
    ''' </returns>
    Function ResendVerificationTokenAsync(email As String) As Task(Of Row(Of Dummy))

#End Region


End Interface
