''' <summary>
''' Starts frmMain the way the program does, with a settings file and databases made through the
''' monitor client's stand-in, and answers the modal windows it opens.
''' </summary>
Friend Module Helpers
    ''' <summary>
    ''' The application framework, whose OnCreateMainForm picks the main form.
    ''' </summary>
    Private Class Framework
        Inherits Global.ralriRex.My.MyApplication
        Function CreateMainForm() As frmMain
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    ''' <summary>
    ''' Writes Settings, when given, as the settings file beside the exe, then shows the form that
    ''' the framework creates and lets its startup tick run.
    ''' </summary>
    Function StartForm(Optional Settings As IEnumerable(Of String) = Nothing) As frmMain
        Dim Form As frmMain = New Framework().CreateMainForm()
        If Settings IsNot Nothing Then
            File.WriteAllLines(Form.GetSettingsPath(), Settings, Text.Encoding.UTF8)
        End If
        Form.Show()
        Pump(Function() Not Form.StartingUp)
        Return Form
    End Function

    Sub Pump(Done As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(60)
        While Not Done() AndAlso Now < Limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' One cost profile defCost of defHour, one hour profile defHour of defRate, the rate profile
    ''' defRate (tiers up to 1, 2 and 100 kWh at 0.1, 0.2 and 0.3) and the database path, then Lines.
    ''' </summary>
    Function Settings(DbPath As String, ParamArray Lines() As String) As List(Of String)
        Dim Result As New List(Of String) From {
            "CostProfile,defCost" & String.Concat(Enumerable.Repeat(",defHour", 12)),
            "HourProfile,defHour" & String.Concat(Enumerable.Repeat(",defRate", 24)),
            "RateProfile,defRate,0.5,1,2,100,0.1,0.2,0.3",
            "DatabasePath," & DbPath}
        Result.AddRange(Lines)
        Return Result
    End Function

    ''' <summary>
    ''' A new database in the temp folder holding the given readings.
    ''' </summary>
    Function MakeDatabase(Lines As IEnumerable(Of String)) As String
        Dim DbPath As String = Path.Combine(Path.GetTempPath(), "ralriRex-" & Guid.NewGuid().ToString("N") & ".db3")
        Global.evnoRenDBclient.evnoRenDBclient.RecordReadings(DbPath, Lines)
        Return DbPath
    End Function

    ''' <summary>
    ''' Consecutive readings of channel 1 from 1 Nov 2026 00:00, one hour each, whose counters join
    ''' exactly; kWh gives each hour's energy.
    ''' </summary>
    Function CleanHours(ParamArray kWh() As Double) As List(Of String)
        Dim Lines As New List(Of String)
        Dim Ws As Double = 0
        For i = 0 To kWh.Length - 1
            Dim Hour As Date = New Date(2026, 11, 1).AddHours(i)
            Lines.Add(String.Join(",", Hour.Year, Hour.Month, Hour.Day, Hour.Hour, 1, i * 3600, i * 3600 + 3600, Ws, Ws + kWh(i) * 3600000))
            Ws += kWh(i) * 3600000
        Next
        Return Lines
    End Function

    ''' <summary>
    ''' Answers the modal windows that the next action opens, in order, from a timer: a name for
    ''' the new-profile dialog, or the caption of the message box button to press.
    ''' </summary>
    Sub Answer(Form As frmMain, ParamArray Replies() As String)
        Dim Pending As New Queue(Of String)(Replies)
        Dim Tmr As New Timer With {.Interval = 100}
        AddHandler Tmr.Tick,
            Sub()
                If Pending.Count = 0 Then
                    Tmr.Stop()
                    Return
                End If
                For Each Open As Form In Application.OpenForms
                    If Open Is Form.NewProfileForm AndAlso Open.Visible Then
                        Form.NewProfileForm.txtNewName.Text = Pending.Dequeue()
                        Form.NewProfileForm.btnCreateNewProfile.PerformClick()
                        Return
                    End If
                    If Open.GetType().Name = "MessageBoxForm" AndAlso Open.Visible Then
                        Dim Reply As String = Pending.Dequeue()
                        Open.Controls.OfType(Of Button).First(Function(Btn) Btn.Text.Replace("&", "") = Reply).PerformClick()
                        Return
                    End If
                Next
            End Sub
        Tmr.Start()
    End Sub

    ''' <summary>
    ''' Raises the grid's CellContentClick as a click on that cell's content does.
    ''' </summary>
    Sub ClickCell(Grid As DataGridView, Column As Integer, Row As Integer)
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Grid, {New DataGridViewCellEventArgs(Column, Row)})
    End Sub

    ''' <summary>
    ''' The lines of the saved settings file that start with Start.
    ''' </summary>
    Function SavedLines(Form As frmMain, Start As String) As String()
        Return File.ReadAllLines(Form.GetSettingsPath()).Where(Function(Line) Line.StartsWith(Start)).ToArray()
    End Function
End Module
