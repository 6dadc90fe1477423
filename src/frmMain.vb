' A Windows form that keeps three linked kinds of named pricing profiles in a comma-separated
' settings file and uses them to price hourly energy records into a cost report. Cost profiles
' name an hour profile for each of the 12 months, hour profiles name a rate profile for each of
' the 24 hours, and rate profiles hold a base rate plus three threshold and rate pairs.
' GetSavedProfiles fills the three dictionaries once the startup timer fires, the combo boxes and
' grids are rebuilt from them, and every edit is written straight back through SaveProfiles.
' btnReadData_Click loads the chosen channel's records into DbRecords, prices each hour through
' the month, hour and rate chain, and writes an RTF summary; ValidateData then colours grid cells
' that look suspect. DatabasePath, CostProfileToUse and ChannelToUse serve as both screen state
' and persisted settings.
Imports System.IO
Imports System.Xml

Public Class frmMain
    ''' <summary>
    ''' Thresholds and Rates are parallel three-element arrays, where Thresholds(k) is paired with
    ''' Rates(k). BaseRate is shown and saved but is never used when a cost is priced.
    ''' </summary>
    Friend Structure RateProfile
        Dim BaseRate As Double
        Dim Thresholds() As Integer
        Dim Rates() As Double
    End Structure

    Friend ProgramName As String = "ralriRex"
    ''' <summary>
    ''' The key is the profile name. The value holds 12 hour-profile names, with January at index 0,
    ''' and btnReadData_Click indexes it by Month - 1.
    ''' </summary>
    Friend CostProfiles As Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' The value holds 24 rate-profile names, indexed directly by hour 0 to 23.
    ''' </summary>
    Friend HourProfiles As Dictionary(Of String, List(Of String))
    Friend RateProfiles As Dictionary(Of String, RateProfile)
    ''' <summary>
    ''' While this is True, every tenLog line is also appended to the log file on the desktop.
    ''' </summary>
    Friend DebugOn As Boolean = True
    Friend DebugFn As String
    Friend NewProfileForm As frmNewProfile
    ''' <summary>
    ''' This stays True until tmrStartup_Tick finishes, so combo selections made during startup are
    ''' not saved back as CostProfileToUse.
    ''' </summary>
    Friend StartingUp As Boolean = True
    ''' <summary>
    ''' "X" marks an unset value. The startup code treats any length under 3 as unset and fills in a
    ''' default.
    ''' </summary>
    Friend DatabasePath As String = "X"
    Friend DbRecords As List(Of DbRecord)
    Friend CostProfileToUse As String = "X"
    ''' <summary>
    ''' The channel is kept as 1-based text. The combo index is always the channel minus one.
    ''' </summary>
    Friend ChannelToUse As String = "X"
    Friend FirstDate As DateTime
    Friend LastDate As DateTime
    ''' <summary>
    ''' The RTF opening group is left unclosed on purpose. Every render appends ReportContents and
    ''' then a single "}".
    ''' </summary>
    Friend ReportHeading As String
    Friend ReportContents As String = ""

    ''' <summary>
    ''' Load prepares the log path, hides the progress controls and checks the version. Profile
    ''' loading and database work are left to tmrStartup_Tick.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DebugFn = My.Computer.FileSystem.SpecialDirectories.Desktop
        ' A trailing backslash is added only if it is missing, so the file name joins to the
        ' desktop path correctly.
        If DebugFn.Substring(DebugFn.Length - 1, 1) <> "\" Then
            DebugFn += "\"
        End If
        DebugFn = DebugFn + "ralriRex.log"
        If DebugOn Then
            tenDebug("===============================================================")
            tenLog("Writing Debug Log to: " + DebugFn)
        End If

        NewProfileForm = New frmNewProfile
        NewProfileForm.Hide()

        MainForm = Me
        prgReadData.Hide()
        lblProgress.Hide()
        chkShowWhileUpdating.Checked = False
        ' The update button shares the top edge of the tab control and stays hidden unless a newer
        ' version is found.
        btnNewVersion.Top = tabCtrlReports.Top
        Try
            ' When the download fails, Results(0) is "0", so the comparison below always hides the
            ' button.
            Dim Results() As String = GetCurrentVersion(ProgramName)
            Dim TheVersion As String
            TheVersion = Version()
            Me.Text = ProgramName + " " + Version()
            ' The two "major.minor" strings are compared as numbers, so "2.1" against "1.9" shows
            ' the button. A non-numeric value makes CDbl throw, and the Catch logs it.
            If CDbl(Results(0)) > CDbl(TheVersion) Then
                ' Display NewVersion Button
                btnNewVersion.Text = "Version " + Results(0).Trim + " is Available"
                btnNewVersion.Show()
                tenLog("Newer version of this program is available")
            Else
                btnNewVersion.Hide()
            End If
        Catch ex As Exception
            tenLog("Error comparing program version to current version")
            tenLog("  Ex: " + ex.Message)
        End Try
        tmrStartup.Start()
    End Sub

    Private Sub tmrStartup_Tick(sender As Object, e As EventArgs) Handles tmrStartup.Tick
        ' The timer is stopped first so this startup work runs only once.
        tmrStartup.Stop()
        GetSavedProfiles()
        ' Default path if never set by user
        If DatabasePath.Length < 3 Then
            ' Default to AllUsersApplicationData Location
            Dim Dir As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
            ' The application-data path must contain "ralriRex" and the platform's folder separator.
            ' Everything before it is kept and the monitor client's database path is appended; if
            ' the name is absent, IndexOf returns -1 and Substring throws.
            Dim ix As Integer = Dir.IndexOf("ralriRex" & Path.DirectorySeparatorChar)
            ' For example, Dir "C:\ProgramData\ralriRex\ralriRex\1.0" gives ix 15 and keeps
            ' "C:\ProgramData\". That kept part ends in a separator, which lets the combined file
            ' path be appended directly.
            DatabasePath = Dir.Substring(0, ix)
            DatabasePath += Path.Combine("evnoRenDBclient", "evnoRenDBclient.db3")
            SaveProfiles()
        End If
        txtDatabasePath.Text = DatabasePath
        ' The combos must be filled after GetSavedProfiles, because they list the dictionary keys.
        FillComboBoxes()
        If CostProfileToUse.Length < 3 Then
            ' If nothing was saved, the first cost profile becomes the default. This throws if the
            ' settings contain no cost profile.
            CostProfileToUse = cboCostProfiles.Items(0)
            SaveProfiles()
        End If
        ' FillComboBoxes set this combo to index 0, so the saved profile is selected again here.
        ' StartingUp is still True, so the change is not saved.
        cboProfileToUse.SelectedIndex = cboProfileToUse.FindStringExact(CostProfileToUse)
        cboChannelToUse.Items.Clear()
        ' This builds channel entries "1" to "199", so an item's index is the channel number minus
        ' one.
        For i = 0 To 198
            cboChannelToUse.Items.Add((i + 1).ToString)
        Next
        If ChannelToUse = "X" Then
            ChannelToUse = "1"
        End If
        ' Setting SelectedIndex raises cboChannelToUse_SelectedIndexChanged, which saves the
        ' settings even during startup.
        cboChannelToUse.SelectedIndex = CInt(ChannelToUse) - 1
        ' This needs DatabasePath, so it must come after the defaulting above.
        OpenDatabase()

        ReportHeading = ""
        ReportHeading += "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1033{\fonttbl{\f0\fnil Segoe UI;}}{\*\generator Riched20 10.0.19041}\viewkind4\uc1"
        ReportHeading += "{\colortbl;\red0\green0\blue0;\red1\green0\blue0;}{\cf0}\pard\f0\fs20\par"
        ReportHeading += "{\pard\qc\fs30\b Monthly Electrical Cost Calculation Results\par}"
        ReportHeading += "{\pard\qc Created by ralriRex\par}"
        ' The colour table is declared a second time here. The later \cf references in
        ' ReportContents use its entries.
        ReportHeading += "{\colortbl;\red0\green0\blue0;\red255\green0\blue0;}{\cf0}"
        rtfReport.Clear()
        ' The closing brace is added only when rendering, so ReportHeading can be reused with
        ' report text placed before the brace.
        rtfReport.Rtf = ReportHeading + "}"

        StartingUp = False
    End Sub

    ''' <summary>
    ''' Returns two strings, the current version text in (0) and the download address in (1). When
    ''' loading fails, (0) stays "0" and (1) stays Nothing. When a node is missing, that entry keeps
    ''' its default.
    ''' </summary>
    Private Function GetCurrentVersion(theProduct As String) As String()
        Dim VersionTimeXmlFn As String = "http://downloads.example/products/ProductVersions.xml"
        Dim Doc As New XmlDocument
        Dim NodeList As XmlNodeList
        Dim MyNode As XmlNode
        Dim Version As String
        Dim URL As String
        Dim Results(1) As String
        Results(0) = "0"
        Try
            Doc.Load(VersionTimeXmlFn)
        Catch ex As Exception
            tenLog("GetCurrentVersion Failed to retrieve " + VersionTimeXmlFn)
            Return Results
        End Try

        ' The product name becomes an element name in the XPath, so the file is expected to hold
        ' Products/ralriRex/CurrentVersion. Only the first match is used.
        NodeList = Doc.DocumentElement.SelectNodes("/Products/" + theProduct + "/CurrentVersion")
        If NodeList.Count > 0 Then
            MyNode = NodeList.Item(0)
            ' FirstChild is the text node inside the element. An empty element would leave
            ' FirstChild as Nothing.
            Version = MyNode.FirstChild.InnerText
            Results(0) = Version
        End If
        NodeList = Doc.DocumentElement.SelectNodes("/Products/" + theProduct + "/URL")
        If NodeList.Count > 0 Then
            MyNode = NodeList.Item(0)
            URL = MyNode.FirstChild.InnerText
            Results(1) = URL
        End If

        Return Results
    End Function

    ''' <summary>
    ''' Each combo is rebuilt and set to its first item. Setting SelectedIndex raises the handlers
    ''' that redraw the matching grid or text boxes.
    ''' </summary>
    Friend Sub FillComboBoxes()

        FillCostComboBox()
        If cboCostProfiles.Items.Count > 0 Then
            cboCostProfiles.SelectedIndex = 0
        End If
        If cboProfileToUse.Items.Count > 0 Then
            cboProfileToUse.SelectedIndex = 0
        End If

        FillHourComboBox()
        If cboHourProfiles.Items.Count > 0 Then
            cboHourProfiles.SelectedIndex = 0
        End If

        FillRateComboBox()
        If cboRateProfiles.Items.Count > 0 Then
            cboRateProfiles.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Reads the settings file, first creating a default one if it is missing, and rebuilds all
    ''' three dictionaries plus the three scalar settings from its lines.
    ''' </summary>
    Friend Sub GetSavedProfiles()
        Dim Settings As System.Collections.Specialized.StringCollection
        Settings = New System.Collections.Specialized.StringCollection
        Dim SettingsPath As String
        SettingsPath = GetSettingsPath()
        tenLog("Retrieving Settings from: " + SettingsPath)

        If Not File.Exists(SettingsPath) Then
            ' Create and populate with default values
            tenLog("Not Settings file found, creating default Profiles")
            Dim SettingsFileWriter As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SettingsPath, False)
            ' The default chain is defCost, which points to defHour for all 12 months. defHour
            ' points to defRate for all 24 hours.
            SettingsFileWriter.WriteLine("CostProfile,defCost,defHour,defHour,defHour,defHour,defHour,defHour,defHour,defHour,defHour,defHour,defHour,defHour")
            Dim HourString As String
            HourString = "HourProfile,defHour"
            For i = 1 To 24
                HourString += ",defRate"
            Next
            SettingsFileWriter.WriteLine(HourString)
            ' defRate has a base rate of 0.5, thresholds of 100, 250 and 50000, and rates of 0.05,
            ' 0.06 and 0.04, in the field order the parser below expects.
            HourString = "RateProfile,defRate,0.5,100,250,50000,0.05,0.06,0.04"
            SettingsFileWriter.WriteLine(HourString)
            SettingsFileWriter.WriteLine("DatabasePath,X")
            SettingsFileWriter.WriteLine("CostProfileToUse,X")
            SettingsFileWriter.WriteLine("ChannelToUse,X")
            SettingsFileWriter.Close()
        End If

        Dim SettingsFileReader As StreamReader
        ' All lines are collected before any parsing starts. The reader is closed before the
        ' dictionaries are touched.
        SettingsFileReader = My.Computer.FileSystem.OpenTextFileReader(SettingsPath, System.Text.Encoding.Unicode)
        Settings.Clear()
        While True
            Dim Line As String
            Line = SettingsFileReader.ReadLine()
            If Line Is Nothing Then
                Exit While
            Else
                Settings.Add(Line)
            End If
        End While
        SettingsFileReader.Close()

        ' New dictionaries replace the old ones, so calling this again discards earlier in-memory
        ' edits. A name that appears twice in the file makes Add throw.
        CostProfiles = New Dictionary(Of String, List(Of String))
        HourProfiles = New Dictionary(Of String, List(Of String))
        RateProfiles = New Dictionary(Of String, RateProfile)
        For Each Element As String In Settings
            Dim Items() As String
            Dim RecordType As String
            ' Fields are split on commas, so profile names and values must not contain commas. A
            ' record with too few fields throws IndexOutOfRangeException.
            Items = Element.Split(",")
            RecordType = Items(0).Trim.ToUpper
            Select Case RecordType
                Case "COSTPROFILE"
                    Dim Profile As New List(Of String)
                    ' Fields 2 to 13 are the 12 monthly hour-profile names.
                    For i = 2 To 13
                        Profile.Add(Items(i))
                    Next
                    CostProfiles.Add(Items(1), Profile)
                Case "HOURPROFILE"
                    Dim Profile As New List(Of String)
                    ' Fields 2 to 25 are the 24 hourly rate-profile names, for hours 0 to 23.
                    For i = 2 To 25
                        Profile.Add(Items(i))
                    Next
                    HourProfiles.Add(Items(1), Profile)
                Case "RATEPROFILE"
                    Dim Profile As RateProfile
                    Dim Thresholds(2) As Integer
                    Dim Rates(2) As Double
                    ' These are conversions from text, the rates in the invariant culture that
                    ' SaveProfiles writes; a non-numeric field throws.
                    Profile.BaseRate = Double.Parse(Items(2), CultureInfo.InvariantCulture)
                    ' Thresholds are converted implicitly from text to Integer, so "250" becomes
                    ' 250. Non-numeric text throws.
                    Thresholds(0) = Items(3)
                    Thresholds(1) = Items(4)
                    Thresholds(2) = Items(5)
                    Profile.Thresholds = Thresholds
                    Rates(0) = Double.Parse(Items(6), CultureInfo.InvariantCulture)
                    Rates(1) = Double.Parse(Items(7), CultureInfo.InvariantCulture)
                    Rates(2) = Double.Parse(Items(8), CultureInfo.InvariantCulture)
                    Profile.Rates = Rates
                    RateProfiles.Add(Items(1), Profile)
                Case "DATABASEPATH"
                    DatabasePath = Items(1)
                Case "COSTPROFILETOUSE"
                    CostProfileToUse = Items(1)
                Case "CHANNELTOUSE"
                    ChannelToUse = Items(1)
                ' Unknown record types, including blank lines whose first field is empty, are
                ' logged and skipped.
                Case Else
                    tenLog("GetSavedProfiles: Invalide Record type found=" + Items(0))
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the whole settings file from memory, with cost, hour and rate records first and
    ''' then the three scalar settings. The fields are laid out exactly as GetSavedProfiles reads
    ''' them.
    ''' </summary>
    Friend Sub SaveProfiles()
        Dim Settings As System.Collections.Specialized.StringCollection
        Settings = New System.Collections.Specialized.StringCollection
        Settings.Clear()
        Dim Record As String
        For Each Element In CostProfiles
            Record = "CostProfile,"
            Record += Element.Key
            For Each Month As String In Element.Value
                Record += "," + Month
            Next
            Settings.Add(Record)
        Next
        For Each Element In HourProfiles
            Record = "HourProfile,"
            Record += Element.Key
            For Each Hour As String In Element.Value
                Record += "," + Hour
            Next
            Settings.Add(Record)
        Next
        For Each Element In RateProfiles
            Record = "RateProfile,"
            Record += Element.Key
            ' Rates are written in the invariant culture so the file reads back the same way under
            ' any regional setting.
            Record += "," + Element.Value.BaseRate.ToString(CultureInfo.InvariantCulture)
            Record += "," + Element.Value.Thresholds(0).ToString
            Record += "," + Element.Value.Thresholds(1).ToString
            Record += "," + Element.Value.Thresholds(2).ToString
            Record += "," + Element.Value.Rates(0).ToString(CultureInfo.InvariantCulture)
            Record += "," + Element.Value.Rates(1).ToString(CultureInfo.InvariantCulture)
            Record += "," + Element.Value.Rates(2).ToString(CultureInfo.InvariantCulture)
            Settings.Add(Record)
        Next
        Settings.Add("DatabasePath," + DatabasePath)
        Settings.Add("CostProfileToUse," + CostProfileToUse)
        Settings.Add("ChannelToUse," + ChannelToUse)

        Dim SettingsPath As String
        SettingsPath = GetSettingsPath()
        ' Passing False overwrites the file instead of appending to it.
        Dim SettingsFileWriter As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SettingsPath, False)
        For Each Line As String In Settings
            SettingsFileWriter.WriteLine(Line)
        Next
        SettingsFileWriter.Close()

    End Sub

    ''' <summary>
    ''' The settings file sits beside the executable and is named after ProgramName, giving
    ''' ralriRex.txt.
    ''' </summary>
    Function GetSettingsPath() As String
        Dim SettingsPath As String
        ' The application's own directory is used, so the settings follow the executable.
        SettingsPath = My.Application.Info.DirectoryPath()
        SettingsPath += "\" + ProgramName + ".txt"
        Return SettingsPath
    End Function

    ''' <summary>
    ''' Adds a timestamped line to the on-screen list and the debug file. The last item is then
    ''' selected so the list scrolls to the newest entry.
    ''' </summary>
    Friend Sub tenLog(Message As String)
        Me.lstLog.Items.Add(Format(Now(), "MM/dd HH:mm:ss ") + Message)
        tenDebug(Message)
        Me.lstLog.SelectedIndex = Me.lstLog.Items.Count - 1
    End Sub

    ''' <summary>
    ''' The file is opened, appended, flushed and closed on every call, so each line is on disk at
    ''' once. DebugFn must be set first, which is why Load builds it before logging anything.
    ''' </summary>
    Friend Sub tenDebug(ByVal s As String)
        ' Write a line of text to the Debug file
        If DebugOn Then
            Dim tw As TextWriter = File.AppendText(DebugFn)
            tw.WriteLine(Format(Now, "MM/dd HH:mm:ss ") + s)
            tw.Flush()
            tw.Close()
        End If
    End Sub

    Public Function Version() As String
        Dim myFileVersionInfo As FileVersionInfo
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        myFileVersionInfo = FileVersionInfo.GetVersionInfo(myAssembly.Location)
        Return myFileVersionInfo.FileMajorPart & "." & myFileVersionInfo.FileMinorPart
    End Function

    Private Sub cboCostProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCostProfiles.SelectedIndexChanged
        UpdateCostGrid()
    End Sub

    ''' <summary>
    ''' Shows one row per month for the selected cost profile, with the month abbreviation, the
    ''' hour-profile name and an "Update" button. A name with no matching hour profile is drawn red.
    ''' </summary>
    Friend Sub UpdateCostGrid()
        Dim Name As String
        Dim Profile As List(Of String)
        ' A valid selection is required. With SelectedIndex at -1, the Items lookup throws.
        Name = cboCostProfiles.Items(cboCostProfiles.SelectedIndex).ToString
        Profile = CostProfiles.Item(Name)
        grdMonths.Rows.Clear()
        For i = 1 To Profile.Count
            Dim Row(2) As String
            Dim ix As Integer
            Row(0) = MonthName(i, True)
            Row(1) = Profile(i - 1)
            Row(2) = "Update"
            ix = grdMonths.Rows.Add(Row)
            grdMonths.Rows(ix).Height = 18
            ' A red name marks a month that points to a missing hour profile, for example after
            ' that hour profile was deleted.
            If HourProfiles.Keys.Contains(Profile(i - 1)) Then
                grdMonths.Rows(ix).Cells(1).Style.ForeColor = Color.Black
            Else
                grdMonths.Rows(ix).Cells(1).Style.ForeColor = Color.Red

            End If
        Next
    End Sub

    Private Sub cboHourProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHourProfiles.SelectedIndexChanged
        UpdateHourGrid()
    End Sub

    ''' <summary>
    ''' Shows 24 rows, hours 0 to 23, for the selected hour profile. A rate-profile name that does
    ''' not exist is drawn red.
    ''' </summary>
    Friend Sub UpdateHourGrid()
        Dim Name As String
        Dim Profile As List(Of String)
        Name = cboHourProfiles.Items(cboHourProfiles.SelectedIndex).ToString
        Profile = HourProfiles.Item(Name)
        grdHours.Rows.Clear()
        For i = 1 To Profile.Count
            Dim Row(2) As String
            Dim ix As Integer
            Row(0) = (i - 1).ToString
            Row(1) = Profile(i - 1)
            Row(2) = "Update"
            ix = grdHours.Rows.Add(Row)
            grdHours.Rows(ix).Height = 18
            If RateProfiles.Keys.Contains(Profile(i - 1)) Then
                grdHours.Rows(ix).Cells(1).Style.ForeColor = Color.Black
            Else
                grdHours.Rows(ix).Cells(1).Style.ForeColor = Color.Red

            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the selected rate profile into the six text boxes, where the update and new buttons
    ''' read them back.
    ''' </summary>
    Private Sub cboRateProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRateProfiles.SelectedIndexChanged
        Dim Name As String
        Dim Profile As RateProfile
        Name = cboRateProfiles.Items(cboRateProfiles.SelectedIndex).ToString
        Profile = RateProfiles.Item(Name)
        txtBaseRate.Text = Profile.BaseRate.ToString
        Dim Thresholds() = Profile.Thresholds
        txtThreshold1.Text = Thresholds(0).ToString
        txtThreshold2.Text = Thresholds(1).ToString
        txtThreshold3.Text = Thresholds(2).ToString
        Dim Rates() = Profile.Rates
        txtRate1.Text = Rates(0).ToString
        txtRate2.Text = Rates(1).ToString
        txtRate3.Text = Rates(2).ToString
    End Sub

    ''' <summary>
    ''' Creates a rate profile from the values currently in the text boxes, under the name entered
    ''' in the dialog. An empty name cancels, and a duplicate name shows a message instead.
    ''' </summary>
    Private Sub btnNewRateProfile_Click(sender As Object, e As EventArgs) Handles btnNewRateProfile.Click
        Dim Name As String

        NewProfileForm.txtNewName.Select()
        NewProfileForm.ShowDialog()
        Name = NewProfileForm.txtResult.Text
        If Name.Length > 0 Then
            tenDebug("Creating new Rate Profile: " + Name)
            If RateProfiles.Keys.Contains(Name) Then
                MsgBox("A Rate Profile with the name " + Name + " already exists", MsgBoxStyle.ApplicationModal, ProgramName)
                Exit Sub
            End If

            Dim NewProfile As RateProfile
            NewProfile = New RateProfile
            ' CDbl and CInt throw on non-numeric text before anything is added.
            NewProfile.BaseRate = CDbl(txtBaseRate.Text)
            Dim Thresholds(2) As Integer
            Thresholds(0) = CInt(txtThreshold1.Text)
            Thresholds(1) = CInt(txtThreshold2.Text)
            Thresholds(2) = CInt(txtThreshold3.Text)
            NewProfile.Thresholds = Thresholds
            Dim Rates(2) As Double
            Rates(0) = CDbl(txtRate1.Text)
            Rates(1) = CDbl(txtRate2.Text)
            Rates(2) = CDbl(txtRate3.Text)
            NewProfile.Rates = Rates

            RateProfiles.Add(Name, NewProfile)
            SaveProfiles()

            ' The hour grid is redrawn because a name that was drawn red may now exist.
            UpdateHourGrid()

            FillRateComboBox()
            Dim ix As Integer
            ' The combo was just filled from Keys in the same order, so the key's array index is
            ' also its combo index.
            ix = Array.IndexOf(RateProfiles.Keys.ToArray(), Name)
            cboRateProfiles.SelectedIndex = ix
        End If

    End Sub

    ''' <summary>
    ''' Deleting is refused while only one profile is left. Hour profiles that still name the
    ''' removed profile then show it in red.
    ''' </summary>
    Private Sub btnDeleteRateProfile_Click(sender As Object, e As EventArgs) Handles btnDeleteRateProfile.Click
        If cboRateProfiles.Items.Count < 2 Then
            MsgBox("You cannot delete the last Profile", MsgBoxStyle.ApplicationModal, ProgramName)
            Exit Sub
        End If
        Dim Name As String
        Name = cboRateProfiles.Items(cboRateProfiles.SelectedIndex)

        Dim res As MsgBoxResult = MsgBox("Do you want to delete Rate Profile " + Name + "?", MsgBoxStyle.YesNo, ProgramName)
        If res = MsgBoxResult.Yes Then
            tenDebug("Removing Rate Profile " + Name)
            RateProfiles.Remove(Name)
            SaveProfiles()
            FillRateComboBox()
            ' Selecting index 0 refreshes the text boxes with the first remaining profile.
            cboRateProfiles.SelectedIndex = 0

            UpdateHourGrid()
        End If
    End Sub

    Friend Sub FillRateComboBox()
        cboRateProfiles.Items.Clear()
        For Each Key In RateProfiles.Keys
            cboRateProfiles.Items.Add(Key)
        Next
    End Sub

    Friend Sub FillHourComboBox()
        cboHourProfiles.Items.Clear()
        For Each Key In HourProfiles.Keys
            cboHourProfiles.Items.Add(Key)
        Next
    End Sub

    Friend Sub FillCostComboBox()
        cboCostProfiles.Items.Clear()
        cboProfileToUse.Items.Clear()
        For Each Key In CostProfiles.Keys
            cboCostProfiles.Items.Add(Key)
            cboProfileToUse.Items.Add(Key)
        Next
        ' Clearing the list drops the choice, so the profile in use is chosen again.
        cboProfileToUse.SelectedIndex = cboProfileToUse.FindStringExact(CostProfileToUse)
    End Sub

    ''' <summary>
    ''' Removes the entry and adds it again under the same name, because Dictionary.Add throws on an
    ''' existing key. The boxes are read first, so a non-numeric entry throws before the removal.
    ''' </summary>
    Private Sub btnUpdateRateProfile_Click(sender As Object, e As EventArgs) Handles btnUpdateRateProfile.Click
        Dim Name As String
        Name = cboRateProfiles.Items(cboRateProfiles.SelectedIndex)
        Dim NewProfile As RateProfile
        NewProfile = New RateProfile
        NewProfile.BaseRate = CDbl(txtBaseRate.Text)
        Dim Thresholds(2) As Integer
        Thresholds(0) = CInt(txtThreshold1.Text)
        Thresholds(1) = CInt(txtThreshold2.Text)
        Thresholds(2) = CInt(txtThreshold3.Text)
        NewProfile.Thresholds = Thresholds
        Dim Rates(2) As Double
        Rates(0) = CDbl(txtRate1.Text)
        Rates(1) = CDbl(txtRate2.Text)
        Rates(2) = CDbl(txtRate3.Text)
        NewProfile.Rates = Rates

        ' Only an existing entry is replaced. A missing name is logged and nothing is saved.
        If RateProfiles.Keys.Contains(Name) Then
            ' Delete the old
            RateProfiles.Remove(Name)
        Else
            tenLog("Cannot Update Rate Profile " + Name + " because it was not found")
            Exit Sub
        End If

        tenDebug("Creating new Rate Profile: " + Name)
        If RateProfiles.Keys.Contains(Name) Then
            tenLog("A Rate Profile with the name " + Name + " already exists")
            Exit Sub
        End If

        ' The values read from the text boxes above are saved under the same name.
        RateProfiles.Add(Name, NewProfile)
        SaveProfiles()


        FillRateComboBox()
        Dim ix As Integer
        ix = Array.IndexOf(RateProfiles.Keys.ToArray(), Name)
        cboRateProfiles.SelectedIndex = ix
    End Sub

    ''' <summary>
    ''' Replaces the selected hour profile with the 24 names now in column 1 of grdHours. The grid
    ''' must hold 24 filled rows, because a Nothing cell value throws on ToString.
    ''' </summary>
    Friend Sub UpdateHourProfile()
        Dim Name As String
        Dim Profile As New List(Of String)
        Name = cboHourProfiles.Items(cboHourProfiles.SelectedIndex)
        If HourProfiles.Keys.Contains(Name) Then
            ' Delete the old
            HourProfiles.Remove(Name)
        Else
            tenLog("Cannot Update Hour Profile " + Name + " because it was not found")
            Exit Sub
        End If

        tenDebug("Creating new Hour Profile: " + Name)
        If HourProfiles.Keys.Contains(Name) Then
            tenLog("An Hour Profile with the name " + Name + " already exists")
            Exit Sub
        End If

        Profile.Clear()
        For i = 0 To 23
            Profile.Add(grdHours.Rows(i).Cells(1).Value.ToString)
        Next

        HourProfiles.Add(Name, Profile)
        SaveProfiles()

        FillHourComboBox()
        Dim ix As Integer
        ix = Array.IndexOf(HourProfiles.Keys.ToArray(), Name)
        cboHourProfiles.SelectedIndex = ix
    End Sub

    ''' <summary>
    ''' The new hour profile copies the 24 rate names now shown in grdHours, so it starts as a clone
    ''' of the profile on screen.
    ''' </summary>
    Private Sub btnNewHourProfile_Click(sender As Object, e As EventArgs) Handles btnNewHourProfile.Click
        Dim Name As String
        Dim Profile As List(Of String)
        Profile = New List(Of String)
        NewProfileForm.txtNewName.Select()
        NewProfileForm.txtNewName.Text = ""
        NewProfileForm.ShowDialog()
        Name = NewProfileForm.txtResult.Text
        If Name.Length > 0 Then
            tenDebug("Creating new Hour Profile: " + Name)
            If HourProfiles.Keys.Contains(Name) Then
                tenLog("An Hour Profile with the name " + Name + " already exists")
                Exit Sub
            End If

            Profile.Clear()
            For i = 0 To 23
                Profile.Add(grdHours.Rows(i).Cells(1).Value.ToString)
            Next

            HourProfiles.Add(Name, Profile)

            SaveProfiles()
            ' The cost grid is redrawn because months that named this profile may stop showing
            ' red.
            UpdateCostGrid()

            FillHourComboBox()
            Dim ix As Integer
            ix = Array.IndexOf(HourProfiles.Keys.ToArray(), Name)
            cboHourProfiles.SelectedIndex = ix
        End If

    End Sub

    ''' <summary>
    ''' Clicking column 2, the "Update" button, writes the selected rate profile into that hour and
    ''' saves the hour profile. Clicking column 1 selects that hour's rate profile so its values are
    ''' shown.
    ''' </summary>
    Private Sub grdHours_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdHours.CellContentClick
        If e.ColumnIndex = 2 And e.RowIndex >= 0 Then
            grdHours.Rows(e.RowIndex).Cells(1).Value = cboRateProfiles.Items(cboRateProfiles.SelectedIndex).ToString
            UpdateHourProfile()
        End If

        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            Dim SelectedProfile As String
            SelectedProfile = grdHours.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
            cboRateProfiles.SelectedIndex = cboRateProfiles.FindStringExact(SelectedProfile)
        End If
    End Sub

    ''' <summary>
    ''' This works the same way one level up. "Update" sets the month to the selected hour profile,
    ''' and clicking the name selects that hour profile.
    ''' </summary>
    Private Sub grdMonths_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdMonths.CellContentClick
        If e.ColumnIndex = 2 And e.RowIndex >= 0 Then
            grdMonths.Rows(e.RowIndex).Cells(1).Value = cboHourProfiles.Items(cboHourProfiles.SelectedIndex).ToString
            UpdateCostProfile()
        End If

        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            Dim SelectedProfile As String
            SelectedProfile = grdMonths.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
            cboHourProfiles.SelectedIndex = cboHourProfiles.FindStringExact(SelectedProfile)
        End If
    End Sub

    ''' <summary>
    ''' Deleting is refused while only one cost profile is left. After removal the combos are
    ''' rebuilt and the first profile is shown.
    ''' </summary>
    Private Sub btnDeleteCostProfile_Click(sender As Object, e As EventArgs) Handles btnDeleteCostProfile.Click
        If cboCostProfiles.Items.Count < 2 Then
            MsgBox("You cannot delete the last Profile", MsgBoxStyle.ApplicationModal, ProgramName)
            Exit Sub
        End If
        Dim Name As String
        Name = cboCostProfiles.Items(cboCostProfiles.SelectedIndex)

        Dim res As MsgBoxResult = MsgBox("Do you want to delete Cost Profile " + Name + "?", MsgBoxStyle.YesNo, ProgramName)
        If res = MsgBoxResult.Yes Then
            tenDebug("Removing Cost Profile " + Name)
            CostProfiles.Remove(Name)
            SaveProfiles()
            FillCostComboBox()
            cboCostProfiles.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' After removal, UpdateCostGrid marks any month that still names the deleted hour profile in
    ''' red.
    ''' </summary>
    Private Sub btnDeleteHourProfile_Click(sender As Object, e As EventArgs) Handles btnDeleteHourProfile.Click
        If cboHourProfiles.Items.Count < 2 Then
            MsgBox("You cannot delete the last Profile", MsgBoxStyle.ApplicationModal, ProgramName)
            Exit Sub
        End If
        Dim Name As String
        Name = cboHourProfiles.Items(cboHourProfiles.SelectedIndex)

        Dim res As MsgBoxResult = MsgBox("Do you want to delete Hour Profile " + Name + "?", MsgBoxStyle.YesNo, ProgramName)
        If res = MsgBoxResult.Yes Then
            tenDebug("Removing Hour Profile " + Name)
            HourProfiles.Remove(Name)
            SaveProfiles()
            FillHourComboBox()
            cboHourProfiles.SelectedIndex = 0
            UpdateCostGrid()
        End If
    End Sub

    ''' <summary>
    ''' The new cost profile copies the 12 hour-profile names now shown in grdMonths.
    ''' </summary>
    Private Sub btnNewCostProfile_Click(sender As Object, e As EventArgs) Handles btnNewCostProfile.Click
        Dim Name As String
        Dim Profile As List(Of String)
        Profile = New List(Of String)
        NewProfileForm.txtNewName.Select()
        NewProfileForm.txtNewName.Text = ""
        NewProfileForm.ShowDialog()
        Name = NewProfileForm.txtResult.Text
        If Name.Length > 0 Then
            tenDebug("Creating new Cost Profile: " + Name)
            If CostProfiles.Keys.Contains(Name) Then
                tenLog("A Cost Profile with the name " + Name + " already exists")
                Exit Sub
            End If

            Profile.Clear()
            For i = 0 To 11
                Profile.Add(grdMonths.Rows(i).Cells(1).Value.ToString)
            Next

            CostProfiles.Add(Name, Profile)

            SaveProfiles()
            FillCostComboBox()
            Dim ix As Integer
            ix = Array.IndexOf(CostProfiles.Keys.ToArray(), Name)
            cboCostProfiles.SelectedIndex = ix
        End If

    End Sub

    ''' <summary>
    ''' Replaces the selected cost profile with the 12 names now in column 1 of grdMonths, then
    ''' saves and reselects it.
    ''' </summary>
    Friend Sub UpdateCostProfile()
        Dim Name As String
        Dim Profile As New List(Of String)
        Name = cboCostProfiles.Items(cboCostProfiles.SelectedIndex)
        If CostProfiles.Keys.Contains(Name) Then
            ' Delete the old
            CostProfiles.Remove(Name)
        Else
            tenLog("Cannot Update Cost Profile " + Name + " because it was not found")
            Exit Sub
        End If

        tenDebug("Creating new Cost Profile: " + Name)
        If CostProfiles.Keys.Contains(Name) Then
            tenLog("An Cost Profile with the name " + Name + " already exists")
            Exit Sub
        End If

        Profile.Clear()
        For i = 0 To 11
            Profile.Add(grdMonths.Rows(i).Cells(1).Value.ToString)
        Next

        CostProfiles.Add(Name, Profile)

        SaveProfiles()
        FillCostComboBox()
        Dim ix As Integer
        ix = Array.IndexOf(CostProfiles.Keys.ToArray(), Name)
        cboCostProfiles.SelectedIndex = ix
    End Sub

    Friend Sub OpenDatabase()
        db = New evnoRenDB(DatabasePath)
        FirstDate = db.GetFirstRecordDate
        tenLog("First Record: " + FirstDate.ToString)
        LastDate = db.GetLastRecordDate
        tenLog("Last Record: " + LastDate.ToString)
        ' MinDate is widened first so that setting MaxDate never falls below the old MinDate,
        ' which would make DateTimePicker throw. MinDate is then narrowed to FirstDate.
        datFirst.MinDate = DateTimePicker.MinDateTime
        datFirst.MaxDate = LastDate
        datFirst.MinDate = FirstDate
        datLast.MinDate = DateTimePicker.MinimumDateTime
        datLast.MaxDate = LastDate
        datLast.MinDate = FirstDate
        ' Both pickers start out covering the full stored range.
        datFirst.Value = FirstDate
        datLast.Value = LastDate
    End Sub

    ''' <summary>
    ''' Builds the report text, loads the records for the chosen channel and dates into DbRecords,
    ''' prices them row by row into grdData, and then runs ValidateData.
    ''' </summary>
    Private Sub btnReadData_Click(sender As Object, e As EventArgs) Handles btnReadData.Click
        If Not chkShowWhileUpdating.Checked Then
            ' Do not display text and making records of each record added
            tabCtrlReports.SelectedIndex = 0
        Else
            ' Display records while adding
            tabCtrlReports.SelectedIndex = 1
        End If

        ReportContents = ""
        ReportContents += "{\line}"
        ReportContents += "{\pard Report Created: " + Now.ToString + "\par}"
        ReportContents += "{\pard Cost Profile: " + cboProfileToUse.Items(cboProfileToUse.SelectedIndex).ToString + "\par}"
        ReportContents += "{\line}"
        ReportContents += "{\pard Reporting Period Starts: " + datFirst.Value.ToString + "\par}"
        ReportContents += "{\pard Reporting Period Ends: " + datLast.Value.ToString + "\par}"

        ' The early render shows the report header before the possibly slow record loop begins.
        rtfReport.Rtf = ReportHeading + ReportContents + "}"

        grdData.Rows.Clear()
        grdData.Refresh()
        tabCtrlReports.Refresh()


        Dim TotalkWh As Double
        Dim EstkWhPerMonth As Double
        Dim TotalCost As Double
        Dim EstCostPerMonth As Double
        Dim EstDuration As Double
        Dim WsTotal As Double
        Dim Percent As Double

        Dim ix As Integer
        Dim Channel As Integer

        Dim Name As String
        Dim CostProfile As List(Of String)
        Dim HourProfile As List(Of String)
        Dim Profile As RateProfile

        ' The item text, such as "3", is converted implicitly to the Integer channel.
        Channel = cboChannelToUse.Items(cboChannelToUse.SelectedIndex)
        Dim DateFirstSelected As DateTime = datFirst.Value
        Dim DateLastSelected As DateTime = datLast.Value

        DbRecords = db.GetChannelRecords(DateFirstSelected, DateLastSelected, Channel)
        ' At least two records are required. Fewer ends the report with a note and leaves the grid
        ' empty.
        If DbRecords.Count < 2 Then
            tenLog("Database does not contain enough entries to generate meaningful report: " + DbRecords.Count.ToString)

            ReportContents += "{\line}"
            ReportContents += "{\pard Database does not contain enough records for a meaningful report, terminating report\par}"

            rtfReport.Rtf = ReportHeading + ReportContents + "}"
            rtfReport.Refresh()

            Exit Sub
        End If
        prgReadData.Minimum = 1
        prgReadData.Maximum = DbRecords.Count + 1
        prgReadData.Value = 1
        prgReadData.Show()
        lblProgress.Text = "Reading Data"
        lblProgress.Show()
        lblProgress.Refresh()

        Name = cboProfileToUse.Items(cboProfileToUse.SelectedIndex).ToString
        CostProfile = CostProfiles.Item(Name)
        TotalkWh = 0
        TotalCost = 0

        For Each Element In DbRecords
            ' Columns: 0 to 3 hold the date and hour; 4 the seconds span; 5 the energy; 6 the
            ' running total; 7 and 8 the hour and rate profile names; 9 the base rate; 10 and 11
            ' the threshold and rate used; 12 and 13 the hour cost and running cost.
            Dim Row(13) As String
            Row(0) = Element.Year.ToString
            Row(1) = Element.Month.ToString
            Row(2) = Element.Day.ToString
            Row(3) = Element.Hour.ToString
            Row(5) = Format(Element.kWs, "0.0000")
            TotalkWh += Element.kWs
            Row(6) = Format(TotalkWh, "0.0000")

            ' WOW all the lookup needed to determine the proper rate (cost) for the hour in question
            Name = CostProfile(Element.Month - 1)
            Row(7) = Name
            HourProfile = HourProfiles.Item(Name)
            Name = HourProfile(Element.Hour)
            Row(8) = Name
            Profile = RateProfiles.Item(Name)
            Row(9) = Format(Profile.BaseRate, "0.000")
            ' The tier depends on the running total including this record. With defRate, a total
            ' of 80 uses 0.05, 180 uses 0.06, and 300 or more uses 0.04, with no upper limit.
            If TotalkWh <= Profile.Thresholds(0) Then
                Row(10) = Profile.Thresholds(0)
                Row(11) = Profile.Rates(0)
            Else
                If TotalkWh <= Profile.Thresholds(1) Then
                    Row(10) = Profile.Thresholds(1)
                    Row(11) = Profile.Rates(1)
                Else
                    Row(10) = Profile.Thresholds(2)
                    Row(11) = Profile.Rates(2)
                End If
            End If
            ' Row(11) holds the rate as text and is converted back for the multiplication. Energy
            ' 1.5 at 0.06 gives "0.0900".
            Row(12) = Format(Element.kWs * Row(11), "0.0000")
            ' The rounded text is summed, so TotalCost equals the sum of the displayed column.
            TotalCost += CDbl(Row(12))
            Row(13) = Format(TotalCost, "0.0000")

            Row(4) = (Element.LastSecs - Element.FirstSecs).ToString
            ix = grdData.Rows.Add(Row)
            grdData.Rows(ix).Height = 18
            ' Scrolling to each new row lets the user watch rows arrive when the data tab is
            ' showing.
            grdData.FirstDisplayedScrollingRowIndex = ix
            grdData.Refresh()
            prgReadData.Value += 1
            prgReadData.Refresh()
        Next
        ' The average per record is scaled by 24 × 30, assuming one record per hour. For example,
        ' 60 kWh over 48 records gives 1.25 × 720 = 900 kWh.
        EstkWhPerMonth = TotalkWh / DbRecords.Count * 24 * 30
        tenLog("Monthly kWh Estimate = " + EstkWhPerMonth.ToString + " kWh")
        EstCostPerMonth = TotalCost / DbRecords.Count * 30 * 24
        tenLog("Monthly Cost Estimate = " + Format(EstCostPerMonth, "$#,##0.00"))

        prgReadData.Hide()
        lblProgress.Hide()

        ReportContents += "{\line}"
        ReportContents += "{\pard Database Records Processed: " + DbRecords.Count.ToString + "\par}"
        ReportContents += "{\pard Electricity Used: " + Format(TotalkWh, "0.00") + " kWh\par}"
        ReportContents += "{\pard Cost: " + Format(TotalCost, "$#,##0.00") + "\par}"
        ReportContents += "{\line}"
        ReportContents += "{\pard Estimated Monthly kWh: " + Format(EstkWhPerMonth, "0.00") + "\par}"
        ReportContents += "{\pard Estimated Monthly Cost: " + Format(EstCostPerMonth, "$#,##0.00") + "\par}"

        rtfReport.Rtf = ReportHeading + ReportContents + "}"
        rtfReport.Refresh()


        ' This cross-check runs after the report is written, so reusing EstkWhPerMonth here does
        ' not change the report.
        EstDuration = DbRecords(DbRecords.Count - 1).LastSecs - DbRecords(0).FirstSecs
        WsTotal = DbRecords(DbRecords.Count - 1).LastWs - DbRecords(0).FirstWs
        ' Ws divided by seconds gives watts, divided by 1000 gives kW, and multiplied by the
        ' record count gives kWh. For example, 7,200,000 Ws over 7200 s is 1 kW, which over 2
        ' records is 2 kWh.
        EstkWhPerMonth = (WsTotal / EstDuration) / 1000 * DbRecords.Count
        Percent = Math.Abs(TotalkWh - EstkWhPerMonth) / EstkWhPerMonth * 100

        tenLog("Sum of hours = " + TotalkWh.ToString + "   Span = " + EstkWhPerMonth.ToString + "     (" + Format(Percent, "0.0000") + " %)")

        ' A True result means at least one pass flagged a cell, so a warning line is appended and
        ' the report scrolls to it.
        If ValidateData() Then
            ReportContents += "{\line}"
            ReportContents += "{\pard\cf1 ===> Several warnings were flagged in the data that should be investigated\par}"
            rtfReport.Rtf = ReportHeading + ReportContents + "}"
            rtfReport.SelectionStart = rtfReport.Text.Length
            rtfReport.ScrollToCaret()
            rtfReport.Refresh()
        End If
        grdData.Show()

    End Sub

    Private Sub cboChannelToUse_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboChannelToUse.SelectedIndexChanged
        ' Every change is saved at once, including the change made during startup.
        ChannelToUse = (cboChannelToUse.SelectedIndex + 1).ToString()
        SaveProfiles()
    End Sub

    Private Sub cboProfileToUse_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProfileToUse.SelectedIndexChanged
        ' Startup selections are ignored so that loading does not overwrite the saved choice.
        If Not StartingUp Then
            CostProfileToUse = cboProfileToUse.Items(cboProfileToUse.SelectedIndex)
            SaveProfiles()
        End If
    End Sub

    ''' <summary>
    ''' The chosen file becomes DatabasePath, is saved, and is opened at once, which also resets the
    ''' date pickers to the new range.
    ''' </summary>
    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim FileDialog As OpenFileDialog = New OpenFileDialog()
        FileDialog.FileName = ""
        FileDialog.Filter = "Database files (*.db3)|*.db3|All files (*.*)|*.*"
        FileDialog.Title = "Set Path to Brultech Database"
        Dim ReturnValue As DialogResult = FileDialog.ShowDialog()
        If ReturnValue = DialogResult.OK Then
            Dim NewPath As String
            NewPath = FileDialog.FileName
            txtDatabasePath.Text = NewPath
            DatabasePath = NewPath
            SaveProfiles()
            OpenDatabase()
        End If
    End Sub


    ''' <summary>
    ''' Runs three passes over DbRecords and colours the cells of the grdData row with the same
    ''' index, so the grid must still hold exactly the rows btnReadData_Click added. Returns True if
    ''' any pass flagged something.
    ''' </summary>
    Friend Function ValidateData() As Boolean
        Dim Back1 As DbRecord
        Dim Back0 As DbRecord
        Dim Front0 As DbRecord
        Dim BackDurationSecs As Double
        Dim FrontDurationSecs As Double
        Dim MidDurationSecs As Double
        Dim TotalDurationSecs As Double
        Dim DeltaSecs As Double
        Dim DeltaPercent As Double
        Dim ThisDate As DateTime
        Dim ThatDate As DateTime
        Dim Delta As Integer
        Dim ErrorDetected As Boolean = False

        If Not chkShowWhileUpdating.Checked Then
            grdData.Hide()
        End If

        ' The first pass needs three consecutive records, so it is skipped when there are fewer
        ' than three.
        If DbRecords.Count > 2 Then
            prgReadData.Minimum = 0
            prgReadData.Maximum = DbRecords.Count - 2
            prgReadData.Value = 0
            prgReadData.Show()
            lblProgress.Text = "Validating kWh"
            lblProgress.Show()
            lblProgress.Refresh()
            grdData.FirstDisplayedScrollingRowIndex = 0
            For i = 0 To DbRecords.Count - 3
                Back0 = DbRecords(i)
                Back1 = DbRecords(i + 1)
                Front0 = DbRecords(i + 2)

                BackDurationSecs = Back0.LastWs - Back0.FirstWs
                MidDurationSecs = Back1.LastWs - Back1.FirstWs
                FrontDurationSecs = Front0.LastWs - Front0.FirstWs
                ' Subtracting the two outer spans from the total Ws change leaves the middle span
                ' plus any gaps around it. With spans 1000 to 2000, 2000 to 3000 and 3000 to 4000,
                ' DeltaSecs is 1000, which equals the middle span, so nothing is flagged.
                TotalDurationSecs = Front0.LastWs - Back0.FirstWs

                DeltaSecs = TotalDurationSecs - BackDurationSecs - FrontDurationSecs
                DeltaPercent = Math.Abs(DeltaSecs - MidDurationSecs) / MidDurationSecs
                ' A difference of more than 1% of the middle span marks that middle row's energy
                ' cell in bold red.
                If DeltaPercent > 0.01 Then
                    grdData.Rows(i + 1).Cells(5).Style.ForeColor = Color.Red
                    grdData.Rows(i + 1).Cells(5).Style.Font = New Font(DefaultFont, FontStyle.Bold)
                    ErrorDetected = True
                End If

                prgReadData.Value += 1
                prgReadData.Refresh()
                grdData.FirstDisplayedScrollingRowIndex = i
                grdData.Refresh()
            Next
            prgReadData.Hide()
            lblProgress.Hide()
        End If

        ' The second pass checks that consecutive records are exactly one hour apart. For example,
        ' 13:00 followed by 15:00 gives 2, and a repeated hour gives 0.
        If DbRecords.Count > 1 Then
            prgReadData.Minimum = 0
            prgReadData.Maximum = DbRecords.Count - 1
            prgReadData.Value = 0
            prgReadData.Show()
            lblProgress.Text = "Locating Missing Records"
            lblProgress.Show()
            lblProgress.Refresh()
            grdData.FirstDisplayedScrollingRowIndex = 0
            For i = 0 To DbRecords.Count - 2
                Back0 = DbRecords(i)
                Back1 = DbRecords(i + 1)
                ThisDate = New DateTime(Back0.Year, Back0.Month, Back0.Day, Back0.Hour, 0, 0)
                ThatDate = New DateTime(Back1.Year, Back1.Month, Back1.Day, Back1.Hour, 0, 0)
                Delta = DateDiff(DateInterval.Hour, ThisDate, ThatDate)
                ' Both rows of the pair have their year, month, day and hour cells set in bold
                ' blue.
                If (Delta <> 1) Then
                    ' Time between two successive records is not exactly 1 hour
                    grdData.Rows(i).Cells(3).Style.ForeColor = Color.Blue
                    grdData.Rows(i).Cells(3).Style.Font = New Font(DefaultFont, FontStyle.Bold)

                    grdData.Rows(i + 1).Cells(3).Style.ForeColor = Color.Blue
                    grdData.Rows(i + 1).Cells(3).Style.Font = New Font(DefaultFont, FontStyle.Bold)

                    grdData.Rows(i).Cells(2).Style.ForeColor = Color.Blue
                    grdData.Rows(i).Cells(2).Style.Font = New Font(DefaultFont, FontStyle.Bold)

                    grdData.Rows(i + 1).Cells(2).Style.ForeColor = Color.Blue
                    grdData.Rows(i + 1).Cells(2).Style.Font = New Font(DefaultFont, FontStyle.Bold)

                    grdData.Rows(i).Cells(1).Style.ForeColor = Color.Blue
                    grdData.Rows(i).Cells(1).Style.Font = New Font(DefaultFont, FontStyle.Bold)

                    grdData.Rows(i + 1).Cells(1).Style.ForeColor = Color.Blue
                    grdData.Rows(i + 1).Cells(1).Style.Font = New Font(DefaultFont, FontStyle.Bold)

                    grdData.Rows(i).Cells(0).Style.ForeColor = Color.Blue
                    grdData.Rows(i).Cells(0).Style.Font = New Font(DefaultFont, FontStyle.Bold)

                    grdData.Rows(i + 1).Cells(0).Style.ForeColor = Color.Blue
                    grdData.Rows(i + 1).Cells(0).Style.Font = New Font(DefaultFont, FontStyle.Bold)

                    ErrorDetected = True
                End If

                prgReadData.Value += 1
                prgReadData.Refresh()
                grdData.FirstDisplayedScrollingRowIndex = i
                grdData.Refresh()
            Next
            prgReadData.Hide()
            lblProgress.Hide()
        End If

        ' The third pass checks each record on its own, so it runs for any count, including a
        ' single record.
        prgReadData.Minimum = 0
        prgReadData.Maximum = DbRecords.Count
        prgReadData.Value = 0
        prgReadData.Show()
        lblProgress.Text = "Validating Seconds Field"
        lblProgress.Show()
        lblProgress.Refresh()
        grdData.FirstDisplayedScrollingRowIndex = 0
        For i = 0 To DbRecords.Count - 1
            Back0 = DbRecords(i)
            FrontDurationSecs = Back0.FirstSecs
            BackDurationSecs = Back0.LastSecs
            MidDurationSecs = BackDurationSecs - FrontDurationSecs
            TotalDurationSecs = (60 * 60) ' 3600 secs
            DeltaSecs = Math.Abs(TotalDurationSecs - MidDurationSecs)
            DeltaPercent = DeltaSecs / TotalDurationSecs
            ' A span that differs from 3600 s by more than 2%, or 72 s, is flagged. 3520 s gives
            ' 80 s, or 2.2%, and is flagged, while 3540 s gives 1.67% and is not. The seconds cell
            ' is set in bold purple.
            If DeltaPercent > 0.02 Then
                grdData.Rows(i).Cells(4).Style.ForeColor = Color.Purple
                grdData.Rows(i).Cells(4).Style.Font = New Font(DefaultFont, FontStyle.Bold)
                ErrorDetected = True
            End If

            prgReadData.Value += 1
            prgReadData.Refresh()
            grdData.FirstDisplayedScrollingRowIndex = i
            grdData.Refresh()
        Next
        prgReadData.Hide()
        lblProgress.Hide()
        ' The grid returns to the top and is shown again, since it was hidden at the start when
        ' live display was off.
        grdData.FirstDisplayedScrollingRowIndex = 0
        grdData.Show()
        If ErrorDetected Then
            tenLog("Error(s) found in DB records, flagged in list above")
        End If
        Return ErrorDetected
    End Function

    ''' <summary>
    ''' Fetches the download address again and opens it through the shell. Only absolute http or
    ''' https addresses are launched, and anything else is logged.
    ''' </summary>
    Private Sub btnNewVersion_Click(sender As Object, e As EventArgs) Handles btnNewVersion.Click
        Dim URL As String
        Dim Browser As New Process()
        Try
            URL = GetCurrentVersion(ProgramName)(1)
            Dim PageUri As Uri = Nothing
            ' A Nothing address from a failed download makes TryCreate return False, so that case
            ' is logged here as well.
            If Not Uri.TryCreate(URL, UriKind.Absolute, PageUri) OrElse
               (PageUri.Scheme <> Uri.UriSchemeHttp AndAlso PageUri.Scheme <> Uri.UriSchemeHttps) Then
                tenLog("Could not display ralriRex web page.  Not a web address: " + URL)
                Exit Sub
            End If
            ' UseShellExecute hands the address to the system so it opens in the default browser
            ' instead of being run as a program.
            Browser.StartInfo.UseShellExecute = True
            Browser.StartInfo.FileName = PageUri.AbsoluteUri
            Browser.StartInfo.CreateNoWindow = True
            Browser.Start()
        Catch ex As Exception
            tenLog("Could not display ralriRex web page.  Ex: " + ex.Message)
        End Try
    End Sub
End Class
