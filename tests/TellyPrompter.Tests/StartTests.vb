Imports NorleZa.TellyPrompter.My

''' <summary>
''' The program's start: the main window as My.Application creates it, and the first-run wizard.
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts from an empty data folder, as on a first run, with no settings file.
    ''' </summary>
    Public Sub New()
        FreshDataFolder()
        UseServer()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Clearing the default instance makes the next test's access create a new main window.
        MyProject.Forms.MainForm = Nothing
    End Sub

    <Fact>
    Public Sub MainWindow_IsCreatedWithItsManager_AndFindsNoSettings()
        Using form As New MainForm
            Dim tvMan As CTVMan = TVManOf(form)
            Assert.NotNull(tvMan.StatusFormObj)
            Assert.NotNull(tvMan.HelpObj)
            ' In a fresh folder no Settings.dat exists yet.
            Assert.False(tvMan.SettingsFileExists())
        End Using
    End Sub

    <Fact>
    Public Sub FirstRun_CancelAsksFirst()
        Dim stillOpen As Boolean
        Using main As New MainForm
            Dim wizard As New WelcomeForm(main, TVManOf(main))
            WithDialogs(Sub() wizard.ShowDialog(),
                        Sub(form)
                            If form IsNot wizard Then
                                ' The first confirmation is answered No, which keeps the wizard
                                ' open. The second is answered Yes, which closes it with Cancel,
                                ' so two identical messages are expected.
                                form.DialogResult = If(Messages.Count = 1, DialogResult.No, DialogResult.Yes)
                                Return
                            End If
                            wizard.cmdCancel.PerformClick()
                            stillOpen = wizard.DialogResult = DialogResult.None
                            wizard.cmdCancel.PerformClick()
                        End Sub)
            Assert.Equal(DialogResult.Cancel, wizard.DialogResult)
        End Using
        Assert.True(stillOpen)
        Assert.Equal({"Are you sure you wish to cancel the setup wizard?", "Are you sure you wish to cancel the setup wizard?"}, Messages)
    End Sub

    <Fact>
    Public Sub FirstRun_WizardDownloadsChannelsAndListings_AndTheMainWindowListsThem()
        Dim pages As New List(Of String)
        ' With no settings, showing the default main window brings up the wizard. The handler
        ' walks it page by page and records each page name.
        WithDialogs(
            Sub() MyProject.Forms.MainForm.Show(),
            Sub(form)
                Dim wizard As WelcomeForm = TryCast(form, WelcomeForm)
                If wizard Is Nothing Then Return
                pages.Add(wizard.currentPage.ToString)
                wizard.cmdNext.PerformClick()
                pages.Add(wizard.currentPage.ToString)
                wizard.cmdNext.PerformClick()
                pages.Add(wizard.currentPage.ToString & ":" & String.Join(",", wizard.cboTVPlatform.Items.Cast(Of Object)) & ":" & String.Join(",", wizard.cboTVRegion.Items.Cast(Of Object)))
                ' Index 1 picks London from England, London and Wales.
                wizard.cboTVRegion.SelectedIndex = 1
                wizard.cmdNext.PerformClick()
                pages.Add(wizard.currentPage.ToString)
                wizard.cmdNext.PerformClick()
                pages.Add(wizard.currentPage.ToString)
                wizard.chkNotify.Checked = True
                wizard.cmdNext.PerformClick()
                pages.Add(wizard.currentPage.ToString)
                ' Cancel on the Finished page ends the wizard without asking, as the empty
                ' Messages check confirms.
                wizard.cmdCancel.PerformClick()
            End Sub)

        Assert.Equal("", String.Join("|", Messages))
        Assert.Equal({"Welcome", "Channels", "TVPlatform:Freeview,Satellite:England,London,Wales", "Programmes", "Options", "Finished"}, pages)
        Dim main As MainForm = MyProject.Forms.MainForm
        Dim tvMan As CTVMan = TVManOf(main)
        Assert.True(File.Exists(GetFileLocation("Settings.dat")))
        Assert.True(File.Exists(GetFileLocation("Programmes.dat")))
        Assert.True(tvMan.settingsNotify)
        Assert.Equal(300, tvMan.LatestVersion)
        Assert.Null(tvMan.AllChannels("oldchannel"))
        ' The channel list ends with a (Favourites) entry after the downloaded channels.
        Assert.Equal({"BBC One", "News Now", "ITV London", "(Favourites)"}, main.lstChannel.Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Equal(28, tvMan.AllChannels("itvlondon").Programmes.Rows.Count)
        Assert.Equal(0, tvMan.AllChannels("newsnow").Programmes.Rows.Count)
        Assert.Equal("Displaying 4 programmes", main.tslblText.Text)
        ' The list view puts a day heading before the programmes, so "Displaying 4 programmes"
        ' gives five rows.
        Assert.Equal({Format(Today, "dddd"), "06:00 - 09:00", "17:00 - 17:30", "19:00 - 19:30", "22:30 - 23:30"}, main.lvwProgrammes.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

        ' The wizard was a modal dialog over the main window; the grid's page still serves.
        main.mnuView_Grid.PerformClick()
        ' The grid counts differently from the list, giving 8 programmes across 3 channel blocks
        ' in its page.
        Assert.Equal("Displaying 8 programmes from 3 channels", main.tslblText.Text)
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(LastPage(), "<div class=""Channel""").Count)
    End Sub
End Class
