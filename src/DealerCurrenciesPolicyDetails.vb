' Describes one currency row of a dealer currency policy: the id and visibility come from JSON,
' while the display name, parent name and type are filled from mGeneral.symbolsDic whenever
' CurrencyId changes. DiffProperties compares a row against its original copy to report only an
' edited visibility.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Telerik.WinControls.Data

<Serializable>
Public Class DealerCurrenciesPolicyDetails
    Implements INotifyPropertyChanged, IDisposable

#Region "Properties"

    <NonSerialized()> Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub


    Private _currencyId As Long
    <JsonProperty("currencyId")> Public Property CurrencyId() As Long
        Get
            Return _currencyId
        End Get
        Set(ByVal value As Long)
            ' Setting the current value, including the default 0 on a new row, skips the lookup.
            If value <> _currencyId Then
                _currencyId = value

                ' When the id is missing from symbolsDic, or symbolsDic is Nothing, the old names
                ' and type stay, so symbolsDic should be loaded before ids are set, including
                ' during JSON deserialization.
                If Not mGeneral.symbolsDic Is Nothing AndAlso mGeneral.symbolsDic.ContainsKey(_currencyId) Then
                    CurrencyName = mGeneral.symbolsDic(_currencyId).CurrencyName
                    ParentName = mGeneral.symbolsDic(_currencyId).ParentName
                    CurrencyType = mGeneral.symbolsDic(_currencyId).CurrencyTypeId
                End If
            End If
        End Set
    End Property

    Private _visible As Boolean
    <JsonProperty("visible")> Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            If value <> _visible Then
                _visible = value
                NotifyPropertyChanged("Visible")
            End If
        End Set
    End Property

    Public Sub New()

    End Sub


    ''' <summary>
    ''' Selection is UI state only; it is never serialized to JSON and changes raise no
    ''' notification.
    ''' </summary>
    Private _isSelected As Boolean = False
    <JsonIgnore()>
    Public Property isSelected As Boolean
        Get
            Return _isSelected
        End Get
        Set(value As Boolean)
            _isSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Name, parent name and type are derived from symbolsDic, so they are left out of the JSON
    ''' payload.
    ''' </summary>
    Private _CurrencyName As String
    <JsonIgnore()>
    Public Property CurrencyName As String
        Get
            Return _CurrencyName
        End Get
        Set(ByVal value As String)
            _CurrencyName = value
        End Set
    End Property

    Private _ParentName As String
    <JsonIgnore()>
    Public Property ParentName As String
        Get
            Return _ParentName
        End Get
        Set(ByVal value As String)
            _ParentName = value
        End Set
    End Property

    <JsonIgnore()>
    Public CurrencyType As General.CurrencyType_Enum

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns a conclusion holding the currency id and new visibility only when Visible differs
    ''' from originalItem, otherwise Nothing; for example original False and current True gives
    ''' visible True, while equal values give Nothing so unchanged rows can be skipped.
    ''' </summary>
    Public Function DiffProperties(ByVal originalItem As DealerCurrenciesPolicyDetails) As DealerCurrenciesPolicyDetailsConclusion
        'compare only basic properties
        Dim ret As New DealerCurrenciesPolicyDetailsConclusion
        Dim foundModifiedItem As Boolean = False

        ret.currencyId = Me.CurrencyId


        If Me.Visible <> originalItem.Visible Then
            ret.visible = Me.Visible
            foundModifiedItem = True
        End If

        If foundModifiedItem Then
            Return ret
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region "IDiposable Support"

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Me._disposed Then
            Exit Sub
        End If
        Me._disposed = True
    End Sub


#End Region
End Class
