' Holds an agent commission policy and its per-currency commission rows for UI binding and JSON
' exchange, using Newtonsoft.Json key names. Assigning a different row list rebuilds
' CurrenciesPropsDic, a lookup by CurrencyId limited to currencies present in symbolsDic. Each
' row's CurrencyId setter copies display names from that same symbolsDic. DiffProperties compares
' an edited row with another row and yields only the fields that differ. Clone supplies an
' independent copy through a JSON round trip.
Imports System.ComponentModel
Imports CyteTro.General
Imports Newtonsoft.Json.JsonConvert

<Serializable()> Public Class AgentCommissionPolicy : Implements INotifyPropertyChanged, ICloneable, IDisposable

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Any exception thrown by a subscriber is caught and dropped, so a property assignment never
    ''' fails because of a listener.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

    Private _policyId As Long
    Private _policyName As String
    Private _parentId As Long
    Private _policyTypeId As PolicyTypeEnum
    Private _currenciesDetails As DisposableList(Of AgentCommissionPolicyDetails)

    ''' <summary>
    ''' Keyed by CurrencyId and rebuilt only by the CurrenciesDetails setter. Rows whose currency is
    ''' absent from symbolsDic are left out, so it can hold fewer entries than the list. It is not
    ''' marked JsonIgnore, so it is serialized as well.
    ''' </summary>
    Public Property CurrenciesPropsDic As Dictionary(Of Long, AgentCommissionPolicyDetails) = New Dictionary(Of Long, AgentCommissionPolicyDetails)

    <Newtonsoft.Json.JsonProperty("PolicyName")> Public Property PolicyName As String
        Get
            Return _policyName
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and "" as equal, so changing the name between
            ' those two raises no notification.
            If (value <> _policyName) Then
                _policyName = value
                NotifyPropertyChanged("PolicyName")
            End If
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty("parentId")> Public Property ParentId As Long
        Get
            Return _parentId
        End Get
        Set(value As Long)
            If value <> _parentId Then
                _parentId = value
                NotifyPropertyChanged("ParentId")
            End If
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty("policyTypeId")> Public Property PolicyTypeId As PolicyTypeEnum
        Get
            Return _policyTypeId
        End Get
        Set(value As PolicyTypeEnum)
            If value <> _policyTypeId Then
                _policyTypeId = value
                NotifyPropertyChanged("PolicyTypeId")
            End If
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty("id")> Public Property PolicyId As Long
        Get
            Return _policyId
        End Get
        Set(value As Long)
            If value <> _policyId Then
                _policyId = value
                NotifyPropertyChanged("PolicyId")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("updateAgentCommissionPolicyDetailReflectionDTO")> Public Property CurrenciesDetails As DisposableList(Of AgentCommissionPolicyDetails)
        Get
            Return _currenciesDetails
        End Get
        Set(value As DisposableList(Of AgentCommissionPolicyDetails))
            ' Skipped while finalizingSystem is set and when the same list instance is assigned
            ' again. Rows added to the current list afterwards therefore reach CurrenciesPropsDic
            ' only when a different list is assigned.
            If Not finalizingSystem AndAlso value IsNot _currenciesDetails Then
                Dim tempDic = New Dictionary(Of Long, AgentCommissionPolicyDetails)
                _currenciesDetails = value
                ' This replaces the empty dictionary created above. Two rows with the same
                ' CurrencyId make ToDictionary throw ArgumentException, and by then the field
                ' already holds the new list.
                tempDic = _currenciesDetails.ToDictionary(Function(x) x.CurrencyId)
                ' Example: rows for currencies 3, 7 and 9, with only 3 and 9 in symbolsDic, give a
                ' dictionary keyed 3 and 9. The previous dictionary is replaced rather than
                ' cleared, so any holder of it keeps the old contents.
                Me.CurrenciesPropsDic = tempDic.Values.Where(Function(Currency) symbolsDic.ContainsKey(Currency.CurrencyId)).ToDictionary(Function(x) x.CurrencyId)
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonIgnore()> Public ReadOnly Property PolicyNameWithId As String
        Get
            ' IIf evaluates both branches, so the PID text is always built, but it is shown only
            ' to super-root users. Example: PolicyName "Gold" and PolicyId 12 give "Gold ~ PID:
            ' (12)" for them and "Gold" for everyone else.
            Return String.Format("{0}{1}", PolicyName, IIf(IsSuperRootUser, String.Format(" ~ PID: ({0})", PolicyId), ""))
        End Get
    End Property

    ''' <summary>
    ''' Makes a deep copy by JSON round trip, so the copy shares no objects with this instance. Only
    ''' what Newtonsoft.Json writes by default survives: public properties and fields not marked
    ''' JsonIgnore. Properties on the copy are restored through their setters.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim json As String = SerializeObject(Me)
        Return DeserializeObject(Of AgentCommissionPolicy)(json)
    End Function

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only records that disposal happened. Repeated calls change nothing, and no rows are
    ''' released.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

End Class
<Serializable()> Public Class AgentCommissionPolicyDetails : Implements INotifyPropertyChanged, IDisposable

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When the id changes and symbolsDic knows it, CurrencyName, ParentName and CurrencyType are
    ''' refreshed before CurrencyId is announced. An unknown id keeps the previous names and type.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("currencyId")> Public Property CurrencyId As Long
        Get
            Return _currencyId
        End Get
        Set(value As Long)
            If value <> _currencyId Then
                _currencyId = value
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_currencyId) Then
                    Me.CurrencyName = symbolsDic(_currencyId).CurrencyName
                    Me.ParentName = symbolsDic(_currencyId).ParentName
                    Me.CurrencyType = symbolsDic(_currencyId).CurrencyTypeId
                End If
                NotifyPropertyChanged("CurrencyId")
            End If
        End Set
    End Property

    Public Property isSelected As Boolean = False


    Public Property CurrencyName As String
    Public Property ParentName As String
    ''' <summary>
    ''' Public field rather than a property, so it raises no change notification. It is filled from
    ''' symbolsDic by the CurrencyId setter.
    ''' </summary>
    Public CurrencyType As CurrencyType_Enum

    <Newtonsoft.Json.JsonProperty("openCommissionValue")> Public Property OpenCommissionValue As Decimal
        Get
            Return _openCommission
        End Get
        Set(value As Decimal)
            If value <> _openCommission Then
                _openCommission = value
                NotifyPropertyChanged("OpenCommission")
            End If
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty("openCommissionType")> Public Property OpenCommissionType As CommissionType_Enum
        Get
            Return _openCommissionType
        End Get
        Set(value As CommissionType_Enum)
            If value <> _openCommissionType Then
                _openCommissionType = value
                NotifyPropertyChanged("OpenCommissionType")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("closedCommissionValue")> Public Property CloseCommissionValue As Decimal
        Get
            Return _closeCommission
        End Get
        Set(value As Decimal)
            If value <> _closeCommission Then
                _closeCommission = value
                NotifyPropertyChanged("CloseCommission")
            End If
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty("closedCommissionType")> Public Property CloseCommissionType As CommissionType_Enum
        Get
            Return _closeCommissionType
        End Get
        Set(value As CommissionType_Enum)
            If value <> _closeCommissionType Then
                _closeCommissionType = value
                NotifyPropertyChanged("CloseCommissionType")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("isBrokerCommission")> Public Property BrokerCommission As Boolean
        Get
            Return _brokerCommission
        End Get
        Set(value As Boolean)
            If value <> _brokerCommission Then
                _brokerCommission = value
                NotifyPropertyChanged("BrokerCommission")
            End If
        End Set
    End Property

    Private _currencyId As Long
    Private _openCommission As Decimal
    Private _closeCommission As Decimal
    Private _brokerCommission As Boolean
    Private _openCommissionType As CommissionType_Enum
    Private _closeCommissionType As CommissionType_Enum

    ''' <summary>
    ''' Compares each commission field of this row with originalItem; CurrencyId itself is not
    ''' compared. The result always carries this row's CurrencyId, and only the differing fields
    ''' hold values. Returns Nothing when no field differs, and originalItem must not be Nothing.
    ''' Example: original open value 1.5 and current 2.0, with all else equal, gives currencyId plus
    ''' openCommissionValue 2.0.
    ''' </summary>
    Public Function DiffProperties(ByVal originalItem As AgentCommissionPolicyDetails) As AgentCommissionPolicyDetailsConclusion
        Dim dto = New AgentCommissionPolicyDetailsConclusion
        Dim hasChanged = False

        dto.currencyId = Me.CurrencyId

        If originalItem.OpenCommissionValue <> Me.OpenCommissionValue Then
            dto.openCommissionValue = Me.OpenCommissionValue
            hasChanged = True
        End If

        If originalItem.CloseCommissionValue <> Me.CloseCommissionValue Then
            dto.closedCommissionValue = Me.CloseCommissionValue
            hasChanged = True
        End If

        If originalItem.OpenCommissionType <> Me.OpenCommissionType Then
            dto.openCommissionType = Me.OpenCommissionType
            hasChanged = True
        End If

        If originalItem.CloseCommissionType <> Me.CloseCommissionType Then
            dto.closedCommissionType = Me.CloseCommissionType
            hasChanged = True
        End If

        If originalItem.BrokerCommission <> Me.BrokerCommission Then
            dto.isBrokerCommission = Me.BrokerCommission
            hasChanged = True
        End If

        If (hasChanged) Then
            Return dto
        End If

        Return Nothing

    End Function

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

End Class

''' <summary>
''' Change record produced by DiffProperties. A Nothing member means that field did not change, and
''' a value is the new setting.
''' </summary>
Public Class AgentCommissionPolicyDetailsConclusion

    Public Property currencyId As Long
    Public Property openCommissionValue As Nullable(Of Decimal)
    Public Property closedCommissionValue As Nullable(Of Decimal)
    Public Property openCommissionType As Nullable(Of CommissionType_Enum)
    Public Property closedCommissionType As Nullable(Of CommissionType_Enum)
    Public Property isBrokerCommission As Nullable(Of Boolean)

End Class
