' Declares the form's ribbon bar field in this partial class.
Imports Telerik.WinControls.UI

Partial Public Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm
    Implements IMessageFilter
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this ribbon's events.
    ''' </summary>
    Private WithEvents RibbonBarMain As Telerik.WinControls.UI.RadRibbonBar

End Class
