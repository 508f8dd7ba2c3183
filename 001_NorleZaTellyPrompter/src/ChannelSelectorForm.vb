' Presents the channels held by the TV manager's channel collection in a checkable list view, in
' one of three modes: choosing the application's channels, choosing which channels a programme
' search applies to, or picking from newly available channels. The constructor builds the columns
' and fills the list through PopulateChannels. It then adjusts panels, title, menus and help for
' the mode. PopulateChannels decides which channels appear and which start checked, and then hands
' off to PopulateChannelNumbers and SortChannels; the sortColumn/sortOrder fields are shared with
' the column-click handler. Callers read the outcome through SelectedChannels, while the platform,
' region and other-regions controls write straight back into the shared collection and refresh the
' list.
Imports System.Collections.Specialized

Friend Class ChannelSelectorForm

    Public Enum SelectionModeEnum
        SelectAppChannels
        SelectSearchChannels
        SelectNewChannels
    End Enum

    ' This class will allow the user to select channels using platform, region,
    ' etc. filtering
    Private myTVMan As CTVMan
    ''' <summary>
    ''' When True, check changes do not refresh the status label; it is read only by
    ''' lvwChannels_ItemChecked.
    ''' </summary>
    Private disableStatus As Boolean
    ''' <summary>
    ''' Set once in the constructor; it decides which channels are listed, which start checked,
    ''' which menu entries show and the key under which the window position is stored.
    ''' </summary>
    Private myMode As SelectionModeEnum

    ''' <summary>
    ''' These are SubItems indexes, matching the order columns are added in the constructor; index 0
    ''' is the item's own text, so the first added subitem is CHANNELCOLUMN.
    ''' </summary>
    Private Const NAMECOLUMN As Integer = 0
    Private Const CHANNELCOLUMN As Integer = 1
    Private Const CATEGORYCOLUMN As Integer = 2
    Private Const PLATFORMCOLUMN As Integer = 3

    ''' <summary>
    ''' Sort state survives repopulation of the list, starting as channel number ascending, and is
    ''' changed only by column clicks.
    ''' </summary>
    Private sortColumn As Integer = CHANNELCOLUMN
    Private sortOrder As SortOrder = SortOrder.Ascending

    ''' <summary>
    ''' SearchChannelIds is a comma-separated list of channel ids, or "*" for all channels; only
    ''' search mode uses it, to pre-check items and pick the radio button.
    ''' </summary>
    Public Sub New(ByVal TVMan As CTVMan, ByVal mode As SelectionModeEnum, Optional ByVal SearchChannelIds As String = "")
        MyBase.New()
        InitializeComponent()
        myTVMan = TVMan
        myMode = mode

        With lvwChannels
            ' Set up the listview columns
            .Columns.Clear()
            .Columns.Add("Name", 200, HorizontalAlignment.Left)
            .Columns.Add("Channel", 60, HorizontalAlignment.Right)
            .Columns.Add("Category", 120, HorizontalAlignment.Left)
            .Columns.Add("Platforms", 300, HorizontalAlignment.Left)
        End With

        ' The list is filled before the mode setup below, so the combo and check box handlers
        ' fired by that setup act on a populated list.
        PopulateChannels(SearchChannelIds)

        Select Case mode
            Case SelectionModeEnum.SelectAppChannels
                pnlPlatform.Visible = True
                pnlChannelSelectionType.Visible = False
                ' The list moves up by the height difference between the two panels and grows by
                ' the same amount, so its bottom edge stays fixed; e.g. panels of 60 and 40 pixels
                ' move it up 20 and make it 20 taller.
                lvwChannels.Top = lvwChannels.Top - (pnlChannelSelectionType.Height - pnlPlatform.Height)
                lvwChannels.Height = lvwChannels.Height + (pnlChannelSelectionType.Height - pnlPlatform.Height)

                cboCurrentPlatform.Items.Clear()
                ' Only TV platforms are offered, and the current platform is matched
                ' case-insensitively, so "sky" would select "Sky".
                For Each platform As CPlatform In myTVMan.AllChannels.Platforms
                    If platform.Type = CChannel.ChannelType.TV Then
                        Dim index As Integer = cboCurrentPlatform.Items.Add(platform.Name)
                        If LCase(platform.Name) = LCase(TVMan.AllChannels.CurrentPlatform) Then
                            ' Setting SelectedIndex fires cboCurrentPlatform_SelectedIndexChanged,
                            ' which refreshes the channel numbers but skips sorting because the
                            ' form is not yet visible.
                            cboCurrentPlatform.SelectedIndex = index
                        End If
                    End If
                Next

                cboCurrentRegion.Items.Clear()
                For Each region As CRegion In myTVMan.AllChannels.Regions
                    Dim index As Integer = cboCurrentRegion.Items.Add(region.Name)
                    If LCase(region.Name) = LCase(TVMan.AllChannels.CurrentRegion) Then
                        cboCurrentRegion.SelectedIndex = index
                    End If
                Next

                ' If this assignment changes the box's state, its CheckedChanged handler rebuilds
                ' the list at once, because that handler has no Visible guard.
                chkIncludeOtherRegions.Checked = TVMan.AllChannels.IncludeAllRegions

                lvwChannels.ContextMenuStrip = mnuAppChannels

            Case SelectionModeEnum.SelectSearchChannels
                ' Show the radio buttons for All channels or Only those selected
                pnlPlatform.Visible = False
                pnlChannelSelectionType.Visible = True
                ' The search panel takes the platform panel's place, so the list keeps its
                ' designed position.
                pnlChannelSelectionType.Location = pnlPlatform.Location
                lblTitle.Text = "Please select the channels on which this programme should be displayed."

                If SearchChannelIds = "*" Then
                    radAllChannels.Checked = True
                Else
                    radSelectedChannels.Checked = True
                End If

                lvwChannels.ContextMenuStrip = mnuAppChannels
                cmdHelp.Visible = False

            Case SelectionModeEnum.SelectNewChannels
                ' No radio buttons, new title
                pnlPlatform.Visible = False
                pnlChannelSelectionType.Visible = False
                ' With both panels hidden, the list rises by the full selection-panel height and
                ' grows by the same amount.
                lvwChannels.Top = lvwChannels.Top - (pnlChannelSelectionType.Height)
                lvwChannels.Height = lvwChannels.Height + (pnlChannelSelectionType.Height)
                lblTitle.Text = "New channels are available for use in TellyPrompter. Please select any channels you wish to add to your selection."
                lvwChannels.ContextMenuStrip = mnuAppChannels
                cmdHelp.Visible = False

        End Select
    End Sub

    Private Sub PopulateChannels(Optional ByVal SearchChannelIDs As String = "")
        Try
            Dim ch As CChannel

            ' Layout, redraw and the cursor are restored in the Finally block even if filling the
            ' list throws.
            lvwChannels.SuspendLayout()
            lvwChannels.Redraw = False
            Me.Cursor = Cursors.WaitCursor
            lvwChannels.Items.Clear()
            ' Removing the sorter stops each Add from re-sorting; SortChannels installs a new
            ' sorter once the list is filled.
            lvwChannels.ListViewItemSorter = Nothing

            For Each ch In myTVMan.AllChannels

                ' If the channel applies to the current platform, add it to the list
                Dim bAddIt As Boolean = False

                ' The 'false' parameter tells it to ignore new channels
                If ch(False) Then
                    ' Of the channels that pass ch(False), app mode lists all of them, search mode
                    ' only those already Selected, and new mode only those flagged IsNew.
                    If myMode = SelectionModeEnum.SelectAppChannels Then
                        bAddIt = True
                    End If

                    If myMode = SelectionModeEnum.SelectSearchChannels AndAlso ch.Selected Then
                        bAddIt = True
                    End If

                    If myMode = SelectionModeEnum.SelectNewChannels AndAlso ch.IsNew Then
                        bAddIt = True
                    End If
                End If

                If bAddIt Then
                    Dim item As System.Windows.Forms.ListViewItem = lvwChannels.Items.Add(ch.Name)
                    ' A channel failing ch(True) is still listed and checkable, but drawn in grey.
                    If Not ch(True) Then item.ForeColor = SystemColors.GrayText

                    ' The channel id in Tag is the only link back to the data; numbers, info text,
                    ' menus and SelectedChannels all look channels up again through AllChannels by
                    ' this id.
                    item.Tag = ch.Id
                    ' Left blank here; PopulateChannelNumbers fills it after the loop.
                    item.SubItems.Add("")               ' ChanNums
                    item.SubItems.Add(ch.Category)     ' Category

                    ' Show all available platforms that carry this channel
                    Dim platformsList As String = ""
                    Dim pl As CPlatform
                    ' Lists every platform of the channel's own type that has a key in
                    ' ChannelNumbers, joined with ", "; a channel carried on platforms A and B
                    ' shows "A, B", and one carried on none shows an empty cell.
                    For Each pl In myTVMan.AllChannels.Platforms
                        If pl.Type = ch.Type Then
                            If ch.ChannelNumbers.ContainsKey(pl.Name) Then
                                If Len(platformsList) > 0 Then platformsList += ", "
                                platformsList += pl.Name
                            End If
                        End If
                    Next
                    item.SubItems.Add(platformsList)

                    Select Case myMode
                        Case SelectionModeEnum.SelectAppChannels
                            If ch.Selected Then
                                item.Checked = True
                            End If

                        Case SelectionModeEnum.SelectSearchChannels
                            ' Wrapping both sides in commas makes only whole ids match: for
                            ' SearchChannelIDs "1,12", id "2" looks for ",2," in ",1,12," and
                            ' fails, while id "12" matches. The text comparison ignores case.
                            If SearchChannelIDs = "*" OrElse InStr("," & SearchChannelIDs & ",", "," & ch.Id & ",", CompareMethod.Text) > 0 Then
                                item.Checked = True
                            End If

                        Case SelectionModeEnum.SelectNewChannels
                            ' New channels start checked only if ChannelNumbers returns something
                            ' for the current platform name.
                            If Not ch.ChannelNumbers(myTVMan.AllChannels.CurrentPlatform) Is Nothing Then
                                item.Checked = True
                            End If
                    End Select
                End If
            Next

            ' Set the channel numbers for the current platform
            PopulateChannelNumbers(lvwChannels)
            SortChannels()

        Finally
            lvwChannels.Redraw = True
            lvwChannels.ResumeLayout()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub PopulateChannelNumbers(ByVal ForList As System.Windows.Forms.ListView)
        For Each item As System.Windows.Forms.ListViewItem In ForList.Items
            ' Tag holds the channel id stored by PopulateChannels and is converted to a String
            ' implicitly.
            Dim sChannelId As String = item.Tag
            Dim ch As CChannel = myTVMan.AllChannels(sChannelId)
            Dim iChannelNo As Integer = ch.ActiveChannelNumber
            ' A channel number of 0 or 9999 leaves the cell blank; any other number is shown as
            ' text.
            If (iChannelNo <> 0) And (iChannelNo <> 9999) Then
                item.SubItems(CHANNELCOLUMN).Text = iChannelNo
            Else
                item.SubItems(CHANNELCOLUMN).Text = ""
            End If
        Next
    End Sub

    Private Sub SortChannels()
        ' A new sorter is made on every call and given the saved column and order before Sort
        ' reorders the items.
        Dim sorter As New ListViewColumnSorter
        lvwChannels.ListViewItemSorter = sorter
        sorter.SortColumn = sortColumn
        sorter.Order = sortOrder
        lvwChannels.Sort()
    End Sub

    ''' <summary>
    ''' Returns the Tag ids of checked items in list order, or an empty collection when nothing is
    ''' checked.
    ''' </summary>
    Friend Function SelectedChannels() As StringCollection
        ' Return the collection of selected channels
        Dim item As System.Windows.Forms.ListViewItem
        Dim retval As New StringCollection

        For Each item In lvwChannels.CheckedItems
            retval.Add(item.Tag.ToString)
        Next
        Return retval
    End Function

    Private Sub lvwChannels_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwChannels.Click
        ' Any click on the list switches the search radio to "selected channels", whatever the
        ' mode.
        radSelectedChannels.Checked = True
        ShowChannelInfo()
    End Sub

    Private Sub ShowChannelInfo()
        With lvwChannels
            ' Info is shown only when exactly one item is selected, and falls back to the channel
            ' name when the description is empty; otherwise the text is left as it was.
            If .SelectedItems.Count = 1 Then
                Dim ChanId As String = .SelectedItems(0).Tag.ToString
                txtChannelInfo.Text = myTVMan.AllChannels(ChanId).Description
                If Len(txtChannelInfo.Text) = 0 Then
                    txtChannelInfo.Text = myTVMan.AllChannels(ChanId).Name
                End If
            End If
        End With
    End Sub

    Private Sub UpdateStatus()
        ' Produces text such as "Selected 3 of 40 channels."
        TSLabel.Text = "Selected " & lvwChannels.CheckedItems.Count & " of " & lvwChannels.Items.Count & " channels."
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' If we were editing a show, we should make sure there is at least
        ' one channel selected
        If (lvwChannels.CheckedItems.Count = 0) AndAlso Not (myMode = SelectionModeEnum.SelectNewChannels) Then
            MsgBox("You must select at least one channel.", MsgBoxStyle.Exclamation)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub mnuAppChannels_SelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAppChannels_SelectAll.Click
        With lvwChannels
            For Each item As System.Windows.Forms.ListViewItem In .Items
                item.Checked = True
            Next
        End With
    End Sub

    Private Sub mnuAppChannels_SelectNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAppChannels_SelectNone.Click
        With lvwChannels
            For Each item As System.Windows.Forms.ListViewItem In .Items
                item.Checked = False
            Next
        End With
    End Sub

    Private Sub mnuAppChannels_SelectThis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAppChannels_SelectThis.Click
        With lvwChannels
            For Each item As System.Windows.Forms.ListViewItem In .Items
                ' Leaves checked only the first selected item. The Opening handler shows this
                ' entry only when an item is selected.
                item.Checked = (item Is .SelectedItems(0))
            Next
        End With
    End Sub

    Private Sub mnuAppChannels_SelectCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAppChannels_SelectCategory.Click
        ' Look up the channel's category and  select all channels in that category
        With lvwChannels
            ' Look through the list for channels of the same category and check them
            For Each item As System.Windows.Forms.ListViewItem In .Items
                ' Category matching is an exact text comparison against the first selected item's
                ' Category cell; items in other categories keep their state.
                If item.SubItems(CATEGORYCOLUMN).Text = .SelectedItems(0).SubItems(CATEGORYCOLUMN).Text Then
                    item.Checked = True
                End If
            Next
        End With
    End Sub

    Private Sub mnuAppChannels_DeselectCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAppChannels_DeselectCategory.Click
        ' Look up the channel's category and deselect all channels in that category
        With lvwChannels
            ' Look through the list for channels of the same category and uncheck them
            For Each item As System.Windows.Forms.ListViewItem In .Items
                If item.SubItems(CATEGORYCOLUMN).Text = .SelectedItems(0).SubItems(CATEGORYCOLUMN).Text Then
                    item.Checked = False
                End If
            Next
        End With
    End Sub

    Private Sub mnuAppChannels_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuAppChannels.Opening
        Dim selectedChannel As CChannel

        ' Entries tied to one channel appear only when an item is selected, and their captions
        ' come from that channel; "&" marks the access key.
        If lvwChannels.SelectedItems.Count > 0 Then
            Dim sChannelId As String = lvwChannels.SelectedItems(0).Tag.ToString
            selectedChannel = myTVMan.AllChannels(sChannelId)

            ' Set up the actions for the clicked channel.
            mnuAppChannels_SelectThis.Text = "Select &Only '" & lvwChannels.SelectedItems(0).Text & "'"
            mnuAppChannels_SelectThis.Visible = True

            ' If we know the channel home URL, offer it as a user option
            If Len(selectedChannel.HomeURL) > 0 Then
                mnuAppChannels_Sep1.Visible = True
                mnuAppChannels_ShowWebSite.Visible = True
                mnuAppChannels_ShowWebSite.Text = "View The " & selectedChannel.Name & " &Web Site"
            Else
                mnuAppChannels_Sep1.Visible = False
                mnuAppChannels_ShowWebSite.Visible = False
            End If

            ' Does the channel have a category?  If so, we can select them by category
            If Len(selectedChannel.Category) > 0 Then
                mnuAppChannels_SelectCategory.Visible = True
                mnuAppChannels_DeselectCategory.Visible = True

                mnuAppChannels_SelectCategory.Text = "Select All " & selectedChannel.Category & " &Channels"
                mnuAppChannels_DeselectCategory.Text = "&Deselect All " & selectedChannel.Category & " Channels"
            Else
                mnuAppChannels_SelectCategory.Visible = False
                mnuAppChannels_DeselectCategory.Visible = False
            End If
        Else
            ' No channel selected; don't display out-of-context options        
            mnuAppChannels_SelectThis.Visible = False
            mnuAppChannels_SelectCategory.Visible = False
            mnuAppChannels_DeselectCategory.Visible = False
            mnuAppChannels_Sep1.Visible = False
            mnuAppChannels_ShowWebSite.Visible = False
        End If

        ' Selecting by platform is offered in app and new-channel modes, both of which know a
        ' current platform.
        If myMode = SelectionModeEnum.SelectAppChannels Or myMode = SelectionModeEnum.SelectNewChannels Then
            mnuAppChannels_SelectForPlatform.Visible = True
            mnuAppChannels_SelectForPlatform.Text = "&Select All " & myTVMan.AllChannels.CurrentPlatform & " Channels"
        Else
            mnuAppChannels_SelectForPlatform.Visible = False
        End If

        ' This runs last, so outside app mode the web-site entry stays hidden even when the
        ' channel has a HomeURL.
        If Not myMode = SelectionModeEnum.SelectAppChannels Then
            mnuAppChannels_Sep1.Visible = False
            mnuAppChannels_ShowWebSite.Visible = False
        End If
    End Sub

    Private Sub cboCurrentPlatform_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCurrentPlatform.SelectedIndexChanged

        ' Change the current platform to display the new channel numbers
        myTVMan.AllChannels.CurrentPlatform = cboCurrentPlatform.Items(cboCurrentPlatform.SelectedIndex).ToString

        ' And show the new channel numbers for this platform
        PopulateChannelNumbers(lvwChannels)
        ' Sorting waits until the form is shown, since during construction PopulateChannels sorts
        ' anyway.
        If Me.Visible Then SortChannels()

    End Sub

    Private Sub cboCurrentRegion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCurrentRegion.SelectedIndexChanged
        ' Unlike a platform change, a region change rebuilds the whole list, which also resets
        ' every check to its mode default and drops the user's unsaved changes.
        myTVMan.AllChannels.CurrentRegion = cboCurrentRegion.Items(cboCurrentRegion.SelectedIndex).ToString
        If Me.Visible Then
            PopulateChannels()
        End If
    End Sub

    Private Sub mnuAppChannels_SelectForPlatform_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAppChannels_SelectForPlatform.Click
        ' Checks exactly the items whose channel has a number for the current platform and
        ' unchecks all the rest.
        For Each item As System.Windows.Forms.ListViewItem In lvwChannels.Items
            Dim selectedChannel As CChannel

            selectedChannel = myTVMan.AllChannels(item.Tag.ToString)
            If selectedChannel.ChannelNumbers.ContainsKey(myTVMan.AllChannels.CurrentPlatform) Then
                item.Checked = True
            Else
                item.Checked = False
            End If
        Next
    End Sub

    Private Sub mnuAppChannels_ShowWebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAppChannels_ShowWebSite.Click
        If lvwChannels.SelectedItems.Count > 0 Then
            Dim selectedChannel As CChannel
            selectedChannel = myTVMan.AllChannels(lvwChannels.SelectedItems(0).Tag.ToString)
            ' Opens the selected channel's HomeURL through the manager's LaunchBrowser.
            CTVMan.LaunchBrowser(selectedChannel.HomeURL)
        End If
    End Sub

    Private Sub lvwChannels_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwChannels.ColumnClick
        ' If the column is the same as the current column, toggle the sort order
        ' Otherwise, set a new sort order and apply the sort
        If e.Column <> sortColumn Then
            sortColumn = e.Column
            sortOrder = Windows.Forms.SortOrder.Ascending
        Else
            If sortOrder = Windows.Forms.SortOrder.Ascending Then
                sortOrder = Windows.Forms.SortOrder.Descending
            Else
                sortOrder = Windows.Forms.SortOrder.Ascending
            End If
        End If
        SortChannels()
    End Sub

    Private Sub lvwChannels_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvwChannels.ItemChecked
        ' Keeps the status label current on every check change unless disableStatus is set.
        If Not disableStatus Then UpdateStatus()
    End Sub

    Private Sub lvwChannels_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwChannels.SelectedIndexChanged
        ShowChannelInfo()
    End Sub

    Private Sub ChannelSelectorForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The key joins form name and mode, e.g. the name plus "_SelectNewChannels", so each mode
        ' keeps its own geometry; Load recalls with the same key.
        myTVMan.StoreWindowPos(Me.Name & "_" & Me.myMode.ToString, Me)
    End Sub

    Private Sub ChannelSelectorForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 picks the help topic by cmdHelp's visibility, and the constructor hides that button
        ' in search and new-channel modes.
        If e.KeyCode = Keys.F1 Then
            ' Pop up the help
            If Me.cmdHelp.Visible Then
                ' Channel selection help
                Me.myTVMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.channelselection)
            Else
                ' Main help
                Me.myTVMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.index)
            End If
        End If
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ' Uses the same topic choice as the F1 handler.
        If Me.cmdHelp.Visible Then
            ' Channel selection help
            Me.myTVMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.channelselection)
        Else
            ' Main help
            Me.myTVMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.index)
        End If

    End Sub

    Private Sub ChannelSelectorForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        myTVMan.RecallWindowPos(Me.Name & "_" & Me.myMode.ToString, Me)

        If Me.myMode = SelectionModeEnum.SelectNewChannels Then
            ' After the saved geometry is restored, new-channel mode cuts the height to two-thirds
            ' and moves the window down by a third of the new height; e.g. 600 becomes 400, and
            ' Top rises by 800 \ 6 = 133 with integer division. The width loses 50 pixels.
            Me.Height = Me.Height * 2 \ 3
            Me.Top += Me.Height * 2 \ 6
            Me.Width -= 50
        End If
        ' Sets the first status text once the list has been filled and positioned.
        UpdateStatus()
    End Sub

    Private Sub chkIncludeOtherRegions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeOtherRegions.CheckedChanged
        ' The flag is written into the shared collection and the list is rebuilt at once,
        ' resetting checks to their mode defaults.
        myTVMan.AllChannels.IncludeAllRegions = chkIncludeOtherRegions.Checked
        PopulateChannels()
    End Sub
End Class
