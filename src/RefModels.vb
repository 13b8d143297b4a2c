Imports Newtonsoft.Json

Public Class LoginModel
    Implements IDisposable
#Region "Propperties"

    <JsonProperty("userName")>
    Public Property UserName As String

    <JsonProperty("password")>
    Public Property Password As String

    <JsonProperty("companyName")>
    Public Property CompanyName As String

    ''' <summary>
    ''' Backing field for DeviceType, set only in the constructor, so the value is fixed once the
    ''' instance exists.
    ''' </summary>
    Private _DeviceType As String

    ''' <summary>
    ''' Has no setter, so serialization writes the value built in the constructor and
    ''' deserialization cannot replace it.
    ''' </summary>
    <JsonProperty("deviceType")>
    Public ReadOnly Property DeviceType As String
        Get
            Return _DeviceType
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        _DeviceType = String.Format("{0} v{1}@{2}", mGeneral.mothershipDeviceType, mGeneral.AssemblyVersion, mGeneral.GetMacAddress())
    End Sub

#End Region

#Region " IDisposable Support "
    Private _disposed As Boolean
    ''' <summary>
    ''' Calls the protected overload with True and then tells the garbage collector not to run a
    ''' finalizer for this instance; the other classes repeat this pattern.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The flag makes repeated calls no-ops; here it is the only state that changes, because the
    ''' class owns nothing to release.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub

#End Region

End Class

Public Class UpdateUsersModel
    Implements IDisposable
#Region "Properties"
    ''' <summary>
    ''' Serialized under the wire name "multiUserUpdationForm"; it may be Nothing, because the
    ''' constructor does not create it.
    ''' </summary>
    <JsonProperty("multiUserUpdationForm")>
    Public Property UpdateUsersList As DisposableList(Of CreateUpdateUserModel)

#End Region

#Region "Construcotrs"

    Public Sub New()
    End Sub

#End Region

#Region " IDisposable Support "
    Private _disposed As Boolean

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Releases the list only when disposing is True, since that is the case where Dispose was
    ''' called explicitly and other managed objects may still be touched.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                ' Guards against a model whose list was never assigned, so disposing an empty
                ' model does not throw.
                If UpdateUsersList IsNot Nothing Then
                    UpdateUsersList.Dispose()
                End If
            End If
            ' Set outside the disposing branch so the instance is marked disposed whichever path
            ' reached this point.
            _disposed = True
        End If
    End Sub

#End Region
End Class

Public Class VerifyAccountModel
    Implements IDisposable
#Region "Properties"
    <JsonProperty("email")>
    Public Property Email As String

    <JsonProperty("token")>
    Public Property Token As String
#End Region

#Region "Construcotrs"

    Public Sub New()
    End Sub

#End Region

#Region " IDisposable Support "
    Private _disposed As Boolean

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

#End Region
End Class

Public Class AccountLiquidatedRef
    Implements IDisposable
#Region "Properties"
    <JsonProperty("userId")>
    Public Property UserId As Long

    <JsonProperty("liquidationType")>
    Public Property LiquidationType As General.LiquidationType_Enum

    ''' <summary>
    ''' LiquidationPoint and UserLiquidationPoint are separate decimals sent side by side; nothing
    ''' in this class relates or checks them.
    ''' </summary>
    <JsonProperty("liquidationPoint")>
    Public Property LiquidationPoint As Decimal

    <JsonProperty("userLiquidationPoint")>
    Public Property UserLiquidationPoint As Decimal
#End Region

#Region "Construcotrs"

    Public Sub New()

    End Sub

#End Region

#Region " IDisposable Support "
    Private _disposed As Boolean

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

#End Region
End Class

''' <summary>
''' Carries the close data for two tickets in one message; every value ending in 1 belongs to the
''' first ticket and every value ending in 2 to the second, while UserId, CurrencyId and
''' UserCurrencyBidPrice are shared by both.
''' </summary>
Public Class CloseMarketByHedgeRef
    Implements IDisposable
