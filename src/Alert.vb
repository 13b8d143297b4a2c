' Models a price alert for display and editing, keeping derived display text in step with its
' source fields. Condition is computed on each read from AlertType, SymbolType,
' AlertConditionType, Price and Frequency. Each of those setters raises a change for "Condition"
' rather than for its own name. Enable is mirrored into EnableString through GetYesNoString,
' setting CurrencyId overwrites Script with the currency name, and a HitDate value is shown as
' text through LastHitDate.
Imports System.ComponentModel
Imports CyteTro.General

Public Class Alert : Implements IDisposable, INotifyPropertyChanged


#Region "#Properties"
    ''' <summary>
    ''' Public auto-property that serves as ID's storage. Setting it directly changes ID without
    ''' notifying listeners.
    ''' </summary>
    Public Property _ID As Long
    Public Property ID As Long
        Get
            Return _ID
        End Get
        Set(value As Long)
            If value <> _ID Then
                _ID = value
                NotifyPropertyChanged("ID")
            End If
        End Set
    End Property

    Private _Enable As Boolean
    Public Property Enable As Boolean
        Get
            Return _Enable
        End Get
        Set(value As Boolean)
            ' Enable raises its notification even when the value is unchanged. EnableString, by
            ' contrast, notifies only when its text actually differs.
            _Enable = value
            EnableString = GetYesNoString(_Enable)
            NotifyPropertyChanged("Enable")
        End Set
    End Property

    Private _EnableString As String
    Public Property EnableString As String
        Get
            Return _EnableString
        End Get
        Set(value As String)
            If value <> _EnableString Then
                _EnableString = value
                NotifyPropertyChanged("EnableString")
            End If

        End Set
    End Property

    Private _Script As String
    Public Property Script As String
        Get
            Return _Script
        End Get
        Set(value As String)
            _Script = value
            NotifyPropertyChanged("Script")
        End Set
    End Property

    Public ReadOnly Property Condition As String
        Get
            Return GetCondition()
        End Get
    End Property


    ''' <summary>
    ''' Example: a non-frequent alert with SymbolType Bid, Greater_Than and Price 1.25 gives "Bid
    ''' &gt; 1.25". Any other SymbolType shows "Ask", and any other condition type shows "&lt;". A
    ''' FrequentPriceAlert with Frequency 15 gives "Every 15 Minutes".
    ''' </summary>
    Private Function GetCondition() As String
        If Me.AlertType = PriceAlertType_Enum.FrequentPriceAlert Then
            Return String.Format("Every {0} Minutes", Me.Frequency)
        Else
            Return String.Format("{0} {1} {2}", IIf(SymbolType = AlertPriceType_Enum.Bid, "Bid", "Ask"), IIf(AlertConditionType = AlertConditionType_Enum.Greater_Than, ">", "<"), Me.Price)
        End If
    End Function

    Public ReadOnly Property LastHitDate As String
        Get
            If HitDate.HasValue Then
                Return mGeneral.FormatSystemDateTime(HitDate.Value, DateTimeFormat_Enum.DateTime, Format_Enum.FromServer, True, False, True)
            Else
                Return ""
            End If
        End Get
    End Property

    Private _SymbolType As AlertPriceType_Enum
    Public Property SymbolType As AlertPriceType_Enum
        Get
            Return _SymbolType
        End Get
        Set(value As AlertPriceType_Enum)
            _SymbolType = value
            ' Listeners are told that Condition changed, not SymbolType. The same holds for the
            ' four setters below.
            NotifyPropertyChanged("Condition")
        End Set
    End Property

    Private _AlertConditionType As AlertConditionType_Enum
    Public Property AlertConditionType As AlertConditionType_Enum
        Get
            Return _AlertConditionType
        End Get
        Set(value As AlertConditionType_Enum)
            _AlertConditionType = value
            NotifyPropertyChanged("Condition")
        End Set
    End Property

    Private _AlertType As PriceAlertType_Enum
    Public Property AlertType As PriceAlertType_Enum
        Get
            Return _AlertType
        End Get
        Set(value As PriceAlertType_Enum)
            _AlertType = value
            NotifyPropertyChanged("Condition")
        End Set
    End Property

    Private _Price As Decimal
    Public Property Price As Decimal
        Get
            Return _Price
        End Get
        Set(value As Decimal)
            _Price = value
            NotifyPropertyChanged("Condition")
        End Set
    End Property

    Private _Frequency As Integer
    Public Property Frequency As Integer
        Get
            Return _Frequency
        End Get
        Set(value As Integer)
            _Frequency = value
            NotifyPropertyChanged("Condition")
        End Set
    End Property

    Private _CurrencyId As Long
    Public Property CurrencyId As Long
        Get
            Return _CurrencyId
        End Get
        Set(value As Long)
            _CurrencyId = value
            ' Script is replaced by the currency name every time CurrencyId is set, which raises
            ' "Script". CurrencyId raises no notification of its own.
            Script = mGeneral.GetCurrencyName(CStr(_CurrencyId))
        End Set
    End Property

    Private _HitDate As DateTime?
    Public Property HitDate As DateTime?
        Get
            Return _HitDate
        End Get
        Set(value As DateTime?)
            _HitDate = value
            ' Only a non-null value raises LastHitDate. Setting Nothing changes the stored value
            ' without notifying anyone.
            If (_HitDate.HasValue) Then
                NotifyPropertyChanged("LastHitDate")
            End If
        End Set
    End Property

    Private _UserId As Long
    Public Property UserId As Long
        Get
            Return _UserId
        End Get
        Set(value As Long)
            _UserId = value
        End Set
    End Property
#End Region


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

#Region "Implement Disposable"
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region

End Class
