''' <summary>
''' A settings dialog that edits the notification options held on a shared CTVMan object. The
''' constructor copies those settings into the controls, and the OK button copies them back and sets
''' the dialog result to OK. Nothing is written to CTVMan until OK is clicked. The notify checkbox
''' enables or disables the controls in the notification group, and F1 or the Help button opens the
''' options help topic.
''' </summary>
Friend Class OptionsForm
    Dim myTVMan As CTVMan
    Public Sub New(ByVal TVMan As CTVMan)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        myTVMan = TVMan

        ' This must run after myTVMan is assigned, because every control value is read from it.
        PutSettings()

    End Sub
    Private Sub PutSettings()

        chkNotify.Checked = myTVMan.settingsNotify
        chkIncludeDescriptions.Checked = myTVMan.settingsNotifyIncludeDescriptions
        chkIncludeFinished.Checked = myTVMan.settingsNotifyIncludeFinished
        chkDoNotNotifyIfNothingFound.Checked = _
            myTVMan.settingsNotifyDoNotNotifyIfNothingFound
        chkNotifyOncePerDay.Checked = myTVMan.settingsNotifyOncePerDay

        ' The stored day count is 1-based while the combo index is 0-based, so a setting of 3
        ' selects index 2; GetSettings adds the 1 back.
        cboNotifyDays.SelectedIndex = myTVMan.settingsNotificationDays - 1

        'Set the enabled status of all controls
        EnableControls(chkNotify.Checked, grpNotificationControls.Controls)

    End Sub
    Private Sub GetSettings()

        myTVMan.settingsNotify = chkNotify.Checked
        myTVMan.settingsNotifyIncludeDescriptions = chkIncludeDescriptions.Checked
        myTVMan.settingsNotifyIncludeFinished = chkIncludeFinished.Checked
        myTVMan.settingsNotifyDoNotNotifyIfNothingFound = _
            chkDoNotNotifyIfNothingFound.Checked
        myTVMan.settingsNotifyOncePerDay = chkNotifyOncePerDay.Checked

        myTVMan.settingsNotificationDays = cboNotifyDays.SelectedIndex + 1

    End Sub

    Private Sub EnableControls(ByVal Enabled As Boolean, ByVal Controls As Control.ControlCollection)

        Dim ThisControl As Control

        ' This loop reaches only the direct children of the given collection, and only checkboxes,
        ' combo boxes and labels change.
        For Each ThisControl In Controls
            ' Select Case True runs the branch whose Case expression evaluates to True.
            Select Case True
                Case TypeOf ThisControl Is CheckBox, _
                TypeOf ThisControl Is ComboBox, _
                TypeOf ThisControl Is Label
                    ThisControl.Enabled = Enabled
            End Select
        Next

    End Sub

    Private Sub chkNotify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNotify.CheckedChanged
        EnableControls(chkNotify.Checked, grpNotificationControls.Controls)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        GetSettings()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub OptionsForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then myTVMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.options)
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        myTVMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.options)
    End Sub
End Class
