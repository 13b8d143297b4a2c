' Wraps a set of server endpoints for two-factor setup, amount units, mail listing and bodies,
' public settings, accepting terms and user detail reports. Every method here follows the same
' path: it appends a path and optional query to the shared _url, sends it through RestClient with
' a label equal to the method's own name, and converts the RawApiResponse with Get into the
' expected Row or MultiRows type. Any exception is passed to AddLog as an error and the method
' returns Nothing, so callers must check for Nothing instead of catching exceptions.
Imports System.Net.Http
Imports Newtonsoft.Json
Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService, IDisposable

    'TOTP
#Region "TOTP"
    Public Async Function Update2FAAsync(isEnable As Boolean) As Task(Of Row(Of Update2FAResult)) Implements IAdminService.Update2FAAsync
        Try
            ' The Boolean is formatted with its default ToString, so passing True produces
            ' "/user/update2FA?twoFactorAuthenticationEnabled=True" with a capitalised value.
            Dim url As String = _url & String.Format("/user/update2FA?twoFactorAuthenticationEnabled={0}", isEnable)

            ' The request is a PUT with no body; the only data sent is the flag in the query
            ' string.
            Dim rawResponse As RawApiResponse = Await RestClient.Put(url, Nothing, False, "Update2FAAsync")
            Return rawResponse.Get(Of Row(Of Update2FAResult))
        Catch ex As Exception
            ' Errors thrown by building the URL, sending the request or converting the response
            ' are logged here and turned into Nothing rather than propagating.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function VerifyUpdate2FAAsync(otpCode As String) As Task(Of Row(Of Dummy)) Implements IAdminService.VerifyUpdate2FAAsync
        Try
            ' The one-time code goes into the query string as "code" through GetQueryParameters.
            ' The route uses the "/user/api/v1" prefix, unlike the update call above.
            Dim url As String = _url & "/user/api/v1/enabled2FA" & GetQueryParameters(
                                                  "code", otpCode)
            ' The request is a POST with no body; the code is carried only in the URL.
            Dim rawResponse As RawApiResponse = Await RestClient.Post(url, Nothing, False, "VerifyUpdate2FAAsync")
            Return rawResponse.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region

    Public Async Function GetAmountUnitsAsync() As Threading.Tasks.Task(Of MultiRows(Of AmountUnit)) Implements IAdminService.GetAmountUnitsAsync
        Try
            ' No query parameters are sent, so the whole list the server returns is deserialised
            ' into MultiRows.
            Dim url As String = _url & "/amountUnit"
            Dim rawResponse As RawApiResponse = Await RestClient.Get(url, False, "GetAmountUnitsAsync")
            Return rawResponse.Get(Of MultiRows(Of AmountUnit))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetMailsAsync(FromDate As DateTime, ToDate As DateTime) As Threading.Tasks.Task(Of MultiRows(Of Mail)) Implements IAdminService.GetMailsAsync
        Try
            ' Both bounds are formatted for the server through the same FormatSystemDateTime
            ' settings, so the two values share one format.
            Dim url As String = _url & "/email" & GetQueryParameters(
                                                    "fromDate", mGeneral.FormatSystemDateTime(FromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                                    "toDate", mGeneral.FormatSystemDateTime(ToDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True))

            Dim rawResponse As RawApiResponse = Await RestClient.Get(url, False, "GetMailsAsync")
            Return rawResponse.Get(Of MultiRows(Of Mail))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetMailBodyAsync(mailId As Long) As Threading.Tasks.Task(Of Row(Of Mail)) Implements IAdminService.GetMailBodyAsync
        Try
            ' The id is placed directly in the path, so mailId 42 requests "/email/42", and the
            ' reply is read as a single Row.
            Dim url As String = _url & String.Format("/email/{0}", mailId)

            Dim rawResponse As RawApiResponse = Await RestClient.Get(url, False, "GetMailBodyAsync")
            Return rawResponse.Get(Of Row(Of Mail))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetSpacestationSettingsAsync() As Threading.Tasks.Task(Of MultiRows(Of SpacestationSetting)) Implements IAdminService.GetSpacestationSettingsAsync
        Try
            ' The public settings are fetched with a plain GET and no query parameters.
            Dim url As String = _url & "/publicSettings"
            'Get the response from the server
            Dim rawResponse As RawApiResponse = Await RestClient.Get(url, False, "GetSpacestationSettingsAsync")
            Return rawResponse.Get(Of MultiRows(Of SpacestationSetting))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function AcceptTermsAsync() As Task(Of Row(Of Dummy)) Implements IAdminService.AcceptTermsAsync
        Try
            Dim url As String = _url & "/user/acceptTerms"

            ' As with the two-factor update, this is a PUT with no body.
            Dim rawResponse As RawApiResponse = Await RestClient.Put(url, Nothing, False, "AcceptTermsAsync")
            Return rawResponse.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetUsersDetailsReportAsync(userId As List(Of Long)) As Task(Of MultiRows(Of UsersDetailsReportItem)) Implements IAdminService.GetUsersDetailsReportAsync
        Try
            ' The ids are joined with commas into one path segment, so {3, 7} becomes
            ' "/report/users/details/3,7". An empty list leaves a trailing slash. A null list
            ' makes String.Join throw, and the catch below returns Nothing.
            Dim url As String = _url & String.Format("/report/users/details/{0}", String.Join(",", userId))
            'Get the response from the server
            Dim rawResponse As RawApiResponse = Await RestClient.Get(url, False, "GetUsersDetailsReportAsync")
            Return rawResponse.Get(Of MultiRows(Of UsersDetailsReportItem))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
End Class
