' Holds the program's channel list along with its platform and region lists, and keeps all three
' in step with a saved settings XML and a channel file downloaded as a zip. LoadChannels fills the
' lists from saved XML only while the collection is empty. It then calls DownloadChannels when a
' refresh is forced, any channel lacks an RTID, no channel has a region, or the last refresh is
' seven or more days old. DownloadChannels replaces platforms and regions, merges channels by Id,
' drops hidden ones, stamps lastRefresh and, when the list is not empty, asks the owning CTVMan to
' save settings. SaveChannels writes everything back in the element layout LoadChannels reads, and
' the selection, counting and Id-string methods all work on each channel's Selected flag.
Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Text

Friend Class CChannelCollection
    Inherits System.Collections.CollectionBase
    ''' <summary>
    ''' Owner handed to every CChannel created here; also supplies the status form, run modes,
    ''' version and settings save used by the download.
    ''' </summary>
    Private myTVMan As CTVMan
    Public CurrentPlatform As String = "Terrestrial"
    Public Platforms As New CPlatformsCollection()
    Public CurrentRegion As String = "England"
    Public IncludeAllRegions As Boolean = False
    Public Regions As New CRegionsCollection()
    ''' <summary>
    ''' Date of the last successful download. LoadChannels reads it for the seven-day check, and
    ''' SaveChannels writes today in its place when it still holds the Date default.
    ''' </summary>
    Private lastRefresh As Date

    Friend Sub New(ByVal TVMan As CTVMan)

        myTVMan = TVMan

    End Sub

    ''' <summary>
    ''' Index -1 appends; any other value inserts at that position and shifts later items, so it
    ''' must lie between 0 and Count. Returns the same item it was given.
    ''' </summary>
    Friend Function Add(ByVal Item As CChannel, Optional ByVal Index As Integer = -1) As CChannel

        If Index = -1 Then
            List.Add(Item)
        Else
            List.Insert(Index, Item)
        End If

        Add = Item

    End Function

    Public Sub Remove(ByVal Item As CChannel)

        List.Remove(Item)

    End Sub

    ''' <summary>
    ''' Linear, case-insensitive search on Id where the first match wins. When nothing matches, the
    ''' implicit return value stays Nothing, which DownloadChannels relies on to detect channels it
    ''' has not seen.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal ChannelId As String) As CChannel
        Get
            For Each channel As CChannel In Me
                If UCase(channel.Id) = UCase(ChannelId) Then
                    Item = channel
                    Exit For
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Positional access through the underlying list; an index outside 0 to Count-1 throws.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As CChannel
        Get
            Return CType(List(Index), CChannel)
        End Get
        Set(ByVal Value As CChannel)
            List(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Same case-insensitive first-match search as the Id indexer, keyed on RTID. Returns Nothing
    ''' when absent, which the channels.dat report uses to spot unknown RTIDs.
    ''' </summary>
    Public ReadOnly Property ItemByRTID(ByVal RTID As String) As CChannel
        Get
            For Each channel As CChannel In Me
                If UCase(channel.RTID) = UCase(RTID) Then
                    ItemByRTID = channel
                    Exit For
                End If
            Next
        End Get
    End Property

    Public Function CountSelected() As Integer
        Dim channel As CChannel
        For Each channel In Me
            If channel.Selected Then CountSelected += 1
        Next
    End Function

    ''' <summary>
    ''' Only selected channels in the given state are counted; unselected channels are ignored
    ''' whatever their state.
    ''' </summary>
    Public Function CountDownloads(ByVal State As CChannel.DownloadStates) As Integer
        Dim channel As CChannel
        For Each channel In Me
            If channel.Selected AndAlso channel.DownloadState = State Then CountDownloads += 1
        Next
    End Function

    ''' <summary>
    ''' Only TV channels are touched, and radio selection is left as it is. A TV channel ends up
    ''' selected exactly when it is Active and has a channel number under the platform name, so each
    ''' call replaces any earlier TV selection.
    ''' </summary>
    Public Sub SelectTVChannelsForPlatform(ByVal Platform As String)
        Dim channel As CChannel
        For Each channel In Me
            If channel.Type = CChannel.ChannelType.TV Then
                If Not (channel.ChannelNumbers.Item(Platform) Is Nothing) AndAlso channel.Active Then
                    channel.Selected = True
                Else
                    channel.Selected = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of SelectTVChannelsForPlatform for radio channels; TV selection is left unchanged.
    ''' </summary>
    Public Sub SelectRadioChannelsForPlatform(ByVal Platform As String)
        Dim channel As CChannel
        For Each channel In Me
            If channel.Type = CChannel.ChannelType.Radio Then
                If Not (channel.ChannelNumbers.Item(Platform) Is Nothing) AndAlso channel.Active Then
                    channel.Selected = True
                Else
                    channel.Selected = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Joins the Ids of selected channels with commas in list order, with no trailing comma, and
    ''' returns an empty string when nothing is selected.
    ''' </summary>
    Public Function GetSelectedChannelIds() As String
        Dim channel As CChannel
        Dim s As New StringBuilder
        For Each channel In Me
            If channel.Selected Then
                If s.Length > 0 Then s.Append(",")
                s.Append(channel.Id)
            End If
        Next
        GetSelectedChannelIds = s.ToString
    End Function

    ''' <summary>
    ''' Same format as GetSelectedChannelIds, but over every channel whether selected or not.
    ''' </summary>
    Public Function GetAllChannelIds() As String
        Dim channel As CChannel
        Dim s As New StringBuilder
        For Each channel In Me
            If s.Length > 0 Then s.Append(",")
            s.Append(channel.Id)
        Next
        GetAllChannelIds = s.ToString
    End Function

    ''' <summary>
    ''' Bubble sort on the selected ids. A radio channel always moves after a TV channel,
    ''' whatever the names or numbers. Channels of the same type sort by Name or by
    ''' ActiveChannelNumber. A zero channel number is never swapped on number, so such a channel
    ''' keeps its place among its neighbours. Example by number with TV A(5), radio B, TV C(2):
    ''' the first pass gives A,C,B, the second gives C,A,B, and the third makes no swap.
    ''' </summary>
    Public Function GetSortedChannelIDs(ByVal SortByName As Boolean) As String
        Dim swapped As Boolean, doSwap As Boolean, n As Integer, t As String
        Dim s As New StringBuilder
        ' With nothing selected, splitting the empty string gives one empty element, the pass loop
        ' runs zero times, and the result is again an empty string.
        Dim Arr() As String = GetSelectedChannelIds.Split(","c)
        Do
            ' Each pass is assumed final and any swap clears the flag, so the loop ends after the
            ' first pass that makes no swap.
            swapped = True
            For n = 0 To UBound(Arr) - 1
                doSwap = False
                ' Every comparison looks both Ids up again through the linear Id indexer, so a
                ' pass scans the list several times per adjacent pair.
                If Item(Arr(n + 1)).Type = CChannel.ChannelType.TV AndAlso Item(Arr(n)).Type = CChannel.ChannelType.Radio Then
                    doSwap = True
                ElseIf Item(Arr(n + 1)).Type = Item(Arr(n)).Type Then
                    If SortByName Then
                        ' Equal names never swap, so ties keep their selection order.
                        If Item(Arr(n + 1)).Name < Item(Arr(n)).Name Then doSwap = True
                    Else
                        If Item(Arr(n + 1)).ActiveChannelNumber < Item(Arr(n)).ActiveChannelNumber AndAlso Item(Arr(n)).ActiveChannelNumber <> 0 AndAlso Item(Arr(n + 1)).ActiveChannelNumber <> 0 Then doSwap = True
                    End If
                End If
                If doSwap Then
                    t = Arr(n)
                    Arr(n) = Arr(n + 1)
                    Arr(n + 1) = t
                    swapped = False
                End If
            Next
        Loop Until swapped
        ' Rejoins the sorted Ids in the same comma format as GetSelectedChannelIds.
        For n = 0 To UBound(Arr)
            If n > 0 Then s.Append(",")
            s.Append(Arr(n))
        Next
        GetSortedChannelIDs = s.ToString
    End Function

    Public Function LoadChannels(ByVal xmlDoc As XmlDocument, ByVal ForceDownload As Boolean) As Boolean
        Dim downloaded As Boolean
        Try
            ' Saved XML is parsed only when the list is empty. On later calls the existing
            ' channels and lastRefresh are kept, and only the download check below runs.
            If Count = 0 Then
                'Load platforms
                Dim xmlPlatform As XmlElement, xmlChannelNumber As XmlElement
                Dim xmlRegion As XmlElement, xmlChannel As XmlElement, xmlChannels As XmlElement
                Dim Channel As CChannel, Platform As CPlatform, Region As CRegion
                Platforms.Clear()
                ' These absolute paths need the document element to be TellyPrompter, holding the
                ' Platforms, Regions and Channels elements that SaveChannels writes.
                For Each xmlPlatform In xmlDoc.SelectNodes("/TellyPrompter/Platforms/Platform")
                    Platform = New CPlatform
                    Platform.Name = GetXMLNodeValue(xmlPlatform, "Name", "")
                    Platform.TypeString = GetXMLNodeValue(xmlPlatform, "Type", "")
                    Platforms.Add(Platform)
                Next

                'Load regions
                Regions.Clear()
                For Each xmlRegion In xmlDoc.SelectNodes("/TellyPrompter/Regions/Region")
                    Region = New CRegion
                    Region.Name = GetXMLNodeValue(xmlRegion, "Name", "")
                    Regions.Add(Region)
                Next

                'Load channels
                xmlChannels = CType(xmlDoc.SelectSingleNode("/TellyPrompter/Channels"), XmlElement)
                ' A missing LastRefresh falls back to today, which counts as fresh for the
                ' seven-day check.
                lastRefresh = CDate(GetXMLNodeValue(xmlChannels, "LastRefresh", Format(Today, "yyyy-MM-dd")))
                For Each xmlChannel In xmlDoc.SelectNodes("/TellyPrompter/Channels/Channel")
                    Channel = New CChannel(myTVMan)
                    Channel.Id = GetXMLNodeValue(xmlChannel, "Id", "")
                    Channel.RTID = GetXMLNodeValue(xmlChannel, "RTID", "")
                    Channel.Name = GetXMLNodeValue(xmlChannel, "Name", "")
                    Channel.Description = GetXMLNodeValue(xmlChannel, "Description", "")
                    Channel.LogoURL = GetXMLNodeValue(xmlChannel, "LogoURL", "")
                    Channel.HomeURL = GetXMLNodeValue(xmlChannel, "HomeURL", "")
                    Channel.TypeString = GetXMLNodeValue(xmlChannel, "Type", "")
                    Channel.Region = GetXMLNodeValue(xmlChannel, "Region", "")
                    Channel.Category = GetXMLNodeValue(xmlChannel, "Category", "")
                    ' A missing Selected gives "", which is not "0", so the channel loads as
                    ' selected. SaveChannels writes "-1" or "0", and "-1" also reads back as
                    ' selected.
                    Channel.Selected = GetXMLNodeValue(xmlChannel, "Selected", "") <> "0"
                    ' Unlike Selected, a missing New element falls back to "0", so the channel
                    ' loads as not new.
                    Channel.IsNew = GetXMLNodeValue(xmlChannel, "New", "0") <> "0"

                    Channel.ChannelNumbers.Clear()
                    ' Each child of ChannelNumbers becomes one entry, keyed by its element name
                    ' and valued by its text; the platform selectors look these up by platform
                    ' name.
                    For Each xmlChannelNumber In xmlChannel.SelectNodes("ChannelNumbers/*")
                        Channel.ChannelNumbers.Add(xmlChannelNumber.Name, xmlChannelNumber.InnerText)
                    Next
                    ' A channel with an empty Id is dropped, since Id is the key for every lookup
                    ' and for the selected-Id strings.
                    If Len(Channel.Id) > 0 Then
                        Add(Channel)
                    End If
                Next
            End If

            'Download new channel lists from the internet if we don't have any RTIDs yet
            'or if regions haven't been stored yet
            'or if our existing list is more than 7 days old
            If ForceDownload OrElse Not (RTIDsPresent AndAlso _
                    RegionsPresent AndAlso _
                    lastRefresh > Today.AddDays(-7)) Then
                ' RTIDsPresent is True for an empty list but RegionsPresent is False, so an empty
                ' list always downloads. With today the 10th, a refresh dated the 3rd fails the
                ' lastRefresh > 3rd test and downloads, while one dated the 4th does not.
                downloaded = Me.DownloadChannels("auto")
            End If
            ' Returns False both when no download was needed and when the download failed.
            LoadChannels = downloaded
        Catch ex As Exception
            'There was a problem with the saved xml - for the time being just exit the sub
            'and the program will default to the hardcoded list of channel numbers
            LoadChannels = False
        End Try
    End Function

    ''' <summary>
    ''' Adds Platforms, Regions and Channels as children of xmlRoot. That root must be the
    ''' TellyPrompter element for LoadChannels' absolute paths to find them again.
    ''' </summary>
    Public Sub SaveChannels(ByVal xmlRoot As XmlElement)
        Dim channel As CChannel
        Dim xmlChannels As XmlElement, xmlChannel As XmlElement, xmlRegion As XmlElement, xmlChannelNumbers As XmlElement
        Dim xmlRegions As XmlElement, xmlPlatforms As XmlElement, xmlPlatform As XmlElement
        Dim Entry As DictionaryEntry
        Dim Platform As CPlatform, Region As CRegion

        xmlPlatforms = AddXMLElement(xmlRoot, "Platforms")
        For Each Platform In Platforms
            xmlPlatform = AddXMLElement(xmlPlatforms, "Platform")
            AddXMLValue(xmlPlatform, "Name", Platform.Name)
            AddXMLValue(xmlPlatform, "Type", Platform.Type.ToString)
        Next

        xmlRegions = AddXMLElement(xmlRoot, "Regions")
        For Each Region In Regions
            xmlRegion = AddXMLElement(xmlRegions, "Region")
            AddXMLValue(xmlRegion, "Name", Region.Name)
        Next

        xmlChannels = AddXMLElement(xmlRoot, "Channels")
        For Each channel In Me
            xmlChannel = AddXMLElement(xmlChannels, "Channel")
            AddXMLValue(xmlChannel, "Id", channel.Id)
            AddXMLValue(xmlChannel, "Name", channel.Name)
            AddXMLValue(xmlChannel, "RTID", channel.RTID)
            AddXMLValue(xmlChannel, "Description", channel.Description)
            AddXMLValue(xmlChannel, "LogoURL", channel.LogoURL)
            AddXMLValue(xmlChannel, "HomeURL", channel.HomeURL)
            AddXMLValue(xmlChannel, "Type", channel.Type.ToString)
            AddXMLValue(xmlChannel, "Region", channel.Region)
            AddXMLValue(xmlChannel, "Category", channel.Category)
            ' CInt(True) is -1, so the Selected and New flags are stored as "-1" or "0", and
            ' loading treats anything but "0" as true.
            AddXMLValue(xmlChannel, "Selected", CStr(CInt(channel.Selected)))
            AddXMLValue(xmlChannel, "New", CStr(CInt(channel.IsNew)))
            xmlChannelNumbers = AddXMLElement(xmlChannel, "ChannelNumbers")
            For Each Entry In channel.ChannelNumbers
                ' Each key is used as the element name, matching how LoadChannels reads the
                ' numbers back by element name.
                AddXMLValue(xmlChannelNumbers, Entry.Key.ToString, Entry.Value.ToString)
            Next
        Next
        ' Comparing a Date with Nothing tests for the default value, so a list that was never
        ' loaded or downloaded is stamped with today.
        If lastRefresh = Nothing Then lastRefresh = Today
        ' LastRefresh goes inside Channels after the Channel elements, which is where LoadChannels
        ' reads it from.
        AddXMLValue(xmlChannels, "LastRefresh", Format(lastRefresh, "yyyy-MM-dd"))
    End Sub

    Public Function DownloadChannels(ByVal channelMode As String) As Boolean
        'This routine is used to pick up any new channels from Radio Times.
        'ChannelMode is either 'auto' or 'manual'.  If it's auto and the Channel XML exists, it should just quietly
        'download any new channels without confirming with the user.  If it's manual, it should
        'do a full reset of the list of channels.
        Dim xmlText As String
        Try
            ' No status form is shown in notify mode. The Finally block still hides it on every
            ' exit, including the early Return False paths.
            If Not myTVMan.NotifyMode Then
                myTVMan.StatusFormObj.Show()
                myTVMan.StatusFormObj.SetStatusText("Retrieving channel information...")
            End If

            ' During startup, errors in this block are swallowed and False is returned, leaving
            ' lastRefresh as it was. Otherwise they are rethrown to the outer
            ' Catch, which shows the message and returns False.
            Try
                Dim xmlDoc As XmlDocument
                Dim xmlPlatform As XmlElement, xmlRegion As XmlElement, xmlChannel As XmlElement, xmlChannelNumber As XmlElement
                Dim channelName As String, xmlLatestVersion As XmlElement, i As Integer
                Dim channel As CChannel
                Dim Platform As CPlatform, Region As CRegion
                Dim refreshDate As Date, queryString As String

                queryString = "?Mode=" & channelMode & "&Version=" & myTVMan.CurrentVersion
                Dim zipFile As ICSharpCode.SharpZipLib.Zip.ZipFile = HttpGetZipStream("http://www.norleza.com/windows/files/tellyprompter/TellyPrompterInfo3.zdat" & queryString, myTVMan.StatusFormObj)
                refreshDate = Now()
                ' A Nothing result ends the call with False before anything is cleared, so the
                ' lists and lastRefresh stay as they were.
                If zipFile Is Nothing Then Return False

                ' Only the first non-directory entry is read and decoded as UTF-8; any later
                ' entries are ignored.
                For i = 0 To CInt(zipFile.Count) - 1
                    Dim zipEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry = zipFile.EntryByIndex(i)
                    If Not zipEntry.IsDirectory Then
                        Dim zipStream As System.IO.Stream = zipFile.GetInputStream(i)
                        Using contentStream As New System.IO.MemoryStream()
                            zipStream.CopyTo(contentStream)
                            xmlText = System.Text.Encoding.UTF8.GetString(contentStream.ToArray())
                        End Using
                        Exit For
                    End If
                Next

                ' When the archive has no file entry, xmlText is still Nothing with a length of 0,
                ' so this also covers that case. The message is skipped during startup.
                If Len(xmlText) = 0 Then
                    If Not myTVMan.StartingUp Then
                        MsgBox("Couldn't retrieve any channel data from the programme server. Please try again later.", MsgBoxStyle.Exclamation)
                    End If
                    Return False
                End If

                xmlDoc = New XmlDocument
                ' With no resolver, the parser does not fetch external DTDs or entities named in
                ' the downloaded text.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.LoadXml(xmlText)

                'Load platforms
                Platforms.Clear()
                ' Platforms and regions are replaced wholesale from the download, whereas channels
                ' below are merged into the existing list.
                For Each xmlPlatform In xmlDoc.SelectNodes("/TellyPrompter/Platforms/Platform")
                    Platform = New CPlatform
                    Platform.Name = GetXMLNodeValue(xmlPlatform, "Name", "")
                    Platform.TypeString = GetXMLNodeValue(xmlPlatform, "Type", "")
                    Platforms.Add(Platform)
                Next

                'Load regions
                Regions.Clear()
                For Each xmlRegion In xmlDoc.SelectNodes("/TellyPrompter/Regions/Region")
                    Region = New CRegion
                    Region.Name = GetXMLNodeValue(xmlRegion, "Name", "")
                    Regions.Add(Region)
                Next

                'Load channels
                For Each xmlChannel In xmlDoc.SelectNodes("/TellyPrompter/Channels/Channel")
                    channelName = GetXMLNodeValue(xmlChannel, "Id", "")
                    ' Existing channels are matched case-insensitively by Id and keep their
                    ' Selected and IsNew flags. Unknown Ids are appended at the end, flagged new
                    ' and unselected.
                    channel = Item(channelName)
                    If channel Is Nothing Then
                        'New channel
                        channel = New CChannel(myTVMan)
                        channel.Id = channelName
                        channel.IsNew = True
                        channel.Selected = False
                        Add(channel)
                    End If
                    ' All remaining fields and the channel numbers are overwritten from the
                    ' download, using an empty default where the element gives nothing.
                    channel.Name = GetXMLNodeValue(xmlChannel, "Name", "")
                    channel.Description = GetXMLNodeValue(xmlChannel, "Description", "")
                    channel.RTID = GetXMLNodeValue(xmlChannel, "RTID", "")
                    channel.LogoURL = GetXMLNodeValue(xmlChannel, "LogoURL", "")
                    channel.HomeURL = GetXMLNodeValue(xmlChannel, "HomeURL", "")
                    channel.TypeString = GetXMLNodeValue(xmlChannel, "Type", "")
                    channel.Region = GetXMLNodeValue(xmlChannel, "Region", "")
                    channel.Category = GetXMLNodeValue(xmlChannel, "Category", "")

                    channel.ChannelNumbers.Clear()
                    For Each xmlChannelNumber In xmlChannel.SelectNodes("ChannelNumbers/*")
                        channel.ChannelNumbers.Add(xmlChannelNumber.Name, xmlChannelNumber.InnerText)
                    Next

                    ' Only channels present in this download are marked here: supported unless
                    ' Hidden is "1". Local channels absent from the download keep whatever
                    ' IsSupported value they already had.
                    channel.IsSupported = True
                    If GetXMLNodeValue(xmlChannel, "Hidden", "") = "1" Then channel.IsSupported = False

                Next

                'Store the latest version the server knows about
                xmlLatestVersion = CType(xmlDoc.SelectSingleNode("/TellyPrompter/Info/LatestVersion"), XmlElement)
                If Not xmlLatestVersion Is Nothing Then
                    ' Val reads only a leading number, so non-numeric text stores 0.
                    myTVMan.LatestVersion = CInt(Val(xmlLatestVersion.InnerText))
                End If

                If myTVMan.DevMode Then
                    ' The developer report runs before hidden channels are removed, and it looks
                    ' only at supported ones.
                    DownloadChannels_NotifyChanges()
                End If

                'Delete all unsupported channels
                For i = Count - 1 To 0 Step -1
                    ' The loop runs backwards so RemoveAt never shifts an index still to be
                    ' visited; removing index 3 of 5 leaves indexes 0 to 2 unchanged.
                    If Not Item(i).IsSupported Then RemoveAt(i)
                Next
            Catch ex As Exception
                If Not myTVMan.StartingUp Then
                    'Allow the exception to propagate
                    'This might be where the user has loaded TellyPrompter.EXE without -notify or -quiet on the command line.
                    Throw
                End If
                'Otherwise just quietly ignore the problem.  The channels list will either
                'be populated with the hard coded list, or left empty.
                Return False
            End Try
            ' Reached only when the inner block completed, so a failed or empty download never
            ' advances the refresh date.
            lastRefresh = Today

            ' An empty list is never saved, but lastRefresh has already been updated in memory.
            If Count > 0 Then
                'Only save XML if the downloaded list is valid
                myTVMan.SaveSettings()
            End If

            ' On the outer Catch path the return value stays at its default False after the
            ' message is shown.
            DownloadChannels = True
        Catch ex As Exception
            MsgBox("TellyPrompter was unable to retrieve update an updated channel list from the internet." & vbCrLf & _
                   "The internet request failed with the following error message:" & vbCrLf & vbCrLf & _
                   ex.Message & vbCrLf & vbCrLf & _
                   "Please check your internet connection and try again.", MsgBoxStyle.Exclamation)
        Finally
            myTVMan.StatusFormObj.Hide()
        End Try
    End Function

    ''' <summary>
    ''' Compares the supported channels against the channels.dat list of RTID|Name lines. The
    ''' findings are joined into one text, copied to the clipboard and shown, and nothing appears
    ''' when there are no findings.
    ''' </summary>
    Public Sub DownloadChannels_NotifyChanges()
        Dim channel As CChannel
        Dim line As String
        Dim channelsDat As String = HttpGetString("http://xmltv.radiotimes.com/xmltv/channels.dat")
        ' These three replacements reduce CRLF, lone CR and lone LF to one CRLF each. Wrapping the
        ' text in CRLF lets every line, first and last included, be matched as CRLF followed by
        ' its content.
        channelsDat = Replace(channelsDat, vbCrLf, vbLf)
        channelsDat = Replace(channelsDat, vbCr, vbLf)
        channelsDat = Replace(channelsDat, vbLf, vbCrLf)
        channelsDat = vbCrLf & channelsDat & vbCrLf
        ' report starts as Nothing, which concatenation treats as empty and Len counts as 0; each
        ' finding is prefixed with CRLF.
        Dim report As String

        For Each channel In Me
            ' A channel passes when some line starts with its RTID, a bar and its name, ignoring
            ' case. For example, RTID 92 with name "News" matches "92|News" and also "92|News
            ' Extra", since only the start of the line is compared.
            If channel.IsSupported AndAlso InStr(channelsDat, vbCrLf & channel.RTID & "|" & channel.Name, CompareMethod.Text) = 0 Then
                report = report & vbCrLf & "Channel " & channel.Id & " (" & channel.Name & ", rtid = " & channel.RTID & ") no longer appears in channels.dat"
            End If
        Next

        For Each line In Split(channelsDat, vbCrLf)
            ' A line with a bar counts as new when no channel has its first field as RTID, unless
            ' it ends in "+1" or "+1.5". Blank lines from the added CRLFs fail the length test.
            If Len(line) > 0 AndAlso InStr(line, "|") > 0 AndAlso ItemByRTID(Split(line, "|")(0)) Is Nothing AndAlso Not line.EndsWith("+1") AndAlso Not line.EndsWith("+1.5") Then
                report = report & vbCrLf & "New RT channel found: " & line
            End If
        Next

        For Each channel In Me
            ' A supported channel with no channel numbers can never be picked by the platform
            ' selectors, so it is reported.
            If channel.IsSupported AndAlso channel.ChannelNumbers.Count = 0 Then
                report = report & vbCrLf & "Channel " & channel.Id & " (" & channel.Name & ") has no channel numbers"
            End If
        Next

        If Len(report) > 0 Then
            Clipboard.Clear()
            Clipboard.SetText(report)
            MsgBox("TellyPrompter channel update:" & vbCrLf & report, MsgBoxStyle.Information)
        End If
    End Sub

    Public ReadOnly Property RTIDsPresent() As Boolean
        Get
            Dim channel As CChannel
            For Each channel In Me
                ' Returns True only when every channel has an RTID, which also makes it True for
                ' an empty list.
                If Len(channel.RTID) = 0 Then Return False
            Next
            Return True
        End Get
    End Property

    Public ReadOnly Property RegionsPresent() As Boolean
        Get
            Dim channel As CChannel
            For Each channel In Me
                ' Returns True as soon as one channel has a region; an empty list gives False.
                If Len(channel.Region) > 0 Then Return True
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property NewChannelsFound() As Boolean
        Get
            Dim channel As CChannel
            For Each channel In Me
                ' A new channel that is not Active does not count.
                If channel.IsNew AndAlso channel.Active Then Return True
            Next
            Return False
        End Get
    End Property

    Public Sub ClearNewStatus()
        Dim channel As CChannel
        For Each channel In Me
            ' Clears the flag on every channel, active or not, so a later SaveChannels stores "0"
            ' for each.
            channel.IsNew = False
        Next
    End Sub
End Class
