' Designer part of a Telerik tabbed form: it releases designer components on disposal and declares
' shared fields for a policy binding source, Long-keyed policy-detail dictionaries and a tree root
' node.
Imports Telerik.WinControls.UI
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on explicit disposal, not during finalization, and
            ' only if the designer created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form's cleanup still happens even if component
            ' disposal throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Telerik Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkIsGroup As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblParent As Telerik.WinControls.UI.RadLabel

    ''Groupping
    Public SelectedPolicyBindingSource As SafeBindingSource
    Public CurrentDic As Dictionary(Of Long, DealerCurrenciesPolicyDetails)
    Dim StaticCurrentDic As Dictionary(Of Long, DealerCurrenciesPolicyDetails)
    Public DealerCurrenciesRootNode As RadTreeNode

End Class
