<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class abouts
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
    '可以修改它。请勿使用代码编辑器修改它。 
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.labSoft = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.labVer = New System.Windows.Forms.Label()
        Me.labUs = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.labUserName = New System.Windows.Forms.Label()
        Me.labregState = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lnkSys = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 253)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'labSoft
        '
        Me.labSoft.AutoSize = True
        Me.labSoft.Location = New System.Drawing.Point(6, 17)
        Me.labSoft.Name = "labSoft"
        Me.labSoft.Size = New System.Drawing.Size(65, 12)
        Me.labSoft.TabIndex = 1
        Me.labSoft.Text = "软件名称："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.labUs)
        Me.GroupBox1.Controls.Add(Me.labVer)
        Me.GroupBox1.Controls.Add(Me.labSoft)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 107)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "系统信息"
        '
        'labVer
        '
        Me.labVer.AutoSize = True
        Me.labVer.Location = New System.Drawing.Point(6, 48)
        Me.labVer.Name = "labVer"
        Me.labVer.Size = New System.Drawing.Size(65, 12)
        Me.labVer.TabIndex = 2
        Me.labVer.Text = "软件版本："
        '
        'labUs
        '
        Me.labUs.AutoSize = True
        Me.labUs.Location = New System.Drawing.Point(6, 81)
        Me.labUs.Name = "labUs"
        Me.labUs.Size = New System.Drawing.Size(65, 12)
        Me.labUs.TabIndex = 3
        Me.labUs.Text = "开发团队："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lnkSys)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.labregState)
        Me.GroupBox2.Controls.Add(Me.labUserName)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 131)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(406, 111)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "注册信息"
        '
        'labUserName
        '
        Me.labUserName.AutoSize = True
        Me.labUserName.Location = New System.Drawing.Point(14, 28)
        Me.labUserName.Name = "labUserName"
        Me.labUserName.Size = New System.Drawing.Size(101, 12)
        Me.labUserName.TabIndex = 0
        Me.labUserName.Text = "示例科技通行证："
        '
        'labregState
        '
        Me.labregState.AutoSize = True
        Me.labregState.Location = New System.Drawing.Point(14, 50)
        Me.labregState.Name = "labregState"
        Me.labregState.Size = New System.Drawing.Size(65, 12)
        Me.labregState.TabIndex = 1
        Me.labregState.Text = "注册状态："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "访问注册："
        '
        'lnkSys
        '
        Me.lnkSys.AutoSize = True
        Me.lnkSys.Location = New System.Drawing.Point(79, 73)
        Me.lnkSys.Name = "lnkSys"
        Me.lnkSys.Size = New System.Drawing.Size(131, 12)
        Me.lnkSys.TabIndex = 3
        Me.lnkSys.TabStop = True
        Me.lnkSys.Text = "http://soft.example"
        '
        'abouts
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 291)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "abouts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "关于软件"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents labSoft As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents labVer As System.Windows.Forms.Label
    Friend WithEvents labUs As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents labUserName As System.Windows.Forms.Label
    Friend WithEvents lnkSys As System.Windows.Forms.LinkLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labregState As System.Windows.Forms.Label

End Class
