''' <summary>
''' Drives the service control window and its settings form through Run, reaching private controls
''' by name with Member. One test starts and stops the service for real, waiting on its lock file
''' and status label; another checks the tray hide and restore pair. The settings tests check what a
''' save writes, by loading it into Service1, and which choices the form allows.
''' </summary>
Public Class ControlWindowTests
    ''' <summary>
    ''' Private instance members, used to reach Service1's Loadini method and its fields by
    ''' reflection.
    ''' </summary>
    Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Shared Sub New()
        ' Runs once before the class is first used; CreateDirectory does nothing where the folder
        ' already exists.
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "log"))
    End Sub

    <Fact>
    Public Sub StatusFollowsTheServiceStartedAndStopped()
        Run("ControlWindowTests", "StartAndStopTheService")
    End Sub

    Public Shared Sub StartAndStopTheService()
        ' Binding port 0 lets the system pick a free port. That port is written to QzSys.ini as
        ' the System Port and released by Stop before the service starts.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Call New QzMACService.CIniAccess().INIWrite(IO.Path.Combine(Folder, "QzSys.ini"), "System", "Port", CType(free.LocalEndpoint, Net.IPEndPoint).Port)
        free.Stop()
        Using main As New QzMacServiceCtrl.frmMain()
            main.Show()
            Dim label As Label = Member(main, "labStat")
            WaitFor(Function() label.Text = "状态：已停止")
            Assert.Equal("状态：已停止", label.Text)
            AssertButtons(main, False)
            ' Clicked again before a tick shows the change, start and stop are refused with a message.
            Dim lockFile As String = IO.Path.Combine(Folder, "QzMACService.lock")
            ' With the timer off, the status is not refreshed and the start and stop controls keep
            ' their state, so the next clicks reach Start and Stop instead of meeting disabled
            ' controls.
            Member(main, "Timer1").Enabled = False
            Member(main, "btnStart").PerformClick()
            ' The service counts as running once its lock file holds a pid, so the next Start is
            ' refused.
            WaitFor(Function() IO.File.Exists(lockFile) AndAlso IO.File.ReadAllText(lockFile).Trim() <> "")
            Assert.EndsWith("is already running.", AnswerMessageBox(Sub() Member(main, "menStart").PerformClick()))
            Member(main, "Timer1").Enabled = True
            ' Turned back on, the next tick refreshes the status and moves the label and controls
            ' to running.
            WaitFor(Function() label.Text = "状态：已启动")
            Assert.Equal("状态：已启动", label.Text)
            AssertButtons(main, True)
            Member(main, "Timer1").Enabled = False
            Member(main, "btnStop").PerformClick()
            ' With the lock file gone the service reads as stopped, so the tray stop is refused.
            WaitFor(Function() Not IO.File.Exists(lockFile))
            Assert.EndsWith("is not started.", AnswerMessageBox(Sub() Member(main, "lmeStop").PerformClick()))
            Member(main, "Timer1").Enabled = True
            WaitFor(Function() label.Text = "状态：已停止")
            Assert.Equal("状态：已停止", label.Text)
            AssertButtons(main, False)
        End Using
    End Sub

    ''' <summary>
    ''' Checks the three stop controls (button, menu and tray) against running, and the three start
    ''' controls against its opposite.
    ''' </summary>
    Private Shared Sub AssertButtons(ByVal main As Form, ByVal running As Boolean)
        For Each name As String In {"btnStop", "menStop", "lmeStop"}
            Assert.Equal(running, Member(main, name).Enabled)
        Next
        For Each name As String In {"btnStart", "menStart", "lmeStart"}
            Assert.Equal(Not running, Member(main, name).Enabled)
        Next
    End Sub

    <Fact>
    Public Sub MinimizeHidesAndRestoreShowsTheWindow()
        Run("ControlWindowTests", "HideAndRestore")
    End Sub

    Public Shared Sub HideAndRestore()
        Using main As New QzMacServiceCtrl.frmMain()
            main.Show()
            Member(main, "lmeMin").PerformClick()
            Assert.False(main.Visible)
            Assert.True(Member(main, "lmeback").Enabled)
            Member(main, "lmeback").PerformClick()
            Assert.True(main.Visible)
            Assert.True(Member(main, "lmeMin").Enabled)
            Assert.False(Member(main, "lmeback").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsSaveWhatTheServiceReads()
        Run("ControlWindowTests", "SaveSettings")
    End Sub

    Public Shared Sub SaveSettings()
        Using setting As New QzMacServiceCtrl.frmSetting()
            setting.Show()
            Dim groups As ComboBox = Member(setting, "cbGroups")
            Assert.Equal({"Administrators", "Users", "Guests"}, groups.Items.Cast(Of String)())
            Member(setting, "txtPass").Text = "secret"
            Member(setting, "txtPort").Text = "8600"
            Member(setting, "txtUser").Text = "web"
            Member(setting, "txtUserPass").Text = "pw"
            Member(setting, "gu_chkUse").Checked = True
            Member(setting, "gu_chkGuests").Checked = True
            Member(setting, "gu_chkDoneAcc").Checked = False
            ' Two groups, each followed by a line break; once loaded, each break reads back as @.
            Member(setting, "gu_txtUsers").Text = "Users" & vbCrLf & "Guests" & vbCrLf
            Member(setting, "sys_chkTsc").Checked = True
            Assert.Equal("保存成功", AnswerMessageBox(Sub() Member(setting, "btnSave").PerformClick()))
            ' The hashes now shown are 32 long: saved again, they are kept as they are.
            Assert.Equal("5ebe2294ecd0e0f08eab7690d2a6ee69", Member(setting, "txtPass").Text)
            Assert.Equal("保存成功", AnswerMessageBox(Sub() Member(setting, "btnSave").PerformClick()))
        End Using
        ' A fresh Service1 runs its private Loadini, so the fields read below hold what the save
        ' wrote, not what the form shows.
        Dim service As New QzMACService.Service1()
        GetType(QzMACService.Service1).GetMethod("Loadini", Flags).Invoke(service, Nothing)
        Dim read As Func(Of String, Object) = Function(name) GetType(QzMACService.Service1).GetField(name, Flags).GetValue(service)
        Assert.Equal("5ebe2294ecd0e0f08eab7690d2a6ee69", read("txtPass"))
        Assert.Equal("8600", read("txtPort"))
        Assert.Equal("web", read("txtUser"))
        Assert.Equal("8fe4c11451281c094a6578e6ddbf5eed", read("txtUserPass"))
        Assert.Equal("Users@Guests@", read("gu_txtUsers"))
        ' gu_chkDel was never set, yet it reads False, because checking gu_chkGuests clears it, as
        ' the last test shows. Every value reads back as the string True or False.
        Assert.Equal({"True", "False", "True", "False", "True"}, {read("gu_chkUse"), read("gu_chkDel"), read("gu_chkGuests"), read("gu_chkDoneAcc"), read("sys_chkTsc")})
    End Sub

    <Fact>
    Public Sub GroupChoiceAndExclusiveActions()
        Run("ControlWindowTests", "ChooseGroupsAndActions")
    End Sub

    Public Shared Sub ChooseGroupsAndActions()
        Using setting As New QzMacServiceCtrl.frmSetting()
            setting.Show()
            Member(setting, "preg").SelectedTab = Member(setting, "TabPage3")
            Dim groups As ComboBox = Member(setting, "cbGroups")
            Dim users As TextBox = Member(setting, "gu_txtUsers")
            Member(setting, "btnguClean").PerformClick()
            ' With the list cleared and no group chosen, adding is refused with a message. An
            ' empty group text is refused too, and neither adds a line.
            Assert.Equal("请选择保护组", AnswerMessageBox(Sub() Member(setting, "btnAddGroupUser").PerformClick()))
            groups.Text = ""
            Assert.Equal("请选择保护组", AnswerMessageBox(Sub() Member(setting, "btnAddGroupUser").PerformClick()))
            Assert.Equal("", users.Text)
            groups.SelectedItem = "Administrators"
            Member(setting, "btnAddGroupUser").PerformClick()
            groups.SelectedItem = "Users"
            Member(setting, "btnAddGroupUser").PerformClick()
            ' Each add appends the chosen group and a line break, in the order chosen.
            Assert.Equal("Administrators" & vbCrLf & "Users" & vbCrLf, users.Text)

            Dim del As CheckBox = Member(setting, "gu_chkDel"), guests As CheckBox = Member(setting, "gu_chkGuests"), disable As CheckBox = Member(setting, "gu_chkDoneAcc")
            guests.Checked = True
            disable.Checked = True
            del.Checked = True
            ' Checking gu_chkDel clears both gu_chkGuests and gu_chkDoneAcc.
            Assert.Equal({True, False, False}, {del.Checked, guests.Checked, disable.Checked})
            guests.Checked = True
            disable.Checked = True
            ' Checking either of those clears gu_chkDel again, while the two of them can stay
            ' checked together.
            Assert.Equal({False, True, True}, {del.Checked, guests.Checked, disable.Checked})
        End Using
    End Sub
End Class
