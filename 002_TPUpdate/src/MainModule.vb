Option Strict On
Option Explicit On

Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO

Module MainModule

    Sub Main()
        Dim statusform As New StatusForm
        Dim newzip As ICSharpCode.SharpZipLib.Zip.ZipFile = Nothing

        Try
            ' Command() returns the raw argument text, so only exactly "/update" with nothing else
            ' proceeds; any other launch returns at once, and the Finally finds no archive to
            ' close.
            Dim argval As String = Command()
            ' cheesy, but prevents people from accidentally launching the updater
            If argval <> "/update" Then
                Exit Sub
            End If

            Application.EnableVisualStyles()
            Application.DoEvents()

            statusform.Show()
            statusform.SetStatusText("Downloading update, please wait...")
            statusform.Refresh()

            ' Entries are extracted relative to the folder that holds this executable, not the
            ' working directory.
            Dim CurDir As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

            ' Nothing here covers both a network failure and an archive that fails its test.
            newzip = HttpGetZipStream("http://www.updates.example/windows/files/tellyprompter/TPUpdate.zip", statusform)
            If newzip Is Nothing Then
                MsgBox("The upgrade could not be completed at this time. Please try again later.", MsgBoxStyle.Exclamation, "TellyPrompter")
            Else
                Dim i As Integer
                ' Count is a Long; entries are walked by index so that GetInputStream can take the
                ' same index.
                For i = 0 To CInt(newzip.Count - 1)
                    Dim entry As ZipEntry = newzip.EntryByIndex(i)
                    If entry.IsDirectory = False Then
                        ' it's a file
                        Dim fname As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(CurDir, entry.Name))
                        Dim basedir As String = System.IO.Path.GetFullPath(CurDir).TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
                        ' GetFullPath resolves any .. segments in the entry name. For example,
                        ' CurDir C:\App with entry ..\x.dll becomes C:\x.dll, which lacks the
                        ' C:\App\ prefix and is skipped. The trailing separator on basedir keeps a
                        ' sibling folder such as C:\AppOld from matching.
                        If Not fname.StartsWith(basedir, StringComparison.OrdinalIgnoreCase) Then
                            Continue For
                        End If
                        ' The buffer is sized to the entry's uncompressed size and filled
                        ' completely by ReadFully; a zero-length entry gives an empty array.
                        Dim b(CInt(entry.Size - 1)) As Byte
                        Using entryStream As Stream = newzip.GetInputStream(i)
                            ICSharpCode.SharpZipLib.Core.StreamUtils.ReadFully(entryStream, b)
                        End Using
                        ' The current file is kept as .bak until the new one is written, and then
                        ' deleted.
                        Dim bakfname As String = fname & ".bak"

                        ' rename existing file
                        Dim failedflag As Boolean
                        Do
                            Try
                                ' An older .bak is removed first because File.Move fails when the
                                ' destination exists; a file that does not exist yet is simply
                                ' written fresh.
                                If File.Exists(fname) = True Then
                                    If File.Exists(bakfname) = True Then
                                        File.Delete(bakfname)
                                    End If
                                    File.Move(fname, bakfname)
                                End If
                                ' if no exception by now we are good
                                Exit Do
                            Catch rnex As Exception
                                ' Choosing Retry falls through and the loop tries again; only
                                ' Cancel ends it and marks the failure.
                                Select Case MsgBox("Unable to update the following file: " & fname & vbCrLf & vbCrLf & "Please check file permissions and try again.", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "TellyPrompter")
                                    Case MsgBoxResult.Cancel
                                        failedflag = True
                                        Exit Do
                                End Select
                            End Try
                        Loop
                        ' Stopping here leaves earlier entries already replaced, hence the
                        ' warning; the Finally still closes the archive.
                        If failedflag = True Then
                            MsgBox("Update failed. Your installation may not be in a usable state." & vbCrLf & vbCrLf & "Please download the full TellyPrompter installer from www.updates.example", MsgBoxStyle.Exclamation, "TellyPrompter")
                            Exit Sub
                        End If

                        ' try to write new file
                        File.WriteAllBytes(fname, b)

                        ' Once the new content is on disk the backup is removed, with the same
                        ' retry-or-cancel handling.
                        Do
                            Try
                                If File.Exists(bakfname) = True Then File.Delete(bakfname)
                                Exit Do
                            Catch ex As Exception
                                Select Case MsgBox("Unable to update the following file: " & fname & vbCrLf & vbCrLf & "Please check file permissions and try again.", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "TellyPrompter")
                                    Case MsgBoxResult.Cancel
                                        failedflag = True
                                        Exit Do
                                End Select
                            End Try
                        Loop
                        If failedflag = True Then
                            MsgBox("Update failed. Your installation may not be in a usable state." & vbCrLf & vbCrLf & "Please download the full TellyPrompter installer from www.updates.example", MsgBoxStyle.Exclamation, "TellyPrompter")
                            Exit Sub
                        End If
                    End If
                Next
                ' Reached only when every file entry was processed without a cancel.
                statusform.Close()

                MsgBox("Upgrade completed successfully.", MsgBoxStyle.Information, "TellyPrompter")
            End If
            ' Runs after both the success message and the download-failure message, but not after
            ' a per-file cancel, which exits before reaching it.
            Process.Start(System.IO.Path.Combine(CurDir, "TellyPrompter.exe"), "/whatsnew")
        Finally
            ' Closing here also covers early exits and exceptions raised during extraction.
            If newzip IsNot Nothing Then newzip.Close()
        End Try

    End Sub

End Module
