<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChannelSelectorForm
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
        Me.components = New System.ComponentModel.Container
        Me.txtChannelInfo = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblTitle = New System.Windows.Forms.Label
        Me.radAllChannels = New System.Windows.Forms.RadioButton
        Me.pnlChannelSelectionType = New System.Windows.Forms.Panel
        Me.radSelectedChannels = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboCurrentPlatform = New System.Windows.Forms.ComboBox
        Me.mnuAppChannels = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAppChannels_SelectForPlatform = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAppChannels_SelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAppChannels_SelectNone = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAppChannels_SelectThis = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAppChannels_SelectCategory = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAppChannels_DeselectCategory = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAppChannels_Sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAppChannels_ShowWebSite = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlPlatform = New System.Windows.Forms.Panel
        Me.chkIncludeOtherRegions = New System.Windows.Forms.CheckBox
        Me.cboCurrentRegion = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.TSLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.lvwChannels = New NorleZa.TellyPrompter.ListviewFixed
        Me.pnlChannelSelectionType.SuspendLayout()
        Me.mnuAppChannels.SuspendLayout()
        Me.pnlPlatform.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtChannelInfo
        '
        Me.txtChannelInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChannelInfo.Location = New System.Drawing.Point(8, 352)
        Me.txtChannelInfo.Multiline = True
        Me.txtChannelInfo.Name = "txtChannelInfo"
        Me.txtChannelInfo.ReadOnly = True
        Me.txtChannelInfo.Size = New System.Drawing.Size(608, 40)
        Me.txtChannelInfo.TabIndex = 1
        Me.txtChannelInfo.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(528, 400)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 24)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(432, 400)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(608, 24)
        Me.lblTitle.TabIndex = 5
        Me.lblTitle.Text = "Please select the channels you wish to see within the application. Right-click t" & _
            "he channel list for selection options."
        '
        'radAllChannels
        '
        Me.radAllChannels.AutoSize = True
        Me.radAllChannels.Location = New System.Drawing.Point(0, 0)
        Me.radAllChannels.Name = "radAllChannels"
        Me.radAllChannels.Size = New System.Drawing.Size(82, 17)
        Me.radAllChannels.TabIndex = 0
        Me.radAllChannels.TabStop = True
        Me.radAllChannels.Text = "&All channels"
        Me.radAllChannels.UseVisualStyleBackColor = True
        '
        'pnlChannelSelectionType
        '
        Me.pnlChannelSelectionType.Controls.Add(Me.radSelectedChannels)
        Me.pnlChannelSelectionType.Controls.Add(Me.radAllChannels)
        Me.pnlChannelSelectionType.Location = New System.Drawing.Point(8, 56)
        Me.pnlChannelSelectionType.Name = "pnlChannelSelectionType"
        Me.pnlChannelSelectionType.Size = New System.Drawing.Size(176, 48)
        Me.pnlChannelSelectionType.TabIndex = 7
        '
        'radSelectedChannels
        '
        Me.radSelectedChannels.AutoSize = True
        Me.radSelectedChannels.Location = New System.Drawing.Point(0, 24)
        Me.radSelectedChannels.Name = "radSelectedChannels"
        Me.radSelectedChannels.Size = New System.Drawing.Size(157, 17)
        Me.radSelectedChannels.TabIndex = 1
        Me.radSelectedChannels.TabStop = True
        Me.radSelectedChannels.Text = "&Only the following channels:"
        Me.radSelectedChannels.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "My TV &provider is:"
        '
        'cboCurrentPlatform
        '
        Me.cboCurrentPlatform.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrentPlatform.FormattingEnabled = True
        Me.cboCurrentPlatform.Location = New System.Drawing.Point(96, 0)
        Me.cboCurrentPlatform.Name = "cboCurrentPlatform"
        Me.cboCurrentPlatform.Size = New System.Drawing.Size(112, 21)
        Me.cboCurrentPlatform.TabIndex = 1
        '
        'mnuAppChannels
        '
        Me.mnuAppChannels.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAppChannels_SelectForPlatform, Me.mnuAppChannels_SelectAll, Me.mnuAppChannels_SelectNone, Me.mnuAppChannels_SelectThis, Me.mnuAppChannels_SelectCategory, Me.mnuAppChannels_DeselectCategory, Me.mnuAppChannels_Sep1, Me.mnuAppChannels_ShowWebSite})
        Me.mnuAppChannels.Name = "mnuAllOrNone"
        Me.mnuAppChannels.Size = New System.Drawing.Size(246, 164)
        '
        'mnuAppChannels_SelectForPlatform
        '
        Me.mnuAppChannels_SelectForPlatform.Name = "mnuAppChannels_SelectForPlatform"
        Me.mnuAppChannels_SelectForPlatform.Size = New System.Drawing.Size(245, 22)
        Me.mnuAppChannels_SelectForPlatform.Text = "&Select All (ThisPlatform) Channels"
        '
        'mnuAppChannels_SelectAll
        '
        Me.mnuAppChannels_SelectAll.Name = "mnuAppChannels_SelectAll"
        Me.mnuAppChannels_SelectAll.Size = New System.Drawing.Size(245, 22)
        Me.mnuAppChannels_SelectAll.Text = "Select &All"
        '
        'mnuAppChannels_SelectNone
        '
        Me.mnuAppChannels_SelectNone.Name = "mnuAppChannels_SelectNone"
        Me.mnuAppChannels_SelectNone.Size = New System.Drawing.Size(245, 22)
        Me.mnuAppChannels_SelectNone.Text = "Select &None"
        '
        'mnuAppChannels_SelectThis
        '
        Me.mnuAppChannels_SelectThis.Name = "mnuAppChannels_SelectThis"
        Me.mnuAppChannels_SelectThis.Size = New System.Drawing.Size(245, 22)
        Me.mnuAppChannels_SelectThis.Text = "Select &Only '(This channel)'"
        '
        'mnuAppChannels_SelectCategory
        '
        Me.mnuAppChannels_SelectCategory.Name = "mnuAppChannels_SelectCategory"
        Me.mnuAppChannels_SelectCategory.Size = New System.Drawing.Size(245, 22)
        Me.mnuAppChannels_SelectCategory.Text = "Select All 'Category' &Channels"
        '
        'mnuAppChannels_DeselectCategory
        '
        Me.mnuAppChannels_DeselectCategory.Name = "mnuAppChannels_DeselectCategory"
        Me.mnuAppChannels_DeselectCategory.Size = New System.Drawing.Size(245, 22)
        Me.mnuAppChannels_DeselectCategory.Text = "&Deselect All 'Category' Channels"
        '
        'mnuAppChannels_Sep1
        '
        Me.mnuAppChannels_Sep1.Name = "mnuAppChannels_Sep1"
        Me.mnuAppChannels_Sep1.Size = New System.Drawing.Size(242, 6)
        '
        'mnuAppChannels_ShowWebSite
        '
        Me.mnuAppChannels_ShowWebSite.Name = "mnuAppChannels_ShowWebSite"
        Me.mnuAppChannels_ShowWebSite.Size = New System.Drawing.Size(245, 22)
        Me.mnuAppChannels_ShowWebSite.Text = "View (This channel)'s &Web Site"
        '
        'pnlPlatform
        '
        Me.pnlPlatform.Controls.Add(Me.chkIncludeOtherRegions)
        Me.pnlPlatform.Controls.Add(Me.cboCurrentRegion)
        Me.pnlPlatform.Controls.Add(Me.Label2)
        Me.pnlPlatform.Controls.Add(Me.cboCurrentPlatform)
        Me.pnlPlatform.Controls.Add(Me.Label1)
        Me.pnlPlatform.Location = New System.Drawing.Point(8, 32)
        Me.pnlPlatform.Name = "pnlPlatform"
        Me.pnlPlatform.Size = New System.Drawing.Size(608, 24)
        Me.pnlPlatform.TabIndex = 6
        '
        'chkIncludeOtherRegions
        '
        Me.chkIncludeOtherRegions.AutoSize = True
        Me.chkIncludeOtherRegions.Location = New System.Drawing.Point(440, 2)
        Me.chkIncludeOtherRegions.Name = "chkIncludeOtherRegions"
        Me.chkIncludeOtherRegions.Size = New System.Drawing.Size(173, 17)
        Me.chkIncludeOtherRegions.TabIndex = 4
        Me.chkIncludeOtherRegions.Text = "Include &other regions' channels"
        Me.chkIncludeOtherRegions.UseVisualStyleBackColor = True
        '
        'cboCurrentRegion
        '
        Me.cboCurrentRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrentRegion.FormattingEnabled = True
        Me.cboCurrentRegion.Location = New System.Drawing.Point(296, 0)
        Me.cboCurrentRegion.Name = "cboCurrentRegion"
        Me.cboCurrentRegion.Size = New System.Drawing.Size(128, 21)
        Me.cboCurrentRegion.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(224, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "My &region is:"
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(326, 400)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(88, 24)
        Me.cmdHelp.TabIndex = 2
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 435)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(625, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TSLabel
        '
        Me.TSLabel.Name = "TSLabel"
        Me.TSLabel.Size = New System.Drawing.Size(610, 17)
        Me.TSLabel.Spring = True
        Me.TSLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvwChannels
        '
        Me.lvwChannels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwChannels.CheckBoxes = True
        Me.lvwChannels.FullRowSelect = True
        Me.lvwChannels.GridLines = True
        Me.lvwChannels.Location = New System.Drawing.Point(8, 88)
        Me.lvwChannels.MultiSelect = False
        Me.lvwChannels.Name = "lvwChannels"
        Me.lvwChannels.Size = New System.Drawing.Size(608, 256)
        Me.lvwChannels.TabIndex = 0
        Me.lvwChannels.UseCompatibleStateImageBehavior = False
        Me.lvwChannels.View = System.Windows.Forms.View.Details
        '
        'ChannelSelectorForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(625, 457)
        Me.ControlBox = False
        Me.Controls.Add(Me.lvwChannels)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pnlPlatform)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.txtChannelInfo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pnlChannelSelectionType)
        Me.Controls.Add(Me.cmdOK)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(633, 340)
        Me.Name = "ChannelSelectorForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Channels"
        Me.pnlChannelSelectionType.ResumeLayout(False)
        Me.pnlChannelSelectionType.PerformLayout()
        Me.mnuAppChannels.ResumeLayout(False)
        Me.pnlPlatform.ResumeLayout(False)
        Me.pnlPlatform.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtChannelInfo As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents radAllChannels As System.Windows.Forms.RadioButton
    Friend WithEvents pnlChannelSelectionType As System.Windows.Forms.Panel
    Friend WithEvents radSelectedChannels As System.Windows.Forms.RadioButton
    Friend WithEvents lvwChannels As ListviewFixed
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboCurrentPlatform As System.Windows.Forms.ComboBox
    Friend WithEvents mnuAppChannels As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAppChannels_SelectForPlatform As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppChannels_SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppChannels_SelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppChannels_SelectThis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppChannels_Sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAppChannels_ShowWebSite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlPlatform As System.Windows.Forms.Panel
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TSLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuAppChannels_SelectCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppChannels_DeselectCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboCurrentRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkIncludeOtherRegions As System.Windows.Forms.CheckBox
End Class
