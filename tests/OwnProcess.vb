<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a scenario in a process of its own, "mono QzMacTests.exe class method" in the test folder:
''' there Application.StartupPath and the entry assembly are that folder, as the programs expect,
''' the forms have one thread, and an End ends that process only. Also the helpers that drive
''' the forms.
''' </summary>
Public Module OwnProcess
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    Public Function Main(ByVal args() As String) As Integer
        Try
            GetType(OwnProcess).Assembly.GetType("QzMacTests." & args(0)).GetMethod(args(1)).Invoke(Nothing, Nothing)
            ' Mono's tray icon fails in a finalizer run at the process's exit; run them before.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Return 0
        Catch ex As Reflection.TargetInvocationException
            Console.Error.WriteLine(ex.InnerException.ToString())
            Return 1
        End Try
    End Function

    ''' <summary>Fails with the scenario's failure; passes when it ran through or ended the process itself.</summary>
    Public Sub Run(ByVal className As String, ByVal method As String)
        Dim start As New ProcessStartInfo("mono", IO.Path.Combine(Folder, "QzMacTests.exe") & " " & className & " " & method) With {.UseShellExecute = False, .RedirectStandardError = True, .WorkingDirectory = Folder}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using child As Process = Process.Start(start)
            Dim failure As Threading.Tasks.Task(Of String) = child.StandardError.ReadToEndAsync()
            If Not child.WaitForExit(60000) Then child.Kill()
            child.WaitForExit()
            Assert.True(child.ExitCode = 0, failure.Result)
        End Using
    End Sub

    ''' <summary>A Friend control or field of a form.</summary>
    Public Function Member(ByVal form As Object, ByVal name As String) As Object
        Return form.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form, Nothing)
    End Function

    ''' <summary>Pumps the window messages until the condition holds, for 30 seconds at most.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(30)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Runs the action, closes the message box that it shows and returns its text.</summary>
    Public Function AnswerMessageBox(ByVal action As Action) As String
        Dim said As String = Nothing
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each open As Form In Application.OpenForms
                                            If open.GetType().Name = "MessageBoxForm" Then
                                                said = If(CStr(open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(open)), "")
                                                open.Close()
                                                Exit For
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
        Return said
    End Function
End Module
