Imports CyteTro.WebSocketWrapperLib
Imports System.Net.Http
Imports System.Resources
Imports System.Security.Cryptography
Imports System.Web

Partial Public Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm
    Implements System.Windows.Forms.IMessageFilter

End Class
