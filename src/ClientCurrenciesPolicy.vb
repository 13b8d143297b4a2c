' Models one client currency policy that can be serialized, cloned and bound to a UI. The identity
' properties raise PropertyChanged only when their value actually changes. Assigning the detail
' list also rebuilds a lookup of those details, keyed by currency id and limited to ids found in
' symbolsDic. Clone makes an independent copy by serializing and deserializing the object, and
' Dispose only marks the instance as disposed. A second class is a flat record of per-currency
' settings in which each setting may be absent.
Imports Newtonsoft.Json
Imports System.ComponentModel

<Serializable>
Public Class ClientCurrenciesPolicy
    Implements INotifyPropertyChanged, ICloneable, IDisposable

    <NonSerialized>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(info As String)

        ' Exceptions thrown by subscribers are swallowed here, so a failing handler cannot break
        ' the property setter that raised the event.
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A new instance starts with an empty dictionary. The CurrenciesDetails setter replaces it, so
    ''' it always mirrors the last detail list that was accepted.
    ''' </summary>
    Public Property CurrenciesPropsDic As New Dictionary(Of Long, ClientCurrenciesPolicyDetails)

    Private _policyId As Long
    Private _policyName As String
    Private _parentId As Long
    Private _policyTypeId As General.PolicyTypeEnum
    Private _currenciesDetails As DisposableList(Of ClientCurrenciesPolicyDetails)

    <JsonProperty("PolicyName")>
    Public Property PolicyName As String
        Get
            Return _policyName
        End Get
        Set(value As String)
            ' The inequality guard means assigning the current value again neither stores anything
            ' nor notifies. The other identity setters follow the same pattern.
            If value <> _policyName Then
                _policyName = value
                NotifyPropertyChanged("PolicyName")
            End If
        End Set
    End Property

    <JsonProperty("parentId")>
    Public Property ParentId As Long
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

    <JsonProperty("policyTypeId")>
    Public Property PolicyTypeId As General.PolicyTypeEnum
        Get
            Return _policyTypeId
        End Get
        Set(value As General.PolicyTypeEnum)
            If value <> _policyTypeId Then
                _policyTypeId = value
                NotifyPropertyChanged("PolicyTypeId")
            End If
        End Set
    End Property

    <JsonProperty("id")>
    Public Property PolicyId As Long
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

    <JsonProperty("getCurrencyPolicyDetailDTOList")>
    Public Property CurrenciesDetails As DisposableList(Of ClientCurrenciesPolicyDetails)
        Get
            Return _currenciesDetails
        End Get
        Set(value As DisposableList(Of ClientCurrenciesPolicyDetails))
            ' While finalizingSystem is set, the assignment is ignored completely: the old list
            ' and the old lookup both stay in place.
            If finalizingSystem Then Exit Property
            ' Assigning the same list instance again skips the rebuild, so changes made inside
            ' that list are not picked up by CurrenciesPropsDic.
            If value Is _currenciesDetails Then Exit Property
            Dim tmp As New Dictionary(Of Long, ClientCurrenciesPolicyDetails)
            _currenciesDetails = value

            ' ToDictionary throws on a duplicate CurrencyId or on a Nothing list. Because
            ' _currenciesDetails is assigned first, such a throw leaves the new list stored while
            ' CurrenciesPropsDic keeps its old contents.
            tmp = _currenciesDetails.ToDictionary(Function(x) x.CurrencyId)
            ' Only details whose currency id is a key of symbolsDic are kept. For example, ids 1,
            ' 2 and 3 with symbolsDic holding 1 and 3 give a lookup keyed by 1 and 3. No
            ' PropertyChanged is raised for this property.
            CurrenciesPropsDic = tmp.Values.
               Where(Function(Currency) symbolsDic.ContainsKey(Currency.CurrencyId)).
               ToDictionary(Function(x) x.CurrencyId)

        End Set

    End Property

    <JsonIgnore>
    Public ReadOnly Property PolicyNameWithId As String
        Get
            ' With PolicyName "Gold" and PolicyId 7, a super root user sees "Gold ~ PID: (7)" and
            ' anyone else sees "Gold". IIf evaluates both branches, so the PID text is always
            ' built.
            Return String.Format("{0}{1}", PolicyName, IIf(IsSuperRootUser(), String.Format(" ~ PID: ({0})", PolicyId), ""))
        End Get

    End Property

    ''' <summary>
    ''' This is a deep copy through binary serialization, so every object reachable from here must
    ''' be serializable, or Serialize throws. Handlers attached to PropertyChanged are not copied.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim ms As New IO.MemoryStream
        Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        bf.Serialize(ms, Me)
        ms.Seek(0, IO.SeekOrigin.Begin)
        ' The result is typed as Object, so callers must cast it back to ClientCurrenciesPolicy.
        Dim obj = bf.Deserialize(ms)
        ms.Dispose()
        Return obj
    End Function

    ''' <summary>
    ''' Records that Dispose has already run, so later calls do nothing.
    ''' </summary>
    Dim _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' No resources are released here; the only effect is setting _disposed.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me._disposed Then
            ' If disposing equals true, dispose all managed 
            ' and unmanaged resources.
            If disposing Then
                ' Dispose managed resources.

                ' Call the appropriate methods to clean up 
                ' unmanaged resources here.
                ' If disposing is false, 
                ' only the following code is executed.
            End If
            ' Note disposing has been done.
            Me._disposed = True
        End If
    End Sub
End Class

''' <summary>
''' Apart from currencyId, every property is nullable, so a setting can be left unset instead of
''' defaulting to zero or False.
''' </summary>
Public Class ClientCurrenciesPolicyDetailsConclusion

    Public Property currencyId As Long
    Public Property visible As Boolean?
    Public Property closeCommissionType As General.CommissionType_Enum?
    Public Property limitOffsetTypeId As General.OffsetType_Enum?
    Public Property stopOffsetTypeId As General.OffsetType_Enum?
    Public Property closedCommissionValue As Decimal?
    Public Property entryAutoBroker As Decimal?
    Public Property limitOffset As Decimal?
    Public Property marketAutoBroker As Decimal?
    Public Property maximumAmountPerDeal As Decimal?
    Public Property maximumQuantity As Decimal?
    Public Property maximumValue As Decimal?
    Public Property percentage As Decimal?
    Public Property minimumAmountPerDeal As Decimal?
    Public Property openCommissionType As General.CommissionType_Enum?
    Public Property intraDayCommissionValue As Decimal?
    Public Property intraDayCommissionTypeId As General.CommissionType_Enum?
    Public Property openCommissionValue As Decimal?
    Public Property requiredMargin As Decimal?
    Public Property requiredMarginType As General.RequiredMarginType_Enum?
    Public Property spread As Decimal?
    Public Property spreadBalance As Decimal?
    Public Property spreadType As General.SpreadType_Enum?
    Public Property stopOffset As Decimal?
    Public Property buyOnly As Boolean?
    Public Property sellOnly As Boolean?


End Class
