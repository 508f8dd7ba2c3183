Imports System.Net
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared test helpers: the stand-in server as the programs' proxy, a clean data folder, and the
''' answering of modal windows (message boxes and dialogs) that a job opens.
''' </summary>
Module Harness
    Public ReadOnly StubFolder As String = Path.Combine(Path.GetDirectoryName(GetType(StubServer.StubServer).Assembly.Location), "data")
    Public ReadOnly PagesFolder As String = Path.Combine(Path.GetTempPath(), "tppages" & Guid.NewGuid.ToString("N"))
    Private server As Sockets.TcpListener

    Sub New()
        ' The browser engine stand-in writes each page it loads into PagesFolder.
        Directory.CreateDirectory(PagesFolder)
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        Environment.SetEnvironmentVariable("WEBBROWSER_STANDIN_DIR", PagesFolder)
    End Sub

    ''' <summary>
    ''' The last page that a WebBrowser loaded.
    ''' </summary>
    Function LastPage() As String
        Return File.ReadAllText(Directory.GetFiles(PagesFolder, "*.htm").Max())
    End Function

    ''' <summary>
    ''' Sets the program up as the first-run wizard leaves it: the channel list, Freeview in London,
    ''' its TV channels selected and their listings downloaded.
    ''' </summary>
    Sub Configure()
        FreshDataFolder()
        Using form As New MainForm
            Dim tvMan As CTVMan = TVManOf(form)
            tvMan.StartingUp = False
            tvMan.AllChannels.DownloadChannels("startup")
            tvMan.AllChannels.CurrentPlatform = "Freeview"
            tvMan.AllChannels.CurrentRegion = "London"
            tvMan.AllChannels.SelectTVChannelsForPlatform("Freeview")
            tvMan.AllChannels.ClearNewStatus()
            tvMan.LoadProgrammes(True)
            tvMan.SaveSettings()
        End Using
    End Sub

    ''' <summary>
    ''' Starts the main window as the program does (My.Forms.MainForm); CloseMainWindow ends it.
    ''' </summary>
    Function OpenMainWindow(Optional ByVal handle As Action(Of Form) = Nothing) As MainForm
        NorleZa.TellyPrompter.My.MyProject.Forms.MainForm = Nothing
        WithDialogs(Sub() NorleZa.TellyPrompter.My.MyProject.Forms.MainForm.Show(), handle)
        Return NorleZa.TellyPrompter.My.MyProject.Forms.MainForm
    End Function

    Sub CloseMainWindow()
        If NorleZa.TellyPrompter.My.MyProject.Forms.m_MainForm Is Nothing Then Return
        NorleZa.TellyPrompter.My.MyProject.Forms.MainForm.Close()
        NorleZa.TellyPrompter.My.MyProject.Forms.MainForm = Nothing
    End Sub

    ''' <summary>
    ''' Starts the stand-in server on a free port and makes it every WebRequest's proxy.
    ''' </summary>
    Sub UseServer(Optional ByVal Data As String = Nothing, Optional ByVal Payload As String = "")
        If server IsNot Nothing Then server.Stop()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = StubServer.StubServer.Start(port, Payload, If(Data, StubFolder))
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
    End Sub

    ''' <summary>
    ''' A copy of the server's data that a test may change.
    ''' </summary>
    Function CopyOfServerData() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "tpdata" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "listings"))
        For Each file As String In Directory.GetFiles(StubFolder, "*", SearchOption.AllDirectories)
            IO.File.Copy(file, folder & file.Substring(StubFolder.Length))
        Next
        Return folder
    End Function

    ''' <summary>
    ''' Empties the data folder, as on a first start.
    ''' </summary>
    Sub FreshDataFolder()
        For Each file As String In Directory.GetFiles(GetFileLocation(""))
            IO.File.Delete(file)
        Next
    End Sub

    Function TVManOf(ByVal form As Object) As CTVMan
        Return CType(form.GetType.GetField("tvMan", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), CTVMan)
    End Function

    Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(target, args)
    End Function

    ''' <summary>
    ''' The texts of the message boxes answered so far.
    ''' </summary>
    Public Messages As New List(Of String)

    ''' <summary>
    ''' Runs action; each modal window that opens meanwhile is handed to handle once, from a timer
    ''' on this thread. A message box that handle leaves open is answered with answer.
    ''' </summary>
    Sub WithDialogs(ByVal action As Action, Optional ByVal handle As Action(Of Form) = Nothing, Optional ByVal answer As DialogResult = DialogResult.OK)
        Dim seen As New HashSet(Of Form)
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each form As Form In Application.OpenForms.Cast(Of Form).ToList
                    If form.Visible AndAlso form.Modal AndAlso seen.Add(form) Then
                        Dim text As FieldInfo = form.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If text IsNot Nothing Then Messages.Add(CStr(text.GetValue(form)))
                        ' Handled from the message loop rather than this tick, so that the timer
                        ' goes on answering the windows that the handler opens.
                        form.BeginInvoke(New Action(
                            Sub()
                                Try
                                    If handle IsNot Nothing Then handle(form)
                                Catch ex As Exception
                                    If failure Is Nothing Then failure = ex
                                    form.DialogResult = DialogResult.Abort
                                End Try
                                If text IsNot Nothing AndAlso form.Visible AndAlso form.DialogResult = DialogResult.None Then form.DialogResult = answer
                            End Sub))
                    End If
                Next
            End Sub
        Messages.Clear()
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception("A dialog's handler failed", failure)
    End Sub
End Module
