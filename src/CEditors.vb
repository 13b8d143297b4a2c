' Defines custom grid cell editors: dropdowns with fixed or data-driven lists, a colour picker and
' a disabled text box. Each overrides Value. The setter configures the editor element and, for
' dropdowns, clears and refills the items before passing the value to the base editor, so the list
' is rebuilt on every assignment. Inside a grid cell, the getter returns the element's displayed
' text, often screened by IsNumeric so that non-numeric text becomes the Integer 0; outside a
' grid, the base value is returned. The data-driven lists read the shared mGeneral.amountUnitsDic
' and symbolsDic at the moment the setter runs.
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
''' Lists each unit name from mGeneral.amountUnitsDic in dictionary enumeration order. Inside a
''' grid, the getter yields the chosen name as text.
''' </summary>
Public Class MyAmountUnitIdDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            ' Returning Text instead of a selected item means the grid receives the visible
            ' string. With DropDownList style, that string is limited to the listed entries.
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            ' DropDownList style blocks free typing. Items.Clear stops repeated assignments from
            ' stacking duplicate entries, and the list is filled before MyBase.Value so the items
            ' exist when the value is applied.
            theElement.DropDownStyle = RadDropDownStyle.DropDownList
            theElement.Items.Clear()
            ' Units are read on every assignment, so units added to the dictionary appear the next
            ' time a value is set. Two units with the same name are both listed.
            For Each Unit As AmountUnit In mGeneral.amountUnitsDic.Values
                theElement.Items.Add(Unit.UnitName)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Offers exactly two choices, General.ApproveString then General.DeclineString. The getter returns
''' the chosen string, not a Boolean.
''' </summary>
Public Class MyYesNoDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDownList
            theElement.Items.Clear()
            theElement.Items.Add(General.ApproveString)
            theElement.Items.Add(General.DeclineString)
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Seven weekday names in Sunday-to-Saturday order, so Sunday sits at index 0 and Saturday at index
''' 6. The getter returns the name, not the index.
''' </summary>
Public Class MyDaysDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDownList
            theElement.Items.Clear()
            theElement.Items.Add(cWeekDaysStrings.Sunday)
            theElement.Items.Add(cWeekDaysStrings.Monday)
            theElement.Items.Add(cWeekDaysStrings.Tuesday)
            theElement.Items.Add(cWeekDaysStrings.Wednesday)
            theElement.Items.Add(cWeekDaysStrings.Thursday)
            theElement.Items.Add(cWeekDaysStrings.Friday)
            theElement.Items.Add(cWeekDaysStrings.Saturday)
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Two choices built by mGeneral.GetCurrencyTypeString, Currency first and then Group. The getter
''' returns that display string, not the enum value.
''' </summary>
Public Class MyCurrencyTypeDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDownList
            theElement.Items.Clear()
            theElement.Items.Add(mGeneral.GetCurrencyTypeString(General.CurrencyType_Enum.Currency))
            theElement.Items.Add(mGeneral.GetCurrencyTypeString(General.CurrencyType_Enum.Group))
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Eight fixed entries from cDecimalDigitsStrings, Zero through Seven, in ascending order.
''' </summary>
Public Class MyDecimalDigitsDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDownList
            theElement.Items.Clear()
            theElement.Items.Add(cDecimalDigitsStrings.Zero)
            theElement.Items.Add(cDecimalDigitsStrings.One)
            theElement.Items.Add(cDecimalDigitsStrings.Two)
            theElement.Items.Add(cDecimalDigitsStrings.Three)
            theElement.Items.Add(cDecimalDigitsStrings.Four)
            theElement.Items.Add(cDecimalDigitsStrings.Five)
            theElement.Items.Add(cDecimalDigitsStrings.Six)
            theElement.Items.Add(cDecimalDigitsStrings.Seven)

            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Colour editor. The getter and the setter both hide the text box part, stretch the colour box to
