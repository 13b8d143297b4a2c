' Toggles the generic-policy add, update and delete buttons by a freeze flag within the logged
' dealer's rights, and looks up a privilege's enabled flag in the selected policy table.
Imports System.Net.Http
Imports System.Web
Imports Newtonsoft.Json
Imports Telerik.WinControls.UI

Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

#Region "Availability Section"

    ''' <summary>
    ''' Buttons the dealer has no right for keep their current state, and nothing changes while
    ''' loggedDealerGenericPolicy is Nothing.
    ''' </summary>
    Public Sub FreezeUnFreezeGenericControls(Freeze As Boolean)

        If Not loggedDealerGenericPolicy Is Nothing Then
            If loggedDealerGenericPolicy.CanCreateDealerGenericPolicy = True Then
                btnGenericAdd.Enabled = Not Freeze
            End If
        End If

        If Not loggedDealerGenericPolicy Is Nothing Then
            If loggedDealerGenericPolicy.CanUpdateDeleteDealerGenericPolicy = True Then
                btnGenericUpdate.Enabled = Not Freeze
            End If
        End If

        If Not loggedDealerGenericPolicy Is Nothing Then
            If loggedDealerGenericPolicy.CanUpdateDeleteDealerGenericPolicy = True Then
                btnGenericDelete.Enabled = Not Freeze
            End If
        End If

    End Sub

    Private Function GetGenericPrivilegeValueByID(PrivID As String, initialValue As Boolean) As Boolean
        GetGenericPrivilegeValueByID = initialValue
        ' Rows.Find matches PrivID against the table's primary key; when no row matches,
        ' initialValue is returned unchanged.
        Dim p = vDealerGenericSelectedPolicyTable.Rows.Find(New Object() {PrivID})

        If Not p Is Nothing Then
            GetGenericPrivilegeValueByID = CBool(p("Enabled?"))
        End If
    End Function
#End Region


End Class
