' Each routine in this module awaits one remote call through _LannoVia, then runs its result
' handling inside the calling form's InvokeIfRequired so that controls and shared state are
' changed only on that form's thread. The calls go to AdminService, TradingService or
' LoginService, and each returns a Row or MultiRows wrapper. Most routines test that wrapper in
' the same order: Nothing gives a fixed "try again later" message, Success False shows the
' server's Message, and Success True applies Data. The wrapper is then disposed. Module state set
' here includes vSelectedUser's standings, symbolsDic, loggedUserBaseCurrency and
' currenciesIsReady, and forms frozen before a call are unfrozen inside the callback.
#Region " Imports "

Imports System.Web
Imports System.Net.Http
Imports System.Security.Cryptography.X509Certificates
Imports System.Reflection
Imports System.Web.HttpUtility
Imports Telerik.WinControls.UI
Imports CyteTro.IBS
Imports CyteTro.General
Imports System.Net.Http.Headers
Imports System.Data.SqlClient
Imports Newtonsoft
Imports Newtonsoft.Json
Imports CyteTro.ViewPermissionCheck
Imports CyteTro.CrmLinkCheck
Imports CyteTro.BaseFormPermissionCheck
Imports CyteTro.BaseControlPermissionCheck
Imports CyteTro.RefreshData
Imports CyteTro.RichTextEditor.FirstLook

#End Region

Partial Module mServer


#Region " Credit Loans "

    ''' <summary>
    ''' Being an Async Sub, the caller cannot await this; the report reaches the user only through
    ''' the form's grid or the error message.
    ''' </summary>
    Public Async Sub CallGetCreditLoansReport(userId As List(Of Long), fromDate As Date, toDate As Date, status As String, CallerForm As frmCreditLoansReport)

        ' Any exception ends the call without filling the grid and shows a general message.
        Try

            Dim creditLoanReportRows As MultiRows(Of CreditLoanReportItem) = Nothing

            creditLoanReportRows = Await _LannoVia.AdminService.GetCreditLoansReportAsync(userId, fromDate, toDate, status)

            CallerForm.InvokeIfRequired(Sub()
                                            ' The wrapper is handed over as received, with no
                                            ' Nothing or Success test here, so
                                            ' FillCreditLoanReportGridView alone decides how a
                                            ' missing or unsuccessful reply is shown.
                                            CallerForm.FillCreditLoanReportGridView(creditLoanReportRows)
                                        End Sub)

        Catch ex As Exception
            CallerForm.InvokeIfRequired(Sub() ShowGeneralMessage("Unable To Get Credit Loans Report, Please Try Again Later."))
        End Try

    End Sub

#End Region

#Region " Financial Standing "

    ''' <summary>
    ''' Returns a Task so callers can await it, but the result is never returned; it is written into
    ''' vSelectedUser.FinancialStandings.
    ''' </summary>
    Public Async Function CallGetFinancialStandings(userId As Long, CallerForm As Form) As Task

        ' Any exception ends the call with a general message to the user.
        Try

            Dim row As Row(Of GetFinancialStandingsResult) = Nothing

            row = Await _LannoVia.TradingService.GetFinancialStandingsAsync(userId)

            CallerForm.InvokeIfRequired(Sub()
                                            If Not IsNothing(row) Then

                                                If row.Success Then
                                                    ' The selected user can change while the request is
                                                    ' in flight, so a reply is applied only if
                                                    ' vSelectedUser still has the requested userId. A
                                                    ' successful reply with no Data changes nothing and
                                                    ' shows no message.
                                                    If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = userId AndAlso row.Data IsNot Nothing Then
                                                        vSelectedUser.DisposeOpenPositions()

                                                        ' A new FinancialStandings is built from Balance and
                                                        ' Credit only, so any other values held by the
                                                        ' previous object are not carried over.
                                                        vSelectedUser.FinancialStandings = Nothing
                                                        vSelectedUser.FinancialStandings = New FinancialStandings
                                                        vSelectedUser.FinancialStandings.Balance = row.Data.Balance
                                                        vSelectedUser.FinancialStandings.Credit = row.Data.Credit
                                                    End If
                                                Else
                                                    ShowGeneralMessage(row.Message)
                                                End If

                                                ' Disposal comes after both branches, so the failure
                                                ' branch can still read row.Message first.
                                                row.Dispose()
                                                row = Nothing
                                            Else
                                                ShowGeneralMessage("Unable To Get Financial Standings, Please Try Again Later.")
                                            End If
                                        End Sub)

        Catch ex As Exception
            CallerForm.InvokeIfRequired(Sub() ShowGeneralMessage("Unable To Get Financial Standings, Please Try Again Later."))
        End Try

    End Function

