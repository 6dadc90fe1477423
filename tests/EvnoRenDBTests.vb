Public Class EvnoRenDBTests
    ''' <summary>
    ''' Job 11: the first and last hours of the sample, and one channel's rows of one day, read
    ''' through the evnoRenDB that the start opened.
    ''' </summary>
    <Fact>
    Sub ReadsRecordDatesAndOneChannelsRowsOfWholeDays()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(File.ReadAllLines("sample-readings.csv"))))
            Assert.Equal(New Date(2026, 11, 1), db.GetFirstRecordDate())
            Assert.Equal(New Date(2026, 11, 2, 23, 0, 0), db.GetLastRecordDate())

            ' The time of day is dropped from both days; 2 November has no hour 5.
            Dim Records As List(Of DbRecord) = db.GetChannelRecords(New Date(2026, 11, 2, 15, 0, 0), New Date(2026, 11, 2), 2)
            Assert.Equal(23, Records.Count)
            Assert.Equal(New Date(2026, 11, 2), Records.First().DateTime)
            Assert.Equal(New Date(2026, 11, 2, 23, 0, 0), Records.Last().DateTime)
            Dim Hour0 As DbRecord = Records.First()
            Assert.Equal({2026, 11, 2, 0}, {Hour0.Year, Hour0.Month, Hour0.Day, Hour0.Hour})
            Assert.Equal({86400000 + 24 * 3600, 86400000 + 24 * 3600 + 3599}, {Hour0.FirstSecs, Hour0.LastSecs})
            Assert.Equal(2000000000 + 24 * 1080000.0, Hour0.FirstWs)
            Assert.Equal(Hour0.FirstWs + 300 * 3599, Hour0.LastWs)
            Assert.Equal(300 * 3599 / 3600000, Hour0.kWs, 9)
        End Using
    End Sub
End Class
