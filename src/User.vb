' Holds one user's account data, with Newtonsoft attributes mapping camelCase JSON keys onto
' properties, plus helpers for the UI. A change to Connected is pushed to frmNavigator's users
' tree. GetUsername masks client and office names when the logged dealer's policy forbids seeing
' them. Agent commission policies come from the DTO list, filtered through
' permessionedAgentCommissionPoliciesDicc or passed to GetAgentPoliciesIdsListFromDTO.
Imports System.Reflection
Imports Newtonsoft.Json

Public Class User
    Implements IDisposable

    <JsonProperty("firstName")>
    Public Property FirstName As String

    Dim _lastName As String = ""
    <JsonProperty("lastName")>
    Public Property LastName As String
        Get
            Return _lastName
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and "" as equal, so assigning Nothing while the
            ' field holds "" stores nothing, and the getter keeps returning "".
            If value <> _lastName Then
                _lastName = value

            End If
        End Set
    End Property

    ''' <summary>
    ''' Bound to the JSON key "currencySign"; the attribute, not the property name, fixes the
    ''' mapping.
    ''' </summary>
    <JsonProperty("currencySign")>
    Public Property ScriptSign As String

    <JsonProperty("accountIdPrefix")>
    Public Property AccountPrefix As String

    <JsonProperty("userName")>
    Public Property UserName As String

    <JsonProperty("id")>
    Public Property Id As Long


    <JsonProperty("parentId")>
    Public Property ParentId As Long

    <JsonProperty("userType")>
    Public Property UserTypeId As General.UsersTypes_Enum

    <JsonProperty("accountId")>
    Public Property AccountId As Long

    <JsonProperty("whiteLabel")>
    Public Property WhiteLabel As Boolean

    <JsonProperty("genericPolicyId")>
    Public Property GenericPolicyId As Long

    <JsonProperty("currencyPolicyId")>
    Public Property CurrenciesPolicyId As Long

    ''' <summary>
    ''' Starts at -1, which Newtonsoft leaves in place when the JSON has no such key; the next
    ''' property works the same way.
    ''' </summary>
    <JsonProperty("roboDealerPolicyId")>
    Public Property RoboDealerPolicyId As Long = -1

    <JsonProperty("accountMirroringPolicyId")>
    Public Property AccountCopierPolicyId As Long = -1

    ''' <summary>
    ''' Starts as an empty list, but a JSON null can still set it to Nothing, which
    ''' FirstVisibleAgentPolicyId checks for.
    ''' </summary>
    <JsonProperty("userAgentCommissionPolicyAccountDTOS")>
    Public Property UserAgentCommissionPolicyAccountDTOS As List(Of UserAgentCommissionPolicyAccountDTOS) = New List(Of UserAgentCommissionPolicyAccountDTOS)

    <JsonProperty("demo")>
    Public Property Demo As Boolean

    <JsonProperty("locked")>
    Public Property Locked As Boolean

    <JsonProperty("isDeleted")>
    Public Property IsDeleted As Boolean

    <JsonProperty("userCurrencyId")>
    Public Property UserCurrencyId As Long

    <JsonProperty("percentageLevel1")>
    Public Property PercentageLevel1 As Decimal

    <JsonProperty("percentageLevel2")>
    Public Property PercentageLevel2 As Decimal

    <JsonProperty("percentageLevel3")>
    Public Property PercentageLevel3 As Decimal

    <JsonProperty("percentageLevel4")>
    Public Property PercentageLevel4 As Decimal

    <JsonProperty("creditLoanPercentage")>
    Public Property CreditLoanPercentage As Decimal

    <JsonProperty("enableCashDelivery")>
    Public Property EnableCashDelivery As Boolean

    <JsonProperty("tradingType")>
    Public Property TradingType As General.TradingType_Enum = General.TradingType_Enum.Margin_Trading

    <JsonProperty("maxUser")>
    Public Property MaxUser As Long

    <JsonProperty("blockFrequentTradesSeconds")>
    Public Property BlockFrequentTradesSeconds As Long

    Public Property Connected As Boolean
        Get
            Return _connected
        End Get
        Set(value As Boolean)
            ' Only a real change updates the users tree, so repeated assignments of the same state
            ' do nothing.
            If value <> _connected Then
                _connected = value

                frmNavigator.UpdateUserNodeConnectionStateInUsersTree(Me)
            End If
        End Set
    End Property
    Dim _connected As Boolean

    Public Function GetUsername() As String
        ' Masks only Client and Office users, and only when a logged dealer policy exists that
        ' denies CanSeeClientNames; without a policy the real name is returned.
        If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanSeeClientNames AndAlso (UserTypeId = General.UsersTypes_Enum.Client Or UserTypeId = General.UsersTypes_Enum.Office) Then
            Return cGeneralStrings.Stars
        End If

        Return UserName

    End Function

    Public ReadOnly Property NodeText As String
        Get
            Return GetUserNodeName(Id, False, True)
        End Get
    End Property

    Public ReadOnly Property FirstVisibleAgentPolicyId As Long
        Get
            Try
                If permessionedAgentCommissionPoliciesDicc IsNot Nothing AndAlso UserAgentCommissionPolicyAccountDTOS IsNot Nothing Then
                    ' List order decides: with DTO policy ids 7 then 3 and both in the dictionary,
                    ' 7 is returned; no match, a missing list or dictionary, or a logged error
                    ' gives -1.
                    For Each up As UserAgentCommissionPolicyAccountDTOS In UserAgentCommissionPolicyAccountDTOS
                        If permessionedAgentCommissionPoliciesDicc.ContainsKey(up.AgentCommissionPolicyId) Then
                            Return up.AgentCommissionPolicyId
                        End If
                    Next
                End If

            Catch ex As Exception
                AddLog($"Error in {MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            End Try
            Return -1
        End Get
    End Property

    Public ReadOnly Property AgentPolicyIdsList As List(Of Long)
        Get
            ' Recomputed from the DTO list on every read.
            Return GetAgentPoliciesIdsListFromDTO(UserAgentCommissionPolicyAccountDTOS)
        End Get
    End Property

    Private _disposed As Boolean
    Sub Dispose() Implements IDisposable.Dispose

        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)


    End Sub

    ''' <summary>
    ''' Only the first call sets _disposed; the disposing argument is not read and nothing else is
    ''' released.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True ' protect re-entry into dispose sub
        End If
    End Sub
End Class
