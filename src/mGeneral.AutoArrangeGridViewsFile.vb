' Stores the grid auto-arrange settings as JSON text in a file with a .dll extension, by default
' under ConfigPath. Loading resets AutoArrangeGridViews to a new instance, replaces it with the
' file's deserialized contents when the file exists, then calls
' ApplyListsAutoSizeColumnsFilling(False, False). Saving calls BuildAutoArrangeGridviewsObject
' first, then writes the object as single-line JSON. Both methods catch all exceptions, and only
' the save logs them.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net.Http
Imports System.Reflection
Imports System.Security.Cryptography
Imports CyteTro.Classes
Imports CyteTro.Classes.DiscordWebhook
Imports log4net
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Module mGeneral

#Region "Declares"

#End Region

#Region "Functions"

    Public Sub LoadAutoArrangeGridViews(Optional ByVal LoadPath As String = "")
        Dim objStreamReader As StreamReader = Nothing
        Dim Config As String = ""
        Try
            If LoadPath = "" Then
                LoadPath = ConfigPath & "\AADGRD.dll"
            End If

            ' The reset comes before the existence check, so a missing file, or a deserialization
            ' failure, leaves a fresh instance in place of earlier settings.
            AutoArrangeGridViews = New AutoArrangeGridViews

            If Not File.Exists(LoadPath) Then Exit Sub

            objStreamReader = My.Computer.FileSystem.OpenTextFileReader(LoadPath)

            Config = objStreamReader.ReadToEnd
            objStreamReader.Close()
            objStreamReader.Dispose()

            AutoArrangeGridViews = JsonConvert.DeserializeObject(Of AutoArrangeGridViews)(Config)

            ApplyListsAutoSizeColumnsFilling(False, False)

        Catch ex As Exception
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader.Dispose()
            End If
        End Try
    End Sub

    Public Sub SaveAutoArrangeGridViews(Optional ByVal SavePath As String = "")
        Dim objStreamWriter As StreamWriter
        Dim Config As String = ""
        Try
            If SavePath = "" Then
                SavePath = ConfigPath & "\AADGRD.dll"
            End If

            ' Adds the extension when it is missing, so "C:\cfg\grids" becomes "C:\cfg\grids.dll";
            ' a path shorter than four characters makes Substring throw, and the Catch logs it.
            If Not SavePath.Substring(SavePath.Length - 4) = ".dll" Then
                SavePath &= ".dll"
            End If

            Dim file = New FileInfo(SavePath)
            If Not file.Directory.Exists Then
                Directory.CreateDirectory(file.DirectoryName)
            End If

            BuildAutoArrangeGridviewsObject()

            Config = JsonConvert.SerializeObject(AutoArrangeGridViews, Formatting.None) ' With Indentation can be looked at, but guess who wont be?

            ' False overwrites the file instead of appending to it.
            objStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            objStreamWriter.WriteLine(Config)

            objStreamWriter.Close()
            objStreamWriter.Dispose()

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

End Module
