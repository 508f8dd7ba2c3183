''' <summary>
''' Says that a new version is available. Result holds the button pressed; closed any other way
''' it is UpgradeLater.
''' </summary>
Friend Class NewVersionForm
    Public Enum ResultEnum
        MoreInformation
        UpgradeLater
        UpgradeNow
    End Enum

    Public Result As ResultEnum = ResultEnum.UpgradeLater

    Private Sub cmdMoreInformation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMoreInformation.Click
        Result = ResultEnum.MoreInformation
        Me.Close()
    End Sub

    Private Sub cmdUpgradeLater_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpgradeLater.Click
        Result = ResultEnum.UpgradeLater
        Me.Close()
    End Sub

    Private Sub cmdUpgradeNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpgradeNow.Click
        Result = ResultEnum.UpgradeNow
        Me.Close()
    End Sub
End Class
