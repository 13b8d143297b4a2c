' Holds one client's trading policy for a single currency: commission types and values, limit and
' stop offsets, spreads, margin, deal size limits and buy-only or sell-only flags. Newtonsoft
' attributes map the JSON names, and PropertyChanged keeps bound views in step. Most setters store
' a value and raise PropertyChanged only when it differs from the current one. Setting CurrencyId
' also fills the display name, parent name and currency type from symbolsDic. The two string
' properties parse their input into paired decimals, using -1 when the input is unusable.
' DiffProperties compares an edited instance with its original and returns only the fields that
' changed.
#Region " Imports "

Imports System.ComponentModel
Imports Newtonsoft.Json
Imports CyteTro.General

#End Region ' Imports

''' <summary>
''' Binary serialization copies every field of this class, including the display strings and
''' _isSelected, which have no JSON attribute.
''' </summary>
<Serializable()>
Public Class ClientCurrenciesPolicyDetails
    Implements INotifyPropertyChanged, IDisposable

    ''' <summary>
    ''' A public field rather than a property, so changing it raises no PropertyChanged. The
    ''' CurrencyId setter overwrites it whenever symbolsDic has an entry for the new id. Newtonsoft
    ''' serializes public fields by default, so it appears in JSON under its own name.
    ''' </summary>
    Public CurrencyType As General.CurrencyType_Enum

#Region " Events "

    ''' <summary>
    ''' On an event, NonSerialized applies to the hidden delegate field. Subscribers, often UI
    ''' objects, are therefore left out of binary serialization and the event has no handlers after
    ''' deserialization.
    ''' </summary>
    <NonSerialized()>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Any exception a handler throws is caught and discarded, so the calling setter always
    ''' completes after its field is written. A throwing handler stops the rest of the invocation
    ''' list, so later subscribers for that change are not called. With no subscribers, RaiseEvent
    ''' does nothing.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

#End Region ' Events

#Region " Properties "

    ''' <summary>
    ''' Backing fields for the JSON-mapped properties below. Their setters compare against these
    ''' fields to decide whether to notify.
    ''' </summary>
    Private _currencyId As Long

    Private _openCommissionValue As Decimal
    Private _intraDayCommissionValue As Decimal
    Private _visible As Boolean
    Private _buyOnly As Boolean
    Private _sellOnly As Boolean
    Private _closeCommissionType As General.CommissionType_Enum
    ''' <summary>
    ''' Both offset types start as Fixed. The other enum fields start at their zero member until
    ''' JSON or code sets them.
    ''' </summary>
    Private _limitOffsetType As General.OffsetType_Enum = OffsetType_Enum.Fixed
    Private _stopOffsetType As General.OffsetType_Enum = OffsetType_Enum.Fixed
    Private _closedCommissionValue As Decimal
    Private _entryAutoBroker As Decimal
    Private _limitOffset As Integer
    Private _marketAutoBroker As Decimal
    Private _maximumAmountPerDeal As Decimal
    Private _maximumQuantity As Decimal
    Private _maximumValue As Decimal
    ''' <summary>
    ''' Display form of _maximumValue. It holds either the parsed number as text or the localized
    ''' no-limitation text, which pairs with _maximumValue = -1.
    ''' </summary>
    Private _maximumValueString As String
    Private _percentage As Decimal
    ''' <summary>
    ''' Display form of _percentage. It holds either the parsed number as text or the localized
    ''' disabled text, which pairs with _percentage = -1.
    ''' </summary>
    Private _percentageString As String
    Private _minimumAmountPerDeal As Decimal
    Private _openCommissionType As General.CommissionType_Enum
    Private _intraDayCommissionType As General.CommissionType_Enum
    Private _requiredMargin As Decimal
    Private _requiredMarginType As General.RequiredMarginType_Enum
    Private _spread As Integer
    Private _spreadBalance As Integer
    Private _spreadType As General.SpreadType_Enum
    Private _stopOffset As Integer
    ''' <summary>
    ''' Selection state for the view only. DiffProperties does not compare it, and it has no JSON
    ''' attribute.
    ''' </summary>
    Private _isSelected As Boolean = False


#End Region ' Properties

#Region " Currency properties "

    Private _CurrencyName As String
    Private _ParentName As String

    ''' <summary>
    ''' This setter and the two name setters below assign the value without any equality check and
    ''' raise no PropertyChanged. A bound view will not refresh if only one of these three changes.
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
    ''' Normally filled by the CurrencyId setter from symbolsDic rather than set directly.
    ''' </summary>
    Public Property CurrencyName() As String
        Get
            Return _CurrencyName
        End Get
        Set(value As String)
            _CurrencyName = value
        End Set
    End Property

    Public Property ParentName() As String
        Get
            Return _ParentName
        End Get
        Set(value As String)
            _ParentName = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The JSON key currencyId identifies which currency this policy row applies to. DiffProperties
    ''' copies it into every conclusion.
    ''' </summary>
    <JsonProperty("currencyId")>
    Public Property CurrencyId() As Long
        Get
            Return _currencyId
        End Get
        Set(value As Long)
            ' The lookup only runs when the id actually changes. On a new instance the id is
            ' already 0, so setting 0 skips the lookup and leaves the name fields Nothing. Setting
            ' 7 looks up key 7. If symbolsDic is Nothing or has no key 7, the previous name,
            ' parent and type are kept.
            If (value <> _currencyId) Then
                _currencyId = value
                If symbolsDic IsNot Nothing Then
                    ' The lookup uses _currencyId after it has been assigned, so it reads the
                    ' entry for the new id. Only CurrencyId is announced afterward, not the three
                    ' copied values.
                    If symbolsDic.ContainsKey(_currencyId) Then
                        Me.CurrencyName = symbolsDic.Item(_currencyId).CurrencyName
                        Me.ParentName = symbolsDic.Item(_currencyId).ParentName
                        Me.CurrencyType = symbolsDic.Item(_currencyId).CurrencyTypeId
                    End If
                End If

                NotifyPropertyChanged("CurrencyId")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as most properties below: write the field and notify only on a real change, so
    ''' bindings that echo a value back do not loop.
    ''' </summary>
    <JsonProperty("visible")>
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            If (value <> _visible) Then
                _visible = value
                NotifyPropertyChanged("Visible")
            End If
        End Set
    End Property
    <JsonProperty("buyOnly")>
    Public Property BuyOnly() As Boolean
        Get
            Return _buyOnly
        End Get
        Set(value As Boolean)
            If (value <> _buyOnly) Then
                _buyOnly = value
                NotifyPropertyChanged("BuyOnly")
            End If
        End Set
    End Property
    <JsonProperty("sellOnly")>
    Public Property SellOnly() As Boolean
        Get
            Return _sellOnly
        End Get
        Set(value As Boolean)
            If (value <> _sellOnly) Then
                _sellOnly = value
                NotifyPropertyChanged("SellOnly")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The JSON key closedCommissionTypeId feeds this property. DiffProperties writes it into the
    ''' conclusion field closeCommissionType.
    ''' </summary>
    <JsonProperty("closedCommissionTypeId")>
    Public Property CloseCommissionType() As General.CommissionType_Enum
        Get
            Return _closeCommissionType
        End Get
        Set(value As General.CommissionType_Enum)
            If (value <> _closeCommissionType) Then
                _closeCommissionType = value
                NotifyPropertyChanged("CloseCommissionType")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The JSON key ends in Id but carries the enum value. The same holds for the other properties
    ''' named with a TypeId key.
    ''' </summary>
    <JsonProperty("limitOffsetTypeId")>
    Public Property LimitOffsetType() As General.OffsetType_Enum
        Get
            Return _limitOffsetType
        End Get
        Set(value As General.OffsetType_Enum)
            If (value <> _limitOffsetType) Then
                _limitOffsetType = value
                NotifyPropertyChanged("LimitOffsetType")
            End If
        End Set
    End Property
    <JsonProperty("stopOffsetTypeId")>
    Public Property StopOffsetType() As General.OffsetType_Enum
        Get
            Return _stopOffsetType
        End Get
        Set(value As General.OffsetType_Enum)
            If (value <> _stopOffsetType) Then
                _stopOffsetType = value
                NotifyPropertyChanged("StopOffsetType")
            End If
        End Set
    End Property


    <JsonProperty("closedCommissionValue")>
    Public Property ClosedCommissionValue() As Decimal
        Get
            Return _closedCommissionValue
        End Get
        Set(value As Decimal)
            If (value <> _closedCommissionValue) Then
                _closedCommissionValue = value
                NotifyPropertyChanged("ClosedCommissionValue")
            End If
        End Set
    End Property
    <JsonProperty("entryAutoBroker")>
    Public Property EntryAutoBroker() As Decimal
        Get
            Return _entryAutoBroker
        End Get
        Set(value As Decimal)
            If (value <> _entryAutoBroker) Then
                _entryAutoBroker = value
                NotifyPropertyChanged("EntryAutoBroker")
            End If
        End Set
    End Property
    <JsonProperty("limitOffset")>
    Public Property LimitOffset() As Integer
        Get
            Return _limitOffset
        End Get
        Set(value As Integer)
            If (value <> _limitOffset) Then
                _limitOffset = value
                NotifyPropertyChanged("LimitOffset")
            End If
        End Set
    End Property
    <JsonProperty("marketAutoBroker")>
    Public Property MarketAutoBroker() As Decimal
        Get
            Return _marketAutoBroker
        End Get
        Set(value As Decimal)
            If (value <> _marketAutoBroker) Then
                _marketAutoBroker = value
                NotifyPropertyChanged("MarketAutoBroker")
            End If
        End Set
    End Property
    <JsonProperty("maximumAmountPerDeal")>
    Public Property MaximumAmountPerDeal() As Decimal
        Get
            Return _maximumAmountPerDeal
        End Get
        Set(value As Decimal)
            If (value <> _maximumAmountPerDeal) Then
                _maximumAmountPerDeal = value
                NotifyPropertyChanged("MaximumAmountPerDeal")
            End If
        End Set
    End Property

    <JsonProperty("maximumQuantity")>
    Public Property MaximumQuantity() As Decimal
        Get
            Return _maximumQuantity
        End Get
        Set(value As Decimal)
            If (value <> _maximumQuantity) Then
                _maximumQuantity = value
                NotifyPropertyChanged("MaximumQuantity")
            End If
        End Set
    End Property
    ''' <summary>
    ''' No JSON attribute here; the maximumValue key belongs to MaximumValueString, whose setter
    ''' drives this value. -1 here means the string side held non-numeric or negative input.
    ''' </summary>
    Public Property MaximumValue() As Decimal
        Get
            Return _maximumValue
        End Get
        Set(value As Decimal)
            If (value <> _maximumValue) Then
                _maximumValue = value
                NotifyPropertyChanged("MaximumValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The incoming text, not the decimal, is compared first. Setting "12.50" after "12.5" counts
    ''' as a change: it is re-parsed, the string is stored again as "12.5", and MaximumValue stays
    ''' 12.5 so only MaximumValueString is announced.
    ''' </summary>
    <JsonProperty("maximumValue")>
    Public Property MaximumValueString() As String
        Get
            Return _maximumValueString
        End Get
        Set(value As String)
            ' String.Equals treats two Nothing values as equal. Assigning Nothing to a new
            ' instance therefore changes nothing and leaves MaximumValue at 0, not -1.
            If (Not String.Equals(value, _maximumValueString)) Then
                ' Text such as "abc", or a negative number such as "-5", stores the localized
                ' no-limitation text and sets MaximumValue to -1. IsNumeric returns False for
                ' Nothing, so a later Nothing also takes this branch.
                If (IsNumeric(value) = False) OrElse (Val(value) < 0) Then
                    _maximumValueString = My.Resources.GeneralStrings.NoLimitation
                    MaximumValue = -1
                Else
                    ' Val returns a Double, and assigning it to the String field converts it back
                    ' to text. For example, "12.5" is stored as "12.5" and "007" as "7".
                    _maximumValueString = Val(value)
                    ' Going through the property rather than the field raises the MaximumValue
                    ' notification before the MaximumValueString one below.
                    MaximumValue = CDec(Val(value))
                End If
                NotifyPropertyChanged("MaximumValueString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No JSON attribute; it is set through PercentageString. -1 marks input that was non-numeric
    ''' or negative.
    ''' </summary>
    Public Property Percentage() As Decimal
        Get
            Return _percentage
        End Get
        Set(value As Decimal)
            If (value <> _percentage) Then
                _percentage = value
                NotifyPropertyChanged("Percentage")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same parsing as MaximumValueString, but the fallback text is the localized disabled string.
    ''' For example, "x" gives that text with Percentage -1, and "3" gives "3" with Percentage 3.
    ''' </summary>
    <JsonProperty("percentage")>
    Public Property PercentageString() As String
        Get
            Return _percentageString
        End Get
        Set(value As String)
            If (Not String.Equals(value, _percentageString)) Then
                ' Nothing, non-numeric text or any value below zero all choose the disabled
                ' branch. Zero itself is kept as 0.
                If (IsNumeric(value) = False) OrElse (Val(value) < 0) Then
                    _percentageString = My.Resources.GeneralStrings.Disabled
                    Percentage = -1
                Else
                    _percentageString = Val(value)
                    Percentage = CDec(Val(value))
                End If
                NotifyPropertyChanged("PercentageString")
            End If
        End Set
    End Property

    <JsonProperty("minimumAmountPerDeal")>
    Public Property MinimumAmountPerDeal() As Decimal
        Get
            Return _minimumAmountPerDeal
        End Get
        Set(value As Decimal)
            If (value <> _minimumAmountPerDeal) Then
                _minimumAmountPerDeal = value
                NotifyPropertyChanged("MinimumAmountPerDeal")
            End If
        End Set
    End Property
    <JsonProperty("openCommissionTypeId")>
    Public Property OpenCommissionType() As General.CommissionType_Enum
        Get
            Return _openCommissionType
        End Get
        Set(value As General.CommissionType_Enum)
            If (value <> _openCommissionType) Then
                _openCommissionType = value
                NotifyPropertyChanged("OpenCommissionType")
            End If
        End Set
    End Property
    <JsonProperty("openCommissionValue")>
    Public Property OpenCommissionValue() As Decimal
        Get
            Return _openCommissionValue
        End Get
        Set(value As Decimal)
            If (value <> _openCommissionValue) Then
                _openCommissionValue = value
                NotifyPropertyChanged("OpenCommissionValue")
            End If
        End Set
    End Property
    <JsonProperty("intraDayCommissionTypeId")>
    Public Property IntraDayCommissionType() As General.CommissionType_Enum
        Get
            Return _intraDayCommissionType
        End Get
        Set(value As General.CommissionType_Enum)
            If (value <> _intraDayCommissionType) Then
                _intraDayCommissionType = value
                NotifyPropertyChanged("IntraDayCommissionType")
            End If
        End Set
    End Property

    <JsonProperty("intraDayCommissionValue")>
    Public Property IntraDayCommissionValue() As Decimal
        Get
            Return _intraDayCommissionValue
        End Get
        Set(value As Decimal)
            If (value <> _intraDayCommissionValue) Then
                _intraDayCommissionValue = value
                NotifyPropertyChanged("IntraDayCommissionValue")
            End If
        End Set
    End Property

    <JsonProperty("requiredMargin")>
    Public Property RequiredMargin() As Decimal
        Get
            Return _requiredMargin
        End Get
        Set(value As Decimal)
            If (value <> _requiredMargin) Then
                _requiredMargin = value
                NotifyPropertyChanged("RequiredMargin")
            End If
        End Set
    End Property

    <JsonProperty("requiredMarginTypeId")>
    Public Property RequiredMarginType() As General.RequiredMarginType_Enum
        Get
            Return _requiredMarginType
        End Get
        Set(value As General.RequiredMarginType_Enum)
            If (value <> _requiredMarginType) Then
                _requiredMarginType = value
                NotifyPropertyChanged("RequiredMarginType")
            End If
        End Set
    End Property

    <JsonProperty("spread")>
    Public Property Spread() As Integer
        Get
            Return _spread
        End Get
        Set(value As Integer)
            If (value <> _spread) Then
                _spread = value
                NotifyPropertyChanged("Spread")
            End If
        End Set
    End Property

    <JsonProperty("spreadBalance")>
    Public Property SpreadBalance() As Integer
        Get
            Return _spreadBalance
        End Get
        Set(value As Integer)
            If (value <> _spreadBalance) Then
                _spreadBalance = value
                NotifyPropertyChanged("SpreadBalance")
            End If
        End Set
    End Property
    <JsonProperty("spreadTypeId")>
    Public Property SpreadType() As General.SpreadType_Enum
        Get
            Return _spreadType
        End Get
        Set(value As General.SpreadType_Enum)
            If (value <> _spreadType) Then
                _spreadType = value
                NotifyPropertyChanged("SpreadType")
            End If
        End Set
    End Property


    <JsonProperty("stopOffset")>
    Public Property StopOffset As Integer
        Get
            Return _stopOffset
        End Get

        Set(value As Integer)
            If (value <> _stopOffset) Then
                _stopOffset = value
                NotifyPropertyChanged("StopOffset")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor for Newtonsoft deserialization and for callers. All fields keep
    ''' the defaults set in their declarations.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Compare functions "


    ''' <summary>
    ''' Me is the edited copy and originalItem the baseline; originalItem must not be Nothing, or
    ''' the first comparison throws NullReferenceException. CurrencyId, CurrencyName, ParentName,
    ''' CurrencyType and isSelected are not compared. Example: the original has Spread 2, the edit
    ''' has 3, and nothing else differs. The result then carries currencyId and spread = 3, and its
    ''' other fields stay as the conclusion object was constructed.
    ''' </summary>
    Public Function DiffProperties(originalItem As ClientCurrenciesPolicyDetails) As ClientCurrenciesPolicyDetailsConclusion

        Dim newItemConclusion As New ClientCurrenciesPolicyDetailsConclusion

        Dim hasData As Boolean

        hasData = False

        ' Set before any comparison so every returned conclusion identifies its currency. When
        ' nothing differs, the object is discarded anyway.
        newItemConclusion.currencyId = Me.CurrencyId

        ' Each block below records the edited value only when it differs, and marks hasData so the
        ' caller receives a result.
        If Me.Visible <> originalItem.Visible Then
            newItemConclusion.visible = Me.Visible
            hasData = True
        End If

        If Me.BuyOnly <> originalItem.BuyOnly Then
            newItemConclusion.buyOnly = Me.BuyOnly
            hasData = True
        End If

        If Me.SellOnly <> originalItem.SellOnly Then
            newItemConclusion.sellOnly = Me.SellOnly
            hasData = True
        End If

        If Me.CloseCommissionType <> originalItem.CloseCommissionType Then
            newItemConclusion.closeCommissionType = Me.CloseCommissionType
            hasData = True
        End If

        If Me.LimitOffsetType <> originalItem.LimitOffsetType Then
            newItemConclusion.limitOffsetTypeId = Me.LimitOffsetType
            hasData = True
        End If

        If Me.StopOffsetType <> originalItem.StopOffsetType Then
            newItemConclusion.stopOffsetTypeId = Me.StopOffsetType
            hasData = True
        End If

        If Me.ClosedCommissionValue <> originalItem.ClosedCommissionValue Then
            newItemConclusion.closedCommissionValue = Me.ClosedCommissionValue
            hasData = True
        End If

        If Me.EntryAutoBroker <> originalItem.EntryAutoBroker Then
            newItemConclusion.entryAutoBroker = Me.EntryAutoBroker
            hasData = True
        End If

        If Me.LimitOffset <> originalItem.LimitOffset Then
            newItemConclusion.limitOffset = Me.LimitOffset
            hasData = True
        End If

        If Me.MarketAutoBroker <> originalItem.MarketAutoBroker Then
            newItemConclusion.marketAutoBroker = Me.MarketAutoBroker
            hasData = True
        End If

        If Me.MaximumAmountPerDeal <> originalItem.MaximumAmountPerDeal Then
            newItemConclusion.maximumAmountPerDeal = Me.MaximumAmountPerDeal
            hasData = True
        End If

        If Me.MaximumQuantity <> originalItem.MaximumQuantity Then
            newItemConclusion.maximumQuantity = Me.MaximumQuantity
            hasData = True
        End If

        ' The decimal is compared, not the display string. A switch between the no-limitation text
        ' and "0" counts as a change from -1 to 0, while "12.50" against "12.5" does not.
        If (Me.MaximumValue <> originalItem.MaximumValue) Then
            newItemConclusion.maximumValue = Me.MaximumValue
            hasData = True
        End If

        ' As with MaximumValue, the disabled state appears here as -1, so enabling or disabling a
        ' percentage shows up as a change.
        If Me.Percentage <> originalItem.Percentage Then
            newItemConclusion.percentage = Me.Percentage
            hasData = True
        End If

        If Me.MinimumAmountPerDeal <> originalItem.MinimumAmountPerDeal Then
            newItemConclusion.minimumAmountPerDeal = Me.MinimumAmountPerDeal
            hasData = True
        End If

        If Me.OpenCommissionType <> originalItem.OpenCommissionType Then
            newItemConclusion.openCommissionType = Me.OpenCommissionType
            hasData = True
        End If

        If Me.OpenCommissionValue <> originalItem.OpenCommissionValue Then
            newItemConclusion.openCommissionValue = Me.OpenCommissionValue
            hasData = True
        End If

        If Me.IntraDayCommissionType <> originalItem.IntraDayCommissionType Then
            newItemConclusion.intraDayCommissionTypeId = Me.IntraDayCommissionType
            hasData = True
        End If

        If (Me.IntraDayCommissionValue <> originalItem.IntraDayCommissionValue) Then
            newItemConclusion.intraDayCommissionValue = Me.IntraDayCommissionValue
            hasData = True
        End If


        If Me.RequiredMargin <> originalItem.RequiredMargin Then
            newItemConclusion.requiredMargin = Me.RequiredMargin
            hasData = True
        End If

        If Me.RequiredMarginType <> originalItem.RequiredMarginType Then
            newItemConclusion.requiredMarginType = Me.RequiredMarginType
            hasData = True
        End If

        If Me.Spread <> originalItem.Spread Then
            newItemConclusion.spread = Me.Spread
            hasData = True
        End If

        If Me.SpreadBalance <> originalItem.SpreadBalance Then
            newItemConclusion.spreadBalance = Me.SpreadBalance
            hasData = True
        End If

        If (Me.SpreadType <> originalItem.SpreadType) Then
            newItemConclusion.spreadType = Me.SpreadType
            hasData = True
        End If

        If (Me.StopOffset <> originalItem.StopOffset) Then
            newItemConclusion.stopOffset = Me.StopOffset
            hasData = True
        End If

        ' Returning Nothing when no field differs lets the caller tell an unchanged row apart from
        ' one whose only content is its currencyId.
        If hasData Then
            Return newItemConclusion
        End If

        Return Nothing
    End Function

#End Region

#Region "IDisposable"

    ''' <summary>
    ''' Set by the first Dispose call. Later calls find it already True and do nothing.
    ''' </summary>
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this object.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The disposing argument is not inspected. Both paths only set the flag, because this class
    ''' owns no other resources to release.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)

        If (Not Me._disposed) Then
            Me._disposed = True
        End If
    End Sub

#End Region

End Class
