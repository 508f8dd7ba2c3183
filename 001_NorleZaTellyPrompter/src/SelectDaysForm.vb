''' <summary>
''' Lets the user tick days of the week and hands them back as a comma-separated string in Days. The
''' constructor lists the seven DayOfWeek names from Sunday to Saturday. It ticks each name found
''' anywhere in the initial string by case-insensitive substring match, so "Monday,Friday" ticks
''' those two. OK rebuilds Days from the ticked items in list order, such as "Sunday,Wednesday", and
''' only then sets DialogResult to OK. With nothing ticked, it warns and leaves both the dialog and
''' Days as they were. The right-click menu ticks all or none, and its third item is hidden from the
''' start.
''' </summary>
Friend Class SelectDaysForm
    Public Days As String
    Public Sub New(ByVal InitialDays As String)
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Days = InitialDays
        For i As Integer = 0 To 6
            Dim d As String = System.Enum.GetName(GetType(System.DayOfWeek), i)
            Dim s As Integer = clbDays.Items.Add(d)
            If InStr(Me.Days, d, CompareMethod.Text) > 0 Then
                clbDays.SetItemChecked(s, True)
            End If
        Next i
        clbDays.ContextMenuStrip = mnuAllOrNone
        mnuAllOrNone_OnlyThisOne.Visible = False
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Dim s As String
        For i As Integer = 0 To 6
            If clbDays.GetItemChecked(i) Then
                If Len(s) > 0 Then s += ","
                s += clbDays.Items(i).ToString
            End If
        Next i
        If Len(s) = 0 Then
            MsgBox("Please select at least one day from the list.", MsgBoxStyle.Exclamation)
        Else
            Me.Days = s
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub mnuAllOrNone_All_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAllOrNone_All.Click
        For i As Integer = 0 To 6
            clbDays.SetItemChecked(i, True)
        Next i
    End Sub

    Private Sub mnuAllOrNone_None_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAllOrNone_None.Click
        For i As Integer = 0 To 6
            clbDays.SetItemChecked(i, False)
        Next i
    End Sub

    Private Sub mnuAllOrNone_OnlyThisOne_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAllOrNone_OnlyThisOne.Click
        For i As Integer = 0 To 6
            clbDays.SetItemChecked(i, i = clbDays.SelectedIndex)
        Next i
    End Sub
End Class