#End Region

#Region " Symbols "

    ''' <summary>
    ''' Rebuilds the currency lookup, resolves the logged-in user's base currency from it, and then
    ''' refreshes whatever depends on the currency list.
    ''' </summary>
    Public Async Function CallGetCurrencies(CallerForm As Form) As Task

        Try

            Dim currencies As MultiRows(Of Currency) = Nothing

            currencies = Await _LannoVia.AdminService.GetCurrenciesAsync()

            CallerForm.InvokeIfRequired(Sub()
                                            If currencies IsNot Nothing Then
                                                If currencies.Success Then
                                                    If currencies.Data IsNot Nothing Then
                                                        ' Keys are CurrencyId, and entries are added in
                                                        ' CurrencyName order. Duplicate CurrencyId values
                                                        ' make ToDictionary throw. If Data is Nothing, the
                                                        ' old symbolsDic is kept and the steps below still
                                                        ' run against it.
                                                        symbolsDic = currencies.Data.OrderBy(Function(x) x.CurrencyName).ToDictionary(Function(x) x.CurrencyId)
                                                    End If

                                                    ' This lookup must come after symbolsDic is rebuilt,
                                                    ' so that it sees the new list.
                                                    loggedUserBaseCurrency = GetCurrencyById(loggedUserCurrencyId)

                                                    ' An id of zero or less means no base currency is
                                                    ' set, so no warning appears. A positive id missing
                                                    ' from the returned currencies triggers the popup;
                                                    ' for example, id 5 with no currency 5 in the reply.
                                                    If loggedUserCurrencyId > 0 AndAlso loggedUserBaseCurrency Is Nothing Then
                                                        ShowPopupMessage(My.Resources.GeneralStrings.YouDontHavePermissionOnBaseCurrency)
                                                    End If

                                                    ' The symbols tree is refilled only while its form
                                                    ' is visible; a hidden form is not refreshed here.
                                                    If frmSymbolsManager.Visible Then
                                                        frmSymbolsManager.FillSymbolsTree()
                                                    End If

                                                    SetParents()

                                                    LoadShownCurrencies()

                                                    ' The flag is set before CheckWaitingBarStatus so
                                                    ' that check sees the currencies as loaded. On
                                                    ' failure the flag is left as it was and the check
                                                    ' is not run.
                                                    currenciesIsReady = True

                                                    CheckWaitingBarStatus()
                                                Else
                                                    ShowGeneralMessage(currencies.Message)
                                                End If

                                                currencies.Dispose()
                                                currencies = Nothing
                                            Else
                                                ShowGeneralMessage("Unable To Get Symbols, Please Try Again Later.")
                                            End If
                                        End Sub)

        Catch ex As Exception
            CallerForm.InvokeIfRequired(Sub() ShowGeneralMessage("Unable To Get Symbols, Please Try Again Later."))
        End Try

    End Function

