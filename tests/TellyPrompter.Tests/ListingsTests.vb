''' <summary>
''' The listings in the main window: the list, the grid, a programme's menu and printing.
''' </summary>
Public Class ListingsTests
    Implements IDisposable

    ''' <summary>
    ''' Only the "Quiz" favourite is saved, so only "The Quiz Hour" takes the favourite tint and
    ''' appears under (Favourites).
    ''' </summary>
    Public Sub New()
        UseServer()
        Configure()
        Dim favourites As New CFavouriteCollection
        favourites.Add(New CFavourite With {.Description = "Quiz", .SearchText = "Quiz"})
        favourites.SaveFavourites()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
    End Sub

    ''' <summary>
    ''' Each row becomes "text|first subitem", with nothing after the bar for rows such as the day
    ''' header that have no subitem.
    ''' </summary>
    Private Shared Function Texts(ByVal main As MainForm) As String()
        Return main.lvwProgrammes.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & If(i.SubItems.Count > 1, i.SubItems(1).Text, "")).ToArray
    End Function

    <Fact>
    Public Sub ListView_ChannelAndDay_ListsTheProgrammesWithColoursAndTheSelectedDescription()
        Dim main As MainForm = OpenMainWindow()
        ' The selected channels appear in channel-number order, followed by the (Favourites)
        ' pseudo-channel.
        Assert.Equal({"BBC One", "News Now", "ITV London", "(Favourites)"}, main.lstChannel.Items.Cast(Of Object).Select(Function(i) i.ToString))

        main.lstChannel.SelectedIndex = 2
        main.lstDay.SelectedIndex = 1
        ' Index 2 is ITV London and day index 1 is tomorrow; the first row is a day header naming
        ' the weekday, and a programme running past midnight shows its real end time.
        Assert.Equal({Format(Today.AddDays(1), "dddd") & "|", "09:00 - 11:00|Morning Show", "19:30 - 20:00|Coronation Lane", "20:00 - 21:00|The Quiz Hour", "23:30 - 01:00|Night Owls"}, Texts(main))
        Assert.Equal("Displaying 4 programmes", main.tslblText.Text)
        Assert.Contains("src=""http://logos.example/itvlondon.png""", LastPage())
        Dim favourite As Color = Color.FromArgb(255, SystemColors.Window.R, CInt(SystemColors.Window.G * 0.8), CInt(SystemColors.Window.B * 0.6))
        ' Skip(1) passes over the header; only the third programme, The Quiz Hour, matches the
        ' saved favourite.
        Assert.Equal({False, False, True, False}, main.lvwProgrammes.Items.Cast(Of ListViewItem).Skip(1).Select(Function(i) i.BackColor = favourite))

        main.lvwProgrammes.Items(2).Selected = True
        ' The information text joins the subtitle, description and flags; the subtitle is bold and
        ' the rest is not.
        Assert.Equal("Trouble at the Mill (2/10). Drama on the cobbles. (WS)", main.rtbProgrammeInfo.Text)
        main.rtbProgrammeInfo.Select(0, 5)
        Assert.True(main.rtbProgrammeInfo.SelectionFont.Bold)
        main.rtbProgrammeInfo.Select(30, 5)
        Assert.False(main.rtbProgrammeInfo.SelectionFont.Bold)

        ' Today: the programme on now is bold and finished ones grey.
        main.lstDay.SelectedIndex = 0
        For Each item As ListViewItem In main.lvwProgrammes.Items.Cast(Of ListViewItem).Skip(1)
            Dim row As DataRow = CType(item.Tag, DataRow)
            ' A row is bold exactly when Now is inside it and grey exactly when it has ended, so
            ' the check holds whatever the time of day.
            Assert.Equal(CDate(row("Start")) <= Now AndAlso CDate(row("End")) > Now, item.Font.Bold)
            Assert.Equal(CDate(row("End")) <= Now, item.ForeColor = SystemColors.GrayText)
        Next

        main.lstDay.SelectedIndex = 7
        ' Day index 7 is the whole week, with one header row for each of its 7 days and 4
        ' programmes a day, giving 28.
        Assert.Equal(7, main.lvwProgrammes.Items.Cast(Of ListViewItem).Count(Function(i) i.Tag Is Nothing))
        Assert.Equal("Displaying 28 programmes", main.tslblText.Text)

        main.lstChannel.SelectedIndex = 1
        ' A channel without listings shows two message rows instead of programmes.
        Assert.Equal({"|No listings information is available for this channel at present.", "|Please refresh the programme data and try again."}, Texts(main))

        ' No logo without a channel; a dialog over the window leaves it hidden.
        main.lstChannel.SelectedIndex = 3
        WithDialogs(Sub() main.mnuHelp_About.PerformClick(), Sub(form) form.Close())
        Assert.False(main.webChannelLogo.Visible)
    End Sub

    <Fact>
    Public Sub ShowFavouriteProgrammes_ListsTheWeeksFavouritesWithTheirChannels()
        Dim main As MainForm = OpenMainWindow()
        main.mnuFavourites_ShowProgrammes.PerformClick()
        Assert.Equal("(Favourites)", main.lstChannel.Text)
        Assert.Equal("Whole week", main.lstDay.Text)
        Assert.Equal("Displaying 7 programmes", main.tslblText.Text)
        Assert.All(main.lvwProgrammes.Items.Cast(Of ListViewItem).Where(Function(i) i.Tag IsNot Nothing), Sub(i) Assert.Equal("ITV London: The Quiz Hour", i.SubItems(1).Text))
    End Sub

    <Fact>
    Public Sub Grid_ShowsEachChannelsProgrammesForTheDay_AndRebuildsOnDayAndSort()
        Dim main As MainForm = OpenMainWindow()
        main.mnuView_Grid.PerformClick()
        ' The grid counts today's programmes across all 3 selected channels.
        Assert.Equal("Displaying 8 programmes from 3 channels", main.tslblText.Text)
        Dim page As String = LastPage()
        ' Channel rows are 30 px apart: 21, 51 and 81.
        Assert.Contains("<div class=""Channel"" style=""top:21px;"">BBC One<br><span style=""font-size: 9px;"">(1)</span></div>", page)
        Assert.Contains("<div class=""Channel"" style=""top:51px;"">News Now<br><span style=""font-size: 9px;"">(2)</span></div>", page)
        Assert.Contains("id=""currenttime""", page)
        ' Across midnight the programme is clipped to the day: 23:30 to 24:00 is 75 px.
        Assert.Matches("<div class=""Programme ProgAlt[^""]*"" style=""left: 3675px; top:81px; width: 75px;"".*>Night Owls</div>", page)
        ' Positions work out to 150 px per hour plus 150 px, so The Quiz Hour at 20:00 starts at
        ' 3150 px and is 150 px wide.
        Assert.Matches("<div class=""Programme ProgAlt ProgFav[^""]*"" style=""left: 3150px; top:81px; width: 150px;""", page)
        ' The ampersand in the title is encoded twice, giving "&amp;amp;" in the tooltip
        ' attribute.
        Assert.Contains("title=""header=[<span style=&quot;font-size: 11pt; font-weight: bold;&quot;>Tom &amp;amp; Jerry</span><br>", page)

        main.cboGridDay.SelectedIndex = 1
        ' Tomorrow has no current-time marker and no finished programmes, and it includes the part
        ' of Night Owls after midnight.
        Assert.Equal("Displaying 9 programmes from 3 channels", main.tslblText.Text)
        page = LastPage()
        Assert.DoesNotContain("id=""currenttime""", page)
        Assert.Matches("style=""left: 150px; top:81px; width: 150px;"".*>Night Owls</div>", page)
        Assert.DoesNotContain("ProgFinished""", page)

        ' Sorting by name moves ITV London into the second row; sorting by number puts News Now
        ' back there.
        main.mnuView_SortByName.PerformClick()
        Assert.Contains("<div class=""Channel"" style=""top:51px;"">ITV London", LastPage())
        main.mnuView_SortByNumber.PerformClick()
        Assert.Contains("<div class=""Channel"" style=""top:51px;"">News Now", LastPage())
    End Sub

    <Fact>
    Public Sub ProgrammeMenu_NamesTheProgramme_CopiesIt_AndStartsAFavouriteOrSearchFromIt()
        Dim main As MainForm = OpenMainWindow()
        ' On BBC One today, item 2 is Tom & Jerry.
        main.lvwProgrammes.Items(2).Selected = True
        Invoke(main, "mnuProgramme_Opening", main.mnuProgramme, New ComponentModel.CancelEventArgs)
        ' The ampersand is doubled so the menu shows it instead of treating it as a mnemonic.
        Assert.Equal("Search for 'Tom && Jerry' in &Google...", main.mnuProgramme_GoogleSearch.Text)
        Assert.Equal("Search for 'Tom && Jerry' in &IMDB...", main.mnuProgramme_IMDBSearch.Text)
        Assert.False(main.mnuProgramme_MoreInfo.Visible)

        main.mnuProgramme_Copy.PerformClick()
        Assert.Equal("Tom & Jerry" & vbCrLf & "BBC One, " & Format(Today, "dddd d MMMM") & " at 17:00" & vbCrLf, Clipboard.GetText)

        ' The browser and mail items hand their address on; Debian's Mono cannot open one here.
        main.mnuProgramme_GoogleSearch.PerformClick()
        main.mnuProgramme_IMDBSearch.PerformClick()
        main.mnuHelp_WebSite.PerformClick()

        Dim shown As New List(Of String)
        ' Both forms open pre-filled from the selected programme, and each is confirmed with OK.
        WithDialogs(Sub()
                        main.mnuProgramme_CreateFavourite.PerformClick()
                        main.mnuProgramme_Search.PerformClick()
                    End Sub,
                    Sub(form)
                        Dim favourite As FavouriteForm = CType(form, FavouriteForm)
                        shown.Add(favourite.Text & ":" & favourite.txtSearchText.Text & ":" & favourite.txtChannels.Text)
                        favourite.cmdOK.PerformClick()
                    End Sub)
        Assert.Equal({"Add Favourite:Tom & Jerry:BBC One", "Find Programmes:Tom & Jerry:BBC One"}, shown)
        Dim saved As New CFavouriteCollection
        saved.LoadFavourites()
        Assert.Equal("Tom & Jerry", saved.Cast(Of CFavourite).Last.Description)
        ' The confirmed search replaces the list with its 7 results.
        Assert.Equal("(Search results)", main.lstChannel.Text)
        Assert.Equal("Displaying 7 programmes", main.tslblText.Text)
    End Sub

    <Fact>
    Public Sub Print_TheListBuildsAPrintablePage_TheGridIsRefused()
        Dim main As MainForm = OpenMainWindow()
        main.lstChannel.SelectedIndex = 2
        Try
            ' The printable page is written before the preview is requested, so it can still be
            ' checked after the exception.
            main.mnuFile_Print.PerformClick()
        Catch ex As NotImplementedException
            ' Mono's WebBrowser has no print preview.
        End Try
        Dim page As String = LastPage()
        Assert.Contains("<h1>ITV London</h1>", page)
        Assert.Contains("<td width=""80px"" nowrap>20:00 - 21:00</td>" & Environment.NewLine & "<td>The Quiz Hour</td>", page)

        main.mnuView_Grid.PerformClick()
        WithDialogs(Sub() main.mnuFile_Print.PerformClick())
        Assert.Equal({"Sorry, the programme grid cannot be printed."}, Messages)

        ' With no channel selected the channel list is empty, and there is nothing to print.
        main.mnuView_List.PerformClick()
        For Each channel As CChannel In TVManOf(main).AllChannels
            channel.Selected = False
        Next
        main.DisplayChannels()
        ' With every channel deselected, printing must write no new page, which the unchanged file
        ' count shows.
        Dim pages As Integer = Directory.GetFiles(PagesFolder, "*.htm").Length
        main.mnuFile_Print.PerformClick()
        Assert.Equal(pages, Directory.GetFiles(PagesFolder, "*.htm").Length)
    End Sub

    <Fact>
    Public Sub Tooltip_AndInfoText_EncodeTheTitleAndKeepTheLines()
        Dim main As MainForm = OpenMainWindow()
        Dim row As DataRow = CTVMan.CreateProgrammeDataTable.NewRow
        row("Title") = "Q&A"
        row("Subtitle") = ""
        row("Description") = "One" & vbCrLf & "Two"
        row("Start") = Today.AddHours(9)
        row("End") = Today.AddHours(10)
        row("Channel") = "bbcone"
        ' The description's line break becomes <br> in the tooltip, while the title is encoded
        ' twice.
        Assert.Equal("header=[<span style=&quot;font-size: 11pt; font-weight: bold;&quot;>Q&amp;amp;A</span><br>] body=[<b>BBC One, 09:00-10:00</b><br>One<br>Two]",
                     MainForm.DisplayProgrammeGrid_BuildTooltip(TVManOf(main).AllChannels("bbcone"), row))
        ' The plain information text keeps the description's line break out and shows only the
        ' title, channel, date and start time.
        Assert.Equal("Q&A" & vbCrLf & "BBC One, " & Format(Today, "dddd d MMMM") & " at 09:00" & vbCrLf, Invoke(main, "BuildProgrammeInfoText", row))
    End Sub
End Class
