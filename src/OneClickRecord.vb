''' <summary>
''' Defines two bindable classes: OneClickRecord holds a price with buy and sell order and trade
''' texts, and OrderItem holds one order line tied to a Telerik list-view item. Both report changes
''' through INotifyPropertyChanged and swallow any exception a subscriber throws. OneClickRecord
''' notifies only when a value really changes. OrderItem notifies on every assignment and cascades:
''' assigning a branch list sets BranchId, which looks up BranchName, and setting Price asks
''' frmGaldaRix to recompute its total instead of raising an event.
''' </summary>
Public Class OneClickRecord
    Implements System.IDisposable
    Implements ComponentModel.INotifyPropertyChanged

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Handler exceptions are caught and discarded, so a failing subscriber cannot abort the setter
    ''' that called this, and the backing field has already been updated by then.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

    Private _SellOrders As String
    Public Property SellOrders As String
        Get
            Return _SellOrders
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing as equal to an empty string, so assigning ""
            ' while the field is Nothing stores nothing and raises no event; the other string
            ' setters behave the same.
            If value <> _SellOrders Then
                _SellOrders = value
                NotifyPropertyChanged("SellOrders")
            End If
        End Set
    End Property

    Private _SellTrade As String
    Public Property SellTrade As String
        Get
            Return _SellTrade
        End Get
        Set(value As String)
            If value <> _SellTrade Then
                _SellTrade = value
                NotifyPropertyChanged("SellTrade")
            End If
        End Set
    End Property


    Private _Price As Decimal
    Public Property Price As Decimal
        Get
            Return _Price
        End Get
        Set(value As Decimal)
            ' Decimal compares by value, so assigning 1.00 when 1.0 is stored counts as no change
            ' and the first scale is kept.
            If value <> _Price Then
                _Price = value
                NotifyPropertyChanged("Price")
            End If
        End Set
    End Property
    Private _BuyTrade As String
    Public Property BuyTrade As String
        Get
            Return _BuyTrade
        End Get
        Set(value As String)
            If value <> _BuyTrade Then
                _BuyTrade = value
                NotifyPropertyChanged("BuyTrade")
            End If
        End Set
    End Property
    Private _BuyOrders As String
    Public Property BuyOrders As String
        Get
            Return _BuyOrders
        End Get
        Set(value As String)
            If value <> _BuyOrders Then
                _BuyOrders = value
                NotifyPropertyChanged("BuyOrders")
            End If
        End Set
    End Property


    Private _disposed As Boolean = False
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' No resources are held; this only records that disposal happened, and repeat calls leave the
    ''' flag as it is.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
End Class
Public Class OrderItem
    Implements ComponentModel.INotifyPropertyChanged
    Public myListItem As Telerik.WinControls.UI.ListViewDataItem

    ''' <summary>
    ''' Only the list-view item is stored here, so numeric properties start at zero and strings at
    ''' Nothing until assigned.
    ''' </summary>
    Sub New(listItem As Telerik.WinControls.UI.ListViewDataItem)
        myListItem = listItem
    End Sub

    Public Property ItemId As Long
    Public Property ScriptId As Long
    Public Property Weight As Decimal
    Public Property DeliveryCharges As Decimal
    Public Property MakingCharges As Decimal
    Public Property Premium As Decimal
    Public Property VAT As Decimal
    Public Property ImageUrl As String



    Private name_ As String
    Public Property Name() As String
        Get
            Return name_
        End Get
        Set(ByVal value As String)
            name_ = value
            OnPropertyChanged("Name")
        End Set
    End Property

    Private branchName_ As String
    Public Property BranchName() As String
        Get
            Return branchName_
        End Get
        Set(ByVal value As String)
            branchName_ = value
            OnPropertyChanged("BranchName")
        End Set
    End Property

    Private branchId_ As Long
    Public Property BranchId() As Long
        Get
            Return branchId_
        End Get
        Set(ByVal value As Long)
            branchId_ = value
            ' The ?. operators make a missing dictionary yield Nothing, which If treats as False,
            ' so BranchName keeps its old value; a known id raises BranchName's event before
            ' BranchId's.
            If mGeneral.souqBranchesDic?.ContainsKey(branchId_) Then
                BranchName = mGeneral.souqBranchesDic?(branchId_).Name
            End If
            OnPropertyChanged("BranchId")
        End Set
    End Property
    Dim price_ As Decimal
    Public Property Price() As Decimal
        Get
            Return price_
        End Get
        Set(ByVal value As Decimal)
            ' Price raises no PropertyChanged; instead the total on frmGaldaRix is recomputed, and
            ' only while that form is visible.
            price_ = value
            If frmGaldaRix.Visible Then
                frmGaldaRix.SumTotal()
            End If
        End Set
    End Property
    Private amount_ As Integer
    Public Property Amount() As Integer
        Get
            Return amount_
        End Get
        Set(ByVal value As Integer)
            amount_ = value
            OnPropertyChanged("Amount")
        End Set
    End Property

    Private _ListAvailableBranches As List(Of Long)
    Public Property ListAvailableBranches As List(Of Long)
        Get
            Return _ListAvailableBranches
        End Get
        Set(value As List(Of Long))
            _ListAvailableBranches = value
            ' An empty list keeps the current BranchId; otherwise the first id wins, e.g. {7, 3}
            ' sets BranchId to 7 and, through its setter, BranchName for 7. This property raises
            ' no event of its own.
            If _ListAvailableBranches.Count > 0 Then
                BranchId = _ListAvailableBranches.First
            End If

        End Set
    End Property

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        Try
            RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
        Catch ex As Exception

        End Try
    End Sub
End Class
