' Designer-side half of a Telerik RadForm: it declares the form's menu items, two menu separators,
' a status strip and a totals label element, plus a Dispose override that releases the designer's
' component container before the base form. All controls are Friend WithEvents fields, so their
' events can be bound with Handles clauses and other code in the assembly can reach them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmReports
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed if releasing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True); from a
            ' finalizer they are skipped because the managed objects may already be finalized. The
            ' container can be Nothing when no designer component needed one, so it is checked
            ' first.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base RadForm disposal always runs last, after the container has been released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each menu item is a WithEvents field, so a Handles clause on a handler binds to whatever
    ''' object the field holds; if the field is reassigned, the handler moves to the new item.
    ''' </summary>
    Friend WithEvents RadMenuItemFinancialStandingsHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFinancialStandingNet As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOpenPositionsReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMarketOrderHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOpenPositions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOpenHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDetailedOpenHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNetOpenHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNetOpenPositions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOpenMarketHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCloseMarketHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDetailedClosedPositionsReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLoginHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
    ''' <summary>
    ''' A separator item only divides groups of menu items visually and raises no events of its own.
    ''' </summary>
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemCancelAllOrders As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDeleteSelected As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCloseAllByHedge As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem2 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemCloseAllAsSettlement As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCloseAllAsExpiry As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOpenSettledPositions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSettledReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMoneySettlement As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemClosedPositionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNetClosedPositionsReports As Telerik.WinControls.UI.RadMenuItem
    ''' <summary>
    ''' Declared WithEvents like the menu items, so handlers for its events can be bound with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents RadStatusStripTotals As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents lblTotals As Telerik.WinControls.UI.RadLabelElement

End Class
