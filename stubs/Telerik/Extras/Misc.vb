' Stand-in for Telerik UI for WinForms: other types that src/ names.
Namespace Telerik.WinControls.UI

    ''' <summary>A desktop alert; the program only keeps a list of them.</summary>
    Public Class RadDesktopAlert
        Inherits Component
    End Class

End Namespace
