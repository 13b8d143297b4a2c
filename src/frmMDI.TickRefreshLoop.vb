' Polls once a second until CancelToken is cancelled: each pass asks every chart that has an
' FSTradingView for new tick data under its GlobalScriptName, then updates the current OHLC state,
' then inserts the building record at each new UTC minute. Cancellation ends the task quietly,
' while other exceptions reach its awaiter.
Partial Public Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm

    Partial Friend NotInheritable Class TickRefreshLoop

        Friend Async Function RunTickRefresh() As Task
            Try
                CancelToken.ThrowIfCancellationRequested()
                Dim keepRunning As Boolean = True
                ' -1 never equals a UtcNow minute count, so the first pass that finds a
                ' ComingFSRecord inserts it at once.
                Dim recordedMinute As Long = -1
                ' keepRunning is never cleared, so only the cancellation caught below ends the
                ' loop.
                Do While keepRunning
                    Await Task.Delay(TimeSpan.FromSeconds(1))
                    ' Checked after the delay so a cancel during the wait stops before any chart
                    ' is touched.
                    If CancelToken.IsCancellationRequested Then
                        CancelToken.ThrowIfCancellationRequested()
                    End If

                    For Each tChartObject As ChartObject In mGeneral.ChartsDic
                        If tChartObject.FSTradingView IsNot Nothing Then
                            tChartObject.FSTradingView.getNewTickData(tChartObject.FSTradingView.GlobalScriptName)
                        End If
                    Next

                    mGeneral.ManageCurrentFSOCHL(OhlcContext)

                    ' Once a minute, from the first record begun, the record built so far is
                    ' stored (when it changed) and the next one begins.
                    If mGeneral.ComingFSRecord IsNot Nothing AndAlso Date.UtcNow.Ticks \ TimeSpan.TicksPerMinute <> recordedMinute Then
                        recordedMinute = Date.UtcNow.Ticks \ TimeSpan.TicksPerMinute
                        mGeneral.InsertFSChartRecord(OhlcContext)
                    End If
                Loop
            Catch ex As OperationCanceledException
            End Try
        End Function

    End Class

End Class
