''' <summary>
''' What every service shares: the REST client it calls the server through.
''' </summary>
Public Interface IBaseService

    Property RestClient As IRestClient

End Interface
