' Models a dealing policy and its per-currency handling settings as bindable objects mapped to
' JSON, plus a BindingSource that locks its list operations. RoboDealerPolicy owns a list of
' RoboDealerPolicyDetails. Assigning that list rebuilds CurrenciesPropsDic, which keeps only the
' entries whose currency id is a key of the shared symbolsDic, so symbolsDic must be filled before
' the list is assigned. Each detail copies its display names from symbolsDic when its CurrencyId
' changes. DiffProperties compares a detail against an earlier copy and returns only the settings
' that differ. Setters raise PropertyChanged only when the stored value really changes.
Imports System.ComponentModel
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports CyteTro.General
<Serializable>
Public Class RoboDealerPolicy
    Implements INotifyPropertyChanged, ICloneable, IDisposable

    <NonSerialized>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Any exception from a handler is swallowed, so a failing subscriber cannot break the setter
    ''' that raised the event; handlers later in the invocation list are then not called for that
    ''' change.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Keyed by currency id and rebuilt only by the CurrenciesDetails setter, so later edits to the
    ''' list itself are not reflected here until a different list instance is assigned.
    ''' </summary>
    Public Property CurrenciesPropsDic As New Dictionary(Of Long, RoboDealerPolicyDetails)

    Private _policyId As Long
    Private _policyName As String
    Private _parentId As Long
    Private _policyTypeId As PolicyTypeEnum
    Private _currenciesDetails As DisposableList(Of RoboDealerPolicyDetails)

    <JsonProperty("PolicyName")>
    Public Property PolicyName As String
        Get
            Return _policyName
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and "" as equal, so changing the name between
            ' those two values stores nothing and raises no notification.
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
    Public Property PolicyTypeId As PolicyTypeEnum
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

    <JsonProperty("updateRoboDealerPolicyDetailReflectionDTO")>
    Public Property CurrenciesDetails As DisposableList(Of RoboDealerPolicyDetails)
        Get
            Return _currenciesDetails
        End Get
        Set(value As DisposableList(Of RoboDealerPolicyDetails))
            ' While finalizingSystem is set, the assignment is dropped entirely, so both the old
            ' list and the old CurrenciesPropsDic stay in place.
            If finalizingSystem Then
                'Environment is finalizing
                Exit Property
            End If
            ' Reassigning the same instance is ignored, so re-setting a list after mutating it
            ' does not refresh CurrenciesPropsDic.
            If value Is _currenciesDetails Then
                Exit Property
            End If
            Dim CurrenciesDics As New Dictionary(Of Long, RoboDealerPolicyDetails)
            ' The field is stored before the dictionary is built, so if the steps below throw,
            ' CurrenciesDetails already returns the new list while CurrenciesPropsDic still holds
            ' the previous entries.
            _currenciesDetails = value

            ' ToDictionary throws on a duplicate key, so two details that both carry currency id 5
            ' make the whole assignment fail at this point; a Nothing list fails here as well.
            CurrenciesDics = _currenciesDetails.ToDictionary(Function(x) x.CurrencyId)
            ' Filters to currencies known in symbolsDic; for example, details for ids 1, 2 and 3
            ' with symbolsDic holding 1 and 3 yield CurrenciesPropsDic keys 1 and 3. Unlike the
            ' CurrencyId setter, nothing here checks symbolsDic for Nothing.
            Dim SymbolsOnlyDic = CurrenciesDics.Values.Where(Function(Currency) symbolsDic.ContainsKey(Currency.CurrencyId))
            CurrenciesPropsDic = SymbolsOnlyDic.ToDictionary(Function(x) x.CurrencyId)
        End Set
    End Property
    <JsonIgnore>
    Public ReadOnly Property PolicyNameWithId As String
        Get
            ' IIf evaluates both branches, so the id text is always formatted even when it is not
            ' used; for a super-root user, name "Gold" with id 12 gives "Gold ~ PID: (12)", and
            ' for anyone else just "Gold".
            Return String.Format("{0}{1}", PolicyName, IIf(IsSuperRootUser, String.Format(" ~ PID: ({0})", PolicyId), ""))
        End Get
    End Property
    ''' <summary>
    ''' Deep copy through BinaryFormatter, so every object reachable from this one must be marked
    ''' Serializable. Handlers attached to PropertyChanged are not copied.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim ms As New System.IO.MemoryStream()
        Dim formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        formatter.Serialize(ms, Me)
        ' Rewinds the stream so Deserialize reads the graph from its first byte rather than from
        ' the end where Serialize left the position.
        ms.Seek(0, System.IO.SeekOrigin.Begin)

        ' Returns a new, separate object graph typed as Object, so callers must cast it; edits to
        ' the copy do not touch this instance or its details list.
        Dim o As Object = formatter.Deserialize(ms)
        ms.Dispose()

        Return o
    End Function
#Region "IDisposable"
    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only records that disposal happened, so repeated calls are harmless; the details list and
    ''' its items are not disposed here.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If _disposed Then Return
        _disposed = True
    End Sub
