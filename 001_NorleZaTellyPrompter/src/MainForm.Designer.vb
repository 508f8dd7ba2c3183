<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.mnuMenu = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_RefreshChannels = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_RefreshProgrammes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_Sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile_Print = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView_List = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView_Grid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView_Sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuView_SortByNumber = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView_SortByName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView_Sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuView_Find = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView_Sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuView_ChannelSelection = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView_Options = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFavourites = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFavourites_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFavourites_Organise = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFavourites_Sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFavourites_ShowProgrammes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp_Contents = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp_Sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelp_CheckForUpdates = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp_Sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelp_WebSite = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp_About = New System.Windows.Forms.ToolStripMenuItem
        Me.ssStatus = New System.Windows.Forms.StatusStrip
        Me.tslblText = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslblDateTime = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslListingsSource = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslblNewVersion = New System.Windows.Forms.ToolStripStatusLabel
        Me.mnuProgramme = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuProgramme_CreateFavourite = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProgramme_Search = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProgramme_MoreInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProgramme_GoogleSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProgramme_IMDBSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProgramme_Sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuProgramme_SendEmail = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProgramme_Copy = New System.Windows.Forms.ToolStripMenuItem
        Me.tmrTimer = New System.Windows.Forms.Timer(Me.components)
        Me.webGridListing = New System.Windows.Forms.WebBrowser
        Me.webPrintHost = New System.Windows.Forms.WebBrowser
        Me.pnlGridView = New System.Windows.Forms.Panel
        Me.cboGridDay = New System.Windows.Forms.ComboBox
        Me.lblGridLoading = New System.Windows.Forms.Label
        Me.pnlListView = New System.Windows.Forms.Panel
        Me.splitChannelsAndContent = New System.Windows.Forms.SplitContainer
        Me.lstChannel = New System.Windows.Forms.ListBox
        Me.lstDay = New System.Windows.Forms.ListBox
        Me.splitListAndDescription = New System.Windows.Forms.SplitContainer
        Me.rtbProgrammeInfo = New System.Windows.Forms.RichTextBox
        Me.webChannelLogo = New System.Windows.Forms.WebBrowser
        Me.picIdentFrame = New System.Windows.Forms.PictureBox
        Me.lvwProgrammes = New ListviewFixed
        Me.mnuMenu.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.mnuProgramme.SuspendLayout()
        Me.pnlGridView.SuspendLayout()
        Me.pnlListView.SuspendLayout()
        Me.splitChannelsAndContent.Panel1.SuspendLayout()
        Me.splitChannelsAndContent.Panel2.SuspendLayout()
        Me.splitChannelsAndContent.SuspendLayout()
        Me.splitListAndDescription.Panel1.SuspendLayout()
        Me.splitListAndDescription.Panel2.SuspendLayout()
        Me.splitListAndDescription.SuspendLayout()
        CType(Me.picIdentFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMenu
        '
        Me.mnuMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuFavourites, Me.mnuHelp})
        Me.mnuMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.Size = New System.Drawing.Size(1069, 24)
        Me.mnuMenu.TabIndex = 1
        Me.mnuMenu.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_RefreshChannels, Me.mnuFile_RefreshProgrammes, Me.mnuFile_Sep1, Me.mnuFile_Print, Me.ToolStripMenuItem5, Me.mnuFile_Exit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFile_RefreshChannels
        '
        Me.mnuFile_RefreshChannels.Name = "mnuFile_RefreshChannels"
        Me.mnuFile_RefreshChannels.Size = New System.Drawing.Size(185, 22)
        Me.mnuFile_RefreshChannels.Text = "Refresh &Channel List"
        '
        'mnuFile_RefreshProgrammes
        '
        Me.mnuFile_RefreshProgrammes.Name = "mnuFile_RefreshProgrammes"
        Me.mnuFile_RefreshProgrammes.Size = New System.Drawing.Size(185, 22)
        Me.mnuFile_RefreshProgrammes.Text = "Refresh &Programmes"
        '
        'mnuFile_Sep1
        '
        Me.mnuFile_Sep1.Name = "mnuFile_Sep1"
        Me.mnuFile_Sep1.Size = New System.Drawing.Size(182, 6)
        '
        'mnuFile_Print
        '
        Me.mnuFile_Print.Name = "mnuFile_Print"
        Me.mnuFile_Print.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuFile_Print.Size = New System.Drawing.Size(185, 22)
        Me.mnuFile_Print.Text = "&Print..."
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(182, 6)
        '
        'mnuFile_Exit
        '
        Me.mnuFile_Exit.Name = "mnuFile_Exit"
        Me.mnuFile_Exit.Size = New System.Drawing.Size(185, 22)
        Me.mnuFile_Exit.Text = "E&xit"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuView_List, Me.mnuView_Grid, Me.mnuView_Sep3, Me.mnuView_SortByNumber, Me.mnuView_SortByName, Me.mnuView_Sep2, Me.mnuView_Find, Me.mnuView_Sep1, Me.mnuView_ChannelSelection, Me.mnuView_Options})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(41, 20)
        Me.mnuView.Text = "&View"
        '
        'mnuView_List
        '
        Me.mnuView_List.Name = "mnuView_List"
        Me.mnuView_List.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuView_List.Size = New System.Drawing.Size(207, 22)
        Me.mnuView_List.Text = "Programme &List"
        '
        'mnuView_Grid
        '
        Me.mnuView_Grid.Name = "mnuView_Grid"
        Me.mnuView_Grid.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuView_Grid.Size = New System.Drawing.Size(207, 22)
        Me.mnuView_Grid.Text = "Programme &Grid"
        '
        'mnuView_Sep3
        '
        Me.mnuView_Sep3.Name = "mnuView_Sep3"
        Me.mnuView_Sep3.Size = New System.Drawing.Size(204, 6)
        '
        'mnuView_SortByNumber
        '
        Me.mnuView_SortByNumber.Checked = True
        Me.mnuView_SortByNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuView_SortByNumber.Name = "mnuView_SortByNumber"
        Me.mnuView_SortByNumber.Size = New System.Drawing.Size(207, 22)
        Me.mnuView_SortByNumber.Text = "Sort Channels by N&umber"
        '
        'mnuView_SortByName
        '
        Me.mnuView_SortByName.Name = "mnuView_SortByName"
        Me.mnuView_SortByName.Size = New System.Drawing.Size(207, 22)
        Me.mnuView_SortByName.Text = "Sort Channels by &Name"
        '
        'mnuView_Sep2
        '
        Me.mnuView_Sep2.Name = "mnuView_Sep2"
        Me.mnuView_Sep2.Size = New System.Drawing.Size(204, 6)
        '
        'mnuView_Find
        '
        Me.mnuView_Find.Name = "mnuView_Find"
        Me.mnuView_Find.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuView_Find.Size = New System.Drawing.Size(207, 22)
        Me.mnuView_Find.Text = "&Find..."
        '
        'mnuView_Sep1
        '
        Me.mnuView_Sep1.Name = "mnuView_Sep1"
        Me.mnuView_Sep1.Size = New System.Drawing.Size(204, 6)
        '
        'mnuView_ChannelSelection
        '
        Me.mnuView_ChannelSelection.Name = "mnuView_ChannelSelection"
        Me.mnuView_ChannelSelection.Size = New System.Drawing.Size(207, 22)
        Me.mnuView_ChannelSelection.Text = "&Channel Selection..."
        '
        'mnuView_Options
        '
        Me.mnuView_Options.Name = "mnuView_Options"
        Me.mnuView_Options.Size = New System.Drawing.Size(207, 22)
        Me.mnuView_Options.Text = "&Options..."
        '
        'mnuFavourites
        '
        Me.mnuFavourites.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFavourites_Add, Me.mnuFavourites_Organise, Me.mnuFavourites_Sep1, Me.mnuFavourites_ShowProgrammes})
        Me.mnuFavourites.Name = "mnuFavourites"
        Me.mnuFavourites.Size = New System.Drawing.Size(70, 20)
        Me.mnuFavourites.Text = "F&avourites"
        '
        'mnuFavourites_Add
        '
        Me.mnuFavourites_Add.Name = "mnuFavourites_Add"
        Me.mnuFavourites_Add.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuFavourites_Add.Size = New System.Drawing.Size(273, 22)
        Me.mnuFavourites_Add.Text = "New &Favourite"
        '
        'mnuFavourites_Organise
        '
        Me.mnuFavourites_Organise.Name = "mnuFavourites_Organise"
        Me.mnuFavourites_Organise.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFavourites_Organise.Size = New System.Drawing.Size(273, 22)
        Me.mnuFavourites_Organise.Text = "&Organise Favourites"
        '
        'mnuFavourites_Sep1
        '
        Me.mnuFavourites_Sep1.Name = "mnuFavourites_Sep1"
        Me.mnuFavourites_Sep1.Size = New System.Drawing.Size(270, 6)
        '
        'mnuFavourites_ShowProgrammes
        '
        Me.mnuFavourites_ShowProgrammes.Name = "mnuFavourites_ShowProgrammes"
        Me.mnuFavourites_ShowProgrammes.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFavourites_ShowProgrammes.Size = New System.Drawing.Size(273, 22)
        Me.mnuFavourites_ShowProgrammes.Text = "&Show Forthcoming Programmes"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp_Contents, Me.mnuHelp_Sep1, Me.mnuHelp_CheckForUpdates, Me.mnuHelp_Sep2, Me.mnuHelp_WebSite, Me.mnuHelp_About})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(40, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelp_Contents
        '
        Me.mnuHelp_Contents.Name = "mnuHelp_Contents"
        Me.mnuHelp_Contents.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHelp_Contents.Size = New System.Drawing.Size(215, 22)
        Me.mnuHelp_Contents.Text = "&Contents"
        '
        'mnuHelp_Sep1
        '
        Me.mnuHelp_Sep1.Name = "mnuHelp_Sep1"
        Me.mnuHelp_Sep1.Size = New System.Drawing.Size(212, 6)
        '
        'mnuHelp_CheckForUpdates
        '
        Me.mnuHelp_CheckForUpdates.Name = "mnuHelp_CheckForUpdates"
        Me.mnuHelp_CheckForUpdates.Size = New System.Drawing.Size(215, 22)
        Me.mnuHelp_CheckForUpdates.Text = "Check For &Updates"
        '
        'mnuHelp_Sep2
        '
        Me.mnuHelp_Sep2.Name = "mnuHelp_Sep2"
        Me.mnuHelp_Sep2.Size = New System.Drawing.Size(212, 6)
        '
        'mnuHelp_WebSite
        '
        Me.mnuHelp_WebSite.Name = "mnuHelp_WebSite"
        Me.mnuHelp_WebSite.Size = New System.Drawing.Size(215, 22)
        Me.mnuHelp_WebSite.Text = "&Visit www.tvlistings-author.example"
        '
        'mnuHelp_About
        '
        Me.mnuHelp_About.Name = "mnuHelp_About"
        Me.mnuHelp_About.Size = New System.Drawing.Size(215, 22)
        Me.mnuHelp_About.Text = "&About TellyPrompter"
        '
        'ssStatus
        '
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblText, Me.tslblDateTime, Me.tslListingsSource, Me.tslblNewVersion})
        Me.ssStatus.Location = New System.Drawing.Point(0, 693)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(1069, 22)
        Me.ssStatus.TabIndex = 14
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tslblText
        '
        Me.tslblText.Name = "tslblText"
        Me.tslblText.Size = New System.Drawing.Size(527, 17)
        Me.tslblText.Spring = True
        Me.tslblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslblDateTime
        '
        Me.tslblDateTime.Name = "tslblDateTime"
        Me.tslblDateTime.Size = New System.Drawing.Size(0, 17)
        '
        'tslListingsSource
        '
        Me.tslListingsSource.Name = "tslListingsSource"
        Me.tslListingsSource.Size = New System.Drawing.Size(527, 17)
        Me.tslListingsSource.Spring = True
        Me.tslListingsSource.Text = "Listings provided by RadioTimes"
        Me.tslListingsSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblNewVersion
        '
        Me.tslblNewVersion.IsLink = True
        Me.tslblNewVersion.Name = "tslblNewVersion"
        Me.tslblNewVersion.Size = New System.Drawing.Size(375, 17)
        Me.tslblNewVersion.Text = "A new version of TellyPrompter is available. Click here for upgrade options..."
        Me.tslblNewVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tslblNewVersion.Visible = False
        '
        'mnuProgramme
        '
        Me.mnuProgramme.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProgramme_CreateFavourite, Me.mnuProgramme_Search, Me.mnuProgramme_MoreInfo, Me.mnuProgramme_GoogleSearch, Me.mnuProgramme_IMDBSearch, Me.mnuProgramme_Sep1, Me.mnuProgramme_SendEmail, Me.mnuProgramme_Copy})
        Me.mnuProgramme.Name = "mnuProgramme"
        Me.mnuProgramme.Size = New System.Drawing.Size(280, 164)
        '
        'mnuProgramme_CreateFavourite
        '
        Me.mnuProgramme_CreateFavourite.Name = "mnuProgramme_CreateFavourite"
        Me.mnuProgramme_CreateFavourite.Size = New System.Drawing.Size(279, 22)
        Me.mnuProgramme_CreateFavourite.Text = "Add To &Favourites..."
        '
        'mnuProgramme_Search
        '
        Me.mnuProgramme_Search.Name = "mnuProgramme_Search"
        Me.mnuProgramme_Search.Size = New System.Drawing.Size(279, 22)
        Me.mnuProgramme_Search.Text = "&Search For This Programme..."
        '
        'mnuProgramme_MoreInfo
        '
        Me.mnuProgramme_MoreInfo.Name = "mnuProgramme_MoreInfo"
        Me.mnuProgramme_MoreInfo.Size = New System.Drawing.Size(279, 22)
        Me.mnuProgramme_MoreInfo.Text = "&More Information About This Programme"
        '
        'mnuProgramme_GoogleSearch
        '
        Me.mnuProgramme_GoogleSearch.Name = "mnuProgramme_GoogleSearch"
        Me.mnuProgramme_GoogleSearch.Size = New System.Drawing.Size(279, 22)
        Me.mnuProgramme_GoogleSearch.Text = "Search For This Programme In &Google"
        '
        'mnuProgramme_IMDBSearch
        '
        Me.mnuProgramme_IMDBSearch.Name = "mnuProgramme_IMDBSearch"
        Me.mnuProgramme_IMDBSearch.Size = New System.Drawing.Size(279, 22)
        Me.mnuProgramme_IMDBSearch.Text = "Search For This Programme In &IMDB"
        '
        'mnuProgramme_Sep1
        '
        Me.mnuProgramme_Sep1.Name = "mnuProgramme_Sep1"
        Me.mnuProgramme_Sep1.Size = New System.Drawing.Size(276, 6)
        '
        'mnuProgramme_SendEmail
        '
        Me.mnuProgramme_SendEmail.Name = "mnuProgramme_SendEmail"
        Me.mnuProgramme_SendEmail.Size = New System.Drawing.Size(279, 22)
        Me.mnuProgramme_SendEmail.Text = "Send Programme Details by &E-Mail"
        '
        'mnuProgramme_Copy
        '
        Me.mnuProgramme_Copy.Name = "mnuProgramme_Copy"
        Me.mnuProgramme_Copy.Size = New System.Drawing.Size(279, 22)
        Me.mnuProgramme_Copy.Text = "Copy Programme Details to &Clipboard"
        '
        'tmrTimer
        '
        Me.tmrTimer.Enabled = True
        Me.tmrTimer.Interval = 1000
        '
        'webGridListing
        '
        Me.webGridListing.ContextMenuStrip = Me.mnuProgramme
        Me.webGridListing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webGridListing.Location = New System.Drawing.Point(0, 0)
        Me.webGridListing.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webGridListing.Name = "webGridListing"
        Me.webGridListing.ScriptErrorsSuppressed = True
        Me.webGridListing.Size = New System.Drawing.Size(408, 542)
        Me.webGridListing.TabIndex = 0
        Me.webGridListing.Visible = False
        '
        'webPrintHost
        '
        Me.webPrintHost.Location = New System.Drawing.Point(976, 24)
        Me.webPrintHost.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webPrintHost.Name = "webPrintHost"
        Me.webPrintHost.Size = New System.Drawing.Size(40, 48)
        Me.webPrintHost.TabIndex = 19
        Me.webPrintHost.Visible = False
        '
        'pnlGridView
        '
        Me.pnlGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlGridView.Controls.Add(Me.cboGridDay)
        Me.pnlGridView.Controls.Add(Me.lblGridLoading)
        Me.pnlGridView.Controls.Add(Me.webGridListing)
        Me.pnlGridView.Location = New System.Drawing.Point(576, 80)
        Me.pnlGridView.Name = "pnlGridView"
        Me.pnlGridView.Size = New System.Drawing.Size(408, 542)
        Me.pnlGridView.TabIndex = 19
        '
        'cboGridDay
        '
        Me.cboGridDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridDay.FormattingEnabled = True
        Me.cboGridDay.Location = New System.Drawing.Point(0, 0)
        Me.cboGridDay.Name = "cboGridDay"
        Me.cboGridDay.Size = New System.Drawing.Size(104, 21)
        Me.cboGridDay.TabIndex = 1
        Me.cboGridDay.Visible = False
        '
        'lblGridLoading
        '
        Me.lblGridLoading.AutoSize = True
        Me.lblGridLoading.Location = New System.Drawing.Point(0, 0)
        Me.lblGridLoading.Name = "lblGridLoading"
        Me.lblGridLoading.Size = New System.Drawing.Size(187, 13)
        Me.lblGridLoading.TabIndex = 2
        Me.lblGridLoading.Text = "Building programme grid, please wait..."
        '
        'pnlListView
        '
        Me.pnlListView.Controls.Add(Me.splitChannelsAndContent)
        Me.pnlListView.Location = New System.Drawing.Point(16, 32)
        Me.pnlListView.Name = "pnlListView"
        Me.pnlListView.Size = New System.Drawing.Size(520, 320)
        Me.pnlListView.TabIndex = 20
        Me.pnlListView.Visible = False
        '
        'splitChannelsAndContent
        '
        Me.splitChannelsAndContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitChannelsAndContent.Location = New System.Drawing.Point(0, 0)
        Me.splitChannelsAndContent.Name = "splitChannelsAndContent"
        '
        'splitChannelsAndContent.Panel1
        '
        Me.splitChannelsAndContent.Panel1.Controls.Add(Me.lstChannel)
        Me.splitChannelsAndContent.Panel1.Controls.Add(Me.lstDay)
        Me.splitChannelsAndContent.Panel1MinSize = 100
        '
        'splitChannelsAndContent.Panel2
        '
        Me.splitChannelsAndContent.Panel2.Controls.Add(Me.splitListAndDescription)
        Me.splitChannelsAndContent.Size = New System.Drawing.Size(520, 320)
        Me.splitChannelsAndContent.SplitterDistance = 200
        Me.splitChannelsAndContent.TabIndex = 21
        Me.splitChannelsAndContent.TabStop = False
        '
        'lstChannel
        '
        Me.lstChannel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstChannel.FormattingEnabled = True
        Me.lstChannel.IntegralHeight = False
        Me.lstChannel.Location = New System.Drawing.Point(0, 0)
        Me.lstChannel.Name = "lstChannel"
        Me.lstChannel.Size = New System.Drawing.Size(198, 200)
        Me.lstChannel.TabIndex = 12
        '
        'lstDay
        '
        Me.lstDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstDay.FormattingEnabled = True
        Me.lstDay.IntegralHeight = False
        Me.lstDay.Location = New System.Drawing.Point(0, 208)
        Me.lstDay.Name = "lstDay"
        Me.lstDay.Size = New System.Drawing.Size(198, 112)
        Me.lstDay.TabIndex = 13
        '
        'splitListAndDescription
        '
        Me.splitListAndDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitListAndDescription.Location = New System.Drawing.Point(0, 0)
        Me.splitListAndDescription.Name = "splitListAndDescription"
        Me.splitListAndDescription.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitListAndDescription.Panel1
        '
        Me.splitListAndDescription.Panel1.Controls.Add(Me.lvwProgrammes)
        Me.splitListAndDescription.Panel1MinSize = 100
        '
        'splitListAndDescription.Panel2
        '
        Me.splitListAndDescription.Panel2.Controls.Add(Me.rtbProgrammeInfo)
        Me.splitListAndDescription.Panel2.Controls.Add(Me.webChannelLogo)
        Me.splitListAndDescription.Panel2.Controls.Add(Me.picIdentFrame)
        Me.splitListAndDescription.Panel2MinSize = 0
        Me.splitListAndDescription.Size = New System.Drawing.Size(315, 320)
        Me.splitListAndDescription.SplitterDistance = 251
        Me.splitListAndDescription.TabIndex = 1
        Me.splitListAndDescription.TabStop = False
        '
        'rtbProgrammeInfo
        '
        Me.rtbProgrammeInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbProgrammeInfo.Location = New System.Drawing.Point(0, 0)
        Me.rtbProgrammeInfo.Name = "rtbProgrammeInfo"
        Me.rtbProgrammeInfo.ReadOnly = True
        Me.rtbProgrammeInfo.Size = New System.Drawing.Size(245, 64)
        Me.rtbProgrammeInfo.TabIndex = 17
        Me.rtbProgrammeInfo.Text = ""
        '
        'webChannelLogo
        '
        Me.webChannelLogo.AllowWebBrowserDrop = False
        Me.webChannelLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webChannelLogo.Location = New System.Drawing.Point(257, 13)
        Me.webChannelLogo.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webChannelLogo.Name = "webChannelLogo"
        Me.webChannelLogo.ScriptErrorsSuppressed = True
        Me.webChannelLogo.ScrollBarsEnabled = False
        Me.webChannelLogo.Size = New System.Drawing.Size(52, 39)
        Me.webChannelLogo.TabIndex = 16
        Me.webChannelLogo.Visible = False
        Me.webChannelLogo.WebBrowserShortcutsEnabled = False
        '
        'picIdentFrame
        '
        Me.picIdentFrame.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picIdentFrame.Image = CType(resources.GetObject("picIdentFrame.Image"), System.Drawing.Image)
        Me.picIdentFrame.Location = New System.Drawing.Point(254, 3)
        Me.picIdentFrame.Name = "picIdentFrame"
        Me.picIdentFrame.Size = New System.Drawing.Size(58, 55)
        Me.picIdentFrame.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIdentFrame.TabIndex = 18
        Me.picIdentFrame.TabStop = False
        '
        'lvwProgrammes
        '
        Me.lvwProgrammes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwProgrammes.ContextMenuStrip = Me.mnuProgramme
        Me.lvwProgrammes.FullRowSelect = True
        Me.lvwProgrammes.GridLines = True
        Me.lvwProgrammes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwProgrammes.HideSelection = False
        Me.lvwProgrammes.Location = New System.Drawing.Point(0, 0)
        Me.lvwProgrammes.MultiSelect = False
        Me.lvwProgrammes.Name = "lvwProgrammes"
        Me.lvwProgrammes.Size = New System.Drawing.Size(313, 251)
        Me.lvwProgrammes.TabIndex = 8
        Me.lvwProgrammes.UseCompatibleStateImageBehavior = False
        Me.lvwProgrammes.View = System.Windows.Forms.View.Details
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1069, 715)
        Me.Controls.Add(Me.pnlListView)
        Me.Controls.Add(Me.pnlGridView)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.mnuMenu)
        Me.Controls.Add(Me.webPrintHost)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuMenu
        Me.MinimumSize = New System.Drawing.Size(600, 300)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TellyPrompter"
        Me.mnuMenu.ResumeLayout(False)
        Me.mnuMenu.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.mnuProgramme.ResumeLayout(False)
        Me.pnlGridView.ResumeLayout(False)
        Me.pnlGridView.PerformLayout()
        Me.pnlListView.ResumeLayout(False)
        Me.splitChannelsAndContent.Panel1.ResumeLayout(False)
        Me.splitChannelsAndContent.Panel2.ResumeLayout(False)
        Me.splitChannelsAndContent.ResumeLayout(False)
        Me.splitListAndDescription.Panel1.ResumeLayout(False)
        Me.splitListAndDescription.Panel2.ResumeLayout(False)
        Me.splitListAndDescription.Panel2.PerformLayout()
        Me.splitListAndDescription.ResumeLayout(False)
        CType(Me.picIdentFrame, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_RefreshChannels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_RefreshProgrammes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFile_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView_ChannelSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView_Sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuView_Options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFavourites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFavourites_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFavourites_Organise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFavourites_ShowProgrammes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFavourites_Sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents mnuView_Find As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslblText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuProgramme As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuProgramme_MoreInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProgramme_CreateFavourite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProgramme_Search As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslblNewVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrTimer As System.Windows.Forms.Timer
    Friend WithEvents mnuProgramme_GoogleSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp_Contents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp_Sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelp_WebSite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp_CheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp_Sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents webGridListing As System.Windows.Forms.WebBrowser
    Friend WithEvents mnuView_List As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView_Grid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView_Sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlGridView As System.Windows.Forms.Panel
    Friend WithEvents cboGridDay As System.Windows.Forms.ComboBox
    Friend WithEvents lblGridLoading As System.Windows.Forms.Label
    Friend WithEvents tslblDateTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents webPrintHost As System.Windows.Forms.WebBrowser
    Friend WithEvents mnuFile_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlListView As System.Windows.Forms.Panel
    Friend WithEvents lstChannel As System.Windows.Forms.ListBox
    Friend WithEvents lstDay As System.Windows.Forms.ListBox
    Friend WithEvents splitListAndDescription As System.Windows.Forms.SplitContainer
    Friend WithEvents lvwProgrammes As ListviewFixed
    Friend WithEvents rtbProgrammeInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents webChannelLogo As System.Windows.Forms.WebBrowser
    Friend WithEvents picIdentFrame As System.Windows.Forms.PictureBox
    Friend WithEvents tslListingsSource As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuProgramme_Sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuProgramme_SendEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProgramme_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProgramme_IMDBSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView_Sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuView_SortByName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView_SortByNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitChannelsAndContent As System.Windows.Forms.SplitContainer

End Class
