''' <summary>
''' Stores named platforms, each with a channel type, in a list searchable by position or name, and
''' lets text set the type.
''' </summary>
Friend Class CPlatform
  Public Name As String

  Public Type As CChannel.ChannelType

  Public Property TypeString() As String
    Get
      Return Type.ToString
    End Get
    Set(ByVal Value As String)
      ' Text that Enum.Parse rejects, such as an unknown or differently cased name, falls back to
      ' TV rather than raising.
      Try
        Type = CType([Enum].Parse(GetType(CChannel.ChannelType), Value), CChannel.ChannelType)
      Catch ex As Exception
        Type = CChannel.ChannelType.TV
      End Try
    End Set
  End Property

  Public Overrides Function ToString() As String
    Return Name
  End Function
End Class

Friend Class CPlatformsCollection
  Inherits CollectionBase

  ''' <summary>
  ''' Index -1 appends; any other value inserts there and shifts later items, e.g. Add(p, 0) puts p
  ''' first.
  ''' </summary>
  Friend Function Add(ByVal Item As CPlatform, Optional ByVal Index As Integer = -1) As CPlatform
    If Index = -1 Then
      List.Add(Item)
    Else
      List.Insert(Index, Item)
    End If
    Return Item
  End Function

  Public Sub Remove(ByVal Item As CPlatform)
    List.Remove(Item)
  End Sub

  Default Public Property Item(ByVal Index As Integer) As CPlatform
    Get
      Return CType(List(Index), CPlatform)
    End Get
    Set(ByVal Value As CPlatform)
      List(Index) = Value
    End Set
  End Property

  Default Public ReadOnly Property Item(ByVal PlatformName As String) As CPlatform
    Get
      Dim Platform As CPlatform
      ' UCase makes the match case-insensitive; the first match wins, and Nothing is returned when
      ' none matches.
      For Each Platform In List
        If UCase(Platform.Name) = UCase(PlatformName) Then
          Return Platform
        End If
      Next Platform
      Return Nothing
    End Get
  End Property
End Class
