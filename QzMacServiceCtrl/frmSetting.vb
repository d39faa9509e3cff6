Imports System.Security.Cryptography
Imports System.Text

Public Class frmSetting
    ''' <summary>
    ''' Passes the label's own text to the shell, so whatever the label displays is what gets
    ''' launched.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start(Me.LinkLabel1.Text)
    End Sub
    Public Enum wei
        _16位密码 = 1
        _32位密码 = 2
    End Enum
    ''' <summary>
    ''' ASCII-encodes the input, hashes it with MD5 and returns lowercase hex with the dashes
    ''' removed; the 16 MD5 bytes give 32 hex characters.
    ''' </summary>
    Public Function md5(ByVal str As String, ByVal wei As wei) As String
        Dim byteSource As Byte()
        Dim byteHash As Byte()
        Dim md5Svc As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
        Dim ascEncoding As ASCIIEncoding = New ASCIIEncoding()
        byteSource = ascEncoding.GetBytes(str)
        byteHash = md5Svc.ComputeHash(byteSource)

        Select Case wei
            Case wei._16位密码
                ' Keeps only hash bytes 4 through 11, so the result is 16 hex characters, the
                ' middle part of the 32-character form.
                md5 = BitConverter.ToString(byteHash, 4, 8).Replace("-", "").ToLower()
            Case wei._32位密码
                md5 = BitConverter.ToString(byteHash).Replace("-", "").ToLower()
            Case Else
                md5 = BitConverter.ToString(byteHash).Replace("-", "").ToLower()
        End Select
    End Function

    ''' <summary>
    ''' Load and save both use this reader/writer and the QzSys.ini path beside the executable.
    ''' </summary>
    Dim iniSet As New CIniAccess
    Dim iniUrl As String = System.Windows.Forms.Application.StartupPath & "\QzSys.ini"

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' A 32-character entry is taken as an already stored hash and written as is. Any other
        ' length is hashed, and the box is reloaded so it shows the hash. For example, "abc" is
        ' saved as its 32-character hash, and saving again leaves that value unchanged.
        If txtPass.Text.Length <> 32 Then
            iniSet.INIWrite(iniUrl, "System", "Pass", md5(txtPass.Text, wei._32位密码))
            txtPass.Text = iniSet.INIRead(iniUrl, "System", "Pass")
        Else
            iniSet.INIWrite(iniUrl, "System", "Pass", txtPass.Text)
        End If

        iniSet.INIWrite(iniUrl, "System", "Port", txtPort.Text)
        iniSet.INIWrite(iniUrl, "Web", "User", txtUser.Text)
        ' Check states are passed as Booleans. On load they must convert back from what INIRead
        ' returns.
        iniSet.INIWrite(iniUrl, "System", "chkLog", Me.chkLog.Checked)
        ' The web password uses the same 32-character rule as the system password.
        If Len(txtUserPass.Text) <> 32 Then
            iniSet.INIWrite(iniUrl, "Web", "Pass", md5(txtUserPass.Text, wei._32位密码))
            txtUserPass.Text = iniSet.INIRead(iniUrl, "Web", "Pass")
        Else
            iniSet.INIWrite(iniUrl, "Web", "Pass", txtUserPass.Text)
        End If
        '组用户
        iniSet.INIWrite(iniUrl, "MacGroupUser", "gu_txtUsers", Replace(Me.gu_txtUsers.Text, vbCrLf, "@"))
        iniSet.INIWrite(iniUrl, "MacGroupUser", "gu_chkUse", Me.gu_chkUse.Checked)
        iniSet.INIWrite(iniUrl, "MacGroupUser", "gu_chkDel", Me.gu_chkDel.Checked)
        iniSet.INIWrite(iniUrl, "MacGroupUser", "gu_chkDoneAcc", Me.gu_chkDoneAcc.Checked)
        iniSet.INIWrite(iniUrl, "MacGroupUser", "gu_chkGuests", Me.gu_chkGuests.Checked)

        '信息
        iniSet.INIWrite(iniUrl, "MacIIS", "iis_chkUse", Me.iis_chkUse.Checked)
        iniSet.INIWrite(iniUrl, "MacIIS", "iis_chkAdd", Me.iis_chkAdd.Checked)

        '系统信息
        iniSet.INIWrite(iniUrl, "MacSYS", "sys_chkUse", Me.sys_chkUse.Checked)
        iniSet.INIWrite(iniUrl, "MacSYS", "sys_chkAddStart", Me.sys_chkAddStart.Checked)
        iniSet.INIWrite(iniUrl, "MacSYS", "sys_chkTsc", Me.sys_chkTsc.Checked)
        ' This confirmation appears only after every key has been written.
        MsgBox("保存成功")
    End Sub

    ''' <summary>
    ''' Each Checked assignment below fires its CheckedChanged handler, so the order of reads
    ''' affects the final state.
    ''' </summary>
    Private Sub frmSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtPass.Text = iniSet.INIRead(iniUrl, "System", "Pass")
        txtPort.Text = iniSet.INIRead(iniUrl, "System", "Port")
        chkLog.Checked = iniSet.INIRead(iniUrl, "System", "chkLog")
        txtUser.Text = iniSet.INIRead(iniUrl, "Web", "User")
        txtUserPass.Text = iniSet.INIRead(iniUrl, "Web", "Pass")
        '组用户
        gu_chkDel.Checked = iniSet.INIRead(iniUrl, "MacGroupUser", "gu_chkDel")
        gu_chkDoneAcc.Checked = iniSet.INIRead(iniUrl, "MacGroupUser", "gu_chkDoneAcc")
        gu_chkGuests.Checked = iniSet.INIRead(iniUrl, "MacGroupUser", "gu_chkGuests")
        gu_chkUse.Checked = iniSet.INIRead(iniUrl, "MacGroupUser", "gu_chkUse")
        ' Reading gu_chkDel again after guests and done-account have been set means the file
        ' decides its final value. If it is true, its handler clears the other two.
        gu_chkDel.Checked = iniSet.INIRead(iniUrl, "MacGroupUser", "gu_chkDel")
        ' The list is stored with one "@" after each group; each "@" turns back into a line break
        ' for display.
        gu_txtUsers.Text = Replace(iniSet.INIRead(iniUrl, "MacGroupUser", "gu_txtUsers"), "@", vbCrLf)

        '信息
        iis_chkUse.Checked = iniSet.INIRead(iniUrl, "MacIIS", "iis_chkUse")
        iis_chkAdd.Checked = iniSet.INIRead(iniUrl, "MacIIS", "iis_chkAdd")

        '系统信息
        sys_chkUse.Checked = iniSet.INIRead(iniUrl, "MacSYS", "sys_chkUse")
        sys_chkAddStart.Checked = iniSet.INIRead(iniUrl, "MacSYS", "sys_chkAddStart")
        sys_chkTsc.Checked = iniSet.INIRead(iniUrl, "MacSYS", "sys_chkTsc")


        '本地用户与组信息
        Dim localMachine = GetObject("WinNT://" & System.Net.Dns.GetHostName() & ",computer")
        ' The filter limits enumeration to group objects, and the Class test below checks each
        ' item as well.
        localMachine.filter = New String() {"Group"}
        '获取本地所有本地组
        For Each objItem In localMachine
            If objItem.Class = "Group" Then
                cbGroups.Items.Add(objItem.Name)
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub btnAddGroupUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGroupUser.Click
        ' Rejects both an empty selection and the combo box's prompt text.
        If cbGroups.Text = "" Or cbGroups.Text = "选择保护组" Then
            MsgBox("请选择保护组")
            Exit Sub
        End If
        '将处理后的记录处理为含@的字符串
        Me.gu_txtUsers.Text = Replace(Me.gu_txtUsers.Text, vbCrLf, "@")
        If Me.gu_txtUsers.Text = "" Then
            Me.gu_txtUsers.Text = Me.cbGroups.Text & "@"
        Else
            Me.gu_txtUsers.Text = Me.gu_txtUsers.Text & Me.cbGroups.Text & "@"
        End If
        '将处理后的记录处理为显示形式
        Me.gu_txtUsers.Text = Replace(Me.gu_txtUsers.Text, "@", vbCrLf)
    End Sub

    ''' <summary>
    ''' Only the text box is cleared. The file keeps its list until the next save.
    ''' </summary>
    Private Sub btnguClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguClean.Click
        Me.gu_txtUsers.Text = ""
    End Sub

    Private Sub gu_chkDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gu_chkDel.CheckedChanged
        ' Deleting excludes the guest and done-account options. Unchecking them fires their
        ' handlers, which act only when checked, so the handlers do not loop.
        If Me.gu_chkDel.Checked = True Then
            Me.gu_chkGuests.Checked = False
            Me.gu_chkDoneAcc.Checked = False
        End If
    End Sub

    Private Sub gu_chkGuests_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gu_chkGuests.CheckedChanged
        ' Checking guests clears delete. The delete handler then does nothing, because delete is
        ' now unchecked.
        If Me.gu_chkGuests.Checked = True Then
            Me.gu_chkDel.Checked = False
        End If
    End Sub

    Private Sub gu_chkDoneAcc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gu_chkDoneAcc.CheckedChanged
        ' Done-account is mutually exclusive with delete in the same way as guests.
        If Me.gu_chkDoneAcc.Checked = True Then
            Me.gu_chkDel.Checked = False
        End If
    End Sub
End Class
