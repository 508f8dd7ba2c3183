' Provides shared helpers for reading and writing single-value XML elements, building per-user
' file paths, loading embedded text resources and wrapping text to a fixed width. The XML readers
' return a caller-supplied default when the parent or the named child is missing. The writers
' append a new child element to either a document or an element.
Imports System.Xml
Imports System.Text
Imports System.Windows.Forms
Imports System.IO

Module UtilModule
    Function GetXMLNodeValue( _
            ByVal ParentNode As XmlNode, _
            ByVal NodeName As String, _
            Optional ByVal DefaultValue As String = "") As String
        If ParentNode Is Nothing Then Return DefaultValue
        ' NodeName is an XPath evaluated against the parent; only the first match is used, and
        ' DirectCast throws InvalidCastException if that match is not an element.
        Dim xe As XmlElement = DirectCast(ParentNode.SelectSingleNode(NodeName), XmlElement)
        If xe IsNot Nothing Then Return xe.InnerText
        Return DefaultValue
    End Function
    Function GetXMLNodeValueDate( _
            ByVal ParentNode As XmlNode, _
            ByVal NodeName As String, _
            Optional ByVal DefaultValue As String = "") As Date
        Dim s As String = GetXMLNodeValue(ParentNode, NodeName, DefaultValue)
        ' Any value IsDate rejects, including the empty default, becomes Date.MinValue; DateValue
        ' keeps only the date part of a parsed value.
        If IsDate(s) Then
            Return DateValue(s)
        Else
            Return Date.MinValue
        End If
    End Function
    Sub AddXMLValue( _
                ByVal Parent As XmlNode, _
                ByVal ElementName As String, _
                ByVal Value As String)
        Dim xe As XmlElement = AddXMLElement(Parent, ElementName)
        xe.InnerText = Value
    End Sub
    Function AddXMLElement( _
            ByVal Parent As XmlNode, _
            ByVal ElementName As String) As XmlElement
        ' An XmlDocument has no OwnerDocument, so it must create the element itself; any other
        ' node borrows its owner's factory.
        If TypeOf Parent Is XmlDocument Then
            Dim doc As XmlDocument = DirectCast(Parent, XmlDocument)
            Return DirectCast(doc.AppendChild(doc.CreateElement(ElementName)), XmlElement)
        Else
            Return DirectCast(Parent.AppendChild(Parent.OwnerDocument.CreateElement(ElementName)), XmlElement)
        End If
    End Function
    Function GetFileLocation(ByVal Filename As String) As String
        ' Builds the user's Documents folder plus the application title as a subfolder, creating
        ' that folder on first use, so callers get a full path whose directory exists.
        Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        If Not path.EndsWith("\") Then path += "\"
        path += My.Application.Info.Title & "\"
        If Not Directory.Exists(path) Then
            Directory.CreateDirectory(path)
        End If
        Return path & Filename
    End Function
    Function GetResourceString(ByVal ResourceName As String) As String
        Dim a As System.Reflection.Assembly
        Dim result As String
        Dim sr As StreamReader = Nothing
        Dim st As New System.Diagnostics.StackTrace()
        Dim s As Stream = Nothing
        Try
            ' Frame 1 is the method that called this one, so resources are looked up in the
            ' caller's assembly rather than in this module's.
            a = st.GetFrame(1).GetMethod().DeclaringType.Assembly
            For Each res As String In a.GetManifestResourceNames()
                ' Manifest names carry a namespace prefix, so the match is on the "." plus name
                ' suffix, ignoring case, and the first hit wins.
                If res.EndsWith("." & ResourceName, StringComparison.CurrentCultureIgnoreCase) Then
                    s = a.GetManifestResourceStream(res)
                    Exit For
                End If
            Next
            If s Is Nothing Then
                Throw New ApplicationException("Unable to locate resource '" & ResourceName & "'")
            End If
            ' The text is decoded as Windows-1252 regardless of any byte-order mark.
            sr = New StreamReader(s, Encoding.GetEncoding(1252))
            result = sr.ReadToEnd()
        Finally
            If s IsNot Nothing Then s.Dispose()
            If sr IsNot Nothing Then sr.Dispose()
        End Try
        Return result
    End Function
    Function WrapText(ByVal SourceText As String, ByVal LineLength As Integer) As String
        If LineLength < 1 Then Throw New ArgumentOutOfRangeException("LineLength", LineLength, "Unable to wrap text: invalid LineLength")
        Dim EndChar, PreChar As Integer
        Dim NextChar As String
        PreChar = 1
        ' Every line break is reduced to a single CR so each break counts as one character while
        ' positions are measured.
        SourceText = Replace(SourceText, vbCrLf, vbCr)
        SourceText = Replace(SourceText, vbLf, vbCr)
        ' PreChar is the 1-based start of the current line; the loop ends once the rest fits.
        ' Example with "aaa bbb ccc" and width 5: the slice is "aaa b", so it breaks after "aaa",
        ' then after "bbb", leaving "ccc".
        While PreChar + LineLength <= Len(SourceText)
            EndChar = PreChar + LineLength - 1
            Dim NextCharString As String = Mid(SourceText, PreChar, EndChar - PreChar + 1)
            NextChar = Mid(SourceText, PreChar + LineLength, 1)
            ' An existing break inside the slice already ends the line, so the scan resumes just
            ' past it.
            If InStr(NextCharString, vbCr) > 0 Then
                PreChar += InStr(NextCharString, vbCr)
            ElseIf (NextChar = " " Or NextChar = vbCr) And LineLength > 1 Then
                SourceText = Left(SourceText, PreChar - 1) & NextCharString & vbCr & Mid(SourceText, PreChar + LineLength + 1)
                PreChar += LineLength + 1
            ElseIf InStrRev(NextCharString, " ") > 1 Then
                NextCharString = Left$(NextCharString, InStrRev(NextCharString, " ") - 1)
                SourceText = Left$(SourceText, PreChar - 1) & NextCharString & vbCr & Mid(SourceText, PreChar + Len(NextCharString) + 1)
                PreChar += Len(NextCharString) + 1
            Else
                SourceText = Left(SourceText, PreChar - 1) & Left(NextCharString, LineLength) & vbCr & Mid(SourceText, PreChar + LineLength)
                PreChar += LineLength + 1
            End If
        End While
        'convert back to CRLF
        SourceText = Replace(SourceText, vbCr, vbCrLf)
        Return SourceText
    End Function
End Module
