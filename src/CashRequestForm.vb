' Carries cash request fields to and from JSON through Newtonsoft.Json, with camelCase names set
' by JsonProperty. Every property is nullable and marked NullValueHandling.Ignore. A field left
' Nothing is therefore left out of the serialized text, and a JSON null leaves the property
' unchanged when reading. One object can thus carry just the fields a given exchange fills in. The
' setters store values as given, with no change tracking or checks.
Imports Newtonsoft.Json

Public Class CashRequestForm
    Implements System.IDisposable

#Region "Fields"
    Private _RequestId As Long?
    Private _Amount As Decimal?
    ''' <summary>
    ''' Status is a nullable enum so that having no status can be told apart from the enum's zero
    ''' member and dropped from the JSON.
    ''' </summary>
    Private _Status As General.CashRequestCreditLoanStatus_Enum?
    Private _Comment As String
    Private _AdminComment As String
    ''' <summary>
    ''' Message has no counterpart in CashRequest; it exists only on this transfer shape.
    ''' </summary>
    Private _Message As String
    Private _UserId As Long?
    Private _BranchId As Long?
    ''' <summary>
    ''' No converter is attached, so RequestDate is read and written in Newtonsoft's default date
    ''' format.
    ''' </summary>
    Private _RequestDate As DateTime?
#End Region

#Region "Properties"
    <JsonProperty("requestId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequestId() As Long?
        Get
            Return _RequestId
        End Get
        Set(value As Long?)
            _RequestId = value
        End Set
    End Property

    <JsonProperty("amount", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Amount() As Decimal?
        Get
            Return _Amount
        End Get
        Set(value As Decimal?)
            _Amount = value
        End Set
    End Property

    <JsonProperty("status", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Status() As General.CashRequestCreditLoanStatus_Enum?
        Get
            Return _Status
        End Get
        Set(value As General.CashRequestCreditLoanStatus_Enum?)
            _Status = value
        End Set
    End Property

    <JsonProperty("comment", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            _Comment = value
        End Set
    End Property

    <JsonProperty("adminComment", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AdminComment() As String
        Get
            Return _AdminComment
        End Get
        Set(value As String)
            _AdminComment = value
        End Set
    End Property

    <JsonProperty("message", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(value As String)
            _Message = value
        End Set
    End Property

    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserId() As Long?
        Get
            Return _UserId
        End Get
        Set(value As Long?)
            _UserId = value
        End Set
    End Property

    <JsonProperty("branchId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property BranchId() As Long?
        Get
            Return _BranchId
        End Get
        Set(value As Long?)
            _BranchId = value
        End Set
    End Property

    <JsonProperty("requestDate", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequestDate() As DateTime?
        Get
            Return _RequestDate
        End Get
        Set(value As DateTime?)
            _RequestDate = value
        End Set
    End Property

#End Region

#Region "RDE: Variables"

    Private _disposed As Boolean = False

#End Region

#Region "RDE: Functions of Idisposable"

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The class holds nothing for Dispose to release; it only records the call in _disposed.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then

            _disposed = True
        End If
    End Sub

#End Region

End Class
