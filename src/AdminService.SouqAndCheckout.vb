' Wraps the admin gateway's branch, checkout and item endpoints as async calls. Each method joins
' _url with a fixed path, serializes its model with Json.NET, sends it through the inherited
' RestClient with the HTTP verb for the operation, and reads the reply into a Row or MultiRows.
' Any exception is logged through AddLog and turned into a Nothing return. Every method passes its
' own name as the last argument to the client call.
Imports Newtonsoft.Json

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService

#Region "Souq Branch APIs"

    ''' <summary>
    ''' Create, update and delete all share the /branch path, so the HTTP verb alone picks the
    ''' operation. Create expects a single Row back, while update and delete expect MultiRows.
    ''' </summary>
    Public Async Function CreateSouqBranchAsync(model As SouqBranchForm) As Task(Of Row(Of SouqBranchResult)) Implements IAdminService.CreateSouqBranchAsync
        Try
            Dim Url = String.Concat(Me._url, "/branch")
            Dim apiResponse = Await Me.RestClient.Post(Url, JsonConvert.SerializeObject(model), False, "CreateSouqBranchAsync")
            Return apiResponse.Get(Of Row(Of SouqBranchResult))()
        Catch ex As Exception
            ' Exceptions from serialization, the request or reading the reply all end here.
            ' Returning Nothing is the only failure signal a caller gets, so callers must
            ' null-check before using the result.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function UpdateSouqBranchAsync(model As UpdateSouqBranchModel) As Task(Of MultiRows(Of SouqBranchResult)) Implements IAdminService.UpdateSouqBranchAsync
        Try
            Dim Url = String.Concat(Me._url, "/branch")
            ' Put carries the whole serialized update model as the body. The same False flag is
            ' passed here as in every other call in this class.
            Dim apiResponse = Await Me.RestClient.Put(Url, JsonConvert.SerializeObject(model), False, "UpdateSouqBranchAsync")
            Return apiResponse.Get(Of MultiRows(Of SouqBranchResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteSouqBranchAsync(model As DeleteSouqBranchModel) As Task(Of MultiRows(Of SouqBranchResult)) Implements IAdminService.DeleteSouqBranchAsync
        Try
            Dim Url = String.Concat(Me._url, "/branch")
            ' Delete sends the serialized model as a body rather than in the query string, so what
            ' gets deleted is chosen by the body's contents.
            Dim apiResponse = Await Me.RestClient.Delete(Url, JsonConvert.SerializeObject(model), False, "DeleteSouqBranchAsync")
            Return apiResponse.Get(Of MultiRows(Of SouqBranchResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Checkout APIS"

    ''' <summary>
    ''' Checkout has its own path and is sent as a Post. Its reply is read as a list of results
    ''' rather than a single row.
    ''' </summary>
    Public Async Function CheckoutAsync(model As CheckoutModel) As Task(Of MultiRows(Of CheckoutResult)) Implements IAdminService.CheckoutAsync
        Try
            Dim Url = String.Concat(Me._url, "/checkout")
            Dim apiResponse = Await Me.RestClient.Post(Url, JsonConvert.SerializeObject(model), False, "CheckoutAsync")
            Return apiResponse.Get(Of MultiRows(Of CheckoutResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Souq Item APIs"

    Public Async Function GetSouqItemsAsync() As Task(Of MultiRows(Of SouqItemForm)) Implements IAdminService.GetSouqItemsAsync
        Try
            ' The path segment is spelled /SoukItem, unlike the Souq in the method names. All four
            ' item methods build the same segment, so a route change must be made in each of them.
            Dim Url = String.Concat(Me._url, "/SoukItem")
            ' This is the only call in this class without a body. Its reply is read as
            ' SouqItemForm, the same type CreateSouqItemAsync sends.
            Dim apiResponse = Await Me.RestClient.Get(Url, False, "GetSouqItemsAsync")
            Return apiResponse.Get(Of MultiRows(Of SouqItemForm))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function CreateSouqItemAsync(model As SouqItemForm) As Task(Of Row(Of SouqItemResult)) Implements IAdminService.CreateSouqItemAsync
        Try
            Dim Url = String.Concat(Me._url, "/SoukItem")
            Dim apiResponse = Await Me.RestClient.Post(Url, JsonConvert.SerializeObject(model), False, "CreateSouqItemAsync")
            Return apiResponse.Get(Of Row(Of SouqItemResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function UpdateSouqItemAsync(model As UpdateSouqItemModel) As Task(Of MultiRows(Of SouqItemResult)) Implements IAdminService.UpdateSouqItemAsync
        Try
            Dim Url = String.Concat(Me._url, "/SoukItem")
            Dim apiResponse = Await Me.RestClient.Put(Url, JsonConvert.SerializeObject(model), False, "UpdateSouqItemAsync")
            Return apiResponse.Get(Of MultiRows(Of SouqItemResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteSouqItemAsync(model As DeleteSouqItemModel) As Task(Of MultiRows(Of SouqItemResult)) Implements IAdminService.DeleteSouqItemAsync
        Try
            Dim Url = String.Concat(Me._url, "/SoukItem")
            Dim apiResponse = Await Me.RestClient.Delete(Url, JsonConvert.SerializeObject(model), False, "DeleteSouqItemAsync")
            ' As with branches, update and delete for items both expect MultiRows replies, while
            ' create expects a Row.
            Return apiResponse.Get(Of MultiRows(Of SouqItemResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region

End Class
