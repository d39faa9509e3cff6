''' <summary>
''' Runs ShowAbout through Run. It shows the about form and checks the version label that its Load
''' handler fills.
''' </summary>
Public Class AboutTests
    <Fact>
    Public Sub AboutBoxShowsVersionAfterLoad()
        Run("AboutTests", "ShowAbout")
    End Sub

    Public Shared Sub ShowAbout()
        Using about As New QzMacClient.abouts()
            about.Show()
            Assert.Equal("软件版本：1.0Beta", about.Controls.Find("labVer", True)(0).Text)
        End Using
    End Sub
End Class
