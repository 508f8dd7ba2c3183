<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FavouriteForm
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
        Me.lblDescription = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtSearchText = New System.Windows.Forms.TextBox
        Me.radTypeExactMatch = New System.Windows.Forms.RadioButton
        Me.radTypeContains = New System.Windows.Forms.RadioButton
        Me.radTypeAllWords = New System.Windows.Forms.RadioButton
        Me.radTypeAnyWord = New System.Windows.Forms.RadioButton
        Me.radAreaTitle = New System.Windows.Forms.RadioButton
        Me.radAreaTitleDescription = New System.Windows.Forms.RadioButton
        Me.txtChannels = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblNotification = New System.Windows.Forms.Label
        Me.cboNotification = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.grpContent = New System.Windows.Forms.GroupBox
        Me.chkIgnoreRepeats = New System.Windows.Forms.CheckBox
        Me.cboStartTime2 = New System.Windows.Forms.ComboBox
        Me.lblStartTimeBetween = New System.Windows.Forms.Label
        Me.cboStartTime1 = New System.Windows.Forms.ComboBox
        Me.cboStartTime = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdSelectDays = New System.Windows.Forms.Button
        Me.txtDays = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdSelectChannels = New System.Windows.Forms.Button
        Me.lblSearchTitle = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCreateAsFavourite = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(8, 20)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(108, 13)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "&Favourite description:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "&Search text:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Search type:"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(120, 16)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(352, 20)
        Me.txtDescription.TabIndex = 1
        '
        'txtSearchText
        '
        Me.txtSearchText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchText.Location = New System.Drawing.Point(120, 40)
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Size = New System.Drawing.Size(352, 20)
        Me.txtSearchText.TabIndex = 3
        '
        'radTypeExactMatch
        '
        Me.radTypeExactMatch.AutoSize = True
        Me.radTypeExactMatch.Location = New System.Drawing.Point(0, 24)
        Me.radTypeExactMatch.Name = "radTypeExactMatch"
        Me.radTypeExactMatch.Size = New System.Drawing.Size(84, 17)
        Me.radTypeExactMatch.TabIndex = 1
        Me.radTypeExactMatch.Text = "&Exact match"
        Me.radTypeExactMatch.UseVisualStyleBackColor = True
        '
        'radTypeContains
        '
        Me.radTypeContains.AutoSize = True
        Me.radTypeContains.Checked = True
        Me.radTypeContains.Location = New System.Drawing.Point(0, 0)
        Me.radTypeContains.Name = "radTypeContains"
        Me.radTypeContains.Size = New System.Drawing.Size(66, 17)
        Me.radTypeContains.TabIndex = 0
        Me.radTypeContains.TabStop = True
        Me.radTypeContains.Text = "&Contains"
        Me.radTypeContains.UseVisualStyleBackColor = True
        '
        'radTypeAllWords
        '
        Me.radTypeAllWords.AutoSize = True
        Me.radTypeAllWords.Location = New System.Drawing.Point(0, 48)
        Me.radTypeAllWords.Name = "radTypeAllWords"
        Me.radTypeAllWords.Size = New System.Drawing.Size(67, 17)
        Me.radTypeAllWords.TabIndex = 2
        Me.radTypeAllWords.Text = "&All words"
        Me.radTypeAllWords.UseVisualStyleBackColor = True
        '
        'radTypeAnyWord
        '
        Me.radTypeAnyWord.AutoSize = True
        Me.radTypeAnyWord.Location = New System.Drawing.Point(0, 72)
        Me.radTypeAnyWord.Name = "radTypeAnyWord"
        Me.radTypeAnyWord.Size = New System.Drawing.Size(69, 17)
        Me.radTypeAnyWord.TabIndex = 3
        Me.radTypeAnyWord.Text = "A&ny word"
        Me.radTypeAnyWord.UseVisualStyleBackColor = True
        '
        'radAreaTitle
        '
        Me.radAreaTitle.AutoSize = True
        Me.radAreaTitle.Checked = True
        Me.radAreaTitle.Location = New System.Drawing.Point(0, 0)
        Me.radAreaTitle.Name = "radAreaTitle"
        Me.radAreaTitle.Size = New System.Drawing.Size(67, 17)
        Me.radAreaTitle.TabIndex = 0
        Me.radAreaTitle.TabStop = True
        Me.radAreaTitle.Text = "Title &only"
        Me.radAreaTitle.UseVisualStyleBackColor = True
        '
        'radAreaTitleDescription
        '
        Me.radAreaTitleDescription.AutoSize = True
        Me.radAreaTitleDescription.Location = New System.Drawing.Point(0, 24)
        Me.radAreaTitleDescription.Name = "radAreaTitleDescription"
        Me.radAreaTitleDescription.Size = New System.Drawing.Size(120, 17)
        Me.radAreaTitleDescription.TabIndex = 1
        Me.radAreaTitleDescription.Text = "Title and &description"
        Me.radAreaTitleDescription.UseVisualStyleBackColor = True
        '
        'txtChannels
        '
        Me.txtChannels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChannels.Location = New System.Drawing.Point(120, 168)
        Me.txtChannels.Name = "txtChannels"
        Me.txtChannels.ReadOnly = True
        Me.txtChannels.Size = New System.Drawing.Size(327, 20)
        Me.txtChannels.TabIndex = 7
        Me.txtChannels.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 172)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Channe&ls:"
        '
        'lblNotification
        '
        Me.lblNotification.AutoSize = True
        Me.lblNotification.Location = New System.Drawing.Point(8, 244)
        Me.lblNotification.Name = "lblNotification"
        Me.lblNotification.Size = New System.Drawing.Size(63, 13)
        Me.lblNotification.TabIndex = 18
        Me.lblNotification.Text = "No&tification:"
        '
        'cboNotification
        '
        Me.cboNotification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNotification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNotification.FormattingEnabled = True
        Me.cboNotification.Items.AddRange(New Object() {"Tell me when this programme is on", "Don't tell me when this programme is on"})
        Me.cboNotification.Location = New System.Drawing.Point(120, 240)
        Me.cboNotification.Name = "cboNotification"
        Me.cboNotification.Size = New System.Drawing.Size(352, 21)
        Me.cboNotification.TabIndex = 19
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radTypeExactMatch)
        Me.Panel1.Controls.Add(Me.radTypeContains)
        Me.Panel1.Controls.Add(Me.radTypeAllWords)
        Me.Panel1.Controls.Add(Me.radTypeAnyWord)
        Me.Panel1.Location = New System.Drawing.Point(120, 64)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(104, 96)
        Me.Panel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radAreaTitle)
        Me.Panel2.Controls.Add(Me.radAreaTitleDescription)
        Me.Panel2.Location = New System.Drawing.Point(248, 64)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(144, 56)
        Me.Panel2.TabIndex = 6
        '
        'grpContent
        '
        Me.grpContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpContent.Controls.Add(Me.chkIgnoreRepeats)
        Me.grpContent.Controls.Add(Me.cboStartTime2)
        Me.grpContent.Controls.Add(Me.lblStartTimeBetween)
        Me.grpContent.Controls.Add(Me.cboStartTime1)
        Me.grpContent.Controls.Add(Me.cboStartTime)
        Me.grpContent.Controls.Add(Me.Label7)
        Me.grpContent.Controls.Add(Me.cmdSelectDays)
        Me.grpContent.Controls.Add(Me.txtDays)
        Me.grpContent.Controls.Add(Me.Label6)
        Me.grpContent.Controls.Add(Me.cmdSelectChannels)
        Me.grpContent.Controls.Add(Me.txtDescription)
        Me.grpContent.Controls.Add(Me.Panel2)
        Me.grpContent.Controls.Add(Me.lblDescription)
        Me.grpContent.Controls.Add(Me.Panel1)
        Me.grpContent.Controls.Add(Me.Label2)
        Me.grpContent.Controls.Add(Me.cboNotification)
        Me.grpContent.Controls.Add(Me.Label3)
        Me.grpContent.Controls.Add(Me.lblNotification)
        Me.grpContent.Controls.Add(Me.txtSearchText)
        Me.grpContent.Controls.Add(Me.txtChannels)
        Me.grpContent.Controls.Add(Me.Label4)
        Me.grpContent.Controls.Add(Me.lblSearchTitle)
        Me.grpContent.Location = New System.Drawing.Point(8, 8)
        Me.grpContent.Name = "grpContent"
        Me.grpContent.Size = New System.Drawing.Size(480, 271)
        Me.grpContent.TabIndex = 0
        Me.grpContent.TabStop = False
        '
        'chkIgnoreRepeats
        '
        Me.chkIgnoreRepeats.AutoSize = True
        Me.chkIgnoreRepeats.Location = New System.Drawing.Point(248, 136)
        Me.chkIgnoreRepeats.Name = "chkIgnoreRepeats"
        Me.chkIgnoreRepeats.Size = New System.Drawing.Size(94, 17)
        Me.chkIgnoreRepeats.TabIndex = 21
        Me.chkIgnoreRepeats.Text = "Ignore &repeats"
        Me.chkIgnoreRepeats.UseVisualStyleBackColor = True
        '
        'cboStartTime2
        '
        Me.cboStartTime2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboStartTime2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartTime2.FormattingEnabled = True
        Me.cboStartTime2.Location = New System.Drawing.Point(328, 216)
        Me.cboStartTime2.Name = "cboStartTime2"
        Me.cboStartTime2.Size = New System.Drawing.Size(63, 21)
        Me.cboStartTime2.TabIndex = 17
        Me.cboStartTime2.Visible = False
        '
        'lblStartTimeBetween
        '
        Me.lblStartTimeBetween.AutoSize = True
        Me.lblStartTimeBetween.Location = New System.Drawing.Point(296, 220)
        Me.lblStartTimeBetween.Name = "lblStartTimeBetween"
        Me.lblStartTimeBetween.Size = New System.Drawing.Size(25, 13)
        Me.lblStartTimeBetween.TabIndex = 16
        Me.lblStartTimeBetween.Text = "and"
        Me.lblStartTimeBetween.Visible = False
        '
        'cboStartTime1
        '
        Me.cboStartTime1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboStartTime1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartTime1.FormattingEnabled = True
        Me.cboStartTime1.Location = New System.Drawing.Point(224, 216)
        Me.cboStartTime1.Name = "cboStartTime1"
        Me.cboStartTime1.Size = New System.Drawing.Size(63, 21)
        Me.cboStartTime1.TabIndex = 15
        Me.cboStartTime1.Visible = False
        '
        'cboStartTime
        '
        Me.cboStartTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboStartTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartTime.FormattingEnabled = True
        Me.cboStartTime.Items.AddRange(New Object() {"Any", "After", "Before", "Between"})
        Me.cboStartTime.Location = New System.Drawing.Point(120, 216)
        Me.cboStartTime.Name = "cboStartTime"
        Me.cboStartTime.Size = New System.Drawing.Size(95, 21)
        Me.cboStartTime.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 220)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Sta&rt time:"
        '
        'cmdSelectDays
        '
        Me.cmdSelectDays.Location = New System.Drawing.Point(448, 191)
        Me.cmdSelectDays.Name = "cmdSelectDays"
        Me.cmdSelectDays.Size = New System.Drawing.Size(24, 22)
        Me.cmdSelectDays.TabIndex = 12
        Me.cmdSelectDays.Text = "..."
        Me.cmdSelectDays.UseVisualStyleBackColor = True
        '
        'txtDays
        '
        Me.txtDays.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDays.Location = New System.Drawing.Point(120, 192)
        Me.txtDays.Name = "txtDays"
        Me.txtDays.ReadOnly = True
        Me.txtDays.Size = New System.Drawing.Size(327, 20)
        Me.txtDays.TabIndex = 10
        Me.txtDays.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 196)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Da&ys:"
        '
        'cmdSelectChannels
        '
        Me.cmdSelectChannels.Location = New System.Drawing.Point(448, 167)
        Me.cmdSelectChannels.Name = "cmdSelectChannels"
        Me.cmdSelectChannels.Size = New System.Drawing.Size(24, 22)
        Me.cmdSelectChannels.TabIndex = 9
        Me.cmdSelectChannels.Text = "..."
        Me.cmdSelectChannels.UseVisualStyleBackColor = True
        '
        'lblSearchTitle
        '
        Me.lblSearchTitle.AutoSize = True
        Me.lblSearchTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblSearchTitle.Name = "lblSearchTitle"
        Me.lblSearchTitle.Size = New System.Drawing.Size(289, 13)
        Me.lblSearchTitle.TabIndex = 20
        Me.lblSearchTitle.Text = "Please enter the details for the programmes you wish to find:"
        Me.lblSearchTitle.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(303, 287)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(399, 287)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdCreateAsFavourite
        '
        Me.cmdCreateAsFavourite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCreateAsFavourite.Location = New System.Drawing.Point(8, 287)
        Me.cmdCreateAsFavourite.Name = "cmdCreateAsFavourite"
        Me.cmdCreateAsFavourite.Size = New System.Drawing.Size(96, 24)
        Me.cmdCreateAsFavourite.TabIndex = 3
        Me.cmdCreateAsFavourite.Text = "Crea&te Favourite"
        Me.cmdCreateAsFavourite.UseVisualStyleBackColor = True
        Me.cmdCreateAsFavourite.Visible = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(200, 287)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(88, 24)
        Me.cmdHelp.TabIndex = 11
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'FavouriteForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(497, 321)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCreateAsFavourite)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.grpContent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "FavouriteForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Favourite"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpContent.ResumeLayout(False)
        Me.grpContent.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchText As System.Windows.Forms.TextBox
    Friend WithEvents radTypeExactMatch As System.Windows.Forms.RadioButton
    Friend WithEvents radTypeContains As System.Windows.Forms.RadioButton
    Friend WithEvents radTypeAllWords As System.Windows.Forms.RadioButton
    Friend WithEvents radTypeAnyWord As System.Windows.Forms.RadioButton
    Friend WithEvents radAreaTitle As System.Windows.Forms.RadioButton
    Friend WithEvents radAreaTitleDescription As System.Windows.Forms.RadioButton
    Friend WithEvents txtChannels As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblNotification As System.Windows.Forms.Label
    Friend WithEvents cboNotification As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents grpContent As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSelectChannels As System.Windows.Forms.Button
    Friend WithEvents cmdSelectDays As System.Windows.Forms.Button
    Friend WithEvents txtDays As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboStartTime1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboStartTime As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboStartTime2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblStartTimeBetween As System.Windows.Forms.Label
    Friend WithEvents lblSearchTitle As System.Windows.Forms.Label
    Friend WithEvents cmdCreateAsFavourite As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents chkIgnoreRepeats As System.Windows.Forms.CheckBox
End Class
