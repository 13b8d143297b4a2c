<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmProfile
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmProfile))
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem19 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem20 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem21 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem22 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem23 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem24 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem25 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem26 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem27 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem28 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem29 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem30 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem31 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem32 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem33 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem34 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem35 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem36 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem37 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem38 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem39 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem40 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem41 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem42 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem43 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem44 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem45 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem46 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem47 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem48 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem49 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem50 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem51 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem52 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem53 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem54 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem55 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem56 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem57 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem58 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem59 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem60 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem61 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem62 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem63 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem64 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem65 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem66 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem67 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem68 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem69 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem70 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem71 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem72 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem73 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem74 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem75 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem76 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem77 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem78 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem79 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem80 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem81 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem82 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem83 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem84 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem85 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem86 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem87 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem88 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem89 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem90 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem91 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem92 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem93 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem94 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem95 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem96 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem97 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem98 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem99 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem100 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem101 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem102 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem103 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem104 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem105 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem106 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem107 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem108 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem109 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem110 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem111 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem112 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem113 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem114 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem115 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem116 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem117 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem118 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem119 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem120 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem121 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem122 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem123 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem124 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem125 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem126 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem127 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem128 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem129 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem130 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem131 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem132 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem133 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem134 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem135 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem136 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem137 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem138 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem139 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem140 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem141 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem142 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem143 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem144 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem145 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem146 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem147 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem148 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem149 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem150 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem151 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem152 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem153 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem154 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem155 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem156 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem157 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem158 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem159 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem160 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem161 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem162 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem163 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem164 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem165 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem166 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem167 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem168 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem169 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem170 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem171 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem172 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem173 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem174 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem175 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem176 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem177 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem178 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem179 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem180 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem181 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem182 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem183 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem184 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem185 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem186 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem187 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem188 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem189 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem190 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem191 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem192 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem193 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem194 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem195 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnSubmit = New Telerik.WinControls.UI.RadButton()
        Me.lblFirstName = New Telerik.WinControls.UI.RadLabel()
        Me.txtLastName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblLastName = New Telerik.WinControls.UI.RadLabel()
        Me.txtEmail = New Telerik.WinControls.UI.RadTextBox()
        Me.lblEmail = New Telerik.WinControls.UI.RadLabel()
        Me.txtUsername = New Telerik.WinControls.UI.RadTextBox()
        Me.lblUsername = New Telerik.WinControls.UI.RadLabel()
        Me.txtTelePass = New Telerik.WinControls.UI.RadTextBox()
        Me.lblTelePass = New Telerik.WinControls.UI.RadLabel()
        Me.txtMobile = New Telerik.WinControls.UI.RadTextBox()
        Me.lblMobile = New Telerik.WinControls.UI.RadLabel()
        Me.lblCountry = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCountry = New Telerik.WinControls.UI.RadDropDownList()
        Me.txtAddress = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAddress = New Telerik.WinControls.UI.RadLabel()
        Me.txtFirstName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.radPanel2 = New Telerik.WinControls.UI.RadPanel()
        Me.lblProfileCountry = New Telerik.WinControls.UI.RadLabel()
        Me.radLabelSelectedPatientImageCharts = New Telerik.WinControls.UI.RadLabel()
        Me.lblProfileType = New Telerik.WinControls.UI.RadLabel()
        Me.lblProfileName = New Telerik.WinControls.UI.RadLabel()
        Me.grpPassword = New Telerik.WinControls.UI.RadGroupBox()
        Me.optInvestorPassword = New Telerik.WinControls.UI.RadRadioButton()
        Me.optSecondPassword = New Telerik.WinControls.UI.RadRadioButton()
        Me.optMainPassword = New Telerik.WinControls.UI.RadRadioButton()
        Me.txtConfirmPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.txtNewPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.txtPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.btnEnableDisable2FA = New Telerik.WinControls.UI.RadButton()
        Me.lbl2FAHeader = New Telerik.WinControls.UI.RadLabel()
        Me.lbl2FAFooter = New Telerik.WinControls.UI.RadLabel()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelePass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTelePass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMobile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.radPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.radPanel2.SuspendLayout()
        CType(Me.lblProfileCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radLabelSelectedPatientImageCharts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProfileType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProfileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPassword.SuspendLayout()
        CType(Me.optInvestorPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSecondPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMainPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConfirmPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNewPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEnableDisable2FA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl2FAHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl2FAFooter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnSubmit
        '
        resources.ApplyResources(Me.btnSubmit, "btnSubmit")
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.ThemeName = "ControlDefault"
        '
        'lblFirstName
        '
        resources.ApplyResources(Me.lblFirstName, "lblFirstName")
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.ThemeName = "ControlDefault"
        '
        'txtLastName
        '
        resources.ApplyResources(Me.txtLastName, "txtLastName")
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.ShowClearButton = True
        Me.txtLastName.ThemeName = "ControlDefault"
        '
        'lblLastName
        '
        resources.ApplyResources(Me.lblLastName, "lblLastName")
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.ThemeName = "ControlDefault"
        '
        'txtEmail
        '
        resources.ApplyResources(Me.txtEmail, "txtEmail")
        Me.txtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ShowClearButton = True
        Me.txtEmail.ThemeName = "ControlDefault"
        '
        'lblEmail
        '
        resources.ApplyResources(Me.lblEmail, "lblEmail")
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.ThemeName = "ControlDefault"
        '
        'txtUsername
        '
        resources.ApplyResources(Me.txtUsername, "txtUsername")
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.ShowClearButton = True
        Me.txtUsername.ThemeName = "ControlDefault"
        '
        'lblUsername
        '
        resources.ApplyResources(Me.lblUsername, "lblUsername")
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.ThemeName = "ControlDefault"
        '
        'txtTelePass
        '
        resources.ApplyResources(Me.txtTelePass, "txtTelePass")
        Me.txtTelePass.Name = "txtTelePass"
        Me.txtTelePass.ShowClearButton = True
        Me.txtTelePass.ThemeName = "ControlDefault"
        '
        'lblTelePass
        '
        resources.ApplyResources(Me.lblTelePass, "lblTelePass")
        Me.lblTelePass.Name = "lblTelePass"
        Me.lblTelePass.ThemeName = "ControlDefault"
        '
        'txtMobile
        '
        resources.ApplyResources(Me.txtMobile, "txtMobile")
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.ShowClearButton = True
        Me.txtMobile.ThemeName = "ControlDefault"
        '
        'lblMobile
        '
        resources.ApplyResources(Me.lblMobile, "lblMobile")
        Me.lblMobile.Name = "lblMobile"
        Me.lblMobile.ThemeName = "ControlDefault"
        '
        'lblCountry
        '
        resources.ApplyResources(Me.lblCountry, "lblCountry")
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.ThemeName = "ControlDefault"
        '
        'DropDownCountry
        '
        resources.ApplyResources(Me.DropDownCountry, "DropDownCountry")
        Me.DropDownCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCountry.DropDownAnimationEnabled = True
        resources.ApplyResources(RadListDataItem1, "RadListDataItem1")
        resources.ApplyResources(RadListDataItem2, "RadListDataItem2")
        resources.ApplyResources(RadListDataItem3, "RadListDataItem3")
        resources.ApplyResources(RadListDataItem4, "RadListDataItem4")
        resources.ApplyResources(RadListDataItem5, "RadListDataItem5")
        resources.ApplyResources(RadListDataItem6, "RadListDataItem6")
        resources.ApplyResources(RadListDataItem7, "RadListDataItem7")
        resources.ApplyResources(RadListDataItem8, "RadListDataItem8")
        resources.ApplyResources(RadListDataItem9, "RadListDataItem9")
        resources.ApplyResources(RadListDataItem10, "RadListDataItem10")
        resources.ApplyResources(RadListDataItem11, "RadListDataItem11")
        resources.ApplyResources(RadListDataItem12, "RadListDataItem12")
        resources.ApplyResources(RadListDataItem13, "RadListDataItem13")
        resources.ApplyResources(RadListDataItem14, "RadListDataItem14")
        resources.ApplyResources(RadListDataItem15, "RadListDataItem15")
        resources.ApplyResources(RadListDataItem16, "RadListDataItem16")
        resources.ApplyResources(RadListDataItem17, "RadListDataItem17")
        resources.ApplyResources(RadListDataItem18, "RadListDataItem18")
        resources.ApplyResources(RadListDataItem19, "RadListDataItem19")
        resources.ApplyResources(RadListDataItem20, "RadListDataItem20")
        resources.ApplyResources(RadListDataItem21, "RadListDataItem21")
        resources.ApplyResources(RadListDataItem22, "RadListDataItem22")
        resources.ApplyResources(RadListDataItem23, "RadListDataItem23")
        resources.ApplyResources(RadListDataItem24, "RadListDataItem24")
        resources.ApplyResources(RadListDataItem25, "RadListDataItem25")
        resources.ApplyResources(RadListDataItem26, "RadListDataItem26")
        resources.ApplyResources(RadListDataItem27, "RadListDataItem27")
        resources.ApplyResources(RadListDataItem28, "RadListDataItem28")
        resources.ApplyResources(RadListDataItem29, "RadListDataItem29")
        resources.ApplyResources(RadListDataItem30, "RadListDataItem30")
        resources.ApplyResources(RadListDataItem31, "RadListDataItem31")
        resources.ApplyResources(RadListDataItem32, "RadListDataItem32")
        resources.ApplyResources(RadListDataItem33, "RadListDataItem33")
        resources.ApplyResources(RadListDataItem34, "RadListDataItem34")
        resources.ApplyResources(RadListDataItem35, "RadListDataItem35")
        resources.ApplyResources(RadListDataItem36, "RadListDataItem36")
        resources.ApplyResources(RadListDataItem37, "RadListDataItem37")
        resources.ApplyResources(RadListDataItem38, "RadListDataItem38")
        resources.ApplyResources(RadListDataItem39, "RadListDataItem39")
        resources.ApplyResources(RadListDataItem40, "RadListDataItem40")
        resources.ApplyResources(RadListDataItem41, "RadListDataItem41")
        resources.ApplyResources(RadListDataItem42, "RadListDataItem42")
        resources.ApplyResources(RadListDataItem43, "RadListDataItem43")
        resources.ApplyResources(RadListDataItem44, "RadListDataItem44")
        resources.ApplyResources(RadListDataItem45, "RadListDataItem45")
        resources.ApplyResources(RadListDataItem46, "RadListDataItem46")
        resources.ApplyResources(RadListDataItem47, "RadListDataItem47")
        resources.ApplyResources(RadListDataItem48, "RadListDataItem48")
        resources.ApplyResources(RadListDataItem49, "RadListDataItem49")
        resources.ApplyResources(RadListDataItem50, "RadListDataItem50")
        resources.ApplyResources(RadListDataItem51, "RadListDataItem51")
        resources.ApplyResources(RadListDataItem52, "RadListDataItem52")
        resources.ApplyResources(RadListDataItem53, "RadListDataItem53")
        resources.ApplyResources(RadListDataItem54, "RadListDataItem54")
        resources.ApplyResources(RadListDataItem55, "RadListDataItem55")
        resources.ApplyResources(RadListDataItem56, "RadListDataItem56")
        resources.ApplyResources(RadListDataItem57, "RadListDataItem57")
        resources.ApplyResources(RadListDataItem58, "RadListDataItem58")
        resources.ApplyResources(RadListDataItem59, "RadListDataItem59")
        resources.ApplyResources(RadListDataItem60, "RadListDataItem60")
        resources.ApplyResources(RadListDataItem61, "RadListDataItem61")
        resources.ApplyResources(RadListDataItem62, "RadListDataItem62")
        resources.ApplyResources(RadListDataItem63, "RadListDataItem63")
        resources.ApplyResources(RadListDataItem64, "RadListDataItem64")
        resources.ApplyResources(RadListDataItem65, "RadListDataItem65")
        resources.ApplyResources(RadListDataItem66, "RadListDataItem66")
        resources.ApplyResources(RadListDataItem67, "RadListDataItem67")
        resources.ApplyResources(RadListDataItem68, "RadListDataItem68")
        resources.ApplyResources(RadListDataItem69, "RadListDataItem69")
        resources.ApplyResources(RadListDataItem70, "RadListDataItem70")
        resources.ApplyResources(RadListDataItem71, "RadListDataItem71")
        resources.ApplyResources(RadListDataItem72, "RadListDataItem72")
        resources.ApplyResources(RadListDataItem73, "RadListDataItem73")
        resources.ApplyResources(RadListDataItem74, "RadListDataItem74")
        resources.ApplyResources(RadListDataItem75, "RadListDataItem75")
        resources.ApplyResources(RadListDataItem76, "RadListDataItem76")
        resources.ApplyResources(RadListDataItem77, "RadListDataItem77")
        resources.ApplyResources(RadListDataItem78, "RadListDataItem78")
        resources.ApplyResources(RadListDataItem79, "RadListDataItem79")
        resources.ApplyResources(RadListDataItem80, "RadListDataItem80")
        resources.ApplyResources(RadListDataItem81, "RadListDataItem81")
        resources.ApplyResources(RadListDataItem82, "RadListDataItem82")
        resources.ApplyResources(RadListDataItem83, "RadListDataItem83")
        resources.ApplyResources(RadListDataItem84, "RadListDataItem84")
        resources.ApplyResources(RadListDataItem85, "RadListDataItem85")
        resources.ApplyResources(RadListDataItem86, "RadListDataItem86")
        resources.ApplyResources(RadListDataItem87, "RadListDataItem87")
        resources.ApplyResources(RadListDataItem88, "RadListDataItem88")
        resources.ApplyResources(RadListDataItem89, "RadListDataItem89")
        resources.ApplyResources(RadListDataItem90, "RadListDataItem90")
        resources.ApplyResources(RadListDataItem91, "RadListDataItem91")
        resources.ApplyResources(RadListDataItem92, "RadListDataItem92")
        resources.ApplyResources(RadListDataItem93, "RadListDataItem93")
        resources.ApplyResources(RadListDataItem94, "RadListDataItem94")
        resources.ApplyResources(RadListDataItem95, "RadListDataItem95")
        resources.ApplyResources(RadListDataItem96, "RadListDataItem96")
        resources.ApplyResources(RadListDataItem97, "RadListDataItem97")
        resources.ApplyResources(RadListDataItem98, "RadListDataItem98")
        resources.ApplyResources(RadListDataItem99, "RadListDataItem99")
        resources.ApplyResources(RadListDataItem100, "RadListDataItem100")
        resources.ApplyResources(RadListDataItem101, "RadListDataItem101")
        resources.ApplyResources(RadListDataItem102, "RadListDataItem102")
        resources.ApplyResources(RadListDataItem103, "RadListDataItem103")
        resources.ApplyResources(RadListDataItem104, "RadListDataItem104")
        resources.ApplyResources(RadListDataItem105, "RadListDataItem105")
        resources.ApplyResources(RadListDataItem106, "RadListDataItem106")
        resources.ApplyResources(RadListDataItem107, "RadListDataItem107")
        resources.ApplyResources(RadListDataItem108, "RadListDataItem108")
        resources.ApplyResources(RadListDataItem109, "RadListDataItem109")
        resources.ApplyResources(RadListDataItem110, "RadListDataItem110")
        resources.ApplyResources(RadListDataItem111, "RadListDataItem111")
        resources.ApplyResources(RadListDataItem112, "RadListDataItem112")
        resources.ApplyResources(RadListDataItem113, "RadListDataItem113")
        resources.ApplyResources(RadListDataItem114, "RadListDataItem114")
        resources.ApplyResources(RadListDataItem115, "RadListDataItem115")
        resources.ApplyResources(RadListDataItem116, "RadListDataItem116")
        resources.ApplyResources(RadListDataItem117, "RadListDataItem117")
        resources.ApplyResources(RadListDataItem118, "RadListDataItem118")
        resources.ApplyResources(RadListDataItem119, "RadListDataItem119")
        resources.ApplyResources(RadListDataItem120, "RadListDataItem120")
        resources.ApplyResources(RadListDataItem121, "RadListDataItem121")
        resources.ApplyResources(RadListDataItem122, "RadListDataItem122")
        resources.ApplyResources(RadListDataItem123, "RadListDataItem123")
        resources.ApplyResources(RadListDataItem124, "RadListDataItem124")
        resources.ApplyResources(RadListDataItem125, "RadListDataItem125")
        resources.ApplyResources(RadListDataItem126, "RadListDataItem126")
        resources.ApplyResources(RadListDataItem127, "RadListDataItem127")
        resources.ApplyResources(RadListDataItem128, "RadListDataItem128")
        resources.ApplyResources(RadListDataItem129, "RadListDataItem129")
        resources.ApplyResources(RadListDataItem130, "RadListDataItem130")
        resources.ApplyResources(RadListDataItem131, "RadListDataItem131")
        resources.ApplyResources(RadListDataItem132, "RadListDataItem132")
        resources.ApplyResources(RadListDataItem133, "RadListDataItem133")
        resources.ApplyResources(RadListDataItem134, "RadListDataItem134")
        resources.ApplyResources(RadListDataItem135, "RadListDataItem135")
        resources.ApplyResources(RadListDataItem136, "RadListDataItem136")
        resources.ApplyResources(RadListDataItem137, "RadListDataItem137")
        resources.ApplyResources(RadListDataItem138, "RadListDataItem138")
        resources.ApplyResources(RadListDataItem139, "RadListDataItem139")
        resources.ApplyResources(RadListDataItem140, "RadListDataItem140")
        resources.ApplyResources(RadListDataItem141, "RadListDataItem141")
        resources.ApplyResources(RadListDataItem142, "RadListDataItem142")
        resources.ApplyResources(RadListDataItem143, "RadListDataItem143")
        resources.ApplyResources(RadListDataItem144, "RadListDataItem144")
        resources.ApplyResources(RadListDataItem145, "RadListDataItem145")
        resources.ApplyResources(RadListDataItem146, "RadListDataItem146")
        resources.ApplyResources(RadListDataItem147, "RadListDataItem147")
        resources.ApplyResources(RadListDataItem148, "RadListDataItem148")
        resources.ApplyResources(RadListDataItem149, "RadListDataItem149")
        resources.ApplyResources(RadListDataItem150, "RadListDataItem150")
        resources.ApplyResources(RadListDataItem151, "RadListDataItem151")
        resources.ApplyResources(RadListDataItem152, "RadListDataItem152")
        resources.ApplyResources(RadListDataItem153, "RadListDataItem153")
        resources.ApplyResources(RadListDataItem154, "RadListDataItem154")
        resources.ApplyResources(RadListDataItem155, "RadListDataItem155")
        resources.ApplyResources(RadListDataItem156, "RadListDataItem156")
        resources.ApplyResources(RadListDataItem157, "RadListDataItem157")
        resources.ApplyResources(RadListDataItem158, "RadListDataItem158")
        resources.ApplyResources(RadListDataItem159, "RadListDataItem159")
        resources.ApplyResources(RadListDataItem160, "RadListDataItem160")
        resources.ApplyResources(RadListDataItem161, "RadListDataItem161")
        resources.ApplyResources(RadListDataItem162, "RadListDataItem162")
        resources.ApplyResources(RadListDataItem163, "RadListDataItem163")
        resources.ApplyResources(RadListDataItem164, "RadListDataItem164")
        resources.ApplyResources(RadListDataItem165, "RadListDataItem165")
        resources.ApplyResources(RadListDataItem166, "RadListDataItem166")
        resources.ApplyResources(RadListDataItem167, "RadListDataItem167")
        resources.ApplyResources(RadListDataItem168, "RadListDataItem168")
        resources.ApplyResources(RadListDataItem169, "RadListDataItem169")
        resources.ApplyResources(RadListDataItem170, "RadListDataItem170")
        resources.ApplyResources(RadListDataItem171, "RadListDataItem171")
        resources.ApplyResources(RadListDataItem172, "RadListDataItem172")
        resources.ApplyResources(RadListDataItem173, "RadListDataItem173")
        resources.ApplyResources(RadListDataItem174, "RadListDataItem174")
        resources.ApplyResources(RadListDataItem175, "RadListDataItem175")
        resources.ApplyResources(RadListDataItem176, "RadListDataItem176")
        resources.ApplyResources(RadListDataItem177, "RadListDataItem177")
        resources.ApplyResources(RadListDataItem178, "RadListDataItem178")
        resources.ApplyResources(RadListDataItem179, "RadListDataItem179")
        resources.ApplyResources(RadListDataItem180, "RadListDataItem180")
        resources.ApplyResources(RadListDataItem181, "RadListDataItem181")
        resources.ApplyResources(RadListDataItem182, "RadListDataItem182")
        resources.ApplyResources(RadListDataItem183, "RadListDataItem183")
        resources.ApplyResources(RadListDataItem184, "RadListDataItem184")
        resources.ApplyResources(RadListDataItem185, "RadListDataItem185")
        resources.ApplyResources(RadListDataItem186, "RadListDataItem186")
        resources.ApplyResources(RadListDataItem187, "RadListDataItem187")
        resources.ApplyResources(RadListDataItem188, "RadListDataItem188")
        resources.ApplyResources(RadListDataItem189, "RadListDataItem189")
        resources.ApplyResources(RadListDataItem190, "RadListDataItem190")
        resources.ApplyResources(RadListDataItem191, "RadListDataItem191")
        resources.ApplyResources(RadListDataItem192, "RadListDataItem192")
        resources.ApplyResources(RadListDataItem193, "RadListDataItem193")
        resources.ApplyResources(RadListDataItem194, "RadListDataItem194")
        resources.ApplyResources(RadListDataItem195, "RadListDataItem195")
        Me.DropDownCountry.Items.Add(RadListDataItem1)
        Me.DropDownCountry.Items.Add(RadListDataItem2)
        Me.DropDownCountry.Items.Add(RadListDataItem3)
        Me.DropDownCountry.Items.Add(RadListDataItem4)
        Me.DropDownCountry.Items.Add(RadListDataItem5)
        Me.DropDownCountry.Items.Add(RadListDataItem6)
        Me.DropDownCountry.Items.Add(RadListDataItem7)
        Me.DropDownCountry.Items.Add(RadListDataItem8)
        Me.DropDownCountry.Items.Add(RadListDataItem9)
        Me.DropDownCountry.Items.Add(RadListDataItem10)
        Me.DropDownCountry.Items.Add(RadListDataItem11)
        Me.DropDownCountry.Items.Add(RadListDataItem12)
        Me.DropDownCountry.Items.Add(RadListDataItem13)
        Me.DropDownCountry.Items.Add(RadListDataItem14)
        Me.DropDownCountry.Items.Add(RadListDataItem15)
        Me.DropDownCountry.Items.Add(RadListDataItem16)
        Me.DropDownCountry.Items.Add(RadListDataItem17)
        Me.DropDownCountry.Items.Add(RadListDataItem18)
        Me.DropDownCountry.Items.Add(RadListDataItem19)
        Me.DropDownCountry.Items.Add(RadListDataItem20)
        Me.DropDownCountry.Items.Add(RadListDataItem21)
        Me.DropDownCountry.Items.Add(RadListDataItem22)
        Me.DropDownCountry.Items.Add(RadListDataItem23)
        Me.DropDownCountry.Items.Add(RadListDataItem24)
        Me.DropDownCountry.Items.Add(RadListDataItem25)
        Me.DropDownCountry.Items.Add(RadListDataItem26)
        Me.DropDownCountry.Items.Add(RadListDataItem27)
        Me.DropDownCountry.Items.Add(RadListDataItem28)
        Me.DropDownCountry.Items.Add(RadListDataItem29)
        Me.DropDownCountry.Items.Add(RadListDataItem30)
        Me.DropDownCountry.Items.Add(RadListDataItem31)
        Me.DropDownCountry.Items.Add(RadListDataItem32)
        Me.DropDownCountry.Items.Add(RadListDataItem33)
        Me.DropDownCountry.Items.Add(RadListDataItem34)
        Me.DropDownCountry.Items.Add(RadListDataItem35)
        Me.DropDownCountry.Items.Add(RadListDataItem36)
        Me.DropDownCountry.Items.Add(RadListDataItem37)
        Me.DropDownCountry.Items.Add(RadListDataItem38)
        Me.DropDownCountry.Items.Add(RadListDataItem39)
        Me.DropDownCountry.Items.Add(RadListDataItem40)
        Me.DropDownCountry.Items.Add(RadListDataItem41)
        Me.DropDownCountry.Items.Add(RadListDataItem42)
        Me.DropDownCountry.Items.Add(RadListDataItem43)
        Me.DropDownCountry.Items.Add(RadListDataItem44)
        Me.DropDownCountry.Items.Add(RadListDataItem45)
        Me.DropDownCountry.Items.Add(RadListDataItem46)
        Me.DropDownCountry.Items.Add(RadListDataItem47)
        Me.DropDownCountry.Items.Add(RadListDataItem48)
        Me.DropDownCountry.Items.Add(RadListDataItem49)
        Me.DropDownCountry.Items.Add(RadListDataItem50)
        Me.DropDownCountry.Items.Add(RadListDataItem51)
        Me.DropDownCountry.Items.Add(RadListDataItem52)
        Me.DropDownCountry.Items.Add(RadListDataItem53)
        Me.DropDownCountry.Items.Add(RadListDataItem54)
        Me.DropDownCountry.Items.Add(RadListDataItem55)
        Me.DropDownCountry.Items.Add(RadListDataItem56)
        Me.DropDownCountry.Items.Add(RadListDataItem57)
        Me.DropDownCountry.Items.Add(RadListDataItem58)
        Me.DropDownCountry.Items.Add(RadListDataItem59)
        Me.DropDownCountry.Items.Add(RadListDataItem60)
        Me.DropDownCountry.Items.Add(RadListDataItem61)
        Me.DropDownCountry.Items.Add(RadListDataItem62)
        Me.DropDownCountry.Items.Add(RadListDataItem63)
        Me.DropDownCountry.Items.Add(RadListDataItem64)
        Me.DropDownCountry.Items.Add(RadListDataItem65)
        Me.DropDownCountry.Items.Add(RadListDataItem66)
        Me.DropDownCountry.Items.Add(RadListDataItem67)
        Me.DropDownCountry.Items.Add(RadListDataItem68)
        Me.DropDownCountry.Items.Add(RadListDataItem69)
        Me.DropDownCountry.Items.Add(RadListDataItem70)
        Me.DropDownCountry.Items.Add(RadListDataItem71)
        Me.DropDownCountry.Items.Add(RadListDataItem72)
        Me.DropDownCountry.Items.Add(RadListDataItem73)
        Me.DropDownCountry.Items.Add(RadListDataItem74)
        Me.DropDownCountry.Items.Add(RadListDataItem75)
        Me.DropDownCountry.Items.Add(RadListDataItem76)
        Me.DropDownCountry.Items.Add(RadListDataItem77)
        Me.DropDownCountry.Items.Add(RadListDataItem78)
        Me.DropDownCountry.Items.Add(RadListDataItem79)
        Me.DropDownCountry.Items.Add(RadListDataItem80)
        Me.DropDownCountry.Items.Add(RadListDataItem81)
        Me.DropDownCountry.Items.Add(RadListDataItem82)
        Me.DropDownCountry.Items.Add(RadListDataItem83)
        Me.DropDownCountry.Items.Add(RadListDataItem84)
        Me.DropDownCountry.Items.Add(RadListDataItem85)
        Me.DropDownCountry.Items.Add(RadListDataItem86)
        Me.DropDownCountry.Items.Add(RadListDataItem87)
        Me.DropDownCountry.Items.Add(RadListDataItem88)
        Me.DropDownCountry.Items.Add(RadListDataItem89)
        Me.DropDownCountry.Items.Add(RadListDataItem90)
        Me.DropDownCountry.Items.Add(RadListDataItem91)
        Me.DropDownCountry.Items.Add(RadListDataItem92)
        Me.DropDownCountry.Items.Add(RadListDataItem93)
        Me.DropDownCountry.Items.Add(RadListDataItem94)
        Me.DropDownCountry.Items.Add(RadListDataItem95)
        Me.DropDownCountry.Items.Add(RadListDataItem96)
        Me.DropDownCountry.Items.Add(RadListDataItem97)
        Me.DropDownCountry.Items.Add(RadListDataItem98)
        Me.DropDownCountry.Items.Add(RadListDataItem99)
        Me.DropDownCountry.Items.Add(RadListDataItem100)
        Me.DropDownCountry.Items.Add(RadListDataItem101)
        Me.DropDownCountry.Items.Add(RadListDataItem102)
        Me.DropDownCountry.Items.Add(RadListDataItem103)
        Me.DropDownCountry.Items.Add(RadListDataItem104)
        Me.DropDownCountry.Items.Add(RadListDataItem105)
        Me.DropDownCountry.Items.Add(RadListDataItem106)
        Me.DropDownCountry.Items.Add(RadListDataItem107)
        Me.DropDownCountry.Items.Add(RadListDataItem108)
        Me.DropDownCountry.Items.Add(RadListDataItem109)
        Me.DropDownCountry.Items.Add(RadListDataItem110)
        Me.DropDownCountry.Items.Add(RadListDataItem111)
        Me.DropDownCountry.Items.Add(RadListDataItem112)
        Me.DropDownCountry.Items.Add(RadListDataItem113)
        Me.DropDownCountry.Items.Add(RadListDataItem114)
        Me.DropDownCountry.Items.Add(RadListDataItem115)
        Me.DropDownCountry.Items.Add(RadListDataItem116)
        Me.DropDownCountry.Items.Add(RadListDataItem117)
        Me.DropDownCountry.Items.Add(RadListDataItem118)
        Me.DropDownCountry.Items.Add(RadListDataItem119)
        Me.DropDownCountry.Items.Add(RadListDataItem120)
        Me.DropDownCountry.Items.Add(RadListDataItem121)
        Me.DropDownCountry.Items.Add(RadListDataItem122)
        Me.DropDownCountry.Items.Add(RadListDataItem123)
        Me.DropDownCountry.Items.Add(RadListDataItem124)
        Me.DropDownCountry.Items.Add(RadListDataItem125)
        Me.DropDownCountry.Items.Add(RadListDataItem126)
        Me.DropDownCountry.Items.Add(RadListDataItem127)
        Me.DropDownCountry.Items.Add(RadListDataItem128)
        Me.DropDownCountry.Items.Add(RadListDataItem129)
        Me.DropDownCountry.Items.Add(RadListDataItem130)
        Me.DropDownCountry.Items.Add(RadListDataItem131)
        Me.DropDownCountry.Items.Add(RadListDataItem132)
        Me.DropDownCountry.Items.Add(RadListDataItem133)
        Me.DropDownCountry.Items.Add(RadListDataItem134)
        Me.DropDownCountry.Items.Add(RadListDataItem135)
        Me.DropDownCountry.Items.Add(RadListDataItem136)
        Me.DropDownCountry.Items.Add(RadListDataItem137)
        Me.DropDownCountry.Items.Add(RadListDataItem138)
        Me.DropDownCountry.Items.Add(RadListDataItem139)
        Me.DropDownCountry.Items.Add(RadListDataItem140)
        Me.DropDownCountry.Items.Add(RadListDataItem141)
        Me.DropDownCountry.Items.Add(RadListDataItem142)
        Me.DropDownCountry.Items.Add(RadListDataItem143)
        Me.DropDownCountry.Items.Add(RadListDataItem144)
        Me.DropDownCountry.Items.Add(RadListDataItem145)
        Me.DropDownCountry.Items.Add(RadListDataItem146)
        Me.DropDownCountry.Items.Add(RadListDataItem147)
        Me.DropDownCountry.Items.Add(RadListDataItem148)
        Me.DropDownCountry.Items.Add(RadListDataItem149)
        Me.DropDownCountry.Items.Add(RadListDataItem150)
        Me.DropDownCountry.Items.Add(RadListDataItem151)
        Me.DropDownCountry.Items.Add(RadListDataItem152)
        Me.DropDownCountry.Items.Add(RadListDataItem153)
        Me.DropDownCountry.Items.Add(RadListDataItem154)
        Me.DropDownCountry.Items.Add(RadListDataItem155)
        Me.DropDownCountry.Items.Add(RadListDataItem156)
        Me.DropDownCountry.Items.Add(RadListDataItem157)
        Me.DropDownCountry.Items.Add(RadListDataItem158)
        Me.DropDownCountry.Items.Add(RadListDataItem159)
        Me.DropDownCountry.Items.Add(RadListDataItem160)
        Me.DropDownCountry.Items.Add(RadListDataItem161)
        Me.DropDownCountry.Items.Add(RadListDataItem162)
        Me.DropDownCountry.Items.Add(RadListDataItem163)
        Me.DropDownCountry.Items.Add(RadListDataItem164)
        Me.DropDownCountry.Items.Add(RadListDataItem165)
        Me.DropDownCountry.Items.Add(RadListDataItem166)
        Me.DropDownCountry.Items.Add(RadListDataItem167)
        Me.DropDownCountry.Items.Add(RadListDataItem168)
        Me.DropDownCountry.Items.Add(RadListDataItem169)
        Me.DropDownCountry.Items.Add(RadListDataItem170)
        Me.DropDownCountry.Items.Add(RadListDataItem171)
        Me.DropDownCountry.Items.Add(RadListDataItem172)
        Me.DropDownCountry.Items.Add(RadListDataItem173)
        Me.DropDownCountry.Items.Add(RadListDataItem174)
        Me.DropDownCountry.Items.Add(RadListDataItem175)
        Me.DropDownCountry.Items.Add(RadListDataItem176)
        Me.DropDownCountry.Items.Add(RadListDataItem177)
        Me.DropDownCountry.Items.Add(RadListDataItem178)
        Me.DropDownCountry.Items.Add(RadListDataItem179)
        Me.DropDownCountry.Items.Add(RadListDataItem180)
        Me.DropDownCountry.Items.Add(RadListDataItem181)
        Me.DropDownCountry.Items.Add(RadListDataItem182)
        Me.DropDownCountry.Items.Add(RadListDataItem183)
        Me.DropDownCountry.Items.Add(RadListDataItem184)
        Me.DropDownCountry.Items.Add(RadListDataItem185)
        Me.DropDownCountry.Items.Add(RadListDataItem186)
        Me.DropDownCountry.Items.Add(RadListDataItem187)
        Me.DropDownCountry.Items.Add(RadListDataItem188)
        Me.DropDownCountry.Items.Add(RadListDataItem189)
        Me.DropDownCountry.Items.Add(RadListDataItem190)
        Me.DropDownCountry.Items.Add(RadListDataItem191)
        Me.DropDownCountry.Items.Add(RadListDataItem192)
        Me.DropDownCountry.Items.Add(RadListDataItem193)
        Me.DropDownCountry.Items.Add(RadListDataItem194)
        Me.DropDownCountry.Items.Add(RadListDataItem195)
        Me.DropDownCountry.Name = "DropDownCountry"
        Me.DropDownCountry.ThemeName = "ControlDefault"
        '
        'txtAddress
        '
        resources.ApplyResources(Me.txtAddress, "txtAddress")
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ShowClearButton = True
        Me.txtAddress.ThemeName = "ControlDefault"
        '
        'lblAddress
        '
        resources.ApplyResources(Me.lblAddress, "lblAddress")
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.ThemeName = "ControlDefault"
        '
        'txtFirstName
        '
        resources.ApplyResources(Me.txtFirstName, "txtFirstName")
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.ShowClearButton = True
        Me.txtFirstName.ThemeName = "ControlDefault"
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblNote.BorderVisible = True
        Me.lblNote.Controls.Add(Me.btnHideNote)
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblNote.Image = My.Resources.Resources.Warning
        Me.lblNote.Name = "lblNote"
        Me.lblNote.ThemeName = "ControlDefault"
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.LinkColor = System.Drawing.Color.Blue
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
        '
        'radPanel2
        '
        resources.ApplyResources(Me.radPanel2, "radPanel2")
        Me.radPanel2.Controls.Add(Me.lblProfileCountry)
        Me.radPanel2.Controls.Add(Me.radLabelSelectedPatientImageCharts)
        Me.radPanel2.Controls.Add(Me.lblProfileType)
        Me.radPanel2.Controls.Add(Me.lblProfileName)
        Me.radPanel2.Name = "radPanel2"
        Me.radPanel2.ThemeName = "ControlDefault"
        '
        'lblProfileCountry
        '
        resources.ApplyResources(Me.lblProfileCountry, "lblProfileCountry")
        Me.lblProfileCountry.BackColor = System.Drawing.Color.Transparent
        Me.lblProfileCountry.Name = "lblProfileCountry"
        '
        'radLabelSelectedPatientImageCharts
        '
        resources.ApplyResources(Me.radLabelSelectedPatientImageCharts, "radLabelSelectedPatientImageCharts")
        Me.radLabelSelectedPatientImageCharts.BackColor = System.Drawing.Color.Transparent
        Me.radLabelSelectedPatientImageCharts.Image = My.Resources.Resources.Profile
        Me.radLabelSelectedPatientImageCharts.Name = "radLabelSelectedPatientImageCharts"
        '
        'lblProfileType
        '
        resources.ApplyResources(Me.lblProfileType, "lblProfileType")
        Me.lblProfileType.BackColor = System.Drawing.Color.Transparent
        Me.lblProfileType.Name = "lblProfileType"
        '
        'lblProfileName
        '
        resources.ApplyResources(Me.lblProfileName, "lblProfileName")
        Me.lblProfileName.BackColor = System.Drawing.Color.Transparent
        Me.lblProfileName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblProfileName.Name = "lblProfileName"
        Me.lblProfileName.RootElement.MaxSize = New System.Drawing.Size(150, 0)
        '
        'grpPassword
        '
        resources.ApplyResources(Me.grpPassword, "grpPassword")
        Me.grpPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpPassword.Controls.Add(Me.optInvestorPassword)
        Me.grpPassword.Controls.Add(Me.optSecondPassword)
        Me.grpPassword.Controls.Add(Me.optMainPassword)
        Me.grpPassword.Controls.Add(Me.txtConfirmPassword)
        Me.grpPassword.Controls.Add(Me.txtNewPassword)
        Me.grpPassword.Controls.Add(Me.txtPassword)
        Me.grpPassword.Name = "grpPassword"
        Me.grpPassword.ThemeName = "ControlDefault"
        '
        'optInvestorPassword
        '
        resources.ApplyResources(Me.optInvestorPassword, "optInvestorPassword")
        Me.optInvestorPassword.Name = "optInvestorPassword"
        Me.optInvestorPassword.TabStop = False
        '
        'optSecondPassword
        '
        resources.ApplyResources(Me.optSecondPassword, "optSecondPassword")
        Me.optSecondPassword.Name = "optSecondPassword"
        Me.optSecondPassword.TabStop = False
        '
        'optMainPassword
        '
        resources.ApplyResources(Me.optMainPassword, "optMainPassword")
        Me.optMainPassword.CheckState = System.Windows.Forms.CheckState.Checked
        Me.optMainPassword.Name = "optMainPassword"
        Me.optMainPassword.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'txtConfirmPassword
        '
        resources.ApplyResources(Me.txtConfirmPassword, "txtConfirmPassword")
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.txtConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPassword.ShowClearButton = True
        Me.txtConfirmPassword.ThemeName = "ControlDefault"
        '
        'txtNewPassword
        '
        resources.ApplyResources(Me.txtNewPassword, "txtNewPassword")
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPassword.ShowClearButton = True
        Me.txtNewPassword.ThemeName = "ControlDefault"
        '
        'txtPassword
        '
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.ShowClearButton = True
        Me.txtPassword.ThemeName = "ControlDefault"
        '
        'btnEnableDisable2FA
        '
        resources.ApplyResources(Me.btnEnableDisable2FA, "btnEnableDisable2FA")
        Me.btnEnableDisable2FA.BackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.btnEnableDisable2FA.ForeColor = System.Drawing.Color.White
        Me.btnEnableDisable2FA.Name = "btnEnableDisable2FA"
        Me.btnEnableDisable2FA.ThemeName = "ControlDefault"
        '
        'lbl2FAHeader
        '
        resources.ApplyResources(Me.lbl2FAHeader, "lbl2FAHeader")
        Me.lbl2FAHeader.Name = "lbl2FAHeader"
        Me.lbl2FAHeader.ThemeName = "ControlDefault"
        '
        'lbl2FAFooter
        '
        resources.ApplyResources(Me.lbl2FAFooter, "lbl2FAFooter")
        Me.lbl2FAFooter.Name = "lbl2FAFooter"
        Me.lbl2FAFooter.ThemeName = "ControlDefault"
        '
        'frmProfile
        '
        Me.AcceptButton = Me.btnSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lbl2FAFooter)
        Me.Controls.Add(Me.lbl2FAHeader)
        Me.Controls.Add(Me.btnEnableDisable2FA)
        Me.Controls.Add(Me.grpPassword)
        Me.Controls.Add(Me.radPanel2)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.DropDownCountry)
        Me.Controls.Add(Me.txtTelePass)
        Me.Controls.Add(Me.lblTelePass)
        Me.Controls.Add(Me.txtMobile)
        Me.Controls.Add(Me.lblMobile)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.lblUsername)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.lblLastName)
        Me.Controls.Add(Me.lblFirstName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfile"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelePass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTelePass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMobile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.radPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.radPanel2.ResumeLayout(False)
        Me.radPanel2.PerformLayout()
        CType(Me.lblProfileCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radLabelSelectedPatientImageCharts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProfileType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProfileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPassword.ResumeLayout(False)
        Me.grpPassword.PerformLayout()
        CType(Me.optInvestorPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSecondPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMainPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConfirmPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNewPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEnableDisable2FA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl2FAHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl2FAFooter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblFirstName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblLastName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtLastName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblEmail As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtEmail As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtUsername As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblUsername As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblTelePass As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtTelePass As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtMobile As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMobile As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblCountry As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCountry As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblAddress As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtAddress As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtFirstName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Private WithEvents radPanel2 As Telerik.WinControls.UI.RadPanel
    Private WithEvents radLabelSelectedPatientImageCharts As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblProfileType As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblProfileName As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblProfileCountry As Telerik.WinControls.UI.RadLabel
    Friend WithEvents grpPassword As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtConfirmPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtNewPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnEnableDisable2FA As Telerik.WinControls.UI.RadButton
    Friend WithEvents lbl2FAHeader As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lbl2FAFooter As Telerik.WinControls.UI.RadLabel
    Friend WithEvents optInvestorPassword As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optSecondPassword As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optMainPassword As Telerik.WinControls.UI.RadRadioButton
End Class
