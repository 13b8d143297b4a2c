' Bindable measurement unit with an id, a display name and a decimal factor, read and written as
' JSON under camel-case keys. Each setter returns early when the new value equals the current one,
' so PropertyChanged fires only on real changes. Raising the event is delegated to
' RaisePropertyChangedToEach.
Imports CyteTro.General
Imports System.ComponentModel
Imports Newtonsoft.Json

Public Class AmountUnit : Implements INotifyPropertyChanged, IDisposable

    <JsonProperty("unitId")> Public Property UnitId As Long
        Get
            Return _unitId
        End Get

        Set(value As Long)
            If value = _unitId Then
                Exit Property
            End If

            _unitId = value
            NotifyPropertyChanged("UnitId")
        End Set
    End Property

    <JsonProperty("unitName")> Public Property UnitName As String
        Get
            Return _unitName
        End Get

        Set(value As String)
            ' VB string equality treats Nothing and "" as equal, so moving between them raises
            ' nothing.
            If value = _unitName Then
                Exit Property
            End If

            _unitName = value
            NotifyPropertyChanged("UnitName")
        End Set
    End Property

    <JsonProperty("unitFactor")> Public Property UnitFactor As Decimal
        Get
            Return _unitFactor
        End Get

        Set(value As Decimal)
            If value = _unitFactor Then
                Exit Property
            End If

            _unitFactor = value
            NotifyPropertyChanged("UnitFactor")
        End Set
    End Property


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        ' PropertyChangedEvent is the event's hidden backing delegate, and it is Nothing while no
        ' one has subscribed.
        RaisePropertyChangedToEach(PropertyChangedEvent, Me, info)
    End Sub


    Private _unitId As Long
    Private _unitName As String
    Private _unitFactor As Decimal

#Region "Implement Disposable"
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    ''' <summary>
    ''' Only sets the flag; repeated calls do nothing more.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region

End Class
