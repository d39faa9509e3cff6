''' <summary>
''' Settings form that fills its controls from the qz_system row with id 1 when it loads and writes
''' them back on save, which then ends the program. The password is hashed with
''' RegistrationUtils.md5 at length 32 only when the text is shorter than 32 characters, so a stored
''' hash loaded from the database is not hashed again. The login test sends the account to a remote
''' check and can mark the registration state.
''' </summary>
Public Class sysSet

    Dim accdb As New AccDB

    Dim sys As New RegistrationUtils

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        System.Diagnostics.Process.Start(Me.LinkLabel2.Text)
    End Sub

    Private Sub sysSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sql As String
        Dim dr As OleDb.OleDbDataReader

        sql = "select * from [qz_system] where [id]=1"
        dr = accdb.GetDr(sql)
        ' With no id 1 row the form reports it and closes before any control is filled.
        If dr.Read = False Then
            MsgBox("找不到系统记录")
            dr.Close()
            Me.Close()
            Exit Sub
        End If
        Me.txtSec.Text = dr("txtSec")
        Me.chkAuto.Checked = dr("chkAuto")
        Me.txtUser.Text = dr("txtUser")
        Me.txtUserPass.Text = dr("txtUserPass")
        Me.usefalNum.Checked = dr("usefalNum")
        Me.falNum.Text = dr("falNum")
        dr.Close()

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sql As String
        Dim pw As String

        pw = Me.txtUserPass.Text

        If Len(pw) < 32 Then
            pw = sys.md5(Me.txtUserPass.Text, 32)
        End If

        ' Val turns text into a number ("12x" gives 12, "abc" gives 0), quotes are doubled, and
        ' with no WHERE clause every row is updated.
        sql = "update [qz_system] set [txtSec]=" & CStr(Val(txtSec.Text)) & ",[chkAuto]=" & CStr(chkAuto.Checked) & ",txtUser='" & Replace(txtUser.Text, "'", "''") & "',txtUserPass='" & Replace(pw, "'", "''") & "',usefalNum=" & CStr(usefalNum.Checked) & ",falNum=" & CStr(Val(falNum.Text))
        accdb.execute(sql)
        ' The End statement after this message terminates the whole process.
        MsgBox("配置保存成功，请重新启动软件!", MsgBoxStyle.DefaultButton2, "保存配置重新启动软件提示")
        End
    End Sub

    Private Sub btnTestLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestLogin.Click
        Dim v As String
        Dim s As String
        Dim pw As String

        pw = Me.txtUserPass.Text

        If Len(pw) < 32 Then
            pw = sys.md5(Me.txtUserPass.Text, 32)
        End If

        s = "http://soft.vendor.example/_api/_-.asp?Action=CheckReg&RanStrs=" & sys.GetRndString(32) & sys.GetVer() & sys.GetRndString(32) & "&UserName=" & txtUser.Text & "&PassWord=" & pw
        v = sys.GetURL(s)
        MsgBox(v)
        ' Only a reply whose last character is a space sets regstate; any other reply is just
        ' shown.
        If Strings.Right(v, 1) = " " Then
            accdb.execute("Update [qz_system] set regstate=true")
        End If

    End Sub
End Class
