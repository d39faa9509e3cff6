''' <summary>
''' Main client window whose menu opens the settings and about forms through their default
''' instances, and whose exit item ends the process at once.
''' </summary>
Public Class frmMain
    Private Sub menSysSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menSysSet.Click
        sysSet.Show()
    End Sub

    Private Sub menuAboutus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuAboutus.Click
        abouts.Show()
    End Sub

    Private Sub menExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menExit.Click
        End
    End Sub
End Class
