' Lets the user watch one Windows service and start or stop it from a window, its menu and a tray
' icon. On load it checks that the controller's service is installed and quits if it is not. It
' then starts a timer that polls the service status and enables only the commands that fit that
' status. Every start and stop command goes through StartService and StopService. The window and
' tray items share the minimize-to-tray and restore logic, which keeps exactly one of lmeMin and
' lmeback enabled at a time.
Imports System.ServiceProcess

Public Class frmMain
    ''' <summary>
    ''' Scans every installed service and compares names case-insensitively through LCase, so
    ''' "Spooler" matches "spooler". It returns False when no service matches or the service list is
    ''' empty.
    ''' </summary>
    Private Function chkService(ByVal ServiceName As String)
        Dim svrs() As ServiceProcess.ServiceController = ServiceProcess.ServiceController.GetServices
        Dim svr As ServiceProcess.ServiceController
        For Each svr In svrs
            If LCase(svr.ServiceName) = LCase(ServiceName) Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Start returns without waiting, so the buttons only change on a later tick; a click before
    ''' it, or a refusal of the Service Control Manager, is reported.
    ''' </summary>
    Private Sub StartService()
        Try
            svrCtrl.Start()
        Catch ex As InvalidOperationException
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>A refusal of the Service Control Manager is reported.</summary>
    Private Sub StopService()
        Try
            svrCtrl.Stop()
        Catch ex As InvalidOperationException
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        StartService()
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service must exist before anything else runs; if it is missing, a message is shown
        ' and End stops the whole process, so the timer never starts.
        If Not chkService(svrCtrl.ServiceName) Then
            MsgBox("对不起，找不到QzMacService服务，请确认您的系统已安装此服务")
            End
        End If
        ' The window starts visible, so only the tray's minimize item is enabled and its restore
        ' item is disabled.
        Timer1.Enabled = True
        lmeMin.Enabled = True
        lmeback.Enabled = Not True
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        StopService()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The controller caches Status, so Refresh is needed on each tick; without it the controls
        ' would not follow a change made here or elsewhere.
        svrCtrl.Refresh()
        ' Statuses not listed here, such as Paused, leave every control as the last matching tick
        ' set it.
        Select Case svrCtrl.Status
            Case ServiceProcess.ServiceControllerStatus.Stopped
                labStat.Text = "状态：已停止"
                ' Each write happens only when the value differs, which ends in the same state as
                ' a plain assignment: Stopped enables only the start commands on the buttons, menu
                ' and tray.
                If menStop.Enabled = True Then menStop.Enabled = Not True
                If menStart.Enabled = Not True Then
                    menStart.Enabled = True
                End If
                If btnStop.Enabled = True Then btnStop.Enabled = Not True
                If btnStart.Enabled = Not True Then btnStart.Enabled = True
                If lmeStop.Enabled = True Then lmeStop.Enabled = Not True
                If lmeStart.Enabled = Not True Then lmeStart.Enabled = True
            ' Running mirrors Stopped and enables only the stop commands.
            Case ServiceProcess.ServiceControllerStatus.Running
                labStat.Text = "状态：已启动"
                If btnStop.Enabled = Not True Then btnStop.Enabled = True
                If btnStart.Enabled = True Then btnStart.Enabled = Not True
                If menStop.Enabled = Not True Then menStop.Enabled = True
                If menStart.Enabled = True Then menStart.Enabled = Not True
                If lmeStop.Enabled = Not True Then lmeStop.Enabled = True
                If lmeStart.Enabled = True Then lmeStart.Enabled = Not True
            ' While a change is pending, the buttons, menu and tray items are all disabled.
            Case ServiceProcess.ServiceControllerStatus.StartPending
                labStat.Text = "状态：正在启动"
                If btnStop.Enabled = True Then btnStop.Enabled = Not True
                If btnStart.Enabled = True Then btnStart.Enabled = Not True
                If menStop.Enabled = True Then menStop.Enabled = Not True
                If menStart.Enabled = True Then menStart.Enabled = Not True
                If lmeStop.Enabled = True Then lmeStop.Enabled = Not True
                If lmeStart.Enabled = True Then lmeStart.Enabled = Not True
            Case ServiceProcess.ServiceControllerStatus.StopPending
                labStat.Text = "状态：正在停止"
                If btnStop.Enabled = True Then btnStop.Enabled = Not True
                If btnStart.Enabled = True Then btnStart.Enabled = Not True
                If menStop.Enabled = True Then menStop.Enabled = Not True
                If menStart.Enabled = True Then menStart.Enabled = Not True
                If lmeStop.Enabled = True Then lmeStop.Enabled = Not True
                If lmeStart.Enabled = True Then lmeStart.Enabled = Not True
        End Select
    End Sub

    Private Sub menExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menExit.Click
        ' The tray icon is hidden first because End ends the process at once, which can leave a
        ' stale icon in the tray.
        NotifyIcon1.Visible = False
        End
    End Sub

    Private Sub menMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menMin.Click
        ' Reuses the tray handler, so both paths hide the window and toggle the tray items the
        ' same way.
        lmeMin_Click(sender, e)
    End Sub

    Private Sub menStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menStart.Click
        StartService()
    End Sub

    Private Sub menStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menStop.Click
        StopService()
    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        ' Only a left click restores the window; other buttons do nothing in this handler.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            lmeback_Click(sender, e)
        End If
    End Sub

    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing sends the window to the tray by hiding it, with the same item toggling as
        ' lmeMin_Click.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
            lmeMin.Enabled = Not True
            lmeback.Enabled = True
        End If
    End Sub

    Private Sub lmeExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lmeExit.Click
        ' Same exit path as menExit_Click.
        NotifyIcon1.Visible = False
        End
    End Sub

    Private Sub lmeStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lmeStop.Click
        StopService()
    End Sub

    Private Sub lmeStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lmeStart.Click
        StartService()
    End Sub

    Private Sub lmeback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lmeback.Click
        Me.Show()
        ' Restoring the state after Show brings a window that was hidden while minimized back at
        ' normal size. The Resize this raises no longer sees Minimized, so it does not hide the
        ' window again.
        Me.WindowState = FormWindowState.Normal
        lmeMin.Enabled = True
        lmeback.Enabled = Not True
    End Sub

    Private Sub lmeMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lmeMin.Click
        ' Hides without minimizing, so WindowState is unchanged and lmeback_Click still sets it to
        ' Normal.
        Me.Hide()
        lmeMin.Enabled = Not True
        lmeback.Enabled = True
    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        ' The settings window is opened the same way from this button and from menSysSet_Click.
        frmSetting.Show()
    End Sub

    Private Sub menSysSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menSysSet.Click
        frmSetting.Show()
    End Sub

    Private Sub menuAboutus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuAboutus.Click
        abouts.Show()
    End Sub
End Class
