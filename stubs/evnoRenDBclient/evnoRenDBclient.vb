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
    ''' Makes table HourlyData when absent: DateTime (an OLE Automation date), Year, Month, Day,
    ''' Hour, then the ten fields of channels 1 to 199 and one spare column, 1996 in all.
    ''' </summary>
    Private Sub CreateTable(conn As SQLiteConnection)
        Dim Columns As New List(Of String) From {"DateTime REAL", "Year INTEGER", "Month INTEGER", "Day INTEGER", "Hour INTEGER"}
        For Channel = 1 To 199
            For Each Field In ChannelFields
                Columns.Add("CH" & Channel & Field & If(Field.EndsWith("Secs"), " INTEGER", " REAL") & " DEFAULT 0")
            Next
        Next
        Columns.Add("Spare REAL DEFAULT 0")
        Using cmd As New SQLiteCommand("CREATE TABLE IF NOT EXISTS HourlyData (" & String.Join(",", Columns) & ", PRIMARY KEY (Year, Month, Day, Hour))", conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Creates the database file and table when absent, then records each line: year, month, day,
    ''' hour, channel, first seconds, last seconds, first watt-seconds, last watt-seconds. The
    ''' hour's row is made when absent; the line fills its channel's columns.
    ''' </summary>
    Public Sub RecordReadings(DbPath As String, Lines As IEnumerable(Of String))
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(DbPath)))
        Using conn As New SQLiteConnection("data source=" & ControlChars.Quote & DbPath & ControlChars.Quote)
            conn.Open()
            CreateTable(conn)
            Using Transaction = conn.BeginTransaction()
                For Each Line In Lines
                    If Line.Trim.Length = 0 Then Continue For
                    Dim Items() As String = Line.Split(","c)
                    Dim HourStart As New Date(CInt(Items(0)), CInt(Items(1)), CInt(Items(2)), CInt(Items(3)), 0, 0)
                    Dim FirstWs As Double = CDbl(Items(7))
                    Dim LastWs As Double = CDbl(Items(8))
                    ' Column names cannot be parameters, so the channel number is spliced in.
                    Dim Columns = {"FirstSecs", "LastSecs", "FirstWs", "LastWs", "kWs"}.Select(Function(Field) "CH" & CInt(Items(4)) & Field)
                    Using cmd As New SQLiteCommand("INSERT INTO HourlyData (DateTime, Year, Month, Day, Hour, " & String.Join(", ", Columns) &
                            ") VALUES (@DateTime, @Year, @Month, @Day, @Hour, @FirstSecs, @LastSecs, @FirstWs, @LastWs, @kWh)" &
                            " ON CONFLICT (Year, Month, Day, Hour) DO UPDATE SET " & String.Join(", ", Columns.Select(Function(Column) Column & " = excluded." & Column)), conn)
                        cmd.Parameters.AddWithValue("@DateTime", HourStart.ToOADate())
                        cmd.Parameters.AddWithValue("@Year", HourStart.Year)
                        cmd.Parameters.AddWithValue("@Month", HourStart.Month)
                        cmd.Parameters.AddWithValue("@Day", HourStart.Day)
                        cmd.Parameters.AddWithValue("@Hour", HourStart.Hour)
                        cmd.Parameters.AddWithValue("@FirstSecs", CLng(Items(5)))
                        cmd.Parameters.AddWithValue("@LastSecs", CLng(Items(6)))
                        cmd.Parameters.AddWithValue("@FirstWs", FirstWs)
                        cmd.Parameters.AddWithValue("@LastWs", LastWs)
                        ' Watt-seconds to kWh: 3,600,000 Ws make 1 kWh.
                        cmd.Parameters.AddWithValue("@kWh", (LastWs - FirstWs) / 3600000)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                Transaction.Commit()
            End Using
        End Using
    End Sub
End Module
