' Opens a page of the compiled help file beside the running assembly, or warns when that file is
' missing.
Imports System.Windows.Forms.Help
Imports System.IO

Friend Class CHelp
  Private Const HelpFilename As String = "TellyPrompterHelp.chm"

  Public Enum HelpTopics
    index
    mainwindow
    channelselection
    addfavourite
    organisefavourites
    viewfavourites
    search
    options
    about
  End Enum
  Private myParentForm As MainForm

  Public Sub New(ByVal ParentForm As MainForm)
    myParentForm = ParentForm
  End Sub

  Public Sub DisplayHelpTopic(ByVal Topic As HelpTopics)
    Dim filename As String
    filename = HelpFilename
    ' The path is resolved against the assembly's folder, not the working directory.
    filename = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location), filename)
    If Not File.Exists(filename) Then
      MsgBox("Unable to locate help file '" & filename & "'", MsgBoxStyle.Exclamation)
      Exit Sub
    End If

    ' Topic names become page paths, e.g. search opens "HelpFiles/search.htm", so renaming a
    ' member breaks its link.
    Help.ShowHelp(myParentForm, filename, "HelpFiles/" & Topic.ToString & ".htm")
  End Sub
End Class
