Public Class EvnoRenDBTests
    ''' <summary>
    ''' The first and last hours of the sample, and one channel's rows of one day, read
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

    ''' <summary>
    ''' InsertRow replaces the row of its hour and Clear empties the table, on a database opened as
    ''' OpenDatabase opens it.
    ''' </summary>
    <Fact>
    Sub InsertRowReplacesItsHourAndClearEmptiesTheTable()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1, 1, 1))))
            For ix = 0 To 1995
                db.Record(ix) = 0
            Next
            db.Record(0) = New Date(2026, 11, 1).ToOADate()
            db.Record(1) = 2026
            db.Record(2) = 11
            db.Record(3) = 1
            db.Record(4) = 0
            ' Channel 1's ten fields start at index 5: FirstSecs, LastSecs and kWs are 7 to 9.
            db.Record(7) = 10
            db.Record(8) = 3610
            db.Record(9) = 2.5
            Assert.Equal(1, db.InsertRow())
            ' The new row is stored after the others and still read in date order.
            Assert.Equal(New Date(2026, 11, 1), db.GetFirstRecordDate())
            Dim Records As List(Of DbRecord) = db.GetChannelRecords(New Date(2026, 11, 1), New Date(2026, 11, 1), 1)
            Assert.Equal({0, 1, 2}, Records.Select(Function(Record) Record.Hour))
            Assert.Equal({2.5, 1.0, 1.0}, Records.Select(Function(Record) Record.kWs))
            Assert.Equal({10, 3610}, {Records(0).FirstSecs, Records(0).LastSecs})

            db.Clear()
            Assert.Empty(db.GetChannelRecords(New Date(2026, 11, 1), New Date(2026, 11, 1), 1))
            ' An empty table gives the current time, and says so in the log.
            Dim Before As Date = Now
            Assert.InRange(db.GetFirstRecordDate(), Before, Now)
            Assert.EndsWith("Could not retrieve First Record Date from the DB", Form.lstLog.Items(Form.lstLog.Items.Count - 1))
        End Using
    End Sub

    ''' <summary>
    ''' A call that fails closes the connection, so the calls after it work.
    ''' </summary>
    <Fact>
    Sub FailedCallsLeaveTheDatabaseUsable()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1, 1))))
            Dim DbPath As String = Path.Combine(Path.GetTempPath(), "ralriRex-" & Guid.NewGuid().ToString("N") & ".db3")
            Dim Later As New evnoRenDB(DbPath)
            Later.Record(0) = New Date(2026, 11, 1, 5, 0, 0).ToOADate()
            Later.Record(1) = 2026
            Later.Record(2) = 11
            Later.Record(3) = 1
            Later.Record(4) = 5
            ' The monitor client has not made the table yet.
            Assert.Equal(0, Later.InsertRow())
            Global.evnoRenDBclient.evnoRenDBclient.RecordReadings(DbPath, {})
            Assert.Equal(1, Later.InsertRow())
            ' The channel fields left Nothing are stored as NULL, which the read cannot convert.
            Assert.Throws(Of InvalidCastException)(Function() Later.GetChannelRecords(New Date(2026, 11, 1), New Date(2026, 11, 1), 1))
            Assert.Equal(New Date(2026, 11, 1, 5, 0, 0), Later.GetFirstRecordDate())
        End Using
    End Sub
End Class
