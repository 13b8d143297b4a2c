' Wraps the credit-loan, cash-delivery and pending-position endpoints of the web API as async
' members of AdminService. Each method joins _url with a route, sends the request through
' RestClient and turns the response into a MultiRows or Row wrapper with Get(Of T). Read methods
' use GET, while write methods serialize their model to JSON with Newtonsoft and send it as the
' body of a POST, PUT or DELETE. Any exception is logged through mGeneral.AddLog and the method
' returns Nothing, so callers test for Nothing instead of catching. The methods share only _url
' and RestClient and need no call order.
Imports System.Net.Http
Imports System.Runtime.CompilerServices
Imports CyteTro.WebApi
Imports Newtonsoft.Json
Imports Telerik.WinControls.Export
Imports Telerik.WinControls.UI.Export

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService, IDisposable

#Region "CreditLoan"
    ''' <summary>
    ''' Sends the reject model by PUT to a separate route from UpdateCreditLoanAsync, and passes
    ''' False where the update passes True.
    ''' </summary>
    Public Async Function RejectCreditLoanAsync(model As RejectCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult)) Implements IAdminService.RejectCreditLoanAsync
        Try
            Dim address = String.Concat(_url, "/creditLoan/reject")

            ' ConfigureAwait(False) means the rest of the method may run off the caller's
            ' synchronization context, so nothing after the Await may touch UI controls.
            Dim result = Await RestClient.Put(address, JsonConvert.SerializeObject(model), False, NameOf(Me.RejectCreditLoanAsync)).ConfigureAwait(False)
            Return result.Get(Of MultiRows(Of CreditLoanResult))()
        Catch ex As Exception
            ' A failed request, a failed JSON conversion or a failed deserialization all end here,
            ' and the caller only sees Nothing.
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetPendingCashRequestsAsync(userId As Long) As Task(Of MultiRows(Of CashRequestForm)) Implements IAdminService.GetPendingCashRequestsAsync
        Try
            ' The user id is put into the path, so userId 42 gives _url followed by
            ' "/cashDelivery/pending/42".
            Dim address = String.Concat(_url, $"/cashDelivery/pending/{userId}")

            Dim result = Await RestClient.Get(address, False, NameOf(Me.GetPendingCashRequestsAsync)).ConfigureAwait(False)
            Return result.Get(Of MultiRows(Of CashRequestForm))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetCreditLoansAsync(userId As Long) As Task(Of MultiRows(Of CreditLoanForm)) Implements IAdminService.GetCreditLoansAsync
        Try
            ' Shares the "/creditLoan" prefix with the pending list below. The two lists differ
            ' only by the "/pending" segment before the id.
            Dim address = String.Concat(_url, $"/creditLoan/{userId}")

            Dim result = Await RestClient.Get(address, False, NameOf(Me.GetCreditLoansAsync)).ConfigureAwait(False)
            Return result.Get(Of MultiRows(Of CreditLoanForm))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetPendingCreditLoansAsync(userId As Long) As Task(Of MultiRows(Of CreditLoanForm)) Implements IAdminService.GetPendingCreditLoansAsync
        Try
            Dim address = String.Concat(_url, $"/creditLoan/pending/{userId}")

            Dim result = Await RestClient.Get(address, False, NameOf(Me.GetPendingCreditLoansAsync)).ConfigureAwait(False)
            Return result.Get(Of MultiRows(Of CreditLoanForm))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetPendingPositionsAsync(handlingModeType As General.RoboHandling_Enum, posType As General.NewOrClose_Enum, withDemo As Boolean) As Task(Of Row(Of GetPendingPositionsResult)) Implements IAdminService.GetPendingPositionsAsync
        Try
            ' Comparing an enum with Nothing in VB tests for its zero value, so a zero
            ' handlingModeType or posType is sent as Nothing. IIf returns Object and evaluates
            ' both branches. handlingModeType is converted with CInt, but posType is passed as the
            ' enum value.
            Dim address = String.Concat(_url, "/pendingPositions/getAllPendingOrders", GetQueryParameters(
                "handlingModeType", IIf(handlingModeType = Nothing, Nothing, CInt(handlingModeType)),
                "posType", IIf(posType = Nothing, Nothing, posType),
                "withDemo", withDemo
                )
            )

            Dim result = Await RestClient.Get(address, False, NameOf(Me.GetPendingPositionsAsync)).ConfigureAwait(False)
            ' Returns a single Row rather than MultiRows, unlike the other methods here.
            Return result.Get(Of Row(Of GetPendingPositionsResult))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function CreateCreditLoanAsync(model As NewCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult)) Implements IAdminService.CreateCreditLoanAsync
        Try
            Dim address = String.Concat(_url, "/creditLoan")

            ' Create, update and delete all target the same "/creditLoan" route and differ only by
            ' HTTP verb and model type.
            Dim result = Await RestClient.Post(address, JsonConvert.SerializeObject(model), True, NameOf(Me.CreateCreditLoanAsync)).ConfigureAwait(False)
            Return result.Get(Of MultiRows(Of CreditLoanResult))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function UpdateCreditLoanAsync(model As UpdateCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult)) Implements IAdminService.UpdateCreditLoanAsync
        Try
            Dim address = String.Concat(_url, "/creditLoan")

            Dim result = Await RestClient.Put(address, JsonConvert.SerializeObject(model), True, NameOf(Me.UpdateCreditLoanAsync)).ConfigureAwait(False)
            Return result.Get(Of MultiRows(Of CreditLoanResult))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteCreditLoanAsync(model As DeleteCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult)) Implements IAdminService.DeleteCreditLoanAsync
        Try
            Dim address = String.Concat(_url, "/creditLoan")

            ' The delete model travels as a JSON body on the DELETE request, not in the path.
            Dim result = Await RestClient.Delete(address, JsonConvert.SerializeObject(model), True, NameOf(Me.DeleteCreditLoanAsync)).ConfigureAwait(False)
            Return result.Get(Of MultiRows(Of CreditLoanResult))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
#End Region

End Class