''' full width and hide the colour dialog's icon, so either path leaves the same layout.
''' </summary>
Public Class MyColorPicker
    Inherits BaseColorEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadColorBoxElement = TryCast(EditorElement, RadColorBoxElement)
                theElement.TextBoxItem.Visibility = ElementVisibility.Collapsed
                theElement.ColorBox.StretchHorizontally = True
                ' DirectCast throws InvalidCastException if ColorDialogForm is not a
                ' RadColorDialogForm, unlike the TryCast used just above.
                DirectCast(theElement.ColorDialog.ColorDialogForm, RadColorDialogForm).ShowIcon = False
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(value As Object)
            Dim theElement As RadColorBoxElement = TryCast(EditorElement, RadColorBoxElement)
            theElement.TextBoxItem.Visibility = ElementVisibility.Collapsed
            theElement.ColorBox.StretchHorizontally = True
            DirectCast(theElement.ColorDialog.ColorDialogForm, RadColorDialogForm).ShowIcon = False
            ' Any exception from the base setter is caught, and the editor is given an empty
            ' string instead of the rejected value.
            Try
                MyBase.Value = value

            Catch ex As Exception
                MyBase.Value = ""
            End Try

        End Set
    End Property
End Class

''' <summary>
''' Text editor shown disabled, so cell values can be displayed but not typed into.
''' </summary>
Public Class MyDisabledTextBox
    Inherits BaseTextBoxEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As BaseTextBoxEditorElement = TryCast(EditorElement, BaseTextBoxEditorElement)
                ' Non-numeric text returns the Integer 0 and leaves the element as it is. Numeric
                ' text disables the element and is returned as the original string, so the
                ' returned type differs between the two cases.
                If Not IsNumeric(theElement.Text) Then
                    Return 0
                Else
                    theElement.Enabled = False
                    Return theElement.Text
                End If

            Else
                Return MyBase.Value
            End If
        End Get
        Set(value As Object)
            Dim theElement As BaseTextBoxEditorElement = TryCast(EditorElement, BaseTextBoxEditorElement)
            ' Disabling before the base setter makes the box uneditable from its first assignment,
            ' not only after a numeric read.
            theElement.Enabled = False
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Lists only symbolsDic entries whose CurrencyTypeId is Group, showing each CurrencyName.
''' </summary>
Public Class MyParentsDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDownList
            theElement.Items.Clear()
            ' The query is enumerated while the setter runs, so the list reflects symbolsDic as it
            ' stands at that moment, in its enumeration order. Entries with the same name each
            ' appear.
            For Each Cur As KeyValuePair(Of Long, Currency) In (From CurrencyRow As KeyValuePair(Of Long, Currency) In symbolsDic
                                                                Where CurrencyRow.Value.CurrencyTypeId = General.CurrencyType_Enum.Group)
                theElement.Items.Add(Cur.Value.CurrencyName)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Lists entries of type Currency plus any entry whose CurrencyId equals
''' mGeneral.SuperRootCurrencyID, even if that entry is of another type.
''' </summary>
Public Class MyReferenceCurrencyDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDownList
            theElement.Items.Clear()
            ' Or is the non-short-circuit operator here, so both conditions are evaluated for
            ' every row.
            For Each Cur As KeyValuePair(Of Long, Currency) In (From CurrencyRow As KeyValuePair(Of Long, Currency) In symbolsDic
                                                                Where CurrencyRow.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency Or CurrencyRow.Value.CurrencyId = mGeneral.SuperRootCurrencyID)
                theElement.Items.Add(Cur.Value.CurrencyName)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Editable dropdown that suggests 0 to 100 but still accepts any typed text.
