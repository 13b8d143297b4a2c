' Holds an account copier policy and its settings for each currency. JSON names map the properties
' to a service payload, and change notifications serve bound UI. AccountCopierPolicy owns a list
' of AccountCopierPolicyDetails; assigning that list rebuilds CurrenciesPropsDic, keyed by
' currency id and limited to ids present in the global symbolsDic. Each detail fills in its
' display names from symbolsDic when its currency id changes. DiffProperties compares a detail
' with another one and yields an AccountCopierPolicyDetailsConclusion in which only the differing
' settings are set.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports CyteTro.General
Imports Newtonsoft.Json

<Serializable()>
Public Class AccountCopierPolicy
    Implements INotifyPropertyChanged
    Implements ICloneable
    Implements IDisposable

#Region "DECLARES"
    ''' <summary>
    ''' Marking the event NonSerialized keeps subscribers out of the serialized graph. Otherwise a
    ''' non-serializable listener such as a form would make Clone throw.
    ''' </summary>
    <NonSerialized()>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Any exception thrown by a handler is swallowed, so a failing listener cannot abort the
    ''' setter that raised the event.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lookup of details by currency id. It is rebuilt only when CurrenciesDetails is assigned a
    ''' new list instance, so adding or removing items in the existing list does not change it.
    ''' </summary>
    Private _CurrenciesPropsDic As New Dictionary(Of Long, AccountCopierPolicyDetails)
    Public Property CurrenciesPropsDic As Dictionary(Of Long, AccountCopierPolicyDetails)
        Get
            Return _CurrenciesPropsDic
        End Get
        Set(value As Dictionary(Of Long, AccountCopierPolicyDetails))
            _CurrenciesPropsDic = value
        End Set
    End Property

#End Region

#Region "PROPERTIES"
    Private _policyId As Long
    Private _policyName As String
    Private _parentId As Long
    Private _policyTypeId As General.PolicyTypeEnum
    Private _currenciesDetails As DisposableList(Of AccountCopierPolicyDetails)

    ''' <summary>
    ''' Each setter in this class raises PropertyChanged only when the value actually differs, and
    ''' passes the property name rather than the JSON name.
    ''' </summary>
    <JsonProperty("PolicyName")> _
    Public Property PolicyName As String
        Get
            Return _policyName
        End Get
        Set(ByVal value As String)
            If value <> _policyName Then
                Me._policyName = value
                NotifyPropertyChanged("PolicyName")
            End If
        End Set
    End Property

    <JsonProperty("parentId")> _
    Public Property ParentId As Long
        Get
            Return _parentId
        End Get
        Set(ByVal value As Long)
            If value <> _parentId Then
                Me._parentId = value
                NotifyPropertyChanged("ParentId")
            End If
        End Set
    End Property

    <JsonProperty("policyTypeId")> _
    Public Property PolicyTypeId As General.PolicyTypeEnum
        Get
            Return _policyTypeId
        End Get
        Set(ByVal value As General.PolicyTypeEnum)
            If value <> _policyTypeId Then
                Me._policyTypeId = value
                NotifyPropertyChanged("PolicyTypeId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Serialized under the JSON name id rather than PolicyId.
    ''' </summary>
    <JsonProperty("id")> _
    Public Property PolicyId As Long
        Get
            Return _policyId
        End Get
        Set(ByVal value As Long)
            If value <> _policyId Then
                Me._policyId = value
                NotifyPropertyChanged("PolicyId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning a different list instance stores it and rebuilds CurrenciesPropsDic; assigning the
    ''' same instance, or any assignment while finalizingSystem is set, does nothing. No
    ''' PropertyChanged is raised for this property.
    ''' </summary>
    <JsonProperty("updateAccountMirroringPolicyDetailReflectionDTO")> _
    Public Property CurrenciesDetails As DisposableList(Of AccountCopierPolicyDetails)
        Get
            Return _currenciesDetails
        End Get
        Set(ByVal value As DisposableList(Of AccountCopierPolicyDetails))
            If Not finalizingSystem Then

                If Not value Is _currenciesDetails Then
                    Dim newLst As New Dictionary(Of Long, AccountCopierPolicyDetails)
                    ' The list is stored before the dictionaries are built, so a throw below
                    ' leaves the new list paired with the previous CurrenciesPropsDic.
                    _currenciesDetails = value
                    ' Currency ids must be unique within the list, because ToDictionary throws on
                    ' a duplicate key. Example: details with ids 1, 2 and 3, with only 1 and 3 in
                    ' symbolsDic, give CurrenciesPropsDic with keys 1 and 3, while the list still
                    ' holds all three.
                    newLst = _currenciesDetails.ToDictionary(Function(x) x.CurrencyId)

                    Me.CurrenciesPropsDic = newLst.Values.Where(Function(Currency) symbolsDic.ContainsKey(Currency.CurrencyId)).ToDictionary(Function(x) x.CurrencyId)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text: for a super root user a policy named Gold with id 42 shows as "Gold ~ PID:
    ''' (42)", and for anyone else just "Gold". JsonIgnore keeps it out of the payload.
    ''' </summary>
    <JsonIgnore()>
    Public ReadOnly Property PolicyNameWithId As String
        Get
            Return String.Format("{0}{1}", PolicyName, IIf(IsSuperRootUser(), String.Format(" ~ PID: ({0})", PolicyId), ""))
        End Get
    End Property

#End Region

#Region "METHODS"
    ''' <summary>
    ''' Deep copy through BinaryFormatter, so every object reachable from this policy must be
    ''' Serializable. Handlers attached to PropertyChanged are not copied.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim listMemoryStream As New MemoryStream()
        Dim bformatter As BinaryFormatter = New BinaryFormatter()
        bformatter.Serialize(listMemoryStream, Me)
        ' The stream must be rewound after writing, or Deserialize would start reading at the end.
        listMemoryStream.Seek(0, SeekOrigin.Begin)
        ' BinaryFormatter restores fields directly, so the CurrenciesDetails setter and its
        ' symbolsDic filter do not run for the copy. The copy's dictionary and list share the same
        ' copied detail objects, as they do in the source.
        Dim obj As Object = bformatter.Deserialize(listMemoryStream)
        listMemoryStream.Dispose()
        Return obj
    End Function
#End Region


#Region "IDisposable Support"
    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only marks the instance as disposed. The details list is not disposed here, and repeated
    ''' calls return at once.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If _disposed Then Return
        _disposed = True
    End Sub

#End Region

End Class

''' <summary>
''' Mirroring settings for one currency within a policy, plus display names taken from symbolsDic.
''' </summary>
<Serializable()>
Public Class AccountCopierPolicyDetails
    Implements INotifyPropertyChanged
    Implements IDisposable

#Region "DECLARES"
    <NonSerialized()>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "PROPERTIES"

    Private _currencyId As Long

    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long
        Get
            Return _currencyId
        End Get
        Set(ByVal value As Long)
            ' When the id is known in symbolsDic, the name, parent name and currency type are
            ' copied from it. For an unknown id, or while symbolsDic is Nothing, the previous
            ' values stay. An assigned id equal to the current one, such as 0 on a new instance,
            ' fills nothing.
            If value <> _currencyId Then
                Me._currencyId = value

                If Not symbolsDic Is Nothing AndAlso symbolsDic.ContainsKey(_currencyId) Then
                    Me.CurrencyName = symbolsDic(_currencyId).CurrencyName
                    Me.ParentName = symbolsDic(_currencyId).ParentName
                    Me.CurrencyType = symbolsDic(_currencyId).CurrencyTypeId
                End If

                NotifyPropertyChanged("CurrencyId")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Selection flag set from the grouped grid's check boxes. It raises no PropertyChanged and is
    ''' not compared by DiffProperties.
    ''' </summary>
    Private _isSelected As Boolean = False
    Public Property isSelected As Boolean
        Get
            Return _isSelected
        End Get
        Set(ByVal value As Boolean)
            _isSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Public field filled from symbolsDic's CurrencyTypeId in the CurrencyId setter. CurrencyName
    ''' and ParentName below are plain properties with no notification.
    ''' </summary>
    Public CurrencyType As CurrencyType_Enum
    Private _CurrencyName As String
    Public Property CurrencyName As String
        Get
            Return _CurrencyName
        End Get
        Set(value As String)
            _CurrencyName = value
        End Set
    End Property
    Private _ParentName As String
    Public Property ParentName As String
        Get
            Return _ParentName
        End Get
        Set(value As String)
            _ParentName = value
        End Set
    End Property

    Private _percentageValue As Decimal
    <JsonProperty("percentageValue")>
    Public Property PercentageValue As Decimal
        Get
            Return _percentageValue
        End Get
        Set(ByVal value As Decimal)
            If value <> _percentageValue Then
                Me._percentageValue = value
                NotifyPropertyChanged("PercentageValue")
            End If
        End Set
    End Property

    Private _slippage As Integer
    <JsonProperty("slippage")>
    Public Property Slippage As Integer
        Get
            Return _slippage
        End Get
        Set(ByVal value As Integer)
            If value <> _slippage Then
                Me._slippage = value
                NotifyPropertyChanged("Slippage")
            End If
        End Set
    End Property

    Private _typesToMirror As General.TypesToMirror
    <JsonProperty("typesToMirrorType")>
    Public Property TypesToMirror As General.TypesToMirror
        Get
            Return _typesToMirror
        End Get
        Set(ByVal value As General.TypesToMirror)
            If value <> _typesToMirror Then
                Me._typesToMirror = value
                NotifyPropertyChanged("TypesToMirror")
            End If
        End Set
    End Property

    Private _ordersToMirror As General.OrdersToMirror
    <JsonProperty("ordersToMirrorType")>
    Public Property OrdersToMirror As General.OrdersToMirror
        Get
            Return _ordersToMirror
        End Get
        Set(ByVal value As General.OrdersToMirror)
            If value <> _ordersToMirror Then
                Me._ordersToMirror = value
                NotifyPropertyChanged("OrdersToMirror")
            End If
        End Set
    End Property

    Private _enable As Boolean
    <JsonProperty("enable")>
    Public Property Enable As Boolean
        Get
            Return _enable
        End Get
        Set(ByVal value As Boolean)
            If value <> _enable Then
                Me._enable = value
                NotifyPropertyChanged("Enable")
            End If
        End Set
    End Property

    Private _sameDirection As Boolean
    <JsonProperty("sameDirection")>
    Public Property SameDirection As Boolean
        Get
            Return _sameDirection
        End Get
        Set(ByVal value As Boolean)
            If value <> _sameDirection Then
                Me._sameDirection = value
                NotifyPropertyChanged("SameDirection")
            End If
        End Set
    End Property

    Private _oppositeMirrorIfCloseNotFound As Boolean
    <JsonProperty("oppositeMirrorIfCloseNotFound")>
    Public Property OppositeMirrorIfCloseNotFound As Boolean
        Get
            Return _oppositeMirrorIfCloseNotFound
        End Get
        Set(ByVal value As Boolean)
            If value <> _oppositeMirrorIfCloseNotFound Then
                Me._oppositeMirrorIfCloseNotFound = value
                NotifyPropertyChanged("OppositeMirrorIfCloseNotFound")
            End If
        End Set
    End Property

#End Region

#Region "METHODS"

    ''' <summary>
    ''' currencyId is always copied. Each of the seven settings is copied only when it differs from
    ''' originalItem, and Nothing is returned when none differ. Example: Slippage 5 here and 3 in
    ''' the original, all else equal, gives a conclusion with this currencyId, slippage 5 and every
    ''' other field null. originalItem must not be Nothing, since each comparison reads from it.
    ''' isSelected, the names and CurrencyType are not compared.
    ''' </summary>
    Public Function DiffProperties(originalItem As AccountCopierPolicyDetails) As AccountCopierPolicyDetailsConclusion
        Dim changeExists As Boolean = False
        Dim itm As New AccountCopierPolicyDetailsConclusion
        Dim res As AccountCopierPolicyDetailsConclusion

        itm.currencyId = Me.CurrencyId

        If Not Me.PercentageValue = originalItem.PercentageValue Then
            itm.percentageValue = Me.PercentageValue
            changeExists = True
        End If

        If Not Me.Slippage = originalItem.Slippage Then
            itm.slippage = Me.Slippage
            changeExists = True
        End If

        If Not Me.TypesToMirror = originalItem.TypesToMirror Then
            itm.typesToMirrorType = Me.TypesToMirror
            changeExists = True
        End If

        If Not Me.OrdersToMirror = originalItem.OrdersToMirror Then
            itm.ordersToMirrorType = Me.OrdersToMirror
            changeExists = True
        End If

        If Not Me.Enable = originalItem.Enable Then
            itm.isEnable = Me.Enable
            changeExists = True
        End If

        If Not Me.SameDirection = originalItem.SameDirection Then
            itm.isSameDirection = Me.SameDirection
            changeExists = True
        End If

        If Not Me.OppositeMirrorIfCloseNotFound = originalItem.OppositeMirrorIfCloseNotFound Then
            itm.isOppositeMirrorIfCloseNotFound = Me.OppositeMirrorIfCloseNotFound
            changeExists = True
        End If

        If changeExists = False Then
            res = Nothing
        Else
            res = itm
        End If

        Return res

    End Function
#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Like the policy's Dispose, it only sets the flag, and a second call returns at once.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If _disposed Then Return
        _disposed = True
    End Sub

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

''' <summary>
''' Changes produced by DiffProperties for one currency. Every setting is nullable, so null means
''' the setting did not differ. slippage holds the Integer value widened to Decimal.
''' </summary>
Public Class AccountCopierPolicyDetailsConclusion
#Region "PROPERTIES"

    Private _currencyId As Long
    Public Property currencyId As Long
        Get
            Return _currencyId
        End Get
        Set(ByVal value As Long)
            _currencyId = value
        End Set
    End Property

    Private _percentageValue As Nullable(Of Decimal)
    Public Property percentageValue As Nullable(Of Decimal)
        Get
            Return _percentageValue
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _percentageValue = value
        End Set
    End Property

    Private _slippage As Nullable(Of Decimal)
    Public Property slippage As Nullable(Of Decimal)
        Get
            Return _slippage
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _slippage = value
        End Set
    End Property

    Private _typesToMirrorType As Nullable(Of General.TypesToMirror)
    Public Property typesToMirrorType As Nullable(Of General.TypesToMirror)
        Get
            Return _typesToMirrorType
        End Get
        Set(ByVal value As Nullable(Of General.TypesToMirror))
            _typesToMirrorType = value
        End Set
    End Property

    Private _ordersToMirrorType As Nullable(Of General.OrdersToMirror)
    Public Property ordersToMirrorType As Nullable(Of General.OrdersToMirror)
        Get
            Return _ordersToMirrorType
        End Get
        Set(ByVal value As Nullable(Of General.OrdersToMirror))
            _ordersToMirrorType = value
        End Set
    End Property

    Private _isEnable As Nullable(Of Boolean)
    Public Property isEnable As Nullable(Of Boolean)
        Get
            Return _isEnable
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _isEnable = value
        End Set
    End Property

    Private _isSameDirection As Nullable(Of Boolean)
    Public Property isSameDirection As Nullable(Of Boolean)
        Get
            Return _isSameDirection
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _isSameDirection = value
        End Set
    End Property

    Private _isOppositeMirrorIfCloseNotFound As Nullable(Of Boolean)
    Public Property isOppositeMirrorIfCloseNotFound As Nullable(Of Boolean)
        Get
            Return _isOppositeMirrorIfCloseNotFound
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _isOppositeMirrorIfCloseNotFound = value
        End Set
    End Property
#End Region
End Class
