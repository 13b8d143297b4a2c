' Gathers asynchronous UI helpers for the main trading module: reporting a hedge close-all result,
' recording financial-standing chart snapshots, prompting the user after a physical-product trade,
' and loading the signal server. Slow work runs inside Task.Run, and results reach forms through
' InvokeIfRequired. The methods share module-level state: the selected user, the pending chart
' record and its list, and the reflected signal objects. Each method is Async Sub, so callers
' cannot await it, and failures are logged through AddLog rather than rethrown.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports CyteTro.DBFunctions
Imports CyteTro.General
Imports CyteTro.frmMDI
Imports log4net
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports System.Web
Imports TelerikExport
Imports Telerik.WinControls.Data
Imports CyteTro.My.Resources

Partial Module mGeneral

    ''' <summary>
    ''' Send massive CloseAll request by hedge to selected users
    ''' </summary>
    Public Async Sub CloseAllByHedgeForSelectedUsers(ByVal BuyPositions As Dictionary(Of String, OpenPositionClone), ByVal SellPositions As Dictionary(Of String, OpenPositionClone), ByVal comment As String, CallerForm As frmMarketTrading)

        'Create the operation delegate async (merge)
        Dim hedgeResult = Await CloseAllByHedge(BuyPositions, SellPositions, comment, CallerForm, Nothing)

        ' A Nothing caller form skips all UI feedback, but the close-all request has still been
        ' sent.
        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(Sub()
                                            ' In a single-line If, every colon-separated statement
                                            ' belongs to Then, so the controls are unfrozen only
                                            ' when a non-empty result string is returned; an empty
                                            ' string leaves them frozen.
                                            If hedgeResult <> "" Then SetNote(CallerForm.lblCloseNote, hedgeResult, False) : CallerForm.FreezeUnFreezeExitMarketControls(False)
                                        End Sub)
        End If

    End Sub

#Region "FS Charting"

    Public Async Sub InsertFSChartRecord(ByVal callerForm As Form)

        ' The outer handler logs anything the awaited task surfaces; the inner one logs failures
        ' raised on the worker thread.
        Try
            Await Task.Run(Sub()
                               Try
                                   ' Any missing precondition ends the call without recording
                                   ' anything, including when FSDataChanged reports no change
                                   ' since the last record.
                                   If Not systemSettings.EnableFSCharting OrElse
                                      vSelectedUser Is Nothing OrElse
                                      vSelectedUser.UserId = 0 OrElse
                                      isSelectingUser OrElse
                                      vSelectedUser.FinancialStandings Is Nothing OrElse
                                      ComingFSRecord Is Nothing OrElse
                                      Not FSDataChanged() Then
                                       Exit Sub
                                   End If

                                   Dim nowUtc As DateTime = DateTime.UtcNow
                                   ' The pending record is stamped with both a UTC DateTime and a
                                   ' millisecond count before it is stored.
                                   ComingFSRecord.DateTime = nowUtc
                                   ComingFSRecord.Milliseconds = CStr(GetNowInMilliSeconds())

                                   ' The list is modified through the caller form's
                                   ' InvokeIfRequired, while saving and creating the next record
                                   ' stay on the worker thread.
                                   callerForm.InvokeIfRequired(Sub()
                                                                   FSChartRecordsList.Add(ComingFSRecord)
                                                               End Sub)

                                   ' The order matters: the stamped record is added and saved
                                   ' before NewComingFSRecord replaces it with a fresh pending
                                   ' record.
                                   SaveFSChartRecords("")
                                   NewComingFSRecord()

                                   ' This only changes when the UTC day rolls over. For example, a
                                   ' last value of 23:59 on one day followed by 00:01 on the next
                                   ' is updated, while two records on the same day leave it as is.
                                   If lastFSRecordsSavedDate.Date <> nowUtc.Date Then
                                       lastFSRecordsSavedDate = nowUtc
                                   End If
                               Catch ex As Exception
                                   AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
                               End Try
                           End Sub)
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try

    End Sub

#End Region

#Region "Physical product after trade"

    Public Async Sub ProccessPhysicalAfterTradeMessage(ByVal currencyId As Long, ByVal action As PhysicalAfterTradeAction_Enum, callerForm As Form)

        Try


            ' The prompts apply only to users whose trading type is physical; other users get no
            ' dialog.
            If GetSelectedUserTradingType() <> TradingType_Enum.Physical_Trading Then
                Exit Sub
            End If

            Await Task.Run(Sub()
                               ' The half-second wait runs on the worker thread, so the UI stays
                               ' responsive before the balance and position amount are read.
                               Threading.Thread.Sleep(500)
                               ' The null-conditional chain yields Nothing when there is no
                               ' selected user or no standings, and the message then shows an
                               ' empty balance.
                               Dim fundBalanceStr = vSelectedUser?.FinancialStandings?.FundBalanceString
                               Dim totalItemsInScript = GetScriptPositionsAmount(currencyId)

                               callerForm.InvokeIfRequired(Sub()
                                                               ' NewTrade offers delivery and opens frmGaldaRix on
                                                               ' Yes. CloseTrade and TransferMoney only show the
                                                               ' balance. Every other action offers further trading
                                                               ' and opens a new market trading window for this
                                                               ' currency on Yes.
                                                               If action = PhysicalAfterTradeAction_Enum.NewTrade Then
                                                                   If Message($"{GeneralStrings.YouhaveTheFollowingFundBalance} {fundBalanceStr} {GeneralStrings._And} {totalItemsInScript} {GeneralStrings._Of} {GetCurrencyName(CStr(currencyId))}, {GeneralStrings.DoYouWantToDeliverYourItem}?", GeneralStrings.NewDealHasBeenTaken,
                                                                              MessageBoxButtons.YesNo, RadMessageIcon.Info) = System.Windows.Forms.DialogResult.Yes Then
                                                                       frmGaldaRix.ShowForm()
                                                                   End If
                                                               Else
                                                                   If action = PhysicalAfterTradeAction_Enum.CloseTrade OrElse action = PhysicalAfterTradeAction_Enum.TransferMoney Then
                                                                       Message($"{GeneralStrings.YouhaveTheFollowingFundBalance} {fundBalanceStr}", GeneralStrings.Confirm, MessageBoxButtons.OK, RadMessageIcon.Info)
                                                                   Else
                                                                       If Message($"{GeneralStrings.YouhaveTheFollowingFundBalance} {fundBalanceStr} {GeneralStrings._And} {totalItemsInScript} {GeneralStrings._Of} {GetCurrencyName(CStr(currencyId))}, {GeneralStrings.DoYouWantToTradeMore}?", GeneralStrings.Confirm,
                                                                                  MessageBoxButtons.YesNo, RadMessageIcon.Info) = System.Windows.Forms.DialogResult.Yes Then
                                                                           CreateMarketTradingInstance(New_Update_Enum._New, "", Nothing, currencyId)
                                                                       End If
                                                                   End If
                                                               End If
                                                           End Sub)
                           End Sub)
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try

    End Sub

#End Region

#Region "Signal"

#Region "Load"

    ''' <summary>
    ''' Load signal objects
    ''' </summary>
    ''' <remarks></remarks>
    Public Async Sub LoadSignalObjects()
        ' Without the enable flag or the DLL on disk, nothing is shown or loaded.
        If EnableSignalServer AndAlso File.Exists(SignalDllPath) Then
            frmMDI.btnElementSignalBroadcaster.Visibility = ElementVisibility.Visible

            ' The status is set to not running before loading begins.
            frmMDI.SetSignalStatus(False)

            'Load the signal object
            Await Task.Run(Sub()
                               Try
                                   ' The assembly and type are loaded only once; later calls reuse
                                   ' the existing signalObj.
                                   If signalObj Is Nothing Then
                                       Try
                                           ' A missing file is logged here and execution continues
                                           ' to the type lookup. If the type name is not found,
                                           ' GetType returns Nothing and CreateInstance throws,
                                           ' which the surrounding handler logs, leaving signalObj
                                           ' Nothing.
                                           signalAssembly = Assembly.LoadFrom(SignalDllPath)
                                       Catch ex As FileNotFoundException
                                           AddLog("Error while openning signal assembly: " & ex.Message, LogType_Enum._Error, ex)
                                       End Try

                                       signalClassType = signalAssembly.GetType("LiveDataAPI.HubManager")

                                       signalObj = Activator.CreateInstance(signalClassType)
                                       AddLog("Signal Server Objects Initialized", LogType_Enum._Info, Nothing)
                                   End If
                               Catch ex As Exception
                                   AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
                               End Try
                           End Sub)


            ' Auto-start requires a created object, the auto-start setting, and a numeric port.
            ' For example, "8080" starts the server, while an empty or non-numeric port does not.
            If signalObj IsNot Nothing AndAlso
                 systemSettings.SignalAutoStart AndAlso
                 IsNumeric(systemSettings.SignalPort) Then
                StartSignalServer(systemSettings.SignalPort)
            End If
        End If
    End Sub

#End Region

#End Region

End Module
