Imports Newtonsoft.Json
Imports System.CodeDom.Compiler
Imports System.ComponentModel.Design.Serialization
Imports System.Net
Imports TelerikExport

#Region "Base Model"
''' <summary>
''' Envelope fields shared by every response wrapper. Fields missing from the JSON keep their
''' defaults: Nothing, False or 0.
''' </summary>
Public Class BaseRow
    Implements IDisposable

#Region "Properties"

    <JsonProperty("message")>
    Public Property Message As String

    ''' <summary>
    ''' Mapped onto HttpStatusCode, so the server's value must match a member of that enum.
    ''' </summary>
    <JsonProperty("httpStatus")>
    Public Property HttpStatus As HttpStatusCode

    <JsonProperty("timestamp")>
    Public Property Timestamp As String

    <JsonProperty("errorCode")>
    Public Property ErrorCode As String

    <JsonProperty("success")>
    Public Property Success As Boolean

    <JsonProperty("AFFECTED_ID")>
    Public Property AffectedId As Long

    ''' <summary>
    ''' When FUNCTION_TOKEN is absent, this holds the enum's zero value.
    ''' </summary>
    <JsonProperty("FUNCTION_TOKEN")>
    Public Property FunctionToken As General.Reflections_Enum

#End Region

#Region "Implements IDisposable"

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Dispose(true)
        GC.SuppressFinalize(Me)
    End Sub

    ' Protected implementation of Dispose pattern.
    Private _disposed As Boolean

    ''' <summary>
    ''' Holds no resources of its own and only records disposal. Subclasses call it after their
    ''' own cleanup.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If _disposed Then Return

        _disposed = True
    End Sub

#End Region
End Class

''' <summary>
''' Response wrapper whose data is a list. Disposing it disposes the list and clears Data.
''' </summary>
Public Class MultiRows(Of T As IDisposable)
    Inherits BaseRow

#Region "Properties"

    <JsonProperty("data")>
    Public Property Data As DisposableList(Of T)

#End Region

#Region "Implements IDisposable"

    ''' <summary>
    ''' Kept separate because the base flag is Private. Each level guards its own cleanup and
    ''' then chains to the base.
    ''' </summary>
    Private _disposed As Boolean

    Public Overrides Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If _disposed Then Return

        ' free managed resources
        If disposing Then
            ' Data is Nothing when the response carried no data, and the null-conditional call
            ' skips it.
            Data?.Dispose()
            Data = Nothing
        End If

        _disposed = True
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class

''' <summary>
''' Response wrapper whose data is a single object. It follows the same disposal rules as
''' MultiRows.
''' </summary>
Public Class Row(Of T As IDisposable)
    Inherits BaseRow

#Region "Properties"

    <JsonProperty("data")>
    Public Property Data As T

#End Region

#Region "Implements IDisposable"

    Private _disposed As Boolean

    Public Overrides Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If _disposed Then Return

        ' free managed resources
        If disposing Then
            Data?.Dispose()
            Data = Nothing
        End If

        _disposed = True
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class

#End Region

#Region "Checkout"

''' <summary>
''' Request body for a multi-item checkout, sent as multiCheckout.
''' </summary>
Public Class CheckoutModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("multiCheckout")>
    Public Property MultiCheckout As DisposableList(Of CheckoutForm)

#End Region

#Region "IDisposable Support"

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                MultiCheckout?.Dispose()
            End If

            ' Note: free unmanaged resources here, this shouldn't be a problem since we are not doing any unmanaged allocations itself.
            ' Note: set large fields to null, can be done elsewhere for more control.
        End If
        _disposed = True
    End Sub

#End Region

    ''' <summary>
    ''' One checkout line: an item, a count, the branch and a payment type.
    ''' </summary>
    Public Class CheckoutForm
        Implements IDisposable

#Region "Properties"

        <JsonProperty("branchId")>
        Public Property BranchId As Long

        <JsonProperty("count")>
        Public Property Count As Long

        <JsonProperty("paymentType")>
        Public Property PaymentType As General.GaldarixPaymentTypes_Enum

        <JsonProperty("itemId")>
        Public Property ItemId As Long

#End Region

#Region "Implements IDisposable"

        Private _disposed As Boolean

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Sub Dispose(disposing As Boolean)
            If Not _disposed Then
                ' Note: free unmanaged resources here, this shouldn't be a problem since we are not doing any unmanaged allocations itself.
                ' Note: set large fields to null, can be done elsewhere for more control.
            End If
            _disposed = True
        End Sub

#End Region
    End Class
End Class

''' <summary>
''' With NullValueHandling.Ignore, a field left as Nothing is omitted from the JSON rather than
''' sent as null.
''' </summary>
Public Class AmountUnitModel
    Implements IDisposable

#Region "Properties"

    ''' <summary>
    ''' Nullable, so an unset factor is left out instead of being sent as 0.
    ''' </summary>
    <JsonProperty("unitFactor", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UnitFactor As Decimal?

    <JsonProperty("unitName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UnitName As String

#End Region

#Region "IDisposable Support"

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' Note: free unmanaged resources here, this shouldn't be a problem since we are not doing any unmanaged allocations itself.
            ' Note: set large fields to null, can be done elsewhere for more control.
        End If
        _disposed = True
    End Sub

#End Region

End Class

#End Region
