' Deletes the selected dealer policies through the server one at a time, then releases the form's
' policy controls. Each deletion class holds the policy ids and the owning form. Its async Sub
' awaits one server delete per id in list order, and only after the loop does it pass the unfreeze
' method to Extensions.InvokeIfRequired with that form. PolicyIdMatcher checks a currencies policy
' against one stored id.
#Region "Imports"

Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI.Export
Imports Telerik.WinControls.RichTextEditor.UI

#End Region

Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Partial NotInheritable Class GenericPoliciesDeletion

        Public PolicyIds As List(Of Long)
        Public Form As frmDealersPolicies

        Friend Async Sub DeleteGenericPolicies()
            ' Each delete finishes before the next one begins, so the requests go out one after
            ' another in list order.
            For Each Webid In PolicyIds
                Await mServer.CallDeleteDealerGenericPolicy(Webid, Form)
            Next
            Extensions.InvokeIfRequired(Form, AddressOf Form.UnfreezeGenericControls)
        End Sub

    End Class

    NotInheritable Class CurrenciesPoliciesDeletion

        Public PolicyIds As List(Of Long)
        Public Form As frmDealersPolicies

        Public Sub New(ByVal other As CurrenciesPoliciesDeletion)
            If other IsNot Nothing Then
                ' The copy shares the same list object rather than copying it. Form is left unset,
                ' and a Nothing argument leaves PolicyIds Nothing.
                PolicyIds = other.PolicyIds
            End If
        End Sub

        Friend Async Sub DeletePolicies()
            For Each Policy In PolicyIds
                Await mServer.CallDeleteDealerCurrenciesPolicy(Policy, Form, False)
            Next
            Extensions.InvokeIfRequired(Form, AddressOf Form.UnfreezeCurrenciesControls)
        End Sub

    End Class

    ''' <summary>
    ''' Releases the generic policy controls once GenericPoliciesDeletion has deleted every
    ''' selected policy.
    ''' </summary>
    Friend Sub UnfreezeGenericControls()
        FreezeUnFreezeGenericControls(False)
    End Sub

    ''' <summary>
    ''' Releases the currencies policy controls once CurrenciesPoliciesDeletion is done.
    ''' </summary>
    Friend Sub UnfreezeCurrenciesControls()
        FreezeUnFreezeCurrenciesControls(False)
    End Sub

    NotInheritable Class PolicyIdMatcher

        Public PolicyId As Long

        Public Sub New()
        End Sub

        Friend Function Matches(policy As DealerCurrenciesPolicy) As Boolean
            ' With PolicyId 7, only a policy whose PolicyId is also 7 matches.
            Return policy.PolicyId = PolicyId
        End Function

    End Class

End Class
