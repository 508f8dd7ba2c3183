#Region "Favourite Class"

''' <summary>
''' One saved search. IsFavourite runs the repeat, channel, day and start-time filters before any
''' text matching, and every filter must pass.
''' </summary>
Friend Class CFavourite

#Region "Enumerations"
    Enum SearchAreaEnum
        TitleOnly = 0
        TitleAndDescription
    End Enum
    Enum SearchTypeEnum
        ExactMatch = 0
        Contains
        AllWords
        AnyWord
    End Enum
    Enum StartTimeEnum
        Any = 0
        After
        Before
        Between
    End Enum
#End Region

#Region "Properties"
    Public Description As String
    Public SearchText As String
    Public SearchType As SearchTypeEnum = SearchTypeEnum.Contains
    Public SearchArea As SearchAreaEnum = SearchAreaEnum.TitleOnly
    ''' <summary>
    ''' "*" means any channel. Otherwise this is a comma-separated list matched by whole entry and
    ''' ignoring case, so "BBC One,ITV" matches "ITV" but not "ITV2". Spaces beside commas become
    ''' part of an entry.
    ''' </summary>
    Public Channels As String = "*"
    ''' <summary>
    ''' "*" means any day. Otherwise the programme's English day name must appear somewhere in this
    ''' text, so full names such as "Monday,Friday" are needed; "Mon" never matches.
    ''' </summary>
    Public Days As String = "*"
    Public StartTimeMode As StartTimeEnum
    ''' <summary>
    ''' Minutes after midnight, compared with the start's TimeOfDay; 19:30 is 1170.
    ''' </summary>
    Public StartTimeTime1 As Integer
    Public StartTimeTime2 As Integer  'only for Between
    Public Notify As Boolean = True
    Public IgnoreRepeats As Boolean
#End Region

