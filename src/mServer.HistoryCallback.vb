' Holds the state of one history or statement request and applies its result to shared state in
' mGeneral and to the forms. ProcessResult branches on isStatement. A statement result reports
' progress and finishes the HTML after the last one. A history result is stored on the selected
' user only if qUserId still matches. Failures show a message, and for history the period form is
' unfrozen and the grid is rebound whatever the outcome.
Partial Module mServer

    Partial Class HistoryCallback

        Public data As MultiRows(Of History)
        Public isStatement As Boolean
        Public qUserId As Int64
        Public fromDate, toDate As Date

        Friend Sub ProcessResult()
            If data IsNot Nothing Then
                If data.Success Then
                    If isStatement Then
                        mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.GeneratingStatement & " (" & CStr(mGeneral.CurrentStatementIndex) & " - " & CStr(mGeneral.StatementCount) & ")")
                        ' Only when the current index reaches the count (e.g. 3 of 3) is the
                        ' statement HTML finalized and opened, and the index reset to 0 for the
                        ' next run.
                        If mGeneral.CurrentStatementIndex = mGeneral.StatementCount Then
                            mGeneral.ShowGeneralMessage(String.Empty)
                            mGeneral.CurrentStatementIndex = 0
                            mGeneral.FinalizeStatementHTML()
                            mGeneral.OpenStatementHTMLFile()
                            If My.Forms.frmSpecificPeriod.requiredType = General.SpecificPeriodType_Enum.Statement Then
                                My.Forms.frmSpecificPeriod.Close()
                            End If
                        End If
                    Else
                        If My.Forms.frmSpecificPeriod.requiredType = General.SpecificPeriodType_Enum.History Then
                            My.Forms.frmSpecificPeriod.Close()
                        End If
                        ' The selected user may have changed since the request, so results for
                        ' another user id are not stored.
                        If mGeneral.vSelectedUser IsNot Nothing AndAlso mGeneral.vSelectedUser.UserId = qUserId Then
                            If data.Data IsNot Nothing Then
                                ' ToDictionary throws if two rows yield the same key from
                                ' GetHistoryKey.
                                mGeneral.vSelectedUser.HistoryDic = data.Data.ToDictionary(Function(x As History) mGeneral.GetHistoryKey(x.id, x.HistoryType))
                            End If
                            mGeneral.vSelectedUser.LatestHistoryFromDate = fromDate
                            mGeneral.vSelectedUser.LatestHistoryToDate = toDate
                        End If
                    End If
                Else
                    mGeneral.ShowGeneralMessage(data.Message)
                End If
                data.Dispose()
                data = Nothing
            ElseIf isStatement Then
                mGeneral.ShowGeneralMessage("Unable To Get Statement, Please Try Again Later.")
            Else
                mGeneral.ShowGeneralMessage("Unable To Get History, Please Try Again Later.")
            End If
            If Not isStatement Then
                My.Forms.frmSpecificPeriod.FreezeUnFreezeControls(False)
                mGeneral.BindHistoryGridView(mGeneral.systemSettings.SelectedHistoryMode, False)
            End If
        End Sub

    End Class


End Module
