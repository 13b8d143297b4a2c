''' <summary>
''' Holds session-monitor settings: a same-IP alert switch and a string-keyed map of SessionAddress
''' entries. SessionAddress raises PropertyChanged under the names of its read-only String* display
''' properties, not the editable ones. A bound view therefore refreshes the formatted text (enum
''' description, Yes/No) when Address, Action or Enabled actually change.
''' </summary>
Public Class SessionMonitorCockpit
    Public Property SameIPAlert As Boolean
    Public SessionsAddresses As New Dictionary(Of String, SessionAddress)
End Class
Public Class SessionAddress
    Implements ComponentModel.INotifyPropertyChanged
    Private _Address As String
    Private _Action As General.SessionMonitorAction_Enum
    Private _Enabled As Boolean
    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Each caller passes an explicit name, so the CallerMemberName default is not used here.
    ''' </summary>
    Private Sub NotifyPropertyChanged(<Runtime.CompilerServices.CallerMemberName()> Optional ByVal propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Public Property Address As String
        Set(ByVal value As String)
            ' The equality check means setting the same value raises no event.
            If _Address = value Then Return
            _Address = value
            ' Notifies StringAddress, not Address, so a binding to Address itself gets no change
            ' notice.
            NotifyPropertyChanged("StringAddress")
        End Set
        Get
            Return _Address
        End Get
    End Property
    Public Property Action As General.SessionMonitorAction_Enum
        Set(ByVal value As General.SessionMonitorAction_Enum)
            If _Action = value Then Return
            _Action = value
            ' The display text for the action is derived, so its String* name is the one
            ' announced.
            NotifyPropertyChanged("StringAction")
        End Set
        Get
            Return _Action
        End Get
    End Property
    Public Property Enabled As Boolean
        Set(ByVal value As Boolean)
            If _Enabled = value Then Return
            _Enabled = value
            NotifyPropertyChanged("StringEnabled")
        End Set
        Get
            Return _Enabled
        End Get
    End Property
    Public ReadOnly Property StringAddress As String
        Get
            Return _Address
        End Get
    End Property
    Public ReadOnly Property StringAction As String
        Get
            ' Text comes from GetEnumDescription for the current action rather than the enum's
            ' member name.
            Return GetEnumDescription(_Action, True)
        End Get
    End Property
    Public ReadOnly Property StringEnabled As String
        Get
            ' Gives Yes or No for display in place of True or False.
            If Enabled Then Return "Yes"
            Return "No"
        End Get
    End Property
End Class
