' Holds the saved favourite searches as an ordered list, stores them in an XML file and tells
' whether a programme row matches any of them. LoadFavourites clears the list and rebuilds it from
' Favourites/Favourite elements, and SaveFavourites writes each entry back under the same element
' names, so the two calls round-trip. The collection's IsFavourite passes the row to each entry's
' own IsFavourite and stops at the first match.
#Region "Favourite Collection Class"

Friend Class CFavouriteCollection
    Inherits CollectionBase

    ''' <summary>
    ''' An Index of -1 appends; any other value inserts at that position and shifts later entries
    ''' down. The same item is returned to the caller.
    ''' </summary>
    Friend Function Add(ByVal Item As CFavourite, Optional ByVal Index As Integer = -1) As CFavourite
        'if no index then add at the end, otherwise insert into the list.
        If Index = -1 Then
            MyBase.List.Add(Item)
        Else
            MyBase.List.Insert(Index, Item)
        End If
        Return Item
    End Function
    Public Sub Remove(ByVal Item As CFavourite)
        MyBase.List.Remove(Item)
    End Sub
    ''' <summary>
    ''' Description is compared case-insensitively through UCase, and the first match in list order
    ''' wins; if nothing matches, the getter ends without a Return and gives Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal FavouriteName As String) As CFavourite
        Get
            Dim oFavourite As CFavourite
            For Each oFavourite In MyBase.List
                If UCase(oFavourite.Description) = UCase(FavouriteName) Then
                    Return oFavourite
                End If
            Next
        End Get
    End Property
    Default Public Overloads Property Item(ByVal Index As Integer) As CFavourite
        Get
            Return (CType(MyBase.List.Item(Index), CFavourite))
        End Get
        Set(ByVal Value As CFavourite)
            MyBase.List.Item(Index) = Value
        End Set
    End Property
    Public Sub LoadFavourites()
        Dim oFavourite As CFavourite
        Dim sFilename As String
        Dim oDoc As System.Xml.XmlDocument
        Dim oNode As System.Xml.XmlElement
        Try

            sFilename = GetFileLocation("Favourites.dat")

            ' Clearing happens before the file check, so a missing file leaves the collection
            ' empty rather than keeping old entries.
            MyBase.Clear()

            If System.IO.File.Exists(sFilename) Then

                oDoc = New System.Xml.XmlDocument
                ' With no resolver, loading does not fetch external DTDs or entities.
                oDoc.XmlResolver = Nothing
                oDoc.Load(sFilename)

                For Each oNode In oDoc.SelectNodes("Favourites/Favourite")
                    oFavourite = New CFavourite
                    oFavourite.Description = GetXMLNodeValue(oNode, "Description", "")
                    oFavourite.SearchText = GetXMLNodeValue(oNode, "SearchText", "")
                    ' SearchType and SearchArea default to an empty string, which Enum.Parse
                    ' rejects. A missing element therefore throws, and the Catch below ends the
                    ' load, keeping only the favourites added before that one.
                    oFavourite.SearchType = [Enum].Parse(GetType(CFavourite.SearchTypeEnum), GetXMLNodeValue(oNode, "SearchType", ""))
                    oFavourite.SearchArea = [Enum].Parse(GetType(CFavourite.SearchAreaEnum), GetXMLNodeValue(oNode, "SearchArea", ""))
                    oFavourite.Channels = GetXMLNodeValue(oNode, "Channels", "")
                    oFavourite.Days = GetXMLNodeValue(oNode, "Days", "")
                    oFavourite.StartTimeMode = [Enum].Parse(GetType(CFavourite.StartTimeEnum), GetXMLNodeValue(oNode, "StartTimeMode", "Any"))
                    ' Times are read only for the modes that use them, matching what
                    ' SaveFavourites writes. They are minutes since midnight, and Val turns an
                    ' absent value into 0.
                    If oFavourite.StartTimeMode <> CFavourite.StartTimeEnum.Any Then oFavourite.StartTimeTime1 = Val(GetXMLNodeValue(oNode, "StartTimeTime1", ""))
                    If oFavourite.StartTimeMode = CFavourite.StartTimeEnum.Between Then oFavourite.StartTimeTime2 = Val(GetXMLNodeValue(oNode, "StartTimeTime2", ""))
                    oFavourite.Notify = GetXMLNodeValue(oNode, "Notify", "")
                    oFavourite.IgnoreRepeats = GetXMLNodeValue(oNode, "IgnoreRepeats", "False")

                    ' Entries without a Description are dropped, because the name indexer finds
                    ' favourites by it.
                    If Len(oFavourite.Description) > 0 Then Add(oFavourite)

                Next
            End If

        Catch ex As Exception
            'dont bother unless there is a problem loading the document - that is not very serious.
        End Try


    End Sub
    Public Sub SaveFavourites()
        Dim oFavourite As CFavourite
        Dim oDoc As New System.Xml.XmlDocument
        Dim oNode As System.Xml.XmlElement

        Dim oRoot As System.Xml.XmlElement = AddXMLElement(oDoc, "Favourites")

        For Each oFavourite In MyBase.List
            oNode = AddXMLElement(oRoot, "Favourite")
            AddXMLValue(oNode, "Description", oFavourite.Description)
            AddXMLValue(oNode, "SearchText", oFavourite.SearchText)
            AddXMLValue(oNode, "SearchType", oFavourite.SearchType.ToString)
            AddXMLValue(oNode, "SearchArea", oFavourite.SearchArea.ToString)
            AddXMLValue(oNode, "Channels", oFavourite.Channels)
            AddXMLValue(oNode, "Days", oFavourite.Days)
            AddXMLValue(oNode, "StartTimeMode", oFavourite.StartTimeMode)
            If oFavourite.StartTimeMode <> CFavourite.StartTimeEnum.Any Then AddXMLValue(oNode, "StartTimeTime1", oFavourite.StartTimeTime1)
            If oFavourite.StartTimeMode = CFavourite.StartTimeEnum.Between Then AddXMLValue(oNode, "StartTimeTime2", oFavourite.StartTimeTime2)
            AddXMLValue(oNode, "Notify", oFavourite.Notify)
            AddXMLValue(oNode, "IgnoreRepeats", oFavourite.IgnoreRepeats)
        Next

        ' The whole file is overwritten each time. Unlike LoadFavourites, this method does not
        ' catch write errors, so they reach the caller.
        System.IO.File.WriteAllText(GetFileLocation("Favourites.dat"), oDoc.OuterXml)

    End Sub
    Public Function IsFavourite(ByVal Programme As System.Data.DataRow, ByVal IncludeNonNotifications As Boolean) As Boolean
        Dim oFavourite As CFavourite
        For Each oFavourite In MyBase.List
            ' A favourite with Notify False is only tested when IncludeNonNotifications is True.
            ' With both False, that favourite never matches.
            If oFavourite.Notify Or IncludeNonNotifications Then
                If oFavourite.IsFavourite(Programme) Then Return True
            End If
        Next
        Return False
    End Function

End Class

#End Region
