Public Class VersionTests
    ''' <summary>
    ''' The file that stubs/serve-downloads.sh serves as the download server's ProductVersions.xml.
    ''' </summary>
    ReadOnly ServedFile As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "downloads", "products", "ProductVersions.xml"))

    ''' <summary>
    ''' The load offers the newer version that the server publishes, and hides the button
    ''' with a log line when the file can't be had.
    ''' </summary>
    <Fact>
    Sub LoadOffersTheServedNewerVersion()
        Dim Settings As List(Of String) = Helpers.Settings(MakeDatabase(CleanHours(1, 1)))
        Using Form As frmMain = StartForm(Settings)
            Assert.True(Form.btnNewVersion.Visible)
            Assert.Equal("Version 1.1 is Available", Form.btnNewVersion.Text)
        End Using
        Dim Served As String = File.ReadAllText(ServedFile)
        File.Delete(ServedFile)
        Try
            Using Form As frmMain = StartForm(Settings)
                Assert.False(Form.btnNewVersion.Visible)
                Assert.Contains(Form.lstLog.Items.Cast(Of String), Function(Line) Line.EndsWith("GetCurrentVersion Failed to retrieve http://downloads.example/products/ProductVersions.xml"))
            End Using
        Finally
            File.WriteAllText(ServedFile, Served)
        End Try
    End Sub

    ''' <summary>
    ''' The product page is handed to the shell only when its URL is an absolute http or
    ''' https address.
    ''' </summary>
    <Fact>
    Sub NewVersionButtonOpensOnlyWebAddresses()
        Dim Served As String = File.ReadAllText(ServedFile)
        Try
            Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1, 1))))
                Form.btnNewVersion.PerformClick()
                Assert.DoesNotContain(Form.lstLog.Items.Cast(Of String), Function(Line) Line.Contains("Not a web address"))
                File.WriteAllText(ServedFile, Served.Replace("http://downloads.example/products/ralriRex.html", "file:///etc/passwd"))
                Form.btnNewVersion.PerformClick()
                Assert.EndsWith("Could not display ralriRex web page.  Not a web address: file:///etc/passwd", Form.lstLog.Items(Form.lstLog.Items.Count - 1))
            End Using
        Finally
            File.WriteAllText(ServedFile, Served)
        End Try
    End Sub
End Class
