' Nine classes map JSON object keys to properties through Newtonsoft.Json JsonProperty attributes,
' so a serializer can fill them from, or write them to, camelCase JSON even though the properties
' are named in Pascal case. None of them has constructor logic or validation. With default
' serializer settings, a missing key leaves the property at its type default, such as 0 for Long
' or Nothing for String. Each class repeats the same IDisposable pattern, which only records that
' Dispose ran and frees nothing.
#Region " Imports "

Imports Telerik.WinControls.UI
Imports System.Data.SqlClient
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Docking
Imports ARK.XtraReports.UI
Imports Telerik.Charting
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports ARK.TextEditors.RichTextEditorViewTypes
Imports Telerik.WinControls.UI.Export

#End Region

#Region " Result Objects "

#Region " NewMarketResult "

''' <summary>
''' Carries a user id, currency id, amount, type code and comment together with a Message text;
''' PosAmount is Double here, unlike the Decimal amounts in ManualNewMarketResult.
''' </summary>
Public Class NewMarketResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("userId")>
    Public Property UserId As Long

    <JsonProperty("posCurrencyId")>
    Public Property PosCurrencyId As Long

    <JsonProperty("posAmount")>
    Public Property PosAmount As Double

    <JsonProperty("posType")>
    Public Property PosType As Long

    <JsonProperty("posComment")>
    Public Property PosComment As String

    <JsonProperty("message")>
    Public Property Message As String

    #End Region

    #Region " IDisposable "


    ''' <summary>
    ''' Public entry point for disposal: it runs the shared Dispose(True) path and then tells the
    ''' garbage collector not to run a finalizer for this instance.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only sets _disposed; the disposing argument does not change what happens, and a second call
    ''' returns at once, so calling Dispose repeatedly has no further effect.
    ''' </summary>
    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    ''' <summary>
    ''' Stays False until the first Dispose call and is never reset; nothing else in the class reads
    ''' it.
    ''' </summary>
    Private _disposed As Boolean

    #End Region

End Class

#End Region

#Region " ManualNewMarketResult "

''' <summary>
''' Carries the fields of NewMarketResult plus a date, a price and an opening commission, with money
''' values held as Decimal and the type held as an enum.
''' </summary>
Public Class ManualNewMarketResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("userId")>
    Public Property UserId As Long

    <JsonProperty("posCurrencyId")>
    Public Property PosCurrencyId As Long

    ''' <summary>
    ''' PosDate is kept as raw text, so deserialization does no date parsing or format checking; any
    ''' consumer must parse it itself.
    ''' </summary>
    <JsonProperty("posDate")>
    Public Property PosDate As String

    ''' <summary>
    ''' Decimal keeps base-ten values exact, e.g. 0.1 + 0.2 stays 0.3, where a Double such as
    ''' PosAmount in NewMarketResult would give 0.30000000000000004.
    ''' </summary>
    <JsonProperty("posAmount")>
    Public Property PosAmount As Decimal

    <JsonProperty("posPrice")>
    Public Property PosPrice As Decimal

    ''' <summary>
    ''' Typed as an enum, so a JSON integer is read into the NewPosition_Enum member with that
    ''' numeric value rather than kept as a plain Long as in NewMarketResult.
    ''' </summary>
    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum

    <JsonProperty("posComment")>
    Public Property PosComment As String

    <JsonProperty("posOpenCommission")>
    Public Property PosOpenCommission As Decimal

    <JsonProperty("message")>
    Public Property Message As String

    #End Region

    #Region " IDisposable "


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    Private _disposed As Boolean

    #End Region

End Class

#End Region

#Region " NewExitOrderResult "

''' <summary>
''' Ties an exit order to an open position through OpenPositionTicketId, with an amount and optional
''' stop-loss and take-profit prices.
''' </summary>
Public Class NewExitOrderResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("openPositionTicketId")>
    Public Property OpenPositionTicketId As Long

    <JsonProperty("orderAmount")>
    Public Property OrderAmount As Double

    ''' <summary>
    ''' Nullable so that an absent or null JSON value stays Nothing instead of becoming 0, letting a
    ''' caller tell a missing price from a price of zero; OrderTpPrice below works the same way.
    ''' </summary>
    <JsonProperty("orderSLPrice")>
    Public Property OrderSlPrice As Decimal?

    <JsonProperty("orderTPPrice")>
    Public Property OrderTpPrice As Decimal?

    <JsonProperty("orderComment")>
    Public Property OrderComment As String

    <JsonProperty("message")>
    Public Property Message As String

    #End Region

    #Region " IDisposable "


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    Private _disposed As Boolean

    #End Region

End Class

#End Region

#Region " SouqBranchResult "

''' <summary>
''' SouqBranchResult and SouqItemResult have the identical shape of an id plus a Message, matched to
''' the keys "id" and "message".
''' </summary>
Public Class SouqBranchResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("id")>
    Public Property Id As Long

    <JsonProperty("message")>
    Public Property Message As String

    #End Region

    #Region " IDisposable "


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    Private _disposed As Boolean

    #End Region

End Class

#End Region

#Region " SouqItemResult "

Public Class SouqItemResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("id")>
    Public Property Id As Long

    <JsonProperty("message")>
    Public Property Message As String

    #End Region

    #Region " IDisposable "


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    Private _disposed As Boolean

    #End Region

End Class

#End Region

#Region " Update2FAResult "

''' <summary>
''' Holds only two strings and, unlike the other eight classes here, has no Message property.
''' </summary>
Public Class Update2FAResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("qrCodeImage")>
    Public Property QrCodeImage As String

    <JsonProperty("secretCode")>
    Public Property SecretCode As String

    #End Region

    #Region " IDisposable "


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    Private _disposed As Boolean

    #End Region

