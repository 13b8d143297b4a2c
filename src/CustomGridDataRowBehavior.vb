Imports Telerik.WinControls.UI

''' <summary>
''' The data row behavior of the market watch grid, registered in place of the grid's own so that
''' rows are reordered through the drag-drop service previews (FrmMarketWatch).
''' </summary>
Public Class CustomGridDataRowBehavior
    Inherits GridDataRowBehavior

End Class
