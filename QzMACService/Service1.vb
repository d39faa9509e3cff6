Imports System.Text
Imports System.ServiceProcess
Imports System.Net.Sockets
Imports System.Net
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Service1
    Inherits System.ServiceProcess.ServiceBase
    ''' <summary>
    ''' Listening socket, created and bound by Listen on the worker thread; AcceptCallback gets the
    ''' same socket back through the async state instead of reading this field.
    ''' </summary>
    Private listener As System.Net.Sockets.Socket
    ''' <summary>
    ''' Set to True only by Listen, once the socket is bound and listening.
    ''' </summary>
    Private IsRun As Boolean = False
    Private myThread As Threading.Thread
    ''' <summary>
    ''' INI reader used by Loadini to fill the configuration string fields declared further down.
    ''' </summary>
    Private iniSet As CIniAccess = New CIniAccess
#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Private sys As RegistrationUtils = New RegistrationUtils()
    ''' <summary>
    ''' sysUsers holds the last stored snapshot of local groups and members. gSysUsers holds the
    ''' latest live snapshot read for a check request. Both use the "Group*user1,user2@Group2*..."
    ''' format that GetUserDat builds.
    ''' </summary>
    Public sysUsers As String, gSysUsers As String

    'UserService overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base ServiceBase cleanup runs even if disposing the designer
        ' components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase
        ' The process hosts a single service instance.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New Service1}
        ' Hands control to the Service Control Manager and blocks until the service stops; OnStart
        ' and OnStop are called from there.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)

    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CanPauseAndContinue = True
        Me.CanShutdown = True
        Me.ServiceName = "QzMacService"
    End Sub

#End Region
    ''' <summary>
    ''' Shared signal that paces the accept loop in Listen. It is reset before each BeginAccept and
    ''' set by AcceptCallback (and also by SendCallback), which releases the loop to post the next
    ''' accept.
    ''' </summary>
    Public Shared allDone As ManualResetEvent = New ManualResetEvent(False)

    ''' <summary>
    ''' Startup order matters: Loadini must fill txtPort and txtPass before the listener thread
    ''' reads them.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        ' 在此添加代码以启动服务。此方法在服务接收到标准启动命令时发生
        ' ，或在操作系统负载时自动启动。
        Loadini()
        ' Listening runs on its own thread because Listen loops forever and OnStart has to return
        ' to the Service Control Manager quickly.
        myThread = New Threading.Thread(AddressOf Listen)
        myThread.Start()
        ' Reloads the snapshot that Loadini already loaded, so the user data file is read, and
        ' logged, twice at startup.
        sysUsers = LoadUserDat()
    End Sub
    ''' <summary>
    ''' Appends to one log file per day, named from the current date as yyyyMMdd.log, in the log
    ''' folder under the executable's directory.
    ''' </summary>
    Private Sub WriteLog(ByVal strMsg As String)
        sys.WriteLog(strMsg, True, AppPath() & "log\" & DateTime.Now.ToString("yyyyMMdd") & ".log")
    End Sub

    ''' <summary>
    ''' Stopping only aborts the accept-loop thread; connections already being handled by async
    ''' callbacks are not touched here.
    ''' </summary>
    Protected Overrides Sub OnStop()
        ' 在此添加终止服务所需的关闭代码。
        myThread.Abort()
    End Sub
    '获取当前执行目录函数加"\"
    Public Function AppPath() As String
        ' Full path of the entry executable.
        Dim myapp As String = System.Reflection.Assembly.GetEntryAssembly.Location
        ' Splits the path on the directory separator so that the last element is the file name.
        Dim mypath As Array = Split(myapp, IO.Path.DirectorySeparatorChar)
        ' Cuts the file name off the end and keeps the trailing separator. For example,
        ' "C:\svc\QzMAC.exe" minus the 9 characters of "QzMAC.exe" gives "C:\svc\".
        myapp = Left(myapp, Len(myapp) - Len(mypath(UBound(mypath))))
        Return myapp
    End Function
    ''' <summary>
    ''' Accept loop. It binds to all IPv4 interfaces on the configured port, then posts one
    ''' asynchronous accept at a time and waits on allDone until a callback signals before posting
    ''' the next.
    ''' </summary>
    Public Sub Listen()
        ' txtPort is a string from the INI file and is converted implicitly to the integer port
        ' here.
        Dim remoteEndPoint As IPEndPoint = New IPEndPoint(IPAddress.Parse("0.0.0.0"), txtPort)
        listener = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        listener.Bind(remoteEndPoint)
        ' Allows up to 10000 pending connections in the queue.
        listener.Listen(10000)
        IsRun = True
        ' The loop only ends when the thread is aborted in OnStop.
        While True
            allDone.Reset()
            listener.BeginAccept(New AsyncCallback(AddressOf AcceptCallback), listener)
            allDone.WaitOne()
        End While
    End Sub
    ''' <summary>
    ''' Completes one accept and starts reading from the new client. Signalling allDone first lets
    ''' Listen post the next accept while this client is handled.
    ''' </summary>
    Public Sub AcceptCallback(ByVal ar As System.IAsyncResult)
        Dim listener As Socket = CType(ar.AsyncState, Socket)
        '允许线程接受下一个连接
        allDone.Set()
        '创建一个socket处理对象
        Dim workSocket As Socket = listener.EndAccept(ar)
        ' Per-connection state: the client socket, the receive buffer and a StringBuilder that
        ' accumulates text across reads.
        Dim state As New StateObject
        state.workSocket = workSocket
        '开始从客户端接受数据。缓存buffer的大小是10.
        workSocket.BeginReceive(state.buffer, 0, StateObject.BufferSize, SocketFlags.None, New AsyncCallback(AddressOf ReadCallback), state)
    End Sub
    ''' <summary>
    ''' Receive handler. It accumulates decoded text until the "&lt;End;&gt;" terminator arrives,
    ''' checks the password, parses "pass|QZ|command|QZ|param", and sends exactly one reply;
    ''' SendCallback then closes the connection.
    ''' </summary>
    Public Sub ReadCallback(ByVal ar As System.IAsyncResult)
        ' Under On Error Resume Next, runtime errors do not throw. The EndReceive failure is
        ' detected through Err.Number just below.
        On Error Resume Next
        Err.Clear()
        Dim content As String = String.Empty
        Dim state As StateObject = CType(ar.AsyncState, StateObject)
        Dim handler As Socket = state.workSocket
        ' 读取数据
        Dim bytesRead As Integer = handler.EndReceive(ar)
        ' A failed receive, such as a reset by the client, closes the socket and ends this
        ' connection.
        If Err.Number <> 0 Then
            handler.Close()
            Exit Sub
        End If
        Dim Send_str As String = "" '给客户端发送的数据
        ' Zero bytes means the client closed its side, which is handled by the Else branch at the
        ' end.
        If bytesRead > 0 Then
            '将数据存进stateObject 的stringbuilder 中.
            state.sb.Append(Encoding.Default.GetString(state.buffer, 0, bytesRead))
            '从stringbuilder中获取数据
            content = state.sb.ToString()
            ' Every valid request must start with the configured password followed by the "|QZ|"
            ' separator.
            Dim passPrefix As String = txtPass & "|QZ|"
            ' Early rejection while the request is still incomplete. With password "abc", the
            ' prefix is "abc|QZ|" (7 characters), so a partial "xyz|QZ|He" is refused at once,
            ' while anything shorter than 7 characters waits for more data.
            If content.IndexOf("<End;>") <= -1 AndAlso content.Length >= passPrefix.Length AndAlso Not content.StartsWith(passPrefix, StringComparison.Ordinal) Then
                Send_str = "0|QZ|拒绝连接，密码错误！"
                Send(handler, Send_str)
                Exit Sub
            End If
            ' Only a complete request, one containing the terminator, is parsed. The terminator
            ' stays at the end of the third field.
            If content.IndexOf("<End;>") > -1 Then '检查数据是否在结尾
                '开始对数据进行命令分解
                Dim command As Array = Split(content, "|QZ|")
                ' Any other number of "|QZ|" separators is refused, and the reply echoes the count
                ' and the raw request.
                If UBound(command) <> 2 Then '检查命令的参数文法是否正确
                    Send_str = "0|QZ|参数命令不正确：" & UBound(command) & content
                    Send(handler, Send_str)
                    Exit Sub
                End If
                Dim oPass, oCommand, oPara As String
                Dim arrayUsernames As Array
                oPass = command(0)      '提取密码部分
                oCommand = command(1)   '提取命令部分
                oPara = command(2)      '提取参数部分
                ' Exact password comparison on the parsed first field, which also covers requests
                ' that arrived in a single read.
                If oPass <> txtPass Then
                    Send_str = "0|QZ|拒绝连接，密码错误！"
                    Send(handler, Send_str)
                    Exit Sub
                End If
                '对于有参数的命令，开始分析命令的对象列表部分，
                '在处理那些服务的时候，使用符号分割从服务列表中分离开
                If oPara.IndexOf(",") > -1 Then
                    arrayUsernames = Split(oPara, ",")
                End If
                ' The command field selects the action. Only "Hello" is matched by name;
                ' everything else goes through the "|QZA|" check.
                Select Case command(1)
                    Case "Hello"        '握手,测试命令
                        Send_str = "1|QZ|你好！" & handler.RemoteEndPoint.ToString
                        Send(handler, Send_str)
                        Exit Select
                    Case Else
                        ' "|QZA|" is not split by "|QZ|" because an "A" follows the "Z". So a
                        ' command such as "True|QZA|x" arrives intact and is split here.
                        If command(1).ToString.IndexOf("|QZA|") > -1 Then
                            Dim arrayValue As Array
                            arrayValue = Split(command(1), "|QZA|")
                            ' The user comparison runs only when group monitoring is enabled in
                            ' the INI file ("True") and the client's first value is "True";
                            ' otherwise the reply says there is no monitoring request.
                            If gu_chkUse = "True" Then
                                If arrayValue(0) = "True" Then
                                    ' Reads the current live groups and members through ADSI,
                                    ' which can take a while on this I/O thread.
                                    gSysUsers = GetUserDat()
                                    ' Only a change triggers the detailed diff. That diff can also
                                    ' delete, move or disable accounts through DoneUserCha.
                                    If gSysUsers <> sysUsers Then
                                        Send_str = "1|QZ|" & chkSysUser(sysUsers, gSysUsers)
                                        ' Persists the new snapshot, so the same change is not
                                        ' reported again after a restart.
                                        sys.writetext(AppPath() & "dat\sysUsers.dat", 2, gSysUsers)
                                        ' Later requests compare against this snapshot.
                                        sysUsers = gSysUsers
                                    Else
                                        Send_str = "1|QZ|系统用户正常"
                                    End If
                                Else
                                    Send_str = "1|QZ|无监控系统用户请求"
                                End If
                            Else
                                Send_str = "1|QZ|无监控系统用户请求"
                            End If
                            Send(handler, Send_str)
                        Else
                            ' Unknown commands are echoed back together with the client's
                            ' endpoint.
                            Send_str = "1|QZ|系统错误，返回字符：" + command(1) + handler.RemoteEndPoint.ToString
                            Send(handler, Send_str)
                        End If
                End Select
            Else
                ' No terminator yet: another read is posted on the same state, so the
                ' StringBuilder keeps growing across reads.
                handler.BeginReceive(state.buffer, 0, StateObject.BufferSize, SocketFlags.None, New AsyncCallback(AddressOf ReadCallback), state)
            End If
        Else
            ' The client closed its side before sending a complete request.
            handler.Close()
        End If
    End Sub
    ''' <summary>
    ''' Encodes the reply with the system default encoding, the same one used to decode requests,
    ''' and sends it asynchronously; SendCallback ends the connection.
    ''' </summary>
    Private Sub Send(ByVal handler As Socket, ByVal data As String)
        '将数据转换成一个字节数组
        Dim byteData() As Byte = Encoding.Default.GetBytes(data)
        '开始将数据传送给客户端
        handler.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, New AsyncCallback(AddressOf SendCallback), handler)
    End Sub
    ''' <summary>
    ''' Completes the send and then shuts down and closes the socket, so every connection carries
    ''' exactly one reply.
    ''' </summary>
    Private Sub SendCallback(ByVal ar As System.IAsyncResult)
        '从状态中取回handler socket 对象
        Dim handler As Socket = CType(ar.AsyncState, Socket)
        '完成数据传送
        Dim bytesSent As Integer = handler.EndSend(ar)
        '关闭连接
        handler.Shutdown(SocketShutdown.Both)
        ' Setting allDone here releases the accept loop too, in the same way AcceptCallback does.
        handler.Close()
        '允许线程开始执行
        allDone.Set()
    End Sub

    ''' <summary>
    ''' Configuration values loaded by Loadini, all kept as raw strings. Check boxes are compared
    ''' against the text "True" rather than parsed as Booleans.
    ''' </summary>
    Dim txtPass, txtPort, chkLog, txtUser, txtUserPass As String
    Dim gu_chkDel, gu_chkDoneAcc, gu_chkGuests, gu_chkUse, gu_txtUsers As String
    Dim iis_chkUse, iis_chkAdd As String
    Dim sys_chkUse, sys_chkAddStart, sys_chkTsc As String
    ''' <summary>
    ''' Reads the stored user snapshot and all settings from QzSys.ini next to the executable. It
    ''' must run before Listen because the port and password come from here.
    ''' </summary>
    Private Sub Loadini()
        Dim inifile As String = AppPath() & "QzSys.ini"
        sysUsers = LoadUserDat()
        txtPass = iniSet.INIRead(inifile, "System", "Pass")
        txtPort = iniSet.INIRead(inifile, "System", "Port")
        chkLog = iniSet.INIRead(inifile, "System", "chkLog")
        txtUser = iniSet.INIRead(inifile, "Web", "User")
        txtUserPass = iniSet.INIRead(inifile, "Web", "Pass")

        gu_chkDel = iniSet.INIRead(inifile, "MacGroupUser", "gu_chkDel")
        gu_chkDoneAcc = iniSet.INIRead(inifile, "MacGroupUser", "gu_chkDoneAcc")
        gu_chkGuests = iniSet.INIRead(inifile, "MacGroupUser", "gu_chkGuests")
        gu_chkUse = iniSet.INIRead(inifile, "MacGroupUser", "gu_chkUse")
        gu_chkDel = iniSet.INIRead(inifile, "MacGroupUser", "gu_chkDel")
        gu_txtUsers = iniSet.INIRead(inifile, "MacGroupUser", "gu_txtUsers")

        iis_chkUse = iniSet.INIRead(inifile, "MacIIS", "iis_chkUse")
        iis_chkAdd = iniSet.INIRead(inifile, "MacIIS", "iis_chkAdd")

        sys_chkUse = iniSet.INIRead(inifile, "MacSYS", "sys_chkUse")
        sys_chkAddStart = iniSet.INIRead(inifile, "MacSYS", "sys_chkAddStart")
        sys_chkTsc = iniSet.INIRead(inifile, "MacSYS", "sys_chkTsc")
    End Sub
    ''' <summary>
    ''' Builds a live snapshot of local groups through ADSI as "Group*member1,member2@Group2*...". A
    ''' group with no members still appears, as "Group*".
    ''' </summary>
    Private Function GetUserDat() As String
        Dim objParent As Object = GetObject("WinNT://" + sys.GetPcName() + ",computer")
        GetUserDat = ""
        Dim objAccount, objMember As Object, strGroup, strMember, strAccount As String
        Dim typeList(0) As String, objGroup As Object
        typeList(0) = "Group"
        strMember = ""
        ' Restricts enumeration of the computer object to Group children.
        objParent.filter = typeList
        For Each objGroup In objParent
            If objGroup.[Class] = "Group" Then
                strGroup = objGroup.name
                ' Binds to each group by name to enumerate its members.
                Dim objGroup2 As Object = GetObject("WinNT://" + sys.GetPcName() + "/" + strGroup)
                strAccount = ""
                objMember = objGroup2.members
                objGroup2 = Nothing
                For Each objAccount In objMember
                    strAccount = strAccount + objAccount.name + ","
                Next
                ' Drops the trailing comma left by the member loop.
                If strAccount.Length > 0 Then
                    strAccount = strAccount.Remove(strAccount.Length - 1, 1)
                End If
                ' Appends even when strAccount is empty, so empty groups keep their place in the
                ' snapshot.
                strMember = strMember & strGroup & "*" & strAccount & "@"
            End If
        Next objGroup
        ' Drops the trailing "@" after the last group.
        If strMember.Length > 0 Then
            strMember = strMember.Remove(strMember.Length - 1, 1)
        End If
        Return strMember
    End Function
    ''' <summary>
    ''' Returns the stored snapshot, building and saving a fresh one from live data when the file
    ''' content is too short to be real data.
    ''' </summary>
    Private Function LoadUserDat() As String
        WriteLog("准备加载用户数据...")
        Dim userStr As String = sys.readtext(AppPath() & "\dat\sysUsers.dat")
        ' Three characters or fewer is treated as uninitialized; the live snapshot is saved and
        ' returned as the baseline.
        If userStr.Length <= 3 Then
            WriteLog("未初始化或未找到系统用户数据，正在初始化...")
            userStr = GetUserDat()
            sys.writetext(AppPath() & "dat\sysUsers.dat", 2, userStr)
            WriteLog("系统用户数据初始化并加载完成。")
            Return userStr
        End If
        ' Removes line breaks so that the stored text compares equal to the single-line string
        ' GetUserDat produces.
        userStr = Replace(userStr, Environment.NewLine, "", 1, -1, CompareMethod.Binary)
        WriteLog("系统用户数据加载完成。")
        Return userStr
    End Function
    ''' <summary>
    ''' Adds a local user to a local group via ADSI and returns False on any exception rather than
    ''' throwing.
    ''' </summary>
    Private Function GroupAddUser(ByVal GroupName As String, ByVal UserName As String) As Boolean
        Try
            Dim ADGroup As Object = GetObject("WinNt://" + sys.GetPcName() + "/" + GroupName + ",group")
            ADGroup.Add("WinNT://" + sys.GetPcName() + "/" + UserName + ",user")
            ADGroup = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes a local user account through the computer object and returns False on any failure.
    ''' </summary>
    Private Function DelsysUser(ByVal UserName As String) As Boolean
        Try
            Dim ADUser As Object = GetObject("WinNT://" + sys.GetPcName())
            ADUser.DELETE("user", UserName) '删除帐户的命令
            ADUser = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a new flag value to the account and reports success or failure without throwing.
    ''' </summary>
    Private Function DisableUser(ByVal UserName As String) As Boolean
        Try
            Dim ADUser As Object = GetObject("WinNT://" + sys.GetPcName() + "/" + UserName + ",user")
            ' Sets the account's UserFlags to the value 2 and commits it with setinfo, because
            ' ADSI property changes are cached until setinfo.
            ADUser.UserFlags = 2
            ADUser.setinfo()
            ADUser = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes a local user from a local group and returns False on any failure.
    ''' </summary>
    Private Function GroupRemoveUser(ByVal GroupName As String, ByVal UserName As String) As Boolean
        Try
            Dim ADGroup As Object = GetObject("WinNT://" + sys.GetPcName() + "/" + GroupName + ",group")
            ADGroup.Remove("WinNT://" + sys.GetPcName() + "/" + UserName + ",user")
            ADGroup = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares the old snapshot (userStr1) with the new one (userStr2). It returns a report of
    ''' group additions, removals and replacements, then of member changes, and calls DoneUserCha
    ''' for newly seen members.
    ''' </summary>
    Private Function chkSysUser(ByVal userStr1 As String, ByVal userStr2 As String) As String
        ' Identical snapshots short-circuit, and no actions are taken.
        If (userStr1 = userStr2) Then Return "系统用户正常"
        Dim tmpArray1, tmpArray2, tmpArray3, tmpArray4 As Array
        tmpArray1 = Split(userStr1, "@")
        tmpArray2 = Split(userStr2, "@")
        chkSysUser = ""
        ' More groups in the new snapshot: each new group name is searched as ",name," in the
        ' comma-wrapped list of old names. For example, old ",A,B," with new group C gives ",C,"
        ' not found, so C is reported as added.
        If (UBound(tmpArray1) < UBound(tmpArray2)) Then
            WriteLog("发现异常")
            Dim userStr1Final As String = ""
            For j = 0 To UBound(tmpArray1)
                tmpArray3 = Split(tmpArray1(j).ToString(), "*")
                userStr1Final += tmpArray3(0) & ","
            Next
            ' The leading comma makes every name bounded by commas on both sides, so that "Admin"
            ' does not match inside "Admins".
            userStr1Final = "," & userStr1Final
            For k = 0 To UBound(tmpArray2)
                tmpArray3 = Split(tmpArray2(k), "*")
                Dim groupName As String = "," & tmpArray3(0) & ","
                If userStr1Final.IndexOf(groupName) <= -1 Then
                    chkSysUser += "!系统组[" & groupName & "]被添加。" & vbCrLf
                End If
            Next
        End If
        ' Fewer groups in the new snapshot: the same lookup runs in reverse to report removed
        ' groups.
        If (UBound(tmpArray1) > UBound(tmpArray2)) Then
            Dim userStr2Final As String = ""
            For k = 0 To UBound(tmpArray2)
                tmpArray3 = Split(tmpArray2(k).ToString(), "*")
                userStr2Final += tmpArray3(0) & ","
            Next
            userStr2Final = "," & userStr2Final
            For j = 0 To UBound(tmpArray1)
                tmpArray3 = Split(tmpArray1(j), "*")
                Dim groupName As String = "," & tmpArray3(0) & ","
                If userStr2Final.IndexOf(groupName) <= -1 Then
                    chkSysUser += "!系统组[" & groupName & "]被删除" & vbCrLf
                End If
            Next
        End If
        ' Same number of groups: this checks whether any names were swapped.
        If (UBound(tmpArray1) = UBound(tmpArray2)) Then
            Dim userStr1Final As String = ""
            For j = 0 To UBound(tmpArray1)
                tmpArray3 = Split(tmpArray1(j).ToString(), "*")
                userStr1Final += tmpArray3(0) & ","
            Next
            userStr1Final = "," & userStr1Final
            Dim userStr1H As String = userStr1Final
            Dim userStr2H As String = ""

            For j = 0 To UBound(tmpArray2)
                tmpArray3 = Split(tmpArray2(j), "*")
                Dim groupName As String = "," & tmpArray3(0) & ","
                ' Strips from userStr1H every old name that still exists. For example, old ",A,B,"
                ' and new A,C leave ",B,".
                If userStr1Final.IndexOf(groupName) > -1 Then
                    userStr1H = Replace(userStr1H, groupName, ",", 1, -1, CompareMethod.Binary)
                End If
            Next
            ' Any leftover name means a group was replaced. New names absent from the old list are
            ' collected (",C," in the example), and "B changed to C" is reported.
            If userStr1H <> "," Then
                For j = 0 To UBound(tmpArray2)
                    tmpArray3 = Split(tmpArray2(j), "*")
                    Dim userStr2tmp As String = "," & tmpArray3(0) & ","

                    If userStr1Final.IndexOf(userStr2tmp) <= -1 Then
                        userStr2H += userStr2tmp
                    End If
                Next
                ' Collapses the doubled commas that appear where consecutive ",name," pieces are
                ' joined.
                userStr2H = Replace(userStr2H, ",,", ",", 1, -1, CompareMethod.Binary)
                chkSysUser += "!系统组[" & userStr1H & "]被变更为[" & userStr2H & "]" & vbCrLf
            End If
        End If
        ' Member comparison: for every pair of groups with the same name whose member strings
        ' differ.
        For j = 0 To UBound(tmpArray1)
            tmpArray3 = Split(tmpArray1(j), "*")
            Dim userTmp2 As String = tmpArray3(1)
            For k = 0 To UBound(tmpArray2)
                tmpArray4 = Split(tmpArray2(k), "*")
                Dim userStrTmp4 As String = tmpArray4(1)
                ' Groups present in only one snapshot are skipped here, because they have no
                ' partner with the same name.
                If (tmpArray3(0) = tmpArray4(0) AndAlso userTmp2 <> userStrTmp4) Then
                    ' The old member list holds several users: the lists are compared by count.
                    If userTmp2.IndexOf(",") > -1 Then
                        Dim userTmpUsers1, userTmpUsers2 As Array
                        Dim groupUsers1, groupUsers2 As String
                        groupUsers1 = "," & userTmp2 & ","
                        groupUsers2 = "," & userStrTmp4 & ","
                        userTmpUsers1 = Split(userTmp2, ",") : userTmpUsers2 = Split(userStrTmp4, ",")
                        ' More users now: each new user missing from the comma-wrapped old list is
                        ' reported and handed to DoneUserCha individually.
                        If UBound(userTmpUsers1) < UBound(userTmpUsers2) Then
                            For i = 0 To UBound(userTmpUsers2)
                                If groupUsers1.IndexOf("," + userTmpUsers2(i) + ",") <= -1 Then
                                    chkSysUser += "!系统组{" & tmpArray3(0) & "}新加用户(," & userTmpUsers2(i) & ",)" & vbCrLf
                                    chkSysUser += DoneUserCha(tmpArray3(0), userTmpUsers2(i))
                                End If
                            Next
                        End If
                        ' Fewer users now: missing users are only reported, and no action is
                        ' taken.
                        If UBound(userTmpUsers1) > UBound(userTmpUsers2) Then
                            For i = 0 To UBound(userTmpUsers1)
                                If groupUsers2.IndexOf("," + userTmpUsers1(i) + ",") <= -1 Then
                                    chkSysUser += "!系统组{" & tmpArray3(0) & "}删除用户(," & userTmpUsers1(i) & ",)" & vbCrLf
                                End If
                            Next
                        End If
                        ' Same count: groupUsers1 ends up holding the old users that are gone, and
                        ' groupUsers2 the new users that are absent from the old list. For
                        ' example, old "a,b" and new "a,c" give ",b," and ",c,".
                        If (UBound(userTmpUsers1) = UBound(userTmpUsers2)) Then
                            groupUsers2 = ""
                            For i = 0 To UBound(userTmpUsers1)
                                If ("," & userStrTmp4 & ",").IndexOf("," + userTmpUsers1(i) + ",") > -1 Then
                                    groupUsers1 = Replace(groupUsers1, "," + userTmpUsers1(i) + ",", ",", 1, -1, CompareMethod.Binary)
                                End If
                                If ("," & userTmp2 & ",").IndexOf("," + userTmpUsers2(i) + ",") <= -1 Then
                                    groupUsers2 += userTmpUsers2(i) & ","
                                End If
                            Next
                            groupUsers2 = "," & groupUsers2
                            ' A change is reported, and actions taken on the new users, only when
                            ' some old user disappeared.
                            If groupUsers1 <> "," Then
                                chkSysUser += "!系统组{" & tmpArray3(0) & "}用户(" & groupUsers1 & ")变更为(" & groupUsers2 & ")" & vbCrLf
                                chkSysUser += DoneUserCha(tmpArray3(0), groupUsers2)
                            End If
                        End If
                    Else
                        ' The old member list was empty, so every current member counts as added
                        ' and is acted on.
                        If userTmp2 = "" Then
                            chkSysUser += "!系统组{" & tmpArray3(0) & "}添加用户|" & userStrTmp4 & "|" & vbCrLf
                            chkSysUser += DoneUserCha(tmpArray3(0), userStrTmp4)
                        End If
                        ' The new member list is empty: the single old user is reported as
                        ' removed, with no action.
                        If userStrTmp4 = "" Then
                            chkSysUser += "!系统组{" & tmpArray3(0) & "}删除用户|" & userTmp2 & "|" & vbCrLf
                        End If
                        If Not userTmp2 = "" And Not userStrTmp4 = "" Then
                            ' The single old user is still present: the remaining users are the
                            ' added ones. For example, old "bob" and new "bob,eve" give
                            ' ",bob,eve," and then ",eve,".
                            If ("," & userStrTmp4 & ",").IndexOf("," & userTmp2 & ",") > -1 Then
                                Dim addedUsers = userStrTmp4
                                addedUsers = "," & addedUsers & ","
                                addedUsers = Replace(addedUsers, "," & userTmp2 & ",", ",", 1, -1, CompareMethod.Binary)
                                chkSysUser += "!系统组{" & tmpArray3(0) & "}添加用户(" & addedUsers & ")" & vbCrLf
                                chkSysUser += DoneUserCha(tmpArray3(0), addedUsers)
                            Else
                                ' The single old user was replaced: the whole new list is reported
                                ' and acted on.
                                chkSysUser += "!系统组{" & tmpArray3(0) & "}的用户|" & userTmp2 & "|变更为(" & userStrTmp4 & ")" & vbCrLf
                                chkSysUser += DoneUserCha(tmpArray3(0), userStrTmp4)
                            End If
                        End If
                    End If
                End If
            Next
        Next
    End Function

    '对不安全用户的操作
    Public Function DoneUserCha(ByVal GroupName As String, ByVal UnSafeUsers As String)
        ' Applies the enabled responses (delete, move to Guests, disable) to each user newly found
        ' in GroupName, but only when that group is listed in gu_txtUsers. It returns the
        ' concatenated messages for the actions that succeeded.
        DoneUserCha = ""
        ' Nothing is done unless at least one of the three action switches is "True" and a group
        ' list is configured.
        If gu_chkDel = "True" Or gu_chkGuests = "True" Or gu_chkDoneAcc = "True" Then
            If gu_txtUsers <> "" Then
                Dim SafeUserStr As String = ""
                ' The group list is "@"-separated; a list without any "@" is ignored entirely.
                If gu_txtUsers.IndexOf("@") > -1 Then
                    Dim Members() As String = Split(gu_txtUsers, "@")
                    WriteLog(UBound(Members))
                    ' Stops before the last element. For example, "Administrators@" splits into
                    ' "Administrators" and an empty string, and only the first is checked.
                    For k = 0 To UBound(Members) - 1
                        If Members(k) = GroupName Then
                            SafeUserStr = UnSafeUsers
                            ' Callers pass comma-wrapped lists such as ",eve,". Splitting gives
                            ' empty entries at the ends, which are skipped below.
                            If SafeUserStr.IndexOf(",") > -1 Then
                                Dim Users() As String = Split(SafeUserStr, ",")
                                For j = 0 To UBound(Users)
                                    ' Actions run in a fixed order: delete, then move, then
                                    ' disable. Each message is added only if its own call
                                    ' succeeded.
                                    If Users(j) <> "" Then
                                        '系统开启删除
                                        If gu_chkDel = "True" Then
                                            If DelsysUser(Users(j)) Then
                                                DoneUserCha = DoneUserCha & "!用户(" & Users(j) & ")出现在保护组{" & GroupName & "}处于非保护用户，系统开启删除，帐号已被删除" & vbCrLf
                                            End If
                                        End If
                                        '系统开启转移组
                                        If gu_chkGuests = "True" Then
                                            ' The account is added to Guests only after it has
                                            ' been removed from the group.
                                            If GroupRemoveUser(GroupName, Users(j)) Then
                                                GroupAddUser("Guests", Users(j))
                                                DoneUserCha = DoneUserCha & "!用户(" & Users(j) & ")出现在保护组{" & GroupName & "}处于非保护用户，系统开启转移组，已被移至Guests组" & vbCrLf
                                            End If
                                        End If
                                        '系统开启禁用帐号
                                        If gu_chkDoneAcc = "True" Then
                                            If DisableUser(Users(j)) Then
                                                DoneUserCha = DoneUserCha & "!用户(" & Users(j) & ")出现在保护组{" & GroupName & "}处于非保护用户，系统开启禁用帐号，已被禁用" & vbCrLf
                                            End If
                                        End If
                                    End If
                                Next
                            ElseIf SafeUserStr <> "" Then
                                '系统开启删除
                                If gu_chkDel = "True" Then
                                    ' Single-user form of the same three actions, for a list
                                    ' without commas.
                                    If DelsysUser(SafeUserStr) Then
                                        DoneUserCha = DoneUserCha & "!用户(" + SafeUserStr + ")出现在保护组{" + GroupName + "}处于非保护用户，系统开启删除，帐号已被删除" + vbCrLf
                                    End If
                                End If
                                '系统开启转移组
                                If gu_chkGuests = "True" Then
                                    If GroupRemoveUser(GroupName, SafeUserStr) Then
                                        GroupAddUser("Guests", SafeUserStr)
                                        DoneUserCha = DoneUserCha & "!用户(" + SafeUserStr + ")出现在保护组{" + GroupName + "}处于非保护用户，系统开启转移组，已被移至Guests组" + vbCrLf
                                    End If
                                End If
                                '系统开启禁用帐号
                                If gu_chkDoneAcc = "True" Then
                                    If DisableUser(SafeUserStr) Then
                                        DoneUserCha = DoneUserCha & "!用户(" + SafeUserStr + ")出现在保护组{" + GroupName + "}处于非保护用户，系统开启禁用帐号，已被禁用" + vbCrLf
                                    End If
                                End If

                            End If

                        End If
                    Next
                End If
            End If

        End If
    End Function
End Class