#End Region
End Class
<Serializable>
Public Class RoboDealerPolicyDetails
    Implements INotifyPropertyChanged, IDisposable
    <NonSerialized>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub
    Private _currencyId As Long
    Private _marketHandlingMode As RoboHandling_Enum
    Private _marketHandlingValue As Integer
    Private _marketHandlingMarkup As Integer
    Private _limitHandlingMode As RoboHandling_Enum
    Private _limitHandlingValue As Integer
    Private _limitHandlingMarkup As Integer
    Private _stoptHandlingMode As RoboHandling_Enum
    Private _stoptHandlingValue As Integer
    Private _stopHandlingMarkup As Integer
    Private _isSelected As Boolean = False

    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long
        Get
            Return _currencyId
        End Get
        Set(value As Long)
            If value <> _currencyId Then
                _currencyId = value


                ' Names are copied only when the new id is found; an unknown id leaves
                ' CurrencyName, ParentName and CurrencyType holding the values from the previous
                ' id.
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_currencyId) Then
                    CurrencyName = symbolsDic(_currencyId).CurrencyName
                    ParentName = symbolsDic(_currencyId).ParentName
                    CurrencyType = symbolsDic(_currencyId).CurrencyTypeId
                End If

                ' The event is raised only for CurrencyId, even though the three name fields above
                ' may also have changed.
                NotifyPropertyChanged("CurrencyId")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other properties, this raises no PropertyChanged, so bound views do not refresh
    ''' when the selection flag changes.
    ''' </summary>
    Public Property isSelected As Boolean
        Get
            Return _isSelected
        End Get
        Set(value As Boolean)
            _isSelected = value
        End Set
    End Property
    ''' <summary>
    ''' A public field rather than a property, filled only from symbolsDic in the CurrencyId setter.
    ''' </summary>
    Public CurrencyType As CurrencyType_Enum

    Public Property CurrencyName As String

    Public Property ParentName As String


    <JsonProperty("marketHandlingModeType")>
    Public Property MarketHandlingMode As RoboHandling_Enum
        Get
            Return _marketHandlingMode
        End Get
        Set(value As RoboHandling_Enum)
            If value <> _marketHandlingMode Then
                _marketHandlingMode = value
                NotifyPropertyChanged("MarketHandlingMode")
            End If
        End Set
    End Property
    <JsonProperty("marketHandlingValue")>
    Public Property MarketHandlingValue As Integer
        Get
            Return _marketHandlingValue
        End Get
        Set(value As Integer)
            If value <> _marketHandlingValue Then
                _marketHandlingValue = value
                NotifyPropertyChanged("MarketHandlingValue")
            End If
        End Set
    End Property

    <JsonProperty("marketHandlingMarkup")>
    Public Property MarketHandlingMarkup As Integer
        Get
            Return _marketHandlingMarkup
        End Get
        Set(value As Integer)
            If value <> _marketHandlingMarkup Then
                _marketHandlingMarkup = value
                NotifyPropertyChanged("MarketHandlingMarkup")
            End If
        End Set
    End Property

    <JsonProperty("limitHandlingModeType")>
    Public Property LimitHandlingMode As RoboHandling_Enum
        Get
            Return _limitHandlingMode
        End Get
        Set(value As RoboHandling_Enum)
            If value <> _limitHandlingMode Then
                _limitHandlingMode = value
                NotifyPropertyChanged("LimitHandlingMode")
            End If
        End Set
    End Property
    <JsonProperty("limitHandlingValue")>
    Public Property LimitHandlingValue As Integer
        Get
            Return _limitHandlingValue
        End Get
        Set(value As Integer)
            If value <> _limitHandlingValue Then
                _limitHandlingValue = value
                NotifyPropertyChanged("LimitHandlingValue")
            End If
        End Set
    End Property


    <JsonProperty("limitHandlingMarkup")>
    Public Property LimitHandlingMarkup As Integer
        Get
            Return _limitHandlingMarkup
        End Get
        Set(value As Integer)
            If value <> _limitHandlingMarkup Then
                _limitHandlingMarkup = value
                NotifyPropertyChanged("LimitHandlingMarkup")
            End If
        End Set
    End Property

    <JsonProperty("stopHandlingModeType")>
    Public Property StopHandlingMode As RoboHandling_Enum
        Get
            Return _stoptHandlingMode
        End Get
        Set(value As RoboHandling_Enum)
            If value <> _stoptHandlingMode Then
                _stoptHandlingMode = value
                NotifyPropertyChanged("StopHandlingMode")
            End If
        End Set
    End Property
    <JsonProperty("stopHandlingValue")>
    Public Property StopHandlingValue As Integer
        Get
            Return _stoptHandlingValue
        End Get
        Set(value As Integer)
            If value <> _stoptHandlingValue Then
                _stoptHandlingValue = value
                NotifyPropertyChanged("StopHandlingValue")
            End If
        End Set
    End Property
    <JsonProperty("stopHandlingMarkup")>
    Public Property StopHandlingMarkup As Integer
        Get
            Return _stopHandlingMarkup
        End Get
        Set(value As Integer)
            If value <> _stopHandlingMarkup Then
                _stopHandlingMarkup = value
                NotifyPropertyChanged("StopHandlingMarkup")
            End If
        End Set
    End Property
    ''' <summary>compares all the props of the current item to the original item props
    ''' and returns the changed props.</summary>
    ''' <returns>returns the changed props, or Nothing when nothing changed</returns>
    Public Function DiffProperties(originalItem As RoboDealerPolicyDetails) As RoboDealerPolicyDetailsConclusion
        ' The currency id is copied unconditionally and is never compared; each of the nine
        ' handling settings is copied only when it differs from originalItem, and unchanged ones
        ' stay Nothing. For example, if only LimitHandlingValue went from 10 to 15, the result
        ' carries currencyId and limitHandlingValue = 15. A Nothing originalItem throws at the
        ' first comparison.
        Dim res As New RoboDealerPolicyDetailsConclusion
        Dim hasDifferences As Boolean = False
        res.currencyId = Me.CurrencyId

        If Me.MarketHandlingMode <> originalItem.MarketHandlingMode Then

            ' Assigning into the nullable fields marks the setting as changed; the Integer values
            ' widen to Long? without loss.
            res.marketHandlingMode = Me.MarketHandlingMode
            hasDifferences = True
        End If
        If Me.MarketHandlingValue <> originalItem.MarketHandlingValue Then

            res.marketHandlingValue = Me.MarketHandlingValue
            hasDifferences = True
        End If
        If Me.MarketHandlingMarkup <> originalItem.MarketHandlingMarkup Then

            res.marketHandlingMarkup = Me.MarketHandlingMarkup
            hasDifferences = True
        End If


        If Me.LimitHandlingMode <> originalItem.LimitHandlingMode Then

            res.limitHandlingMode = Me.LimitHandlingMode
            hasDifferences = True
        End If
        If Me.LimitHandlingValue <> originalItem.LimitHandlingValue Then

            res.limitHandlingValue = Me.LimitHandlingValue
            hasDifferences = True
        End If

        If Me.LimitHandlingMarkup <> originalItem.LimitHandlingMarkup Then

            res.limitHandlingMarkup = Me.LimitHandlingMarkup
            hasDifferences = True
        End If


        If Me.StopHandlingMode <> originalItem.StopHandlingMode Then

            res.stopHandlingMode = Me.StopHandlingMode
            hasDifferences = True
        End If
        If Me.StopHandlingValue <> originalItem.StopHandlingValue Then

            res.stopHandlingValue = Me.StopHandlingValue
            hasDifferences = True
        End If
        If Me.StopHandlingMarkup <> originalItem.StopHandlingMarkup Then

            res.stopHandlingMarkup = Me.StopHandlingMarkup
            hasDifferences = True
        End If


        ' Callers must check for Nothing, which means no setting differs, before reading the
        ' conclusion.
        If hasDifferences = True Then Return res
        Return Nothing

    End Function
    ''' <summary>
    ''' Same flag-only disposal as the policy class; nothing is released and repeated calls are
    ''' harmless.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' Protected implementation of Dispose pattern.
    Private _disposed As Boolean
    Protected Sub Dispose(disposing As Boolean)
        If _disposed Then
            Return
        End If
        _disposed = True

    End Sub
End Class

''' <summary>
''' Each handling field is nullable so that Nothing can mean "unchanged", which lets a consumer send
''' or apply only the settings that differ; currencyId is always set by DiffProperties.
''' </summary>
Public Class RoboDealerPolicyDetailsConclusion
    Public Property currencyId As Long
    Public Property marketHandlingMode As RoboHandling_Enum?
    Public Property marketHandlingValue As Long?
    Public Property marketHandlingMarkup As Long?

    Public Property limitHandlingMode As RoboHandling_Enum?
    Public Property limitHandlingValue As Long?
    Public Property limitHandlingMarkup As Long?

    Public Property stopHandlingMode As RoboHandling_Enum?
    Public Property stopHandlingValue As Long?
    Public Property stopHandlingMarkup As Long?
End Class

''' <summary>
''' Each override holds the SyncRoot lock only for the duration of its single base call, so a
''' sequence such as reading Count and then Item(index) is not atomic, and another thread can change
''' the list between the two calls.
''' </summary>
Public Class SafeBindingSource
    Inherits BindingSource

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function Add(value As Object) As Integer
        SyncLock SyncRoot
            Return MyBase.Add(value)
        End SyncLock
    End Function


    Public Overrides Sub Clear()
        SyncLock SyncRoot
            MyBase.Clear()
        End SyncLock
    End Sub


    Public Overrides Function IndexOf(value As Object) As Integer
        SyncLock SyncRoot
            Return MyBase.IndexOf(value)
        End SyncLock
    End Function


    Public Overrides Sub Insert(index As Integer, value As Object)
        SyncLock SyncRoot
            MyBase.Insert(index, value)
        End SyncLock
    End Sub


    Public Overrides Sub Remove(value As Object)
        SyncLock SyncRoot
            MyBase.Remove(value)
        End SyncLock
    End Sub


    Public Overrides Sub RemoveAt(index As Integer)
        SyncLock SyncRoot
            MyBase.RemoveAt(index)
        End SyncLock
    End Sub


    ''' <summary>
    ''' The count is read under the lock, but it can be stale by the time the caller uses it to
    ''' index.
    ''' </summary>
    Public Overrides ReadOnly Property Count As Integer
        Get
            SyncLock SyncRoot
                Return MyBase.Count
            End SyncLock
        End Get
    End Property


    ''' <summary>
    ''' Both the getter and the setter take the lock, and an index that is out of range still throws
    ''' from the base call.
    ''' </summary>
    Public Overrides Property Item(index As Integer) As Object
        Get
            SyncLock SyncRoot
                Return MyBase.Item(index)
            End SyncLock
        End Get
        Set(value As Object)
            SyncLock SyncRoot
                MyBase.Item(index) = value
            End SyncLock
        End Set
    End Property


    ''' <summary>
    ''' The lock is released as soon as the enumerator is returned, so the iteration itself runs
    ''' unlocked while other threads may still change the list.
    ''' </summary>
    Public Overrides Function GetEnumerator() As System.Collections.IEnumerator
        SyncLock SyncRoot
            Return MyBase.GetEnumerator()
        End SyncLock
    End Function
End Class
