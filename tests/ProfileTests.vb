Public Class ProfileTests
    ''' <summary>
    ''' Selection fills the text boxes; New copies them under a new name and refuses a taken
    ''' one; Update saves edited values; Delete asks first and keeps the last profile.
    ''' </summary>
    <Fact>
    Sub RateProfilesAreCreatedUpdatedAndDeleted()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1, 1))))
            Form.tabCtrlReports.SelectedTab = Form.tabCostOptions
            Assert.Equal({"0.5", "1", "2", "100", "0.1", "0.2", "0.3"}, {Form.txtBaseRate.Text, Form.txtThreshold1.Text, Form.txtThreshold2.Text, Form.txtThreshold3.Text, Form.txtRate1.Text, Form.txtRate2.Text, Form.txtRate3.Text})

            Form.txtRate1.Text = "0.07"
            Answer(Form, "cheap")
            Form.btnNewRateProfile.PerformClick()
            Assert.Equal("cheap", Form.cboRateProfiles.SelectedItem)
            Assert.Equal({"RateProfile,cheap,0.5,1,2,100,0.07,0.2,0.3"}, SavedLines(Form, "RateProfile,cheap,"))

            Form.txtRate1.Text = "0.08"
            Answer(Form, "cheap", "OK")
            Form.btnNewRateProfile.PerformClick()
            Assert.Equal(0.07, Form.RateProfiles("cheap").Rates(0))

            Form.btnUpdateRateProfile.PerformClick()
            Assert.Equal({"RateProfile,cheap,0.5,1,2,100,0.08,0.2,0.3"}, SavedLines(Form, "RateProfile,cheap,"))
            ' A value that is not a number stops the update and keeps the profile.
            Form.txtThreshold1.Text = "one"
            Assert.Throws(Of InvalidCastException)(Sub() Form.btnUpdateRateProfile.PerformClick())
            Assert.Equal({"defRate", "cheap"}, Form.RateProfiles.Keys)

            Form.cboRateProfiles.SelectedItem = "defRate"
            Answer(Form, "No")
            Form.btnDeleteRateProfile.PerformClick()
            Assert.Equal({"defRate", "cheap"}, Form.RateProfiles.Keys)
            Answer(Form, "Yes")
            Form.btnDeleteRateProfile.PerformClick()
            Assert.Equal({"cheap"}, Form.RateProfiles.Keys)
            Answer(Form, "OK")
            Form.btnDeleteRateProfile.PerformClick()
            Assert.Equal({"cheap"}, Form.RateProfiles.Keys)

            Form.GetSavedProfiles()
            Assert.Equal({"cheap"}, Form.RateProfiles.Keys)
            Assert.Equal({0.08, 0.2, 0.3}, Form.RateProfiles("cheap").Rates)
            Assert.Equal({1, 2, 100}, Form.RateProfiles("cheap").Thresholds)

            ' The file keeps its decimal points under a culture that writes decimal commas.
            Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                Form.SaveProfiles()
                Form.GetSavedProfiles()
                Assert.Equal({0.08, 0.2, 0.3}, Form.RateProfiles("cheap").Rates)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = Culture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' An hour profile has 24 hours; a row's button writes the selected rate profile into that
    ''' hour, a name selects its rate profile, and names with no rate profile are red.
    ''' </summary>
    <Fact>
    Sub HourProfilesTakeTheSelectedRateProfile()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1, 1)), "RateProfile,cheap,0.5,1,2,100,0.01,0.02,0.03"))
            Form.tabCtrlReports.SelectedTab = Form.tabCostOptions
            Assert.Equal(24, Form.grdHours.Rows.Count)
            Form.cboRateProfiles.SelectedItem = "cheap"
            ClickCell(Form.grdHours, 2, 5)
            Assert.Equal("cheap", Form.grdHours.Rows(5).Cells(1).Value)
            Assert.Equal({"HourProfile,defHour" & String.Concat(Enumerable.Repeat(",defRate", 5)) & ",cheap" & String.Concat(Enumerable.Repeat(",defRate", 18))}, SavedLines(Form, "HourProfile,"))
            ClickCell(Form.grdHours, 1, 0)
            Assert.Equal("defRate", Form.cboRateProfiles.SelectedItem)

            Answer(Form, "night")
            Form.btnNewHourProfile.PerformClick()
            Assert.Equal("night", Form.cboHourProfiles.SelectedItem)
            Assert.Equal(Form.HourProfiles("defHour"), Form.HourProfiles("night"))
            Form.cboHourProfiles.SelectedItem = "defHour"
            Answer(Form, "night")
            Form.btnNewHourProfile.PerformClick()
            Assert.Equal({"defHour", "night"}, Form.HourProfiles.Keys)

            Form.cboRateProfiles.SelectedItem = "cheap"
            Answer(Form, "Yes")
            Form.btnDeleteRateProfile.PerformClick()
            Assert.Equal(Color.Red, Form.grdHours.Rows(5).Cells(1).Style.ForeColor)
            Assert.Equal(Color.Black, Form.grdHours.Rows(4).Cells(1).Style.ForeColor)

            Form.cboHourProfiles.SelectedItem = "night"
            Answer(Form, "Yes")
            Form.btnDeleteHourProfile.PerformClick()
            Answer(Form, "OK")
            Form.btnDeleteHourProfile.PerformClick()
            Assert.Equal({"defHour"}, Form.HourProfiles.Keys)
            Assert.Equal(1, SavedLines(Form, "HourProfile,").Length)
        End Using
    End Sub

    ''' <summary>
    ''' A cost profile has 12 months; a row's button writes the selected hour profile into that
    ''' month, a name selects its hour profile, and names with no hour profile are red.
    ''' </summary>
    <Fact>
    Sub CostProfilesTakeTheSelectedHourProfile()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1, 1)), "HourProfile,night" & String.Concat(Enumerable.Repeat(",defRate", 24))))
            Form.tabCtrlReports.SelectedTab = Form.tabCostOptions
            Assert.Equal(12, Form.grdMonths.Rows.Count)
            Form.cboHourProfiles.SelectedItem = "night"
            ClickCell(Form.grdMonths, 2, 1)
            Assert.Equal("night", Form.grdMonths.Rows(1).Cells(1).Value)
            Assert.Equal({"CostProfile,defCost,defHour,night" & String.Concat(Enumerable.Repeat(",defHour", 10))}, SavedLines(Form, "CostProfile,"))
            ClickCell(Form.grdMonths, 1, 0)
            Assert.Equal("defHour", Form.cboHourProfiles.SelectedItem)

            Answer(Form, "winter")
            Form.btnNewCostProfile.PerformClick()
            Assert.Equal("winter", Form.cboCostProfiles.SelectedItem)
            Assert.Equal(Form.CostProfiles("defCost"), Form.CostProfiles("winter"))
            Assert.Contains("winter", Form.cboProfileToUse.Items.Cast(Of String))
            Answer(Form, "winter")
            Form.btnNewCostProfile.PerformClick()
            Assert.Equal({"defCost", "winter"}, Form.CostProfiles.Keys)

            Form.cboHourProfiles.SelectedItem = "night"
            Answer(Form, "Yes")
            Form.btnDeleteHourProfile.PerformClick()
            Assert.Equal(Color.Red, Form.grdMonths.Rows(1).Cells(1).Style.ForeColor)
            Assert.Equal(Color.Black, Form.grdMonths.Rows(0).Cells(1).Style.ForeColor)

            Answer(Form, "Yes")
            Form.btnDeleteCostProfile.PerformClick()
            Answer(Form, "OK")
            Form.btnDeleteCostProfile.PerformClick()
            Assert.Equal({"defCost"}, Form.CostProfiles.Keys)
            Assert.Equal(1, SavedLines(Form, "CostProfile,").Length)
            ' The profile chosen for the report stays chosen through these changes.
            Form.btnReadData.PerformClick()
            Assert.Contains("Cost Profile: defCost", Form.rtfReport.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The chosen cost profile and channel are saved and chosen again at the next start.
    ''' </summary>
    <Fact>
    Sub ChosenProfileAndChannelAreRestoredAtTheNextStart()
        Using Form As frmMain = StartForm(Settings(MakeDatabase(CleanHours(1, 1)), "CostProfile,summer" & String.Concat(Enumerable.Repeat(",defHour", 12))))
            Form.cboProfileToUse.SelectedItem = "summer"
            Form.cboChannelToUse.SelectedItem = "3"
        End Using
        Using Form As frmMain = StartForm()
            Assert.Equal("summer", Form.cboProfileToUse.SelectedItem)
            Assert.Equal("3", Form.cboChannelToUse.SelectedItem)
        End Using
    End Sub
End Class