#Region "Properties"

    <JsonProperty("openTicketId1")>
    Public Property OpenTicketId1 As Long

    <JsonProperty("openTicketId2")>
    Public Property OpenTicketId2 As Long

    ''' <summary>
    ''' Dates are strings, so their format is whatever the producer writes, and no parsing or
    ''' checking happens here.
    ''' </summary>
    <JsonProperty("openPositionCreatedDate1")>
    Public Property OpenPositionCreatedDate1 As String

    <JsonProperty("openPositionCreatedDate2")>
    Public Property OpenPositionCreatedDate2 As String

    <JsonProperty("closeTicketId1")>
    Public Property CloseTicketId1 As Long

    <JsonProperty("closeTicketId2")>
    Public Property CloseTicketId2 As Long

    <JsonProperty("closeDateTicketId1")>
    Public Property CloseDateTicketId1 As String

    <JsonProperty("closeDateTicketId2")>
    Public Property CloseDateTicketId2 As String

    <JsonProperty("closeAmountTicketId1")>
    Public Property CloseAmountTicketId1 As Decimal

    <JsonProperty("closeAmountTicketId2")>
    Public Property CloseAmountTicketId2 As Decimal

    <JsonProperty("closePriceTicketId1")>
    Public Property ClosePriceTicketId1 As Decimal

    <JsonProperty("closePriceTicketId2")>
    Public Property ClosePriceTicketId2 As Decimal

    <JsonProperty("refCurrencyClosePriceTicketId1")>
    Public Property RefCurrencyClosePriceTicketId1 As Decimal

    <JsonProperty("refCurrencyClosePriceTicketId2")>
    Public Property RefCurrencyClosePriceTicketId2 As Decimal

    <JsonProperty("userCurrencyBidPrice")>
    Public Property UserCurrencyBidPrice As Decimal

    <JsonProperty("closeCommentTicketId1")>
    Public Property CloseCommentTicketId1 As String

    <JsonProperty("closeCommentTicketId2")>
    Public Property CloseCommentTicketId2 As String

    <JsonProperty("closeCommissionTicketId1")>
    Public Property CloseCommissionTicketId1 As Decimal

    <JsonProperty("closeCommissionTicketId2")>
    Public Property CloseCommissionTicketId2 As Decimal

    <JsonProperty("closeProfitTicketId1")>
    Public Property CloseProfitTicketId1 As Decimal

    <JsonProperty("closeProfitTicketId2")>
    Public Property CloseProfitTicketId2 As Decimal

    <JsonProperty("userId")>
    Public Property UserId As Long

    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long

    <JsonProperty("posType1")>
    Public Property PosType1 As General.NewPosition_Enum

    <JsonProperty("openPrice1")>
    Public Property OpenPrice1 As Decimal

    <JsonProperty("posType2")>
    Public Property PosType2 As General.NewPosition_Enum

    <JsonProperty("openPrice2")>
    Public Property OpenPrice2 As Decimal

#End Region

#Region "Construcotrs"

    Public Sub New()

    End Sub

#End Region

#Region " IDisposable Support "
    ''' <summary>
    ''' Declared as an auto-property rather than a field, but Dispose uses it the same way as the
    ''' other classes use their plain flag.
    ''' </summary>
    Private Property _disposed As Boolean

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

#End Region
End Class
''' <summary>
''' Single-ticket form of the hedge close message, with one set of open and close values; unlike the
''' pair form it also carries PosAmount.
''' </summary>
Public Class CloseMarketRef
    Implements IDisposable
#Region "Properties"
    <JsonProperty("openTicketId")>
    Public Property OpenTicketId As Long

    <JsonProperty("openPositionCreatedDate")>
    Public Property OpenPositionCreatedDate As String

    <JsonProperty("closeTicketId")>
    Public Property CloseTicketId As Long

    <JsonProperty("closeDate")>
    Public Property CloseDate As String

    <JsonProperty("closeAmount")>
    Public Property CloseAmount As Decimal

    <JsonProperty("closePrice")>
    Public Property ClosePrice As Decimal

    <JsonProperty("refCurrencyClosePrice")>
    Public Property RefCurrencyClosePrice As Decimal

    <JsonProperty("userCurrencyBidPrice")>
    Public Property UserCurrencyBidPrice As Decimal

    <JsonProperty("closeComment")>
    Public Property CloseComment As String

    <JsonProperty("closeCommission")>
    Public Property CloseCommission As Decimal

    <JsonProperty("closeProfit")>
    Public Property CloseProfit As Decimal

    <JsonProperty("userId")>
    Public Property UserId As Long

    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long

    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum

    <JsonProperty("openPrice")>
    Public Property OpenPrice As Decimal

    ''' <summary>
    ''' Has no counterpart in CloseMarketByHedgeRef, so code that converts between the two classes
    ''' must supply or drop this value.
    ''' </summary>
    <JsonProperty("posAmount")>
    Public Property PosAmount As Decimal

#End Region

#Region "Construcotrs"

    Public Sub New()
    End Sub
#End Region

#Region " IDisposable Support "
    Private _disposed As Boolean

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' As in the other models, this only records the flag, so a disposed instance can still be read
    ''' and serialized.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

#End Region
End Class
