<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectDaysForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.clbDays = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mnuAllOrNone = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAllOrNone_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAllOrNone_None = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAllOrNone_OnlyThisOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        Me.mnuAllOrNone.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(216, 210)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 24)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(120, 210)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.clbDays)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(294, 194)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'clbDays
        '
        Me.clbDays.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbDays.CheckOnClick = True
        Me.clbDays.FormattingEnabled = True
        Me.clbDays.IntegralHeight = False
        Me.clbDays.Location = New System.Drawing.Point(16, 40)
        Me.clbDays.Name = "clbDays"
        Me.clbDays.Size = New System.Drawing.Size(264, 144)
        Me.clbDays.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please select the days of the week to include:"
        '
        'mnuAllOrNone
        '
        Me.mnuAllOrNone.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAllOrNone_All, Me.mnuAllOrNone_None, Me.mnuAllOrNone_OnlyThisOne})
        Me.mnuAllOrNone.Name = "mnuAllOrNone"
        Me.mnuAllOrNone.Size = New System.Drawing.Size(195, 70)
        '
        'mnuAllOrNone_All
        '
        Me.mnuAllOrNone_All.Name = "mnuAllOrNone_All"
        Me.mnuAllOrNone_All.Size = New System.Drawing.Size(194, 22)
        Me.mnuAllOrNone_All.Text = "Select &All"
        '
        'mnuAllOrNone_None
        '
        Me.mnuAllOrNone_None.Name = "mnuAllOrNone_None"
        Me.mnuAllOrNone_None.Size = New System.Drawing.Size(194, 22)
        Me.mnuAllOrNone_None.Text = "Select &None"
        '
        'mnuAllOrNone_OnlyThisOne
        '
        Me.mnuAllOrNone_OnlyThisOne.Name = "mnuAllOrNone_OnlyThisOne"
        Me.mnuAllOrNone_OnlyThisOne.Size = New System.Drawing.Size(194, 22)
        Me.mnuAllOrNone_OnlyThisOne.Text = "Select &Only '(This day)'"
        '
        'SelectDaysForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(312, 242)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.KeyPreview = True
        Me.Name = "SelectDaysForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Days"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.mnuAllOrNone.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents clbDays As CheckedListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents mnuAllOrNone As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAllOrNone_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAllOrNone_None As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAllOrNone_OnlyThisOne As System.Windows.Forms.ToolStripMenuItem
End Class
