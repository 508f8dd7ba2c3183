<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabNotification = New System.Windows.Forms.TabPage
        Me.chkNotify = New System.Windows.Forms.CheckBox
        Me.grpNotificationControls = New System.Windows.Forms.GroupBox
        Me.chkDoNotNotifyIfNothingFound = New System.Windows.Forms.CheckBox
        Me.chkIncludeFinished = New System.Windows.Forms.CheckBox
        Me.chkIncludeDescriptions = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboNotifyDays = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.chkNotifyOncePerDay = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.tabNotification.SuspendLayout()
        Me.grpNotificationControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(368, 280)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 24)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(272, 280)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabNotification)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(448, 264)
        Me.TabControl1.TabIndex = 0
        '
        'tabNotification
        '
        Me.tabNotification.Controls.Add(Me.chkNotify)
        Me.tabNotification.Controls.Add(Me.grpNotificationControls)
        Me.tabNotification.Location = New System.Drawing.Point(4, 22)
        Me.tabNotification.Name = "tabNotification"
        Me.tabNotification.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNotification.Size = New System.Drawing.Size(440, 238)
        Me.tabNotification.TabIndex = 0
        Me.tabNotification.Text = "Notification"
        Me.tabNotification.UseVisualStyleBackColor = True
        '
        'chkNotify
        '
        Me.chkNotify.AutoSize = True
        Me.chkNotify.BackColor = System.Drawing.SystemColors.Window
        Me.chkNotify.Location = New System.Drawing.Point(24, 7)
        Me.chkNotify.Name = "chkNotify"
        Me.chkNotify.Size = New System.Drawing.Size(280, 17)
        Me.chkNotify.TabIndex = 0
        Me.chkNotify.Text = "&Notify me of forthcoming favourites when I start my PC"
        Me.chkNotify.UseVisualStyleBackColor = False
        '
        'grpNotificationControls
        '
        Me.grpNotificationControls.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpNotificationControls.Controls.Add(Me.chkNotifyOncePerDay)
        Me.grpNotificationControls.Controls.Add(Me.chkDoNotNotifyIfNothingFound)
        Me.grpNotificationControls.Controls.Add(Me.chkIncludeFinished)
        Me.grpNotificationControls.Controls.Add(Me.chkIncludeDescriptions)
        Me.grpNotificationControls.Controls.Add(Me.Label2)
        Me.grpNotificationControls.Controls.Add(Me.cboNotifyDays)
        Me.grpNotificationControls.Controls.Add(Me.Label1)
        Me.grpNotificationControls.Location = New System.Drawing.Point(16, 8)
        Me.grpNotificationControls.Name = "grpNotificationControls"
        Me.grpNotificationControls.Size = New System.Drawing.Size(408, 216)
        Me.grpNotificationControls.TabIndex = 1
        Me.grpNotificationControls.TabStop = False
        '
        'chkDoNotNotifyIfNothingFound
        '
        Me.chkDoNotNotifyIfNothingFound.AutoSize = True
        Me.chkDoNotNotifyIfNothingFound.Location = New System.Drawing.Point(16, 112)
        Me.chkDoNotNotifyIfNothingFound.Name = "chkDoNotNotifyIfNothingFound"
        Me.chkDoNotNotifyIfNothingFound.Size = New System.Drawing.Size(271, 17)
        Me.chkDoNotNotifyIfNothingFound.TabIndex = 5
        Me.chkDoNotNotifyIfNothingFound.Text = "&Don't notify me if there are no forthcoming favourites"
        Me.chkDoNotNotifyIfNothingFound.UseVisualStyleBackColor = True
        '
        'chkIncludeFinished
        '
        Me.chkIncludeFinished.AutoSize = True
        Me.chkIncludeFinished.Location = New System.Drawing.Point(16, 88)
        Me.chkIncludeFinished.Name = "chkIncludeFinished"
        Me.chkIncludeFinished.Size = New System.Drawing.Size(245, 17)
        Me.chkIncludeFinished.TabIndex = 4
        Me.chkIncludeFinished.Text = "Include programmes that have already &finished"
        Me.chkIncludeFinished.UseVisualStyleBackColor = True
        '
        'chkIncludeDescriptions
        '
        Me.chkIncludeDescriptions.AutoSize = True
        Me.chkIncludeDescriptions.Location = New System.Drawing.Point(16, 64)
        Me.chkIncludeDescriptions.Name = "chkIncludeDescriptions"
        Me.chkIncludeDescriptions.Size = New System.Drawing.Size(175, 17)
        Me.chkIncludeDescriptions.TabIndex = 3
        Me.chkIncludeDescriptions.Text = "&Include programme descriptions"
        Me.chkIncludeDescriptions.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(280, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "days"
        '
        'cboNotifyDays
        '
        Me.cboNotifyDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNotifyDays.FormattingEnabled = True
        Me.cboNotifyDays.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.cboNotifyDays.Location = New System.Drawing.Point(176, 32)
        Me.cboNotifyDays.Name = "cboNotifyDays"
        Me.cboNotifyDays.Size = New System.Drawing.Size(95, 21)
        Me.cboNotifyDays.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Show programmes for the next:"
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(172, 280)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(88, 24)
        Me.cmdHelp.TabIndex = 1
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'chkNotifyOncePerDay
        '
        Me.chkNotifyOncePerDay.AutoSize = True
        Me.chkNotifyOncePerDay.Location = New System.Drawing.Point(16, 136)
        Me.chkNotifyOncePerDay.Name = "chkNotifyOncePerDay"
        Me.chkNotifyOncePerDay.Size = New System.Drawing.Size(258, 17)
        Me.chkNotifyOncePerDay.TabIndex = 6
        Me.chkNotifyOncePerDay.Text = "Only display the notification window &once per day"
        Me.chkNotifyOncePerDay.UseVisualStyleBackColor = True
        '
        'OptionsForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(464, 313)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "OptionsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TellyPrompter Options"
        Me.TabControl1.ResumeLayout(False)
        Me.tabNotification.ResumeLayout(False)
        Me.tabNotification.PerformLayout()
        Me.grpNotificationControls.ResumeLayout(False)
        Me.grpNotificationControls.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabNotification As System.Windows.Forms.TabPage
    Friend WithEvents grpNotificationControls As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkIncludeDescriptions As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboNotifyDays As System.Windows.Forms.ComboBox
    Friend WithEvents chkDoNotNotifyIfNothingFound As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeFinished As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotify As System.Windows.Forms.CheckBox
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents chkNotifyOncePerDay As System.Windows.Forms.CheckBox
End Class
