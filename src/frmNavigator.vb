Imports CyteTro.ARKUiTreeNode
Imports ArkBack
Imports log4net
Imports Newtonsoft.Json
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports Telerik.WinControls

Partial Public Class frmNavigator

    Inherits Telerik.WinControls.UI.RadForm


End Class
