' Shifts date-times between local and server time and formats them as invariant-culture text,
' checks the logged-in user's type, and maps enum or integer IDs to and from their display strings
' for weekdays, currency types and decimal digits. It also looks up currencies, open positions,
' users and amount units in shared module-level dictionaries. The date formatter reads the
' module-wide globalGMTOffset, serverGMTOffset and showMilliseconds values, so these must be set
' before formatted times come out right. Most lookups return a fallback (empty string, zero,
' Nothing or a default enum member) when no entry matches.
Imports Telerik.Charting
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Localization
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Enumerations
Imports System.Globalization
Imports System.Reflection
Imports Newtonsoft.Json
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq
Imports System.Net.Mail
Imports StackExchange.Redis

Partial Module mGeneral
    ''' <summary>
    ''' Shifts the date by the two offsets and then builds the pattern. For example, with
    ''' globalGMTOffset 3 and serverGMTOffset 2, FromServer turns 10:00 into 11:00 (10 + 3 - 2), and
    ''' ToServer turns 11:00 back into 10:00 (11 - 3 + 2). withMs is kept for FromServer and Same
    ''' only when showMilliseconds or forceWithMs is True. For ToServer and the sentinel dates,
    ''' withMs is used as passed.
    ''' </summary>
    Public Function FormatSystemDateTime(vDate As DateTime, DateFormat As General.DateTimeFormat_Enum, formatType As General.Format_Enum, Optional ByVal withMs As Boolean = False, Optional ByVal forceWithMs As Boolean = False, Optional ByVal withSeconds As Boolean = True) As String
        Dim showMs As Boolean = withMs
        ' MinValue and MaxValue are treated as sentinels and left unshifted, since adding hours
        ' past either end of the DateTime range would throw.
        If vDate <> DateTime.MaxValue AndAlso vDate <> DateTime.MinValue Then
            Select Case formatType
                Case General.Format_Enum.FromServer
                    ' If either offset is not numeric, the date passes through unshifted.
                    If IsNumeric(globalGMTOffset) AndAlso IsNumeric(serverGMTOffset) Then
                        vDate = vDate.AddHours(globalGMTOffset).AddHours(serverGMTOffset * (-1))
                    End If
                    If Not (showMilliseconds Or forceWithMs) Then
                        showMs = False
                    End If
                Case General.Format_Enum.ToServer
                    If IsNumeric(globalGMTOffset) AndAlso IsNumeric(serverGMTOffset) Then
                        vDate = vDate.AddHours(globalGMTOffset * (-1)).AddHours(serverGMTOffset)
                    End If
                Case General.Format_Enum.Same
                    If Not (showMilliseconds Or forceWithMs) Then
                        showMs = False
                    End If
            End Select
        End If
        ' Any format value other than DateOnly or TimeOnly gets the full date-time pattern. For
        ' example, withSeconds False with showMs True gives "yyyy-MM-dd HH:mm.fff".
        Select Case DateFormat
            Case General.DateTimeFormat_Enum.DateOnly
                Return GetDateString(vDate, "yyyy-MM-dd")
            Case General.DateTimeFormat_Enum.TimeOnly
                Return GetDateString(vDate, "HH:mm" & IIf(withSeconds, ":ss", "") & IIf(showMs, ".fff", ""))
            Case Else
                Return GetDateString(vDate, "yyyy-MM-dd HH:mm" & IIf(withSeconds, ":ss", "") & IIf(showMs, ".fff", ""))
        End Select
    End Function
    ''' <summary>
    ''' Using the invariant culture keeps separators and digits the same whatever the machine's
    ''' regional settings, so the output can be parsed and compared reliably.
    ''' </summary>
    Public Function GetDateString(vDate As DateTime, format As String) As String
        Return vDate.ToString(format, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns True only when requiredType is one of the four listed types and equals
    ''' loggedUserTypeID. Any other requiredType returns False, even if it matches the logged type.
    ''' </summary>
    Public Function CheckUserTypeValidity(requiredType As General.UsersTypes_Enum) As Boolean
        If requiredType = General.UsersTypes_Enum.Client Then
            If loggedUserTypeID = General.UsersTypes_Enum.Client Then
                Return True
            Else
                Return False
            End If
        ElseIf requiredType = General.UsersTypes_Enum.Office Then
            If loggedUserTypeID = General.UsersTypes_Enum.Office Then
                Return True
            Else
                Return False
            End If
        ElseIf requiredType = General.UsersTypes_Enum.Dealer Then
            If loggedUserTypeID = General.UsersTypes_Enum.Dealer Then
                Return True
            Else
                Return False
            End If
        ElseIf requiredType = General.UsersTypes_Enum.Department Then
            If loggedUserTypeID = General.UsersTypes_Enum.Department Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' An unmatched DayID falls back to the Sunday string.
    ''' </summary>
    Public Function GetDayString(DayID As General.OurDayOfWeek) As String
        Dim result As String = cWeekDaysStrings.Sunday
        Select Case DayID
            Case General.OurDayOfWeek.Monday
                result = cWeekDaysStrings.Monday
            Case General.OurDayOfWeek.Tuesday
                result = cWeekDaysStrings.Tuesday
            Case General.OurDayOfWeek.Wednesday
                result = cWeekDaysStrings.Wednesday
            Case General.OurDayOfWeek.Thursday
                result = cWeekDaysStrings.Thursday
            Case General.OurDayOfWeek.Friday
                result = cWeekDaysStrings.Friday
            Case General.OurDayOfWeek.Saturday
                result = cWeekDaysStrings.Saturday
            Case General.OurDayOfWeek.Sunday
                result = cWeekDaysStrings.Sunday
        End Select
        Return result
    End Function
    ''' <summary>
    ''' An unrecognised name falls back to Monday, not Sunday, so converting an unknown value to
    ''' text and back does not return the same day.
    ''' </summary>
    Public Function GetDayID(DayName As String) As General.OurDayOfWeek
        Dim result As General.OurDayOfWeek = General.OurDayOfWeek.Monday
        Select Case DayName
            Case cWeekDaysStrings.Monday
                result = General.OurDayOfWeek.Monday
            Case cWeekDaysStrings.Tuesday
                result = General.OurDayOfWeek.Tuesday
            Case cWeekDaysStrings.Wednesday
                result = General.OurDayOfWeek.Wednesday
            Case cWeekDaysStrings.Thursday
                result = General.OurDayOfWeek.Thursday
            Case cWeekDaysStrings.Friday
                result = General.OurDayOfWeek.Friday
            Case cWeekDaysStrings.Saturday
                result = General.OurDayOfWeek.Saturday
            Case cWeekDaysStrings.Sunday
                result = General.OurDayOfWeek.Sunday
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Unmatched values fall back to the Currency string, and GetCurrencyTypeID below falls back to
    ''' Currency too.
    ''' </summary>
    Public Function GetCurrencyTypeString(CurrencyType As General.CurrencyType_Enum) As String
        Dim result As String = cCurrencyTypesStrings.Currency
        Select Case CurrencyType
            Case General.CurrencyType_Enum.Currency
                result = cCurrencyTypesStrings.Currency
            Case General.CurrencyType_Enum.Group
                result = cCurrencyTypesStrings.Group
        End Select
        Return result
    End Function
    Public Function GetCurrencyTypeID(CurrencyTypeString As String) As General.CurrencyType_Enum
        Dim result As General.CurrencyType_Enum = General.CurrencyType_Enum.Currency
        Select Case CurrencyTypeString
            Case cCurrencyTypesStrings.Currency
                result = General.CurrencyType_Enum.Currency
            Case cCurrencyTypesStrings.Group
                result = General.CurrencyType_Enum.Group
        End Select
        Return result
    End Function
    ''' <summary>
    ''' IDs outside 0 to 7 return an empty string.
    ''' </summary>
    Public Function GetDecimalDegitString(DecimalDegitID As Integer) As String
        Dim result As String = ""
        Select Case DecimalDegitID
            Case 0
                result = cDecimalDigitsStrings.Zero
            Case 1
                result = cDecimalDigitsStrings.One
            Case 2
                result = cDecimalDigitsStrings.Two
            Case 3
                result = cDecimalDigitsStrings.Three
            Case 4
                result = cDecimalDigitsStrings.Four
            Case 5
                result = cDecimalDigitsStrings.Five
            Case 6
                result = cDecimalDigitsStrings.Six
            Case 7
                result = cDecimalDigitsStrings.Seven
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Returns a String, so each integer assigned is converted to its text, for example "2" for the
    ''' Two string. Unrecognised input gives an empty string.
    ''' </summary>
    Public Function GetDecimalDegitID(DecimalDegitstring As String) As String
        Dim result As String = ""
        Select Case DecimalDegitstring
            Case cDecimalDigitsStrings.Zero
                result = 0
            Case cDecimalDigitsStrings.One
                result = 1
            Case cDecimalDigitsStrings.Two
                result = 2
            Case cDecimalDigitsStrings.Three
                result = 3
            Case cDecimalDigitsStrings.Four
                result = 4
            Case cDecimalDigitsStrings.Five
                result = 5
            Case cDecimalDigitsStrings.Six
                result = 6
            Case cDecimalDigitsStrings.Seven
                result = 7
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Returns the NoPrivNode resource string when SymbolID is Nothing, has no entry, or is not
    ''' numeric. In the last case CLng throws, and the Catch logs the error before returning the
    ''' fallback.
    ''' </summary>
    Public Function GetCurrencyName(SymbolID As String) As String
        Try
            Dim returnString = My.Resources.GeneralStrings.NoPrivNode
            If SymbolID IsNot Nothing Then
                Dim tmpSymbol As Currency = Nothing

                If symbolsDic.ContainsKey(CLng(SymbolID)) Then
                    tmpSymbol = symbolsDic(CLng(SymbolID))
                End If
                If tmpSymbol Is Nothing Then
                    Return returnString
                Else
                    Return tmpSymbol.CurrencyName
                End If
            Else
                Return returnString
            End If
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
            Return My.Resources.GeneralStrings.NoPrivNode
        End Try
    End Function
    ''' <summary>
    ''' Scans symbolsDic linearly and returns the ID of the first exact, case-sensitive name match,
    ''' or 0 when there is none.
    ''' </summary>
    Public Function GetCurrencyID(SymbolName As String) As Long
        For Each value As Currency In symbolsDic.Values
            If value.CurrencyName = SymbolName Then
                Return value.CurrencyId
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Compares the upper-cased forms of both names, so SymbolName must not be Nothing. Returns 0
    ''' when nothing matches.
    ''' </summary>
    Public Function GetCurrencyIDCaseInsensitive(SymbolName As String) As Long
        For Each value As Currency In symbolsDic.Values
            If value.CurrencyName.ToUpper = SymbolName.ToUpper Then
                Return value.CurrencyId
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Uses the same case-insensitive match as above, but returns the Currency object, or Nothing
    ''' when no name matches.
    ''' </summary>
    Public Function GetCurrencyByNameCaseInsensitive(SymbolName As String) As Currency
        For Each value As Currency In symbolsDic.Values
            If value.CurrencyName.ToUpper = SymbolName.ToUpper Then
                Return value
            End If
        Next
        Return Nothing
    End Function
    Public Function GetCurrencyById(SymbolId As Long) As Currency
        Dim currency As Currency = Nothing
        ' If symbolsDic is Nothing, the null-conditional call yields Nothing, which the If treats
        ' as False, so the function returns Nothing.
        If symbolsDic?.ContainsKey(SymbolId) Then
            currency = symbolsDic?(SymbolId)
        End If
        Return currency
    End Function

    Public Function GetOpenPositionById(ticketId As Long) As OpenPosition
        Dim openPosition As OpenPosition = Nothing
        ' Open positions are keyed by string, so the ticket number is converted with CStr, for
        ' example 1234 becomes "1234". A missing selected user or dictionary gives Nothing.
        If vSelectedUser?.OpenPositionsDic?.ContainsKey(CStr(ticketId)) Then
            openPosition = vSelectedUser?.OpenPositionsDic?(CStr(ticketId))
        End If
        Return openPosition
    End Function

    Public Function GetUserById(userId As Long) As User
        Dim user As User = Nothing
        ' Follows the same null-conditional pattern, returning Nothing when the dictionary is
        ' absent or has no entry for userId.
        If usersDictionary?.ContainsKey(userId) Then
            user = usersDictionary?(userId)
        End If
        Return user
    End Function

    ''' <summary>
    ''' Returns the UnitId of the first unit whose name matches exactly, converted to a String, or
    ''' an empty string when none match. Exit For stops after that first match.
    ''' </summary>
    Public Function GetAmountUnitID(UnitName As String) As String
        Dim result As String = ""
        Dim query = From pair As KeyValuePair(Of Long, AmountUnit) In amountUnitsDic
                    Where pair.Value.unitName = UnitName
        For Each pair In query
            result = pair.Value.UnitId
            Exit For
        Next
        Return result
    End Function

End Module
