' Shows news headlines from a feed provider chosen by the user in a grid, and keeps them current.
' Providers come from a config file into a drop-down. Choosing one, or each timer tick, calls
' CallRefreshNews, which reads the selection on the UI thread and runs the fetch on a background
' thread. RefreshNewsAccordingToItem downloads the feed, parses its items and adds unseen titles
' to the shared NewsDic; the grid is then rebound on the main form's thread. NewsFetchLock lets
' only one fetch run at a time, and two version counters let a provider switch drop the old cache
' and discard fetches started for an earlier provider.
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Threading
Imports System.ComponentModel

Public Class FrmNews
    ''' <summary>
    ''' Holds the pubDate text of the last item in the most recently processed feed. A fetch whose
    ''' last item has the same text is treated as unchanged. It is reset to empty when a new
    ''' provider is first fetched.
    ''' </summary>
    Public LastNewTime As String = ""

    ''' <summary>
    ''' Guards NewsDic, LastNewTime and NewsFetchedVersion so that only one background fetch runs at
    ''' a time.
    ''' </summary>
    Private ReadOnly NewsFetchLock As New Object()
    ''' <summary>
    ''' Incremented on the UI thread at each provider change; each fetch thread captures its value
    ''' when it starts.
    ''' </summary>
    Private NewsProviderVersion As Integer = 0
    ''' <summary>
    ''' The provider version whose items NewsDic currently holds; it is changed only inside
    ''' NewsFetchLock.
    ''' </summary>
    Private NewsFetchedVersion As Integer = 0


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The saved grid layout is applied before providers are loaded, and loading providers can
        ' trigger the first fetch.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdNews)
        LoadProviders()
    End Sub

    Public Sub LoadProviders()

        ' The file is plain text of comma-separated entries, each of the form Name##URL. Line
        ' breaks are removed first, so entries may span lines. Without the file the list stays
        ' empty.
        If File.Exists(ConfigPath & "\NewsProviders.dll") Then
            Dim SR As New StreamReader(ConfigPath & "\NewsProviders.dll")
            Dim Strdata As String = Trim(SR.ReadToEnd)
            SR.Dispose()
            Dim NewsProviders As String() = Strdata.Replace(vbNewLine, "").Split(CChar(","))

            For i As Integer = 0 To NewsProviders.Length - 1
                Dim SplitedProvider As String() = Split(NewsProviders(i), "##", -1)
                ' Entries without a ## separator are skipped, and parts after the second are
                ' ignored. The URL goes in Tag, where CallRefreshNews reads it.
                If SplitedProvider.Length >= 2 Then
                    Dim ProviderItem As New Telerik.WinControls.UI.RadListDataItem()
                    ProviderItem.Text = SplitedProvider(0)
                    ProviderItem.Tag = SplitedProvider(1)
                    DropDownNewsProvider.Items.Add(ProviderItem)
                End If
            Next
        End If
        ' Restores the saved selection when it is in range, otherwise falls back to the first
        ' provider. For example, a saved index 3 with 2 providers gives 4 > 2, so index 0 is used.
        ' Changing the index raises SelectedIndexChanged, which starts a fetch.
        If systemSettings.vSelectedNewsProviderIndex + 1 <= DropDownNewsProvider.Items.Count Then
            Me.DropDownNewsProvider.SelectedIndex = systemSettings.vSelectedNewsProviderIndex
        ElseIf DropDownNewsProvider.Items.Count > 0 Then
            Me.DropDownNewsProvider.SelectedIndex = 0

        End If

    End Sub

    ''' <summary>
    ''' Downloads and parses one RSS feed and adds items whose titles are not yet in NewsDic. Exited
    ''' is set True when there is nothing to bind: an empty URL, or a feed whose last pubDate equals
    ''' LastNewTime. Any exception is swallowed and leaves Exited unset, so the caller still
    ''' rebinds. CallRefreshNews calls this under NewsFetchLock.
    ''' </summary>
    Public Sub RefreshNewsAccordingToItem(ByVal vURL As String, ByVal vText As String, ByRef Exited As Boolean)
        Try
            ' Returns without setting Exited while the application is shutting down.
            If finalizingSystem = True Then
                Return
            End If
            Dim url As String = vURL
            If url = "" Then
                Exited = True
                Return
            End If
            Dim request As HttpWebRequest = WebRequest.Create(url)
            Using response As HttpWebResponse = request.GetResponse()
            If response.StatusCode = HttpStatusCode.OK Then
                Dim receiveStream As Stream = response.GetResponseStream()
                Dim readStream As New StreamReader(receiveStream)

                Dim data As String = readStream.ReadToEnd()
                receiveStream.Dispose()
                readStream.Dispose()

                Dim MyXmlDoc As New XmlDocument
                ' Keeps the parser from resolving external DTDs or entities referenced by the
                ' downloaded text.
                MyXmlDoc.XmlResolver = Nothing
                ' The prefixed namespace is used only to read the summary node for one provider
                ' below.
                Dim MyXmlNamespaces As New XmlNamespaceManager(MyXmlDoc.NameTable)
                MyXmlNamespaces.AddNamespace("fxstnewsns", "http://www.fxstreet.com/syndicate/rss/namespaces/")
                MyXmlDoc.LoadXml(data)
                Dim MyNewsNodes As XmlNodeList
                MyNewsNodes = MyXmlDoc.DocumentElement.SelectNodes("/rss/channel/item")

                Dim newdate As String = ""
                If Not MyNewsNodes Is Nothing Then
                    If MyNewsNodes.Count > 0 Then
                        ' The last item's pubDate serves as a change marker for the whole feed. An
                        ' empty feed yields an empty marker, which matches a freshly reset
                        ' LastNewTime, so the fetch exits without binding.
                        newdate = MyNewsNodes.Item(MyNewsNodes.Count - 1).SelectSingleNode("pubDate").InnerText
                    End If

                End If
                If LastNewTime = newdate Then

                    Exited = True
                    Return
                End If

                ' Titles are the dictionary key, so an item already seen keeps its first date,
                ' link and brief even if the feed later changes them.
                For Each XmlNewsNode As XmlNode In MyNewsNodes
                    Dim NewsTitle = XmlNewsNode.SelectSingleNode("title").InnerText
                    If NewsDic IsNot Nothing Then
                        If Not NewsDic.ContainsKey(NewsTitle) Then
                            Dim T As New News
                            T.Title = NewsTitle
                            T.DateTime = XmlNewsNode.SelectSingleNode("pubDate").InnerText
                            T.Link = XmlNewsNode.SelectSingleNode("link").InnerText
                            ' This default brief stays for providers not matched below, or when
                            ' their branch finds nothing to extract.
                            T.Brief = "Double click to see more."

                            If vText = "FXStreet" Then
                                'Get the fxstnewsns:summary node using the new namespace
                                T.Brief = XmlNewsNode.SelectSingleNode("fxstnewsns:summary", MyXmlNamespaces).InnerText
                            ElseIf vText = "DailyFX" Then
                                T.Brief = XmlNewsNode.SelectSingleNode("description").InnerText
                                T.Brief = T.Brief.Replace("<br/>", "")
                                T.Brief = T.Brief.Replace(vbLf, "")
                            ElseIf vText = "Trading Economics" Then
                                T.Brief = XmlNewsNode.SelectSingleNode("description").InnerText
                            ElseIf vText = "Most" Then
                                ' Keeps the text after the first '>' when the description contains
                                ' markup and something follows it; for example, '<img src=x>Rates
                                ' up' becomes 'Rates up'.
                                If XmlNewsNode.SelectSingleNode("description").InnerText.Contains("<") And XmlNewsNode.SelectSingleNode("description").InnerText.Contains(">") And (XmlNewsNode.SelectSingleNode("description").InnerText.IndexOf(">") + 1) < XmlNewsNode.SelectSingleNode("description").InnerText.Length() Then
                                    T.Brief = XmlNewsNode.SelectSingleNode("description").InnerText.Substring(XmlNewsNode.SelectSingleNode("description").InnerText.IndexOf(">") + 1)
                                End If

                            End If
                            NewsDic.Add(T.Title, T)
                        End If

                    End If

                Next
                ' The marker is recorded only after all items are processed, so an exception
                ' earlier keeps the old marker and the next tick tries again.
                LastNewTime = newdate

            End If
            End Using
        Catch ex As Exception
        End Try


    End Sub

    Private Sub dgrdNews_CellDoubleClick(sender As System.Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdNews.CellDoubleClick
        If e.RowIndex > -1 Then
            ' Reads the link and title from the clicked row; header rows have a negative index and
            ' are ignored.
            Dim vlink As String = CStr(dgrdNews.Rows(e.RowIndex).Cells(frmNewsColumns.Link).Value)
            Dim vtitle As String = CStr(dgrdNews.Rows(e.RowIndex).Cells(frmNewsColumns.Title).Value)
            frmNewsBrowser.WebBrowserNews.Navigate(vlink)
            frmNewsBrowser.Text = vtitle
            If frmNewsBrowser.Visible = False Then
                ' The browser window is shown, owned by the main form, only when hidden; later
                ' double clicks just navigate it.
                frmNewsBrowser.Show(frmMDI)
            End If
        End If

    End Sub

    Private Sub DropDownNewsProvider_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownNewsProvider.SelectedIndexChanged
        ' The next fetch clears the cache and LastNewTime so the new provider's list replaces the old one.
        systemSettings.vSelectedNewsProviderIndex = Me.DropDownNewsProvider.SelectedIndex
        ' Threads started before this increment carry a lower version and are discarded once a
        ' newer fetch has run.
        NewsProviderVersion += 1

        CallRefreshNews()
    End Sub

    Public Sub CallRefreshNews()
        Try
            ' Without the shared dictionary or binding source there is nowhere to put results, so
            ' no thread is started.
            If NewsDic Is Nothing Or NewsBindingSource Is Nothing Then
                Return
            End If
            'Call RefreshNews as a Sub to improve performance by an asynchronous call through threading
            Dim CurrentProviderURL As String = ""
            Dim CurrentProviderTitle As String = ""
            ' The selection is read here on the calling UI thread and passed to the worker as
            ' plain strings, so the worker never touches the control.
            If DropDownNewsProvider.SelectedItem IsNot Nothing Then
                CurrentProviderURL = CStr(DropDownNewsProvider.SelectedItem.Tag)
                CurrentProviderTitle = DropDownNewsProvider.SelectedItem.Text
            End If
            ' Captured now so the worker knows which provider selection it belongs to.
            Dim ProviderVersion As Integer = NewsProviderVersion
            Dim t As Thread = New Thread(
                Sub()

                    Dim Exited As Boolean
                    SyncLock NewsFetchLock
                        ' A stale request means a fetch for a later provider already ran. For
                        ' example, switching twice quickly gives versions 1 and 2. If the version
                        ' 2 thread takes the lock first, the version 1 thread finds 1 < 2 and
                        ' exits without fetching or binding.
                        If ProviderVersion < NewsFetchedVersion Then
                            Exited = True
                        Else
                            ' The first fetch for a new provider empties the old provider's items
                            ' and change marker before loading.
                            If ProviderVersion > NewsFetchedVersion Then
                                If NewsDic IsNot Nothing Then
                                    NewsDic.Clear()
                                End If
                                LastNewTime = String.Empty
                                NewsFetchedVersion = ProviderVersion
                            End If
                            RefreshNewsAccordingToItem(CurrentProviderURL, CurrentProviderTitle, Exited)
                        End If
                    End SyncLock
                    ' Grid binding runs on the main form's thread (the grid has no handle while the
                    ' panel is hidden) and is skipped when the fetch reported Exited.
                    Application.OpenForms("frmMDI").InvokeIfRequired(
                        Sub()
                            If Not Exited Then
                                BindNewsGridView()
                            End If
                        End Sub)

                End Sub)
            ' A background thread, so pending fetches do not keep the process alive on exit.
            t.IsBackground = True
            t.Start()
        Catch ex As Exception
            AddLog("Exception on CallRefreshNews", General.LogType_Enum._Error, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fires every 60000 ms, which is one minute. Each tick starts its own thread; the threads
    ''' fetch one at a time under NewsFetchLock.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        Try
            CallRefreshNews()
        Catch ex As Exception
            AddLog("Exception on RefreshTimer_Tick", General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Public Sub SaveLayout()
        Try
            ' Save errors are ignored, so a failed layout write never interrupts the caller.
            Dim vPathLayout As String = cLayoutsURLS.NewsLayout

            dgrdNews.SaveLayout(vPathLayout)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub LoadLayout()
        Try
            Dim vPathLayout As String = cLayoutsURLS.NewsLayout

            ' Loads only an existing layout, so designer defaults apply on first run; errors are
            ' ignored.
            If File.Exists(vPathLayout) Then
                dgrdNews.LoadLayout(vPathLayout)

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgrdNews_ContextMenuOpening(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdNews.ContextMenuOpening
        ' Replaces the grid's built-in context menu with the form's own menu.
        e.ContextMenu = RadContextMenuNews.DropDown
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdNews, My.Resources.GeneralStrings.News)
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub

    Private Sub ShowColumnChooser()
        ' The chooser is shown only when hidden, so repeated clicks do not reopen it.
        dgrdNews.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
        dgrdNews.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.News
        If Not dgrdNews.ColumnChooser.Visible() Then
            dgrdNews.ColumnChooser.Show(Me)
        End If
    End Sub

    Private Sub dgrdNews_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles dgrdNews.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right clicks show the same menu at the click point within the grid.
            RadContextMenuNews.Show(dgrdNews, e.X, e.Y)
        End If
    End Sub

    Private Sub RadMenuItemExportXLSX_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdNews, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdNews, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdNews, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdNews, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")
    End Sub

    Private Sub dgrdNews_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dgrdNews.KeyDown
        AutoSizeColumns(dgrdNews, e)
        ' Keeps the menu check mark in step with whether the grid fills its width after
        ' AutoSizeColumns runs.
        RadMenuItemAutoArrange.IsChecked = dgrdNews.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemAutoArrange.Click
        ' Nothing is passed here because there is no key event; the check mark is then refreshed
        ' the same way as on a key press.
        AutoSizeColumns(dgrdNews, Nothing)
        RadMenuItemAutoArrange.IsChecked = dgrdNews.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
    End Sub

End Class
