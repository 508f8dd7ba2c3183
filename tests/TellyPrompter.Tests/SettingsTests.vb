Imports Microsoft.Win32

''' <summary>
''' The saved start, the options, the start-up notification, updates, About and help.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts with a configured data folder, uses the test server and has one saved
    ''' favourite, "Quiz". The notification tests below rely on it to find programmes.
    ''' </summary>
    Public Sub New()
        UseServer()
        Configure()
        ' The favourite is saved to disk, not only added, so windows opened later and the separate
        ' /notify process load it too. The last notify case deletes that file to leave nothing to
        ' find.
        Dim favourites As New CFavouriteCollection
        favourites.Add(New CFavourite With {.Description = "Quiz", .SearchText = "Quiz"})
        favourites.SaveFavourites()
    End Sub

    ''' <summary>
    ''' Closing the main window after each test stops its state from carrying into the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainWindow()
    End Sub

    <Fact>
    Public Sub SavedStart_BringsBackWindowViewAndSort_AndReadsTodaysListingsFromDisk()
        ' The window is arranged and then closed, and that close must save the position, splitter,
        ' view and sort, because the second open is expected to restore them.
        Dim main As MainForm = OpenMainWindow()
        main.mnuView_Grid.PerformClick()
        main.mnuView_SortByName.PerformClick()
        main.Location = New Point(40, 30)
        main.Size = New Size(900, 640)
        main.splitChannelsAndContent.SplitterDistance = 180
        CloseMainWindow()

        ' A programme is renamed in a copy of the server data, so the page shows where the
        ' listings came from. The second open still shows "Breakfast News" because Programmes.dat
        ' was written today and is read from disk.
        Dim data As String = CopyOfServerData()
        Dim listing As String = Path.Combine(data, "listings", "92.txt")
        File.WriteAllText(listing, File.ReadAllText(listing).Replace("Breakfast News", "Morning Briefing"))
        UseServer(data)
        main = OpenMainWindow()
        Assert.Equal(New Point(40, 30), main.Location)
        Assert.Equal(New Size(900, 640), main.Size)
        Assert.Equal(180, main.splitChannelsAndContent.SplitterDistance)
        Assert.True(main.mnuView_Grid.Checked)
        Assert.True(main.mnuView_SortByName.Checked)
        Assert.Contains(">Breakfast News</div>", LastPage())
        CloseMainWindow()

        ' Back-dating Programmes.dat to yesterday makes the cached listings stale, so the third
        ' open fetches them again and shows the renamed programme.
        File.SetLastWriteTime(GetFileLocation("Programmes.dat"), Today.AddDays(-1))
        main = OpenMainWindow()
        Assert.Contains(">Morning Briefing</div>", LastPage())
    End Sub

    <Fact>
    Public Sub WindowPosition_ValueReadsBackIntoAWindow()
        ' Value holds the state, left, top, width and height, then the window's own info after the
        ' fifth colon. Here Recall sets Bounds to (10, 20, 800, 600) and WindowInfo to
        ' "251|190|Grid|Name".
        Dim position As New CWindowPos With {.Value = "Normal:10:20:800:600:251|190|Grid|Name"}
        Using form As New MainForm
            form.Show()
            position.Recall(form)
            Assert.Equal(New Rectangle(10, 20, 800, 600), form.Bounds)
            Assert.Equal("251|190|Grid|Name", form.WindowInfo)
        End Using
        ' A value with only three fields does not replace the stored one, so Value reads back
        ' unchanged.
        position.Value = "Maximized:1:2"
        Assert.Equal("Normal:10:20:800:600:251|190|Grid|Name", position.Value)
    End Sub

    <Fact>
    Public Sub Options_AreSavedOnOK_KeptOnCancel_AndWriteOrRemoveTheRunEntry()
        Dim main As MainForm = OpenMainWindow()
        ' Reads the per-user Run entry named TellyPrompter. Nothing means no log-on start is
        ' registered.
        Dim run As Func(Of Object) = Function() Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("TellyPrompter")
        ' Notify is toggled rather than set, so the first use turns it on and the third turns it
        ' off again. Index 1 of the days list is saved as 2.
        Dim change As Action(Of Form) =
            Sub(form)
                Dim options As OptionsForm = CType(form, OptionsForm)
                options.chkNotify.Checked = Not options.chkNotify.Checked
                options.cboNotifyDays.SelectedIndex = 1
                options.chkIncludeFinished.Checked = True
                options.chkNotifyOncePerDay.Checked = True
                options.cmdOK.PerformClick()
            End Sub
        WithDialogs(Sub() main.mnuView_Options.PerformClick(), change)
        Dim tvMan As CTVMan = TVManOf(main)
        ' One OK has to reach the manager's fields, Settings.dat and the Run entry, whose command
        ' ends with /notify.
        Assert.Equal({True, True, True}, {tvMan.settingsNotify, tvMan.settingsNotifyIncludeFinished, tvMan.settingsNotifyOncePerDay})
        Assert.Equal(2, tvMan.settingsNotificationDays)
        Assert.Contains("<Notify>True</Notify><NotifyDays>2</NotifyDays>", File.ReadAllText(GetFileLocation("Settings.dat")))
        Assert.EndsWith("TellyPrompter.exe"" /notify", CStr(run()))

        ' Cancel discards the unchecked box, so notification stays on.
        WithDialogs(Sub() main.mnuView_Options.PerformClick(),
                    Sub(form)
                        CType(form, OptionsForm).chkNotify.Checked = False
                        CType(form, OptionsForm).cmdCancel.PerformClick()
                    End Sub)
        Assert.True(tvMan.settingsNotify)
        ' Reusing change flips notify back off, and its OK removes the Run entry.
        WithDialogs(Sub() main.mnuView_Options.PerformClick(), change)
        Assert.Null(run())
    End Sub

    <Fact>
    Public Sub Notification_ListsTheFavouritesOfTheNextDays_OrSaysThereAreNone()
        Using form As New MainForm
            Dim tvMan As CTVMan = TVManOf(form)
            ' Settings and programmes are loaded into the manager without showing the form, so
            ' BuildContent works from the files on disk.
            tvMan.LoadSettings()
            tvMan.LoadProgrammes(False)
            ' Two days covers today and tomorrow, as the heading below states.
            tvMan.settingsNotificationDays = 2
            Dim notification As New NotificationForm(tvMan)
            notification.BuildContent()
            Dim page As String = LastPage()
            Assert.Contains("<p>The following programmes are scheduled for today and tomorrow:</p>", page)
            ' From 21:00 on only one showing is expected instead of two, because finished
            ' programmes stay out until IncludeFinished is set below.
            Assert.Equal(If(Now.Hour >= 21, 1, 2), Text.RegularExpressions.Regex.Matches(page, "The Quiz Hour").Count)
            Assert.Contains("<span class=""Channel"">ITV London</span>", page)
            Assert.Contains("<div class=""Body"">" & Environment.NewLine & "Contestants answer questions for the jackpot. (WS)", page)

            ' Without descriptions the body text gives way to a title attribute. Including
            ' finished programmes brings back both showings whatever the hour.
            tvMan.settingsNotifyIncludeDescriptions = False
            tvMan.settingsNotifyIncludeFinished = True
            notification.BuildContent()
            page = LastPage()
            Assert.Equal(2, Text.RegularExpressions.Regex.Matches(page, ">The Quiz Hour<").Count)
            Assert.Contains("<span title=""header=[&lt;span", page)

            ' shown collects, in order, whether the new-version link is visible, the About
            ' window's title and the notification's dialog result.
            Dim shown As New List(Of String)
            ' A LatestVersion above the current 300 makes the notification show its new-version
            ' link.
            tvMan.LatestVersion = 301
            notification = New NotificationForm(tvMan)
            WithDialogs(Sub() shown.Add(notification.ShowDialog().ToString),
                        Sub(window)
                            If window Is notification Then
                                shown.Add(CStr(notification.lnkNewVersion.Visible))
                                ' Print finds no printer and reports it as a message. About opens
                                ' a nested dialog that the ElseIf branch closes. Open ends the
                                ' notification with OK.
                                notification.mnuFile_Print.PerformClick()
                                notification.mnuHelp_About.PerformClick()
                                notification.cmdOpen.PerformClick()
                            ElseIf TypeOf window Is AboutForm Then
                                shown.Add(window.Text)
                                window.Close()
                            End If
                        End Sub)
            Assert.Equal({"True", "About TellyPrompter", "OK"}, shown)
            Assert.Equal({"No printers could be detected on your computer."}, Messages)

            ' With no favourites and a single day, the page says none are on today.
            tvMan.Favourites.Clear()
            tvMan.settingsNotificationDays = 1
            notification = New NotificationForm(tvMan)
            notification.BuildContent()
            Assert.Contains("<p>None of your favourite programmes are on today.</p>", LastPage())
        End Using
    End Sub

    ''' <summary>
    ''' Runs TellyPrompter.exe /notify as the log-on entry does: True when it shows the notification
    ''' (which is then closed), False when it ends by itself.
    ''' </summary>
    Private Shared Function StartNotification() As Boolean
        ' The program runs under mono with the tests' proxy address passed as http_proxy, so the
        ' child process reaches the same test server.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TellyPrompter.exe") & """ /notify") With {.UseShellExecute = False}
        info.EnvironmentVariables("http_proxy") = CType(Net.WebRequest.DefaultWebProxy, Net.WebProxy).Address.ToString
        ' As on a system whose code page is not UTF-8.
        info.EnvironmentVariables("LANG") = "C"
        ' Pages are counted before the start so the loop can tell a page written by this process
        ' from earlier ones.
        Dim pages As Integer = Directory.GetFiles(PagesFolder, "*.htm").Length
        Using notify As Process = Process.Start(info)
            ' Polls every 100 ms for up to about 30 seconds. An exit means the program chose to
            ' show nothing. A new page with the TellyPrompter heading means the notification is
            ' up.
            For wait As Integer = 1 To 300
                If notify.WaitForExit(100) Then Return False
                If Directory.GetFiles(PagesFolder, "*.htm").Length > pages AndAlso LastPage().Contains("<h1>TellyPrompter</h1>") Then
                    notify.Kill()
                    Return True
                End If
            Next
            notify.Kill()
            Throw New TimeoutException("TellyPrompter /notify neither ended nor showed the notification")
        End Using
    End Function

    <Fact>
    Public Sub NotifyStart_ShowsTheFavourites_ButClosesWhenShownTodayOrWhenNothingIsFound()
        ' The settings are kept from before any run, so the last case can restore them without the
        ' LastStartupNotification date that the first run writes.
        Dim settings As String = File.ReadAllText(GetFileLocation("Settings.dat"))
        ' Listings last fetched yesterday are fetched again, and a title beyond ASCII comes through whole.
        Dim data As String = CopyOfServerData()
        Dim listing As String = Path.Combine(data, "listings", "26.txt")
        File.WriteAllText(listing, File.ReadAllText(listing).Replace("The Quiz Hour", "The Quiz Hour " & ChrW(&H2013) & " Finals"))
        UseServer(data)
        File.SetLastWriteTime(GetFileLocation("Programmes.dat"), Today.AddDays(-1))
        ' The first run shows the notification and records today's date as the last start-up
        ' notification.
        Assert.True(StartNotification())
        Assert.Contains("The Quiz Hour " & ChrW(&H2013) & " Finals", LastPage())
        Assert.Contains("<LastStartupNotification>" & Format(Today, "yyyy-MM-dd"), File.ReadAllText(GetFileLocation("Settings.dat")))

        ' With once-per-day on and today's date already recorded, the second run has to end
        ' without showing anything.
        File.WriteAllText(GetFileLocation("Settings.dat"), File.ReadAllText(GetFileLocation("Settings.dat")).Replace("<NotifyOncePerDay>False", "<NotifyOncePerDay>True"))
        Assert.False(StartNotification())

        ' Restoring the earlier settings removes today's date, so once-per-day plays no part. With
        ' Favourites.dat deleted there is nothing to find, and the run still ends without writing
        ' the notification page.
        File.WriteAllText(GetFileLocation("Settings.dat"), settings.Replace("<NotifyIfNothing>False", "<NotifyIfNothing>True"))
        File.Delete(GetFileLocation("Favourites.dat"))
        Assert.False(StartNotification())
        Assert.DoesNotContain("<h1>TellyPrompter</h1>", LastPage())
    End Sub

    <Fact>
    Public Sub CheckForUpdates_OffersANewerVersion_OrSaysItIsUpToDate()
        ' The server's LatestVersion is 300, the same as the current version, so the check reports
        ' up to date and the status-bar link stays hidden.
        Dim main As MainForm = OpenMainWindow()
        WithDialogs(Sub() main.mnuHelp_CheckForUpdates.PerformClick())
        Assert.Equal({"Your TellyPrompter installation is already up to date." & vbCrLf & vbCrLf & "TellyPrompter will check periodically and automatically display" & vbCrLf & "a notification message if an update becomes available."}, Messages)
        Assert.False(main.tslblNewVersion.Visible)

        Dim data As String = CopyOfServerData()
        File.WriteAllText(Path.Combine(data, "TellyPrompterInfo.xml"), File.ReadAllText(Path.Combine(data, "TellyPrompterInfo.xml")).Replace("<LatestVersion>300<", "<LatestVersion>301<"))
        UseServer(data)
        Dim offered As New List(Of String)
        ' The first offer is answered Upgrade Later and the second More Information. The main
        ' window must stay visible after both.
        Dim later As Action(Of Form) =
            Sub(form)
                Dim newVersion As NewVersionForm = CType(form, NewVersionForm)
                offered.Add(newVersion.lblMessage.Text)
                If offered.Count = 1 Then newVersion.cmdUpgradeLater.PerformClick() Else newVersion.cmdMoreInformation.PerformClick()
            End Sub
        WithDialogs(Sub() main.mnuHelp_CheckForUpdates.PerformClick(), later)
        Assert.Equal(301, TVManOf(main).LatestVersion)
        Assert.True(main.tslblNewVersion.Visible)
        ' Clicking the status-bar link brings up the same offer a second time.
        WithDialogs(Sub() Invoke(main, "tslblNewVersion_Click", main.tslblNewVersion, EventArgs.Empty), later)
        Assert.Equal(2, offered.Count)
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Public Sub About_ShowsTheProgramsTitleAndVersion()
        Dim main As MainForm = OpenMainWindow()
        Dim about As String = Nothing
        WithDialogs(Sub() main.mnuHelp_About.PerformClick(),
                    Sub(form)
                        Dim box As AboutForm = CType(form, AboutForm)
                        about = box.lblTitle.Text & " " & box.lblVersion.Text
                        box.cmdOK.PerformClick()
                    End Sub)
        ' The last part of the displayed version equals CurrentVersion.
        Assert.Equal("TellyPrompter Version 3.0.0.300", about)
        Assert.Equal(300, TVManOf(main).CurrentVersion)
    End Sub

    <Fact>
    Public Sub Help_OpensTheTopicsPageOfTheHelpFile_OrSaysTheFileIsMissing()
        Dim helpFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TellyPrompterHelp.chm")
        ' Reading the .chm as ASCII is enough to find the topic paths, which sit in it as plain
        ' text. Each HelpTopics name must appear as a page under /HelpFiles/.
        Dim contents As String = Text.Encoding.ASCII.GetString(File.ReadAllBytes(helpFile))
        For Each topic As String In [Enum].GetNames(GetType(CHelp.HelpTopics))
            Assert.Contains("/HelpFiles/" & topic & ".htm", contents)
        Next

        ' A shell script set as MONO_HELP_VIEWER writes its arguments to shown.txt, so the test
        ' can see what the help call passed.
        Dim viewer As String = Path.Combine(PagesFolder, "viewer.sh")
        Dim shown As String = Path.Combine(PagesFolder, "shown.txt")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & shown & """" & vbLf)
        Process.Start("chmod", "+x """ & viewer & """").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Dim main As MainForm = OpenMainWindow()
        ' F1 must pass the help file path followed by ::/HelpFiles/index.htm.
        Invoke(main, "MainForm_KeyDown", main, New KeyEventArgs(Keys.F1))
        ' The viewer runs as its own process, so the test waits up to 5 seconds for its output.
        For wait As Integer = 1 To 50
            If File.Exists(shown) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(helpFile & "::/HelpFiles/index.htm", File.ReadAllText(shown).Trim)

        ' The help file is moved aside to test the missing-file message, and Finally moves it back
        ' so other tests still find it.
        File.Move(helpFile, helpFile & ".away")
        Try
            WithDialogs(Sub() TVManOf(main).HelpObj.DisplayHelpTopic(CHelp.HelpTopics.search))
        Finally
            File.Move(helpFile & ".away", helpFile)
        End Try
        Assert.Equal("Unable to locate help file '" & helpFile & "'", Messages(0))
    End Sub

    <Fact>
    Public Sub DeveloperReport_ListsChannelsMissingFromTheFeedAndNewFeedChannels()
        Using form As New MainForm
            Dim tvMan As CTVMan = TVManOf(form)
            tvMan.LoadSettings()
            ' Removing bbcone and adding "extra" makes the stored channels differ from
            ' channels.dat both ways. The single message must report extra as gone and without
            ' channel numbers, and 92 and 500 as new.
            tvMan.AllChannels.Remove(tvMan.AllChannels("bbcone"))
            tvMan.AllChannels.Add(New CChannel(tvMan) With {.Id = "extra", .RTID = "777", .Name = "Extra", .IsSupported = True})
            tvMan.AllChannels("itvlondon").IsSupported = True
            WithDialogs(Sub() tvMan.AllChannels.DownloadChannels_NotifyChanges())
        End Using
        Assert.Equal("TellyPrompter channel update:" & vbCrLf & vbCrLf & "Channel extra (Extra, rtid = 777) no longer appears in channels.dat" & vbCrLf & "New RT channel found: 92|BBC One" & vbCrLf & "New RT channel found: 500|Old Channel" & vbCrLf & "Channel extra (Extra) has no channel numbers", Messages.Single)
    End Sub
End Class
