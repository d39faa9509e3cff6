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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.menSysSet = New System.Windows.Forms.ToolStripMenuItem
        Me.menuAboutus = New System.Windows.Forms.ToolStripMenuItem
        Me.menExit = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menSysSet, Me.menuAboutus, Me.menExit})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(394, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menSysSet
        '
        Me.menSysSet.Name = "menSysSet"
        Me.menSysSet.Size = New System.Drawing.Size(65, 20)
        Me.menSysSet.Text = "系统设置"
        '
        'menuAboutus
        '
        Me.menuAboutus.Name = "menuAboutus"
        Me.menuAboutus.Size = New System.Drawing.Size(65, 20)
        Me.menuAboutus.Text = "关于软件"
        '
        'menExit
        '
        Me.menExit.Name = "menExit"
        Me.menExit.Size = New System.Drawing.Size(41, 20)
        Me.menExit.Text = "退出"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 200)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "示例服务器监控系统"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents menSysSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuAboutus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menExit As System.Windows.Forms.ToolStripMenuItem

End Class
