' Shows TV listings held by the CTVMan object in one of two ways: a ListView of one channel (or
' the favourites or search results) for a day or the whole week, or an HTML grid of all channels
' for one day drawn in a WebBrowser. Picking a channel in lstChannel or a day in lstDay or
' cboGridDay leads to DisplayProgrammes, which sends the work to the list builder (with colouring
' and the channel logo) or to the grid builder. The DoNotRefreshProgrammes flag holds back those
' rebuilds while code changes several selections in a row. A programme's DataRow travels in each
' list item's Tag, or in the grid as a "channelId:rowIndex" string written by page script, and is
' parked on mnuProgramme.Tag for the context-menu actions. A once-a-minute check in the timer
' recolours the list or moves the grid's now-marker through script, and MainForm_Load restores the
' saved view from the WindowInfo string.
Imports System.Text
Imports System.Web

'''--------------------------------------------------------
''' <summary>
''' This is the TellyPrompter main display. TVMan does the donkey work.
''' </summary>
Partial Friend Class MainForm
    Implements IWindowInfo

#Region " Constants "
    ''' <summary>
    ''' These pixel sizes feed the grid's CSS, its layout arithmetic and the timer's script call, so
    ''' changing one moves the generated page and the scroll target together.
    ''' </summary>
    Const GRID_HEADERHEIGHT As Integer = 21
    ''' <summary>
    ''' The overhang is 21 + 9 = 30 px; the headers block is placed 30 px above the top and sync()
    ''' subtracts the same 30, so the two must stay equal.
    ''' </summary>
    Const GRID_HEADEROVERHANG As Integer = GRID_HEADERHEIGHT + 9
    Const GRID_ROWHEIGHT As Integer = 30
    ''' <summary>
    ''' The channel column and one hour are both 150 px, so the page width of 25 hour-widths (3750
    ''' px) holds the channel column plus 24 hours.
    ''' </summary>
    Const GRID_CHANNELWIDTH As Integer = 150
    ''' <summary>
    ''' The channels block is shifted 100 px left behind a 100 px left border, and sync() subtracts
    ''' the same 100 when the page scrolls sideways.
    ''' </summary>
    Const GRID_CHANNELOVERHANG As Integer = 100
    Const GRID_HOURWIDTH As Integer = 150
#End Region

#Region " Variables and properties "
    '''<summary>Our TellyPrompter settings and config container class 
    '''- remains agnostic from GUI</summary>
    ''' 
    Private tvMan As CTVMan

    ''' <summary>
    ''' Set true while code changes several selections one after another, so each
    ''' SelectedIndexChanged handler returns early instead of rebuilding; the caller clears it and
    ''' rebuilds once.
    ''' </summary>
    Private DoNotRefreshProgrammes As Boolean
    ''' <summary>Which view is displayed, 'List' or 'Grid'</summary>
    Private currentView As String = "List"
    ''' <summary>
    ''' Decided once by GetWebBrowserUpdateMode on the first grid build, and kept from then on.
    ''' </summary>
    Private myBrowserMode As BrowserMode = BrowserMode.Unknown

    Private Enum BrowserMode As Integer
        Unknown = 0
        File = 1
        Memory = 2
    End Enum
#End Region

#Region " Main window initialisation and forms setup "
    Public Sub New()

        MyBase.New()

        Me.InitializeComponent()

        Me.tvMan = New CTVMan(Me)
        ' While StartingUp is True, a channel with no listings shows an empty list rather than the
        ' "no listings" message, because the data may not be loaded yet.
        Me.tvMan.StartingUp = True


        Dim dayCount As Integer
        ' Adds seven dated entries, offsets 0 to 6 from today, to both day selectors, so an index
        ' in either means Today plus that many days.
        Do
            Me.lstDay.Items.Add( _
                    Format(DateAdd(DateInterval.Day, dayCount, Today), _
                           "dddd, dd MMM yyyy"))

            Me.cboGridDay.Items.Add(
                    Format(DateAdd(DateInterval.Day, dayCount, Today),
                           "dddd, dd MMM yyyy"))

            dayCount += 1
        Loop While dayCount <= 6
        ' "Whole week" becomes index 7 in lstDay only; cboGridDay has no matching entry, which
        ' lstDay_SelectedIndexChanged allows for.
        Me.lstDay.Items.Add("Whole week")
        Me.lstDay.SelectedIndex = 0
        Me.cboGridDay.SelectedIndex = 0

        With Me.lvwProgrammes
            .Columns.Clear()
            .Columns.Add("Time", 90, HorizontalAlignment.Center)
            ' 185 is the Time and Type widths, 90 + 80, plus 15 spare.
            .Columns.Add("Title", .Width - 185, HorizontalAlignment.Left)
            .Columns.Add("Type", 80, HorizontalAlignment.Left)
        End With

        Me.tvMan.StatusFormObj = New StatusForm(Me)
        Me.tvMan.HelpObj = New CHelp(Me)

        'Disable navigation for the browser controls : we don't want the grid view
        'to change contents - especially, for example, if you middle-click what you
        'think is an external link! Also disable the right-click inbuilt context menu
        'in favour of our own.
        With Me.webGridListing
            .IsWebBrowserContextMenuEnabled = False
            .AllowWebBrowserDrop = False
            .ScriptErrorsSuppressed = True
            .WebBrowserShortcutsEnabled = False
        End With
    End Sub
#End Region

#Region " Settings Form display "
    ''' <summary>
    ''' Rebuilds the channel list from the comma-separated ID string and restores the previous
    ''' selection by its display text. Clearing and reselecting fire lstChannel's
    ''' SelectedIndexChanged, so in list view the programmes are redisplayed as a side effect.
    ''' </summary>
    Friend Sub DisplayChannels()

        ' Stays empty when nothing was selected; then no channel matches below and the first entry
        ' is picked at the end.
        Dim LastChannelSelected As String
        With Me.lstChannel
            If Not (.SelectedItem Is Nothing) Then
                LastChannelSelected = .SelectedItem.ToString
            End If
            .Items.Clear()
        End With

        Dim SortedChannelIDs As String = tvMan.AllChannels.GetSortedChannelIDs(Me.mnuView_SortByName.Checked)

        ' With no selected channels the list stays empty and neither pseudo-entry is added.
        If Len(SortedChannelIDs) = 0 Then Exit Sub

        Dim channel As CChannel
        For Each channelID As String In SortedChannelIDs.Split(","c)
            channel = tvMan.AllChannels.Item(channelID)

            Dim index As Integer = lstChannel.Items.Add(channel)

            ' The previous selection is restored only once the form is showing; during startup the
            ' first-item fallback below chooses instead.
            If channel.ToString = LastChannelSelected And Me.Visible Then
                Me.lstChannel.SelectedIndex = index
            End If

        Next

        ' The pseudo-entries are plain strings, not CChannel objects; DisplayProgrammeList,
        ' PrintProgrammeList and the favourites menu find them by type and exact text, so this
        ' wording must match those checks.
        If Me.lstChannel.Items.Count > 0 Then
            Me.lstChannel.Items.Add("(Favourites)")
        End If
        ' "(Search results)" is listed only once a search has stored its criteria in
        ' tvMan.SearchFavourite, and it always comes last.
        If tvMan.SearchFavourite IsNot Nothing Then
            Me.lstChannel.Items.Add("(Search results)")
        End If

        'Select first item in list if nothing already chosen
        If Me.lstChannel.SelectedItem Is Nothing Then
            If Me.lstChannel.Items.Count > 0 Then
                Me.lstChannel.SelectedIndex = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' In list view the flag chooses between recolouring the existing rows and a full rebuild; in
    ''' grid view the flag is ignored and the whole grid page is regenerated.
    ''' </summary>
    Friend Sub DisplayProgrammes(ByVal RefreshColoursOnly As Boolean)
        If Me.pnlListView.Visible Then
            If RefreshColoursOnly = True Then
                Me.DisplayProgrammeList_ColourProgrammeItems()
            Else
                Me.DisplayProgrammeList()
            End If
        Else
            Me.DisplayProgrammeGrid()
        End If
    End Sub
    Friend Sub DisplayProgrammeList()
        'What type of programme display are we doing? One day, or whole week?
        Dim singleDate As Boolean

        Try
            ' Returns before the cursor or status text change; the Finally block still resets the
            ' cursor.
            If Me.DoNotRefreshProgrammes Then Exit Sub

            Me.currentView = "List"
            Me.tslblText.Text = "Working..."

            ' PerformClick runs mnuView_List_Click, which rebuilds only when the list panel was
            ' hidden, so this does not recurse once the list is showing.
            If Not Me.mnuView_List.Checked Then Me.mnuView_List.PerformClick()

            Me.Cursor = Cursors.WaitCursor

            Dim startDate, endDate As Date

            ' Indexes 0 to 6 are single days and index 7 is the week. Index 2 covers Today+2 00:00
            ' up to, but not including, Today+3 00:00; index 7 covers Today 00:00 to Today+7
            ' 00:00.
            If Me.lstDay.SelectedIndex <= 6 Then

                startDate = DateAdd(DateInterval.Day, Me.lstDay.SelectedIndex, Today)
                endDate = startDate.AddDays(1)
            Else
                startDate = Today
                endDate = startDate.AddDays(7)
            End If

            Me.rtbProgrammeInfo.Text = ""

            'Now display the programmes within the selected channel(s)

            If TypeOf Me.lstChannel.SelectedItem Is String _
                         AndAlso Me.lstChannel.SelectedItem.ToString = "(Favourites)" Then
                ' Favourites and search results share one builder, and the last argument picks
                ' which set tvMan returns; any other selection is a CChannel.
                DisplayProgrammeList_Favourites(startDate, endDate, False)

            ElseIf TypeOf Me.lstChannel.SelectedItem Is String _
                         AndAlso Me.lstChannel.SelectedItem.ToString = "(Search results)" Then

                DisplayProgrammeList_Favourites(startDate, endDate, True)
            Else
                DisplayProgrammeList_SelectedChannel(startDate, endDate)

                ' Only the single-channel view scrolls to the programme on air; favourites and
                ' search lists keep their scroll position.
                singleDate = True
            End If

            'Colour code: grey out programmes already finished, tint any favourites
            Me.DisplayProgrammeList_ColourProgrammeItems(singleDate)

            ' The logo page is rewritten only when the logo URL differs from the one last shown.
            Me.DisplayProgrammeList_ShowChannelLogo()

            With Me.splitListAndDescription
                ' Keeps at least 65 px for the description pane: with a split height of 500 the
                ' splitter is pulled back to at most 435.
                .Panel2MinSize = 65
                If .SplitterDistance > .Height - .Panel2MinSize Then .SplitterDistance = .Height - .Panel2MinSize
            End With

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Fills the list with the channel's programmes that start in [startDate, endDate), adding a
    ''' grey weekday header row before each new day. Programme rows carry their DataRow in Tag;
    ''' header and message rows have no Tag, which colouring, printing, the info pane and the
    ''' context menu use to skip them. The CType relies on the caller having already ruled out the
    ''' string pseudo-entries.
    ''' </summary>
    Private Sub DisplayProgrammeList_SelectedChannel(ByVal startDate As Date, ByVal endDate As Date)
        Dim selchan As CChannel = CType(Me.lstChannel.SelectedItem, CChannel)

        Dim ItemText As String
        Dim buffer As Date
        Dim progCount As Integer

        With Me.lvwProgrammes
            .Items.Clear()

            If selchan IsNot Nothing Then
                If selchan.Programmes.Rows.Count = 0 Then
                    ' The two message rows are added only after startup, once StartingUp has been
                    ' cleared in MainForm_Load.
                    If tvMan.StartingUp = False Then
                        Dim item As ListViewItem
                        item = Me.lvwProgrammes.Items.Add("")
                        item.SubItems.Add("No listings information is available for this channel at present.")
                        item = Me.lvwProgrammes.Items.Add("")
                        item.SubItems.Add("Please refresh the programme data and try again.")
                    End If
                Else
                    For Each row As DataRow In selchan.Programmes.Rows
                        'Find start dates between required start and end

                        Dim start As DateTime = CDate(row("Start"))

                        ' The range is half-open: a programme starting exactly at endDate,
                        ' midnight, belongs to the next day.
                        If start >= startDate And start < endDate Then

                            ' buffer starts as the default date, so the first row in range always
                            ' gets a header; after that a header is added whenever the day of the
                            ' month changes, e.g. 23:30 on one day then 00:05 on the next.
                            If buffer = Nothing OrElse CDate(row("Start")).Day <> buffer.Day Then
                                buffer = CDate(row("Start"))
                                Dim subitem As ListViewItem = Me.lvwProgrammes.Items.Add( _
                                        Format(buffer, "dddd"))
                                subitem.BackColor = SystemColors.InactiveCaption
                                subitem.ForeColor = SystemColors.InactiveCaptionText
                            End If

                            ' The Time column reads like "19:30 - 20:15".
                            ItemText = Format(CDate(row("Start")), "HH:mm")
                            ItemText &= " - " & Format(CDate(row("End")), "HH:mm")

                            Dim item As ListViewItem = Me.lvwProgrammes.Items.Add(ItemText)
                            item.SubItems.Add(row("Title").ToString)
                            item.SubItems.Add(row("Type").ToString)
                            ' The DataRow kept in Tag is what colouring, the info pane, the logo
                            ' and the context menu read back.
                            item.Tag = row

                            progCount += 1
                        End If
                    Next
                End If
            End If
        End With

        ' IIf adds the plural: 1 gives "Displaying 1 programme", 0 or 2 give "programmes"; day
        ' header rows are not counted.
        Me.tslblText.Text = "Displaying " & progCount & " programme" & IIf(progCount = 1, "", "s")

    End Sub
    ''' <summary>
    ''' Rows come from tvMan.GetFavourites for the range, either matching favourites or the stored
    ''' search depending on ShowSearchResults. Because programmes from many channels are mixed, each
    ''' title is prefixed with its channel's name and the same day headers as the single-channel
    ''' view are inserted.
    ''' </summary>
    Private Sub DisplayProgrammeList_Favourites(ByVal startDate As Date, ByVal endDate As Date, ByVal ShowSearchResults As Boolean)

        Dim dt As DataTable = tvMan.GetFavourites(startDate, endDate, ShowSearchResults, False)

        With Me.lvwProgrammes
            .Items.Clear()

            Dim selchan As CChannel
            Dim buffer As Date
            For Each row As DataRow In dt.Rows


                ' get start dates between required start and end
                If CDate(row("Start")) >= startDate And CDate(row("Start")) < endDate Then

                    If buffer = Nothing OrElse CDate(row("Start")).Day <> buffer.Day Then
                        buffer = CDate(row("Start"))
                        Dim subitem As ListViewItem = Me.lvwProgrammes.Items.Add( _
                                Format(buffer, "dddd"))
                        subitem.BackColor = SystemColors.InactiveCaption
                        subitem.ForeColor = SystemColors.InactiveCaptionText
                    End If

                    Dim ItemText As String = Format(CDate(row("Start")), "HH:mm")
                    ItemText &= " - " & Format(CDate(row("End")), "HH:mm")

                    Dim item As ListViewItem = Me.lvwProgrammes.Items.Add(ItemText)
                    ' The row's Channel column is looked up in AllChannels so the Title column
                    ' reads "<channel name>: <title>".
                    selchan = tvMan.AllChannels.Item(row("Channel").ToString)
                    item.SubItems.Add(selchan.Name & ": " & row("Title").ToString)
                    item.SubItems.Add(row("Type").ToString)
                    item.Tag = row
                End If
            Next
            ' The empty-set message is added only when the fetched table has no rows at all, and
            ' the status text below counts the table's rows.
            If dt.Rows.Count = 0 Then
                Dim item As ListViewItem = Me.lvwProgrammes.Items.Add("")
                If ShowSearchResults = False Then
                    item.SubItems.Add("No favourite programmes found within the selected time period.")
                Else
                    item.SubItems.Add("No search results found within the selected time period.")
                End If
            End If
        End With

        tslblText.Text = "Displaying " & dt.Rows.Count & " programme" & IIf(dt.Rows.Count = 1, "", "s")

    End Sub
    ''' <summary>
    ''' Recolours the rows already in the list without rebuilding, so the timer can call it every
    ''' minute. Rows without a DataRow Tag (day headers and messages) are skipped but still counted
    ''' in progCount, so shading and the scroll offset follow list position.
    ''' </summary>
    Private Sub DisplayProgrammeList_ColourProgrammeItems(Optional ByVal FocusCurrentProgramme As Boolean = False)
        With Me.lvwProgrammes
            ' On a white window colour (255,255,255) the alternate shade is (250,250,242): 255 ×
            ' 0.98 = 249.9 rounds to 250 and 255 × 0.95 = 242.25 rounds to 242.
            Dim altcolor As Color = Color.FromArgb(255, _
                                     CInt(SystemColors.Window.R * 0.98), _
                                     CInt(SystemColors.Window.G * 0.98), _
                                     CInt(SystemColors.Window.B * 0.95))

            ' On a white window colour the favourite tint is (255,204,153), from 255 × 0.8 and 255
            ' × 0.6.
            Dim favbackcolor As Color = Color.FromArgb(255, _
                                     SystemColors.Window.R, _
                                     CInt(SystemColors.Window.G * 0.8), _
                                     CInt(SystemColors.Window.B * 0.6))

            Dim progCount As Integer
            For Each item As ListViewItem In .Items
                progCount += 1
                Dim row As DataRow = TryCast(item.Tag, DataRow)
                If Not row Is Nothing Then


                    ' Even positions get the alternate shade; a favourite then overrides it
                    ' because its colour is set afterwards.
                    If progCount Mod 2 = 0 Then
                        item.BackColor = altcolor
                    End If


                    If tvMan.Favourites.IsFavourite(row, True) Then
                        item.BackColor = favbackcolor
                    End If

                    ' A programme is on now when Start <= Now < End; setting every other row back
                    ' to Regular lets a later call move the bold to the next programme.
                    If CDate(row("Start")) <= Now AndAlso CDate(row("End")) > Now Then
                        item.Font = New Font(item.Font, FontStyle.Bold)
                        If FocusCurrentProgramme Then
                            ' progCount is 1-based, so the current item is at index progCount - 1
                            ' and the top item is four rows above it: the 10th item (index 9) puts
                            ' index 5 at the top. Items among the first five don't scroll.
                            If progCount > 5 Then
                                .TopItem = .Items(progCount - 5)
                            End If
                        End If
                    Else
                        item.Font = New Font(item.Font, FontStyle.Regular)
                    End If

                    ' A programme whose end equals Now is grey and not bold, since the on-now test
                    ' above needs End > Now.
                    If CDate(row("End")) <= Now Then
                        item.ForeColor = SystemColors.GrayText
                    End If
                End If

            Next
        End With
    End Sub
    ''' <summary>
    ''' Shows the logo of the selected channel or, for a pseudo-entry, of the selected programme's
    ''' channel, by writing a small HTML page into webChannelLogo. PreviousURL is Static, so it
    ''' survives between calls and the page is regenerated only when the URL changes; an empty URL
    ''' hides the browser.
    ''' </summary>
    Private Sub DisplayProgrammeList_ShowChannelLogo()
        Static PreviousURL As String 'Previous logo URL

        Dim channel As CChannel
        Dim sb As New StringBuilder

        'Display channel logo
        If Me.Visible = False Then Exit Sub

        Dim NewURL As String
        If Me.lstChannel.SelectedItem IsNot Nothing AndAlso TypeOf Me.lstChannel.SelectedItem Is CChannel Then

            channel = CType(Me.lstChannel.SelectedItem, CChannel)
            NewURL = channel.LogoURL
        ElseIf Me.lstChannel.SelectedItem IsNot Nothing AndAlso Me.lvwProgrammes.SelectedItems.Count > 0 AndAlso TypeOf Me.lvwProgrammes.SelectedItems.Item(0).Tag Is DataRow Then
            channel = tvMan.AllChannels(CType(Me.lvwProgrammes.SelectedItems.Item(0).Tag, DataRow)("channel").ToString)
            NewURL = channel.LogoURL
        End If

        ' Visual Basic string comparison treats Nothing and an empty string as equal, so going
        ' from no URL to an empty URL counts as no change.
        If PreviousURL <> NewURL Then
            PreviousURL = NewURL

            If Len(NewURL) > 0 Then

                sb.AppendLine("<html>")

                sb.AppendLine("<head>")
                sb.AppendLine("<style>")
                ' The page background is the Static.gif file from the application folder, shown
                ' behind the logo image.
                sb.AppendLine("   body {background-image:url('" & IO.Path.Combine(My.Application.Info.DirectoryPath, "Static.gif") & "');}")
                sb.AppendLine("   a, img {border: none}")
                sb.AppendLine("</style>")
                sb.AppendLine("</head>")

                sb.AppendLine("<body>")
                ' The link wraps the image only when HomeURL is an absolute http or https address;
                ' clicking it is caught in webChannelLogo_Navigating and opened in the external
                ' browser.
                If IsWebUrl(channel.HomeURL) Then
                    sb.AppendLine("<a href=""" & HttpUtility.HtmlAttributeEncode(channel.HomeURL) & """>")
                End If
                ' Both URLs are attribute-encoded so a quote or '<' inside them cannot end the
                ' attribute early.
                sb.AppendLine("<img style=""position: absolute; top: 0px; left: 0px;"" src=""" & HttpUtility.HtmlAttributeEncode(NewURL) & """>")
                If IsWebUrl(channel.HomeURL) Then
                    sb.AppendLine("</a>")
                End If
                sb.AppendLine("</body>")
                sb.AppendLine("</html>")
                Me.webChannelLogo.Visible = True
                Me.webChannelLogo.DocumentText = sb.ToString
            Else
                Me.webChannelLogo.Visible = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Builds one HTML page for the day chosen in cboGridDay: fixed hour headers, a channel column,
    ''' and absolutely placed programme boxes whose left edge and width come from start time and
    ''' duration. It loads the page into webGridListing, waits for it, then for today scrolls to the
    ''' current time. Page script keeps headers and channel names pinned while scrolling, records
    ''' the hovered programme for the context menu and, on today's page only, provides update(),
    ''' which the timer calls each minute.
    ''' </summary>
    Private Sub DisplayProgrammeGrid()
        Dim sb As New System.Text.StringBuilder
        Dim allChannels() As String = {}
        Dim currentTimeAsHorizontalPosition As Double
        Dim targetTimeAsHorizontalPosition As Double
        Dim startHorizontalPosition As Double
        Dim width As Double
        Dim top As Integer
        Dim progImgClass As String
        Dim channel As CChannel
        Dim programmeCount As Integer
        Dim programmeIndex As Integer
        Dim startTime, endTime As DateTime
        Dim TVTempFile As String

        If Me.DoNotRefreshProgrammes Then Exit Sub

        Me.currentView = "Grid"
        Me.tslblText.Text = "Working..."

        'Determine update methods for web browser (File vs. Memory)
        GetWebBrowserUpdateMode()

        ' GetWebBrowserUpdateMode, called just before this, must run while webGridListing still
        ' holds the test page loaded in MainForm_Load; once the grid page replaces it the test
        ' element is gone.
        Dim SortedChannelIDs As String = tvMan.AllChannels.GetSortedChannelIDs(Me.mnuView_SortByName.Checked)
        ' With no sorted channels allChannels stays empty, and the page has headers only with a
        ' grid height of 21 px.
        If Len(SortedChannelIDs) > 0 Then
            allChannels = Split(SortedChannelIDs, ",")
        End If

        With Me.cboGridDay
            .Location = New Point(0, 0)
            .Size = New System.Drawing.Size(GRID_CHANNELWIDTH, GRID_HEADERHEIGHT)
            .Visible = False
        End With
        ' The loading label shows while the browser is hidden; the DoEvents call below lets it
        ' paint before the slow page build starts.
        With Me.lblGridLoading
            .Location = New Point(0, 0)
            .Visible = True
        End With
        Me.webGridListing.Visible = False

        Application.DoEvents()

        ' Index 2, for example, gives the window Today+2 00:00 to Today+3 00:00.
        Dim dayStartsAt As Date = Today.AddDays(Me.cboGridDay.SelectedIndex)
        Dim dayEndsAt As Date = dayStartsAt.AddDays(1)

        'Write date and data display code

        sb.AppendLine("<html>")
        sb.AppendLine("<head>")

        sb.AppendLine("<style>")
        ' 25 × 150 = 3750 px, room for the channel column and 24 hour columns.
        sb.AppendLine("   body {background-color: #ccc; border: 0px solid #ccc; width: " & GRID_HOURWIDTH * 25 & "px;}")

        'Headings
        sb.AppendLine("	h1, h2, p, div, span {font-family: 'Microsoft Sans Serif', sans-serif;}")
        sb.AppendLine("	h1 {font-size: 1.5em; margin: 0px; padding: 0px; margin-bottom: 2px;}")
        sb.AppendLine("	h2 {font-size: 1.25em; background-color: #E9DCF5; " & _
                " margin: 0px; padding: 0px; margin-bottom: 0px;}")
        sb.AppendLine("	p, div {font-size: 11px; margin: 0px; padding: 0px;}")
        sb.AppendLine("	a {color: black;}")

        'Generic setup
        sb.AppendLine("	.Content {position: absolute; top: 0px; left: 0px; width: " & GRID_HOURWIDTH * 25 & "px;}")

        'Header Display: fixed, channel name and time headers
        sb.AppendLine("	.Headers {position: absolute; z-index: 2; top: -" & GRID_HEADEROVERHANG & "px; left: 0px; " & _
                "height: " & GRID_HEADERHEIGHT & "px; width: " & GRID_HOURWIDTH * 25 & "px; " & _
                "border-top: " & GRID_HEADEROVERHANG & "px solid #aaa; background-color: #aaa;}")

        ' Each hour header is one hour wide and is placed only by its left offset, set in the loop
        ' further down.
        sb.AppendLine("	.Header {position: absolute; top: 0px; height: " & GRID_HEADERHEIGHT & "px; " & _
                "width: " & GRID_HOURWIDTH & "px; background-color: #aaa; " & _
                "border-bottom: 1px solid #666; border-left: 1px solid #888; padding-top: 3px; padding-left: 3px;}")

        'Channel Display: fixed, channel name header
        sb.AppendLine("	.Channels {position: absolute; " & _
                " z-index: 4; top: 0px; left: -" & GRID_CHANNELOVERHANG & "px; " & _
                "height: " & GRID_ROWHEIGHT * allChannels.Length + GRID_HEADERHEIGHT & "px; width: " & GRID_CHANNELWIDTH & "px; " & _
                "border-left: " & GRID_CHANNELOVERHANG & "px solid #eee; white-space: nowrap;}")
        ' Each channel cell is one row high; its top is written per channel in the loop below.
        sb.AppendLine("	.Channel {position: absolute; " & _
                "left: 0px; height: " & GRID_ROWHEIGHT & "px; width: " & GRID_CHANNELWIDTH & "px; " & _
                "background-color: #eee; font-size: 14px; padding-left: 4px; " & _
                "border: 1px solid #aaa; border-left: 1px solid #fff; border-top: 1px solid #fff; " & _
                "overflow: hidden;}")

        'Programme Grid: main grid
        sb.AppendLine("	.Progs {position: absolute; top: 0px; left: 0px; " & _
                "width: " & GRID_HOURWIDTH * 25 & "px; height: " & GRID_ROWHEIGHT * allChannels.Length + GRID_HEADERHEIGHT & "px; background-color: ButtonFace; overflow: hidden;}")
        ' Programme boxes get left, top and width inline, and these classes only set their look.
        ' At equal specificity the later rule wins, so for background ProgHighlight beats ProgFav,
        ' which beats ProgNow, which beats ProgAlt.
        sb.AppendLine("	.Programme {position: absolute; height: " & GRID_ROWHEIGHT & "px; background-color: #f4f4f4; overflow: hidden; border: 1px solid #aaa; border-top: 1px solid #fff; border-left: 1px solid #fff;}")
        sb.AppendLine("	.ProgAlt {background-color: #e8e8e8;}")
        sb.AppendLine("	.ProgFinished {color: #888; border-bottom: 1px solid #ddd; border-right: 1px solid #ddd;}")
        sb.AppendLine("	.ProgFinished A {color: #888;}")
        sb.AppendLine("	.ProgNow {font-weight: bold; background-color: #dde;}")
        sb.AppendLine("	.ProgFav {background-color: #ffaa22;}")
        sb.AppendLine("	.ProgHighlight {background-color: #acf;;}")
        ' The now-line's left uses integer division after multiplying: at 20:00, 1200 × 150 \ 60 =
        ' 3000, plus 150 gives 3150 px.
        sb.AppendLine("	.CurrentTime {position: absolute; " & _
                "z-index: 3; top: 0px; left: " & GRID_CHANNELWIDTH + CInt(Now.TimeOfDay.TotalMinutes) * GRID_HOURWIDTH \ 60 & "px; " & _
                "height: " & GRID_ROWHEIGHT * allChannels.Length + GRID_HEADERHEIGHT & "px; width: 2px; background-color: black;filter:alpha(opacity=30);}")

        sb.AppendLine("	.HourDiv {position: absolute; " & _
                "z-index: 2; top: 0px; height: " & GRID_ROWHEIGHT * allChannels.Length + GRID_HEADERHEIGHT & "px; width: 1px; background-color: black;filter:alpha(opacity=5);}")

        sb.AppendLine("</style>")

        sb.AppendLine("	<script>")
        sb.AppendLine("		function sync()")
        sb.AppendLine("		{")
        ' sync() pins the header strip and the channel column: at scroll 0 the headers sit at top
        ' -30 and the channels at left -100, their CSS starting places, and each scrolled pixel
        ' moves them the same amount so they stay at the viewport edge.
        sb.AppendLine("			var lft = document.body.scrollLeft - " & GRID_CHANNELOVERHANG & ";")
        sb.AppendLine("			var tp = document.body.scrollTop - " & GRID_HEADEROVERHANG & ";")
        sb.AppendLine("			document.getElementById(""headers"").style.top= tp;")
        sb.AppendLine("			document.getElementById(""channels"").style.left= lft;")
        sb.AppendLine("			return true;")
        sb.AppendLine("		}")

        ' highlight() adds the hover class only once and writes the programme's
        ' "channelId:rowIndex" into the hidden currentprogramme div, which
        ' webGridListing_ShowContextMenu reads back.
        sb.AppendLine("		function highlight(f, progid)")
        sb.AppendLine("		{")
        sb.AppendLine("			if (f.className.indexOf('ProgHighlight') == -1)")
        sb.AppendLine("			{")
        sb.AppendLine("				f.className += ' ProgHighlight';")
        sb.AppendLine("			}")
        sb.AppendLine("		    document.getElementById(""currentprogramme"").innerText = progid;")
        sb.AppendLine("		}")

        ' Clearing the div on mouse-out means a right-click outside any programme finds no ':' and
        ' opens no menu.
        sb.AppendLine("		function unhighlight(f)")
        sb.AppendLine("		{")
        sb.AppendLine("		    f.className = f.className.replace(/ ProgHighlight/, '');")
        sb.AppendLine("		    document.getElementById(""currentprogramme"").innerHTML = '';")
        sb.AppendLine("		}")

        sb.AppendLine("		var progelements = null;")
        sb.AppendLine("		function update(newpos)")
        sb.AppendLine("		{")
        ' update() gets a body only on today's grid; for other days it is empty, so the timer's
        ' call changes nothing.
        If dayStartsAt = Date.Today Then
            sb.AppendLine("		    var i;")
            sb.AppendLine("		    document.getElementById('currenttime').style.left = newpos;")
            sb.AppendLine("				var c = document.getElementsByTagName('div').length;")
            sb.AppendLine("		    for (i=0; i<c; i++) {")
            sb.AppendLine("		    	var z = document.getElementsByTagName('div')[i];")
            sb.AppendLine("		    	if (z.className.indexOf('Programme') >= 0)")
            sb.AppendLine("		    	{")
            ' A box counts as current while newpos is in [offsetLeft, offsetLeft + width), the
            ' same pixels written for it below.
            sb.AppendLine("		    		if (z.offsetLeft <= newpos && (z.offsetLeft + parseInt(z.style.width)) > newpos)")
            sb.AppendLine("		    		{")
            sb.AppendLine("                       if (z.className.indexOf('ProgNow') == -1)")
            sb.AppendLine("		    		    {")
            sb.AppendLine("		    			    z.className += ' ProgNow';")
            sb.AppendLine("		    		    }")
            sb.AppendLine("		    		}")
            sb.AppendLine("		    		else if (z.className.indexOf('ProgNow') >= 0)")
            sb.AppendLine("		    		{")
            sb.AppendLine("		    			z.className = z.className.replace(/ ProgNow/, '');")
            sb.AppendLine("		    		}")
            sb.AppendLine("		    	}")
            sb.AppendLine("		    }")
        End If
        sb.AppendLine("		}")
        sb.AppendLine("	</script>")

        sb.AppendLine("<script>")
        ' The embedded script resource is copied into the page, so nothing outside the page is
        ' needed in either update mode.
        sb.AppendLine(GetResourceString("boxover.js"))
        sb.AppendLine("</script>")

        sb.AppendLine("</head>")

        sb.AppendLine("<body onscroll=""sync()"">")
        sb.AppendLine("<script type=""text/javascript"">")
        sb.AppendLine("	window.onresize = sync;")
        sb.AppendLine("</script>")

        sb.AppendLine("<div class=""Content"">")

        ' Sits at top -100, off-screen, and only carries the hovered programme id; its starting
        ' text has no ':', so the context menu stays shut until a programme has been hovered.
        sb.AppendLine("<div id=""currentprogramme"" style=""position: absolute; left: 200px; top: -100px; width: 200px; height: 20px; z-index: 20;"">test</div>")

        sb.AppendLine("<div class=""Headers"" id=""headers"">")

        Dim I As Integer
        ' Hour I's header starts at I × 150 + 150, e.g. the 13:00 header at 2100 px.
        For I = 0 To 23
            startHorizontalPosition = (I * GRID_HOURWIDTH) + GRID_CHANNELWIDTH

            sb.AppendLine("<div class=""Header"" style=""left: " & startHorizontalPosition & "px;"">" & _
                        Format(I, "00") & ":00</div>")
        Next

        sb.AppendLine("</div>")

        sb.AppendLine("<div class=""Channels"" id=""channels"">")

        ' Starting at -1 gives the first channel index 0 and top 21, just under the header; the
        ' third channel gets 2 × 30 + 21 = 81.
        Dim channelCount As Integer = -1
        For Each channelID As String In allChannels
            channelCount += 1
            channel = tvMan.AllChannels.Item(channelID)

            top = channelCount * GRID_ROWHEIGHT + GRID_HEADERHEIGHT

            sb.Append("<div class=""Channel"" style=""top:" & top & "px;"">" & HttpUtility.HtmlEncode(channel.Name))
            ' A smaller second line with the channel number is added unless the number is 9999.
            If channel.ActiveChannelNumber <> 9999 Then
                sb.Append("<br><span style=""font-size: 9px;"">(" & channel.ActiveChannelNumber & ")</span>")
            End If


            sb.AppendLine("</div>")

        Next

        sb.AppendLine("</div>")

        ' The now-line div exists only on today's grid, the same condition under which update()
        ' moves it.
        If dayStartsAt = Date.Today Then
            sb.AppendLine("<div class=""CurrentTime"" id=""currenttime""></div>")
        End If

        sb.AppendLine("<div class=""Progs"">")

        channelCount = -1
        For Each channelID As String In allChannels

            channelCount += 1
            channel = tvMan.AllChannels.Item(channelID)

            top = channelCount * GRID_ROWHEIGHT + GRID_HEADERHEIGHT

            ' programmeIndex counts every row of the channel, drawn or not, so it equals the row's
            ' position in channel.Programmes.Rows; the context-menu handler indexes Rows with it.
            programmeIndex = -1
            For Each row As DataRow In channel.Programmes.Rows
                programmeIndex += 1

                startTime = CDate(row("Start"))
                endTime = CDate(row("End"))

                'Clip displayed start and end time to day, adjust pixels wide to suit

                If startTime < dayStartsAt AndAlso endTime >= dayStartsAt Then
                    ' A programme running across the start of the day is clipped: 23:30 on the
                    ' previous day to 00:30 is drawn from 00:00, 30 minutes or 75 px wide.
                    startTime = dayStartsAt
                End If

                ' A programme running past midnight is clipped too: 23:30 to 00:30 is drawn from
                ' 3675 px to 3750 px, the page's right edge. Rows wholly on another day are left
                ' unclipped and fail the range test below.
                If endTime >= dayEndsAt AndAlso startTime < dayEndsAt Then
                    endTime = dayEndsAt
                End If

                'Find programmes between required start and end
                If startTime >= dayStartsAt And endTime <= dayEndsAt Then


                    'Select vertical position and background colour classes
                    progImgClass = "Programme"

                    ' Even channel indexes get ProgAlt, so the rows are striped starting with the
                    ' first channel.
                    If channelCount Mod 2 = 0 Then
                        progImgClass &= " ProgAlt"
                    End If

                    If tvMan.Favourites.IsFavourite(row, True) Then
                        progImgClass &= " ProgFav"
                    End If

                    ' Clipped times are used here, so on another day's grid these marks follow the
                    ' drawn span; on today's grid the timer's update() later recomputes ProgNow
                    ' from pixel position.
                    If endTime < Now Then
                        progImgClass &= " ProgFinished"
                    End If

                    If startTime < Now And endTime > Now Then
                        progImgClass &= " ProgNow"
                    End If

                    'Calculate horizontal position
                    startHorizontalPosition = (CInt(startTime.TimeOfDay.TotalMinutes) * GRID_HOURWIDTH) / 60 + GRID_CHANNELWIDTH

                    ' Left is minutes into the day × 150 / 60 + 150: a 19:30 start is 1170
                    ' minutes, 2925 + 150 = 3075 px. Width is duration × 150 / 60 rounded by CInt:
                    ' 60 minutes gives 150 px, and 45 minutes gives 112.5, which rounds to even,
                    ' 112.
                    width = CInt(DateDiff(DateInterval.Minute, startTime, endTime) * GRID_HOURWIDTH / 60)

                    sb.Append("<div class=""" & progImgClass & """ style=""left: " & startHorizontalPosition & "px; top:" & top & "px; width: " & width & "px;""")


                    'Add programme details for roll-over display
                    sb.Append(" onmouseout=""unhighlight(this)"" onmouseover=""highlight(this, '" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(channel.Id & ":" & CStr(programmeIndex))) & "')""")

                    'Add meta-data to tooltip
                    sb.Append(" title=""" & DisplayProgrammeGrid_BuildTooltip(channel, row) & """")

                    ' The id above is first encoded as a JavaScript string and then as an HTML
                    ' attribute, because the browser decodes the attribute first and the script
                    ' string second. The tooltip text likewise comes already encoded for the title
                    ' attribute.
                    sb.Append(">")

                    'Create link if programme information is known
                    If IsWebUrl(row("InfoURL").ToString) Then
                        ' The title is linked only for absolute http or https InfoURLs; a click is
                        ' sent to the external browser by webGridListing_Navigating.
                        sb.AppendLine("<a href=""" & HttpUtility.HtmlAttributeEncode(row("InfoURL").ToString) & """>")
                    End If
                    sb.Append(HttpUtility.HtmlEncode(row("Title").ToString))

                    If IsWebUrl(row("InfoURL").ToString) Then sb.AppendLine("</a>")

                    sb.AppendLine("</div>")


                    ' Counts only the boxes drawn for this day, for the status text.
                    programmeCount += 1
                End If
            Next
        Next

        sb.AppendLine("</div>")
        sb.AppendLine("</div>")

        sb.AppendLine("</body>")
        sb.AppendLine("</html>")

        'Write directly to memory if it works (e.g. XP), or write to file then read
        'into memory if not (e.g. Vista)
        If myBrowserMode = BrowserMode.Memory Then
            ' The page string is loaded straight into the browser, with no file written.
            Me.webGridListing.DocumentText = sb.ToString

        Else
            ' Grid.htm is written next to the executable and the browser navigates to it; the same
            ' path is deleted at the end of this method once the page has loaded.
            TVTempFile = IO.Path.Combine(My.Application.Info.DirectoryPath, "Grid.htm")
            System.IO.File.WriteAllText(TVTempFile, sb.ToString)
            Me.webGridListing.Navigate(TVTempFile)

        End If
        Me.webGridListing.IsWebBrowserContextMenuEnabled = False

        sb.Length = 0
        ' The page must be complete before the browser is shown and before Document.Body is used
        ' for scrolling below.
        Do Until Me.webGridListing.ReadyState = WebBrowserReadyState.Complete
            Application.DoEvents()
        Loop

        Me.lblGridLoading.Visible = False
        Me.webGridListing.Visible = True
        Me.cboGridDay.Visible = True

        ' For example "Displaying 1 programme from 12 channels", with each plural chosen
        ' separately.
        Me.tslblText.Text = "Displaying " & programmeCount & " programme" & IIf(programmeCount = 1, "", "s") & " from " & allChannels.Length & " channel" & IIf(allChannels.Length = 1, "", "s")

        'Make sure in the scroll we show the current time - scroll to current time as necessary
        If dayStartsAt = Date.Today Then

            Dim TimerStarted As DateTime = Now
            ' The target centres the now-line in the view: at 20:00 with an 800 px browser, 3150 -
            ' 400 = 2750.
            targetTimeAsHorizontalPosition = GRID_CHANNELWIDTH + CInt(Now.TimeOfDay.TotalMinutes) * GRID_HOURWIDTH \ 60 _
                                                - Me.webGridListing.Width \ 2

            Do
                ' Over about 100 ms the scroll moves from 0 toward the target by elapsed ms / 100,
                ' capped at 1; after 50 ms it is halfway, 1375 px for a 2750 target.
                currentTimeAsHorizontalPosition = Now.Subtract(TimerStarted).TotalMilliseconds / 100
                If currentTimeAsHorizontalPosition > 1 Then currentTimeAsHorizontalPosition = 1

                Me.webGridListing.Document.Body.ScrollLeft = CInt(currentTimeAsHorizontalPosition * targetTimeAsHorizontalPosition)
                Application.DoEvents()
            Loop While Now.Subtract(TimerStarted).TotalMilliseconds <= 100
            ' The final assignment lands exactly on the target even when the loop's last step fell
            ' short.
            Me.webGridListing.Document.Body.ScrollLeft = CInt(targetTimeAsHorizontalPosition)
        End If

        ' TVTempFile is assigned only in File mode, the same condition as this delete.
        If myBrowserMode = BrowserMode.File Then IO.File.Delete(TVTempFile)

    End Sub

    ''' <summary>
    ''' Returns the value for a title attribute in a "header=[...] body=[...]" form: title and
    ''' optional subtitle in the header, then channel, times and description in the body. Fields are
    ''' HTML-encoded as markup, then the whole string is encoded again for the attribute. "Fish
    ''' &amp; Chips" becomes "Fish &amp;amp; Chips", then "Fish &amp;amp;amp; Chips" in the
    ''' attribute, which the browser decodes back to markup that shows "Fish &amp; Chips".
    ''' </summary>
    Friend Shared Function DisplayProgrammeGrid_BuildTooltip(ByVal channel As CChannel, ByVal programme As DataRow) As String
        'Generate tooltip content: fancy header with additional channel and time information below

        Dim sb As New System.Text.StringBuilder

        sb.Append("header=[")
        sb.Append("<span style=""font-size: 11pt; font-weight: bold;"">" & HttpUtility.HtmlEncode(programme("Title").ToString) & "</span><br>")
        If Len(programme("Subtitle").ToString) > 0 Then
            sb.Append("<span style=""font-size: 7pt; font-weight: normal;"">(" & HttpUtility.HtmlEncode(programme("Subtitle").ToString) & ")</span><br>")
        End If
        sb.Append("] body=[")
        sb.Append("<b>" & HttpUtility.HtmlEncode(channel.Name) & ", ")

        ' Times read like "19:30-20:15", without the spaces used in the list view.
        sb.Append(Format(CDate(programme("Start")), "HH:mm") & "-" & Format(CDate(programme("End")), "HH:mm") & "</b><br>")

        sb.Append(HttpUtility.HtmlEncode(programme("Description").ToString))


        sb.Append("]")
        ' Line breaks in any field become <br> before the attribute step; <br> holds no '&' or
        ' '"', so it passes through that step unchanged.
        sb.Replace(vbCrLf, "<br>")
        ' '&' must be replaced before '"'. Otherwise the '&' inside each new &quot; would itself
        ' become &amp;quot;.
        sb.Replace("&", "&amp;")
        sb.Replace("""", "&quot;")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' True only for absolute http or https URIs; empty, relative, file: and other schemes give
    ''' False, so such addresses never become links.
    ''' </summary>
    Private Shared Function IsWebUrl(ByVal url As String) As Boolean
        Dim parsed As Uri = Nothing
        Return Uri.TryCreate(url, UriKind.Absolute, parsed) AndAlso _
               (parsed.Scheme = Uri.UriSchemeHttp OrElse parsed.Scheme = Uri.UriSchemeHttps)
    End Function

    ''' <summary>
    ''' Writes directly to browser memory in order to increase speed
    ''' However needs Internet Explorer 7 or Vista with UAC disabled (probably)
    ''' If temporary file write then read is required, create this here
    ''' so we don't do unnecessary read/write/update locks
    ''' </summary>
    Private Sub GetWebBrowserUpdateMode()
        ' Runs its check only once; after the mode is known, later grid builds skip both the wait
        ' and the check.
        If myBrowserMode = BrowserMode.Unknown Then

            'Need to ensure this web page has loaded before accessing script
            Do Until Me.webGridListing.ReadyState = WebBrowserReadyState.Complete
                Application.DoEvents()
            Loop

            ' Memory mode is chosen only when the test page's jstest element reads exactly "ok";
            ' any other content selects File mode.
            If Me.webGridListing.Document.GetElementById("jstest").InnerHtml = "ok" Then
                myBrowserMode = BrowserMode.Memory
            Else
                myBrowserMode = BrowserMode.File
            End If

        End If
    End Sub
#End Region

#Region " Listing user actions "
    ''' <summary>
    ''' Turns the rows now shown in lvwProgrammes into an HTML table in the hidden webPrintHost,
    ''' waits for the load and opens the print preview. Rows without a Tag (day headers) become h2
    ''' headings; programme rows print the time and title columns but not the type.
    ''' </summary>
    Private Sub PrintProgrammeList()
        'Print currently-displayed listings page (i.e. just the channel)
        If Me.lstChannel.SelectedItem Is Nothing Then Exit Sub ' no channels, nothing to print
        Dim sb As New Text.StringBuilder

        sb.AppendLine("<html>")

        sb.AppendLine("<head>")
        sb.AppendLine("<style>")
        sb.AppendLine("	body {}")
        sb.AppendLine("	h1, h2, p, div, span, td {font-family: sans-serif}")
        sb.AppendLine("	td {border-bottom: 1px solid #aaa; font-size: 0.65em;}")
        sb.AppendLine("	.Footer {font-size: 0.5em; text-align: right; padding-top: 1em;}")
        sb.AppendLine("</style>")
        sb.AppendLine("</head>")

        sb.AppendLine("<body>")

        ' The heading comes from the selected entry's text; anything other than the two
        ' pseudo-entries is taken to be a CChannel.
        Select Case True
            Case Me.lstChannel.SelectedItem.ToString.StartsWith("(Favourites")
                sb.AppendLine("<h1>Favourite programmes</h1>")
            Case Me.lstChannel.SelectedItem.ToString.StartsWith("(Search")
                sb.AppendLine("<h1>Search results</h1>")
            Case Else
                Dim channel As CChannel = CType(Me.lstChannel.SelectedItem, CChannel)
                sb.AppendLine("<h1>" & HttpUtility.HtmlEncode(channel.Name) & "</h1>")
        End Select

        sb.AppendLine("<table width=""100%"">")
        For Each item As ListViewItem In Me.lvwProgrammes.Items
            If item.Tag Is Nothing Then
                'Probably a seperator row, i.e. day change.
                sb.AppendLine("<tr><td colspan=""2"">")
                sb.AppendLine("<h2>")
                sb.AppendLine(item.Text & "</h2></td></tr>")
            Else
                sb.AppendLine("<tr>")
                sb.AppendLine("<td width=""80px"" nowrap>" & _
                              HttpUtility.HtmlEncode(item.SubItems(0).Text) & "</td>")
                sb.AppendLine("<td>" & _
                              HttpUtility.HtmlEncode(item.SubItems(1).Text) & "</td>")
                sb.AppendLine("<tr>")
            End If
        Next
        sb.AppendLine("</table>")

        sb.AppendLine("<div class=""Footer"">")
        sb.AppendLine("Generated on " & Format(Now, "dd MM yyyy") & _
                      " at " & Format(Now, "HH:mm:ss") & _
                      " by <a href=""http://www.tvlistings-author.example/windows/win_tellyprompter.html"">TellyPrompter</a>")
        sb.AppendLine("</div>")

        sb.AppendLine("</div>")

        sb.AppendLine("</body>")
        sb.AppendLine("</html>")

        Me.webPrintHost.DocumentText = sb.ToString

        ' The print preview needs the document fully loaded, so messages are pumped until the
        ' browser reports Complete.
        Do Until Me.webPrintHost.ReadyState = WebBrowserReadyState.Complete
            Application.DoEvents()
        Loop

        Me.webPrintHost.ShowPrintPreviewDialog()
    End Sub
    ''' <summary>
    ''' Opens the favourite editor, prefilled when a favourite is passed in. On OK a fresh
    ''' CFavourite is filled from the form, added, saved to storage and the display refreshed; the
    ''' editor is disposed whichever button closed it.
    ''' </summary>
    Private Sub AddFavourite(Optional ByVal Favourite As CFavourite = Nothing)
        Dim FavouriteForm As New FavouriteForm(tvMan, Nothing, False)

        If Favourite IsNot Nothing Then
            FavouriteForm.PutFavourite(Favourite)
        End If

        If FavouriteForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Favourite = New CFavourite
            FavouriteForm.GetFavourite(Favourite)
            tvMan.Favourites.Add(Favourite, -1)
            tvMan.Favourites.SaveFavourites()

            ' The favourites view is rebuilt because its rows change; other views are passed True,
            ' which recolours the list or, in grid view, rebuilds the grid.
            If Me.lstChannel.Text = "(Favourites)" Then
                DisplayProgrammes(False)
            Else
                'This should refresh colour codes
                DisplayProgrammes(True)
            End If
        End If
        FavouriteForm.Dispose()

    End Sub
    ''' <summary>
    ''' Opens the editor in search mode, prefilled from the given favourite or else from the last
    ''' search. OK stores the criteria in tvMan.SearchFavourite and shows them as "(Search results)"
    ''' over the whole week; Retry turns the criteria into a new favourite through AddFavourite.
    ''' </summary>
    Private Sub FindProgrammes(Optional ByVal SearchFavourite As CFavourite = Nothing)

        Dim NewFavourite As New CFavourite

        Try
            If SearchFavourite IsNot Nothing Then

                NewFavourite = SearchFavourite

            ElseIf tvMan.SearchFavourite IsNot Nothing Then
                NewFavourite = tvMan.SearchFavourite

            End If

            'Display search form
            Dim SearchForm As New FavouriteForm(tvMan, NewFavourite, True)
            Select Case SearchForm.ShowDialog(Me)
                Case DialogResult.OK
                    'Store the search criteria and show the results
                    If tvMan.SearchFavourite Is Nothing Then tvMan.SearchFavourite = New CFavourite
                    SearchForm.GetFavourite(tvMan.SearchFavourite)
                    ' Holds back the rebuilds that DisplayChannels and the two index changes below
                    ' would each trigger; the single DisplayProgrammeList call afterwards does the
                    ' work.
                    DoNotRefreshProgrammes = True
                    DisplayChannels()
                    ' "(Search results)" is the last channel entry once SearchFavourite is set,
                    ' and "Whole week" is the last day entry.
                    Me.lstChannel.SelectedIndex = Me.lstChannel.Items.Count - 1
                    Me.lstDay.SelectedIndex = Me.lstDay.Items.Count - 1
                    DoNotRefreshProgrammes = False
                    DisplayProgrammeList()

                Case DialogResult.Retry
                    SearchForm.GetFavourite(NewFavourite)
                    ' The description is the search text in proper case, e.g. "evening news"
                    ' becomes "Evening News".
                    NewFavourite.Description = StrConv(NewFavourite.SearchText, VbStrConv.ProperCase)
                    AddFavourite(NewFavourite)
            End Select

        Finally

            ' Reset here as well so an exception cannot leave display refreshes blocked.
            DoNotRefreshProgrammes = False
        End Try

    End Sub
    ''' <summary>
    ''' Marks the channels picked in the new-channels dialog as selected, reloads listings and
    ''' rebuilds the display. Whether or not OK was pressed, the new status is cleared, settings are
    ''' saved and the list view is flagged for a repaint on the next timer tick.
    ''' </summary>
    Private Sub SelectNewChannels()

        'New channels have been found, ask user if they want to include them in our selected channels
        Dim AvailableChannelsForm As ChannelSelectorForm
        AvailableChannelsForm = New ChannelSelectorForm(tvMan, ChannelSelectorForm.SelectionModeEnum.SelectNewChannels, "")
        If AvailableChannelsForm.ShowDialog(Me) = DialogResult.OK Then
            Dim channelName As String
            For Each channelName In AvailableChannelsForm.SelectedChannels()
                Dim channel As CChannel = tvMan.AllChannels.Item(channelName)
                channel.Selected = True
            Next

            tvMan.LoadProgrammes(True, True)

            'Update to show newly enabled channels
            DisplayChannels()
            DisplayProgrammes(False)
        End If
        tvMan.AllChannels.ClearNewStatus()
        tvMan.SaveSettings()
        Application.DoEvents()

        ' Read by tmrTimer_Tick, which refreshes the list view once and then clears the flag.
        Me.RepaintListview = True
    End Sub
    ''' <summary>
    ''' Produces lines of title, subtitle in brackets when present, then "&lt;channel&gt;,
    ''' &lt;weekday day month&gt; at HH:mm"; the channel name and its comma are left out when the
    ''' channel isn't found.
    ''' </summary>
    Private Function BuildProgrammeInfoText(ByVal programme As DataRow) As String

        'This function turns the selected programme into a text string, for example for reminders and copying to the clipboard
        Dim sb As New StringBuilder

        sb.Append(programme("Title").ToString & vbCrLf)

        If Len(programme("Subtitle").ToString) > 0 Then
            sb.Append("(" & programme("Subtitle").ToString & ")" & vbCrLf)
        End If
        Dim channel As CChannel = tvMan.AllChannels(programme("Channel").ToString)
        If channel IsNot Nothing Then
            sb.Append(channel.Name & ", ")
        End If
        sb.Append(Format(CDate(programme("Start")), "dddd d MMMM") & " at " & Format(CDate(programme("Start")), "HH:mm") & vbCrLf)


        Return sb.ToString
    End Function
#End Region


#Region " Based on selection, change display mode "
    ''' <summary>
    ''' Only the list view reacts here; the grid already shows every channel.
    ''' </summary>
    Private Sub lstChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstChannel.SelectedIndexChanged
        'If the selected channel is changed, we want to change display, but the day
        'shouldn't change.

        If Me.mnuView_List.Checked Then
            DisplayProgrammeList()
        End If

    End Sub

    Private Sub lstDay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDay.SelectedIndexChanged
        'If a new date is selected, change display
        'Update grid selected day if required.
        If Me.pnlListView.Visible Then
            DisplayProgrammeList()

            ' cboGridDay has seven entries, so "Whole week" (index 7) leaves the grid day
            ' unchanged. cboGridDay's handler acts only in grid view, so this assignment doesn't
            ' start a rebuild loop.
            If Me.cboGridDay.Items.Count > Me.lstDay.SelectedIndex Then
                Me.cboGridDay.SelectedIndex = Me.lstDay.SelectedIndex
            End If
        End If
    End Sub

    Private Sub lvwProgrammes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwProgrammes.SelectedIndexChanged
        'If the selected programme is changed we want to put in its data
        'Description is in a textbox

        Dim selrow As DataRow
        ' A header row's Tag is Nothing, so selrow stays Nothing and the info pane is cleared.
        If Me.lvwProgrammes.SelectedItems.Count > 0 AndAlso _
                Not Me.lvwProgrammes.SelectedItems.Item(0) Is Nothing Then
            selrow = CType(Me.lvwProgrammes.SelectedItems.Item(0).Tag, DataRow)
        End If

        If selrow Is Nothing Then
            Me.rtbProgrammeInfo.Text = ""
        Else
            Dim Subtitle As String = selrow("Subtitle").ToString
            ' Subtitle "Part 2" becomes "Part 2. " (8 characters) in bold; the description
            ' appended after it is then selected from position 8 and set back to regular.
            If Len(Subtitle) > 0 Then
                Subtitle &= ". "
                Me.rtbProgrammeInfo.Text = Subtitle
                Me.rtbProgrammeInfo.SelectAll()
                Me.rtbProgrammeInfo.SelectionFont = New Font(Me.rtbProgrammeInfo.Font, FontStyle.Bold)
                Me.rtbProgrammeInfo.AppendText(selrow("Description").ToString)
                Me.rtbProgrammeInfo.Select(Len(Subtitle), Len(selrow("Description").ToString))
                Me.rtbProgrammeInfo.SelectionFont = New Font(Me.rtbProgrammeInfo.Font, FontStyle.Regular)

            Else
                Me.rtbProgrammeInfo.Text = selrow("Description").ToString
            End If

        End If

        'Show the logo of the programme's channel
        If Me.lvwProgrammes.SelectedItems.Count > 0 Then
            DisplayProgrammeList_ShowChannelLogo()
        End If
    End Sub

    Private Sub mnuFile_Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Downloads the channel list again, offers any new channels, rebuilds the channel list and
    ''' recolours the rows. If channels exist but none are selected, the list ends up empty and the
    ''' channel selection dialog opens.
    ''' </summary>
    Private Sub mnuFile_RefreshChannels_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_RefreshChannels.Click
        'Refreshes list of available channels, takes cognisance of selected channels list

        With Me.tvMan
            Dim ReloadProgrammes As Boolean

            'Refresh the channel listing
            tvMan.AllChannels.DownloadChannels("refresh")

            If tvMan.AllChannels.NewChannelsFound Then
                SelectNewChannels()
            End If

            DisplayChannels()
            If ReloadProgrammes Then
                .LoadProgrammes(True, False)
                DisplayProgrammes(False)
            End If

            'Update colours only
            DisplayProgrammeList_ColourProgrammeItems()
            If Me.lstChannel.Items.Count = 0 AndAlso tvMan.AllChannels.Count > 0 Then
                'We have channels downloaded, but none are enabled
                ShowChannelSelectionForm()
            End If

        End With
    End Sub

    Private Sub mnuFile_RefreshProgrammes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_RefreshProgrammes.Click
        tvMan.LoadProgrammes(True, False)
        DisplayProgrammes(False)
    End Sub
#End Region

#Region " Close down "
    ''' <summary>
    ''' Window position and settings are saved every time this form closes.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tvMan.StoreWindowPos(Me)
        tvMan.SaveSettings()
    End Sub
#End Region

#Region " General Window Layout events "
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            tvMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.index)
        End If
    End Sub

    ''' <summary>
    ''' For Ctrl combinations, searches each top-level menu's dropdown for an item whose
    ''' ShortcutKeys equals the full key data and clicks the first match; only that one dropdown
    ''' level is searched. Ctrl pressed alone is ignored because its KeyCode is ControlKey. Anything
    ''' unmatched falls through to the F1 check.
    ''' </summary>
    Private Sub CheckForMenuItemKeypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Control = True And Not e.KeyCode = Keys.ControlKey Then
            For Each basemenuitem As ToolStripMenuItem In Me.mnuMenu.Items
                For Each menuitem As ToolStripItem In basemenuitem.DropDownItems
                    If TypeOf menuitem Is ToolStripMenuItem AndAlso CType(menuitem, ToolStripMenuItem).ShortcutKeys = e.KeyData Then
                        menuitem.PerformClick()
                        e.Handled = True
                        Exit Sub
                    End If
                Next
            Next
        End If
        MainForm_KeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Two startup paths: with no settings file the window and welcome dialog are shown; otherwise
    ''' settings are loaded, a notification-only pass may run and may close the app, channels and
    ''' listings are loaded, and the saved view is restored. The /notify switch is matched only as a
    ''' whole word, case-insensitively, because both the command line and the pattern are padded
    ''' with spaces.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.pnlListView.Dock = DockStyle.Fill
        Me.pnlGridView.Dock = DockStyle.Fill

        Me.splitChannelsAndContent.Location = New Point(0, 0)
        Me.pnlListView.Size = New Size(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
        Me.SetListviewColumnWidths()

        ' The grid panel starts hidden; the saved view is applied later by clicking the matching
        ' menu item.
        Me.pnlGridView.Visible = False

        'Start to set up the app

        'Run silently if command line has asked us to run in notification mode
        If InStr(" " & Command() & " ", " /notify ", CompareMethod.Text) > 0 Then tvMan.NotifyMode = True

        'Load the script test page, used to choose how the grid view is updated
        Me.webGridListing.DocumentText = GetResourceString("JSTest.htm")

        ' The test page was loaded just above so GetWebBrowserUpdateMode can read it when the grid
        ' is first built.
        If tvMan.SettingsFileExists() = False Then
            'First-time or post-upgrade; no settings to load
            tvMan.StartingUp = False    'So channel dropdown displays selected 

            Me.Show()

            ' Makes List the checked view and builds the empty list.
            Me.mnuView_List.PerformClick()

            Me.splitChannelsAndContent.SplitterDistance = 200
            ' On first run the description pane is nearly closed, with 20 px left for it.
            Me.splitListAndDescription.SplitterDistance = splitListAndDescription.Height - 20
            Me.Refresh()

            'Display welcome form
            Dim WelcomeForm As New WelcomeForm(Me, tvMan)
            WelcomeForm.ShowDialog(Me)

        Else
            'Load settings

            tvMan.LoadSettings()
            If tvMan.NotifyMode Then
                ' In notify mode with the once-per-day option, a second start on the same day
                ' closes at once.
                If Date.Compare(tvMan.LastStartupNotification, Date.Today) = 0 AndAlso tvMan.settingsNotifyOncePerDay Then
                    'Already displayed Favourites today, stop now
                    Me.Close()
                    Exit Sub
                End If
            End If

            Application.DoEvents()

            If tvMan.NotifyMode = False Then
                'Show "main" app window in usual state: rerun to recalc positions
                tvMan.RecallWindowPos(Me)
                Select Case currentView
                    Case "Grid"
                        Me.pnlGridView.Visible = True
                        Me.pnlGridView.Refresh()
                    Case Else
                        Me.pnlListView.Visible = True
                        Me.pnlListView.Refresh()
                End Select
                Me.Show()
                tvMan.RecallWindowPos(Me)
                Me.Refresh()
            End If

            'Load up the channel listing
            Me.DisplayChannels()

            Me.Refresh()

            Me.tslblText.Text = "Initialising..."
            Me.ssStatus.Refresh()

            'Load up the programme listings
            tvMan.LoadProgrammes(False, False)
            ' A second load, with the first argument True, is tried only when the first load gave
            ' no rows.
            If tvMan.Programmes.Rows.Count = 0 Then
                'No success with any event listings, force default download and try again
                tvMan.LoadProgrammes(True, False)

            End If

            ' From here an empty channel shows the "no listings" message.
            tvMan.StartingUp = False    'So channel dropdown displays selected

            If tvMan.NotifyMode Then
                ' The date is recorded and saved before the notification window appears, so
                ' dismissing it still counts as today's notification.
                tvMan.LastStartupNotification = Date.Today

                tvMan.SaveSettings()

                Dim NotifyForm As New NotificationForm(tvMan)
                ' Closes without showing anything when no favourites were found and the option to
                ' skip empty notifications is on.
                If NotifyForm.Favourites.Rows.Count = 0 AndAlso tvMan.settingsNotifyDoNotNotifyIfNothingFound Then
                    Me.Close()
                    Exit Sub
                End If

                NotifyForm.BuildContent()
                ' Cancel ends the app; any other result goes on to show the main window.
                If NotifyForm.ShowDialog = DialogResult.Cancel Then
                    Me.Close()
                    Exit Sub
                End If

                tvMan.RecallWindowPos(Me)
            End If
            ' From here the session behaves as a normal start.
            tvMan.NotifyMode = False

            Me.Show()
            Me.Refresh()
            Application.DoEvents()

            'Reset window back to original size prior to any maximize
            'Note that this fires layout events
            tvMan.RecallWindowPos(Me)

            ' The matching panel is hidden first so the click handler's visibility check passes
            ' and it builds the view; each handler builds only when its view isn't already
            ' showing.
            Select Case currentView
                Case "Grid"
                    Me.pnlGridView.Visible = False
                    Me.mnuView_Grid.PerformClick()
                Case Else
                    Me.pnlListView.Visible = False
                    Me.mnuView_List.PerformClick()
            End Select

            If InStr(" " & Command(), " /whatsnew", CompareMethod.Text) > 0 Then

            End If

            If tvMan.AllChannels.NewChannelsFound Then

                SelectNewChannels()
            End If

            ' Channels exist but none are selected, so the user is asked to choose some.
            If Me.lstChannel.Items.Count = 0 AndAlso tvMan.AllChannels.Count > 0 Then
                'We have channels downloaded, but none are enabled
                ShowChannelSelectionForm()
            End If
        End If

        ' The new-version label is shown whenever a newer version is known, on both startup paths.
        If tvMan.LatestVersion > tvMan.CurrentVersion Then
            tslblNewVersion.Visible = True
        End If

    End Sub
#End Region

#Region " Menu item - Programmes "
    Private Sub mnuFavourites_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFavourites_Add.Click
        'Create a new favourite with no default content
        AddFavourite()
    End Sub
#End Region


#Region " Menu item - Channels "
    Private Sub mnuView_ChannelSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView_ChannelSelection.Click
        ShowChannelSelectionForm()
    End Sub

    ''' <summary>
    ''' On OK every channel is deselected, then exactly those named by the dialog are selected
    ''' again, so the dialog's choice replaces the old selection. Settings are saved before the
    ''' channel list and listings are rebuilt.
    ''' </summary>
    Private Sub ShowChannelSelectionForm()
        Dim AvailableChannelsForm As ChannelSelectorForm
        AvailableChannelsForm = New ChannelSelectorForm(tvMan, ChannelSelectorForm.SelectionModeEnum.SelectAppChannels, "")
        If AvailableChannelsForm.ShowDialog(Me) = DialogResult.OK Then

            Dim channel As CChannel
            For Each channel In tvMan.AllChannels
                channel.Selected = False
            Next

            For Each channelName As String In AvailableChannelsForm.SelectedChannels()
                channel = tvMan.AllChannels.Item(channelName)
                channel.Selected = True
            Next
            tvMan.SaveSettings()

            DisplayChannels()

            tvMan.LoadProgrammes(True, True)
            DisplayProgrammes(False)

        End If
    End Sub

    Private Sub mnuFavourites_Organise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFavourites_Organise.Click
        'Show favourite information
        Dim FavouritesForm As New FavouritesForm(tvMan)
        FavouritesForm.ShowDialog(Me)
        ' The display is rebuilt after the dialog closes, whatever its result.
        DisplayProgrammes(False)
    End Sub

    Private Sub mnuFavourites_ShowProgrammes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFavourites_ShowProgrammes.Click
        'Show favourite programmes list
        Try
            ' Blocks the rebuilds from the two selection changes so one DisplayProgrammeList
            ' follows; with no "(Favourites)" entry, for example when no channels exist, the
            ' channel selection is left as it was.
            DoNotRefreshProgrammes = True
            For I As Integer = 0 To Me.lstChannel.Items.Count - 1

                If Me.lstChannel.Items(I).ToString = "(Favourites)" Then
                    Me.lstChannel.SelectedIndex = I
                    Exit For
                End If

            Next
            Me.lstDay.SelectedIndex = Me.lstDay.Items.Count - 1
            DoNotRefreshProgrammes = False
            DisplayProgrammeList()

        Finally
            DoNotRefreshProgrammes = False
        End Try
    End Sub

    Private Sub mnuView_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView_Find.Click
        'Show search list
        FindProgrammes()
    End Sub
#End Region

#Region " Menu item - Help "
    Private Sub mnuHelp_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_About.Click
        'Show application version information
        Dim AboutForm As New AboutForm
        AboutForm.ShowDialog(Me)
        AboutForm.Dispose()
        AboutForm = Nothing
    End Sub
#End Region

#Region " Menu item - Programme list context menu "
    ''' <summary>
    ''' Decides which row the menu acts on and stores it in mnuProgramme.Tag for the click handlers.
    ''' In list view that is the single selected programme row, and more than one selection or a
    ''' header row cancels the menu; in grid view webGridListing_ShowContextMenu has already put the
    ''' row in Tag.
    ''' </summary>
    Private Sub mnuProgramme_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuProgramme.Opening
        Dim row As DataRow

        If Me.pnlListView.Visible Then
            If Me.lvwProgrammes.SelectedItems.Count <> 1 Then
                e.Cancel = True
                Exit Sub
            End If

            Dim Item As ListViewItem = Me.lvwProgrammes.SelectedItems(0)
            If Not (TypeOf Item.Tag Is DataRow) Then
                e.Cancel = True
                Exit Sub
            End If

            row = CType(Item.Tag, DataRow)
        Else
            row = CType(mnuProgramme.Tag, DataRow)

        End If

        mnuProgramme.Tag = row

        ' Offered everywhere except the favourites list.
        Me.mnuProgramme_CreateFavourite.Visible = Me.lstChannel.Text <> "(Favourites)"
        ' '&' is doubled so the menu shows it as text instead of underlining the next letter:
        ' "Fish & Chips" becomes "Fish && Chips".
        Me.mnuProgramme_MoreInfo.Text = "&More Information About '" & Replace(row("Title").ToString, "&", "&&") & "'..."
        ' Shown only when the row has a non-empty InfoURL.
        Me.mnuProgramme_MoreInfo.Visible = Len(row("InfoURL").ToString) > 0
        Me.mnuProgramme_GoogleSearch.Text = "Search for '" & Replace(row("Title").ToString, "&", "&&") & "' in &Google..."
        Me.mnuProgramme_IMDBSearch.Text = "Search for '" & Replace(row("Title").ToString, "&", "&&") & "' in &IMDB..."
    End Sub

    Private Sub mnuProgramme_MoreInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgramme_MoreInfo.Click
        If TypeOf mnuProgramme.Tag Is DataRow Then
            Dim row As DataRow
            row = CType(mnuProgramme.Tag, DataRow)

            Dim url As String = row("InfoUrl").ToString
            CTVMan.LaunchBrowser(url)
        End If
    End Sub

    ''' <summary>
    ''' Prefills description and search text with the title, Days with "*" and Channels with the
    ''' programme's channel, then opens it in the favourite editor.
    ''' </summary>
    Private Sub mnuProgramme_CreateFavourite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgramme_CreateFavourite.Click
        Dim favourite As New CFavourite
        If TypeOf mnuProgramme.Tag Is DataRow Then
            Dim row As DataRow = CType(mnuProgramme.Tag, DataRow)

            With favourite
                .Description = row("Title").ToString
                .SearchText = row("Title").ToString
                .Days = "*"
                .Channels = row("Channel").ToString
                AddFavourite(favourite)
            End With
        End If
    End Sub

    ''' <summary>
    ''' The same prefill without a description, opened in the search editor instead.
    ''' </summary>
    Private Sub mnuProgramme_Search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgramme_Search.Click
        Dim favourite As New CFavourite
        If TypeOf mnuProgramme.Tag Is DataRow Then
            Dim row As DataRow = CType(mnuProgramme.Tag, DataRow)

            With favourite
                .SearchText = row("Title").ToString
                .Days = "*"
                .Channels = row("Channel").ToString
                FindProgrammes(favourite)
            End With
        End If
    End Sub

    Private Sub mnuProgramme_GoogleSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgramme_GoogleSearch.Click
        If TypeOf mnuProgramme.Tag Is DataRow Then
            Dim row As DataRow
            row = CType(mnuProgramme.Tag, DataRow)

            Dim title As String = row("Title").ToString
            ' The title is quoted and URL-encoded: Fish & Chips becomes %22Fish+%26+Chips%22, so
            ' the search is for the exact phrase and the '&' cannot split the query string.
            CTVMan.LaunchBrowser("http://www.google.com/search?hl=en&q=" & HttpUtility.UrlEncode("""" & title & """") & "&btnG=Google+Search")
        End If
    End Sub

    Private Sub mnuProgramme_IMDBSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgramme_IMDBSearch.Click
        If TypeOf mnuProgramme.Tag Is DataRow Then
            Dim row As DataRow
            row = CType(mnuProgramme.Tag, DataRow)

            Dim title As String = row("Title").ToString
            CTVMan.LaunchBrowser("http://www.imdb.com/find?s=all&q=" & HttpUtility.UrlEncode("""" & title & """"))
        End If
    End Sub

    ''' <summary>
    ''' Builds a mailto: address with subject and body and hands it to the shell, which opens the
    ''' default mail program.
    ''' </summary>
    Private Sub mnuProgramme_SendEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgramme_SendEmail.Click
        'Present programme information as text
        If TypeOf mnuProgramme.Tag Is DataRow Then
            Dim row As DataRow
            row = CType(mnuProgramme.Tag, DataRow)

            Dim body As String = BuildProgrammeInfoText(row)
            body &= vbCrLf & "________________________" & vbCrLf & vbCrLf & _
                       "Need help keeping track of your TV programmes? " & _
                       "Try using TellyPrompter -- it's free! Visit www.tvlistings-author.example for information." & vbCrLf

            ' UrlEncode writes spaces as '+', which are turned back into spaces; a real '+' in the
            ' text was already encoded as %2B, so it survives.
            Dim mail As String = "?subject=TellyPrompter TV reminder: " & Replace(HttpUtility.UrlEncode(row("Title").ToString), "+", " ")
            mail &= "&body=" & Replace(HttpUtility.UrlEncode(body), "+", " ")
            System.Diagnostics.Process.Start("mailto:" & mail)
        End If
    End Sub

    Private Sub mnuProgramme_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgramme_Copy.Click
        'Put programme information into the clipboard as text
        If TypeOf mnuProgramme.Tag Is DataRow Then
            Dim row As DataRow
            row = CType(mnuProgramme.Tag, DataRow)

            Dim data As String = BuildProgrammeInfoText(row)

            'Put programme data into the clipboard
            System.Windows.Forms.Clipboard.Clear()
            ' The clipboard is cleared first, then given the plain-text summary.
            System.Windows.Forms.Clipboard.SetText(data)

        End If
    End Sub
#End Region

#Region " Menu item - Version comparison "
    Private Sub tslblNewVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tslblNewVersion.Click
        If tvMan.NewVersionAvailable() Then Me.Close()
    End Sub
#End Region

#Region " Menu item - Timer"
    Private RepaintListview As Boolean
    ''' <summary>
    ''' LastMinute is Static, so it keeps its value from one tick to the next.
    ''' </summary>
    Private Sub tmrTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTimer.Tick
        Static LastMinute As Integer

        Try
            Me.tslblDateTime.Text = Format(Now, "dddd dd MMM yyyy, HH:mm")

            If Me.RepaintListview = True Then
                Me.lvwProgrammes.Refresh()
                Me.lvwProgrammes.Invalidate()
                RepaintListview = False
            End If

            ' Grid work runs only when the minute changes, not on every one-second tick. In list
            ' view only the colours are refreshed.
            If Minute(Now) <> LastMinute Then
                ' In grid view the page's update() is called with the now position: at 20:01 that
                ' is 1201 × 150 / 60 = 3002.5, plus 150 gives 3152.5. This runs only when the
                ' browser has finished loading and is visible.
                LastMinute = Minute(Now)
                'The minutes part of the time has changed, update grid view if visible
                If Me.mnuView_Grid.Checked AndAlso _
                            Me.webGridListing.ReadyState = WebBrowserReadyState.Complete _
                                        AndAlso Me.webGridListing.Visible Then
                    'Update grid view using Javascript
                    Me.webGridListing.Document.Window.DomWindow.execscript( _
                                "update(" & GRID_CHANNELWIDTH + CInt(Now.TimeOfDay.TotalMinutes) * GRID_HOURWIDTH / 60 & ")", "JavaScript")
                ElseIf Me.mnuView_List.Checked Then
                    '(re-colour only to save a re-fresh)
                    Me.DisplayProgrammes(True)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Menu item - Options"
    Private Sub mnuHelp_WebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_WebSite.Click
        CTVMan.LaunchBrowser("http://www.tvlistings-author.example/")
    End Sub

    ''' <summary>
    ''' Settings are written only when the options dialog returns OK.
    ''' </summary>
    Private Sub mnuView_Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView_Options.Click
        With New OptionsForm(tvMan)
            If .ShowDialog(Me) = DialogResult.OK Then
                tvMan.SaveSettings()
            End If
        End With
    End Sub
#End Region

#Region " Method - Hijack web browser links for the channel identification web page "

    ''' <summary>
    ''' Any completed load makes the logo browser visible again.
    ''' </summary>
    Private Sub webChannelLogo_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles webChannelLogo.Navigated
        Me.webChannelLogo.Visible = True
    End Sub

    ''' <summary>
    ''' Only URLs starting with "http" are sent to the external browser; the about:blank load used
    ''' by DocumentText passes through.
    ''' </summary>
    Private Sub webChannelLogo_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles webChannelLogo.Navigating
        If e.Url.ToString.StartsWith("http") Then
            e.Cancel = True
            'Launch channel web page in browser
            CTVMan.LaunchBrowser(e.Url.ToString)
        End If
    End Sub
#End Region

#Region " Method - Install onclick event handler for grid view "
    ''' <summary>
    ''' Each load creates a new HtmlDocument, so the handlers are attached again on every
    ''' DocumentCompleted.
    ''' </summary>
    Private Sub webGridListing_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webGridListing.DocumentCompleted

        AddHandler Me.webGridListing.Document.ContextMenuShowing, AddressOf Me.webGridListing_ShowContextMenu

        AddHandler Me.webGridListing.Document.MouseOver, AddressOf Me.webGridListing_MouseOver
    End Sub

    ''' <summary>
    ''' The browser control takes the keyboard, so key presses are turned into KeyEventArgs and
    ''' passed to the menu shortcut check.
    ''' </summary>
    Private Sub webGridListing_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles webGridListing.PreviewKeyDown
        'Check for programmatic shortcut keypresses
        CheckForMenuItemKeypress(sender, New KeyEventArgs(e.KeyData))
    End Sub

    ''' <summary>
    ''' Reads the hovered id, splits "channelId:index", fetches that row of the channel and opens
    ''' mnuProgramme at the mouse. ReturnValue False always hides the browser's own menu, even over
    ''' empty space.
    ''' </summary>
    Private Sub webGridListing_ShowContextMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.HtmlElementEventArgs)
        Dim channelID As String
        Dim programmeID As String = Me.webGridListing.Document.GetElementById("currentprogramme").InnerText
        If InStr(programmeID, ":") > 0 Then
            channelID = programmeID.Split(":"c)(0)
            Dim index As Integer = CInt(programmeID.Split(":"c)(1))

            Dim channel As CChannel = tvMan.AllChannels(channelID)
            If channel IsNot Nothing Then
                Dim row As DataRow = channel.Programmes.Rows(index)
                mnuProgramme.Tag = row
                mnuProgramme.Show(webGridListing, e.ClientMousePosition)
            End If
        End If
        e.ReturnValue = False
    End Sub

    Private Sub webGridListing_MouseOver(ByVal sender As Object, ByVal e As System.Windows.Forms.HtmlElementEventArgs)


    End Sub

    ''' <summary>
    ''' Links inside the grid open in the external browser; in File mode the load of Grid.htm
    ''' doesn't start with "http", so it proceeds here.
    ''' </summary>
    Private Sub webGridListing_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles webGridListing.Navigating
        If e.Url.ToString.StartsWith("http") Then
            e.Cancel = True
            'Launch channel web page in browser
            CTVMan.LaunchBrowser(e.Url.ToString)
        End If
    End Sub

#End Region

#Region "Menu item - Help "
    Private Sub mnuHelp_Contents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelp_Contents.Click
        tvMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.index)
    End Sub

    Private Sub mnuHelp_CheckForUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelp_CheckForUpdates.Click
        tvMan.CheckForUpdates()
        If tvMan.LatestVersion > tvMan.CurrentVersion Then
            Me.tslblNewVersion.Visible = True
            If tvMan.NewVersionAvailable() Then
                Me.Close()
            End If
        Else
            MsgBox("Your TellyPrompter installation is already up to date." & vbCrLf & vbCrLf & "TellyPrompter will check periodically and automatically display" & vbCrLf & "a notification message if an update becomes available.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No Updates Available")
        End If
    End Sub
#End Region

#Region " Menu item - View "
    ''' <summary>
    ''' This form is either in "List" or "Grid" view. Toggle between views.
    ''' </summary>
    Private Sub mnuView_List_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView_List.Click
        'show as list
        Me.mnuView_List.Checked = True
        Me.mnuView_Grid.Checked = False

        ' The splitter distances are read before the panel switch and set again after it, and the
        ' list is rebuilt only when it was hidden.
        If Me.pnlListView.Visible = False Then

            Dim slideroverprogram As Integer = splitChannelsAndContent.SplitterDistance
            Dim slideroverdescription As Integer = splitListAndDescription.SplitterDistance

            Me.pnlListView.Visible = True
            Me.pnlGridView.Visible = False

            Me.splitChannelsAndContent.SplitterDistance = slideroverprogram
            Me.splitListAndDescription.SplitterDistance = slideroverdescription

            DisplayProgrammeList()
        End If
    End Sub

    Private Sub mnuView_Grid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView_Grid.Click
        'show as grid
        Me.mnuView_Grid.Checked = True
        Me.mnuView_List.Checked = False

        ' Rebuilt only when the browser isn't showing; while pnlGridView is hidden, its child
        ' browser reports Visible as False.
        If Me.webGridListing.Visible = False Then
            Me.pnlGridView.Visible = True
            Me.pnlListView.Visible = False
            DisplayProgrammeGrid()
        End If
    End Sub

    Private Sub mnuView_SortByName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView_SortByName.Click
        'show sorted by name
        Me.mnuView_SortByName.Checked = True
        Me.mnuView_SortByNumber.Checked = False
        ' In list view DisplayChannels rebuilds the channels in the new order, which also
        ' refreshes the programmes through the selection event; the grid is rebuilt directly.
        If Me.pnlListView.Visible Then
            DisplayChannels()
        Else
            DisplayProgrammeGrid()
        End If
    End Sub
    Private Sub mnuView_SortByNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView_SortByNumber.Click
        'show sorted by number
        Me.mnuView_SortByNumber.Checked = True
        Me.mnuView_SortByName.Checked = False

        If Me.pnlListView.Visible Then
            DisplayChannels()
        Else
            DisplayProgrammeGrid()
        End If
    End Sub

    ''' <summary>
    ''' lstDay's handler does nothing in grid view, so setting its index here cannot bounce back.
    ''' </summary>
    Private Sub cboGridDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGridDay.SelectedIndexChanged
        If Me.pnlGridView.Visible Then

            DisplayProgrammeGrid()

            ' keep list box day in line with grid combo box (otherwise will be confusing)
            Me.lstDay.SelectedIndex = Me.cboGridDay.SelectedIndex
        End If

    End Sub

#End Region

#Region " Event - Form resize "
    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
#End Region

#Region " Menu Item - File "
    Private Sub mnuFile_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_Print.Click
        'Print list only
        Select Case True
            Case Me.mnuView_List.Checked
                PrintProgrammeList()
            Case Me.mnuView_Grid.Checked
                MsgBox("Sorry, the programme grid cannot be printed.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        End Select
    End Sub
#End Region


#Region " Event - Splitter changed "
    Private Sub splitListAndDescription_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitListAndDescription.SplitterMoved
        ' repaint listview to avoid moved image
        Me.lvwProgrammes.Refresh()
        Me.lvwProgrammes.Focus()
    End Sub

    Private Sub splitChannelsAndContent_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitChannelsAndContent.SplitterMoved
        ' repaint listview to avoid moved image
        Me.lvwProgrammes.Refresh()
        Me.lvwProgrammes.Focus()
        ' The channel splitter changes the list view's width, so the Title column is resized to
        ' fit.
        Me.SetListviewColumnWidths()
    End Sub

#End Region

#Region " Resize listview columns on resize "
    Private Sub lvwProgrammes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwProgrammes.Resize
    End Sub

    Private Sub pnlListView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlListView.Resize
        SetListviewColumnWidths()
        ' Caps the channel panel: in a 1000 px split the right panel keeps at least 700 px,
        ' leaving about 300 px for channels; Math.Max stops the value going negative on narrow
        ' windows.
        Me.splitChannelsAndContent.Panel2MinSize = Math.Max(Me.splitChannelsAndContent.Width - 300, 0)
    End Sub

    Private Sub SetListviewColumnWidths()

        With Me.lvwProgrammes

            If .Columns.Count >= 3 Then
                ' The Title column takes what is left: a 600 px list view gives 600 - 90 - 80 - 25
                ' = 405 px. The count check skips calls that arrive before the constructor adds
                ' the columns.
                .Columns.Item(1).Width = .Width - .Columns.Item(0).Width - .Columns.Item(2).Width - 25
            End If
        End With
    End Sub

#End Region

#Region " Storing window size and splitters "
    ' passes non-visual information to application data store
    Public Property WindowInfo() As String Implements IWindowInfo.WindowInfo
        Get
            ' Produces "descriptionSplitter|channelSplitter|view|sort", e.g.
            ' "420|200|List|Number".
            Dim info As String
            info = Me.splitListAndDescription.SplitterDistance.ToString
            info &= "|" & Me.splitChannelsAndContent.SplitterDistance.ToString
            info &= "|" & Me.currentView
            info &= "|" & IIf(Me.mnuView_SortByName.Checked, "Name", "Number").ToString
            Return info
        End Get
        Set(ByVal Value As String)
            ' Defaults are set first and each saved part is applied only when present and in
            ' range, so a short or damaged string still leaves a usable layout.
            Dim parts() As String = Split(Value, "|")


            ' try to restore values; if error ignore and start afresh
            Dim newSplitterDistance As Integer

            ' Defaults to 90% of the split's height; a saved value replaces it only when 0 < value
            ' < form height, and Val turns non-numeric text into 0, which is rejected.
            Me.splitListAndDescription.SplitterDistance = CInt(Me.splitListAndDescription.Height * 0.9)

            If parts.Length >= 1 Then
                newSplitterDistance = CInt(Val(parts(0)))
                If newSplitterDistance > 0 And newSplitterDistance < Me.Height Then
                    Me.splitListAndDescription.SplitterDistance = newSplitterDistance
                End If

            End If

            ' Defaults to 200; a saved value is used only when 0 < value < form width.
            Me.splitChannelsAndContent.SplitterDistance = 200
            If parts.Length >= 2 Then
                newSplitterDistance = CInt(Val(parts(1)))
                If newSplitterDistance > 0 And newSplitterDistance < Me.Width Then
                    Me.splitChannelsAndContent.SplitterDistance = newSplitterDistance
                End If
            End If

            If parts.Length >= 3 Then
                ' The view text is kept as stored; MainForm_Load treats anything other than "Grid"
                ' as List.
                Me.currentView = parts(2)
            End If

            If parts.Length >= 4 Then
                ' Only "Name" changes the sort menus; "Number" or anything else leaves them as
                ' they are.
                If parts(3) = "Name" Then
                    Me.mnuView_SortByName.Checked = True
                    Me.mnuView_SortByNumber.Checked = False
                End If
            End If

        End Set
    End Property

#End Region

End Class
