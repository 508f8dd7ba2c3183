''' <summary>
''' Find, new favourites, organising them, and the matching rules they rest on.
''' </summary>
Public Class FavouritesTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts from the configured data folder with two saved favourites: "Quiz", and
    ''' "Mornings" with Notify off, which only shows up when GetFavourites is asked to include
    ''' favourites that do not notify.
    ''' </summary>
    Public Sub New()
        UseServer()
        Configure()
        Dim favourites As New CFavouriteCollection
        favourites.Add(New CFavourite With {.Description = "Quiz", .SearchText = "Quiz"})
        favourites.Add(New CFavourite With {.Description = "Mornings", .SearchText = "Morning", .Notify = False})
        favourites.SaveFavourites()
    End Sub

    ''' <summary>
    ''' Closing the shared main window lets the next test's OpenMainWindow build a new one instead
    ''' of reusing this test's.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
    End Sub

    ''' <summary>
    ''' Reads the favourites back from a new collection, so the assertions check what was written by
    ''' SaveFavourites rather than what is held in memory.
    ''' </summary>
    Private Shared Function Saved() As String()
        Dim favourites As New CFavouriteCollection
        favourites.LoadFavourites()
        Return favourites.Cast(Of CFavourite).Select(Function(f) f.Description & ":" & f.SearchText).ToArray
    End Function

    <Fact>
    Public Sub NewFavourite_IsCheckedSavedAndTintsTheList()
        ' Index 0 of the channel list is BBC One, so the new favourite's tint is checked against
        ' that channel's listings.
        Dim main As MainForm = OpenMainWindow()
        main.lstChannel.SelectedIndex = 0
        ' The handler feeds the one favourite form a run of bad inputs, each stopped by a message
        ' box that WithDialogs records in Messages, before the last OK is accepted.
        WithDialogs(Sub() main.mnuFavourites_Add.PerformClick(),
                    Sub(form)
                        Dim favourite As FavouriteForm = TryCast(form, FavouriteForm)
                        If favourite Is Nothing Then Return
                        ' The empty form fails on the description first, then on the search text
                        ' once a description is given, so the checks run in that order.
                        favourite.cmdOK.PerformClick()
                        favourite.txtDescription.Text = "Breakfast"
                        favourite.cmdOK.PerformClick()
                        favourite.txtSearchText.Text = "Breakfast News"
                        ' With start index 12 and end index 10, the end comes before the start and
                        ' is refused; index 14 is then accepted.
                        favourite.cboStartTime.SelectedIndex = 3
                        favourite.cboStartTime1.SelectedIndex = 12
                        favourite.cboStartTime2.SelectedIndex = 10
                        favourite.cmdOK.PerformClick()
                        favourite.cboStartTime2.SelectedIndex = 14
                        ' "quiz" clashes with the saved "Quiz", so descriptions are compared
                        ' without regard to case.
                        favourite.txtDescription.Text = "quiz"
                        favourite.cmdOK.PerformClick()
                        favourite.txtDescription.Text = "Breakfast"
                        favourite.cmdOK.PerformClick()
                    End Sub)
        Assert.Equal({"Please enter a valid description for this favourite.",
                      "Please enter a valid search text for this favourite.",
                      "Please select an end time that is after the start time.",
                      "You already have a favourite with this description. Please use a different description."}, Messages)
        ' New favourites are appended after the existing ones in the saved file.
        Assert.Equal({"Quiz:Quiz", "Mornings:Morning", "Breakfast:Breakfast News"}, Saved())
        ' Item 0 is the day header, so item 1 is the first programme; it takes the favourite tint
        ' once the new favourite is saved.
        Dim breakfast As ListViewItem = main.lvwProgrammes.Items(1)
        Assert.Equal("Breakfast News", breakfast.SubItems(1).Text)
        ' The tint keeps red and scales green by 0.8 and blue by 0.6, so a white window (255, 255,
        ' 255) gives (255, 204, 153).
        Assert.Equal(Drawing.Color.FromArgb(255, SystemColors.Window.R, CInt(SystemColors.Window.G * 0.8), CInt(SystemColors.Window.B * 0.6)), breakfast.BackColor)
    End Sub

    Private Shared Sub SelectOnly(ByVal list As ListView, ByVal text As String)
        list.SelectedIndices.Clear()
        list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text).Selected = True
    End Sub

    <Fact>
    Public Sub OrganiseFavourites_AddEditCopyAndDelete_EachSaved()
        Dim main As MainForm = OpenMainWindow()
        ' Each favourite form that opens takes the next edit from this queue, in the order Add,
        ' Edit, double-click Edit, Copy; a fifth form would make Dequeue throw, and WithDialogs
        ' turns that into a failed test.
        Dim edits As New Queue(Of Action(Of FavouriteForm))
        edits.Enqueue(Sub(f)
                          f.txtDescription.Text = "Owls"
                          f.txtSearchText.Text = "Night Owls"
                          f.cmdOK.PerformClick()
                      End Sub)
        edits.Enqueue(Sub(f)
                          f.txtSearchText.Text = "Quiz Hour"
                          f.cmdOK.PerformClick()
                      End Sub)
        edits.Enqueue(Sub(f) f.cmdCancel.PerformClick())
        edits.Enqueue(Sub(f)
                          f.txtDescription.Text = "Quiz copy"
                          f.cmdOK.PerformClick()
                      End Sub)
        Dim steps As New List(Of String)
        ' DialogResult.Yes is the answer for the confirmation boxes, so both deletions go ahead.
        WithDialogs(Sub() main.mnuFavourites_Organise.PerformClick(),
                    Sub(form)
                        Dim organise As FavouritesForm = TryCast(form, FavouritesForm)
                        Dim favourite As FavouriteForm = TryCast(form, FavouriteForm)
                        If favourite IsNot Nothing Then
                            steps.Add(favourite.Text & ":" & favourite.txtDescription.Text & ":" & favourite.txtSearchText.Text)
                            edits.Dequeue()(favourite)
                        ElseIf organise IsNot Nothing Then
                            organise.tsbAdd.PerformClick()
                            SelectOnly(organise.lvwFavourites, "Quiz")
                            organise.tsbEdit.PerformClick()
                            ' Double-clicking opens Quiz again, now showing "Quiz Hour", and the
                            ' queued Cancel leaves it unchanged.
                            Invoke(organise, "lvwFavourites_DoubleClick", organise.lvwFavourites, EventArgs.Empty)
                            ' Copy opens an Add form with an empty description but the copied
                            ' search text, as the fourth expected step shows.
                            organise.tsbCopy.PerformClick()
                            SelectOnly(organise.lvwFavourites, "Mornings")
                            organise.tsbDelete.PerformClick()
                            SelectOnly(organise.lvwFavourites, "Owls")
                            ' The Delete key asks the same confirmation as the toolbar button, so
                            ' two identical messages are expected.
                            Invoke(organise, "FavouritesForm_KeyDown", organise, New KeyEventArgs(Keys.Delete))
                            steps.Add(organise.sslblText.Text)
                            organise.Close()
                        End If
                    End Sub, DialogResult.Yes)
        Assert.Equal({"Add Favourite::", "Edit Favourite:Quiz:Quiz", "Edit Favourite:Quiz:Quiz Hour", "Add Favourite::Quiz Hour", "Displaying 2 favourites"}, steps)
        Assert.Equal({"Are you sure you want to delete the selected item?", "Are you sure you want to delete the selected item?"}, Messages)
        ' Of the four favourites after the additions, Mornings and Owls are deleted, leaving the
        ' edited Quiz and its copy.
        Assert.Equal({"Quiz:Quiz Hour", "Quiz copy:Quiz Hour"}, Saved())
    End Sub

    <Fact>
    Public Sub Find_ShowsTheResultsForTheWeek_KeepsTheSearch_AndCanMakeItAFavourite()
        Dim main As MainForm = OpenMainWindow()
        Dim searches As New List(Of String)
        WithDialogs(Sub() main.mnuView_Find.PerformClick(),
                    Sub(form)
                        Dim search As FavouriteForm = TryCast(form, FavouriteForm)
                        If search Is Nothing Then Return
                        ' An empty search is refused with the favourite form's search-text
                        ' message, so Find reuses the favourite form's checks.
                        search.cmdOK.PerformClick()
                        search.txtSearchText.Text = "quiz -wales"
                        search.radTypeAllWords.Checked = True
                        search.chkIgnoreRepeats.Checked = True
                        search.cmdOK.PerformClick()
                    End Sub)
        Assert.Equal({"Please enter a valid search text for this favourite."}, Messages)
        ' A search shows its results as a pseudo-channel over the whole week.
        Assert.Equal("(Search results)", main.lstChannel.Text)
        Assert.Equal("Whole week", main.lstDay.Text)
        Assert.Equal("Displaying 7 programmes", main.tslblText.Text)

        ' A second Find reopens with the previous search filled in, and its Create as favourite
        ' button opens an Add form built from it.
        WithDialogs(Sub() main.mnuView_Find.PerformClick(),
                    Sub(form)
                        Dim search As FavouriteForm = TryCast(form, FavouriteForm)
                        If search Is Nothing Then Return
                        searches.Add(search.Text & ":" & search.txtDescription.Text & ":" & search.txtSearchText.Text & ":" & search.radTypeAllWords.Checked)
                        ' The Add form hides Create as favourite, so that form is confirmed with
                        ' OK instead.
                        If search.cmdCreateAsFavourite.Visible Then search.cmdCreateAsFavourite.PerformClick() Else search.cmdOK.PerformClick()
                    End Sub)
        ' The description is made from the search text with each word capitalised ("quiz -wales"
        ' gives "Quiz -Wales"), and the search type carries over.
        Assert.Equal({"Find Programmes::quiz -wales:True", "Add Favourite:Quiz -Wales:quiz -wales:True"}, searches)
        Assert.Equal("Quiz -Wales:quiz -wales", Saved().Last)
    End Sub

    ''' <summary>
    ''' Builds a 30-minute ITV London programme; Repeat is held as the text "True" or "False".
    ''' </summary>
    Private Shared Function Programme(ByVal Title As String, ByVal Description As String, ByVal Start As Date, Optional ByVal Repeat As String = "False") As DataRow
        Dim row As DataRow = CTVMan.CreateProgrammeDataTable.NewRow
        row("Title") = Title
        row("Description") = Description
        row("Start") = Start
        row("End") = Start.AddMinutes(30)
        row("Channel") = "itvlondon"
        row("Repeat") = Repeat
        Return row
    End Function

    ''' <summary>
    ''' In these cases the title is "The Garden Party" and the description "A summer fete."; exact
    ''' match needs the whole text, quotes make Contains whole-word only, and a leading minus
    ''' excludes a word.
    ''' </summary>
    <Theory>
    <InlineData(CInt(CFavourite.SearchTypeEnum.ExactMatch), False, "the garden party", True)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.ExactMatch), False, """the garden party""", True)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.ExactMatch), True, "summer fete", False)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.Contains), False, "art", True)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.Contains), False, """art""", False)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.Contains), False, "fete", False)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.Contains), True, "fete", True)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.AllWords), False, "party garden", True)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.AllWords), False, "party snooker", False)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.AllWords), False, "party -garden", False)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.AllWords), True, """summer fete"" -snooker", True)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.AnyWord), False, "snooker party", True)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.AnyWord), False, "snooker darts", False)>
    <InlineData(CInt(CFavourite.SearchTypeEnum.AnyWord), False, "party -garden", False)>
    Public Sub IsFavourite_MatchesTheSearchTextByType(ByVal SearchType As Integer, ByVal InDescription As Boolean, ByVal Text As String, ByVal Expected As Boolean)
        Dim favourite As New CFavourite With {.SearchType = CType(SearchType, CFavourite.SearchTypeEnum), .SearchText = Text,
            .SearchArea = If(InDescription, CFavourite.SearchAreaEnum.TitleAndDescription, CFavourite.SearchAreaEnum.TitleOnly)}
        ' "art" matches inside "Party" under Contains, but "\"art\"" does not, and "fete" is found
        ' only when the description is searched too.
        Assert.Equal(Expected, favourite.IsFavourite(Programme("The Garden Party", "A summer fete.", Today.AddHours(19))))
    End Sub

    ''' <summary>
    ''' Times count minutes from midnight (1170 is 19:30); After includes its edge, Before excludes
    ''' it, and Between includes its end.
    ''' </summary>
    <Theory>
    <InlineData(CInt(CFavourite.StartTimeEnum.After), 1170, 0, "19:30", True)>
    <InlineData(CInt(CFavourite.StartTimeEnum.After), 1170, 0, "19:29", False)>
    <InlineData(CInt(CFavourite.StartTimeEnum.Before), 1170, 0, "19:30", False)>
    <InlineData(CInt(CFavourite.StartTimeEnum.Before), 1170, 0, "19:29", True)>
    <InlineData(CInt(CFavourite.StartTimeEnum.Between), 1140, 1170, "19:30", True)>
    <InlineData(CInt(CFavourite.StartTimeEnum.Between), 1140, 1170, "19:31", False)>
    Public Sub IsFavourite_StartTimeModes_AtTheirEdges(ByVal Mode As Integer, ByVal Time1 As Integer, ByVal Time2 As Integer, ByVal Start As String, ByVal Expected As Boolean)
        Dim favourite As New CFavourite With {.SearchText = "Party", .StartTimeMode = CType(Mode, CFavourite.StartTimeEnum), .StartTimeTime1 = Time1, .StartTimeTime2 = Time2}
        Assert.Equal(Expected, favourite.IsFavourite(Programme("Garden Party", "", Today.Add(TimeSpan.Parse(Start)))))
    End Sub

    <Fact>
    Public Sub IsFavourite_DaysChannelsAndRepeats()
        ' Gives the next Monday, or today if today is Monday: Sunday (0) adds 1 and Tuesday (2)
        ' adds 6.
        Dim monday As Date = Today.AddDays((8 - Today.DayOfWeek) Mod 7)
        ' "ITVLONDON" matches the row's "itvlondon", so channel names match without regard to
        ' case.
        Dim favourite As New CFavourite With {.SearchText = "Party", .Days = "Monday,Friday", .Channels = "bbcone,ITVLONDON"}
        Assert.True(favourite.IsFavourite(Programme("Party", "", monday)))
        Assert.False(favourite.IsFavourite(Programme("Party", "", monday.AddDays(1))))
        ' "itv" is not a whole channel name in the list, so it does not match "itvlondon".
        favourite.Channels = "bbcone,itv"
        Assert.False(favourite.IsFavourite(Programme("Party", "", monday)))
        ' "*" accepts any channel, which leaves the repeat flag as the only thing deciding the
        ' next two results.
        favourite.Channels = "*"
        favourite.IgnoreRepeats = True
        Assert.True(favourite.IsFavourite(Programme("Party", "", monday)))
        Assert.False(favourite.IsFavourite(Programme("Party", "", monday, "True")))
    End Sub

    <Fact>
    Public Sub FavouritesFile_ReadsBackEveryField_AndGetFavouritesHonoursNotify()
        Dim favourites As New CFavouriteCollection
        favourites.LoadFavourites()
        ' Every field is set away from its default so the round trip shows each one is written and
        ' read back; Notify is left at its default, which reads back as True.
        favourites.Add(New CFavourite With {.Description = "Late", .SearchText = "owls", .SearchType = CFavourite.SearchTypeEnum.AnyWord,
                       .SearchArea = CFavourite.SearchAreaEnum.TitleAndDescription, .Channels = "itvlondon", .Days = "Sunday",
                       .StartTimeMode = CFavourite.StartTimeEnum.Between, .StartTimeTime1 = 1380, .StartTimeTime2 = 1410, .IgnoreRepeats = True})
        favourites.SaveFavourites()
        favourites.LoadFavourites()
        ' The collection is indexed by description, and "LATE" finds "Late", so the lookup ignores
        ' case.
        Dim late As CFavourite = favourites("LATE")
        Assert.Equal({"AnyWord", "TitleAndDescription", "itvlondon", "Sunday", "Between", "1380", "1410", "True", "True"},
                     {late.SearchType.ToString, late.SearchArea.ToString, late.Channels, late.Days, late.StartTimeMode.ToString, CStr(late.StartTimeTime1), CStr(late.StartTimeTime2), CStr(late.Notify), CStr(late.IgnoreRepeats)})

        Using form As New MainForm
            Dim tvMan As CTVMan = TVManOf(form)
            tvMan.LoadSettings()
            tvMan.LoadProgrammes(False)
            Dim titles = Function(rows As DataTable) rows.Rows.Cast(Of DataRow).Select(Function(r) r("Title").ToString).Distinct.ToArray
            ' The last argument False leaves out Mornings, whose Notify is off; Late matches Night
            ' Owls on ITV London.
            Assert.Equal({"The Quiz Hour", "Night Owls"}, titles(tvMan.GetFavourites(Today, Today.AddDays(7), False, False)))
            ' With the last argument True, Mornings' "Morning Show" is listed as well.
            Assert.Equal({"Morning Show", "The Quiz Hour", "Night Owls"}, titles(tvMan.GetFavourites(Today, Today.AddDays(7), False, True)))
            ' With the third argument True, the results come from SearchFavourite instead of the
            ' saved favourites.
            tvMan.SearchFavourite = New CFavourite With {.SearchText = "news"}
            Assert.Equal({"Breakfast News"}, titles(tvMan.GetFavourites(Today, Today.AddDays(7), True, False)))
        End Using
    End Sub
End Class
