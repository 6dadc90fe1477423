Public Class ReportTests
    ''' <summary>
    ''' After another database is chosen, OpenDatabase resets the day limits and values to
    ''' its first and last records.
    ''' </summary>
    <Fact>
    Sub OpeningAnotherDatabaseResetsTheDays()
        Using Form As frmMain = StartForm(Settings(MakeDatabase({"2026,12,5,10,1,0,3600,0,3600000", "2026,12,7,8,1,3600,7200,3600000,7200000"})))
            Assert.Equal(New Date(2026, 12, 7, 8, 0, 0), Form.datLast.Value)
            Form.DatabasePath = MakeDatabase(CleanHours(1, 1, 1))
            Form.OpenDatabase()
            Dim FirstHour As New Date(2026, 11, 1), LastHour As New Date(2026, 11, 1, 2, 0, 0)
            Assert.Equal({FirstHour, LastHour, FirstHour}, {Form.datFirst.MinDate, Form.datFirst.MaxDate, Form.datFirst.Value})
            Assert.Equal({FirstHour, LastHour, LastHour}, {Form.datLast.MinDate, Form.datLast.MaxDate, Form.datLast.Value})
        End Using
    End Sub

    ''' <summary>
    ''' Each hour takes its month's hour profile and its hour's rate profile, and is priced
    ''' at the tier that the period's running total reaches, each limit inclusive.
    ''' </summary>
    <Fact>
    Sub ReportPricesEachHourAtTheTierOfTheRunningTotal()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1, 1, 1)),
                "RateProfile,cheap,0.4,1,2,100,0.01,0.02,0.03",
                "HourProfile,mixed,defRate,cheap" & String.Concat(Enumerable.Repeat(",defRate", 22)),
                "CostProfile,novCost" & String.Concat(Enumerable.Repeat(",defHour", 10)) & ",mixed,defHour",
                "CostProfileToUse,novCost"))
            Form.btnReadData.PerformClick()
            Dim Rows = Form.grdData.Rows.Cast(Of DataGridViewRow).Select(Function(Row) String.Join(" ", Row.Cells.Cast(Of DataGridViewCell).Select(Function(Cell) Cell.Value)))
            Assert.Equal({"2026 11 1 0 3600 1.0000 1.0000 mixed defRate 0.500 1 0.1 0.1000 0.1000",
                          "2026 11 1 1 3600 1.0000 2.0000 mixed cheap 0.400 2 0.02 0.0200 0.1200",
                          "2026 11 1 2 3600 1.0000 3.0000 mixed defRate 0.500 100 0.3 0.3000 0.4200"}, Rows)
            Dim Report As String = Form.rtfReport.Text
            Assert.Contains("Cost Profile: novCost", Report)
            Assert.Contains("Database Records Processed: 3", Report)
            Assert.Contains("Electricity Used: 3.00 kWh", Report)
            Assert.Contains("Cost: $0.42", Report)
            Assert.Contains("Estimated Monthly kWh: 720.00", Report)
            Assert.Contains("Estimated Monthly Cost: $100.80", Report)
        End Using
    End Sub

    ''' <summary>
    ''' Fewer than two records in the period end the report with a line that says so.
    ''' </summary>
    <Fact>
    Sub ReportNeedsTwoRecords()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1))))
            Form.btnReadData.PerformClick()
            Assert.Contains("Database does not contain enough records for a meaningful report, terminating report", Form.rtfReport.Text)
            Assert.Equal(0, Form.grdData.Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Generate Cost Report on Lines; gives the report's text and each flagged cell as
    ''' "row.column colour".
    ''' </summary>
    Private Function Validate(Lines As IEnumerable(Of String)) As (Report As String, Flagged As String())
        Using Form As frmMain = StartForm(Settings(MakeDatabase(Lines)))
            Form.btnReadData.PerformClick()
            Dim Flagged = From Row In Form.grdData.Rows.Cast(Of DataGridViewRow), Cell In Row.Cells.Cast(Of DataGridViewCell)
                          Where Not Cell.Style.ForeColor.IsEmpty
                          Select Row.Index & "." & Cell.ColumnIndex & " " & Cell.Style.ForeColor.Name
            Return (Form.rtfReport.Text, Flagged.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' Counters that don't join are red, a missing hour blue, a short hour purple, each
    ''' with the warning line; clean hours flag nothing.
    ''' </summary>
    <Fact>
    Sub ValidateDataFlagsBrokenCountersMissingHoursAndShortHours()
        Const Warning As String = "===> Several warnings were flagged in the data that should be investigated"
        Dim Clean = Validate(CleanHours(1, 1, 1, 1))
        Assert.Empty(Clean.Flagged)
        Assert.DoesNotContain(Warning, Clean.Report)

        ' The counters jump by 0.5 kWh between hours 1 and 2.
        Dim Jump = Validate({"2026,11,1,0,1,0,3600,0,3600000", "2026,11,1,1,1,3600,7200,3600000,7200000",
                             "2026,11,1,2,1,7200,10800,9000000,12600000", "2026,11,1,3,1,10800,14400,12600000,16200000"})
        Assert.Equal({"1.5 Red", "2.5 Red"}, Jump.Flagged)
        Assert.Contains(Warning, Jump.Report)

        ' Hour 2 is missing while the counters run on unbroken.
        Dim Missing = Validate({"2026,11,1,0,1,0,3600,0,3600000", "2026,11,1,1,1,3600,7200,3600000,7200000",
                                "2026,11,1,3,1,7200,10800,7200000,10800000"})
        Assert.Equal({"1.0 Blue", "1.1 Blue", "1.2 Blue", "1.3 Blue", "2.0 Blue", "2.1 Blue", "2.2 Blue", "2.3 Blue"}, Missing.Flagged)
        Assert.Contains(Warning, Missing.Report)

        ' Hour 1 spans 3400 seconds, 5.6% short of an hour.
        Dim ShortHour = Validate({"2026,11,1,0,1,0,3600,0,3600000", "2026,11,1,1,1,3600,7000,3600000,7200000",
                              "2026,11,1,2,1,7200,10800,7200000,10800000"})
        Assert.Equal({"1.4 Purple"}, ShortHour.Flagged)
        Assert.Contains(Warning, ShortHour.Report)
    End Sub
End Class
