' Holds one agent commission account's link to a policy as a JSON-serializable object that raises
' PropertyChanged only when a value actually changes. Setting the policy id also refreshes
' PolicyName through a lookup, so the name tracks the id.
Imports System.ComponentModel

<Serializable>
Public Class UserAgentCommissionPolicyAccountDTOS
    Implements INotifyPropertyChanged, IDisposable

    ' Property changed logic
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(info As String)
        ' Any exception thrown by a subscriber is swallowed, so a failing handler cannot abort the
        ' setter that raised the event.
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub

    Private _AgentCommissionAccountId As Int64
    <Newtonsoft.Json.JsonProperty("agentCommissionAccountId")>
    Public Property AgentCommissionAccountId As Int64
        Get
            Return _AgentCommissionAccountId
        End Get
        Set(value As Int64)
            If value <> _AgentCommissionAccountId Then
                _AgentCommissionAccountId = value
                NotifyPropertyChanged("AgentCommissionAccountId")
            End If
        End Set
    End Property

    Private _AgentCommissionPolicyId As Int64
    <Newtonsoft.Json.JsonProperty("agentCommissionPolicyId")>
    Public Property AgentCommissionPolicyId As Int64
        Get
            Return _AgentCommissionPolicyId
        End Get
        Set(value As Int64)
            If value <> _AgentCommissionPolicyId Then
                _AgentCommissionPolicyId = value

                ' PolicyName is updated before the id's own notification, so listeners see the
                ' name change first.
                PolicyName = GetPolicyName(_AgentCommissionPolicyId, permessionedAgentCommissionPoliciesDicc)

                NotifyPropertyChanged("AgentCommissionPolicyId")
            End If
        End Set
    End Property



    Private _PolicyName As String
    ''' <summary>
    ''' PolicyName is never serialized; on deserialization it is rebuilt by the policy id setter,
    ''' but only when the incoming id differs from the default 0.
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore>
    Public Property PolicyName As String
        Get
            Return _PolicyName
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing as equal to "", so assigning "" to an unset name
            ' raises no event.
            If value <> _PolicyName Then
                _PolicyName = value
                NotifyPropertyChanged("PolicyName")
            End If
        End Set
    End Property

#Region "IDisposable"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only flips the flag; no resources are released here.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region

End Class
