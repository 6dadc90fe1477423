' Reads and writes hourly per-channel energy rows in the SQLite table HourlyData through one
' shared connection. The constructor only sets the connection string. Every query method then
' opens the connection, runs its command and closes it before returning, so calls work one after
' another. Reads turn stored OLE Automation date numbers into Date values. GetChannelRecords packs
' one channel's columns into DbRecord values, and InsertRow writes the whole Record array as one
' row after removing any row with the same Year, Month, Day and Hour.
Imports System.Data.SQLite
Imports System.Text
Public Class evnoRenDB
    'This class should be able to open a evnoRen DB and read in the data from it

    Public DateTime As Double
    Public Year As Integer
    Public Month As Integer
    Public Day As Integer
    Public Hour As Integer
    ''' <summary>
    ''' Holds one full row at indexes 0 to 1995 (1996 values) in the table's column order; InsertRow
    ''' binds them by position and reads Year, Month, Day and Hour from indexes 1 to 4.
    ''' </summary>
    Public Record(1995) As Object
    Public DbFileLocation

    Private conn As SQLiteConnection
    ''' <summary>
    ''' Each query method replaces cmd and rdr, and closes rdr in its Finally block before closing
    ''' conn.
    ''' </summary>
    Private cmd As SQLiteCommand
    Private rdr As SQLiteDataReader

    Public Sub New(DbFullPath As String)
        conn = New SQLiteConnection()
        ' Quoting the path keeps any spaces or semicolons in it inside the data source value.
        conn.ConnectionString = "data source=" & ControlChars.Quote & DbFullPath & ControlChars.Quote

    End Sub
    ''' <summary>
    ''' Empties HourlyData but keeps the table itself.
    ''' </summary>
    Public Sub Clear()
        conn.Open()
        Dim delcmd As New SQLiteCommand("DELETE FROM HourlyData", conn)
        delcmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    Public Function GetFirstRecordDate() As Date
        conn.Open()
        cmd = New SQLiteCommand
        cmd.Connection = conn
        cmd.CommandText = "SELECT DateTime FROM HourlyData ORDER BY DateTime LIMIT 1;"
        rdr = cmd.ExecuteReader()
        Dim dtDate As DateTime
        Try
            If rdr.Read() = True Then
                dtDate = Date.FromOADate(rdr("DateTime"))
            Else
                ' An empty table yields the current time, so callers get a date rather than an
                ' error.
                dtDate = Now
                MainForm.tenLog("Could not retrieve First Record Date from the DB")
            End If
        Finally
            rdr.Close()
            conn.Close()
        End Try
        Return dtDate

    End Function

    Public Function GetLastRecordDate() As Date
        conn.Open()
        cmd = New SQLiteCommand
        cmd.Connection = conn
        cmd.CommandText = "SELECT DateTime FROM HourlyData ORDER BY DateTime DESC LIMIT 1;"
        rdr = cmd.ExecuteReader()
        Dim dtDate As DateTime
        Try
            If rdr.Read() = True Then
                dtDate = Date.FromOADate(rdr("DateTime"))
            Else
                dtDate = Now
                MainForm.tenLog("Could not retrieve Last Record Date from the DB")
            End If
        Finally
            rdr.Close()
            conn.Close()
        End Try
        Return dtDate
    End Function

    Friend Function GetChannelRecords(FirstDate As Date, LastDate As Date, Channel As Integer) As List(Of DbRecord)
        conn.Open()
        Dim SQLRawText As String = "SELECT DateTime,Year,Month,Day,Hour,CH@@1kWs,CH@@1FirstWs,CH@@1LastWs,CH@@1FirstSecs,CH@@1LastSecs FROM HourlyData WHERE DateTime >= @FirstDate and DateTime <= @LastDate ORDER BY DateTime;"
        ' Puts the channel number into every column name, so Channel 3 selects CH3kWs through
        ' CH3LastSecs; the reads below must build the same names.
        SQLRawText = SQLRawText.Replace("@@1", Channel.ToString)

        ' The time of day is dropped, so the range starts at midnight of FirstDate.
        Dim dFirst As Double = New Date(FirstDate.Year, FirstDate.Month, FirstDate.Day).ToOADate()
        ' Adding 0.9999999 day stretches the bound to the end of LastDate: for a midnight of 100.0
        ' the limit is 100.9999999, about 8.6 ms before the next midnight, so every hour of that
        ' day is included.
        Dim dLast As Double = New Date(LastDate.Year, LastDate.Month, LastDate.Day).ToOADate() + 0.9999999

        MainForm.tenDebug("ReadData SQL= " & SQLRawText)
        cmd = New SQLiteCommand
        cmd.Connection = conn
        cmd.CommandText = SQLRawText
        cmd.Parameters.AddWithValue("@FirstDate", dFirst)
        cmd.Parameters.AddWithValue("@LastDate", dLast)
        rdr = cmd.ExecuteReader()
        Dim resultColl As New List(Of DbRecord)
        Try
            While rdr.Read()
                Dim result As New DbRecord
                result.DateTime = Date.FromOADate(rdr("DateTime"))
                result.Year = rdr("Year")
                result.Month = rdr("Month")
                result.Day = rdr("Day")
                result.Hour = rdr("Hour")
                result.kWs = rdr("CH" & Channel.ToString & "kWs")
                result.FirstWs = rdr("CH" & Channel.ToString & "FirstWs")
                result.LastWs = rdr("CH" & Channel.ToString & "LastWs")
                result.FirstSecs = rdr("CH" & Channel.ToString & "FirstSecs")
                result.LastSecs = rdr("CH" & Channel.ToString & "LastSecs")
                resultColl.Add(result)
            End While
        Finally
            rdr.Close()
            conn.Close()
        End Try
        Return resultColl
    End Function
    ''' <summary>
    ''' Replaces the row for Record's Year, Month, Day and Hour by deleting it, then inserting all
    ''' of Record, in one transaction. Returns rows inserted, or 0 if anything throws.
    ''' </summary>
    Public Function InsertRow() As Integer

        Try
            'Build the Delete command, delete any row with matching value of the primary key
            Dim SqlBuilder As New StringBuilder
            SqlBuilder.Append("DELETE FROM HourlyData WHERE ")
            SqlBuilder.Append("Year = @Year")
            SqlBuilder.Append(" AND Month = @Month")
            SqlBuilder.Append(" AND Day = @Day")
            SqlBuilder.Append(" AND Hour = @Hour")

            Dim sDeleteText As String = SqlBuilder.ToString
            MainForm.tenDebug(sDeleteText)
            conn.Open()
            Dim Transaction As SQLiteTransaction = conn.BeginTransaction()
            Dim DeleteCmd As New SQLiteCommand(sDeleteText, conn)
            DeleteCmd.Parameters.AddWithValue("@Year", Record(1))
            DeleteCmd.Parameters.AddWithValue("@Month", Record(2))
            DeleteCmd.Parameters.AddWithValue("@Day", Record(3))
            DeleteCmd.Parameters.AddWithValue("@Hour", Record(4))
            ' Zero deleted rows is normal when the hour is not yet stored.
            Dim iResult As Integer = DeleteCmd.ExecuteNonQuery()
            MainForm.tenDebug("Delete Result=" & iResult.ToString)

            'Then insert the new row at that primary key
            SqlBuilder = New StringBuilder
            SqlBuilder.Append("INSERT into HourlyData VALUES (")
            SqlBuilder.Append("@p0")
            ' This loop and the binding loop below must cover the same range so each @p
            ' placeholder has a value; together they give 1996 placeholders, one per Record
            ' element.
            For ix As Integer = 1 To 1995
                SqlBuilder.Append(",@p" & ix.ToString)
            Next ix
            SqlBuilder.Append(")")
            Dim sInsertText As String = SqlBuilder.ToString
            MainForm.tenDebug(sInsertText)
            Dim InsertCmd As New SQLiteCommand(sInsertText, conn)
            For ix As Integer = 0 To 1995
                InsertCmd.Parameters.AddWithValue("@p" & ix.ToString, Record(ix))
            Next ix
            ' On success this is the insert's row count, 1 for the single row, which the caller
            ' gets back.
            iResult = InsertCmd.ExecuteNonQuery()
            MainForm.tenDebug("Insert/Replace result=" & iResult.ToString)
            Transaction.Commit()
            conn.Close()
            Return iResult
        Catch ex As Exception
            MainForm.tenDebug("Exception in evnoRenDB.InsertRow: " & ex.Message)
            ' Closing rolls back the delete of an unfinished replace.
            conn.Close()
            Return 0
        End Try

    End Function

End Class
