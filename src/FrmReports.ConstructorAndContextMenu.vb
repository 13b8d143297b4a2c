Imports CyteTro.ARKEnums
Imports CyteTro.GridHelper
Imports Newtonsoft.Json
Imports Telerik.WinControls.UI

Partial Public Class FrmReports
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Name of the grid column that holds the row-selection check boxes.
    ''' </summary>
    Dim SelectioncheckBoxColumnName As String = "checkBoxColumn"

    Dim settlementCloseComment As Object = "Settlement Close"
    Dim settlementOpenComment As Object = "Settlement Open"
    Dim expiryCloseComment As Object = "Expiry Manual Close"

    ''' <summary>
    ''' InitializeComponent must run first, because dgrdReport exists only after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        mGeneral.DisableSelectLastAddedRow(dgrdReport)
    End Sub

    Private Sub dgrdReport_ContextMenuOpening(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdReport.ContextMenuOpening
        ' Replaces the grid's default context menu with the drop-down of the form's reports menu
        ' each time it opens.
        e.ContextMenu = Me.RadContextMenuReports.DropDown
    End Sub

End Class
