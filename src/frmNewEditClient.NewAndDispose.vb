' Holds this form's commission-policy lists and account-ID pattern, builds the designer controls
' on construction, and releases designer components on disposal.
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports log4net

Partial Public Class frmNewEditClient
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer

    Private vUserAgentCommissionPolicyAccountDTOS As New List(Of UserAgentCommissionPolicyAccountDTOS)
    Private FilledAgentCommissionPolicyAccountDTOS As New List(Of UserAgentCommissionPolicyAccountDTOS)

    ''' <summary>
    ''' Accepts comma-separated digit runs: "12,345" matches, but "12," and an empty string fail
    ''' because every comma needs following digits.
    ''' </summary>
    Private vAccountCopierAccountIdsRegex As New Regex("^(\d{1,20})(,\d{1,20})*(\d{1,})?$")

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base disposal still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
