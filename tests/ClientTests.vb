''' <summary>
''' Tests of the client's menu, settings form, registration check and Idea cipher; each form case
''' runs by name through Run as a shared method. The constructor restores the shipped database
''' before every test, so settings saved by one test never reach another. The Run calls within one
''' test share the same copy, so a save in one call can be read by the next.
''' </summary>
Public Class ClientTests
    Private Shared ReadOnly Database As String = IO.Path.Combine(Folder, "dat", "qzmac.dat")

    Public Sub New()
        ' Overwrite is True, so an earlier test's copy is replaced instead of making Copy throw.
        IO.File.Copy(IO.Path.Combine(Folder, "shipped", "qzmac.dat"), Database, True)
    End Sub

    <Fact>
    Public Sub MainMenuOpensSettingsAndAbout()
        Run("ClientTests", "OpenFromTheMenu")
    End Sub

    Public Shared Sub OpenFromTheMenu()
        Using main As New QzMacClient.frmMain()
            main.Show()
            Member(main, "menSysSet").PerformClick()
            Member(main, "menuAboutus").PerformClick()
            Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
            Assert.Equal("60", open.Single(Function(f) f.Name = "sysSet").Controls.Find("txtSec", True)(0).Text)
            Assert.Equal("软件版本：1.0Beta", open.Single(Function(f) f.Name = "abouts").Controls.Find("labVer", True)(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndLoadedAgain()
        Run("ClientTests", "SaveSettings")
        ' Loaded again, the password is 32 long: saved again, it is kept as it is.
        Run("ClientTests", "LoadAndSaveAgain")
        Run("ClientTests", "LoadAndSaveAgain")
    End Sub

    Public Shared Sub SaveSettings()
        Using settings As New QzMacClient.sysSet()
            settings.Show()
            Member(settings, "txtSec").Text = "45"
            Member(settings, "chkAuto").Checked = True
            Member(settings, "txtUser").Text = "o'neil"
            Member(settings, "txtUserPass").Text = "pw"
            Member(settings, "usefalNum").Checked = True
            Member(settings, "falNum").Text = "5"
            ' The save ends the process after its message.
            AnswerMessageBox(Sub() Member(settings, "btnSave").PerformClick())
        End Using
        ' Reached only if the click returns instead of ending the process, so the call fails
        ' rather than passing quietly.
        Throw New InvalidOperationException("The save did not end the program.")
    End Sub

    Public Shared Sub LoadAndSaveAgain()
        Using settings As New QzMacClient.sysSet()
            settings.Show()
            ' These are the values saved by SaveSettings. The apostrophe in o'neil must come back
            ' as typed, and the password typed as pw now reads as a 32-character hex string
            ' instead.
            Assert.Equal({"45", "o'neil", "8fe4c11451281c094a6578e6ddbf5eed", "5"}, {Member(settings, "txtSec").Text, Member(settings, "txtUser").Text, Member(settings, "txtUserPass").Text, Member(settings, "falNum").Text})
            Assert.Equal({True, True}, {Member(settings, "chkAuto").Checked, Member(settings, "usefalNum").Checked})
            ' Closing the reader that loaded them closed its connection: the database is no longer open.
            Dim openFiles As New ProcessStartInfo("ls", "-l /proc/" & Process.GetCurrentProcess().Id & "/fd") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Assert.DoesNotContain("qzmac.dat", Process.Start(openFiles).StandardOutput.ReadToEnd())
            ' AnswerMessageBox returns the text of the message box the click raises, here the
            ' save's success message.
            Assert.Equal("配置保存成功，请重新启动软件!", AnswerMessageBox(Sub() Member(settings, "btnSave").PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsWithoutTheRowSayNoRecord()
        Run("ClientTests", "LoadWithoutTheRow")
    End Sub

    Public Shared Sub LoadWithoutTheRow()
        ' Every row of qz_system is removed, so loading the form finds no system record.
        Call New QzMacClient.AccDB().execute("delete from [qz_system]")
        Using settings As New QzMacClient.sysSet()
            Assert.Equal("找不到系统记录", AnswerMessageBox(Sub() settings.Show()))
            ' After that message the form does not stay shown.
            Assert.False(settings.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationTestIsRefused()
        Run("ClientTests", "TestTheRegistration")
    End Sub

    Public Shared Sub TestTheRegistration()
        Using settings As New QzMacClient.sysSet()
            settings.Show()
            Member(settings, "txtUser").Text = "ann"
            Member(settings, "txtUserPass").Text = "pw"
            Dim reply As String = AnswerMessageBox(Sub() Member(settings, "btnTestLogin").PerformClick())
            Assert.False(reply.EndsWith(" "))
        End Using
        Dim row As Object = New QzMacClient.AccDB().GetDr("select * from [qz_system] where [id]=1")
        Assert.True(row.Read())
        ' The refused test leaves regstate of row 1 False.
        Assert.Equal(False, row("regstate"))
        row.Close()
    End Sub

    <Theory>
    <InlineData("hello")>
    <InlineData("12345678")>
    Public Sub IdeaDecryptsWhatItEncrypted(ByVal text As String)
        ' One instance, keyed once by getKey, both encrypts and decrypts, and the Theory runs this
        ' once for each InlineData text.
        Dim idea As New QzMacClient.Idea()
        idea.getKey("mykey")
        Assert.Equal(text, idea.getDesString(idea.getEncString(text)))
    End Sub
End Class
