' Edits a saved favourite search, or runs a one-off programme search when SearchMode is set, using
' the same controls for both. The constructor fills the time lists, loads any existing favourite
' into the controls through PutFavourite, then hides or relabels controls for search mode. Channel
' and day choices live in the Days and Channels string fields, which the child dialogs replace and
' ShowChannels and ShowDays display. OK or create-as-favourite closes the dialog only after
' ValidateData passes, and the caller then reads the values back through GetFavourite.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Friend Class FavouriteForm

    Private tvMan As CTVMan
    Private editFavourite As CFavourite

    ''' <summary>
    ''' Comma-separated day names, defaulting to the full week; ShowDays also treats "*" as every
    ''' day.
    ''' </summary>
    Public Days As String = "Sunday,Monday,Tuesday,Wednesday,Thursday,Friday,Saturday"
    ''' <summary>
    ''' "*" means all channels; otherwise a comma-separated list of channel ids, used as keys into
    ''' tvMan.AllChannels.
    ''' </summary>
    Public Channels As String = "*"

    Public Sub New(ByVal TVMan As CTVMan, Optional ByVal editFavourite As CFavourite = Nothing, Optional ByVal SearchMode As Boolean = False)

        ' Required by the Windows Form Designer
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cboStartTime.SelectedIndex = 0
        ' Index 0 of cboNotification means notify; GetFavourite and PutFavourite both rely on that
        ' mapping.
        cboNotification.SelectedIndex = 0

        ' Fill start time combos with time
        Dim i As Integer
        ' Two entries per hour give 48 items, so item n is n*30 minutes after midnight, e.g. item
        ' 19 is 09:30.
        For i = 0 To 23
            cboStartTime1.Items.Add(Format(i, "00") & ":00")
            cboStartTime1.Items.Add(Format(i, "00") & ":30")
            cboStartTime2.Items.Add(Format(i, "00") & ":00")
            cboStartTime2.Items.Add(Format(i, "00") & ":30")
        Next i
        ' Defaults both time lists to 12:00 (item 24, 720 minutes).
        cboStartTime1.SelectedIndex = 24
        cboStartTime2.SelectedIndex = 24

        ' tvMan must be set before PutFavourite runs, because PutFavourite calls ShowChannels,
        ' which reads tvMan.AllChannels.
        Me.tvMan = TVMan

        Me.editFavourite = editFavourite

        ' The time lists are filled first so that PutFavourite can set their SelectedIndex from
        ' the stored minutes.
        If editFavourite IsNot Nothing Then
            PutFavourite(editFavourite)
        End If

        ' In search mode the description box is hidden, and ValidateData, the help handlers and
        ' Load all use its visibility to tell the two modes apart.
        If SearchMode = True Then
            Me.Text = "Find Programmes"
            lblDescription.Visible = False
            txtDescription.Visible = False
            lblSearchTitle.Visible = True
            ' The search title label moves into the hidden description label's place.
            lblSearchTitle.Top = lblDescription.Top
            lblNotification.Visible = False
            cboNotification.Visible = False
            cmdCreateAsFavourite.Visible = True
            cmdOK.Text = "Find"
        ElseIf editFavourite IsNot Nothing Then
            Me.Text = "Edit Favourite"
        End If

        ' Runs even without a favourite so the boxes show the defaults, which display as "All".
        ShowChannels()
        ShowDays()

    End Sub

    ' Channel selection options
    '*****************************************************************************

    Private Sub cmdSelectDays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectDays.Click

        ' The dialog starts from the current Days, and Days is replaced only when the user
        ' confirms with OK.
        Dim SelectDaysFormObj As New SelectDaysForm(Days)

        If SelectDaysFormObj.ShowDialog(Me) = DialogResult.OK Then
            Days = SelectDaysFormObj.Days
            ShowDays()
        End If

    End Sub

    Private Sub cmdSelectChannels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectChannels.Click

        Dim channelSelectorFormObj As New ChannelSelectorForm(tvMan, ChannelSelectorForm.SelectionModeEnum.SelectSearchChannels, Channels)
        Dim chn As String

        If channelSelectorFormObj.ShowDialog(Me) = DialogResult.OK Then

            ' Choosing all channels is stored as "*" rather than as a list of every id.
            If channelSelectorFormObj.radAllChannels.Checked Then
                Channels = "*"
            Else
                Channels = ""
                ' The ids are joined with commas and no trailing separator, so three selected ids
                ' give "id1,id2,id3".
                For Each chn In channelSelectorFormObj.SelectedChannels()
                    If Len(Channels) > 0 Then
                        Channels = Channels & ","
                    End If
                    Channels = Channels & chn
                Next
            End If

            ShowChannels()

        End If

    End Sub

    Private Sub ShowChannels()

        Dim channelId As String
        Dim channelNames As String = Nothing

        If Channels = "*" Then
            txtChannels.Text = "All"
        Else
            ' Parse the string
            For Each channelId In Split(Channels, ",")
                ' channelNames starts as Nothing, and Len(Nothing) is 0, so the first name gets no
                ' leading separator.
                If Len(channelNames) > 0 Then channelNames = channelNames & ", "
                ' Each id is looked up in tvMan.AllChannels for its display name.
                channelNames = channelNames & tvMan.AllChannels(channelId).Name
            Next
            txtChannels.Text = channelNames
        End If

    End Sub

    Private Sub ShowDays()

        ' Only these exact strings get short labels; any other order is shown as the raw list with
        ' spaces, e.g. "Monday,Friday" becomes "Monday, Friday".
        Select Case Days
            Case "Sunday,Monday,Tuesday,Wednesday,Thursday,Friday,Saturday", "*"
                txtDays.Text = "All"
            Case "Sunday,Saturday"
                txtDays.Text = "Weekends"
            Case "Monday,Tuesday,Wednesday,Thursday,Friday"
                txtDays.Text = "Weekdays"
            Case Else
                txtDays.Text = Replace(Days, ",", ", ")
        End Select

    End Sub


    ''' <summary>
    ''' Copies the controls into a favourite the caller supplies. In each Select Case True the first
    ''' checked radio wins, and if none is checked the property keeps its old value.
    ''' </summary>
    Public Sub GetFavourite(ByVal Favourite As CFavourite)

        With Favourite
            .Description = txtDescription.Text
            .SearchText = txtSearchText.Text
            Select Case True
                Case radTypeExactMatch.Checked
                    .SearchType = CFavourite.SearchTypeEnum.ExactMatch
                Case radTypeContains.Checked
                    .SearchType = CFavourite.SearchTypeEnum.Contains
                Case radTypeAllWords.Checked
                    .SearchType = CFavourite.SearchTypeEnum.AllWords
                Case radTypeAnyWord.Checked
                    .SearchType = CFavourite.SearchTypeEnum.AnyWord
            End Select
            Select Case True
                Case radAreaTitle.Checked
                    .SearchArea = CFavourite.SearchAreaEnum.TitleOnly
                Case radAreaTitleDescription.Checked
                    .SearchArea = CFavourite.SearchAreaEnum.TitleAndDescription
            End Select
            .Channels = Channels
            .Days = Days
            ' The time items become minutes, e.g. item 18 gives 540. StartTimeTime2 is written
            ' only for Between, and Any writes neither time, so earlier values stay on the object.
            Select Case cboStartTime.SelectedIndex
                Case 0
                    .StartTimeMode = CFavourite.StartTimeEnum.Any
                Case 1
                    .StartTimeMode = CFavourite.StartTimeEnum.After
                    .StartTimeTime1 = cboStartTime1.SelectedIndex * 30
                Case 2
                    .StartTimeMode = CFavourite.StartTimeEnum.Before
                    .StartTimeTime1 = cboStartTime1.SelectedIndex * 30
                Case 3
                    .StartTimeMode = CFavourite.StartTimeEnum.Between
                    .StartTimeTime1 = cboStartTime1.SelectedIndex * 30
                    .StartTimeTime2 = cboStartTime2.SelectedIndex * 30
            End Select
            .Notify = (cboNotification.SelectedIndex = 0)
            .IgnoreRepeats = chkIgnoreRepeats.Checked
        End With

    End Sub

    ''' <summary>
    ''' Reverses GetFavourite. Integer division maps minutes back to an item, so 545 \ 30 gives item
    ''' 18 (09:00).
    ''' </summary>
    Public Sub PutFavourite(ByVal Favourite As CFavourite)

        With Favourite
            txtDescription.Text = .Description
            txtSearchText.Text = .SearchText
            Select Case .SearchType
                Case CFavourite.SearchTypeEnum.ExactMatch
                    radTypeExactMatch.Checked = True
                Case CFavourite.SearchTypeEnum.Contains
                    radTypeContains.Checked = True
                Case CFavourite.SearchTypeEnum.AllWords
                    radTypeAllWords.Checked = True
                Case CFavourite.SearchTypeEnum.AnyWord
                    radTypeAnyWord.Checked = True
            End Select
            Select Case .SearchArea
                Case CFavourite.SearchAreaEnum.TitleOnly
                    radAreaTitle.Checked = True
                Case CFavourite.SearchAreaEnum.TitleAndDescription
                    radAreaTitleDescription.Checked = True
            End Select
            Channels = .Channels
            Days = .Days
            ' Changing cboStartTime.SelectedIndex raises cboStartTime_SelectedIndexChanged, which
            ' shows the time lists that match the mode.
            Select Case .StartTimeMode
                Case CFavourite.StartTimeEnum.Any
                    cboStartTime.SelectedIndex = 0
                Case CFavourite.StartTimeEnum.After
                    cboStartTime.SelectedIndex = 1
                    cboStartTime1.SelectedIndex = .StartTimeTime1 \ 30
                Case CFavourite.StartTimeEnum.Before
                    cboStartTime.SelectedIndex = 2
                    cboStartTime1.SelectedIndex = .StartTimeTime1 \ 30
                Case CFavourite.StartTimeEnum.Between
                    cboStartTime.SelectedIndex = 3
                    cboStartTime1.SelectedIndex = .StartTimeTime1 \ 30
                    cboStartTime2.SelectedIndex = .StartTimeTime2 \ 30
            End Select
            If .Notify Then
                cboNotification.SelectedIndex = 0
            Else
                cboNotification.SelectedIndex = 1
            End If
            chkIgnoreRepeats.Checked = .IgnoreRepeats
            ShowChannels()
            ShowDays()
        End With

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' DialogResult is set only when validation passes; otherwise the form stays open for the
        ' user to correct the input.
        If ValidateData() Then
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' The checks run in order, and the first failure shows a message, focuses the faulty control
    ''' and returns False.
    ''' </summary>
    Private Function ValidateData() As Boolean

        ' The description is required only when it is visible, that is, outside search mode.
        If (Len(Trim(txtDescription.Text)) = 0 AndAlso txtDescription.Visible) Then
            MsgBox("Please enter a valid description for this favourite.", MsgBoxStyle.Exclamation)
            txtDescription.Focus()
            Return False
        End If

        If Len(Trim(txtSearchText.Text)) = 0 Then
            MsgBox("Please enter a valid search text for this favourite.", MsgBoxStyle.Exclamation)
            txtSearchText.Focus()
            Return False
        End If

        ' If both times fields are visible then check that the end time is after the start time
        If cboStartTime1.Visible = True Then
            If cboStartTime2.Visible = True Then
                If cboStartTime2.SelectedIndex < cboStartTime1.SelectedIndex Then
                    MsgBox("Please select an end time that is after the start time.", MsgBoxStyle.Exclamation)
                    cboStartTime2.Focus()
                    Return False
                End If
            End If
        End If

        ' Check that the description is unique
        If txtDescription.Visible Then
            ' Favourites are looked up by description. A match is allowed only when it is the same
            ' object being edited, so saving a favourite under its own name still succeeds.
            If tvMan.Favourites(txtDescription.Text) IsNot Nothing Then
                If (editFavourite Is Nothing) OrElse (editFavourite IsNot tvMan.Favourites(txtDescription.Text)) Then
                    MsgBox("You already have a favourite with this description. Please use a different description.", MsgBoxStyle.Exclamation)
                    txtDescription.Focus()
                    Return False
                End If
            End If
        End If

        Return True

    End Function

    Private Sub cboStartTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStartTime.SelectedIndexChanged

        ' Item 0 is any time, 1 and 2 are after and before with one time, and 3 is between with
        ' two times.
        Select Case cboStartTime.SelectedIndex
            Case 0
                ' Any time
                cboStartTime1.Visible = False
                cboStartTime2.Visible = False
                lblStartTimeBetween.Visible = False
            Case 1, 2
                ' After/Before
                cboStartTime1.Visible = True
                cboStartTime2.Visible = False
                lblStartTimeBetween.Visible = False
            Case 3
                ' Between
                cboStartTime1.Visible = True
                cboStartTime2.Visible = True
                lblStartTimeBetween.Visible = True
        End Select

    End Sub

    Private Sub txtDescription_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.Leave

        ' Prefills the search text from the description only when the search text is still empty,
        ' so text the user typed is never overwritten.
        If Len(txtSearchText.Text) = 0 Then
            txtSearchText.Text = txtDescription.Text
        End If

    End Sub

    Private Sub cmdCreateAsFavourite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateAsFavourite.Click

        If ValidateData() Then
            ' Closes with Retry instead of OK, after the same validation, so the caller can tell
            ' this button apart from Find.
            Me.DialogResult = DialogResult.Retry
        End If

    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click

        ' Chooses the help topic by mode: add-favourite when the description is visible, search
        ' otherwise.
        If txtDescription.Visible = True Then
            tvMan.HelpObj.DisplayHelpTopic(NorleZa.TellyPrompter.CHelp.HelpTopics.addfavourite)
        Else
            tvMan.HelpObj.DisplayHelpTopic(NorleZa.TellyPrompter.CHelp.HelpTopics.search)
        End If

    End Sub

    Private Sub FavouriteForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Record position of window
        tvMan.StoreWindowPos(Me)

    End Sub

    Private Sub FavouriteForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 opens the same mode-dependent help topic as the help button.
        If e.KeyCode = Keys.F1 Then
            If txtDescription.Visible = True Then
                tvMan.HelpObj.DisplayHelpTopic(NorleZa.TellyPrompter.CHelp.HelpTopics.addfavourite)
            Else
                tvMan.HelpObj.DisplayHelpTopic(NorleZa.TellyPrompter.CHelp.HelpTopics.search)
            End If
        End If

    End Sub

    Private Sub FavouriteForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Restore window position
        tvMan.RecallWindowPos(Me)

        ' Move controls if necessary
        If txtDescription.Visible = False Then
            ' In search mode the form is shortened by the vertical distance between the start-time
            ' and notification rows.
            Me.Height = Me.Height - (cboNotification.Top - cboStartTime.Top)
        End If


    End Sub

    Private Sub radTypeExactMatch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTypeExactMatch.CheckedChanged

        ' Exact match disables the search-area radios, but their checked state stays, and
        ' GetFavourite still copies it into SearchArea.
        If radTypeExactMatch.Checked Then
            radAreaTitle.Enabled = False
            radAreaTitleDescription.Enabled = False
        Else
            radAreaTitle.Enabled = True
            radAreaTitleDescription.Enabled = True
        End If

    End Sub

End Class
