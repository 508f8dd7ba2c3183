' STAND-IN: a local replacement for the three servers that TellyPrompter and TPUpdate fetch from
' (the channel list, the listings feed and the update download), which cannot be had here. The
' programs reach it as their HTTP proxy (http_proxy=http://127.0.0.1:PORT), so their URLs stay as
' they are. It builds every answer from the data files in stubs/data and the payload folder.
'
' StubServer.exe PORT [PAYLOADFOLDER [DATAFOLDER]]
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports ICSharpCode.SharpZipLib.Zip

Public Module StubServer
    Private DataFolder As String
    Private PayloadFolder As String
    Private ReadOnly DefaultData As String = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "data")

    Sub Main(ByVal args() As String)
        Start(CInt(args(0)), If(args.Length > 1, args(1), ""), If(args.Length > 2, args(2), DefaultData))
        Console.WriteLine("Serving on 127.0.0.1:" & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts serving on a thread of its own and returns the listener, which Stop ends. Mono's
    ''' HttpListener bound to 127.0.0.1 refuses proxy requests (their host is the server's name), so
    ''' this reads the request line itself.
    ''' </summary>
    Public Function Start(ByVal Port As Integer, ByVal Payload As String, ByVal Data As String) As Sockets.TcpListener
        PayloadFolder = Payload
        DataFolder = Data
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, Port)
        listener.Start()
        Dim worker As New Threading.Thread(Sub() Serve(listener))
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As Sockets.TcpListener)
        Do
            Dim client As Sockets.TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try
            Using stream As Sockets.NetworkStream = client.GetStream
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                Do While Len(reader.ReadLine()) > 0
                Loop
                Dim body As Byte() = Nothing
                Try
                    body = Answer(New Uri(requestLine.Split(" "c)(1)))
                Catch ex As Exception
                    Console.Error.WriteLine(ex.ToString)
                End Try
                Dim status As String = If(body Is Nothing, "404 Not Found", "200 OK")
                If body Is Nothing Then body = {}
                Dim header() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(header, 0, header.Length)
                stream.Write(body, 0, body.Length)
                client.Close()
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' Routes by path; Nothing means 404.
    ''' </summary>
    Private Function Answer(ByVal url As Uri) As Byte()
        Dim name As String = Path.GetFileName(url.AbsolutePath)
        Select Case True
            Case name = "TellyPrompterInfo3.zdat"
                Return ZipFiles({Path.Combine(DataFolder, "TellyPrompterInfo.xml")})
            Case name = "TPUpdate.zip"
                If Not Directory.Exists(PayloadFolder) Then Return Nothing
                Return ZipFiles(Directory.GetFiles(PayloadFolder))
            Case name = "channels.dat"
                Dim list As New StringBuilder
                For Each channel As XmlElement In ChannelList.SelectNodes("/TellyPrompter/Channels/Channel")
                    list.Append(channel("RTID").InnerText & "|" & channel("Name").InnerText & vbCrLf)
                Next
                Return Encoding.UTF8.GetBytes(list.ToString)
            Case url.AbsolutePath.StartsWith("/xmltv/") AndAlso name.EndsWith(".dat")
                Dim source As String = Path.Combine(DataFolder, "listings", Path.GetFileNameWithoutExtension(name) & ".txt")
                If Not File.Exists(source) Then Return Nothing
                Return Encoding.UTF8.GetBytes(Listing(File.ReadAllLines(source)))
        End Select
        Return Nothing
    End Function

    Private Function ChannelList() As XmlDocument
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(DataFolder, "TellyPrompterInfo.xml"))
        Return doc
    End Function

    ''' <summary>
    ''' Field 19 of a programme line holds a day offset; it becomes today's date plus that offset.
    ''' </summary>
    Private Function Listing(ByVal lines() As String) As String
        Dim text As New StringBuilder
        For Each line As String In lines
            Dim fields() As String = line.Split("~"c)
            If fields.Length = 23 Then
                fields(19) = Today.AddDays(CInt(fields(19))).ToString("dd/MM/yyyy")
                line = String.Join("~", fields)
            End If
            text.Append(line & vbCrLf)
        Next
        Return text.ToString
    End Function

    Private Function ZipFiles(ByVal files() As String) As Byte()
        Using buffer As New MemoryStream
            Using zip As New ZipOutputStream(buffer)
                For Each file As String In files
                    zip.PutNextEntry(New ZipEntry(Path.GetFileName(file)))
                    Dim data() As Byte = IO.File.ReadAllBytes(file)
                    zip.Write(data, 0, data.Length)
                Next
            End Using
            Return buffer.ToArray()
        End Using
    End Function
End Module
