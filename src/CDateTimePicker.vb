' Supplies three grid editors, for dates, dates with times and times alone, each built on
' RadDateTimeEditor and each overriding Value. When the editor sits in a grid cell, reading Value
' returns a string built by mGeneral.FormatSystemDateTime, or an empty string if nothing is
' picked. Outside a grid cell, the base value passes through unchanged. The date-time and time
' editors set up the picker element in both the getter and the setter, so the layout is in place
' before the first value is assigned and is applied again on every read.
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Export
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports Telerik.WinControls.UI.Export
Imports TelerikExport.Export.Pdf
Imports Telerik.WinControls.UI.Localization
Imports Telerik.WinControls.UI.Docking
Imports Telerik.WinControls.UI.Gauge

''' <summary>
''' Date-only editor. It changes nothing on the picker and only changes what Value returns inside a
''' grid.
''' </summary>
Public Class MyDatePicker
    Inherits RadDateTimeEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDateTimePickerElement = TryCast(EditorElement, RadDateTimePickerElement)
                ' The element's Value is a nullable date, and an unset picker yields an empty
                ' string. Code in the grid that reads this value must therefore expect text rather
                ' than a DateTime.
                If theElement.Value Is Nothing Then Return ""
                Return mGeneral.FormatSystemDateTime(theElement.Value.Value, General.DateTimeFormat_Enum.DateOnly, General.Format_Enum.Same, False, False, True)
            Else
                Return MyBase.Value
            End If
        End Get
        Set(value As Object)
            MyBase.Value = value
        End Set
    End Property
End Class

Public Class MyDateTimePicker
    Inherits RadDateTimeEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDateTimePickerElement = TryCast(EditorElement, RadDateTimePickerElement)
                ' These four settings are repeated in the setter, so the picker shows a four-digit
                ' year, month and day, then 24-hour hours and minutes, whichever of getter or
                ' setter runs first.
                theElement.ShowTimePicker = True
                theElement.Format = DateTimePickerFormat.Custom
                theElement.CustomFormat = "yyyy-MM-dd HH:mm"
                theElement.CalendarSize = New Size(400, 300)
                If theElement.Value Is Nothing Then Return ""
                Return mGeneral.FormatSystemDateTime(theElement.Value.Value, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.Same, False, False, False)
            Else
                Return MyBase.Value
            End If
        End Get
        Set(value As Object)
            ' The picker is configured before MyBase.Value is assigned, so the first value shown
            ' already uses the custom format and the larger calendar.
            Dim theElement As RadDateTimePickerElement = TryCast(EditorElement, RadDateTimePickerElement)
            theElement.ShowTimePicker = True
            theElement.Format = DateTimePickerFormat.Custom
            theElement.CustomFormat = "yyyy-MM-dd HH:mm"
            theElement.CalendarSize = New Size(400, 300)

            MyBase.Value = value
        End Set
    End Property
End Class

Public Class MyTimePicker
    Inherits RadDateTimeEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDateTimePickerElement = TryCast(EditorElement, RadDateTimePickerElement)
                theElement.ShowTimePicker = True
                theElement.Calendar.Visible = False
                theElement.Format = DateTimePickerFormat.Time
                If theElement.Value Is Nothing Then Return ""
                Return mGeneral.FormatSystemDateTime(theElement.Value.Value, General.DateTimeFormat_Enum.TimeOnly, General.Format_Enum.Same, False, False, True)
            Else
                Return MyBase.Value
            End If
        End Get
        Set(value As Object)
            ' Hiding the calendar and switching to the Time format before the base setter runs
            ' leaves only the time part visible for editing.
            Dim theElement As RadDateTimePickerElement = TryCast(EditorElement, RadDateTimePickerElement)
            theElement.ShowTimePicker = True
            theElement.Calendar.Visible = False
            theElement.Format = DateTimePickerFormat.Time
            MyBase.Value = value
        End Set
    End Property
End Class