End Class

#End Region

#Region " UserIdMessageResult "

''' <summary>
''' The smallest user-keyed shape: a user id bound to "userId" and a Message bound to "message".
''' </summary>
Public Class UserIdMessageResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("userId")>
    Public Property UserId As Long

    <JsonProperty("message")>
    Public Property Message As String

    #End Region

    #Region " IDisposable "


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    Private _disposed As Boolean

    #End Region

End Class

#End Region

#Region " NewMoneyTransactionResult "

''' <summary>
''' Describes a money transaction for a user with amount, type code, date and comment alongside a
''' Message.
''' </summary>
Public Class NewMoneyTransactionResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("userId")>
    Public Property UserId As Long

    ''' <summary>
    ''' TrxAmount and TrxType are Long, so only whole numbers fit, unlike the Double and Decimal
    ''' amounts of the position classes.
    ''' </summary>
    <JsonProperty("trxAmount")>
    Public Property TrxAmount As Long

    <JsonProperty("trxType")>
    Public Property TrxType As Long

    ''' <summary>
    ''' DateTimeOffset keeps the offset carried by the JSON date, so e.g. 10:00+03:00 and
    ''' 10:00+00:00 remain different instants after reading.
    ''' </summary>
    <JsonProperty("trxDate")>
    Public Property TrxDate As DateTimeOffset

    <JsonProperty("trxComment")>
    Public Property TrxComment As String

    <JsonProperty("message")>
    Public Property Message As String

    #End Region

    #Region " IDisposable "


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    Private _disposed As Boolean

    #End Region

End Class

#End Region

#Region " TransferPositionResult "

''' <summary>
''' Returns a single TicketId with a Message; its Dispose members follow the same flag-only pattern
''' as every other class in this file.
''' </summary>
Public Class TransferPositionResult
    Implements IDisposable

    #Region " Properties "

    <JsonProperty("ticketId")>
    Public Property TicketId As Long

    <JsonProperty("message")>
    Public Property Message As String

    #End Region

    #Region " IDisposable "


    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overloads Sub Dispose(disposing As Boolean)

        ' Check to see if Dispose has already been called. 
        If _disposed Then Return

        ' Note disposing has been done.
        _disposed = True

    End Sub

    Private _disposed As Boolean

    #End Region

End Class

#End Region

#End Region
