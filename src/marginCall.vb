''' <summary>
''' One margin-call row for a grid, filled by Newtonsoft.Json from server fields. Every JSON-bound
''' setter except ignoreLiquidation stores its value only when it differs. Alongside the value, each
''' setter derives display strings: account and parent names, liquidation and margin-call summaries,
''' yes/no text and formatted time. It then raises PropertyChanged with its own property name. Money
''' amounts are stored after FormatMoney, and margin level is rounded to two places. The derived
''' string properties never raise PropertyChanged themselves, so a view learns of them only through
''' the notification of the property that produced them.
''' </summary>
Public Class MarginCall
    Implements System.ComponentModel.INotifyPropertyChanged, IDisposable

    Private _userId As Long
    ''' <summary>
    ''' Both name strings start at NoPrivNode and keep it unless the userId setter finds the user.
    ''' </summary>
    Public Property StringAccount As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property StringAccountParentName As String = My.Resources.GeneralStrings.NoPrivNode
    <Newtonsoft.Json.JsonProperty("userId")>
    Public Property userId() As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            If value <> _userId Then
                _userId = value

                ' While the system is finalizing, or when the id is missing from usersDictionary,
                ' no lookup runs and both names keep their previous values.
                If Not mGeneral.finalizingSystem Then
                    If mGeneral.usersDictionary.ContainsKey(_userId) Then
                        StringAccount = mGeneral.GetUserNodeName(_userId, False, True)
                        ' The parent's name comes from the ParentId stored on this user's
                        ' dictionary entry.
                        StringAccountParentName = mGeneral.GetUserNodeName(mGeneral.usersDictionary(_userId).ParentId, False, True)
                    End If
                End If

                NotifyPropertyChanged("userId")
            End If
        End Set
    End Property

    Private _liquidationType As General.LiquidationType_Enum
    ''' <summary>
    ''' Stays Nothing until liquidationType or liquidationPoint is set to a non-default value,
    ''' because only a change calls SetLiquidation.
    ''' </summary>
    Public Property StringLiquidation As String
    <Newtonsoft.Json.JsonProperty("liquidationType")>
    Public Property liquidationType() As General.LiquidationType_Enum
        Get
            Return _liquidationType
        End Get
        Set(value As General.LiquidationType_Enum)
            If value <> _liquidationType Then
                _liquidationType = value

                ' Rebuilt from both fields after either one changes, so the summary shows the
                ' latest pair whichever arrives first in the JSON.
                SetLiquidation()
                NotifyPropertyChanged("liquidationType")
            End If
        End Set
    End Property

    Private _liquidationPoint As Decimal
    <Newtonsoft.Json.JsonProperty("liquidationPoint")>
    Public Property liquidationPoint() As Decimal
        Get
            Return _liquidationPoint
        End Get
        Set(value As Decimal)
            If value <> _liquidationPoint Then
                _liquidationPoint = value

                SetLiquidation()
                NotifyPropertyChanged("liquidationPoint")
            End If
        End Set
    End Property

    Private _marginCallType As General.MarginCallType_Enum
    ''' <summary>
    ''' Follows the same rule as StringLiquidation: it stays Nothing until marginCallType or
    ''' marginCallValue changes.
    ''' </summary>
    Public Property StringMarginCall As String

    <Newtonsoft.Json.JsonProperty("marginCallType")>
    Public Property marginCallType() As General.MarginCallType_Enum
        Get
            Return _marginCallType
        End Get
        Set(value As General.MarginCallType_Enum)
            If value <> _marginCallType Then
                _marginCallType = value

                SetMarginCall()
                NotifyPropertyChanged("marginCallType")
            End If
        End Set
    End Property

    Private _marginCallValue As Decimal
    <Newtonsoft.Json.JsonProperty("marginCallValue")>
    Public Property marginCallValue() As Decimal
        Get
            Return _marginCallValue
        End Get
        Set(value As Decimal)
            If value <> _marginCallValue Then
                _marginCallValue = value

                SetMarginCall()
                NotifyPropertyChanged("marginCallValue")
            End If
        End Set
    End Property

    Public Property StringIgnoreLiquidation As String
    Private _ignoreLiquidation As Boolean
    <Newtonsoft.Json.JsonProperty("ignoreLiquidation")>
    Public Property ignoreLiquidation() As Boolean
        Get
            Return _ignoreLiquidation
        End Get
        Set(value As Boolean)
            ' There is no change check here. StringIgnoreLiquidation is refreshed and
            ' PropertyChanged raised on every assignment, so even false over a default false
            ' yields the text from GetYesNoString.
            _ignoreLiquidation = value
            StringIgnoreLiquidation = mGeneral.GetYesNoString(_ignoreLiquidation)

            NotifyPropertyChanged("ignoreLiquidation")
        End Set
    End Property

    Private _balance As Decimal
    <Newtonsoft.Json.JsonProperty("balance")>
    Public Property balance() As Decimal
        Get
            Return _balance
        End Get
        Set(value As Decimal)
            If value <> _balance Then
                ' Stored after FormatMoney, so the getter returns the formatted amount rather than
                ' the raw server value.
                _balance = mGeneral.FormatMoney(value)
                NotifyPropertyChanged("balance")
            End If
        End Set
    End Property

    Private _currentPL As Decimal
    <Newtonsoft.Json.JsonProperty("currentPL")>
    Public Property currentPL() As Decimal
        Get
            Return _currentPL
        End Get
        Set(value As Decimal)
            If value <> _currentPL Then
                ' Follows the balance pattern, as do credit, equity, usedMargin and freeMargin
                ' below.
                _currentPL = mGeneral.FormatMoney(value)
                NotifyPropertyChanged("currentPL")
            End If
        End Set
    End Property

    Private _credit As Decimal
    <Newtonsoft.Json.JsonProperty("credit")>
    Public Property credit() As Decimal
        Get
            Return _credit
        End Get
        Set(value As Decimal)
            If value <> _credit Then
                _credit = mGeneral.FormatMoney(value)
                NotifyPropertyChanged("credit")
            End If
        End Set
    End Property

    Private _equity As Decimal
    <Newtonsoft.Json.JsonProperty("equity")>
    Public Property equity() As Decimal
        Get
            Return _equity
        End Get
        Set(value As Decimal)
            If value <> _equity Then
                _equity = mGeneral.FormatMoney(value)
                NotifyPropertyChanged("equity")
            End If
        End Set
    End Property

    Private _usedMargin As Decimal
    <Newtonsoft.Json.JsonProperty("usedMargin")>
    Public Property usedMargin() As Decimal
        Get
            Return _usedMargin
        End Get
        Set(value As Decimal)
            If value <> _usedMargin Then
                _usedMargin = mGeneral.FormatMoney(value)
                NotifyPropertyChanged("usedMargin")
            End If
        End Set
    End Property

    Private _freeMargin As Decimal
    <Newtonsoft.Json.JsonProperty("freeMargin")>
    Public Property freeMargin() As Decimal
        Get
            Return _freeMargin
        End Get
        Set(value As Decimal)
            If value <> _freeMargin Then
                _freeMargin = mGeneral.FormatMoney(value)
                NotifyPropertyChanged("freeMargin")
            End If
        End Set
    End Property

    Private _marginLevel As Decimal
    <Newtonsoft.Json.JsonProperty("marginLevel")>
    Public Property marginLevel() As Decimal
        Get
            Return _marginLevel
        End Get
        Set(value As Decimal)
            If value <> _marginLevel Then
                ' Unlike the amount fields, margin level goes through MathRound with two places
                ' instead of FormatMoney.
                _marginLevel = mGeneral.MathRound(value, 2, False)
                NotifyPropertyChanged("marginLevel")
            End If
        End Set
    End Property

    Private _country As String
    <Newtonsoft.Json.JsonProperty("country")>
    Public Property country() As String
        Get
            Return _country
        End Get
        Set(value As String)
            ' Nothing and an empty string compare equal in VB, so replacing one with the other
            ' raises no event. The same holds for email, mobile and telephonePass.
            If value <> _country Then
                _country = value
                NotifyPropertyChanged("country")
            End If
        End Set
    End Property

    Private _email As String
    <Newtonsoft.Json.JsonProperty("email")>
    Public Property email() As String
        Get
            Return _email
        End Get
        Set(value As String)
            If value <> _email Then
                _email = value
                NotifyPropertyChanged("email")
            End If
        End Set
    End Property

    Private _mobile As String
    <Newtonsoft.Json.JsonProperty("mobile")>
    Public Property mobile() As String
        Get
            Return _mobile
        End Get
        Set(value As String)
            If value <> _mobile Then
                _mobile = value
                NotifyPropertyChanged("mobile")
            End If
        End Set
    End Property

    Private _telephonePass As String
    <Newtonsoft.Json.JsonProperty("telephonePass")>
    Public Property telephonePass() As String
        Get
            Return _telephonePass
        End Get
        Set(value As String)
            If value <> _telephonePass Then
                _telephonePass = value
                NotifyPropertyChanged("telephonePass")
            End If
        End Set
    End Property

    Private _marginCallTime As Date
    Public Property FormattedDateTime As String

    <Newtonsoft.Json.JsonProperty("marginCallTime")>
    Public Property marginCallTime() As Date
        Get
            Return _marginCallTime
        End Get
        Set(value As Date)
            If Date.Compare(value, _marginCallTime) <> 0 Then
                _marginCallTime = value

                ' Built only on a change, so FormattedDateTime stays Nothing while marginCallTime
                ' holds the default Date value.
                FormattedDateTime = mGeneral.FormatSystemDateTime(_marginCallTime, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
                NotifyPropertyChanged("marginCallTime")
            End If
        End Set
    End Property

    Private Sub SetLiquidation()
        ' Enum ToString gives the member name, or the number when the value matches no member. The
        ' point is formatted in the current culture, so a point of 12.5 shows as @12.5 or @12,5
        ' depending on locale.
        StringLiquidation = String.Format("{0} @{1}", liquidationType.ToString(), liquidationPoint)
    End Sub

    Private Sub SetMarginCall()
        ' Formatted the same way as the liquidation summary, from the current type and value.
        StringMarginCall = String.Format("{0} @{1}", marginCallType.ToString(), marginCallValue)
    End Sub

#Region "[NotifyPropertyChanged]"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(ByVal info As String)
        ' Exceptions from subscribers are swallowed, so a failing handler cannot abort the setter
        ' that raised the event.
        Try
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only flips the flag once; the class holds nothing to release, whatever disposing is.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region
End Class
