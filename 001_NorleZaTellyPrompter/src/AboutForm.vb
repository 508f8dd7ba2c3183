''' <summary>
''' Help > About: the program's title, version and copyright.
''' </summary>
Friend Class AboutForm
    Public Sub New()
        InitializeComponent()

        With My.Application.Info
            lblTitle.Text = .Title
            lblVersion.Text = "Version " & .Version.ToString
            lblCopyright.Text = .Copyright
        End With
    End Sub
End Class
