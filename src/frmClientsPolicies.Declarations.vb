Imports Telerik.WinControls.UI

Partial Public Class frmClientsPolicies
    Inherits RadTabbedForm

#Region "Declarations"

#End Region


End Class
