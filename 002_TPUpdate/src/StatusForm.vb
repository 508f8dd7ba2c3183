''' <summary>
''' Displays update progress as a status label and a progress bar, redrawn after each downloaded
''' chunk; DoEvents pumps messages so the window stays responsive without a background thread.
''' </summary>
Friend Class StatusForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub SetStatusText(ByVal message As String)
        lblCurrentStatus.Text = message
        Me.Refresh()
        Application.DoEvents()
    End Sub

    Public Sub SetProgress(ByVal Current As Integer, ByVal Total As Integer)
        pbProgress.Value = 0
        pbProgress.Maximum = Total
        pbProgress.Value = Current
        pbProgress.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub StatusForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        pbProgress.Value = 0
    End Sub
End Class
