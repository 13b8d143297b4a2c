''' <summary>
''' This is an account update sent as JSON. Every field is nullable and marked
''' NullValueHandling.Ignore, so only the fields given a value are written. A field left as Nothing
''' does not appear in the output at all.
''' </summary>
Public Class UpdateUserRef
    Implements IDisposable

    ''' <summary>
    ''' Ignore drops the key only when the value is Nothing. Zero, False and an empty string are
    ''' still written.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("id", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Id As Long?
    <Newtonsoft.Json.JsonProperty("firstName", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property FirstName As String
    <Newtonsoft.Json.JsonProperty("lastName", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property LastName As String
    <Newtonsoft.Json.JsonProperty("currencySign", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property ScriptSign As String

    <Newtonsoft.Json.JsonProperty("accountIdPrefix", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property AccountPrefix As String
    <Newtonsoft.Json.JsonProperty("username", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Username As String
    <Newtonsoft.Json.JsonProperty("userType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property UserType As General.UsersTypes_Enum?
    <Newtonsoft.Json.JsonProperty("tradingType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property TradingType As General.TradingType_Enum?
    <Newtonsoft.Json.JsonProperty("accountId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property AccountId As Long?
    <Newtonsoft.Json.JsonProperty("allowMultiSession", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property AllowMultiSession As Boolean?
    <Newtonsoft.Json.JsonProperty("whiteLabel", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property WhiteLabel As Boolean?
    <Newtonsoft.Json.JsonProperty("parentId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property ParentId As Long?
    <Newtonsoft.Json.JsonProperty("currencyPolicyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property CurrencyPolicyId As Long?
    <Newtonsoft.Json.JsonProperty("genericPolicyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property GenericPolicyId As Long?

    <Newtonsoft.Json.JsonProperty("roboDealerPolicyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property RoboDealerPolicyId As Long? = -1
    <Newtonsoft.Json.JsonProperty("accountMirroringPolicyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property AccountMirroringPolicyId As Long? = -1

    <Newtonsoft.Json.JsonProperty("userAgentCommissionPolicyAccountDTOS", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property UserAgentCommissionPolicyAccountDTOS As List(Of UserAgentCommissionPolicyAccountDTOS)
    <Newtonsoft.Json.JsonProperty("demo", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Demo As Boolean?
    <Newtonsoft.Json.JsonProperty("locked", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Locked As Boolean?
    <Newtonsoft.Json.JsonProperty("userCurrencyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property UserCurrencyId As Long?
    <Newtonsoft.Json.JsonProperty("maxUser", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property MaxUser As Long?
    <Newtonsoft.Json.JsonProperty("blockFrequentTradesSeconds", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property BlockFrequentTradesSeconds As Long?
    <Newtonsoft.Json.JsonProperty("enableCashDelivery", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property EnableCashDelivery As Boolean?
    <Newtonsoft.Json.JsonProperty("ignoreLiquidation", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property IgnoreLiquidation As Boolean?

    ''' <summary>
    ''' The node lists follow the same rule: Nothing omits the key, and an empty list is written as
    ''' [].
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("clientCurrencyPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property ClientCurrencyPolicyIdNodes As List(Of Long)
    <Newtonsoft.Json.JsonProperty("clientGenericPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property clientGenericPolicyIdNodes As List(Of Long)
    <Newtonsoft.Json.JsonProperty("dealerCurrencyPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property dealerCurrencyPolicyIdNodes As List(Of Long)
    <Newtonsoft.Json.JsonProperty("dealerGenericPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property dealerGenericPolicyIdNodes As List(Of Long)
    <Newtonsoft.Json.JsonProperty("roboDealerPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property roboDealerPolicyIdNodes As List(Of Long)
    <Newtonsoft.Json.JsonProperty("accountMirroringPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property accountMirroringPolicyIdNodes As List(Of Long)
    <Newtonsoft.Json.JsonProperty("agentCommissionPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property agentCommissionPolicyIdNodes As List(Of Long)

    ''' <summary>
    ''' No range check is made on the percentage levels or on CreditLoanPercentage. Any Decimal
    ''' value is written as given.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("percentageLevel1", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property PercentageLevel1 As Decimal?
    <Newtonsoft.Json.JsonProperty("percentageLevel2", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property PercentageLevel2 As Decimal?
    <Newtonsoft.Json.JsonProperty("percentageLevel3", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property PercentageLevel3 As Decimal?
    <Newtonsoft.Json.JsonProperty("percentageLevel4", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property PercentageLevel4 As Decimal?
    <Newtonsoft.Json.JsonProperty("creditLoanPercentage", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property CreditLoanPercentage As Decimal?
    <Newtonsoft.Json.JsonProperty("clientPriceExecution", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property ClientPriceExecution As Boolean?
    <Newtonsoft.Json.JsonProperty("accountMirroringAccountId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property AccountMirroringAccountId As Long?


    ''' <summary>
    ''' This field is private, so it is not serialized by default.
    ''' </summary>
    Private _disposed As Boolean

    ''' <summary>
    ''' No resources are held. Dispose only sets _disposed, and nothing reads that flag, so the
    ''' properties stay usable after Dispose. Calling it more than once is harmless.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then
            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class

''' <summary>
''' This is the result of creating a dealer currency policy. It carries only the new policy id.
''' </summary>
Public Class CreateDealersCurrencyPolicyResult
    Implements IDisposable

    ''' <summary>
    ''' This key starts with a capital letter, unlike the camelCase keys used by most other classes
    ''' here.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("DealerCurrencyPolicyId")>
    Public Property DealerCurrencyPolicyId As Long

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then

            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class

''' <summary>
''' This is the result of creating a client currency policy. It carries only the new policy id.
''' </summary>
Public Class CreateClientCurrenciesPolicyResult
    Implements IDisposable

    ''' <summary>
    ''' The JSON key is spelled differently from the property name. The attribute decides the key
    ''' that is read and written, so keep its text exactly as it is here.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("ClientCurrecnyPolicyId")>
    Public Property ClientCurrencyPolicyId As Long

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then

            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class

''' <summary>
''' This is the result of creating an agent commission policy. It carries only the new policy id.
''' </summary>
Public Class CreateAgentCommissionPolicyResult
    Implements IDisposable

    ''' <summary>
    ''' This key starts with a capital letter, like the other policy result keys.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("AgentCommissionPolicyId")>
    Public Property AgentCommissionPolicyId As Long

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then

            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class


''' <summary>
''' This is the result of creating an account mirroring policy. It carries only the new policy id.
''' </summary>
Public Class CreateAccountMirroringPolicyResult
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("AccountMirroringPolicyId")>
    Public Property AccountMirroringPolicyId As Long

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then

            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class

''' <summary>
''' This is the result of closing a position at market. It holds the ticket id, amount, comment and
''' server message.
''' </summary>
Public Class CloseMarketResult
    Implements IDisposable

    ''' <summary>
    ''' The type is a plain Long, not nullable. A missing key leaves 0, and a JSON null fails
    ''' deserialization instead of reading as empty. The same holds for every non-nullable Long and
    ''' Decimal in these result classes.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("openTicketID")>
    Public Property OpenTicketId As Long
    ''' <summary>
    ''' A missing key reads as 0, so 0 cannot tell an absent amount from a real zero.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("closeAmount")>
    Public Property CloseAmount As Decimal
    <Newtonsoft.Json.JsonProperty("closeComment")>
    Public Property CloseComment As String
    <Newtonsoft.Json.JsonProperty("message")>
    Public Property Message As String

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then

            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class

''' <summary>
''' This is the result of a close by hedge. Two ticket ids come back, one per key.
''' </summary>
Public Class CloseMarketByHedgeResult
    Implements IDisposable

    ''' <summary>
    ''' These keys end in a digit. Each ticket id maps to its own key, and the two are not
    ''' interchangeable.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("openTicketID1")>
    Public Property OpenTicketID1 As Long
    <Newtonsoft.Json.JsonProperty("openTicketID2")>
    Public Property OpenTicketID2 As Long
    <Newtonsoft.Json.JsonProperty("message")>
    Public Property Message As String

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then

            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class

''' <summary>
''' This is the result of a checkout. It holds branch, item, count and message.
''' </summary>
Public Class CheckoutResult
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("branchId")>
    Public Property BranchId As Long
    ''' <summary>
    ''' Count is a Long. A missing key reads as 0.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("count")>
    Public Property Count As Long
    <Newtonsoft.Json.JsonProperty("itemId")>
    Public Property ItemId As Long
    <Newtonsoft.Json.JsonProperty("message")>
    Public Property Message As String

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then

            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class

''' <summary>
''' This is the result of a cash request. It holds the request id and a message.
''' </summary>
Public Class CashRequestResult
    Implements IDisposable

    ''' <summary>
    ''' A missing key reads as 0, the same as an id of 0.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("requestId")>
    Public Property RequestId As Long
    <Newtonsoft.Json.JsonProperty("message")>
    Public Property Message As String

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then

            ' Protect callers from accessing the freed members.
            Me._disposed = True
        End If
    End Sub
End Class
