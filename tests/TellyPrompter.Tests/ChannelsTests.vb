Imports System.Xml

''' <summary>
''' The channel list: CChannel and its collection, channel selection and the refreshes.
''' </summary>
Public Class ChannelsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for every test and disposes it afterwards, so each
    ''' test starts from the setup done here and ends with the main window closed.
    ''' </summary>
    Public Sub New()
        UseServer()
        Configure()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
    End Sub

    ''' <summary>
    ''' Four saved channels, each covering a separate case. Radio Four has a number only on
    ''' DigitalRadio. ITV Wales is in the Wales region, unselected and marked New. BBC One has the
    ''' lower-case type "tv" and no Selected element. Film Four has no channel numbers at all. {0}
    ''' becomes the LastRefresh date.
    ''' </summary>
    Private Const SavedSettings As String =
        "<TellyPrompter><Platforms><Platform><Name>Freeview</Name><Type>TV</Type></Platform><Platform><Name>DigitalRadio</Name><Type>Radio</Type></Platform></Platforms>" &
        "<Regions><Region><Name>London</Name></Region><Region><Name>Wales</Name></Region></Regions><Channels>" &
        "<Channel><Id>radiofour</Id><RTID>110</RTID><Name>Radio Four</Name><Type>Radio</Type><Region></Region><Selected>-1</Selected><ChannelNumbers><DigitalRadio>704</DigitalRadio></ChannelNumbers></Channel>" &
        "<Channel><Id>itvwales</Id><RTID>27</RTID><Name>ITV Wales</Name><Type>TV</Type><Region>Wales</Region><Selected>0</Selected><New>-1</New><ChannelNumbers><Freeview>3</Freeview></ChannelNumbers></Channel>" &
        "<Channel><Id>bbcone</Id><RTID>92</RTID><Name>BBC One</Name><Type>tv</Type><Region></Region><ChannelNumbers><Freeview>1</Freeview></ChannelNumbers></Channel>" &
        "<Channel><Id>filmfour</Id><RTID>160</RTID><Name>Film Four</Name><Type>TV</Type><Region></Region><Selected>-1</Selected><ChannelNumbers /></Channel>" &
        "<LastRefresh>{0}</LastRefresh></Channels></TellyPrompter>"

    ''' <summary>
    ''' Fills the collection from SavedSettings with today's date as LastRefresh. Clearing first
    ''' keeps channels already held from mixing in. The assertion requires LoadChannels to return
    ''' False for this document.
    ''' </summary>
    Private Shared Function Loaded(ByVal tvMan As CTVMan) As CChannelCollection
        Dim doc As New XmlDocument
        doc.LoadXml(String.Format(SavedSettings, Format(Today, "yyyy-MM-dd")))
        tvMan.AllChannels.Clear()
        Assert.False(tvMan.AllChannels.LoadChannels(doc, False))
        Return tvMan.AllChannels
    End Function

    <Fact>
    Public Sub SavedChannels_LoadWithTheirSettings_AndSaveBackTheSame()
        Using form As New MainForm
            Dim channels As CChannelCollection = Loaded(TVManOf(form))
            Assert.Equal("radiofour,itvwales,bbcone,filmfour", channels.GetAllChannelIds)
            ' BBC One has no Selected element yet is expected among the selected, while ITV Wales,
            ' saved with 0, is not.
            Assert.Equal("radiofour,bbcone,filmfour", channels.GetSelectedChannelIds)
            Assert.True(channels("itvwales").IsNew)
            Assert.Equal(CChannel.ChannelType.Radio, channels("radiofour").Type)
            Assert.Equal(CChannel.ChannelType.TV, channels("bbcone").Type)
            Assert.Equal("704", channels("radiofour").ChannelNumbers("DigitalRadio"))

            ' Saving, clearing, loading and saving again must give identical XML, so a field that
            ' is written but not read back, or read but not written, fails here.
            Dim doc As New XmlDocument
            channels.SaveChannels(AddXMLElement(doc, "TellyPrompter"))
            Dim saved As String = doc.OuterXml
            channels.Clear()
            channels.LoadChannels(doc, False)
            Dim again As New XmlDocument
            channels.SaveChannels(AddXMLElement(again, "TellyPrompter"))
            Assert.Equal(saved, again.OuterXml)
        End Using
    End Sub

    <Fact>
    Public Sub ChannelNumbersAndSorting_PutRadioLast_AndUse9999ForAPlatformWithoutTheChannel()
        Using form As New MainForm
            Dim channels As CChannelCollection = Loaded(TVManOf(form))
            channels.CurrentPlatform = "Freeview"
            channels("itvwales").Selected = True
            ' Traced through ActiveChannelNumber on Freeview: "1" and "3" go through Val to 1 and
            ' 3. Film Four has no entries, and Radio Four has only DigitalRadio, so both lookups
            ' give Nothing and become 9999.
            Assert.Equal({1, 3, 9999, 9999}, {channels("bbcone").ActiveChannelNumber, channels("itvwales").ActiveChannelNumber, channels("filmfour").ActiveChannelNumber, channels("radiofour").ActiveChannelNumber})
            ' By number, 1 and 3 come first. The two 9999s still put the TV channel before the
            ' radio one. By name, the four fall in plain alphabetical order.
            Assert.Equal("bbcone,itvwales,filmfour,radiofour", channels.GetSortedChannelIDs(False))
            Assert.Equal("bbcone,filmfour,itvwales,radiofour", channels.GetSortedChannelIDs(True))
            ' A TV channel whose name sorts after the radio channel's still goes before it.
            channels("filmfour").Name = "Sports One"
            ' Runs the sort on another task and waits at most ten seconds, so a sort that never
            ' ends fails this test instead of hanging the run.
            Dim byName = Threading.Tasks.Task.Run(Function() channels.GetSortedChannelIDs(True))
            Assert.True(byName.Wait(10000), "Sorting by name never ended")
            Assert.Equal("bbcone,itvwales,filmfour,radiofour", byName.Result)
            channels.CurrentPlatform = "DigitalRadio"
            Assert.Equal(704, channels("radiofour").ActiveChannelNumber)
        End Using
    End Sub

    <Fact>
    Public Sub RegionRules_ChannelsOfTheRegionOrNoneAreActive_NewOnesOnlyWhenAsked()
        Using form As New MainForm
            Dim channels As CChannelCollection = Loaded(TVManOf(form))
            ' Active compares regions with UCase, so "london" matches London. BBC One has an empty
            ' region and so is active in any region.
            channels.CurrentRegion = "london"
            Assert.True(channels("bbcone").Active)
            Assert.False(channels("itvwales").Active)
            channels.CurrentRegion = "WALES"
            Assert.True(channels("itvwales").Active)
            ' The default property with False ignores IsNew. With True, ITV Wales is inactive
            ' because it is still marked new.
            Assert.True(channels("itvwales")(False))
            Assert.False(channels("itvwales")(True))
            ' New channels are found only while the new ITV Wales is active. Under London it is
            ' out of region, so none are found.
            Assert.True(channels.NewChannelsFound)
            channels.CurrentRegion = "London"
            Assert.False(channels.NewChannelsFound)
            channels.IncludeAllRegions = True
            Assert.True(channels("itvwales").Active)

            channels.CurrentRegion = "London"
            channels.IncludeAllRegions = False
            ' In London, Freeview selection adds BBC One. ITV Wales is out of region and Film Four
            ' has no Freeview number. Radio Four keeps its earlier selection.
            channels.SelectTVChannelsForPlatform("Freeview")
            Assert.Equal("radiofour,bbcone", channels.GetSelectedChannelIds)
            channels("radiofour").Selected = False
            ' Radio Four was just cleared and comes back only through its DigitalRadio number.
            channels.SelectRadioChannelsForPlatform("DigitalRadio")
            Assert.Equal("radiofour,bbcone", channels.GetSelectedChannelIds)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadChannels_KeepsSavedSelections_MarksNewOnes_AndDropsHiddenAndUnlisted()
        Using form As New MainForm
            Dim tvMan As CTVMan = TVManOf(form)
            Dim channels As CChannelCollection = Loaded(tvMan)
            ' A selected channel that the downloaded list lacks; the expected IDs show it is
            ' dropped.
            channels.Add(New CChannel(tvMan) With {.Id = "gone", .RTID = "1", .Selected = True})
            ' Reset so that the later check for 300 shows the download itself set the version.
            tvMan.LatestVersion = 0
            Assert.True(channels.DownloadChannels("refresh"))
            Assert.Equal("radiofour,itvwales,bbcone,filmfour,itvlondon,newsnow", channels.GetAllChannelIds)
            Assert.Equal("radiofour,bbcone,filmfour", channels.GetSelectedChannelIds)
            ' Each flag follows the order of GetAllChannelIds. ITV Wales keeps its saved New mark,
            ' and the two channels added by the download are new.
            Assert.Equal({False, True, False, False, True, True}, channels.Cast(Of CChannel).Select(Function(c) c.IsNew))
            Assert.Equal("Freeview,Satellite,DigitalRadio", String.Join(",", channels.Platforms.Cast(Of CPlatform)))
            Assert.Equal(300, tvMan.LatestVersion)
        End Using
    End Sub

    <Fact>
    Public Sub ChannelSelection_ListsTheRegionWithNumbers_RefusesNone_AndSavesAndDownloadsTheSelection()
        Dim main As MainForm = OpenMainWindow()
        Dim rows As New List(Of String)
        WithDialogs(Sub() main.mnuView_ChannelSelection.PerformClick(),
                    Sub(form)
                        Dim selector As ChannelSelectorForm = TryCast(form, ChannelSelectorForm)
                        If selector Is Nothing Then Return
                        Dim list As ListView = selector.lvwChannels
                        ' One row per list item: name, number, platforms column and tick, with
                        ' items joined by semicolons.
                        Dim describe = Function() String.Join(";", list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text & "|" & i.SubItems(3).Text & "|" & i.Checked))
                        rows.Add(describe())
                        selector.chkIncludeOtherRegions.Checked = True
                        ' Two clicks on the name column; the expected rows(1) shows the list ends
                        ' in descending name order, now including ITV Wales from the other region.
                        Invoke(selector, "lvwChannels_ColumnClick", list, New ColumnClickEventArgs(0))
                        Invoke(selector, "lvwChannels_ColumnClick", list, New ColumnClickEventArgs(0))
                        rows.Add(String.Join(",", list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
                        ' Ticking none and pressing OK brings the message checked below. The
                        ' dialog stays open, since the steps after it still use the same form.
                        selector.mnuAppChannels_SelectNone.PerformClick()
                        selector.cmdOK.PerformClick()
                        list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "ITV Wales").Selected = True
                        ' Raising Opening by hand with ITV Wales selected fills the menu texts
                        ' with that channel's name and category.
                        Invoke(selector, "mnuAppChannels_Opening", selector.mnuAppChannels, New ComponentModel.CancelEventArgs)
                        rows.Add(selector.mnuAppChannels_SelectThis.Text & ";" & selector.mnuAppChannels_SelectCategory.Text & ";" & selector.mnuAppChannels_ShowWebSite.Text)
                        ' Ticks every Entertainment channel, which rows(3) shows as ITV Wales, ITV
                        ' London and BBC One.
                        selector.mnuAppChannels_SelectCategory.PerformClick()
                        rows.Add(describe())
                        selector.mnuAppChannels_ShowWebSite.PerformClick()
                        selector.cmdOK.PerformClick()
                    End Sub)
        ' Before other regions are included, ITV Wales is absent. The TV channels come first in
        ' number order, and the unselected radio channel has no Freeview number.
        Assert.StartsWith("BBC One|1|Freeview, Satellite|True;News Now|2|Freeview, Satellite|True;ITV London|3|Freeview, Satellite|True;", rows(0))
        Assert.Contains("Radio Four||DigitalRadio|False", rows(0))
        Assert.DoesNotContain("ITV Wales", rows(0))
        Assert.Equal("Radio Four,News Now,ITV Wales,ITV London,Film Four,BBC One", rows(1))
        Assert.Equal({"You must select at least one channel."}, Messages)
        Assert.Equal("Select &Only 'ITV Wales';Select All Entertainment &Channels;View The ITV Wales &Web Site", rows(2))
        ' The replacement blanks the platforms column. For example, "|Freeview, Satellite|True"
        ' becomes "||True". For "Radio Four||DigitalRadio|False" the match cannot start at the
        ' first bar, so it starts at the second, giving "Radio Four|||False".
        Assert.Equal("Radio Four|||False;News Now|2||False;ITV Wales|3||True;ITV London|3||True;Film Four|||False;BBC One|1||True", Text.RegularExpressions.Regex.Replace(rows(3), "\|[A-Za-z, ]*\|(True|False)", "||$1"))

        Dim tvMan As CTVMan = TVManOf(main)
        ' After OK the selection is applied: ITV Wales's listings are downloaded, it joins the
        ' main channel list, and its full entry is written to Settings.dat with Selected -1.
        Assert.Equal("bbcone,itvlondon,itvwales", tvMan.AllChannels.GetSelectedChannelIds)
        Assert.Equal(14, tvMan.AllChannels("itvwales").Programmes.Rows.Count)
        Assert.Contains("ITV Wales", main.lstChannel.Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Contains("<Id>itvwales</Id><Name>ITV Wales</Name><RTID>27</RTID><Description>Entertainment on TV</Description><LogoURL>http://logos.example/itvwales.png</LogoURL><HomeURL>http://www.itvwales.example/</HomeURL><Type>TV</Type><Region>Wales</Region><Category>Entertainment</Category><Selected>-1</Selected>", File.ReadAllText(GetFileLocation("Settings.dat")))
    End Sub

    <Fact>
    Public Sub RefreshChannels_OffersNewChannelsOnce_AddsTheTickedOnes_AndDropsRemovedOnes()
        ' A private copy of the server data in which Film Four is replaced by Quiz TV. Quiz TV
        ' shares ITV Wales's RTID 27, so its listings come from the same file and give the same 14
        ' rows.
        Dim data As String = CopyOfServerData()
        Dim list As String = File.ReadAllText(Path.Combine(data, "TellyPrompterInfo.xml"))
        list = Text.RegularExpressions.Regex.Replace(list, "<Channel><Id>filmfour</Id>.*?</Channel>", "<Channel><Id>quiztv</Id><RTID>27</RTID><Name>Quiz TV</Name><Type>TV</Type><Region></Region><Category>Game</Category><ChannelNumbers><Freeview>7</Freeview></ChannelNumbers></Channel>")
        File.WriteAllText(Path.Combine(data, "TellyPrompterInfo.xml"), list)
        UseServer(data)
        Dim main As MainForm = OpenMainWindow()
        Dim offered As New List(Of String)
        Dim take As Action(Of Form) =
            Sub(form)
                Dim selector As ChannelSelectorForm = TryCast(form, ChannelSelectorForm)
                If selector Is Nothing Then Return
                offered.Add(selector.lblTitle.Text & ":" & String.Join(",", selector.lvwChannels.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text)))
                selector.cmdOK.PerformClick()
            End Sub
        ' Refreshing twice must offer the new channel only once. The offer shows it already
        ' ticked, and OK adds it to the selection.
        WithDialogs(Sub() main.mnuFile_RefreshChannels.PerformClick(), take)
        WithDialogs(Sub() main.mnuFile_RefreshChannels.PerformClick(), take)
        Assert.Equal({"New channels are available for use in TellyPrompter. Please select any channels you wish to add to your selection.:Quiz TV"}, offered)
        Dim tvMan As CTVMan = TVManOf(main)
        Assert.True(tvMan.AllChannels("quiztv").Selected)
        Assert.Equal(14, tvMan.AllChannels("quiztv").Programmes.Rows.Count)
        ' Film Four left the downloaded list, so the collection lookup gives Nothing for it.
        Assert.Null(tvMan.AllChannels("filmfour"))
        Assert.Contains("Quiz TV", main.lstChannel.Items.Cast(Of Object).Select(Function(i) i.ToString))
    End Sub

    <Fact>
    Public Sub RefreshProgrammes_DownloadsTheListingsAgain()
        Dim data As String = CopyOfServerData()
        ' The listings URL for RTID 92, BBC One, ends in 92.dat, which the server answers from
        ' listings/92.txt.
        Dim listing As String = Path.Combine(data, "listings", "92.txt")
        File.WriteAllText(listing, File.ReadAllText(listing).Replace("Breakfast News", "Morning Briefing"))
        UseServer(data)
        Dim main As MainForm = OpenMainWindow()
        ' The first assertion expects the old title in the window and the second the changed one,
        ' showing that Refresh Programmes fetches the listings again.
        Assert.Equal("Breakfast News", main.lvwProgrammes.Items(1).SubItems(1).Text)
        main.mnuFile_RefreshProgrammes.PerformClick()
        Assert.Equal("Morning Briefing", main.lvwProgrammes.Items(1).SubItems(1).Text)
    End Sub
End Class
