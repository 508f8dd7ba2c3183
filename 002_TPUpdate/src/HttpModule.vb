Option Strict On
Option Explicit On

Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO

Module HttpModule

    ''' <summary>
    ''' Reads the whole response body as UTF-8 text; disposing the response in the Using block also
    ''' closes the stream it handed out.
    ''' </summary>
    Public Function HttpGetString(ByVal URL As String) As String
        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
        Using response As System.Net.WebResponse = request.GetResponse
            Dim MyStream As System.IO.Stream = response.GetResponseStream
            Dim MyStreamReader As New System.IO.StreamReader(MyStream, System.Text.Encoding.UTF8)
            Return MyStreamReader.ReadToEnd
        End Using
    End Function

    Public Function HttpGetZipStream(ByVal URL As String, ByVal statusformobj As StatusForm) As ICSharpCode.SharpZipLib.Zip.ZipFile
        ' An empty filename means the downloaded bytes are not saved to disk; the Len check in the
        ' overload skips the write.
        Return HttpGetZipStream(URL, "", statusformobj)
    End Function

    Public Function HttpGetZipStream(ByVal URL As String, ByVal SaveToFilename As String, ByVal statusformobj As StatusForm) As ICSharpCode.SharpZipLib.Zip.ZipFile
        Dim resp As System.Net.WebResponse = Nothing
        Dim stream As System.IO.Stream = Nothing
        Dim cnt As Integer
        ' VB array bounds are inclusive, so this buffer holds 1025 bytes.
        Dim Data(1024) As Byte
        Dim totalbytes As Integer

        Try
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
            resp = request.GetResponse
            stream = resp.GetResponseStream
            Dim m As New System.IO.MemoryStream()

            ' Loop until entire file is downloaded
            Do
                cnt = stream.Read(Data, 0, Data.Length)
                If cnt = 0 Then Exit Do
                m.Write(Data, 0, cnt)
                totalbytes += cnt
                ' Reports the running byte total against the server's declared length after each
                ' chunk, so the bar advances as data arrives.
                statusformobj.SetProgress(totalbytes, CInt(resp.ContentLength))
            Loop

            ' Rewinds the buffer so ZipFile reads the archive from its first byte, not from the
            ' end where the writes left it.
            m.Seek(0, SeekOrigin.Begin)
            Dim myzip As New ZipFile(m)

            ' With True, TestArchive checks each entry's data as well; a damaged archive is closed
            ' and returned as Nothing, the same result the caller gets for a failed download.
            If myzip.TestArchive(True) = False Then
                myzip.Close()
                Return Nothing
            End If


            If Len(SaveToFilename) > 0 Then
                ' ToArray copies the whole buffer whatever its position, so saving leaves intact
                ' what ZipFile reads.
                File.WriteAllBytes(SaveToFilename, m.ToArray())
                m.Seek(0, SeekOrigin.Begin)
            End If
            Return myzip
        Catch ex As Exception
            ' A download that fails gives Nothing, as a damaged one does.
            Return Nothing
        Finally
            ' Only the network objects are released here; the MemoryStream stays open because the
            ' returned ZipFile reads from it.
            If Not stream Is Nothing Then stream.Dispose()
            If Not resp Is Nothing Then resp.Close()
        End Try

    End Function


End Module
