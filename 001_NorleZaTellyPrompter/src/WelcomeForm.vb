''' <summary>
''' A setup wizard dialog that steps the user through downloading channel data, choosing a TV
''' platform, region and radio platform, downloading programmes and setting a notification option.
''' Its pages are tabs in a tab control whose headers are hidden, so ShowPage is the only way pages
''' change, and it records the page in currentPage. cmdNext_Click reads currentPage, performs that
''' page's work through the CTVMan passed to the constructor, and chooses the next page, staying put
''' when a download fails. On the Finished page the Cancel button becomes Finish and closes the
''' dialog with OK instead of Cancel.
''' </summary>
Friend Class WelcomeForm

    Private myMainForm As MainForm
    Private myTVMan As CTVMan
    ''' <summary>
    ''' Read by both click handlers to decide what Next and Back do, so it must always match the tab
    ''' on show.
    ''' </summary>
    Public currentPage As WizardPages

    Public Sub New(ByVal MainForm As MainForm, ByVal TVMan As CTVMan)

        ' Wizard stuff
        InitializeComponent()

        ' Kept for the click handlers, which do all downloading, loading and saving through this
        ' object.
        myTVMan = TVMan
        myMainForm = MainForm

        ' Turn off the tab control
        With tabsWizardHost
            .Appearance = TabAppearance.FlatButtons
            .Multiline = False
            .SizeMode = TabSizeMode.Fixed
            ' A fixed item size of zero width and one pixel height, with flat buttons, hides the
            ' tab headers so the user cannot pick a page by clicking a tab.
            .ItemSize = New Size(0, 1)
        End With

        ' show the first page
        ShowPage(WizardPages.Welcome)
    End Sub


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Suppress Ctrl+Tab/Ctrl+Shift+Tab
        If keyData = (Keys.Control Or Keys.Tab) OrElse keyData = (Keys.Control Or Keys.Shift Or Keys.Tab) Then
            ' Returning True swallows the key, so the tab control cannot switch pages from the
            ' keyboard and bypass the Next checks.
            Return True
        End If

        If keyData = Keys.Escape Then
            ' Escape goes through the same path as clicking Cancel, so it asks for confirmation
            ' before the wizard is finished and closes with OK once it is.
            cmdCancel.PerformClick()
        End If

        ' handle keys in base
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Public Enum WizardPages
        NoPageSelected = -1
        Welcome = 0
        Channels = 1
        TVPlatform = 2
        PlatformsSelected = 3
        Programmes = 4
        Options = 5
        Finished = 6
    End Enum

    Private Sub ShowPage(ByVal NewPage As WizardPages)
        ' Tab control holds the individual pages

        Dim controlFocus As Control = Nothing
        Dim newTab As TabPage

        ' firstly set the 'current page' variable
        Select Case NewPage
            Case WizardPages.Welcome
                newTab = tabWelcome
                controlFocus = Nothing
            Case WizardPages.Channels ' Download channels
                newTab = tabChannels
                controlFocus = Nothing
            Case WizardPages.TVPlatform
                newTab = tabTVPlatform
                controlFocus = cboTVPlatform
            Case WizardPages.PlatformsSelected
                newTab = tabSelected
                controlFocus = Nothing
            Case WizardPages.Programmes ' Download programmes
                newTab = tabProgrammes
                controlFocus = Nothing
            Case WizardPages.Options
                newTab = tabOptions
                controlFocus = Nothing
            Case WizardPages.Finished
                newTab = tabFinished
                controlFocus = Nothing
            Case Else
                'Debug
                Debugger.Break()
        End Select

        ' Set before the button logic below, which reads currentPage rather than NewPage.
        Me.currentPage = NewPage
        tabsWizardHost.SelectedTab = newTab

        ' back button
        If Me.currentPage = WizardPages.Welcome Then
            ' can't go back from the first page
            cmdBack.Enabled = False
        ElseIf Me.currentPage = WizardPages.Finished Then
            ' no back button from the end
            cmdBack.Visible = False
            cmdNext.Visible = False
            cmdCancel.Text = "Finish"
            ' Cancel now acts as Finish, and making it the accept button lets Enter close the
            ' dialog with OK.
            Me.AcceptButton = cmdCancel
        Else
            cmdBack.Enabled = True
        End If

        If Me.currentPage = WizardPages.Finished Then
            ' 'cancel' button instead of 'next'
            cmdNext.Text = "&Finish"
        Else
            cmdNext.Text = "&Next >"
        End If

        If controlFocus IsNot Nothing Then
            ' A hidden control cannot take focus, so focus is only moved when the page control is
            ' visible.
            If controlFocus.Visible Then
                controlFocus.Focus()
            End If
        End If

        ' Repaints at once so the new page and button states show before any long download that
        ' follows.
        Me.Refresh()

    End Sub

    Private Function ValidatePage() As Boolean

        ' Both Select branches are empty, so the result is True for every page.
        ValidatePage = True

        Select Case currentPage
            Case WizardPages.Welcome
            Case Else
        End Select

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' Next is hidden only on the Finished page, so a visible Next means the wizard is still in
        ' progress.
        If cmdNext.Visible Then
            ' ie haven't finished yet
            If MsgBox("Are you sure you wish to cancel the setup wizard?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Setting DialogResult closes the form when it is shown with ShowDialog; answering
                ' No leaves it open.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        Dim NewPage As WizardPages

        ' The Finally block re-enables Next even when a download throws or the page fails
        ' validation.
        Try
            If ValidatePage() = False Then Exit Sub ' if the page has missing/invalid data, don't proceed

            ' prevent double-clickery
            cmdNext.Enabled = False

            Select Case currentPage
                Case WizardPages.Welcome
                    NewPage = WizardPages.Channels
                Case WizardPages.Channels
                    ' Download channel information
                    If myTVMan.AllChannels.DownloadChannels("startup") = False Then
                        'cancelled or failed
                        NewPage = WizardPages.Channels
                    Else
                        ' successful
                        myTVMan.LoadSettings()
                        ' Runs only after a successful download, once the saved settings have been
                        ' reloaded.
                        myTVMan.AllChannels.ClearNewStatus()
                        Dim platform As CPlatform

                        ' Populate platform list

                        ' Radio and TV boxes
                        If cboTVPlatform.Items.Count = 0 Then
                            ' clean list
                            cboRadioPlatform.Items.Clear()
                            ' Item 0 of the radio list is always this text, so real radio
                            ' platforms start at index 1.
                            cboRadioPlatform.Items.Add("Don't include any radio stations")
                            For Each platform In myTVMan.AllChannels.Platforms
                                If platform.Type = CChannel.ChannelType.TV Then
                                    cboTVPlatform.Items.Add(platform)
                                End If
                                If platform.Type = CChannel.ChannelType.Radio Then
                                    cboRadioPlatform.Items.Add(platform)
                                End If
                            Next
                        End If

                        ' Get TV region list
                        If cboTVRegion.Items.Count = 0 Then
                            Dim region As CRegion

                            For Each region In myTVMan.AllChannels.Regions
                                cboTVRegion.Items.Add(region)
                            Next
                        End If

                        ' check the TV list
                        If cboTVPlatform.Items.Count = 0 Then
                            ' didn't download
                            MsgBox("TellyPrompter was unable to download the channel data from the internet." & vbNewLine & vbNewLine & _
                                "Please check your internet connection and try again", _
                                MsgBoxStyle.Exclamation)
                            NewPage = WizardPages.Channels
                        Else
                            ' The TV list is known to be non-empty here, so index 0 is the first
                            ' TV platform.
                            cboTVPlatform.SelectedIndex = 0
                            ' For example, two radio platforms give a Count of 3, so index 1
                            ' selects the first platform; a Count of 1 means only the text entry
                            ' exists.
                            If cboRadioPlatform.Items.Count > 1 Then
                                ' select the second item, ie the first radio channel (not the "Dont include" one)
                                cboRadioPlatform.SelectedIndex = 1
                            Else
                                ' select the first item, the "Dont include" option
                                cboRadioPlatform.SelectedIndex = 0
                            End If

                            ' Check the region list
                            If cboTVRegion.Items.Count = 0 Then
                                ' didn't download
                                MsgBox("TellyPrompter was unable to download the channel data from the internet." & vbNewLine & vbNewLine & _
                                    "Please check your internet connection and try again", _
                                    MsgBoxStyle.Exclamation)
                                ' A missing region list is treated like a failed download and
                                ' keeps the user on the Channels page so Next retries.
                                NewPage = WizardPages.Channels
                            Else
                                cboTVRegion.SelectedIndex = 0
                                NewPage = WizardPages.TVPlatform
                            End If
                        End If
                    End If

                Case WizardPages.TVPlatform
                    ' TV platform selected

                    ' turn the selected channels into desired ones
                    myTVMan.AllChannels.CurrentPlatform = cboTVPlatform.SelectedItem.ToString()
                    myTVMan.AllChannels.CurrentRegion = cboTVRegion.SelectedItem.ToString()
                    myTVMan.AllChannels.SelectTVChannelsForPlatform(myTVMan.AllChannels.CurrentPlatform)

                    MainForm.DisplayChannels()
                    ' Saved after the channel selection so the chosen platform, region and
                    ' channels are persisted together.
                    myTVMan.SaveSettings()

                    NewPage = WizardPages.Programmes

                Case WizardPages.PlatformsSelected
                    NewPage = WizardPages.Programmes

                Case WizardPages.Programmes
                    ' Download programmes

                    If myTVMan.LoadProgrammes(True, False) = False Then
                        ' When loading fails the page stays the same, so pressing Next again
                        ' retries the programme download.
                        NewPage = WizardPages.Programmes
                    Else
                        MainForm.DisplayProgrammeList()
                        NewPage = WizardPages.Options
                    End If

                Case WizardPages.Options
                    ' The checkbox value is copied into settings and saved straight away, before
                    ' the Finished page is shown.
                    myTVMan.settingsNotify = chkNotify.Checked
                    myTVMan.SaveSettings()
                    NewPage = WizardPages.Finished

                Case WizardPages.Finished
                    ' nothing

            End Select

            ' Each branch above assigns NewPage, so a failed step shows the same page again rather
            ' than moving on.
            ShowPage(NewPage)

        Finally
            cmdNext.Enabled = True
        End Try

    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click

        Dim NewPage As WizardPages

        ' Only TVPlatform has a back target; on any other page NewPage keeps its default value 0,
        ' which is Welcome.
        Select Case currentPage
            Case WizardPages.TVPlatform
                NewPage = WizardPages.Welcome
        End Select

        ShowPage(NewPage)
    End Sub
End Class
