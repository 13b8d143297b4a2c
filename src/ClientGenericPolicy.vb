' A client policy record mapped to and from JSON with Newtonsoft.Json, where each property binds
' to the camelCase key in its attribute, such as "id" to PolicyId. It holds on/off flags,
' enum-typed calculation and liquidation choices, margin and quantity figures, and statement and
' news text. Only PolicyName and PolicyId raise PropertyChanged, and only when the new value
' differs. The statement and news setters also skip equal writes but raise nothing. Dispose only
' marks the instance as disposed.
Imports System.ComponentModel
Imports Newtonsoft.Json

Public Class ClientGenericPolicy : Implements INotifyPropertyChanged, IDisposable

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	''' <summary>
	''' Any exception thrown by a PropertyChanged handler is swallowed here, so a failing subscriber
	''' never aborts the setter that raised it.
	''' </summary>
	Private Sub NotifyPropertyChanged(ByVal info As String)
		Try
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
		Catch ex As Exception
			' Do nothing.
		End Try
	End Sub


	<JsonProperty("autoLiquidation")>
	Public Property AutoLiquidation As Boolean

	<JsonProperty("dailyStatement")>
	Public Property DailyStatement As Boolean

	<JsonProperty("enableHedging")>
	Public Property EnableHedging As Boolean

	<JsonProperty("weeklyStatement")>
	Public Property WeeklyStatement As Boolean

	<JsonProperty("monthlyStatement")>
	Public Property MonthlyStatement As Boolean

	<JsonProperty("enableGaldaRix")>
	Public Property EnableGaldaRix As Boolean

	<JsonProperty("sendMarginCallEmail")>
	Public Property SendMarginCallEmail As Boolean

	<JsonProperty("hedgeOnMarginCall")>
	Public Property HedgeOnMarginCall As Boolean

	<JsonProperty("partialLiquidation")>
	Public Property PartialLiquidation As Boolean


	<JsonProperty("gmtOffset")>
	Public Property GmtOffset As String

	Private _policyName As String
	<JsonProperty("policyName")>
	Public Property PolicyName As String
		Get
			Return _policyName
		End Get
		Set(value As String)
			' VB string comparison treats Nothing and "" as equal, so setting "" while the name is
			' Nothing raises no event and leaves Nothing in place.
			If value <> _policyName Then
				_policyName = value
				NotifyPropertyChanged("PolicyName")
			End If
		End Set
	End Property

	''' <summary>
	''' Starts as "" and, by the same comparison, assigning Nothing is skipped and "" remains.
	''' </summary>
	Private _slideNews As String = ""
	<JsonProperty("slideNews")>
	Public Property SlideNews As String
		Get
			Return _slideNews
		End Get
		Set(value As String)
			If value <> _slideNews Then
				_slideNews = value
			End If
		End Set
	End Property

	Private _policyId As Long
	''' <summary>
	''' The JSON key is "id", not "policyId".
	''' </summary>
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
	<JsonProperty("hedgeCalculationTypeId")>
	Public Property HedgeCalculationType As General.HedgeCalculationType_Enum
	<JsonProperty("calculateOpenCommissionTypeId")>
	Public Property OpenCalculationType As General.HedgeCalculationType_Enum
	<JsonProperty("calculateCloseCommissionTypeId")>
	Public Property CloseCalculationType As General.HedgeCalculationType_Enum
	<JsonProperty("openCommissionOnSameDayCloseId")>
	Public Property OpenCommissionOnSameDayCloseId As General.SameDayCloseCalculationType_Enum
	<JsonProperty("closeCommissionOnSameDayCloseId")>
	Public Property CloseCommissionOnSameDayCloseId As General.SameDayCloseCalculationType_Enum
	<JsonProperty("liquidationPoint")>
	Public Property LiquidationPoint As Decimal
	<JsonProperty("liquidationTypeId")>
	Public Property LiquidationType As General.LiquidationType_Enum
	<JsonProperty("marginCallTypeId")>
	Public Property MarginCallType As General.MarginCallType_Enum
	<JsonProperty("marginCallValue")>
	Public Property MarginCallValue As Decimal
	''' <summary>
	''' Starts at -1, and that value stays when the incoming JSON has no such key.
	''' </summary>
	<JsonProperty("maxQuantityAllCurrencies")>
	Public Property MaxQuantityAllCurrencies As Decimal = -1

	Private _statementFooter As String = ""
	<JsonProperty("statementFooter")>
	Public Property StatementFooter As String
		Get
			Return _statementFooter
		End Get
		Set(value As String)
			If value <> _statementFooter Then
				_statementFooter = value
			End If
		End Set
	End Property

	Private _statementHeader As String = ""
	<JsonProperty("statementHeader")>
	Public Property StatementHeader As String
		Get
			Return _statementHeader
		End Get
		Set(value As String)
			If value <> _statementHeader Then
				_statementHeader = value
			End If
		End Set
	End Property

	<JsonProperty("createdBy")>
	Public Property CreatedBy As Long
	''' <summary>
	''' Computed label, kept out of JSON in both directions.
	''' </summary>
	<JsonIgnore>
	Public ReadOnly Property PolicyNameWithId As String

		Get
			' The suffix appears only when IsSuperRootUser() returns True, so a policy named
			' "Gold" with id 7 shows "Gold ~ PID: (7)" and otherwise just "Gold".
			Return $"{PolicyName}{IIf(IsSuperRootUser(), $" ~ PID: ({PolicyId})", "")}"
		End Get
	End Property

#Region "IDisposable"

	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	Private _disposed As Boolean
	''' <summary>
	''' Only sets the flag; a second call returns at once at the check below.
	''' </summary>
	Protected Overloads Sub Dispose(disposing As Boolean)
		If _disposed Then Return
		_disposed = True
	End Sub
#End Region

End Class
