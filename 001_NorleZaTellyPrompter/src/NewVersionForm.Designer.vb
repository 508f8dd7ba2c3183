<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewVersionForm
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
        Me.lblMessage = New System.Windows.Forms.Label
        Me.cmdMoreInformation = New System.Windows.Forms.Button
        Me.cmdUpgradeLater = New System.Windows.Forms.Button
        Me.cmdUpgradeNow = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(16, 16)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(344, 48)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "A new version of TellyPrompter is available. Would you like to upgrade now?"
        '
        'cmdMoreInformation
        '
        Me.cmdMoreInformation.Location = New System.Drawing.Point(16, 72)
        Me.cmdMoreInformation.Name = "cmdMoreInformation"
        Me.cmdMoreInformation.Size = New System.Drawing.Size(112, 24)
        Me.cmdMoreInformation.TabIndex = 1
        Me.cmdMoreInformation.Text = "&More Information"
        Me.cmdMoreInformation.UseVisualStyleBackColor = True
        '
        'cmdUpgradeLater
        '
        Me.cmdUpgradeLater.Location = New System.Drawing.Point(136, 72)
        Me.cmdUpgradeLater.Name = "cmdUpgradeLater"
        Me.cmdUpgradeLater.Size = New System.Drawing.Size(104, 24)
        Me.cmdUpgradeLater.TabIndex = 2
        Me.cmdUpgradeLater.Text = "Upgrade &Later"
        Me.cmdUpgradeLater.UseVisualStyleBackColor = True
        '
        'cmdUpgradeNow
        '
        Me.cmdUpgradeNow.Location = New System.Drawing.Point(248, 72)
        Me.cmdUpgradeNow.Name = "cmdUpgradeNow"
        Me.cmdUpgradeNow.Size = New System.Drawing.Size(112, 24)
        Me.cmdUpgradeNow.TabIndex = 3
        Me.cmdUpgradeNow.Text = "Upgrade &Now"
        Me.cmdUpgradeNow.UseVisualStyleBackColor = True
        '
        'NewVersionForm
        '
        Me.AcceptButton = Me.cmdUpgradeNow
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdUpgradeLater
        Me.ClientSize = New System.Drawing.Size(376, 110)
        Me.Controls.Add(Me.cmdUpgradeNow)
        Me.Controls.Add(Me.cmdUpgradeLater)
        Me.Controls.Add(Me.cmdMoreInformation)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewVersionForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Version Available"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmdMoreInformation As System.Windows.Forms.Button
    Friend WithEvents cmdUpgradeLater As System.Windows.Forms.Button
    Friend WithEvents cmdUpgradeNow As System.Windows.Forms.Button
End Class
