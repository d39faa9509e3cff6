''' <summary>
''' About dialog that shows the software name, the version from RegistrationUtils.GetVer and the
''' team line, and returns OK or Cancel to its caller through DialogResult.
''' </summary>
Public Class abouts
    Dim sys As New RegistrationUtils()

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub abouts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        labSoft.Text = "软件名称：示例服务器监控系统"
        labVer.Text = "软件版本：" & sys.GetVer()
        labUs.Text = "开发团队：示例科技(http://soft.example)"

    End Sub

    Private Sub lnkSys_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSys.LinkClicked
        ' Process.Start gets the link label's visible text, so that text must be a URL or path the
        ' shell can open.
        System.Diagnostics.Process.Start(Me.lnkSys.Text)
    End Sub
End Class