''' </summary>
Public Class MyZeroToHundredDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                ' Numeric text is returned unchanged as a string, so a typed 250 passes through
                ' even though it lies outside the listed range. Anything else returns the Integer
                ' 0.
                If Not IsNumeric(theElement.Text) Then
                    Return 0
                Else
                    Return theElement.Text
                End If
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            ' DropDown style lets the user type values outside the list; the getter then screens
            ' them with IsNumeric.
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            For i As Integer = 0 To 100
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

Public Class MyIntegersZeroToHundredDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                ' OrElse short-circuits, so CDbl only runs on text IsNumeric accepts. For example,
                ' 2147483647.4 passes and rounds to 2147483647, while 2147483647.5 is rejected and
                ' returns 0.
                If Not IsNumeric(theElement.Text) OrElse CDbl(theElement.Text) <= Integer.MinValue - 0.5 OrElse CDbl(theElement.Text) >= Integer.MaxValue + 0.5 Then
                    Return 0
                Else
                    ' CInt rounds half to even, so a typed 12.5 returns "12" and 13.5 returns
                    ' "14". Text outside the Integer range returns 0 above.
                    Return CStr(CInt(theElement.Text))
                End If
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            For i As Integer = 0 To 100
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Suggests 1 to 300 and also accepts typed text.
''' </summary>
Public Class MyOneToSixHundredDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                ' The range check uses the unrounded number, so 0.7 returns 0 and 300.4 returns 0.
                ' An accepted 1.5 is rounded by CInt to "2".
                If Not IsNumeric(theElement.Text) OrElse (CDbl(theElement.Text) < 1 OrElse CDbl(theElement.Text) > 300) Then
                    Return 0
                Else
                    Return CStr(CInt(theElement.Text))
                End If
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            For i As Integer = 1 To 300
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Same 0 to 100 suggestions as MyZeroToHundredDropDown, but there is no range check, and numeric
''' text is passed through CDec and back to a string. Leading zeros are dropped, so typed 007
''' returns "7", while fractions are kept.
''' </summary>
Public Class MyDecimalsZeroToHundredDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                If Not IsNumeric(theElement.Text) Then
                    Return 0
                Else
                    Return CStr(CDec(theElement.Text))
                End If
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            For i As Integer = 0 To 100
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Eleven suggestions: 1, then 500 to 5000 in steps of 500. Typed numeric text outside these is
''' returned as typed.
''' </summary>
Public Class MyOneToFiveThousandsDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                If Not IsNumeric(theElement.Text) Then
                    Return 0
                Else
                    Return theElement.Text
                End If
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            theElement.Items.Add(1)
            For i As Integer = 500 To 5000 Step 500
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Suggests fractional amounts below 1, then the whole numbers 1 to 100. Numeric typed text is
''' returned as-is, anything else as the Integer 0.
''' </summary>
Public Class MyAmountsDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                If Not IsNumeric(theElement.Text) Then
                    Return 0
                Else
                    Return theElement.Text
                End If
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            ' The fractional values are added first, so they appear above the whole numbers in the
            ' list.
            For j As Double = 0.1 To 0.9 Step 0.1
                theElement.Items.Add(j)
            Next
            For i As Integer = 1 To 100 Step 1
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Same suggestions as MyAmountsDropDown, with 1000000 added first so it is the top entry.
''' </summary>
Public Class MyMaxQuantityDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                If Not IsNumeric(theElement.Text) Then
                    Return 0
                Else
                    Return theElement.Text
                End If
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            theElement.Items.Add(1000000)
            For j As Double = 0.1 To 0.9 Step 0.1
                theElement.Items.Add(j)
            Next
            For i As Integer = 1 To 100 Step 1
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

Public Class MyMaxValueDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            ' There is no numeric check, so the NoLimitation resource string, or any other typed
            ' text, reaches the grid unchanged.
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            ' NoLimitation comes first, followed by 100 to 10000 in steps of 100, giving 101 items
            ' in all.
            theElement.Items.Add(My.Resources.GeneralStrings.NoLimitation)
            For i As Double = 100 To 10000 Step 100
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class

Public Class MyPercentageDropDown
    Inherits RadDropDownListEditor
    Public Sub New()

    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf (OwnerElement) Is GridCellElement Then
                Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
                ' Text is returned unchecked, so the Disabled resource string can reach the grid
                ' as a value.
                Return theElement.Text
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal value As Object)
            Dim theElement As RadDropDownListElement = TryCast(EditorElement, RadDropDownListElement)
            theElement.DropDownStyle = RadDropDownStyle.DropDown
            theElement.Items.Clear()
            ' The Disabled string comes first, then 0 to 100 in steps of 1, giving 102 items in
            ' all.
            theElement.Items.Add(My.Resources.GeneralStrings.Disabled)
            For i As Double = 0 To 100 Step 1
                theElement.Items.Add(i)
            Next
            MyBase.Value = value
        End Set
    End Property
End Class
