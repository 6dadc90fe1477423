' Stand-in for the monitor client evnoRenDBclient, whose meter is not here: it makes the SQLite
' database that ralriRex reads and records hourly readings given to it as CSV lines.
Imports System.Data.SQLite
Imports System.IO

Public Module evnoRenDBclient
    ''' <summary>
    ''' The ten fields stored for each channel, in table column order (DbRecord's order).
    ''' </summary>
    Public ReadOnly ChannelFields() As String = {"FirstTime", "LastTime", "FirstSecs", "LastSecs", "kWs", "PolarkWs", "FirstWs", "LastWs", "FirstPolarWs", "LastPolarWs"}

    ''' <summary>
    ''' evnoRenDBclient readings.csv [database path]
    ''' </summary>
    Function Main(Args() As String) As Integer
        If Args.Length < 1 Then
            Console.Error.WriteLine("usage: evnoRenDBclient readings.csv [database path]")
            Return 2
        End If
        Dim DbPath As String = If(Args.Length > 1, Args(1), DefaultPath())
        RecordReadings(DbPath, File.ReadAllLines(Args(0)))
        Console.WriteLine("Recorded " & Args(0) & " in " & DbPath)
        Return 0
    End Function

    Public Function DefaultPath() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "evnoRenDBclient", "evnoRenDBclient.db3")
    End Function

    ''' <summary>
    ''' Creates the file and table HourlyData when absent: DateTime (an OLE Automation date), Year,
    ''' Month, Day, Hour, then the ten fields of channels 1 to 199 and one spare column, 1996 in all.
    ''' </summary>
    Public Sub CreateDatabase(DbPath As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(DbPath)))
        Dim Columns As New List(Of String) From {"DateTime REAL", "Year INTEGER", "Month INTEGER", "Day INTEGER", "Hour INTEGER"}
        For Channel = 1 To 199
            For Each Field In ChannelFields
                Columns.Add("CH" & Channel & Field & If(Field.EndsWith("Secs"), " INTEGER", " REAL") & " DEFAULT 0")
            Next
        Next
        Columns.Add("Spare REAL DEFAULT 0")
        Using conn As New SQLiteConnection("data source=" & ControlChars.Quote & DbPath & ControlChars.Quote)
            conn.Open()
            Using cmd As New SQLiteCommand("CREATE TABLE IF NOT EXISTS HourlyData (" & String.Join(",", Columns) & ", PRIMARY KEY (Year, Month, Day, Hour))", conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Each line: year, month, day, hour, channel, first seconds, last seconds, first watt-seconds,
    ''' last watt-seconds. The hour's row is made when absent; the line fills its channel's columns.
    ''' </summary>
    Public Sub RecordReadings(DbPath As String, Lines As IEnumerable(Of String))
        CreateDatabase(DbPath)
        Using conn As New SQLiteConnection("data source=" & ControlChars.Quote & DbPath & ControlChars.Quote)
            conn.Open()
            Using Transaction = conn.BeginTransaction()
                For Each Line In Lines
                    If Line.Trim.Length = 0 Then Continue For
                    Dim Items() As String = Line.Split(","c)
                    Dim HourStart As New Date(CInt(Items(0)), CInt(Items(1)), CInt(Items(2)), CInt(Items(3)), 0, 0)
                    Dim Channel As Integer = CInt(Items(4))
                    Dim FirstWs As Double = CDbl(Items(7))
                    Dim LastWs As Double = CDbl(Items(8))
                    Using InsertCmd As New SQLiteCommand("INSERT OR IGNORE INTO HourlyData (DateTime, Year, Month, Day, Hour) VALUES (@DateTime, @Year, @Month, @Day, @Hour)", conn)
                        InsertCmd.Parameters.AddWithValue("@DateTime", HourStart.ToOADate())
                        InsertCmd.Parameters.AddWithValue("@Year", HourStart.Year)
                        InsertCmd.Parameters.AddWithValue("@Month", HourStart.Month)
                        InsertCmd.Parameters.AddWithValue("@Day", HourStart.Day)
                        InsertCmd.Parameters.AddWithValue("@Hour", HourStart.Hour)
                        InsertCmd.ExecuteNonQuery()
                    End Using
                    ' Column names cannot be parameters, so the channel number is spliced in.
                    Dim Ch As String = "CH" & Channel
                    Using UpdateCmd As New SQLiteCommand("UPDATE HourlyData SET " & Ch & "FirstSecs = @FirstSecs, " & Ch & "LastSecs = @LastSecs, " & Ch & "FirstWs = @FirstWs, " & Ch & "LastWs = @LastWs, " & Ch & "kWs = @kWh WHERE Year = @Year AND Month = @Month AND Day = @Day AND Hour = @Hour", conn)
                        UpdateCmd.Parameters.AddWithValue("@FirstSecs", CLng(Items(5)))
                        UpdateCmd.Parameters.AddWithValue("@LastSecs", CLng(Items(6)))
                        UpdateCmd.Parameters.AddWithValue("@FirstWs", FirstWs)
                        UpdateCmd.Parameters.AddWithValue("@LastWs", LastWs)
                        ' Watt-seconds to kWh: 3,600,000 Ws make 1 kWh.
                        UpdateCmd.Parameters.AddWithValue("@kWh", (LastWs - FirstWs) / 3600000)
                        UpdateCmd.Parameters.AddWithValue("@Year", HourStart.Year)
                        UpdateCmd.Parameters.AddWithValue("@Month", HourStart.Month)
                        UpdateCmd.Parameters.AddWithValue("@Day", HourStart.Day)
                        UpdateCmd.Parameters.AddWithValue("@Hour", HourStart.Hour)
                        UpdateCmd.ExecuteNonQuery()
                    End Using
                Next
                Transaction.Commit()
            End Using
        End Using
    End Sub
End Module