#Region "Functions"
    ''' <summary>
    ''' The row needs Repeat, Channel, Start (a DateTime), Title and Description columns. With
    ''' IgnoreRepeats set, only a Repeat value reading exactly "False" counts as not a repeat, so an
    ''' empty Repeat is skipped too.
    ''' </summary>
    Public Function IsFavourite(ByVal Programme As System.Data.DataRow) As Boolean
        Dim SearchDetails As String
        Dim bResult As Boolean
        Dim sWord As String
        Dim dTime As Double
        Dim bTimeMatch As Boolean

        'Not a favourite if we are ignoring repeats and this is a repeat
        If Programme.Item("Repeat").ToString = "False" OrElse Not IgnoreRepeats Then
            'Not a favourite if channel is not this channel
            If Channels = "*" OrElse InStr("," & Channels & ",", "," & Programme.Item("Channel").ToString & ",", CompareMethod.Text) > 0 Then
                'Not a favourite if day of week don't match
                If Days = "*" OrElse InStr(Days, CType(Programme.Item("Start"), DateTime).DayOfWeek.ToString, CompareMethod.Text) > 0 Then
                    'Get start time
                    dTime = CType(Programme.Item("Start"), DateTime).TimeOfDay.TotalMinutes
                    ' After is inclusive, Before is exclusive, and Between is inclusive at both
                    ' ends. Between does not wrap past midnight, so 1380 to 60 never matches.
                    bTimeMatch = False
                    Select Case StartTimeMode
                        Case StartTimeEnum.Any
                            bTimeMatch = True
                        Case StartTimeEnum.After
                            If dTime >= StartTimeTime1 Then bTimeMatch = True
                        Case StartTimeEnum.Before
                            If dTime < StartTimeTime1 Then bTimeMatch = True
                        Case StartTimeEnum.Between
                            If dTime >= StartTimeTime1 AndAlso dTime <= StartTimeTime2 Then bTimeMatch = True
                    End Select
                    'Not a favourite if time doesn't match
                    If bTimeMatch Then
                        'Extract the area we are searching for the search text in.
                        SearchDetails = Programme.Item("Title").ToString
                        ' ExactMatch always compares the title alone, whatever SearchArea says.
                        If SearchArea = SearchAreaEnum.TitleAndDescription AndAlso SearchType <> SearchTypeEnum.ExactMatch Then
                            SearchDetails &= " " & Programme.Item("Description").ToString
                        End If

                        Select Case SearchType
                            ' The whole title is compared, ignoring case. The search text may also
                            ' be wrapped in double quotes.
                            Case SearchTypeEnum.ExactMatch
                                'Not a favourite if not matching
                                If String.Compare(SearchDetails, SearchText, True) = 0 OrElse String.Compare("""" & SearchDetails & """", SearchText, True) = 0 Then Return True
                            Case SearchTypeEnum.Contains
                                'Not a favourite if don't contain the whole of search text as a complete word
                                Return IsWordPresent(SearchText, SearchDetails)
                            Case SearchTypeEnum.AllWords
                                For Each sWord In GetWords(SearchText)
                                    ' Consecutive spaces give empty words, which are ignored.
                                    If Len(sWord) > 0 Then
                                        ' A leading "-" rejects programmes containing the rest of
                                        ' the word. A search made only of exclusions, or of
                                        ' nothing, matches.
                                        If Not sWord.StartsWith("-") Then
                                            'Not a favourite if don't contain all words in their own right
                                            If Not IsWordPresent(sWord, SearchDetails) Then Return False
                                        Else
                                            'Not a favourite if contain the word at all
                                            If IsWordPresent(Mid(sWord, 2), SearchDetails) Then Return False
                                        End If
                                    End If
                                Next
                                Return True
                            Case SearchTypeEnum.AnyWord
                                bResult = False
                                ' At least one positive word must match. Any exclusion rejects at
                                ' once, even after a hit, so a search of only exclusions never
                                ' matches.
                                For Each sWord In GetWords(SearchText)
                                    If Len(sWord) > 0 Then
                                        If Not sWord.StartsWith("-") Then
                                            'Not a favourite unless there is a match
                                            If IsWordPresent(sWord, SearchDetails) Then bResult = True
                                        Else
                                            'Not a favourite if contain the word at all
                                            If IsWordPresent(Mid(sWord, 2), SearchDetails) Then Return False
                                        End If
                                    End If
                                Next
                                Return bResult
                        End Select
                    End If

                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Splits on spaces but keeps a quoted phrase as one entry with its quotes: news "match of the
    ''' day" -repeat gives news, "match of the day", -repeat.
    ''' </summary>
    Private Function GetWords(ByVal SearchString As String) As String()
        Dim Words() As String
        Dim sIn As String 'the current word being worked on
        Dim sWord As String

        ' UBound of this empty array is -1, so each grow-and-store below writes the next free
        ' index.
        ReDim Words(-1)

        If InStr(SearchString, """") = 0 Then
            'Easy - split at spaces
            Return Split(SearchString)
        Else
            'Less easy - don't split at space within quoted strings but keep quote characters, whether at the beginning or end of a word.
            For Each sWord In Split(SearchString)
                If Len(sIn) = 0 And Left(sWord, 1) <> """" Then
                    'Normal word - add to list
                    ReDim Preserve Words(UBound(Words) + 1)
                    Words(UBound(Words)) = sWord
                Else
                    'First, second or subsequent word of a quoted string
                    If Len(sIn) > 0 Then sIn &= " "
                    sIn &= sWord
                    If Left(sIn, 1) = """" AndAlso Right(sIn, 1) = """" Then
                        'Finished with quoted string - add to list
                        ReDim Preserve Words(UBound(Words) + 1)
                        Words(UBound(Words)) = sIn
                        sIn = ""
                    End If
                End If
            Next
            'Add any trailing words within a quoted string
            If Len(sIn) > 0 Then
                ReDim Preserve Words(UBound(Words) + 1)
                ' An unclosed quote is closed here so IsWordPresent still treats the tail as a
                ' phrase.
                Words(UBound(Words)) = sIn & """"
            End If
            Return Words
        End If
    End Function
    ''' <summary>
    ''' Unquoted text is a substring test that ignores case, so "art" matches "Party". Quoted text
    ''' must have, on each side, the string edge or a character other than A-Z or 0-9.
    ''' </summary>
    Private Function IsWordPresent(ByVal SearchString As String, ByVal ProgrammeDetails As String) As Boolean
        Dim iPos As Integer
        Dim sLeft As String
        Dim sRight As String
        Dim iStartFrom As Integer = 1

        If Left(SearchString, 1) <> """" OrElse Right(SearchString, 1) <> """" Then
            'Easy
            Return InStr(ProgrammeDetails, SearchString, CompareMethod.Text) > 0
        End If

        SearchString = Mid(SearchString, 2, Len(SearchString) - 2)
        'less easy...
        Do
            iPos = InStr(iStartFrom, ProgrammeDetails, SearchString, CompareMethod.Text)
            If iPos = 0 Then Return False
            ' The edges of the string count as boundaries.
            sLeft = " "
            sRight = " "
            If iPos > 1 Then sLeft = UCase(Mid(ProgrammeDetails, iPos - 1, 1))
            If iPos + Len(SearchString) <= Len(ProgrammeDetails) Then sRight = UCase(Mid(ProgrammeDetails, iPos + Len(SearchString), 1))
            If (sLeft >= "A" AndAlso sLeft <= "Z") OrElse (sLeft >= "0" AndAlso sLeft <= "9") _
                    OrElse (sRight >= "A" AndAlso sRight <= "Z") OrElse (sRight >= "0" AndAlso sRight <= "9") Then
            Else
                Return True
            End If
            ' Search again just past the rejected hit. "art" in "Party art" fails at "Party" and
            ' then matches the second occurrence.
            iStartFrom = iPos + 1
        Loop

    End Function
#End Region

End Class

#End Region
