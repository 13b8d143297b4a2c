' Two handlers keep the pending-position views in step with incoming messages for one user: the
' first adds an entry per pending position and the second removes them. Each returns at once while
' finalizingSystem is set or when the user id is not in usersDictionary. Otherwise it logs the raw
' message and parses it into a result holding pending open and pending close positions. Manual
' positions go to the chatting list and all others to the pending robo-order list. The selected
' user's order list changes only when that user is the affected one.
Imports CyteTro.General

Partial Module mReflections

    ''' <summary>
    ''' Any exception is logged under this method's name and not rethrown, so the caller never sees
    ''' a failure.
    ''' </summary>
    Public Sub PendingPositionBeforeHandlingReflection(affectedUserId As Long, message As String)
        Try
            If finalizingSystem Then Exit Sub
            If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub
            AddLog("PendingPositionBeforeHandlingReflection: " & vbCrLf & message, LogType_Enum._Info)
            Dim row = _LannoVia.ExctractReflection(Of Row(Of GetPendingPositionsResult))(message)
            If row?.Data.PendingOpenPositions IsNot Nothing Then
                For Each j In row?.Data.PendingOpenPositions
                    ' Handling mode picks the list: Manual goes to chatting items, any other mode
                    ' to pending robo orders.
                    If j.HandlingModeType = RoboHandling_Enum.Manual Then
                        AddChattingItem(GeneratePendingPositionItemFromOpenForm(j))
                    Else
                        AddPendingRoboOrderItem(GeneratePendingPositionItemFromOpenForm(j))
                    End If
                    ' When vSelectedUser is Nothing the comparison yields Nothing, which If treats
                    ' as False, so no order is added.
                    If vSelectedUser?.UserId = affectedUserId Then
                        vSelectedUser.AddOrder(GenerateOrderFromOpenForm(j))
                    End If
                Next
            End If
            ' Close positions are routed like the open ones but built with the close-form
            ' generators.
            If row?.Data.PendingClosePositions IsNot Nothing Then
                For Each j In row?.Data.PendingClosePositions
                    If j.HandlingModeType = RoboHandling_Enum.Manual Then
                        AddChattingItem(GeneratePendingPositionItemFromCloseForm(j))
                    Else
                        AddPendingRoboOrderItem(GeneratePendingPositionItemFromCloseForm(j))
                    End If
                    If vSelectedUser?.UserId = affectedUserId Then
                        vSelectedUser.AddOrder(GenerateOrderFromCloseForm(j))
                    End If
                Next
            End If
            row.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub PendingPositionAfterHandlingReflection(affectedUserId As Long, message As String)
        Try
            If finalizingSystem Then Exit Sub
            If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub
            AddLog("PendingPositionAfterHandlingReflection: " & vbCrLf & message, LogType_Enum._Info)
            Dim row = _LannoVia.ExctractReflection(Of Row(Of GetPendingPositionsResult))(message)
            If row?.Data.PendingOpenPositions IsNot Nothing Then
                For Each j In row?.Data.PendingOpenPositions
                    ' Open positions are keyed with _New and close ones with _Close, so an open
                    ' and a close position sharing an Id get different keys.
                    Dim key = GeneratePendingPositionKey(NewOrClose_Enum._New, j.Id.Value)
                    ' Deletion follows the same Manual test as adding, so it reaches the list the
                    ' item went into only if the handling mode has not changed.
                    If j.HandlingModeType = RoboHandling_Enum.Manual Then
                        DeleteChattingItem(key)
                    Else
                        DeletePendingRoboOrderItem(key)
                    End If
                    If vSelectedUser?.UserId = affectedUserId Then
                        vSelectedUser.DeleteOrder(key)
                    End If
                Next
            End If
            If row?.Data.PendingClosePositions IsNot Nothing Then
                For Each j In row?.Data.PendingClosePositions
                    Dim key = GeneratePendingPositionKey(NewOrClose_Enum._Close, j.Id.Value)
                    If j.HandlingModeType = RoboHandling_Enum.Manual Then
                        DeleteChattingItem(key)
                    Else
                        DeletePendingRoboOrderItem(key)
                    End If
                    If vSelectedUser?.UserId = affectedUserId Then
                        vSelectedUser.DeleteOrder(key)
                    End If
                Next
            End If
            row.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

End Module
