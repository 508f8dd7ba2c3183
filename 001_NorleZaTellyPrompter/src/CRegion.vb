''' <summary>
''' Keeps named regions in a list that can be appended to or inserted into, and looked up by index
''' or name.
''' </summary>
Friend Class CRegion
  Public Name As String
  Public Overrides Function ToString() As String
    Return Name
  End Function
End Class

Friend Class CRegionsCollection
  Inherits CollectionBase

  ''' <summary>
  ''' The default -1 appends; any other index inserts before the item at that position.
  ''' </summary>
  Friend Function Add(ByVal Item As CRegion, Optional ByVal Index As Integer = -1) As CRegion
    If Index = -1 Then
      List.Add(Item)
    Else
      List.Insert(Index, Item)
    End If
    Return Item
  End Function

  Public Sub Remove(ByVal Item As CRegion)
    List.Remove(Item)
  End Sub

  Default Public Property Item(ByVal Index As Integer) As CRegion
    Get
      Return CType(List(Index), CRegion)
    End Get
    Set(ByVal Value As CRegion)
      List(Index) = Value
    End Set
  End Property

  Default Public ReadOnly Property Item(ByVal RegionName As String) As CRegion
    Get
      Dim Region As CRegion
      ' UCase means "north" finds "North"; with duplicates the first wins, and a miss returns
      ' Nothing.
      For Each Region In List
        If UCase(Region.Name) = UCase(RegionName) Then
          Return Region
        End If
      Next Region
      Return Nothing
    End Get
  End Property
End Class
