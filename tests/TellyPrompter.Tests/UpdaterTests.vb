''' <summary>
''' TPUpdate, run as TellyPrompter runs it (TPUpdate.exe /update) in a scratch installation folder
''' whose TellyPrompter.exe records how it was started. Its message boxes are answered with xdotool.
''' </summary>
Public Class UpdaterTests
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tpinstall" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Payload As String = Path.Combine(Path.GetTempPath(), "tppayload" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
        For Each file As String In {"TPUpdate.exe", "TPUpdate.exe.config", "ICSharpCode.SharpZipLib.dll", "System.Resources.Extensions.dll", "System.Memory.dll", "System.Buffers.dll", "System.Runtime.CompilerServices.Unsafe.dll", "System.Numerics.Vectors.dll"}
            IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file), Path.Combine(Folder, file))
        Next
        IO.File.WriteAllText(Path.Combine(Folder, "TellyPrompter.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Path.Combine(Folder, "started.txt") & """" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(Folder, "TellyPrompter.exe") & """").WaitForExit()
        IO.File.WriteAllText(Path.Combine(Folder, "notes.txt"), "old")
        Directory.CreateDirectory(Payload)
        IO.File.WriteAllText(Path.Combine(Payload, "notes.txt"), "new")
        IO.File.WriteAllText(Path.Combine(Payload, "added.txt"), "added")
        UseServer(Nothing, Payload)
    End Sub

    ''' <summary>
    ''' Runs TPUpdate with the arguments, answering its message boxes in turn with the keys (each
    ''' key is pressed again until its box has gone); gives the number of message boxes.
    ''' </summary>
    Private Function RunUpdater(ByVal Arguments As String, ParamArray Keys() As String) As Integer
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Folder, "TPUpdate.exe") & """ " & Arguments) With {.UseShellExecute = False, .WorkingDirectory = Folder}
        info.EnvironmentVariables("http_proxy") = CType(Net.WebRequest.DefaultWebProxy, Net.WebProxy).Address.ToString
        Dim boxes As New Dictionary(Of Long, Integer)
        Dim others As String() = Windows()
        Using updater As Process = Process.Start(info)
            For wait As Integer = 1 To 100
                If updater.WaitForExit(300) Then Exit For
                Dim shown As String() = Windows().Except(others).ToArray
                If shown.Length = 0 Then Continue For
                ' The updater's windows are the newest, so their ids are the highest.
                Dim newest As Long = shown.Max(Function(id) CLng(id))
                If Not boxes.ContainsKey(newest) Then boxes.Add(newest, boxes.Count)
                If boxes(newest) < Keys.Length Then
                    Threading.Thread.Sleep(200)
                    Process.Start("xdotool", "windowfocus --sync " & newest & " key " & Keys(boxes(newest))).WaitForExit()
                End If
            Next
            If Not updater.HasExited Then updater.Kill()
            updater.WaitForExit()
            Assert.Equal(0, updater.ExitCode)
        End Using
        Return boxes.Count
    End Function

    ''' <summary>
    ''' The visible windows called TellyPrompter, as message boxes are.
    ''' </summary>
    Private Shared Function Windows() As String()
        Dim search As New ProcessStartInfo("xdotool", "search --onlyvisible --name ^TellyPrompter$") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Return Process.Start(search).StandardOutput.ReadToEnd.Split({CChar(vbLf)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Function Started() As String
        Dim file As String = Path.Combine(Folder, "started.txt")
        For wait As Integer = 1 To 30
            If IO.File.Exists(file) Then Return IO.File.ReadAllText(file).Trim
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Update_ReplacesAndAddsTheDownloadedFiles_ThenStartsTellyPrompter()
        Assert.Equal(1, RunUpdater("/update", "Return"))
        Assert.Equal("new", File.ReadAllText(Path.Combine(Folder, "notes.txt")))
        Assert.Equal("added", File.ReadAllText(Path.Combine(Folder, "added.txt")))
        Assert.Empty(Directory.GetFiles(Folder, "*.bak"))
        Assert.Equal("/whatsnew", Started())
    End Sub

    <Fact>
    Public Sub WithoutUpdate_EndsAtOnceAndChangesNothing()
        Assert.Equal(0, RunUpdater(""))
        Assert.Equal("old", File.ReadAllText(Path.Combine(Folder, "notes.txt")))
        Assert.Null(Started())
    End Sub

    <Fact>
    Public Sub FailedDownload_SaysSo_AndStillStartsTellyPrompter()
        Directory.Delete(Payload, True)
        Assert.Equal(1, RunUpdater("/update", "Return"))
        Assert.Equal("old", File.ReadAllText(Path.Combine(Folder, "notes.txt")))
        Assert.Equal("/whatsnew", Started())
    End Sub

    <Fact>
    Public Sub FileThatCannotBeReplaced_OffersRetryAndCancel_AndCancelStops()
        ' A folder in the way of the backup copy makes the old file impossible to move aside.
        Directory.CreateDirectory(Path.Combine(Folder, "notes.txt.bak"))
        Assert.Equal(3, RunUpdater("/update", "Return", "Escape", "Return"))
        Assert.Equal("old", File.ReadAllText(Path.Combine(Folder, "notes.txt")))
        Assert.Null(Started())
    End Sub
End Class
