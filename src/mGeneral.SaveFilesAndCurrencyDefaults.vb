' Saves liquidation rules, liquidation logs, daily chart records, broker settings and settlement
' snapshots as JSON text in files with a .dll extension, and loads settlement snapshots back. It
' also holds grid grouping helpers, per-currency policy seeding, ticket id prefixing, unit name
' lookup and the application clock. Each save method follows one path: choose a default path when
' none is given, force the .dll suffix, create the folder, serialize a module-level collection
' with Newtonsoft.Json and overwrite the file. Errors go to AddLog and are never rethrown. AppNow
' supplies the timestamp that names settlement files.
Imports System.IO
Imports Newtonsoft.Json
Imports System.Web.HttpUtility
Imports System.Security.Permissions
Imports System.Net.Mail
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports System.Net.Http
Imports log4net
Imports System.Reflection
Imports Telerik.WinControls.Export
Partial Module mGeneral

    ''' <summary>
    ''' Writes the equity, PnL and margin level rule collections together as one indented JSON
    ''' dictionary. DisableAllLiquidationRules runs before the rules are gathered, so the saved
    ''' state reflects whatever that call leaves on the rule objects.
    ''' </summary>
    Public Sub SaveLiquidationRules(Optional SavePath As String = "")
        Try
            DisableAllLiquidationRules()
            Dim allRules As Dictionary(Of String, LiquidationRule)
            ' Union removes only pairs that are equal in both key and value. If the same key
            ' appears in two collections with different rules, ToDictionary throws. The Catch then
            ' logs the error and nothing is written.
            allRules = (From p In EquityRules.Union(PnlRules).Union(MarginLevelRules) Select p).ToDictionary(Function(p) p.Key, Function(p) p.Value)

            If SavePath = "" Then
                SavePath = LiquidationRulesPath
            End If

            ' Forces the .dll suffix. For example, "rules" becomes "rules.dll" and "rules.json"
            ' becomes "rules.json.dll". A path shorter than four characters makes Substring throw,
            ' and the Catch logs it.
            If SavePath.Substring(SavePath.Length - 4) <> ".dll" Then
                SavePath += ".dll"
            End If

            Dim fi As New FileInfo(SavePath)
            ' Creates a missing folder first, because opening the writer on a path inside a folder
            ' that does not exist would fail.
            If fi.Directory.Exists = False Then Directory.CreateDirectory(fi.DirectoryName)

            Dim serializedString As String
            serializedString = JsonConvert.SerializeObject(allRules, formatting:=Formatting.Indented)

            Dim MyStreamWriter As IO.StreamWriter

            ' Passing False as the append argument truncates any existing file, so each save
            ' replaces the previous contents completely.
            MyStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            MyStreamWriter.WriteLine(serializedString)
            MyStreamWriter.Close()

            MyStreamWriter.Dispose()
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the whole LiquidationCockpitLogsDic as indented JSON. It uses the same default-path,
    ''' suffix and folder steps as the rules save, and errors are only logged.
    ''' </summary>
    Public Sub SaveLiquidationLogs(Optional SavePath As String = "")
        Try
            If SavePath = "" Then
                SavePath = LiquidationLogsPath
            End If

            If SavePath.Substring(SavePath.Length - 4) <> ".dll" Then
                SavePath += ".dll"
            End If

            Dim fi As New FileInfo(SavePath)
            If fi.Directory.Exists = False Then Directory.CreateDirectory(fi.DirectoryName)

            Dim serializedString As String
            serializedString = JsonConvert.SerializeObject(LiquidationCockpitLogsDic, formatting:=Formatting.Indented)

            Dim MyStreamWriter As IO.StreamWriter

            MyStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            MyStreamWriter.WriteLine(serializedString)
            MyStreamWriter.Close()

            MyStreamWriter.Dispose()
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves only the chart records whose date matches lastFSRecordsSavedDate, so each file holds a
    ''' single day. The default file name is FSRecordsPath followed by that date and ".dll". An
    ''' explicit SavePath still gets the same date filter.
    ''' </summary>
    Public Sub SaveFSChartRecords(Optional SavePath As String = "")
        Try
            If SavePath = "" Then
                SavePath = String.Format("{0}{1}.dll", FSRecordsPath, FormatSystemDateTime(lastFSRecordsSavedDate, General.DateTimeFormat_Enum.DateOnly, General.Format_Enum.Same, False, False, True))
            End If

            If SavePath.Substring(SavePath.Length - 4) <> ".dll" Then
                SavePath += ".dll"
            End If

            Dim fi As New FileInfo(SavePath)
            If fi.Directory.Exists = False Then Directory.CreateDirectory(fi.DirectoryName)

            Dim serializedString As String
            Dim selectedRecords As List(Of FSChartRecord)
            ' Compares .Date on both sides, so records anywhere in that calendar day are kept
            ' regardless of their time of day. An empty match still writes an empty JSON array.
            selectedRecords = FSChartRecordsList.Where(Function(x) x.DateTime.Date = lastFSRecordsSavedDate.Date).ToList
            serializedString = JsonConvert.SerializeObject(selectedRecords, formatting:=Formatting.Indented)

            Dim MyStreamWriter As IO.StreamWriter
            MyStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            MyStreamWriter.WriteLine(serializedString)
            MyStreamWriter.Close()

            MyStreamWriter.Dispose()
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves brokersDictionary as compact single-line JSON and leaves the file marked hidden
    ''' afterwards.
    ''' </summary>
    Public Sub SaveBrokerSettings(Optional SavePath As String = "")
        Try
            If SavePath = "" Then
                SavePath = BrokersPath
            End If

            If SavePath.Substring(SavePath.Length - 4) <> ".dll" Then
                SavePath += ".dll"
            End If

            Dim fi As New FileInfo(SavePath)
            If fi.Directory.Exists = False Then Directory.CreateDirectory(fi.DirectoryName)

            Dim serializedString As String = JsonConvert.SerializeObject(brokersDictionary, formatting:=Formatting.None)

            ' Clears the Hidden flag before writing, because Windows refuses to overwrite a hidden
            ' file through a create-mode open. Without this step every save after the first would
            ' fail and only be logged.
            If fi.Exists Then fi.Attributes = fi.Attributes And Not IO.FileAttributes.Hidden

            Dim MyStreamWriter As IO.StreamWriter
            MyStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            MyStreamWriter.WriteLine(serializedString)
            MyStreamWriter.Close()

            MyStreamWriter.Dispose()

            ' Sets the attributes to Hidden alone. This replaces every other attribute the file
            ' had rather than adding the flag to them.
            IO.File.SetAttributes(
                SavePath,
                IO.FileAttributes.Hidden)
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one settlement snapshot as indented JSON. withCommission chooses between the expired
    ''' and settled name prefixes for the default path.
    ''' </summary>
    Public Sub SaveSettlementDic(settlementDic As Dictionary(Of String, Settlement), withCommission As Boolean, Optional SavePath As String = "")
        Try
            If SavePath = "" Then
                ' The default name is settledPositionsPath, then the chosen prefix, then the
                ' AppNow time down to milliseconds, then ".dll". Each call therefore creates a new
                ' file instead of overwriting an older snapshot.
                SavePath = settledPositionsPath & IIf(withCommission, cGeneralStrings.ExpiredPositions, cGeneralStrings.SettledPositions) & GetDateString(AppNow(), "yyyy-MM-dd-HH-mm-ss-fff") & ".dll"
            End If

            If SavePath.Substring(SavePath.Length - 4) <> ".dll" Then
                SavePath += ".dll"
            End If


            Dim fi As New FileInfo(SavePath)
            If fi.Directory.Exists = False Then Directory.CreateDirectory(fi.DirectoryName)

            Dim serialisedString As String = JsonConvert.SerializeObject(settlementDic, formatting:=Formatting.Indented)


            Dim MyStreamWriter As IO.StreamWriter
            MyStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            MyStreamWriter.WriteLine(serialisedString)
            MyStreamWriter.Close()

            MyStreamWriter.Dispose()
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the user to pick a snapshot through frmSettlementPicker, then replaces the caller's
    ''' dictionary through ByRef with the deserialized file contents.
    ''' </summary>
    Public Sub LoadSettlementDic(ByRef settlementDic As Dictionary(Of String, Settlement), Optional LoadPath As String = "")
        Dim MyStreamReader As IO.StreamReader = Nothing
        Try
            frmSettlementPicker.ShowForm()

            ' If the picker was not confirmed, the method returns before touching settlementDic,
            ' so the caller keeps its previous dictionary.
            If settlementDialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub


            ' The default path is read only after the picker has closed, so it reflects the state
            ' at that moment.
            If LoadPath = "" Then
                LoadPath = requestedSettledPositionsPath
            End If

            ' Resets the caller's dictionary before checking the file. A missing file therefore
            ' leaves the caller with an empty dictionary rather than the old one.
            settlementDic = New Dictionary(Of String, Settlement)

            If IO.File.Exists(LoadPath) = False Then
                ShowGeneralMessage(My.Resources.GeneralStrings.CouldNotLoadSettlementList)
                Exit Sub
            End If

            Dim allJson As String

            MyStreamReader = My.Computer.FileSystem.OpenTextFileReader(LoadPath)
            allJson = MyStreamReader.ReadToEnd
            MyStreamReader.Close()
            MyStreamReader.Dispose()


            ' The whole file is read into memory first and the reader is released before parsing.
            ' A parse failure therefore has no open file left to clean up and only reaches AddLog.
            settlementDic = JsonConvert.DeserializeObject(Of Dictionary(Of String, Settlement))(allJson)
        Catch ex As Exception
            ' Releases the reader when the failure happened while the file was open, so the file
            ' is not left locked.
            If MyStreamReader IsNot Nothing Then
                MyStreamReader.Close()
                MyStreamReader.Dispose()
            End If

            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Groups the grid by one property, or by two when PropertyName2 is not empty. Both keys go
    ''' into a single descriptor, so they form one combined group level rather than two nested ones.
    ''' </summary>
    Public Sub AddGroupDescriptor(dgrd As RadGridView, PropertyName As String, Optional PropertyName2 As String = "")
        Dim newGroupDescriptor As New GroupDescriptor
        Dim newSortDescriptor As New SortDescriptor

        newSortDescriptor.PropertyName = PropertyName
        newGroupDescriptor.GroupNames.Add(newSortDescriptor)

        If PropertyName2 <> "" Then
            Dim newSortDescriptor2 As New SortDescriptor
            newSortDescriptor2.PropertyName = PropertyName2
            newGroupDescriptor.GroupNames.Add(newSortDescriptor2)
        End If

        ' In a Telerik group descriptor format, {1} is the group value, so group headers show only
        ' the value without the property name.
        newGroupDescriptor.Format = "{1}"

        dgrd.GroupDescriptors.Add(newGroupDescriptor)
    End Sub

    Public Sub ClearGroupDescriptor(dgrd As RadGridView)
        dgrd.GroupDescriptors.Clear()
    End Sub

    ''' <summary>
    ''' Seeds a new currency into every client, dealer, robo dealer, account copier and agent
    ''' commission policy that does not yet contain it. Settings are copied from copiedCurrenciId
    ''' where that policy has it, and fixed defaults are used otherwise. Policies that already
    ''' contain currencyId are left unchanged.
    ''' </summary>
    Public Sub AddDefaultClientDealerCurrencyDetails(currencyId As Long, copiedCurrenciId As Long)
        Dim visibility As Boolean
        Dim buyOnly As Boolean
        Dim sellOnly As Boolean

        Dim Spread As Integer
        Dim SpreadType As General.SpreadType_Enum
        Dim SpreadBalance As Integer

        Dim RequiredMargin As Decimal
        Dim RequiredMarginType As General.RequiredMarginType_Enum

        Dim LimitOffset As Integer
        Dim StopOffset As Integer

        Dim OpenCommissionType As General.CommissionType_Enum
        Dim OpenCommissionValue As Decimal
        Dim intradayCommissionType As General.CommissionType_Enum
        Dim intradayCommissionValue As Decimal

        Dim CloseCommissionType As General.CommissionType_Enum
        Dim LimitOffsetType As General.OffsetType_Enum
        Dim StopOffsetType As General.OffsetType_Enum
        Dim CloseCommissionValue As Decimal

        Dim MaximumAmountPerDeal As Decimal
        Dim MinimumAmountPerDeal As Decimal
        Dim MaximumQuantity As String
        Dim MaximumValueStirng As String
        Dim PercentageString As String
        Dim MarketAutoBroker As String
        Dim EntryAutoBroker As String

        ' All locals are reset at the start of each policy. Without this, values copied from one
        ' policy's source currency would carry over into the next policy that lacks it.
        For Each ClientCurrencyPolicy In clientCurrenciesPoliciesDicc.Values
            visibility = False
            buyOnly = True
            sellOnly = True

            Spread = 0
            SpreadType = General.SpreadType_Enum.SourcePlus
            SpreadBalance = 0

            RequiredMargin = 1000
            RequiredMarginType = General.RequiredMarginType_Enum.Fixed

            LimitOffset = 0
            StopOffset = 0


            OpenCommissionType = General.CommissionType_Enum.Fixed
            OpenCommissionValue = 0
            intradayCommissionType = General.CommissionType_Enum.Fixed
            intradayCommissionValue = 0

            CloseCommissionType = General.CommissionType_Enum.Fixed
            LimitOffsetType = General.OffsetType_Enum.Fixed
            StopOffsetType = General.OffsetType_Enum.Fixed
            CloseCommissionValue = 0

            MaximumAmountPerDeal = 100
            MinimumAmountPerDeal = 0.1
            ' MaximumQuantity, MaximumValueStirng, PercentageString and both auto broker values
            ' are strings, so these numeric literals are stored in their text form.
            MaximumQuantity = 1000000
            MaximumValueStirng = -1
            PercentageString = -1
            MarketAutoBroker = 1000000
            EntryAutoBroker = 1000000


            ' Copies every setting from the source currency's entry in this policy. When the
            ' source is absent, the defaults above are used instead.
            If ClientCurrencyPolicy.CurrenciesPropsDic.ContainsKey(copiedCurrenciId) Then
                visibility = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).Visible
                buyOnly = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).BuyOnly
                sellOnly = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).SellOnly

                Spread = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).Spread
                SpreadType = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).SpreadType
                SpreadBalance = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).SpreadBalance

                RequiredMargin = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).RequiredMargin
                RequiredMarginType = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).RequiredMarginType

                LimitOffset = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).LimitOffset
                StopOffset = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).StopOffset


                OpenCommissionType = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).OpenCommissionType
                OpenCommissionValue = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).OpenCommissionValue
                intradayCommissionType = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).IntraDayCommissionType
                intradayCommissionValue = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).IntraDayCommissionValue

                CloseCommissionType = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).CloseCommissionType
                LimitOffsetType = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).LimitOffsetType
                StopOffsetType = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).StopOffsetType
                CloseCommissionValue = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).ClosedCommissionValue

                MaximumAmountPerDeal = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).MaximumAmountPerDeal
                MinimumAmountPerDeal = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).MinimumAmountPerDeal
                MaximumQuantity = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).MaximumQuantity
                MaximumValueStirng = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).MaximumValueString
                PercentageString = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).PercentageString
                MarketAutoBroker = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).MarketAutoBroker
                EntryAutoBroker = ClientCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).EntryAutoBroker
            End If

            ' Only adds the entry, never updates it. Calling again with a different source
            ' currency does not change entries that were added earlier.
            If ClientCurrencyPolicy.CurrenciesPropsDic.ContainsKey(currencyId) = False Then
                Dim NewClientCurrencyDetails As New ClientCurrenciesPolicyDetails

                NewClientCurrencyDetails.CloseCommissionType = CloseCommissionType
                NewClientCurrencyDetails.ClosedCommissionValue = CloseCommissionValue
                NewClientCurrencyDetails.CurrencyId = currencyId
                NewClientCurrencyDetails.EntryAutoBroker = EntryAutoBroker
                NewClientCurrencyDetails.LimitOffset = LimitOffset
                NewClientCurrencyDetails.MarketAutoBroker = MarketAutoBroker
                NewClientCurrencyDetails.MaximumAmountPerDeal = MaximumAmountPerDeal
                NewClientCurrencyDetails.MaximumQuantity = MaximumQuantity
                NewClientCurrencyDetails.MaximumValueString = MaximumValueStirng
                NewClientCurrencyDetails.PercentageString = PercentageString
                NewClientCurrencyDetails.MinimumAmountPerDeal = MinimumAmountPerDeal
                NewClientCurrencyDetails.OpenCommissionType = OpenCommissionType
                NewClientCurrencyDetails.OpenCommissionValue = OpenCommissionValue
                NewClientCurrencyDetails.IntraDayCommissionType = intradayCommissionType
                NewClientCurrencyDetails.IntraDayCommissionValue = intradayCommissionValue
                NewClientCurrencyDetails.RequiredMargin = RequiredMargin
                NewClientCurrencyDetails.RequiredMarginType = RequiredMarginType
                NewClientCurrencyDetails.Spread = Spread
                NewClientCurrencyDetails.SpreadBalance = SpreadBalance
                NewClientCurrencyDetails.SpreadType = SpreadType
                NewClientCurrencyDetails.StopOffset = StopOffset
                NewClientCurrencyDetails.Visible = visibility
                NewClientCurrencyDetails.BuyOnly = buyOnly
                NewClientCurrencyDetails.SellOnly = sellOnly
                NewClientCurrencyDetails.LimitOffsetType = LimitOffsetType
                NewClientCurrencyDetails.StopOffsetType = StopOffsetType
                ClientCurrencyPolicy.CurrenciesPropsDic.Add(NewClientCurrencyDetails.CurrencyId, NewClientCurrencyDetails)
                NewClientCurrencyDetails = Nothing
            End If
        Next

        For Each DealerCurrencyPolicy In dealerCurrenciesPoliciesDicc.Values
            ' Dealer policies carry only visibility. It defaults to True, unlike the client
            ' default of False.
            Dim visible As Boolean = True

            If DealerCurrencyPolicy.CurrenciesPropsDic.ContainsKey(copiedCurrenciId) Then
                visible = DealerCurrencyPolicy.CurrenciesPropsDic(copiedCurrenciId).Visible
            End If

            If DealerCurrencyPolicy.CurrenciesPropsDic.ContainsKey(currencyId) = False Then
                Dim NewDealerCurrencyDetails As New DealerCurrenciesPolicyDetails
                NewDealerCurrencyDetails.CurrencyId = currencyId
                NewDealerCurrencyDetails.Visible = visible
                DealerCurrencyPolicy.CurrenciesPropsDic.Add(NewDealerCurrencyDetails.CurrencyId, NewDealerCurrencyDetails)
                NewDealerCurrencyDetails = Nothing
            End If
        Next

        For Each RoboDealerPolicy In roboDealerPoliciesDicc.Values
            ' Market orders default to BestPrice with value 5, while limit and stop orders default
            ' to AcceptAlways. All markups default to 0.
            Dim MarketHandlingMode As General.RoboHandling_Enum = General.RoboHandling_Enum.BestPrice
            Dim MarketHandlingValue As Integer = 5
            Dim MarketHandlingMarkup As Integer = 0

            Dim LimitHandlingMode As General.RoboHandling_Enum = General.RoboHandling_Enum.AcceptAlways
            Dim LimitHandlingValue As Integer = 5
            Dim LimitHandlingMarkup As Integer = 0

            Dim StopHandlingMode As General.RoboHandling_Enum = General.RoboHandling_Enum.AcceptAlways
            Dim StopHandlingValue As Integer = 5
            Dim StopHandlingMarkup As Integer = 0

            If RoboDealerPolicy.CurrenciesPropsDic.ContainsKey(copiedCurrenciId) Then
                MarketHandlingMode = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).MarketHandlingMode
                MarketHandlingValue = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).MarketHandlingValue
                MarketHandlingMarkup = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).MarketHandlingMarkup

                LimitHandlingMode = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).LimitHandlingMode
                LimitHandlingValue = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).LimitHandlingValue
                LimitHandlingMarkup = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).LimitHandlingMarkup

                StopHandlingMode = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).StopHandlingMode
                StopHandlingValue = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).StopHandlingValue
                StopHandlingMarkup = RoboDealerPolicy.CurrenciesPropsDic(copiedCurrenciId).StopHandlingMarkup
            End If

            If RoboDealerPolicy.CurrenciesPropsDic.ContainsKey(currencyId) = False Then
                Dim NewRoboDealerDetails As New RoboDealerPolicyDetails

                NewRoboDealerDetails.CurrencyId = currencyId
                NewRoboDealerDetails.MarketHandlingMode = MarketHandlingMode
                NewRoboDealerDetails.MarketHandlingValue = MarketHandlingValue
                NewRoboDealerDetails.MarketHandlingMarkup = MarketHandlingMarkup

                NewRoboDealerDetails.LimitHandlingMode = LimitHandlingMode
                NewRoboDealerDetails.LimitHandlingValue = LimitHandlingValue
                NewRoboDealerDetails.LimitHandlingMarkup = LimitHandlingMarkup

                NewRoboDealerDetails.StopHandlingMode = StopHandlingMode
                NewRoboDealerDetails.StopHandlingValue = StopHandlingValue
                NewRoboDealerDetails.StopHandlingMarkup = StopHandlingMarkup

                RoboDealerPolicy.CurrenciesPropsDic.Add(NewRoboDealerDetails.CurrencyId, NewRoboDealerDetails)
                NewRoboDealerDetails = Nothing
            End If
        Next

        For Each AccountCopierPolicy In AccountCopierPoliciesDicc.Values
            ' Account copier defaults are full size (100), no slippage, both types and orders
            ' mirrored, enabled, same direction, and no opposite mirror.
            Dim PercentageValue As Decimal = 100
            Dim Slippage As Integer = 0
            Dim TypesToMirror As General.TypesToMirror = General.TypesToMirror.Both
            Dim OrdersToMirror As General.OrdersToMirror = General.OrdersToMirror.Both
            Dim enable As Boolean = True
            Dim sameDirection As Boolean = True
            Dim OppositeMirrorIfCloseNotFound As Boolean = False

            If AccountCopierPolicy.CurrenciesPropsDic.ContainsKey(copiedCurrenciId) Then
                PercentageValue = AccountCopierPolicy.CurrenciesPropsDic(copiedCurrenciId).PercentageValue
                Slippage = AccountCopierPolicy.CurrenciesPropsDic(copiedCurrenciId).Slippage
                TypesToMirror = AccountCopierPolicy.CurrenciesPropsDic(copiedCurrenciId).TypesToMirror
                OrdersToMirror = AccountCopierPolicy.CurrenciesPropsDic(copiedCurrenciId).OrdersToMirror
                enable = AccountCopierPolicy.CurrenciesPropsDic(copiedCurrenciId).Enable
                sameDirection = AccountCopierPolicy.CurrenciesPropsDic(copiedCurrenciId).SameDirection
                OppositeMirrorIfCloseNotFound = AccountCopierPolicy.CurrenciesPropsDic(copiedCurrenciId).OppositeMirrorIfCloseNotFound
            End If

            If AccountCopierPolicy.CurrenciesPropsDic.ContainsKey(currencyId) = False Then
                Dim NewAccountCopierPolicyDetails As New AccountCopierPolicyDetails
                NewAccountCopierPolicyDetails.CurrencyId = currencyId

                NewAccountCopierPolicyDetails.PercentageValue = PercentageValue
                NewAccountCopierPolicyDetails.Slippage = Slippage
                NewAccountCopierPolicyDetails.TypesToMirror = TypesToMirror
                NewAccountCopierPolicyDetails.OrdersToMirror = OrdersToMirror
                NewAccountCopierPolicyDetails.Enable = enable
                NewAccountCopierPolicyDetails.SameDirection = sameDirection
                NewAccountCopierPolicyDetails.OppositeMirrorIfCloseNotFound = OppositeMirrorIfCloseNotFound
                AccountCopierPolicy.CurrenciesPropsDic.Add(NewAccountCopierPolicyDetails.CurrencyId, NewAccountCopierPolicyDetails)
                NewAccountCopierPolicyDetails = Nothing
            End If
        Next

        For Each AgentCommissionPolicy In AgentCommissionPoliciesDicc.Values
            ' These commission variables are shared with the client loop above, so they are reset
            ' here to plain fixed zero values before each agent policy. BrokerCommission is new in
            ' this loop and defaults to False.
            OpenCommissionValue = 0
            CloseCommissionValue = 0
            OpenCommissionType = General.CommissionType_Enum.Fixed
            CloseCommissionType = General.CommissionType_Enum.Fixed
            Dim BrokerCommission As Boolean = False


            If AgentCommissionPolicy.CurrenciesPropsDic.ContainsKey(copiedCurrenciId) Then

                OpenCommissionValue = AgentCommissionPolicy.CurrenciesPropsDic(copiedCurrenciId).OpenCommissionValue
                CloseCommissionValue = AgentCommissionPolicy.CurrenciesPropsDic(copiedCurrenciId).CloseCommissionValue
                OpenCommissionType = AgentCommissionPolicy.CurrenciesPropsDic(copiedCurrenciId).OpenCommissionType
                CloseCommissionType = AgentCommissionPolicy.CurrenciesPropsDic(copiedCurrenciId).CloseCommissionType
                BrokerCommission = AgentCommissionPolicy.CurrenciesPropsDic(copiedCurrenciId).BrokerCommission
            End If

            If AgentCommissionPolicy.CurrenciesPropsDic.ContainsKey(currencyId) = False Then
                Dim NewAgentCommissionPolicyDetails As New AgentCommissionPolicyDetails
                NewAgentCommissionPolicyDetails.CurrencyId = currencyId

                NewAgentCommissionPolicyDetails.OpenCommissionValue = OpenCommissionValue
                NewAgentCommissionPolicyDetails.CloseCommissionValue = CloseCommissionValue
                NewAgentCommissionPolicyDetails.OpenCommissionType = OpenCommissionType
                NewAgentCommissionPolicyDetails.CloseCommissionType = CloseCommissionType
                NewAgentCommissionPolicyDetails.BrokerCommission = BrokerCommission
                AgentCommissionPolicy.CurrenciesPropsDic.Add(NewAgentCommissionPolicyDetails.CurrencyId, NewAgentCommissionPolicyDetails)
                NewAgentCommissionPolicyDetails = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prefixes the ticket number by ticket type. For example, "123" becomes "P-123" for
    ''' OpenPosition or "X-123" for ExitOrder. Any type not listed returns the number unchanged.
    ''' </summary>
    Public Function GenerateTicketId(ticketNumber As String, ticketType As General.TicketType_Enum) As String
        Dim ticketId As String

        ticketId = ticketNumber

        Select Case ticketType
            Case General.TicketType_Enum.OpenPosition
                ticketId = "P-" & ticketNumber

            Case General.TicketType_Enum.ClosePosition
                ticketId = "C-" & ticketNumber

            Case General.TicketType_Enum.MoneyTransaction
                ticketId = "M-" & ticketNumber

            Case General.TicketType_Enum.EntryOrder
                ticketId = "E-" & ticketNumber

            Case General.TicketType_Enum.ExitOrder
                ticketId = "X-" & ticketNumber
        End Select

        GenerateTicketId = ticketId
    End Function

    ''' <summary>
    ''' Looks up a unit's name by id and returns an empty string when the id is not present. Because
    ''' dictionary keys are unique, the loop sees at most one match.
    ''' </summary>
    Public Function GetAmountUnitName(unitId As Long) As String
        Dim amountUnitName As String = ""

        For Each amountUnit In amountUnitsDic.Where(Function(x) x.Key = unitId)
            amountUnitName = amountUnit.Value.UnitName
            Exit For
        Next

        Return amountUnitName
    End Function

    ''' <summary>
    ''' Returns the current time converted to UTC, shifted by globalGMTOffset hours when that value
    ''' is numeric. For example, an offset of "3" gives UTC plus three hours and "-5.5" gives UTC
    ''' minus five and a half hours. Otherwise plain UTC is returned.
    ''' </summary>
    Public Function AppNow() As DateTime
        If Not IsNumeric(globalGMTOffset) Then
            Return Now.ToUniversalTime
        Else
            Dim AppNowVar As DateTime

            AppNowVar = Now.ToUniversalTime

            AppNowVar = AppNowVar.AddHours(CDbl(globalGMTOffset))

            Return AppNowVar
        End If
    End Function
End Module
