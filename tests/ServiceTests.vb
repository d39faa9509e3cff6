''' <summary>The real service, started by mono-service in a folder of the test's own with its own
''' QzSys.ini, account store and a free port.</summary>
Public Class StartedService
    Implements IDisposable
    Public Const Pass As String = "21232f297a57a5a743894a0e4a801fc3"
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "qzsvc" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Port As Integer
    Public Pid As Integer

    ''' <summary>
    ''' Sets up a private service in this order: folder layout, a copied executable, an empty
    ''' snapshot, a port, the ini, the account store, then the launch and the probe. The action
    ''' argument is the ini key set to True under [MacGroupUser], and watch becomes gu_chkUse.
    ''' </summary>
    Public Sub New(ByVal action As String, Optional ByVal watch As Boolean = True)
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "dat"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "log"))
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QzMACService.exe"), IO.Path.Combine(Folder, "QzMACService.exe"))
        ' The snapshot starts empty; StartLoadsTheGroupSnapshotAndLogs expects the service to fill
        ' it from the store when it starts.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "dat", "sysUsers.dat"), "")
        ' Binding to port 0 lets the system pick a free port, which is read back and released so
        ' the service can bind it.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        ' Concatenating the Boolean watch writes "True" or "False" into the ini.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "QzSys.ini"), "[System]" & vbLf & "Pass=" & Pass & vbLf & "Port=" & Port & vbLf &
            "[MacGroupUser]" & vbLf & "gu_chkUse=" & watch & vbLf & "gu_txtUsers=Administrators@" & vbLf & action & "=True" & vbLf)
        ' The store is written before the launch so that the service's first snapshot reflects
        ' these groups; each line is group=members, and the ":disabled" line lists disabled
        ' accounts.
        Store = "Administrators=Administrator" & vbLf & "Users=Administrator,alice,bob" & vbLf & "Guests=Guest" & vbLf & ":disabled=Guest" & vbLf
        ' The wait below covers only the mono-service launcher, so the loop that follows has to
        ' wait for the listener to come up.
        Dim start As New ProcessStartInfo("mono-service", "-l:svc.lock -d:" & Folder & " QzMACService.exe") With {.UseShellExecute = False, .WorkingDirectory = Folder}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(start).WaitForExit()
        ' The probe is a whole handshake.
        For i As Integer = 1 To 100
            Try
                ' A refused connection throws SocketException and is retried every 200 ms, up to
                ' 100 tries, about 20 seconds. The pid is read from the lock file only after a
                ' handshake has succeeded.
                Ask(Pass & "|QZ|Hello|QZ|x<End;>")
                Pid = CInt(IO.File.ReadAllText(IO.Path.Combine(Folder, "svc.lock")).Trim())
                Exit Sub
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Throw New TimeoutException("The service did not listen on " & Port)
    End Sub

    ''' <summary>
    ''' Tests rewrite accounts.txt between requests to simulate group changes, then read it back to
    ''' see what the service disabled, deleted or moved.
    ''' </summary>
    Public Property Store As String
        Get
            Return IO.File.ReadAllText(IO.Path.Combine(Folder, "accounts.txt"))
        End Get
        Set(ByVal value As String)
            IO.File.WriteAllText(IO.Path.Combine(Folder, "accounts.txt"), value)
        End Set
    End Property

    ''' <summary>
    ''' Sends the whole request as UTF-8, then reads until the service closes the connection, so
    ''' each reply depends on the server closing its side. A read that blocks past 10 seconds fails
    ''' with an IOException rather than a SocketException.
    ''' </summary>
    Public Function Ask(ByVal request As String) As String
        Using client As New Net.Sockets.TcpClient("127.0.0.1", Port)
            Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(request)
            client.GetStream().Write(bytes, 0, bytes.Length)
            client.ReceiveTimeout = 10000
            Return New IO.StreamReader(client.GetStream(), Text.Encoding.UTF8).ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Sends SIGTERM and polls /proc/&lt;pid&gt; every 100 ms for up to about 10 seconds. Resetting
    ''' Pid to 0 makes a second Stop, or a Dispose after Stop, return at once.
    ''' </summary>
    Public Sub [Stop]()
        If Pid = 0 Then Exit Sub
        Process.Start("kill", "-TERM " & Pid).WaitForExit()
        For i As Integer = 1 To 100
            If Not IO.Directory.Exists("/proc/" & Pid) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Pid = 0
    End Sub

    ''' <summary>
    ''' Stops the service before deleting the folder, so the folder is removed only after the
    ''' process is gone.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
        IO.Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>One service for the protocol tests, that disables an account added to Administrators.</summary>
Public Class DefaultService
    Inherits StartedService
    Public Sub New()
        MyBase.New("gu_chkDoneAcc")
    End Sub
End Class

''' <summary>
''' The class fixture shares one DefaultService across all tests here, so these tests only send
''' requests and never change Store.
''' </summary>
Public Class ServiceProtocolTests
    Implements IClassFixture(Of DefaultService)
    Private ReadOnly service As StartedService
    Private Const Pass As String = StartedService.Pass

    Public Sub New(ByVal service As DefaultService)
        Me.service = service
    End Sub

    <Fact>
    Public Sub StartLoadsTheGroupSnapshotAndLogs()
        ' The snapshot joins groups with @, writing each as name*members. It matches the
        ' constructor's store without its ":disabled" line.
        Assert.Equal("Administrators*Administrator@Users*Administrator,alice,bob@Guests*Guest", IO.File.ReadAllText(IO.Path.Combine(service.Folder, "dat", "sysUsers.dat")).Trim())
        Dim log As String = IO.File.ReadAllText(IO.Directory.GetFiles(IO.Path.Combine(service.Folder, "log"))(0))
        Assert.Contains("系统用户数据初始化并加载完成。", log)
        Assert.Contains("系统用户数据加载完成。", log)
    End Sub

    <Fact>
    Public Sub HandshakeAnswersHello()
        ' A client that sends nothing holds neither the listener nor, once it closes, its socket.
        Using silent As New Net.Sockets.TcpClient("127.0.0.1", service.Port)
            ' The silent client stays connected while this handshake succeeds, which shows that an
            ' idle connection does not block the listener.
            Assert.StartsWith("1|QZ|你好！127.0.0.1:", service.Ask(Pass & "|QZ|Hello|QZ|x<End;>"))
        End Using
        ' Counts rows of /proc/net/tcp whose local address (field 1) ends in the port as four hex
        ' digits, and whose state (field 3) is 08. For example, port 40000 becomes ":9C40".
        Dim closeWait As Func(Of Integer) = Function() IO.File.ReadAllLines("/proc/net/tcp").Select(Function(line) line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)).Count(Function(fields) fields(1).EndsWith(":" & service.Port.ToString("X4")) AndAlso fields(3) = "08")
        For i As Integer = 1 To 50
            If closeWait() = 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(0, closeWait())
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        ' A long wrong prefix is refused before <End;>, a short one by the full check.
        Assert.Equal("0|QZ|拒绝连接，密码错误！", service.Ask(StrDup(32, "a") & "|QZ|Hello|QZ|x"))
        ' A short wrong prefix that ends with <End;> is refused by the full check.
        Assert.Equal("0|QZ|拒绝连接，密码错误！", service.Ask("abc|QZ|Hello|QZ|x<End;>"))
    End Sub

    <Fact>
    Public Sub MalformedAndUnknownCommandsAreAnswered()
        ' A request with too few |QZ| fields is answered with 0, and the request is echoed after a
        ' "1".
        Assert.Equal("0|QZ|参数命令不正确：1" & Pass & "|QZ|Hello<End;>", service.Ask(Pass & "|QZ|Hello<End;>"))
        Assert.StartsWith("1|QZ|系统错误，返回字符：Foo127.0.0.1:", service.Ask(Pass & "|QZ|Foo|QZ|x<End;>"))
    End Sub
End Class

Public Class ServiceWatchTests
    ''' <summary>
    ''' The True field asks the service to watch; the same request with False, as sent below, gets
    ''' the no-monitoring reply.
    ''' </summary>
    Private Const Ask As String = StartedService.Pass & "|QZ|True|QZA|x|QZ|x<End;>"

    <Fact>
    Public Sub WatchReportsGroupChangesAndSavesTheSnapshot()
        ' Each test here builds a fresh service, because it rewrites the store.
        Using service As New DefaultService()
            Assert.Equal("1|QZ|系统用户正常", service.Ask(Ask))
            Assert.Equal("1|QZ|无监控系统用户请求", service.Ask(StartedService.Pass & "|QZ|False|QZA|x|QZ|x<End;>"))
            service.Store = service.Store.Replace("Guests=Guest", "Guests=Guest" & vbLf & "Backup Operators=")
            ' Each reported change is a line that starts with "!" and ends with CRLF.
            Assert.Equal("1|QZ|!系统组[,Backup Operators,]被添加。" & vbCrLf, service.Ask(Ask))
            Assert.Contains("@Backup Operators*", IO.File.ReadAllText(IO.Path.Combine(service.Folder, "dat", "sysUsers.dat")))
            service.Store = service.Store.Replace("Guests=Guest" & vbLf, "")
            Assert.Equal("1|QZ|!系统组[,Guests,]被删除" & vbCrLf, service.Ask(Ask))
            Assert.Equal("1|QZ|系统用户正常", service.Ask(Ask))
            ' A member replaced in a group of the same size, the others reordered; in a protected group the new one is acted on.
            service.Store = service.Store.Replace("Users=Administrator,alice,bob", "Users=bob,carol,Administrator")
            ' From Administrator,alice,bob to bob,carol,Administrator, only alice→carol is
            ' reported; the reordering of the others is ignored.
            Assert.Equal("1|QZ|!系统组{Users}用户(,alice,)变更为(,carol,)" & vbCrLf, service.Ask(Ask))
            service.Store = service.Store.Replace("Administrators=Administrator", "Administrators=bob")
            Assert.Equal("1|QZ|!系统组{Administrators}的用户|Administrator|变更为(bob)" & vbCrLf & "!用户(bob)出现在保护组{Administrators}处于非保护用户，系统开启禁用帐号，已被禁用" & vbCrLf, service.Ask(Ask))
            Assert.Contains(":disabled=Guest,bob", service.Store)
        End Using
        ' Passing watch=False writes gu_chkUse=False, so even a True request gets the
        ' no-monitoring reply.
        Using service As New StartedService("gu_chkDoneAcc", False)
            Assert.Equal("1|QZ|无监控系统用户请求", service.Ask(Ask))
        End Using
    End Sub

    <Theory>
    <InlineData("gu_chkDel", "系统开启删除，帐号已被删除", "Administrators=Administrator" & vbLf & "Users=Administrator,alice" & vbLf & "Guests=Guest" & vbLf & ":disabled=Guest")>
    <InlineData("gu_chkGuests", "系统开启转移组，已被移至Guests组", "Administrators=Administrator" & vbLf & "Users=Administrator,alice,bob" & vbLf & "Guests=Guest,bob" & vbLf & ":disabled=Guest")>
    <InlineData("gu_chkDoneAcc", "系统开启禁用帐号，已被禁用", "Administrators=Administrator,bob" & vbLf & "Users=Administrator,alice,bob" & vbLf & "Guests=Guest" & vbLf & ":disabled=Guest,bob")>
    Public Sub UserAddedToProtectedGroupIsActedOn(ByVal action As String, ByVal said As String, ByVal store As String)
        ' Each row names one action key, its reply text, and the trimmed store expected after bob
        ' joins Administrators.
        Using service As New StartedService(action)
            service.Store = service.Store.Replace("Administrators=Administrator", "Administrators=Administrator,bob")
            Assert.Equal("1|QZ|!系统组{Administrators}添加用户(,bob,)" & vbCrLf & "!用户(bob)出现在保护组{Administrators}处于非保护用户，" & said & vbCrLf, service.Ask(Ask))
            Assert.Equal(store, service.Store.Trim())
        End Using
    End Sub

    <Fact>
    Public Sub StopEndsTheListener()
        Using service As New DefaultService()
            ' The pid is captured first because Stop resets it to 0.
            Dim pid As Integer = service.Pid
            service.Stop()
            Assert.False(IO.Directory.Exists("/proc/" & pid))
            Assert.False(IO.File.Exists(IO.Path.Combine(service.Folder, "svc.lock")))
            ' Once the service has stopped, connecting to its port is refused.
            Assert.Throws(Of Net.Sockets.SocketException)(Function() New Net.Sockets.TcpClient("127.0.0.1", service.Port))
        End Using
    End Sub
End Class
