<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSet = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnStart = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.系统ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menStop = New System.Windows.Forms.ToolStripMenuItem
        Me.menStart = New System.Windows.Forms.ToolStripMenuItem
        Me.menMin = New System.Windows.Forms.ToolStripMenuItem
        Me.menExit = New System.Windows.Forms.ToolStripMenuItem
        Me.menSysSet = New System.Windows.Forms.ToolStripMenuItem
        Me.帮助ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.帮助主题ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuAboutus = New System.Windows.Forms.ToolStripMenuItem
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.svrCtrl = New System.ServiceProcess.ServiceController
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.labStat = New System.Windows.Forms.Label
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.lmeMin = New System.Windows.Forms.ToolStripMenuItem
        Me.lmeback = New System.Windows.Forms.ToolStripMenuItem
        Me.lmeStop = New System.Windows.Forms.ToolStripMenuItem
        Me.lmeStart = New System.Windows.Forms.ToolStripMenuItem
        Me.lmeExit = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(-2, 290)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(411, 60)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "清竹科技 http://soft.example"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(75, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(235, 24)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "清竹服务器监控系统"
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(295, 239)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(75, 38)
        Me.btnSet.TabIndex = 8
        Me.btnSet.Text = "系统设置"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(161, 239)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 38)
        Me.btnStop.TabIndex = 7
        Me.btnStop.Text = "停止服务"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(22, 239)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 38)
        Me.btnStart.TabIndex = 6
        Me.btnStart.Text = "启动服务"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.系统ToolStripMenuItem, Me.menSysSet, Me.帮助ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(394, 24)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '系统ToolStripMenuItem
        '
        Me.系统ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menStop, Me.menStart, Me.menMin, Me.menExit})
        Me.系统ToolStripMenuItem.Name = "系统ToolStripMenuItem"
        Me.系统ToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.系统ToolStripMenuItem.Text = "系统"
        '
        'menStop
        '
        Me.menStop.Name = "menStop"
        Me.menStop.Size = New System.Drawing.Size(130, 22)
        Me.menStop.Text = "停止服务"
        '
        'menStart
        '
        Me.menStart.Name = "menStart"
        Me.menStart.Size = New System.Drawing.Size(130, 22)
        Me.menStart.Text = "启动服务"
        '
        'menMin
        '
        Me.menMin.Name = "menMin"
        Me.menMin.Size = New System.Drawing.Size(130, 22)
        Me.menMin.Text = "最小化"
        '
        'menExit
        '
        Me.menExit.Name = "menExit"
        Me.menExit.Size = New System.Drawing.Size(130, 22)
        Me.menExit.Text = "退出控制台"
        '
        'menSysSet
        '
        Me.menSysSet.Name = "menSysSet"
        Me.menSysSet.Size = New System.Drawing.Size(41, 20)
        Me.menSysSet.Text = "设置"
        '
        '帮助ToolStripMenuItem
        '
        Me.帮助ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.帮助主题ToolStripMenuItem, Me.menuAboutus})
        Me.帮助ToolStripMenuItem.Name = "帮助ToolStripMenuItem"
        Me.帮助ToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.帮助ToolStripMenuItem.Text = "帮助"
        '
        '帮助主题ToolStripMenuItem
        '
        Me.帮助主题ToolStripMenuItem.Name = "帮助主题ToolStripMenuItem"
        Me.帮助主题ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.帮助主题ToolStripMenuItem.Text = "帮助主题"
        '
        'menuAboutus
        '
        Me.menuAboutus.Name = "menuAboutus"
        Me.menuAboutus.Size = New System.Drawing.Size(118, 22)
        Me.menuAboutus.Text = "关于软件"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(22, 69)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(348, 164)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'svrCtrl
        '
        Me.svrCtrl.ServiceName = "QzMacService"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'labStat
        '
        Me.labStat.AutoSize = True
        Me.labStat.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.labStat.Location = New System.Drawing.Point(256, 209)
        Me.labStat.Name = "labStat"
        Me.labStat.Size = New System.Drawing.Size(41, 12)
        Me.labStat.TabIndex = 13
        Me.labStat.Text = "状态："
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "清竹服务器监控系统"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lmeMin, Me.lmeback, Me.lmeStop, Me.lmeStart, Me.lmeExit})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(119, 114)
        '
        'lmeMin
        '
        Me.lmeMin.Name = "lmeMin"
        Me.lmeMin.Size = New System.Drawing.Size(118, 22)
        Me.lmeMin.Text = "最小化"
        '
        'lmeback
        '
        Me.lmeback.Name = "lmeback"
        Me.lmeback.Size = New System.Drawing.Size(118, 22)
        Me.lmeback.Text = "还原窗口"
        '
        'lmeStop
        '
        Me.lmeStop.Name = "lmeStop"
        Me.lmeStop.Size = New System.Drawing.Size(118, 22)
        Me.lmeStop.Text = "停止服务"
        '
        'lmeStart
        '
        Me.lmeStart.Name = "lmeStart"
        Me.lmeStart.Size = New System.Drawing.Size(118, 22)
        Me.lmeStart.Text = "启动服务"
        '
        'lmeExit
        '
        Me.lmeExit.Name = "lmeExit"
        Me.lmeExit.Size = New System.Drawing.Size(118, 22)
        Me.lmeExit.Text = "退出程序"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 330)
        Me.Controls.Add(Me.labStat)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "清竹服务器监控系统"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 系统ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menMin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menSysSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 帮助ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 帮助主题ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuAboutus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents svrCtrl As System.ServiceProcess.ServiceController
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents labStat As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents lmeback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lmeStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lmeStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lmeExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lmeMin As System.Windows.Forms.ToolStripMenuItem

End Class
