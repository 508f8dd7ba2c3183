<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WelcomeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WelcomeForm))
        Me.tabsWizardHost = New System.Windows.Forms.TabControl
        Me.tabWelcome = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabChannels = New System.Windows.Forms.TabPage
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.tabTVPlatform = New System.Windows.Forms.TabPage
        Me.cboTVPlatform = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.tabRadioPlatform = New System.Windows.Forms.TabPage
        Me.cboRadioPlatform = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.tabSelected = New System.Windows.Forms.TabPage
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.tabProgrammes = New System.Windows.Forms.TabPage
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.tabOptions = New System.Windows.Forms.TabPage
        Me.Label27 = New System.Windows.Forms.Label
        Me.chkNotify = New System.Windows.Forms.CheckBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.tabFinished = New System.Windows.Forms.TabPage
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cboTVRegion = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.tabsWizardHost.SuspendLayout()
        Me.tabWelcome.SuspendLayout()
        Me.tabChannels.SuspendLayout()
        Me.tabTVPlatform.SuspendLayout()
        Me.tabRadioPlatform.SuspendLayout()
        Me.tabSelected.SuspendLayout()
        Me.tabProgrammes.SuspendLayout()
        Me.tabOptions.SuspendLayout()
        Me.tabFinished.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabsWizardHost
        '
        Me.tabsWizardHost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabsWizardHost.Controls.Add(Me.tabWelcome)
        Me.tabsWizardHost.Controls.Add(Me.tabChannels)
        Me.tabsWizardHost.Controls.Add(Me.tabTVPlatform)
        Me.tabsWizardHost.Controls.Add(Me.tabRadioPlatform)
        Me.tabsWizardHost.Controls.Add(Me.tabSelected)
        Me.tabsWizardHost.Controls.Add(Me.tabProgrammes)
        Me.tabsWizardHost.Controls.Add(Me.tabOptions)
        Me.tabsWizardHost.Controls.Add(Me.tabFinished)
        Me.tabsWizardHost.Location = New System.Drawing.Point(8, 8)
        Me.tabsWizardHost.Name = "tabsWizardHost"
        Me.tabsWizardHost.SelectedIndex = 0
        Me.tabsWizardHost.Size = New System.Drawing.Size(376, 256)
        Me.tabsWizardHost.TabIndex = 0
        '
        'tabWelcome
        '
        Me.tabWelcome.Controls.Add(Me.Label4)
        Me.tabWelcome.Controls.Add(Me.Label3)
        Me.tabWelcome.Controls.Add(Me.Label2)
        Me.tabWelcome.Controls.Add(Me.Label1)
        Me.tabWelcome.Location = New System.Drawing.Point(4, 22)
        Me.tabWelcome.Name = "tabWelcome"
        Me.tabWelcome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWelcome.Size = New System.Drawing.Size(368, 230)
        Me.tabWelcome.TabIndex = 0
        Me.tabWelcome.Text = "Welcome"
        Me.tabWelcome.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(8, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(206, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Click the ""Next"" button below to continue."
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(352, 48)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please take a few minutes to work through this configuration wizard, which will h" & _
            "elp you to configure TellyPrompter for your requirements."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "It looks like this is the first time you have started TellyPrompter."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(217, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Welcome to TellyPrompter"
        '
        'tabChannels
        '
        Me.tabChannels.Controls.Add(Me.Label12)
        Me.tabChannels.Controls.Add(Me.Label11)
        Me.tabChannels.Controls.Add(Me.Label10)
        Me.tabChannels.Controls.Add(Me.Label9)
        Me.tabChannels.Location = New System.Drawing.Point(4, 22)
        Me.tabChannels.Name = "tabChannels"
        Me.tabChannels.Padding = New System.Windows.Forms.Padding(3)
        Me.tabChannels.Size = New System.Drawing.Size(368, 230)
        Me.tabChannels.TabIndex = 2
        Me.tabChannels.Text = "Channels"
        Me.tabChannels.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label12.Location = New System.Drawing.Point(8, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(352, 40)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "If you receive any warnings from your Firewall software, please allow TellyPrompt" & _
            "er to establish connections so that it is able to retrieve its data."
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(8, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(352, 32)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "The download will begin when you click the Next button. Please ensure that you ar" & _
            "e connected to the internet before clicking the button."
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(8, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(352, 32)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Before we can get started, TellyPrompter needs to connect to the internet to down" & _
            "load a list of available channels."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(251, 20)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Download channel information"
        '
        'tabTVPlatform
        '
        Me.tabTVPlatform.Controls.Add(Me.cboTVRegion)
        Me.tabTVPlatform.Controls.Add(Me.Label31)
        Me.tabTVPlatform.Controls.Add(Me.Label32)
        Me.tabTVPlatform.Controls.Add(Me.cboTVPlatform)
        Me.tabTVPlatform.Controls.Add(Me.Label8)
        Me.tabTVPlatform.Controls.Add(Me.Label7)
        Me.tabTVPlatform.Controls.Add(Me.Label5)
        Me.tabTVPlatform.Controls.Add(Me.Label6)
        Me.tabTVPlatform.Location = New System.Drawing.Point(4, 22)
        Me.tabTVPlatform.Name = "tabTVPlatform"
        Me.tabTVPlatform.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTVPlatform.Size = New System.Drawing.Size(368, 230)
        Me.tabTVPlatform.TabIndex = 1
        Me.tabTVPlatform.Text = "SelectTV"
        Me.tabTVPlatform.UseVisualStyleBackColor = True
        '
        'cboTVPlatform
        '
        Me.cboTVPlatform.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTVPlatform.FormattingEnabled = True
        Me.cboTVPlatform.Location = New System.Drawing.Point(104, 128)
        Me.cboTVPlatform.Name = "cboTVPlatform"
        Me.cboTVPlatform.Size = New System.Drawing.Size(184, 21)
        Me.cboTVPlatform.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(24, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "TV Provider:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(8, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(352, 32)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "In order for TellyPrompter to know what information to display, please select you" & _
            "r TV provider from the following list:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(8, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(352, 48)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "TellyPrompter will by default include only the channels that you are able to rece" & _
            "ive, and will display the appropriate channel numbers based on who your TV is pro" & _
            "vided by."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(195, 20)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Select your TV provider"
        '
        'tabRadioPlatform
        '
        Me.tabRadioPlatform.Controls.Add(Me.cboRadioPlatform)
        Me.tabRadioPlatform.Controls.Add(Me.Label15)
        Me.tabRadioPlatform.Controls.Add(Me.Label16)
        Me.tabRadioPlatform.Controls.Add(Me.Label17)
        Me.tabRadioPlatform.Location = New System.Drawing.Point(4, 22)
        Me.tabRadioPlatform.Name = "tabRadioPlatform"
        Me.tabRadioPlatform.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRadioPlatform.Size = New System.Drawing.Size(368, 230)
        Me.tabRadioPlatform.TabIndex = 4
        Me.tabRadioPlatform.Text = "SelectRadio"
        Me.tabRadioPlatform.UseVisualStyleBackColor = True
        '
        'cboRadioPlatform
        '
        Me.cboRadioPlatform.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRadioPlatform.FormattingEnabled = True
        Me.cboRadioPlatform.Location = New System.Drawing.Point(104, 96)
        Me.cboRadioPlatform.Name = "cboRadioPlatform"
        Me.cboRadioPlatform.Size = New System.Drawing.Size(184, 21)
        Me.cboRadioPlatform.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label15.Location = New System.Drawing.Point(24, 100)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Radio stations:"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label16.Location = New System.Drawing.Point(8, 40)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(352, 48)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "In addition to TV programmes, TellyPrompter can also offer a selection of radio st" & _
            "ations. Please select which radio stations you wish to be included within TellyP" & _
            "rompter."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(8, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(213, 20)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Select your radio stations"
        '
        'tabSelected
        '
        Me.tabSelected.Controls.Add(Me.Label21)
        Me.tabSelected.Controls.Add(Me.Label20)
        Me.tabSelected.Controls.Add(Me.Label13)
        Me.tabSelected.Controls.Add(Me.Label14)
        Me.tabSelected.Location = New System.Drawing.Point(4, 22)
        Me.tabSelected.Name = "tabSelected"
        Me.tabSelected.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSelected.Size = New System.Drawing.Size(368, 230)
        Me.tabSelected.TabIndex = 3
        Me.tabSelected.Text = "Selected"
        Me.tabSelected.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label21.Location = New System.Drawing.Point(8, 128)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(175, 13)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Click the ""Next"" button to continue."
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 80)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(352, 48)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = resources.GetString("Label20.Text")
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(8, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(352, 56)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "The TV and radio selections that you have made will be used to help you to select" & _
            " channels are displayed by TellyPrompter."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(8, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(268, 20)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "TV and Radio channels selected"
        '
        'tabProgrammes
        '
        Me.tabProgrammes.Controls.Add(Me.Label23)
        Me.tabProgrammes.Controls.Add(Me.Label22)
        Me.tabProgrammes.Controls.Add(Me.Label18)
        Me.tabProgrammes.Controls.Add(Me.Label19)
        Me.tabProgrammes.Location = New System.Drawing.Point(4, 22)
        Me.tabProgrammes.Name = "tabProgrammes"
        Me.tabProgrammes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabProgrammes.Size = New System.Drawing.Size(368, 230)
        Me.tabProgrammes.TabIndex = 5
        Me.tabProgrammes.Text = "Programmes"
        Me.tabProgrammes.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label23.Location = New System.Drawing.Point(8, 120)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(352, 48)
        Me.Label23.TabIndex = 9
        Me.Label23.Text = "We will now connect to the internet again to download the current list of forthco" & _
            "ming programmes. Please click the Next button to begin this transfer."
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label22.Location = New System.Drawing.Point(8, 80)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(352, 32)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Programme information will be automatically updated the first time you start Telly" & _
            "Prompter each day."
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label18.Location = New System.Drawing.Point(8, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(352, 32)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "We are now ready to download the programme information that will be displayed wit" & _
            "hin TellyPrompter."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(8, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(278, 20)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Download programme information"
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.Label27)
        Me.tabOptions.Controls.Add(Me.chkNotify)
        Me.tabOptions.Controls.Add(Me.Label26)
        Me.tabOptions.Controls.Add(Me.Label24)
        Me.tabOptions.Controls.Add(Me.Label25)
        Me.tabOptions.Location = New System.Drawing.Point(4, 22)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptions.Size = New System.Drawing.Size(368, 230)
        Me.tabOptions.TabIndex = 6
        Me.tabOptions.Text = "Options"
        Me.tabOptions.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label27.Location = New System.Drawing.Point(8, 136)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(352, 48)
        Me.Label27.TabIndex = 12
        Me.Label27.Text = "You may change this setting at any later time, as well as the details that are pr" & _
            "esented in the notification window, by selecting the View / Options menu item fr" & _
            "om the main application window."
        '
        'chkNotify
        '
        Me.chkNotify.AutoSize = True
        Me.chkNotify.Checked = True
        Me.chkNotify.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNotify.Location = New System.Drawing.Point(40, 112)
        Me.chkNotify.Name = "chkNotify"
        Me.chkNotify.Size = New System.Drawing.Size(251, 17)
        Me.chkNotify.TabIndex = 11
        Me.chkNotify.Text = "Notify about forthcoming programmes at start-up"
        Me.chkNotify.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label26.Location = New System.Drawing.Point(8, 88)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(352, 16)
        Me.Label26.TabIndex = 10
        Me.Label26.Text = "If you wish to enable this feature, please check the following option:"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label24.Location = New System.Drawing.Point(8, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(352, 48)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "One of TellyPrompter's features is the ability to display a message each time you " & _
            "start your PC which informs you about all of your favourite programmes that are " & _
            "on over the next week."
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(8, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(139, 20)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "Start-up options"
        '
        'tabFinished
        '
        Me.tabFinished.Controls.Add(Me.Label30)
        Me.tabFinished.Controls.Add(Me.Label28)
        Me.tabFinished.Controls.Add(Me.Label29)
        Me.tabFinished.Location = New System.Drawing.Point(4, 22)
        Me.tabFinished.Name = "tabFinished"
        Me.tabFinished.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFinished.Size = New System.Drawing.Size(368, 230)
        Me.tabFinished.TabIndex = 7
        Me.tabFinished.Text = "Finished"
        Me.tabFinished.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label30.Location = New System.Drawing.Point(8, 80)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(352, 32)
        Me.Label30.TabIndex = 12
        Me.Label30.Text = "If you need any assistance from within the main application, please select the He" & _
            "lp / Contents menu item."
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label28.Location = New System.Drawing.Point(8, 40)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(352, 32)
        Me.Label28.TabIndex = 11
        Me.Label28.Text = "TellyPrompter is now configured and ready to use. Please click the Finish button " & _
            "to close this window."
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(8, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(195, 20)
        Me.Label29.TabIndex = 10
        Me.Label29.Text = "Configuration complete"
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBack.Location = New System.Drawing.Point(136, 272)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(80, 24)
        Me.cmdBack.TabIndex = 1
        Me.cmdBack.Text = "< &Back"
        Me.cmdBack.UseVisualStyleBackColor = True
        Me.cmdBack.Visible = False
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNext.Location = New System.Drawing.Point(216, 272)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(80, 24)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "&Next >"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(304, 272)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cboTVRegion
        '
        Me.cboTVRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTVRegion.FormattingEnabled = True
        Me.cboTVRegion.Location = New System.Drawing.Point(104, 200)
        Me.cboTVRegion.Name = "cboTVRegion"
        Me.cboTVRegion.Size = New System.Drawing.Size(184, 21)
        Me.cboTVRegion.TabIndex = 9
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label31.Location = New System.Drawing.Point(24, 204)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(44, 13)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "Region:"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label32.Location = New System.Drawing.Point(8, 160)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(352, 32)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "To allow TellyPrompter to further configure the available channels, please also s" & _
            "elect your viewing region:"
        '
        'WelcomeForm
        '
        Me.AcceptButton = Me.cmdNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(393, 305)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.tabsWizardHost)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "WelcomeForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TellyPrompter"
        Me.tabsWizardHost.ResumeLayout(False)
        Me.tabWelcome.ResumeLayout(False)
        Me.tabWelcome.PerformLayout()
        Me.tabChannels.ResumeLayout(False)
        Me.tabChannels.PerformLayout()
        Me.tabTVPlatform.ResumeLayout(False)
        Me.tabTVPlatform.PerformLayout()
        Me.tabRadioPlatform.ResumeLayout(False)
        Me.tabRadioPlatform.PerformLayout()
        Me.tabSelected.ResumeLayout(False)
        Me.tabSelected.PerformLayout()
        Me.tabProgrammes.ResumeLayout(False)
        Me.tabProgrammes.PerformLayout()
        Me.tabOptions.ResumeLayout(False)
        Me.tabOptions.PerformLayout()
        Me.tabFinished.ResumeLayout(False)
        Me.tabFinished.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabsWizardHost As System.Windows.Forms.TabControl
    Friend WithEvents tabWelcome As System.Windows.Forms.TabPage
    Friend WithEvents tabTVPlatform As System.Windows.Forms.TabPage
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tabChannels As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboTVPlatform As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tabSelected As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tabRadioPlatform As System.Windows.Forms.TabPage
    Friend WithEvents cboRadioPlatform As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tabProgrammes As System.Windows.Forms.TabPage
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents tabOptions As System.Windows.Forms.TabPage
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents chkNotify As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents tabFinished As System.Windows.Forms.TabPage
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cboTVRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
End Class
