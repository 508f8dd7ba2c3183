''' <summary>
''' Shows status text and a progress bar, centred over the owner form, while work runs on the UI
''' thread. Both setters repaint and call DoEvents so each change shows before the work continues.
''' SetProgress raises Total to Current when it is smaller and returns early when nothing changed.
''' It zeroes Value before changing Maximum so Value never exceeds it. Centring halves with integer
''' division: owner Left 100 and Width 800 with a form Width of 400 gives Left 300.
''' </summary>
Friend Class StatusForm
    Sub New(ByVal OwnerForm As Form)
        ' This call is required by the designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Owner = OwnerForm
        Me.CentreForm()
    End Sub
    Private Sub CentreForm()
        Me.Location = New Point(Owner.Left + (Owner.Width - Me.Width) \ 2, Owner.Top + (Owner.Height - Me.Height) \ 2)
        Me.Refresh()
    End Sub
    Public Sub SetStatusText(ByVal message As String)
        lblCurrentStatus.Text = message
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub SetProgress(ByVal Current As Integer, ByVal Total As Integer)
        If Total < Current Then Total = Current
        If pbProgress.Maximum = Total AndAlso pbProgress.Value = Current Then Exit Sub
        If Not pbProgress.Maximum = Total Then
            pbProgress.Value = 0
            pbProgress.Maximum = Total
        End If
        pbProgress.Value = Current
        pbProgress.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub StatusForm_Activated(sender As System.Object, e As System.EventArgs) Handles MyBase.Activated
        Call CentreForm()
        pbProgress.Value = 0
    End Sub
End Class
