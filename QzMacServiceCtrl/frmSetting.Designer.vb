<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.preg = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.chkLog = New System.Windows.Forms.CheckBox
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.btnguClean = New System.Windows.Forms.Button
        Me.gu_chkUse = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.gu_chkGuests = New System.Windows.Forms.CheckBox
        Me.gu_chkDoneAcc = New System.Windows.Forms.CheckBox
        Me.gu_chkDel = New System.Windows.Forms.CheckBox
        Me.gu_txtUsers = New System.Windows.Forms.TextBox
        Me.btnAddGroupUser = New System.Windows.Forms.Button
        Me.cbGroups = New System.Windows.Forms.ComboBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.iis_chkUse = New System.Windows.Forms.CheckBox
        Me.iis_chkAdd = New System.Windows.Forms.CheckBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.sys_chkTsc = New System.Windows.Forms.CheckBox
        Me.sys_chkAddStart = New System.Windows.Forms.CheckBox
        Me.sys_chkUse = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Button2 = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtUserPass = New System.Windows.Forms.TextBox
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.preg.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(-2, 364)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(535, 69)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "示例科技 http://soft.example"
        '
        'preg
        '
        Me.preg.Controls.Add(Me.TabPage1)
        Me.preg.Controls.Add(Me.TabPage3)
        Me.preg.Controls.Add(Me.TabPage4)
        Me.preg.Controls.Add(Me.TabPage5)
        Me.preg.Controls.Add(Me.TabPage2)
        Me.preg.Location = New System.Drawing.Point(12, 11)
        Me.preg.Name = "preg"
        Me.preg.SelectedIndex = 0
        Me.preg.Size = New System.Drawing.Size(507, 305)
        Me.preg.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkLog)
        Me.TabPage1.Controls.Add(Me.txtPass)
        Me.TabPage1.Controls.Add(Me.txtPort)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(499, 280)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "基本设置"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'chkLog
        '
        Me.chkLog.AutoSize = True
        Me.chkLog.Location = New System.Drawing.Point(26, 107)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(72, 16)
        Me.chkLog.TabIndex = 4
        Me.chkLog.Text = "启用日志"
        Me.chkLog.UseVisualStyleBackColor = True
        '
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(71, 68)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(123, 21)
        Me.txtPass.TabIndex = 3
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(71, 34)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(64, 21)
        Me.txtPort.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "密码："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "端口："
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnguClean)
        Me.TabPage3.Controls.Add(Me.gu_chkUse)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.gu_chkGuests)
        Me.TabPage3.Controls.Add(Me.gu_chkDoneAcc)
        Me.TabPage3.Controls.Add(Me.gu_chkDel)
        Me.TabPage3.Controls.Add(Me.gu_txtUsers)
        Me.TabPage3.Controls.Add(Me.btnAddGroupUser)
        Me.TabPage3.Controls.Add(Me.cbGroups)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(499, 280)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "NT用户设置"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnguClean
        '
        Me.btnguClean.Location = New System.Drawing.Point(6, 210)
        Me.btnguClean.Name = "btnguClean"
        Me.btnguClean.Size = New System.Drawing.Size(91, 33)
        Me.btnguClean.TabIndex = 12
        Me.btnguClean.Text = "清空重新添加"
        Me.btnguClean.UseVisualStyleBackColor = True
        '
        'gu_chkUse
        '
        Me.gu_chkUse.AutoSize = True
        Me.gu_chkUse.Location = New System.Drawing.Point(373, 19)
        Me.gu_chkUse.Name = "gu_chkUse"
        Me.gu_chkUse.Size = New System.Drawing.Size(84, 16)
        Me.gu_chkUse.TabIndex = 11
        Me.gu_chkUse.Text = "启用本功能"
        Me.gu_chkUse.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 255)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(365, 12)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "注：一般只选择监视管理员组，删除帐号请慎用，删除后无法恢复。"
        '
        'gu_chkGuests
        '
        Me.gu_chkGuests.AutoSize = True
        Me.gu_chkGuests.Location = New System.Drawing.Point(241, 164)
        Me.gu_chkGuests.Name = "gu_chkGuests"
        Me.gu_chkGuests.Size = New System.Drawing.Size(180, 16)
        Me.gu_chkGuests.TabIndex = 9
        Me.gu_chkGuests.Text = "当组内被添加时改成GUESTS组"
        Me.gu_chkGuests.UseVisualStyleBackColor = True
        '
        'gu_chkDoneAcc
        '
        Me.gu_chkDoneAcc.AutoSize = True
        Me.gu_chkDoneAcc.Location = New System.Drawing.Point(7, 188)
        Me.gu_chkDoneAcc.Name = "gu_chkDoneAcc"
        Me.gu_chkDoneAcc.Size = New System.Drawing.Size(156, 16)
        Me.gu_chkDoneAcc.TabIndex = 8
        Me.gu_chkDoneAcc.Text = "当组内被添加时锁定帐号"
        Me.gu_chkDoneAcc.UseVisualStyleBackColor = True
        '
        'gu_chkDel
        '
        Me.gu_chkDel.AutoSize = True
        Me.gu_chkDel.Location = New System.Drawing.Point(7, 164)
        Me.gu_chkDel.Name = "gu_chkDel"
        Me.gu_chkDel.Size = New System.Drawing.Size(168, 16)
        Me.gu_chkDel.TabIndex = 7
        Me.gu_chkDel.Text = "当组内被添加时删除该帐号"
        Me.gu_chkDel.UseVisualStyleBackColor = True
        '
        'gu_txtUsers
        '
        Me.gu_txtUsers.Location = New System.Drawing.Point(6, 44)
        Me.gu_txtUsers.Multiline = True
        Me.gu_txtUsers.Name = "gu_txtUsers"
        Me.gu_txtUsers.ReadOnly = True
        Me.gu_txtUsers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.gu_txtUsers.Size = New System.Drawing.Size(487, 114)
        Me.gu_txtUsers.TabIndex = 5
        '
        'btnAddGroupUser
        '
        Me.btnAddGroupUser.Location = New System.Drawing.Point(287, 15)
        Me.btnAddGroupUser.Name = "btnAddGroupUser"
        Me.btnAddGroupUser.Size = New System.Drawing.Size(75, 23)
        Me.btnAddGroupUser.TabIndex = 4
        Me.btnAddGroupUser.Text = "添加受保护用户"
        Me.btnAddGroupUser.UseVisualStyleBackColor = True
        '
        'cbGroups
        '
        Me.cbGroups.FormattingEnabled = True
        Me.cbGroups.Location = New System.Drawing.Point(6, 18)
        Me.cbGroups.Name = "cbGroups"
        Me.cbGroups.Size = New System.Drawing.Size(121, 20)
        Me.cbGroups.TabIndex = 3
        Me.cbGroups.Text = "选择保护组"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.iis_chkUse)
        Me.TabPage4.Controls.Add(Me.iis_chkAdd)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(499, 280)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "IIS设置"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'iis_chkUse
        '
        Me.iis_chkUse.AutoSize = True
        Me.iis_chkUse.Location = New System.Drawing.Point(17, 10)
        Me.iis_chkUse.Name = "iis_chkUse"
        Me.iis_chkUse.Size = New System.Drawing.Size(84, 16)
        Me.iis_chkUse.TabIndex = 1
        Me.iis_chkUse.Text = "启用本功能"
        Me.iis_chkUse.UseVisualStyleBackColor = True
        '
        'iis_chkAdd
        '
        Me.iis_chkAdd.AutoSize = True
        Me.iis_chkAdd.Location = New System.Drawing.Point(17, 32)
        Me.iis_chkAdd.Name = "iis_chkAdd"
        Me.iis_chkAdd.Size = New System.Drawing.Size(144, 16)
        Me.iis_chkAdd.TabIndex = 0
        Me.iis_chkAdd.Text = "当添加站点时发送通知"
        Me.iis_chkAdd.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.sys_chkTsc)
        Me.TabPage5.Controls.Add(Me.sys_chkAddStart)
        Me.TabPage5.Controls.Add(Me.sys_chkUse)
        Me.TabPage5.Location = New System.Drawing.Point(4, 21)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(499, 280)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "系统监视"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'sys_chkTsc
        '
        Me.sys_chkTsc.AutoSize = True
        Me.sys_chkTsc.Location = New System.Drawing.Point(267, 33)
        Me.sys_chkTsc.Name = "sys_chkTsc"
        Me.sys_chkTsc.Size = New System.Drawing.Size(180, 16)
        Me.sys_chkTsc.TabIndex = 2
        Me.sys_chkTsc.Text = "当远程桌面被登录时发送通知"
        Me.sys_chkTsc.UseVisualStyleBackColor = True
        '
        'sys_chkAddStart
        '
        Me.sys_chkAddStart.AutoSize = True
        Me.sys_chkAddStart.Location = New System.Drawing.Point(17, 33)
        Me.sys_chkAddStart.Name = "sys_chkAddStart"
        Me.sys_chkAddStart.Size = New System.Drawing.Size(192, 16)
        Me.sys_chkAddStart.TabIndex = 1
        Me.sys_chkAddStart.Text = "当系统启动项被添加时发送通知"
        Me.sys_chkAddStart.UseVisualStyleBackColor = True
        '
        'sys_chkUse
        '
        Me.sys_chkUse.AutoSize = True
        Me.sys_chkUse.Location = New System.Drawing.Point(17, 10)
        Me.sys_chkUse.Name = "sys_chkUse"
        Me.sys_chkUse.Size = New System.Drawing.Size(84, 16)
        Me.sys_chkUse.TabIndex = 0
        Me.sys_chkUse.Text = "启用本功能"
        Me.sys_chkUse.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.LinkLabel1)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.txtUserPass)
        Me.TabPage2.Controls.Add(Me.txtUser)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(499, 280)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = "软件注册"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(36, 111)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "测试登录"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(261, 17)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(131, 12)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://soft.example"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(221, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "清输入示例软件通行证帐号，注册地址："
        '
        'txtUserPass
        '
        Me.txtUserPass.Location = New System.Drawing.Point(93, 73)
        Me.txtUserPass.Name = "txtUserPass"
        Me.txtUserPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPass.Size = New System.Drawing.Size(132, 21)
        Me.txtUserPass.TabIndex = 3
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(93, 38)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(132, 21)
        Me.txtUser.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "密 码："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "用户名："
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 323)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "保存配置"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(102, 323)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "关闭"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(531, 413)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.preg)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetting"
        Me.Text = "示例服务器监控制系统"
        Me.preg.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents preg As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents gu_txtUsers As System.Windows.Forms.TextBox
    Friend WithEvents btnAddGroupUser As System.Windows.Forms.Button
    Friend WithEvents gu_chkDoneAcc As System.Windows.Forms.CheckBox
    Friend WithEvents gu_chkDel As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents gu_chkGuests As System.Windows.Forms.CheckBox
    Friend WithEvents gu_chkUse As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnguClean As System.Windows.Forms.Button
    Friend WithEvents iis_chkAdd As System.Windows.Forms.CheckBox
    Friend WithEvents iis_chkUse As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents sys_chkTsc As System.Windows.Forms.CheckBox
    Friend WithEvents sys_chkAddStart As System.Windows.Forms.CheckBox
    Friend WithEvents sys_chkUse As System.Windows.Forms.CheckBox
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUserPass As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