#Region " Money Transactions "

    ''' <summary>
    ''' Results are reported to CallerForm when it is given; generalCallerForm is used only when
    ''' CallerForm is Nothing. If both are Nothing, the reply is neither shown nor disposed. There
    ''' is no Try here, so an exception from the service call ends the returned Task.
    ''' </summary>
    Public Async Function CallNewMoneyTransaction(model As NewMoneyTransactionModel, isReportMoney As Boolean, CallerForm As frmMoneyTransactions, generalCallerForm As Form) As Task

        Dim rows As MultiRows(Of NewMoneyTransactionResult) = Nothing

        rows = Await _LannoVia.AdminService.NewMoneyTransactionAsync(model)


        If Not IsNothing(CallerForm) Then
            CallerForm.InvokeIfRequired(Sub()
                                            If rows IsNot Nothing Then
                                                If rows.Success Then

                                                    ' Within a successful reply, every row in Data
                                                    ' stands for a failed part of the transaction. Empty
                                                    ' or Nothing Data means all parts succeeded and the
                                                    ' form closes. For example, rows with messages "A"
                                                    ' and "B" give the note "A. B.".
                                                    Dim message As String = ""

                                                    If rows.Data IsNot Nothing Then
                                                        For Each row In rows.Data
                                                            ' Each row's message is added, separated by a space.
                                                            ' A row with an empty Message
                                                            ' still gives ".", which is not empty and so counts
                                                            ' as a failure.
                                                            message &= If(message = "", "", " ") & row.Message & "."
                                                        Next
                                                    End If

                                                    If message <> "" Then
                                                        SetNote(CallerForm.lblNote, message)
                                                        PlaySound(Sounds_Enum.Failed)
                                                    Else
                                                        CallerForm.Close()
                                                        PlaySound(Sounds_Enum.NewMoney)
                                                    End If

                                                Else
                                                    SetNote(CallerForm.lblNote, rows.Message)
                                                    PlaySound(Sounds_Enum.Failed)
                                                End If

                                                rows.Dispose()
                                                rows = Nothing
                                            Else
                                                SetNote(CallerForm.lblNote, "Unable To Make New Money Transaction, Please Try Again Later.")
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                            ' The controls are unfrozen after every outcome,
                                            ' including the success case where the form was just
                                            ' closed.
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        ElseIf Not IsNothing(generalCallerForm) Then
            generalCallerForm.InvokeIfRequired(Sub()
                                                   ' For report-money calls, the waiting bar stops
                                                   ' before the reply is examined, so it stops whatever
                                                   ' the outcome.
                                                   If isReportMoney Then
                                                       StopWaitingBar()
                                                   End If

                                                   If rows IsNot Nothing Then
                                                       If rows.Success Then

                                                           Dim message As String = ""

                                                           If rows.Data IsNot Nothing Then
                                                               For Each row In rows.Data
                                                                   ' The user's name is used only when the user is in
                                                                   ' usersDictionary; otherwise the message leaves out
                                                                   ' the "for user" part.
                                                                   Dim userNodeName As String = ""

                                                                   If usersDictionary.ContainsKey(row.UserId) Then
                                                                       userNodeName = GetUserNodeName(row.UserId)
                                                                   End If

                                                                   ' The first failure starts the message, and each
                                                                   ' later failure is appended after a blank line. For
                                                                   ' example, two failures for users X and Y give two
                                                                   ' sentences separated by an empty line, which are
                                                                   ' shown together in one popup.
                                                                   If message = "" Then
                                                                       message = "Money transaction" & IIf(userNodeName = "", "", " for user " & userNodeName) & " was not successfully done due to " & row.Message & "."
                                                                   Else
                                                                       message &= vbNewLine & vbNewLine & "Money transaction" & IIf(userNodeName = "", "", " for user " & userNodeName) & " was not successfully done due to " & row.Message & "."
                                                                   End If
                                                               Next
                                                           End If

                                                           ' An empty message here means Data was Nothing or
                                                           ' had no rows, which counts as success. On this path
                                                           ' no form is closed or unfrozen; only the sound
                                                           ' plays.
                                                           If message <> "" Then
                                                               ShowPopupMessage(message, , False)
                                                               PlaySound(Sounds_Enum.Failed)
                                                           Else
                                                               PlaySound(Sounds_Enum.NewMoney)
                                                           End If
                                                       Else
                                                           ShowGeneralMessage(rows.Message)
                                                           PlaySound(Sounds_Enum.Failed)
                                                       End If

                                                       rows.Dispose()
                                                       rows = Nothing
                                                   Else
                                                       ShowGeneralMessage("Unable To Make New Money Transaction, Please Try Again Later.")
                                                       PlaySound(Sounds_Enum.Failed)
                                                   End If
                                               End Sub)
        End If

    End Function

#End Region

#End Region

#Region " MailServer "

    ''' <summary>
    ''' This is an Async Sub, so the caller cannot await it; a failure of the send is shown as a
    ''' note on the form.
    ''' </summary>
    Public Async Sub CallSendMail(model As SendMailModel, CallerForm As frmMailEditor)
        ' Both the Nothing-reply path and the Catch path set the same note and unfreeze the
        ' editor, so the form is never left frozen by a failed send.
        Try
        Dim row As Row(Of Dummy) = Nothing

        row = Await _LannoVia.AdminService.SendMailAsync(model)

        CallerForm.InvokeIfRequired(Sub()

                                        If Not IsNothing(row) Then
                                            If row.Success Then
                                                ' On success the note confirms the send, but the
                                                ' editor stays open for further use.
                                                SetNote(CallerForm.lblNote, "Mail Sent Successfully", True)
                                                PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                                            Else
                                                ' A rejected send shows the server's own message
                                                ' rather than the fixed text.
                                                SetNote(CallerForm.lblNote, row.Message)
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                            row.Dispose()
                                            row = Nothing
                                        Else
                                            SetNote(CallerForm.lblNote, "Unable To Send Mail, Please Try Again Later.")
                                            PlaySound(Sounds_Enum.Failed)
                                        End If

                                        CallerForm.FreezeUnFreezeControls(False)

                                    End Sub)

        Catch ex As Exception
            CallerForm.InvokeIfRequired(Sub()
                                            SetNote(CallerForm.lblNote, "Unable To Send Mail, Please Try Again Later.")
                                            PlaySound(Sounds_Enum.Failed)
                                            ' Unfreezing is repeated here because the exception
                                            ' skips the callback above that would otherwise do it.
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        End Try

    End Sub

#End Region

#Region " Demo "

    ''' <summary>
    ''' On success, the demo account form is closed and the login form is shown with a note. On
    ''' failure the verify form stays open with the message, and its controls are unfrozen in both
    ''' cases.
    ''' </summary>
    Public Async Sub CallVerifyAccount(model As VerifyAccountModel, CallerForm As frmVerify)
        Dim row As Row(Of Dummy) = Nothing

        row = Await _LannoVia.LoginService.VerifyAccountAsync(model)

        CallerForm.InvokeIfRequired(Sub()
                                        If Not IsNothing(row) Then
                                            If row.Success Then
                                                frmDemoAccount.Close()
                                                frmLogin.ShowForm("")
                                                ' The login note is written straight to lblNote
                                                ' after ShowForm, instead of through SetNote as the
                                                ' other notes here are.
                                                frmLogin.lblNote.Text = "Demo account has been verified successfully, you can login now using your email and password you have entered."
                                            Else
                                                SetNote(CallerForm.lblNote, row.Message)
                                            End If

                                            ' Disposal follows both branches, so the failure note
                                            ' can still read row.Message first.
                                            row.Dispose()
                                            row = Nothing
                                        Else
                                            SetNote(CallerForm.lblNote, "Unable To Verify Account, Please Try Again Later.")
                                        End If

                                        ' This unfreezes the verify form's controls even after a
                                        ' successful verification, when the login form has taken
                                        ' over.
                                        CallerForm.FreezeUnFreezeControls(False)

                                    End Sub)

    End Sub

#End Region

End Module
