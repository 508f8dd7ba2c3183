Imports System.Web
Imports System.Net
Imports System.IO
Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip

Module HttpModule

	''' <summary>
	''' Simple Http get routine - returning a string of the data fetched from the URL passed
    ''' Returns Nothing if it cannot reach the server or times out
	''' </summary>
	Public Function HttpGetString(ByVal URL As String) As String

		Dim wr As WebResponse
		Dim req As WebRequest
		Dim ioStream As Stream
		Dim ioStreamReader As StreamReader
		Dim loopcount As Integer

        ' We'll try the connection up to 5 times
        For loopcount = 1 To 5

            ' Any exception ends this attempt and the loop tries again. After five failures the
            ' function returns Nothing.
            Try

                ' Create a request object
                req = WebRequest.Create(URL)

                ' 30 second timeout
                req.Timeout = 30000

                ' Get the response data
                wr = req.GetResponse()

                ' Get the response stream
                ioStream = wr.GetResponseStream()

                ' Create a stream reader
                ioStreamReader = New StreamReader(ioStream, Encoding.UTF8)

                ' Read the contents
                HttpGetString = ioStreamReader.ReadToEnd()

                ' All done
                Exit For


            Catch ex As Exception
                ' Error - probably couldn't connect, or timeout

            Finally

                ' Release resources
                If Not ioStreamReader Is Nothing Then ioStreamReader.Dispose()
                If Not ioStream Is Nothing Then ioStream.Dispose()
                If Not wr Is Nothing Then wr.Close()

            End Try

            ' We won't try a connection more than 5 times
            If loopcount = 5 Then Exit For

        Next

	End Function


	''' <summary>
	''' Function to download a zip archive. If successful returns a ZipFile archive
    ''' object, otherwise returns nothing.
    ''' Calls back to the StatusForm object passed to update on progress
	''' </summary>
	Public Function HttpGetZipStream(ByVal URL As String, ByVal statusformobj As StatusForm) As ZipFile
		Return HttpGetZipStream(URL, "", statusformobj)
	End Function
	''' <summary>
	''' There is no retry or timeout setting here, and the whole archive is held in memory. An empty
	''' SaveToFilename means nothing is written to disk.
	''' </summary>
	Public Function HttpGetZipStream(ByVal URL As String, ByVal SaveToFilename As String, ByVal statusformobj As StatusForm) As ZipFile

		Dim wr As WebResponse
		Dim req As WebRequest
		Dim ReadStream As Stream
		Const bufsize As Integer = 1024
		' VB array bounds are inclusive, so this holds 1025 bytes. Reads use buf.Length, so all of
		' it is used.
		Dim buf(bufsize) As Byte
		Dim bytecount As Integer
		Dim bytesreceived As Integer
		Dim ZipMemStream As MemoryStream
        Dim ZipArchive As ZipFile

		Try

            ' Create a request object
            req = WebRequest.Create(URL)

            ' Get the response data
            wr = req.GetResponse()

			' Get the response stream
			ReadStream = wr.GetResponseStream()

            ' Create a stream to read into - we don't save downloading to file as 
            ' apps have various issue writing files to the users program directories
            ZipMemStream = New MemoryStream()

            ' The total passed to SetProgress comes from ContentLength, which is -1 when the
            ' server sends no length. A length above Integer range makes CInt throw, and the Catch
            ' then returns Nothing.
            Do

                ' Read from the ZIP stream
                ' Read all the bytes available, return 0 when end of stream is detected
                bytecount = ReadStream.Read(buf, 0, buf.Length)

                If bytecount = 0 Then
                    Exit Do
                End If

                ' We'll take whatever bytes we got and write it to the memory stream
                ZipMemStream.Write(buf, 0, bytecount)

                ' Increment bytes received so far
                bytesreceived += bytecount

                ' Report progress back to the status form
                statusformobj.SetProgress(bytesreceived, CInt(wr.ContentLength))

            Loop

            ' Rewind the memory stream
            ZipMemStream.Seek(0, SeekOrigin.Begin)

            ' Place the contents in a zip archive object
            ZipArchive = New ZipFile(ZipMemStream)

            ' Test it (check the CRC is correct for each zipped file)
            If Not ZipArchive.TestArchive(True) Then

                ' CRC is incorrect, bail
                ZipArchive.Close()
                HttpGetZipStream = Nothing

            Else

                ' The file is written only after the CRC test passes.
                If Len(SaveToFilename) > 0 Then
                    ' Write the memory stream to disk
                    Dim outputarray() As Byte = ZipMemStream.ToArray()
                    ' A failed write is caught and returns Nothing even though the archive itself
                    ' was valid.
                    File.WriteAllBytes(SaveToFilename, outputarray)

                    ' Rewind again, we've read the contents
                    ZipMemStream.Seek(0, SeekOrigin.Begin)

                End If

                ' Return the zip object
                HttpGetZipStream = ZipArchive

            End If


        Catch ex As Exception

            ' Error, probably couldn't connect, or timeout
            HttpGetZipStream = Nothing

        Finally

            ' Release resources
            If ReadStream IsNot Nothing Then ReadStream.Dispose()
            ' The memory stream is left open because the returned ZipFile reads from it.
            If wr IsNot Nothing Then wr.Close()

        End Try


	End Function

End Module
