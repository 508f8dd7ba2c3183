' Shows the user's upcoming favourite programmes as a generated HTML page in an embedded browser,
' with menus to print it, open the main program or exit. The constructor loads the favourites
' table for today through the configured number of days, and BuildContent then turns each row into
' a day heading and programme entry. Both rely on the CTVMan instance passed in, which also
' supplies channels, settings, help and window positions. BuildContent must run after construction
' because it reads Favourites and sets the browser's DocumentText, and the navigation handlers
' keep the page from being replaced by web content.
Imports System.Text
Imports System.Web

Friend Class NotificationForm

    Private myTVMan As CTVMan
    Public Favourites As DataTable

    Public Sub New(ByVal TVMan As CTVMan)
        MyBase.New()
        InitializeComponent()

        'Keep a reference to TVMan in this form and collect the favourites into this table
        myTVMan = TVMan
        ' The range runs from today to today plus settingsNotificationDays, so a setting of 3 asks
        ' for today through three days ahead.
        Favourites = TVMan.GetFavourites(Today, Today.AddDays(myTVMan.settingsNotificationDays), False, False)

        'Disable browser features
        With WebBrowser1
            .IsWebBrowserContextMenuEnabled = False
            .AllowWebBrowserDrop = False
            .WebBrowserShortcutsEnabled = False
        End With

        ' The update link stays hidden unless the reported latest version is strictly greater than
        ' the running one.
        If TVMan.LatestVersion > TVMan.CurrentVersion Then
            lnkNewVersion.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole page from Favourites each time it is called, so it can run again after a
    ''' navigation without leaving stale content.
    ''' </summary>
    Public Sub BuildContent()
        'Build the HTML content to be displayed
        Dim s As New Text.StringBuilder
        s.AppendLine("<html>")
        s.AppendLine("<head>")

        'Styles
        s.AppendLine("<style>")
        s.AppendLine("   body {background-color: ButtonFace;}")
        s.AppendLine("	h1, h2, p, div, span {font-family: sans-serif;}")
        s.AppendLine("	h1 {font-size: 1.5em; margin: 0px; padding: 0px; margin-bottom: 2px;}")
        s.AppendLine("	h2 {font-size: 1.25em; background-color: #E9DCF5;  margin: 0px; padding: 0px; margin-bottom: 0px;}")
        s.AppendLine("	p {font-size: 0.9em; margin: 0px; padding: 0px;}")
        s.AppendLine("	.Content {background-color: white; padding: 3px; border: 1px solid gray;}")
        s.AppendLine("	.Header {background-color: Beige; margin-top: 2px;}")
        s.AppendLine("	.Body {background-color: #FCFAF5; padding-left: 1em;}")
        s.AppendLine("	.Time {font-weight: bold;}")
        s.AppendLine("	.Title A, .Title {font-weight: bold; color: #555;}")
        s.AppendLine("	.Subtitle {font-weight: bold;}")
        s.AppendLine("	table.Footer {width: 95%}")
        s.AppendLine("	td.FooterLeft {font-size: 0.5em; text-align: left; padding-top: 1em;}")
        s.AppendLine("	td.FooterRight {font-size: 0.5em; text-align: right; padding-top: 1em;}")
        s.AppendLine("</style>")

        'Styles for printing
        s.AppendLine("<style media=""print"">")
        s.AppendLine("   body {background-color: white;}")
        s.AppendLine("	h1 {font-size: 1.5em; margin: 0px; padding: 0px; margin-bottom: 2px;}")
        s.AppendLine("	h2 {font-size: 1.25em; margin: 0px; padding: 0px; margin-bottom: 0px; background-color: white; border-top: 1px solid black; border-bottom: 1px solid #888;}")
        s.AppendLine("	p {margin: 0px; padding: 0px;}")
        s.AppendLine("	.Content {background-color: white; padding: 3px; border: none;}")
        s.AppendLine("	.Header {background-color: white; margin-top: 2px;}")
        s.AppendLine("	.Body {background-color: white; padding-left: 1em; font-size: 0.8em;}")
        s.AppendLine("	.Time {font-weight: bold; color: #555;}")
        s.AppendLine("	.Channel {color: #555;}")
        s.AppendLine("	.Title A, .Title {font-weight: bold; text-decoration: none; color: black;}")
        s.AppendLine("	.Subtitle {font-weight: bold;}")
        s.AppendLine("</style>")

        'Javascript
        s.AppendLine("<script>")
        ' The script resource is inlined into the page, so the page works without fetching any
        ' external file.
        s.AppendLine(GetResourceString("boxover.js"))
        s.AppendLine("</script>")

        s.AppendLine("</head>")
        s.AppendLine("<body>")
        s.AppendLine("<div class=""Content"">")
        s.AppendLine("<h1>TellyPrompter</h1>")

        'Check if any programmes scheduled during valid period
        If Favourites.Rows.Count = 0 Then
            ' Only the wording depends on the day count: 1 reads "today", 2 reads "today or
            ' tomorrow", and any other value such as 5 reads "the next 5 days".
            Select Case myTVMan.settingsNotificationDays
                Case 1 : s.AppendLine("<p>None of your favourite programmes are on today.</p>")
                Case 2 : s.AppendLine("<p>None of your favourite programmes are on today or tomorrow.</p>")
                Case Else : s.AppendLine("<p>None of your favourite programmes are on during the next " & myTVMan.settingsNotificationDays & " days.</p>")
            End Select
            ' With no rows the per-programme loop is skipped, but the footer and closing tags are
            ' still written so the document stays complete.
            GoTo Footer
        Else
            Select Case myTVMan.settingsNotificationDays
                Case 1 : s.AppendLine("<p>The following programmes are scheduled for today:</p>")
                Case 2 : s.AppendLine("<p>The following programmes are scheduled for today and tomorrow:</p>")
                Case Else : s.AppendLine("<p>The following programmes are scheduled for the next " & myTVMan.settingsNotificationDays & " days:</p>")
            End Select
        End If
        s.AppendLine("<p>&nbsp;</p>")

        Dim headingDate As Date
        Dim startDate As Date
        Dim CurrentChannel As CChannel

        For Each row As DataRow In Favourites.Rows
            ' Rows skipped here never set headingDate, so a day whose programmes have all finished
            ' gets no header.
            If CDate(row("End")) >= Now OrElse myTVMan.settingsNotifyIncludeFinished Then          'Check programme hasn't yet finished
                ' startDate is only assigned once a heading exists, so on the first qualifying row
                ' it is never read before the heading check.
                If headingDate <> Nothing Then startDate = CDate(row("Start"))
                ' The first row always gets a header because headingDate is still the empty date.
                ' After that only the day of the month is compared, so rows must arrive in start
                ' order to get one header per day.
                If Not (headingDate <> Nothing AndAlso startDate.Day = headingDate.Day) Then
                    'Write out a new day header
                    If headingDate <> Nothing Then
                        ' A spacer paragraph separates each new day from the previous day's
                        ' entries, but not from the intro text above the first day.
                        s.AppendLine("<p>&nbsp;</p>")
                    End If
                    headingDate = CDate(row("Start"))
                    ' The heading shows only the weekday name of the first programme that starts
                    ' on that day.
                    s.AppendLine("<h2>" & Format(headingDate, "dddd") & "</h2>")
                End If

                ' The channel lookup uses the row's Channel value as the key, so every favourite
                ' must belong to a channel held in AllChannels.
                CurrentChannel = myTVMan.AllChannels.Item(row("Channel").ToString)

                'Write out programme details
                If Not myTVMan.settingsNotifyIncludeDescriptions Then
                    'Add mouse-over popup
                    s.AppendLine("<span title=""" & HttpUtility.HtmlAttributeEncode(MainForm.DisplayProgrammeGrid_BuildTooltip(CurrentChannel, row)) & """>")
                End If
                s.AppendLine("<div class=""Header"">")
                ' Times are shown in 24-hour form, for example "21:00 - 22:30", without the date,
                ' because the day heading already gives it.
                Dim strTime As String = Format(CDate(row("Start")), "HH:mm")
                strTime &= " - " & Format(CDate(row("End")), "HH:mm")
                s.AppendLine(" <span class=""Time"">" & strTime & "</span> ")
                s.AppendLine(" <span class=""Channel"">" & HttpUtility.HtmlEncode(CurrentChannel.Name) & "</span> ")
                s.Append(" <span class=""Title"">")
                ' The title becomes a link only for absolute http or https addresses. Any other
                ' value is written as plain encoded text.
                Dim hasInfoLink As Boolean = IsWebLink(row("InfoUrl").ToString)
                If hasInfoLink Then s.Append("<a href=""" & HttpUtility.HtmlAttributeEncode(row("InfoUrl").ToString) & """>")
                s.Append(HttpUtility.HtmlEncode(row("Title").ToString))
                If hasInfoLink Then s.Append("</a>")
                s.AppendLine("</span>")
                s.AppendLine("</div>")
                If myTVMan.settingsNotifyIncludeDescriptions Then
                    ' With descriptions on, a subtitle is shown only alongside a non-empty
                    ' description, so an entry that has only a subtitle gets no body at all.
                    If Len(row("Description").ToString) > 0 Then
                        s.AppendLine("<div class=""Body"">")
                        If Len(row("Subtitle").ToString) > 0 Then s.AppendLine("<span class=""Subtitle"">" & HttpUtility.HtmlEncode(row("Subtitle").ToString) & ": </span>")
                        s.AppendLine(HttpUtility.HtmlEncode(row("Description").ToString))
                        s.AppendLine("</div>")
                    End If
                ElseIf Len(row("Subtitle").ToString) > 0 Then
                    s.AppendLine("<div class=""Body"">")
                    s.AppendLine(HttpUtility.HtmlEncode(row("Subtitle").ToString))
                    s.AppendLine("</div>")
                End If
                ' Closes the tooltip span opened above under the same setting, keeping the markup
                ' balanced for each entry.
                If Not myTVMan.settingsNotifyIncludeDescriptions Then s.AppendLine("</span>")
            End If
        Next

' The footer is reached both by falling out of the loop and by the jump taken when there are no
' favourites.
Footer: s.AppendLine("<table class=""Footer""><tr>")
        s.AppendLine("<td class=""FooterLeft"">Listings provided by <a href=""http://www.radiotimes.com/"">Radio Times</a></td>")
        ' The generation time is taken from the clock at build time, so a rebuilt page shows a new
        ' timestamp.
        s.AppendLine("<td class=""FooterRight"">Generated on " & Format(Now, "dd MM yyyy") & " at " & Format(Now, "HH:mm:ss") & " by <a href=""http://www.norleza.example/windows/win_tellyprompter.html"">TellyPrompter</a></td>")
        s.AppendLine("</tr></table>")

        s.AppendLine("</div>")
        s.AppendLine("</body>")
        s.AppendLine("</html>")

        ' Assigning DocumentText replaces whatever page the control was showing with the freshly
        ' built HTML.
        WebBrowser1.DocumentText = s.ToString
    End Sub

    ''' <summary>
    ''' Returns False for empty strings and relative paths, and also for absolute addresses with any
    ''' other scheme, such as mailto or file.
    ''' </summary>
    Private Shared Function IsWebLink(ByVal url As String) As Boolean
        Dim target As Uri = Nothing
        If String.IsNullOrEmpty(url) OrElse Not Uri.TryCreate(url, UriKind.Absolute, target) Then Return False
        Return target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps
    End Function

    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        ' If the control ever finishes loading a web page, the listing is regenerated so the form
        ' keeps showing favourites rather than that page.
        If e.Url.ToString.StartsWith("http") Then
            BuildContent()
        End If
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        'Launch HTTP links in the external browser
        If e.Url.ToString.StartsWith("http") Then
            ' Cancelling first keeps the embedded control on the listing, and the address is then
            ' handed to the external browser. The prefix test also matches https addresses.
            e.Cancel = True
            CTVMan.LaunchBrowser(e.Url.ToString)
        End If
    End Sub

    Private Sub NotificationForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saving the position on close pairs with the recall in the Load handler, so the form
        ' reopens where it was left.
        myTVMan.StoreWindowPos(Me)
    End Sub

    Private Sub NotificationForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            myTVMan.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.viewfavourites)
        End If
    End Sub

    Private Sub lnkNewVersion_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkNewVersion.LinkClicked
        If myTVMan.NewVersionAvailable() Then
            ' The form is closed through the close button only when NewVersionAvailable returns
            ' True, otherwise it stays open.
            cmdClose.PerformClick()
        End If
    End Sub

    Private Sub mnuHelp_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_About.Click
        Dim AboutForm As New AboutForm
        AboutForm.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after the dialog returns.
        AboutForm.Dispose()
        AboutForm = Nothing
    End Sub

    Private Sub mnuFile_OpenTellyPrompter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_OpenTellyPrompter.Click
        ' Setting DialogResult on a modally shown form closes it, and the caller receives OK here
        ' or Cancel from the Exit item below.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub mnuFile_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Exit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub mnuFile_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Print.Click
        ' Checking the installed printers first avoids opening a print dialog that has nothing to
        ' print to, and the user gets a message instead.
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            Me.WebBrowser1.ShowPrintDialog()
        Else
            MsgBox("No printers could be detected on your computer.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub NotificationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        myTVMan.RecallWindowPos(Me)     'Load previous window position
    End Sub

End Class
