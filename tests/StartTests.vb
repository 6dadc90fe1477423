''' <summary>
''' Runs ralriRex.exe under mono with no settings file, against readings recorded at the client's
''' default database path, and waits for this run's desktop log to report the last record. It then
''' checks the settings file that start wrote, and that a form started in the test process reads
''' those settings back.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' The first start of ralriRex.exe writes the default profiles and the default database
    ''' path; the main form that the framework creates then shows them.
    ''' </summary>
    <Fact>
    Sub FirstStartWritesDefaultsAndShowsTheDatabase()
        ' The expected settings below hold this same path as DatabasePath, so the readings
        ' recorded here are the ones the first start opens.
        Dim DefaultDb As String = Global.evnoRenDBclient.evnoRenDBclient.DefaultPath()
        Global.evnoRenDBclient.evnoRenDBclient.RecordReadings(DefaultDb, File.ReadAllLines("sample-readings.csv"))
        Dim SettingsPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ralriRex.txt")
        ' With no settings file beside the exe, the start writes the defaults checked below.
        File.Delete(SettingsPath)
        Dim LogPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "ralriRex.log")
        ' Lines left in the log by earlier runs are counted, and NewLog skips them so that only
        ' this run's lines are checked.
        Dim LogStart As Integer = If(File.Exists(LogPath), File.ReadAllLines(LogPath).Length, 0)
        Dim NewLog As Func(Of String) = Function() If(File.Exists(LogPath), String.Join(vbLf, File.ReadAllLines(LogPath).Skip(LogStart)), "")

        Using Program As Process = Process.Start(New ProcessStartInfo("mono", "ralriRex.exe") With {.UseShellExecute = False})
            ' Pump gives up after 60 seconds, and the program is then killed whether or not the
            ' line appeared.
            Pump(Function() NewLog().Contains("Last Record:"))
            Program.Kill()
            Program.WaitForExit()
        End Using

        Assert.Contains("First Record: " & New Date(2026, 11, 1).ToString, NewLog())
        ' The default rate profile differs from the one the Settings helper writes.
        Assert.Equal({"CostProfile,defCost" & String.Concat(Enumerable.Repeat(",defHour", 12)),
                      "HourProfile,defHour" & String.Concat(Enumerable.Repeat(",defRate", 24)),
                      "RateProfile,defRate,0.5,100,250,50000,0.05,0.06,0.04",
                      "DatabasePath," & DefaultDb, "CostProfileToUse,defCost", "ChannelToUse,1"}, File.ReadAllLines(SettingsPath))

        ' No settings are passed, so the form reads the file the first start wrote.
        Using Form As frmMain = StartForm()
            Assert.True(Form.Visible)
            Assert.Equal(DefaultDb, Form.txtDatabasePath.Text)
            Assert.Equal("defCost", Form.cboProfileToUse.SelectedItem)
            Assert.Equal({"defCost", "defHour", "defRate"}, {Form.cboCostProfiles.SelectedItem, Form.cboHourProfiles.SelectedItem, Form.cboRateProfiles.SelectedItem})
            ' One item for each channel of the client's table, 1 to 199.
            Assert.Equal(199, Form.cboChannelToUse.Items.Count)
            Assert.Equal("1", Form.cboChannelToUse.SelectedItem)
            Assert.Equal(New Date(2026, 11, 1), Form.datFirst.Value)
            Assert.Equal(New Date(2026, 11, 2, 23, 0, 0), Form.datLast.Value)
            Assert.Contains("Monthly Electrical Cost Calculation Results", Form.rtfReport.Text)
            Assert.Contains(Form.lstLog.Items.Cast(Of String), Function(Line) Line.EndsWith("Last Record: " & New Date(2026, 11, 2, 23, 0, 0).ToString))
        End Using
    End Sub
End Class
