' Holds one dealer currency policy, mapped by Json.NET attributes to API field names, with change
' notification for binding and a deep copy through binary serialization. Assigning
' CurrenciesDetails is the main data path: the list is keyed by currency id and filtered against
' mGeneral.symbolsDic into CurrenciesPropsDic. Setters raise PropertyChanged only on a real
' change.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Telerik.WinControls.Data

<Serializable>
Public Class DealerCurrenciesPolicy
    Implements INotifyPropertyChanged, ICloneable, IDisposable

#Region "Properties"

    <NonSerialized()> Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' A handler's exception is caught and discarded, so a failing subscriber never aborts the
    ''' setter.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Details keyed by CurrencyId, limited to ids in mGeneral.symbolsDic; replaced wholesale
    ''' whenever CurrenciesDetails is assigned, not kept in step with later edits to the list.
    ''' </summary>
    Public Property CurrenciesPropsDic As New Dictionary(Of Long, DealerCurrenciesPolicyDetails)

    Private _policyName As String
    <JsonProperty("PolicyName")> Public Property PolicyName() As String
        Get
            Return _policyName
        End Get
        Set(ByVal value As String)
            If value <> _policyName Then
                _policyName = value
                NotifyPropertyChanged("PolicyName")
            End If
        End Set
    End Property

    Private _parentId As Long
    <JsonProperty("parentId")> Property ParentId() As Long
        Get
            Return _parentId
        End Get
        Set(ByVal value As Long)
            If value <> _parentId Then
                _parentId = value
                NotifyPropertyChanged("ParentId")
            End If
        End Set
    End Property

    Private _policyTypeId As General.PolicyTypeEnum
    <JsonProperty("policyTypeId")> Property PolicyTypeId() As General.PolicyTypeEnum
        Get
            Return _policyTypeId
        End Get
        Set(ByVal value As General.PolicyTypeEnum)
            If value <> _policyTypeId Then
                _policyTypeId = value
                NotifyPropertyChanged("PolicyTypeId")
            End If
        End Set
    End Property


    Private _policyId As Long
    <JsonProperty("id")> Property PolicyId() As Long
        Get
            Return _policyId
        End Get
        Set(ByVal value As Long)
            If value <> _policyId Then
                _policyId = value
                NotifyPropertyChanged("PolicyId")
            End If
        End Set
    End Property

    Private _currenciesDetails As DisposableList(Of DealerCurrenciesPolicyDetails)
    <JsonProperty("getCurrencyPolicyDetailDTOList")> Property CurrenciesDetails() As DisposableList(Of DealerCurrenciesPolicyDetails)
        Get
            Return _currenciesDetails
        End Get
        Set(ByVal value As DisposableList(Of DealerCurrenciesPolicyDetails))

            ' The rebuild is skipped while mGeneral.finalizingSystem is set or when the same list
            ' instance is assigned again, leaving CurrenciesPropsDic as it was.
            If Not mGeneral.finalizingSystem AndAlso value IsNot _currenciesDetails Then

                Dim CurrenciesDetailsDic As New Dictionary(Of Long, DealerCurrenciesPolicyDetails)

                _currenciesDetails = value

                ' ToDictionary throws ArgumentException if two details share a CurrencyId, so the
                ' list must hold each currency once.
                CurrenciesDetailsDic = _currenciesDetails.ToDictionary(Of Long)(Function(x As DealerCurrenciesPolicyDetails) x.CurrencyId)

                ' With details for ids 1, 2 and 5 and symbols for 1 and 5 only, this keeps keys 1
                ' and 5.
                CurrenciesPropsDic = CurrenciesDetailsDic.Values.Where(Function(Currency As DealerCurrenciesPolicyDetails) mGeneral.symbolsDic.ContainsKey(Currency.CurrencyId)).ToDictionary(Of Long)(Function(x As DealerCurrenciesPolicyDetails) x.CurrencyId)


            End If

        End Set
    End Property

    <JsonIgnore()> Public ReadOnly Property PolicyNameWithId() As String
        Get
            ' Super-root users see the id appended, so PolicyName Gold with PolicyId 12 shows as
            ' "Gold ~ PID: (12)"; everyone else sees just the name.
            Return $"{PolicyName}{IIf(mGeneral.IsSuperRootUser, $" ~ PID: ({PolicyId})", "")}"
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Round-trips the object through BinaryFormatter for an independent deep copy; the
    ''' NonSerialized event leaves the clone with no PropertyChanged subscribers.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim MemStream As New IO.MemoryStream
        Dim BinFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        BinFormatter.Serialize(MemStream, Me)
        MemStream.Seek(0, IO.SeekOrigin.Begin)
        Dim temp As Object = BinFormatter.Deserialize(MemStream)
        MemStream.Dispose()

        Return temp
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
