''' <summary>
''' Stand-in for the Windows Service Control Manager, which Mono's ServiceController cannot reach
''' off Windows. Compiled into the control window there, in place of System.ServiceProcess. The
''' installed services are the lines "name=exe" of services.txt beside the program. Start runs the
''' exe with Debian's mono-service, whose lock file (the exe's name with .lock) holds its pid; Stop
''' sends that pid SIGTERM, so that the service's OnStop runs. As on Windows, Start throws while the
''' service runs and Stop while it doesn't.
''' </summary>
Namespace Global.System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
    End Enum

    Public Class ServiceController
        Private Shared ReadOnly Folder As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        Public Property ServiceName As String
        Private stopSent As Boolean
        Private cached As ServiceControllerStatus = 0

        ''' <summary>The installed services in the order of services.txt: name and exe.</summary>
        Private Shared Function Installed() As List(Of KeyValuePair(Of String, String))
            Dim services As New List(Of KeyValuePair(Of String, String))
            For Each line As String In IO.File.ReadAllLines(IO.Path.Combine(Folder, "services.txt"))
                If line.IndexOf("=") > 0 Then services.Add(New KeyValuePair(Of String, String)(line.Substring(0, line.IndexOf("=")).Trim(), line.Substring(line.IndexOf("=") + 1).Trim()))
            Next
            Return services
        End Function

        Public Shared Function GetServices() As ServiceController()
            Return Installed().Select(Function(service) New ServiceController With {.ServiceName = service.Key}).ToArray()
        End Function

        Private Function Exe() As String
            For Each service As KeyValuePair(Of String, String) In Installed()
                If String.Equals(service.Key, ServiceName, StringComparison.OrdinalIgnoreCase) Then Return IO.Path.Combine(Folder, service.Value)
            Next
            Throw New InvalidOperationException("Service " & ServiceName & " was not found.")
        End Function

        ''' <summary>The pid in the lock file while that process lives, else 0.</summary>
        Private Function Pid() As Integer
            Dim lockFile As String = IO.Path.ChangeExtension(Exe(), ".lock")
            If Not IO.File.Exists(lockFile) Then Return 0
            Dim id As Integer = CInt(Val(IO.File.ReadAllText(lockFile)))
            If id > 0 AndAlso IO.Directory.Exists("/proc/" & id) Then Return id
            Return 0
        End Function

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                If cached = 0 Then
                    If Pid() = 0 Then
                        stopSent = False
                        cached = ServiceControllerStatus.Stopped
                    ElseIf stopSent Then
                        cached = ServiceControllerStatus.StopPending
                    Else
                        cached = ServiceControllerStatus.Running
                    End If
                End If
                Return cached
            End Get
        End Property

        Public Sub Refresh()
            cached = 0
        End Sub

        Public Sub Start()
            Dim lockFile As String = IO.Path.ChangeExtension(Exe(), ".lock")
            If Pid() <> 0 Then Throw New InvalidOperationException("Service " & ServiceName & " is already running.")
            ' mono-service refuses to start while a lock file is left from a process that has ended.
            IO.File.Delete(lockFile)
            Dim run As New ProcessStartInfo("mono-service", "-l:" & lockFile & " -d:" & Folder & " " & Exe()) With {.UseShellExecute = False}
            run.EnvironmentVariables("MONO_IOMAP") = "all"
            Process.Start(run).WaitForExit()
        End Sub

        Public Sub [Stop]()
            Dim id As Integer = Pid()
            If id = 0 Then Throw New InvalidOperationException("Service " & ServiceName & " is not started.")
            Process.Start("kill", "-TERM " & id).WaitForExit()
            stopSent = True
        End Sub
    End Class
End Namespace
