' STAND-IN: the help viewer that Mono's Help.ShowHelp starts (named by MONO_HELP_VIEWER) in place
' of the Windows help viewer. Mono hands it "<file>.chm::/<page>"; Debian's xchm shows .chm files
' but takes the file's name only, so this opens the file in xchm, whose contents lead to the page.
Module HelpViewer
    Sub Main(ByVal args() As String)
        Dim target As String = String.Join(" ", args).Trim(""""c)
        Dim file As String = target.Split({"::"}, StringSplitOptions.None)(0)
        Diagnostics.Process.Start("xchm", """" & file & """")
    End Sub
End Module
