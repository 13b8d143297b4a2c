' Carries a credit or loan request as JSON through Newtonsoft.Json, with each nullable property
' mapped to a camelCase key. Because every property uses NullValueHandling.Ignore, serializing a
' form writes only the fields that were set, and reading one leaves absent keys as Nothing. The
' setters store values exactly as given, and Dispose only marks the instance.
Imports Newtonsoft.Json
Public Class CreditLoanForm

    Implements IDisposable


    Private _RequestId As Int64?
    ''' <summary>
    ''' The attribute sits on the public property, which is what Newtonsoft serializes; the private
    ''' backing field is not written on its own.
    ''' </summary>
    <JsonProperty("requestId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequestId As Int64?

        Get
            Return _RequestId
        End Get
        Set(ByVal value As Int64?)
            _RequestId = value
        End Set

    End Property


    Private _Amount As Decimal?

    ''' <summary>
    ''' Amount is nullable, so an unset amount is left out of the JSON rather than sent as 0.
    ''' </summary>
    <JsonProperty("amount", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Amount As Decimal?
        Get
            Return _Amount
        End Get
        Set(ByVal value As Decimal?)
            _Amount = value
        End Set
    End Property

    <JsonProperty("status", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Status As General.CashRequestCreditLoanStatus_Enum?
        Get
            Return _Status
        End Get
        Set(ByVal value As General.CashRequestCreditLoanStatus_Enum?)
            _Status = value
        End Set
    End Property
    Private _Status As General.CashRequestCreditLoanStatus_Enum?

    Private _Comment As String
    <JsonProperty("comment", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Comment As String
        Get
            Return _Comment
        End Get
        Set(ByVal value As String)
            _Comment = value
        End Set
    End Property

    Private _AdminComment As String
    <JsonProperty("adminComment", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AdminComment As String
        Get
            Return _AdminComment
        End Get
        Set(ByVal value As String)
            _AdminComment = value
        End Set
    End Property

    Private _Message As String
    ''' <summary>
    ''' Message has no counterpart in CreditLoan; it exists only in this JSON shape.
    ''' </summary>
    <JsonProperty("message", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Message As String
        Get
            Return _Message
        End Get
        Set(ByVal value As String)
            _Message = value
        End Set
    End Property


    Private _UserId As Int64?
    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserId As Int64?
        Get
            Return _UserId
        End Get
        Set(ByVal value As Int64?)
            _UserId = value
        End Set
    End Property

    Private _BranchId As Int64?
    ''' <summary>
    ''' userId and branchId are nullable, so a form that omits them sends neither key instead of a
    ''' 0.
    ''' </summary>
    <JsonProperty("branchId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property BranchId As Int64?
        Get
            Return _BranchId
        End Get
        Set(ByVal value As Int64?)
            _BranchId = value
        End Set
    End Property

    Private _RequestDate As Date?
    <JsonProperty("requestDate", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequestDate As Date?
        Get
            Return _RequestDate
        End Get
        Set(ByVal value As Date?)
            _RequestDate = value
        End Set
    End Property


#Region "Dispose"
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean = False

    Protected Sub Dispose(ByVal disposing As Boolean)
        ' Only records disposal; nothing is held that needs releasing.
        If Not Me._disposed Then

            Me._disposed = True
        End If
    End Sub
#End Region

End Class
