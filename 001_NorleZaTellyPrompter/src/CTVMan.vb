Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Threading
Imports Microsoft.Win32
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Checksum
''' <summary>
''' Central coordinator: owns the channel collection, favourites and the shared programme table, and
''' moves programme data between the download threads, the zipped cache file and the parser, while
''' also reading and writing the XML settings file.
''' </summary>
Friend Class CTVMan
    Friend AllChannels As CChannelCollection
    Friend Favourites As CFavouriteCollection
    Friend SearchFavourite As CFavourite
    Friend StatusFormObj As StatusForm
    ''' <summary>
    ''' Highest version number reported by the update feed, kept between runs in Settings.dat;
    ''' CheckForUpdates compares it with CurrentVersion.
    ''' </summary>
    Friend LatestVersion As Integer
    ''' <summary>
    ''' Saved as "yyyy-MM-dd" by SaveSettings, so any time-of-day part is lost when settings are
    ''' reloaded.
    ''' </summary>
    Friend LastStartupNotification As DateTime
    Friend HelpObj As CHelp
    Friend StartingUp As Boolean
    ''' <summary>
    ''' When True, LoadProgrammes does not show the status form before downloading.
    ''' </summary>
    Friend NotifyMode As Boolean
    ''' <summary>
    ''' One table holding parsed rows for every channel; LoadProgrammes_FromDisk clears and refills
    ''' it on each successful open of the cache file.
    ''' </summary>
    Friend Programmes As DataTable
    ''' <summary>
    ''' Keyed by form name or an explicit key; each key is later written as an XML element name
    ''' under WindowPositions.
    ''' </summary>
    Private WindowPositions As New Dictionary(Of String, CWindowPos)
    ''' <summary>
    ''' These defaults stay in force until LoadSettings finds a settings file and replaces them.
    ''' </summary>
    Friend settingsNotify As Boolean = False
    Friend settingsNotificationDays As Integer = 7
    Friend settingsNotifyIncludeDescriptions As Boolean = True
    Friend settingsNotifyIncludeFinished As Boolean = False
    Friend settingsNotifyDoNotNotifyIfNothingFound As Boolean = False
    Friend settingsNotifyOncePerDay As Boolean = False
    '
    Private myMainForm As MainForm
    ''' <summary>
    ''' Field positions within one tilde-separated programme record; there are 23 fields (0 to 22),
    ''' and the parser needs at least 23 before it builds a row.
    ''' </summary>
    Private Const ELEMENT_Title As Integer = 0
    Private Const ELEMENT_SubTitle As Integer = 1
    Private Const ELEMENT_Episode As Integer = 2
    Private Const ELEMENT_Year As Integer = 3
    Private Const ELEMENT_Director As Integer = 4
    Private Const ELEMENT_Cast As Integer = 5
    Private Const ELEMENT_Premiere As Integer = 6
    Private Const ELEMENT_Film As Integer = 7
    Private Const ELEMENT_Repeat As Integer = 8
    Private Const ELEMENT_Subtitles As Integer = 9
    Private Const ELEMENT_Widescreen As Integer = 10
    Private Const ELEMENT_NewSeries As Integer = 11
    Private Const ELEMENT_DeafSigned As Integer = 12
    Private Const ELEMENT_BlackAndWhite As Integer = 13
    Private Const ELEMENT_StarRating As Integer = 14
    Private Const ELEMENT_Certificate As Integer = 15
    Private Const ELEMENT_Genre As Integer = 16
    Private Const ELEMENT_Description As Integer = 17
    Private Const ELEMENT_Choice As Integer = 18
    Private Const ELEMENT_Date As Integer = 19
    Private Const ELEMENT_Start As Integer = 20
    Private Const ELEMENT_Stop As Integer = 21
    Private Const ELEMENT_Duration As Integer = 22
    '
    Sub New(ByVal MainForm As MainForm)
        ' The programme table is built with the same schema that GetFavourites later uses for its
        ' result table.
        myMainForm = MainForm
        AllChannels = New CChannelCollection(Me)
        Favourites = New CFavouriteCollection
        Favourites.LoadFavourites()
        Programmes = CreateProgrammeDataTable()
    End Sub
    '
    Public ReadOnly Property CurrentVersion() As Integer
        Get
            Dim objVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location)
            Return objVersion.ProductPrivatePart
        End Get
    End Property
    '
    Public Function CheckForUpdates() As Boolean
        '
        If LatestVersion > CurrentVersion Then
            Return True
        End If
        '
        Dim objZIP As ZipFile = Nothing
        Try
            StatusFormObj.Show()
            StatusFormObj.SetStatusText("Checking for software updates...")
            '
            Dim strArgs As String = "?Mode=versioncheck&Version=" & CurrentVersion
            ' The request carries the current version in its query string; a Nothing result ends
            ' the check with False, and the Finally block still hides the status form.
            objZIP = HttpModule.HttpGetZipStream("http://www.norleza.com/windows/files/tellyprompter/TellyPrompterInfo3.zdat" & strArgs, StatusFormObj)
            If objZIP Is Nothing Then Return False
            Dim index As Integer
            Dim strStream As String
            ' Only the first non-directory entry is read; Exit For stops the scan after it, so any
            ' further entries are ignored.
            For index = 0 To objZIP.Count - 1
                Dim entry As ZipEntry = objZIP(index)
                If Not entry.IsDirectory Then
                    Using ms As New MemoryStream
                        objZIP.GetInputStream(index).CopyTo(ms)
                        strStream = UTF8Encoding.UTF8.GetString(ms.ToArray())
                    End Using
                    Exit For
                End If
            Next
            ' If no file entry was found, strStream stays Nothing and Len gives 0, so nothing is
            ' parsed or saved and the method still returns True.
            If Len(strStream) > 0 Then
                Dim objDoc As New XmlDocument
                objDoc.LoadXml(strStream)
                Dim objNode As XmlElement = objDoc.SelectSingleNode("/TellyPrompter/Info/LatestVersion")
                If Not objNode Is Nothing Then
                    ' Val gives 0 for text that does not start with a number, and leaves
                    ' LatestVersion at that value.
                    LatestVersion = Val(objNode.InnerText)
                End If
                ' The new LatestVersion is saved right away, so the shortcut at the top of this
                ' method applies on later calls. True here means the check finished, not that an
                ' update exists; the caller compares the versions.
                SaveSettings()
            End If
            '
            Return True
            '
        Catch ex As Exception
            ' Any failure, including an XML parse error, ends up here, shows the message and
            ' returns False.
            MsgBox("TellyPrompter was unable to retrieve update information from the internet." & vbCrLf & _
                   "The internet request failed with the following error message:" & vbCrLf & vbCrLf & _
                   ex.Message & vbCrLf & vbCrLf & _
                   "Please check your internet connection and try again.", MsgBoxStyle.Exclamation)
            Return False
        Finally
            StatusFormObj.Hide()
            If Not objZIP Is Nothing Then objZIP.Close()
        End Try
    End Function
    '
    Public Function LoadProgrammes(ByVal ForceDownload As Boolean, Optional ByVal EmptyChannelsOnly As Boolean = False) As Boolean
        ' Decides between the cached file and a fresh download: without channels it returns False;
        ' otherwise it downloads when forced, when Programmes.dat is missing, or when the file is
        ' older than today.
        Try
            '
            Dim strPath As String = GetFileLocation("Programmes.dat")
            '
            If AllChannels.Count = 0 Then
                Return False
            End If
            '
            Dim strResult As String = ""
            '
            If Not ForceDownload Then
                If Not File.Exists(strPath) Then GoTo Download
                ' Today is midnight of the current day, so a file written at 23:59 yesterday
                ' counts as out of date and is downloaded again.
                If File.GetLastWriteTime(strPath) < Today Then GoTo Download
                '
                GoTo DoFromDisk
            End If
            '
Download:   ' The file is out of date. 
            ' Get the latest information
            If Me.Programmes.Rows.Count = 0 Then LoadProgrammes_FromDisk()
            ' The status form is shown only outside notify mode, after the optional preload from
            ' the existing cache.
            If Not NotifyMode Then
                StatusFormObj.Show()
                StatusFormObj.SetStatusText("Retrieving programme information...")
            End If
            ' The download rewrites Programmes.dat, and the reload that follows repopulates the
            ' table; the reload's result is what this method returns.
            LoadProgrammes_Download(EmptyChannelsOnly)
            '
            Dim result As Boolean = LoadProgrammes_FromDisk()
            ' In development mode only, lists each selected, supported, non-new channel that still
            ' has no programme rows after the reload.
            If DevMode() Then
                Dim objChannel As CChannel
                For Each objChannel In AllChannels
                    If objChannel.Selected Then
                        If objChannel.IsSupported Then
                            If Not objChannel.IsNew Then
                                If objChannel.Programmes.Rows.Count = 0 Then
                                    strResult &= vbCrLf & "Channel " & objChannel.Id & " (" & objChannel.Name & ") has no programmes available"
                                End If
                            End If
                        End If
                    End If
                Next
                If Len(strResult) > 0 Then MsgBox(strResult, MsgBoxStyle.Information)
            End If
            Return result
            '
DoFromDisk: ' This is snappy
            ' Cache path: no network access; the rows come straight from the zipped file.
            Return LoadProgrammes_FromDisk()
            '
        Catch ex As Exception
            MsgBox("TellyPrompter was unable to retrieve update information from the internet." & vbCrLf & _
                   "The internet request failed with the following error message:" & vbCrLf & vbCrLf & _
                   ex.ToString & vbCrLf & vbCrLf & _
                   "Please check your internet connection and try again.", MsgBoxStyle.Exclamation)
            Return False
        Finally
            ' Runs on every exit, including the no-channel return and the cache path, so the
            ' status form is always hidden afterwards.
            StatusFormObj.Hide()
        End Try
    End Function
    '
    Private Function LoadProgrammes_FromDisk() As Boolean
        ' Programmes.dat is a zip with one entry per channel, named by channel id; each entry's
        ' text is kept raw on the channel and parsed into the shared table.
        Dim fs As FileStream = Nothing
        Dim zipInputStream As ZipInputStream = Nothing
        Try
            '
            Dim strPath As String = GetFileLocation("Programmes.dat")

            ' A missing file returns False before the table is cleared, so existing rows survive.
            If Not File.Exists(strPath) Then Return False
            fs = New FileStream(strPath, FileMode.Open)
            zipInputStream = New ZipInputStream(fs)
            ' Clearing first makes a reload replace rows instead of appending duplicates.
            Programmes.Rows.Clear()
            Do
                Dim entry As ZipEntry = zipInputStream.GetNextEntry
                If entry Is Nothing Then Exit Do
                If Not entry.IsDirectory Then
                    ' The buffer is sized from the entry's recorded size, which CompressString
                    ' sets explicitly; a size of 0 gives an empty array.
                    Dim data(entry.Size - 1) As Byte
                    ICSharpCode.SharpZipLib.Core.StreamUtils.ReadFully(zipInputStream, data)
                    Dim strContent As String = UTF8Encoding.UTF8.GetString(data)
                    ' Entry names match channel ids, as written by CompressString; entries for ids
                    ' the collection does not know are skipped.
                    Dim strChannelId As String = Path.GetFileNameWithoutExtension(entry.Name)
                    Dim objChannel As CChannel = AllChannels.Item(strChannelId)
                    If Not objChannel Is Nothing Then
                        objChannel.RawProgrammeData = strContent
                        LoadProgrammes_ParseData(objChannel, strContent)
                    End If
                End If
            Loop
            '
            Return True
            '
        Catch ex As Exception
            MsgBox("TellyPrompter was unable to process the downloaded programme data." & vbCrLf & _
                   "The processing request failed with the following error message:" & vbCrLf & vbCrLf & _
                   ex.ToString, MsgBoxStyle.Exclamation)
            Return False
        Finally
            If Not fs Is Nothing Then fs.Dispose()
            If Not zipInputStream Is Nothing Then zipInputStream.Dispose()
        End Try
    End Function
    '
    Private Sub LoadProgrammes_Download(ByVal EmptyChannelsOnly As Boolean)
        ' Marks each channel's download state, then runs a polling loop that starts at most one
        ' new download thread per pass, with at most 20 in progress, and pumps window messages
        ' between passes.
        Dim fs As FileStream = Nothing
        Dim zipOutStream As ZipOutputStream = Nothing
        '
        Try
            '
            Dim objChannel As CChannel
            For Each objChannel In AllChannels
                If Not objChannel.Selected Then
                    objChannel.DownloadState = CChannel.DownloadStates.Finished
                Else
                    ' With EmptyChannelsOnly, selected channels that already have rows are marked
                    ' Finished, so only empty ones are fetched again.
                    If Not EmptyChannelsOnly Then
                        objChannel.DownloadState = CChannel.DownloadStates.NotStarted
                    Else
                        If objChannel.Programmes.Rows.Count = 0 Then
                            objChannel.DownloadState = CChannel.DownloadStates.NotStarted
                        Else
                            objChannel.DownloadState = CChannel.DownloadStates.Finished
                        End If
                    End If
                End If
            Next
            GoTo Check_Download
Next_Download:
            ' When fewer than 20 downloads are running, the first selected NotStarted channel is
            ' started; setting InProgress before the thread starts keeps the next pass from
            ' picking it again.
            If AllChannels.CountDownloads(CChannel.DownloadStates.InProgress) < 20 Then
                For Each objChannel In AllChannels
                    If objChannel.Selected AndAlso objChannel.DownloadState = CChannel.DownloadStates.NotStarted Then
                        objChannel.DownloadState = CChannel.DownloadStates.InProgress
                        ' Each channel downloads on its own thread; this loop advances only
                        ' through the state changes those threads make.
                        Dim objThread As New Thread(AddressOf objChannel.DownloadProgrammes)
                        objThread.Start()
                        GoTo Bottom
                    End If
                Next
            End If
Bottom:
            ' DoEvents keeps the UI responsive while polling; progress is shown as finished
            ' downloads against selected channels.
            Application.DoEvents()
            StatusFormObj.SetProgress(AllChannels.CountDownloads(CChannel.DownloadStates.Finished), AllChannels.CountSelected)
Check_Download:
            ' Loops while not every selected channel is Finished and none has Failed; for example,
            ' 5 selected, 3 finished and 0 failed goes back for another pass, while a single
            ' failure ends the loop.
            If AllChannels.CountDownloads(CChannel.DownloadStates.Finished) <> AllChannels.CountSelected AndAlso AllChannels.CountDownloads(CChannel.DownloadStates.Failed) <= 0 Then GoTo Next_Download
            ' Downloads already started finish before the file is written.
            Do While AllChannels.CountDownloads(CChannel.DownloadStates.InProgress) > 0
                Application.DoEvents()
            Loop
            '
            fs = File.Create(GetFileLocation("Programmes.tmp"))
            zipOutStream = New ZipOutputStream(fs)
            For Each objChannel In AllChannels
                If objChannel.Selected Then
                    ' Selected channels without an RTID are left out of the archive, so they get
                    ' no data on the following reload.
                    If Len(objChannel.RTID) = 0 Then
                        If DevMode() Then MsgBox("Channel with id '" & objChannel.Id & "' has no RTID")
                    Else
                        ' The entry is named by channel id and holds whatever raw data the channel
                        ' has, which may be empty.
                        CompressString(zipOutStream, objChannel.Id, objChannel.RawProgrammeData)
                    End If
                End If
            Next
            ' Finish completes the zip directory, and Close releases the file so it can be moved.
            zipOutStream.Finish()
            zipOutStream.Close()
            ' The old file is deleted first because File.Move fails if the destination already
            ' exists.
            If File.Exists(GetFileLocation("Programmes.dat")) Then File.Delete(GetFileLocation("Programmes.dat"))
            File.Move(GetFileLocation("Programmes.tmp"), GetFileLocation("Programmes.dat"))
        Finally
            If Not zipOutStream Is Nothing Then zipOutStream.Dispose()
            If Not fs Is Nothing Then fs.Dispose()
        End Try
    End Sub
    '
    Private Sub CompressString(ByVal zip As ZipOutputStream, ByVal EntryFilename As String, ByVal data As String)
        ' Writes one string as a single zip entry at the maximum compression level; the size and
        ' CRC are set from the UTF-8 bytes before writing, so "abc" gives Size 3.
        If data Is Nothing Then data = ""
        Dim bytes() As Byte = UTF8Encoding.UTF8.GetBytes(data)
        Dim crc As New Crc32
        ' The level is set again for each entry; it applies to the entries that follow.
        zip.SetLevel(9)
        Dim ze As New ZipEntry(EntryFilename)
        ze.DateTime = DateTime.Now
        ze.Size = bytes.Length
        crc.Reset()
        crc.Update(bytes)
        ze.Crc = crc.Value
        zip.PutNextEntry(ze)
        zip.Write(bytes, 0, bytes.Length)
    End Sub
    '
    Private Sub LoadProgrammes_ParseData(ByVal channel As CChannel, ByVal content As String)
        '
        Dim aryLines() As String = Split(content, vbCrLf)
        ' Records are CRLF-separated lines of 23 tilde-separated fields; lines before the first
        ' tilde are treated as a header. Empty content yields no rows.
        If Len(content) = 0 Then Exit Sub
        '
        Dim blnFoundData As Boolean
        Dim index As Integer = 0
        Do
            '
            Dim line As String = aryLines(index)
            ' The first blank line ends parsing for this channel, including the empty element left
            ' by a trailing CRLF.
            If Len(line) = 0 Then Exit Do
            '
            If Left(line, 5) = "<?xml" Then Exit Sub
            '
            If Not blnFoundData AndAlso InStr(line, "~") = 0 Then
                index += 1
            Else
                Dim aryElements() As String = Split(line, "~")
                ' A record broken across lines is rejoined without the line break until it has 23
                ' fields; for example, a line with 10 fields plus one with 14 merges the adjoining
                ' fields and gives 23.
                While aryElements.Length < 23 AndAlso index <> UBound(aryLines)
                    index += 1
                    line &= aryLines(index)
                    aryElements = Split(line, "~")
                End While
                ' A record that is still short when the content runs out stops this channel's
                ' parsing.
                If aryElements.Length < 23 Then
                    Exit Sub
                End If
                '
                Dim objRow As DataRow = Programmes.NewRow
                '
                objRow("Channel") = channel.Id
                objRow("Title") = aryElements(ELEMENT_Title)
                Dim strSubtitle As String = aryElements(ELEMENT_SubTitle)
                ' The episode text is appended directly to the subtitle, with no separator.
                If Len(aryElements(ELEMENT_Episode)) > 0 Then strSubtitle &= aryElements(ELEMENT_Episode)
                objRow("Subtitle") = strSubtitle
                '
                Dim strDescription As String = aryElements(ELEMENT_Description)
                ' Example: premiere and new series both true, year 1999 and rating 4 turn "Drama."
                ' into "NEW SERIES: PREMIERE: Drama. (1999) Rating: 4/5.".
                If LCase(aryElements(ELEMENT_Premiere)) = "true" Then strDescription = "PREMIERE: " & strDescription
                If LCase(aryElements(ELEMENT_NewSeries)) = "true" Then strDescription = "NEW SERIES: " & strDescription
                If Len(aryElements(ELEMENT_Year)) > 0 Then strDescription &= " (" & aryElements(ELEMENT_Year) & ")"
                If Len(aryElements(ELEMENT_StarRating)) > 0 Then strDescription &= " Rating: " & aryElements(ELEMENT_StarRating) & "/5."
                If Len(aryElements(ELEMENT_Certificate)) > 0 Then strDescription &= " (Certificate " & aryElements(ELEMENT_Certificate) & ")"
                If LCase(aryElements(ELEMENT_Repeat)) = "true" Then strDescription &= " (Repeat)"
                If LCase(aryElements(ELEMENT_Widescreen)) = "true" Then strDescription &= " (WS)"
                If LCase(aryElements(ELEMENT_Subtitles)) = "true" Then strDescription &= " (Subtitles)"
                objRow("Description") = strDescription
                '
                objRow("Type") = aryElements(ELEMENT_Genre)
                ' The Repeat column is typed String, so the Boolean is stored as "True" or
                ' "False".
                objRow("Repeat") = (LCase(aryElements(ELEMENT_Repeat)) = "true")
                '
                ' Get the date and time
                If aryElements(ELEMENT_Date) Like "##/##/####" AndAlso aryElements(ELEMENT_Start) Like "##:##" Then
                    Dim dtm As DateTime = DateTime.ParseExact(aryElements(ELEMENT_Date) & " " & aryElements(ELEMENT_Start), _
                                                              "dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture)
                    objRow("Start") = dtm
                    ' Example: start 21:30 with duration 45 gives end 22:15; a non-numeric
                    ' duration makes CInt throw, which LoadProgrammes_FromDisk's handler catches.
                    objRow("End") = dtm.AddMinutes(CInt(aryElements(ELEMENT_Duration)))
                    '
                    ' If the date is more than a week away, stop processing this channel since the
                    ' programmes are not sequential
                    If dtm > Today.AddDays(7) Then
                        Exit Do
                    End If
                    Programmes.Rows.Add(objRow)
                End If
                ' index moves past the last line joined into this record.
                index += 1
                blnFoundData = True
            End If
        Loop While index <= UBound(aryLines)
    End Sub
    '
    Public Function GetFavourites(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal ShowSearchResults As Boolean, ByVal IncludeNonNotifications As Boolean) As DataTable
        ' Gathers rows from each selected channel whose start falls in the range, filtered by
        ' either the favourites or the search favourite, copies their values into a table with the
        ' programme schema, and returns it sorted by start.
        Dim tbl As DataTable = CreateProgrammeDataTable()
        Dim objChannel As CChannel
        For Each objChannel In AllChannels
            If objChannel.Selected Then
                Dim objRow As DataRow
                For Each objRow In objChannel.Programmes.Rows
                    ' The range is half-open: a programme starting exactly at endDate is excluded.
                    If CDate(objRow("Start")) >= startDate And CDate(objRow("Start")) < endDate Then
                        If Not ShowSearchResults Then
                            If Favourites.IsFavourite(objRow, IncludeNonNotifications) Then
                                ' ItemArray copying relies on both tables having the same column
                                ' order, which comes from CreateProgrammeDataTable.
                                tbl.Rows.Add(objRow.ItemArray)
                            End If
                        ElseIf SearchFavourite.IsFavourite(objRow) Then
                            tbl.Rows.Add(objRow.ItemArray)
                        End If
                    End If
                Next
            End If
        Next
        tbl.DefaultView.Sort = "Start"
        ' ToTable materialises the sorted view, because setting Sort alone does not reorder the
        ' underlying rows.
        Return tbl.DefaultView.ToTable()
    End Function
    '
    Public Shared Function CreateProgrammeDataTable() As DataTable
        ' Column order matters, since rows are copied between tables by ItemArray; InfoURL and
        ' Flags are not filled by the parser here.
        Dim tbl As New DataTable
        tbl.Columns.Add("Title", GetType(String))
        tbl.Columns.Add("Subtitle", GetType(String))
        tbl.Columns.Add("Description", GetType(String))
        tbl.Columns.Add("Start", GetType(DateTime))
        tbl.Columns.Add("End", GetType(DateTime))
        tbl.Columns.Add("InfoURL", GetType(String))
        tbl.Columns.Add("Type", GetType(String))
        tbl.Columns.Add("Flags", GetType(String))
        tbl.Columns.Add("Channel", GetType(String))
        tbl.Columns.Add("Repeat", GetType(String))
        Return tbl
    End Function
    '
    Friend Sub SaveSettings()
        ' Builds the whole settings document (Info values, channels, window positions), overwrites
        ' Settings.dat with it, and then brings the Windows Run entry in line with the Notify
        ' setting.
        Dim objDoc As New XmlDocument
        Dim objTV As XmlElement = AddXMLElement(objDoc, "TellyPrompter")
        '
        Dim objSubElement As XmlElement = AddXMLElement(objTV, "Info")
        AddXMLValue(objSubElement, "LatestVersion", LatestVersion)
        AddXMLValue(objSubElement, "CurrentPlatform", AllChannels.CurrentPlatform)
        AddXMLValue(objSubElement, "CurrentRegion", AllChannels.CurrentRegion)
        AddXMLValue(objSubElement, "IncludeOtherRegions", AllChannels.IncludeAllRegions)
        AddXMLValue(objSubElement, "LastStartupNotification", Format(LastStartupNotification, "yyyy-MM-dd"))
        '
        AddXMLValue(objSubElement, "Notify", settingsNotify)
        AddXMLValue(objSubElement, "NotifyDays", settingsNotificationDays)
        AddXMLValue(objSubElement, "NotifyDescriptions", settingsNotifyIncludeDescriptions)
        AddXMLValue(objSubElement, "NotifyFinished", settingsNotifyIncludeFinished)
        AddXMLValue(objSubElement, "NotifyIfNothing", settingsNotifyDoNotNotifyIfNothingFound)
        AddXMLValue(objSubElement, "NotifyOncePerDay", settingsNotifyOncePerDay)
        '
        AllChannels.SaveChannels(objTV)
        '
        If WindowPositions.Count > 0 Then
            objSubElement = AddXMLElement(objTV, "WindowPositions")
            For Each key As String In WindowPositions.Keys
                ' Each key becomes an element name, and LoadSettings reads those names back as
                ' keys.
                AddXMLValue(objSubElement, key, WindowPositions(key).Value)
            Next
        End If
        '
        System.IO.File.WriteAllText(GetFileLocation("Settings.dat"), objDoc.OuterXml)
        UpdateRegistry()
        '
    End Sub
    '
    Private Sub UpdateRegistry()
        ' The Run value under HKCU holds the quoted executable path plus /notify; it is rewritten
        ' only when missing or different, so a moved executable updates it.
        Dim regHKCU As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim strCmd As String = """" & Reflection.Assembly.GetExecutingAssembly.Location() & """ /notify"
        '
        Dim regKey As Microsoft.Win32.RegistryKey = regHKCU.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        If regKey Is Nothing Then regKey = regHKCU.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        If settingsNotify Then
            If regKey.GetValue("TellyPrompter") Is Nothing OrElse _
            regKey.GetValue("TellyPrompter").ToString <> strCmd Then
                regKey.SetValue("TellyPrompter", strCmd)
            End If
        Else
            ' False suppresses the error when the value does not exist.
            regKey.DeleteValue("TellyPrompter", False)
        End If
        regKey.Close()
        '
    End Sub
    '
    Friend Function SettingsFileExists() As Boolean
        Return File.Exists(GetFileLocation("Settings.dat"))
    End Function
    '
    Friend Sub LoadSettings()
        ' Without a settings file, every field keeps its default. Boolean fields are assigned from
        ' the "True"/"False" strings through Visual Basic conversion.
        Dim strSettingsPath As String = GetFileLocation("Settings.dat")
        If IO.File.Exists(strSettingsPath) Then
            Dim objDoc As New XmlDocument
            objDoc.Load(strSettingsPath)
            '
            Dim objNode As XmlElement = objDoc.SelectSingleNode("/TellyPrompter/Info")
            AllChannels.CurrentPlatform = GetXMLNodeValue(objNode, "CurrentPlatform", "")
            AllChannels.CurrentRegion = GetXMLNodeValue(objNode, "CurrentRegion", "England")
            ' A stored empty region falls back to the same default as a missing one.
            If Len(AllChannels.CurrentRegion) = 0 Then AllChannels.CurrentRegion = "England"
            AllChannels.IncludeAllRegions = GetXMLNodeValue(objNode, "IncludeOtherRegions", "False")
            LatestVersion = Val(GetXMLNodeValue(objNode, "LatestVersion", ""))
            LastStartupNotification = GetXMLNodeValueDate(objNode, "LastStartupNotification", "")
            '
            settingsNotify = GetXMLNodeValue(objNode, "Notify", "False")
            settingsNotificationDays = Val(GetXMLNodeValue(objNode, "NotifyDays", "7"))
            settingsNotifyIncludeDescriptions = GetXMLNodeValue(objNode, "NotifyDescriptions", "True")
            settingsNotifyIncludeFinished = GetXMLNodeValue(objNode, "NotifyFinished", "False")
            settingsNotifyDoNotNotifyIfNothingFound = GetXMLNodeValue(objNode, "NotifyIfNothing", "False")
            settingsNotifyOncePerDay = GetXMLNodeValue(objNode, "NotifyOncePerDay", "False")
            '
            AllChannels.LoadChannels(objDoc, False)
            Dim objWindowPosition As CWindowPos
            Dim objNodes As XmlNodeList = objDoc.SelectNodes("/TellyPrompter/WindowPositions/*")
            Dim objElement As XmlElement
            For Each objElement In objNodes
                objWindowPosition = New CWindowPos
                objWindowPosition.Value = objElement.InnerText
                WindowPositions.Add(objElement.Name, objWindowPosition)
            Next
            '
            UpdateRegistry()
            '
        End If
    End Sub
    '
    Public Shared Sub LaunchBrowser(ByVal URL As String)
        ' Any error from starting the URL is silently ignored.
        Try
            Process.Start(URL)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the user picks Upgrade Now and the updater process starts; every
    ''' other outcome returns False.
    ''' </summary>
    Public Function NewVersionAvailable() As Boolean
        '
        Dim objForm As New NewVersionForm
        objForm.ShowDialog(myMainForm)
        Select Case objForm.Result
            Case NewVersionForm.ResultEnum.MoreInformation
                LaunchBrowser("http://www.norleza.com/windows/win_tellyprompter.html")
                Return False
            Case NewVersionForm.ResultEnum.UpgradeLater
                Return False
            Case NewVersionForm.ResultEnum.UpgradeNow
                Dim strAppPath As String = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
                Try
                    ' A staged TPUpdate.new replaces TPUpdate.exe by renaming the old file, moving
                    ' the new one in and deleting the old one; any failure in this is caught
                    ' below.
                    If File.Exists(Path.Combine(strAppPath, "TPUpdate.new")) Then
                        File.Move(Path.Combine(strAppPath, "TPUpdate.exe"), Path.Combine(strAppPath, "TPUpdate.old"))
                        File.Move(Path.Combine(strAppPath, "TPUpdate.new"), Path.Combine(strAppPath, "TPUpdate.exe"))
                        File.Delete(Path.Combine(strAppPath, "TPUpdate.old"))
                    End If
                    Process.Start(Path.Combine(strAppPath, "TPUpdate.exe"), "/update")
                    Return True
                Catch ex As Exception
                    MsgBox("The update process could not be started at the current time. Please try again later, or download the full installer from the www.norleza.com web site.", MsgBoxStyle.Exclamation)
                    Return False
                End Try

            Case Else
                Return False
        End Select
    End Function
    '
    Function DevMode() As Boolean
        ' True when the application folder path contains "\bin\" in any letter case, as in a build
        ' output folder such as ...\bin\Debug.
        If My.Application.Info.DirectoryPath.ToLower.Contains("\bin\") Then Return True
        Return False
    End Function
    '
    Sub StoreWindowPos(ByVal frm As Form)
        StoreWindowPos(frm.Name, frm)
    End Sub
    ''' <summary>
    ''' Replaces any earlier entry for the key; the position stays in memory until SaveSettings
    ''' writes it out.
    ''' </summary>
    Sub StoreWindowPos(ByVal Key As String, ByVal frm As Form)
        Dim objWindowPos As New CWindowPos
        If WindowPositions.ContainsKey(Key) Then WindowPositions.Remove(Key)
        WindowPositions.Add(Key, objWindowPos)
        objWindowPos.Store(frm)
    End Sub
    Sub RecallWindowPos(ByVal frm As Form)
        RecallWindowPos(frm.Name, frm)
    End Sub
    ''' <summary>
    ''' Does nothing when no position has been stored for the key.
    ''' </summary>
    Sub RecallWindowPos(ByVal Key As String, ByVal frm As Form)
        If WindowPositions.ContainsKey(Key) Then
            Dim objPos As CWindowPos = WindowPositions(Key)
            objPos.Recall(frm)
        End If
    End Sub
    '
End Class
