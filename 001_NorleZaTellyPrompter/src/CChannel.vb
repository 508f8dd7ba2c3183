''' <summary>
''' One TV or radio channel of the channel list, with its numbers on each platform and its
''' listings from the listings feed.
''' </summary>
Friend Class CChannel
    Private myTVMan As CTVMan

    Public Enum ChannelType
        TV
        Radio
    End Enum

    Public Enum DownloadStates
        NotStarted
        InProgress
        Finished
        Failed
    End Enum

    Public Id As String
    Public RTID As String
    Public Name As String
    Public Description As String
    Public LogoURL As String
    Public HomeURL As String
    Public Region As String
    Public Category As String
    Public RawProgrammeData As String
    Public Selected As Boolean
    Public IsNew As Boolean
    Public IsSupported As Boolean
    Public DownloadState As DownloadStates
    Public Type As ChannelType
    ''' <summary>
    ''' Platform name to channel number text. A platform that does not carry the channel gives
    ''' Nothing.
    ''' </summary>
    Public ChannelNumbers As New Hashtable

    Friend Sub New(ByVal TVMan As CTVMan)
        myTVMan = TVMan
    End Sub

    Public Property TypeString() As String
        Get
            Return Type.ToString
        End Get
        Set(ByVal Value As String)
            Try
                Type = CType([Enum].Parse(GetType(ChannelType), Value), ChannelType)
            Catch ex As Exception
                ' Input that fails to parse, including Nothing or an empty string, falls back to TV.
                Type = ChannelType.TV
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The number on the current platform, or 9999 when that platform does not carry the channel.
    ''' </summary>
    Public ReadOnly Property ActiveChannelNumber() As Integer
        Get
            Dim number As Object = ChannelNumbers(myTVMan.AllChannels.CurrentPlatform)
            If number Is Nothing Then Return 9999
            Return CInt(Val(number))
        End Get
    End Property

    ''' <summary>
    ''' The channel belongs to the current region: it has no region, it is in that region, or all
    ''' regions are included.
    ''' </summary>
    Public ReadOnly Property Active() As Boolean
        Get
            Return Len(Region) = 0 OrElse UCase(Region) = UCase(myTVMan.AllChannels.CurrentRegion) _
                OrElse myTVMan.AllChannels.IncludeAllRegions
        End Get
    End Property

    ''' <summary>
    ''' As Active; with CheckNewStatus set, a channel still marked new is not active either.
    ''' </summary>
    Default Public ReadOnly Property IsActive(ByVal CheckNewStatus As Boolean) As Boolean
        Get
            If CheckNewStatus AndAlso IsNew Then Return False
            Return Active
        End Get
    End Property

    ''' <summary>
    ''' This channel's rows of the programmes table, in the order they were parsed.
    ''' </summary>
    Public ReadOnly Property Programmes() As DataTable
        Get
            Dim tbl As DataTable = myTVMan.Programmes.Clone
            For Each row As DataRow In myTVMan.Programmes.Rows
                If row("Channel").ToString = Id Then tbl.ImportRow(row)
            Next
            Return tbl
        End Get
    End Property

    ''' <summary>
    ''' Runs on a thread of its own. A failed download keeps the data already held.
    ''' </summary>
    Public Sub DownloadProgrammes()
        Dim data As String = HttpGetString("http://xmltv.radiotimes.com/xmltv/" & RTID & ".dat")
        If Len(data) = 0 Then
            DownloadState = DownloadStates.Failed
        Else
            RawProgrammeData = data
            DownloadState = DownloadStates.Finished
        End If
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
