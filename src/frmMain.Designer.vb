<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tabCtrlReports = New System.Windows.Forms.TabControl()
        Me.tabReport = New System.Windows.Forms.TabPage()
        Me.rtfReport = New System.Windows.Forms.RichTextBox()
        Me.tabData = New System.Windows.Forms.TabPage()
        Me.grdData = New System.Windows.Forms.DataGridView()
        Me.colYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSecs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colkWh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccumkWh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHourProfile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRateProfile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBaseRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colThreshold = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colThresholdRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCostAccum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabCostOptions = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnDeleteRateProfile = New System.Windows.Forms.Button()
        Me.btnUpdateRateProfile = New System.Windows.Forms.Button()
        Me.btnNewRateProfile = New System.Windows.Forms.Button()
        Me.txtRate3 = New System.Windows.Forms.TextBox()
        Me.txtRate2 = New System.Windows.Forms.TextBox()
        Me.txtRate1 = New System.Windows.Forms.TextBox()
        Me.txtThreshold3 = New System.Windows.Forms.TextBox()
        Me.txtThreshold2 = New System.Windows.Forms.TextBox()
        Me.txtThreshold1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBaseRate = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboRateProfiles = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDeleteHourProfile = New System.Windows.Forms.Button()
        Me.btnNewHourProfile = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grdHours = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewButtonColumn1 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cboHourProfiles = New System.Windows.Forms.ComboBox()
        Me.pnlCostProfiles = New System.Windows.Forms.Panel()
        Me.btnDeleteCostProfile = New System.Windows.Forms.Button()
        Me.btnNewCostProfile = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdMonths = New System.Windows.Forms.DataGridView()
        Me.colMonth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonthProfile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUpdateButton = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cboCostProfiles = New System.Windows.Forms.ComboBox()
        Me.tmrStartup = New System.Windows.Forms.Timer(Me.components)
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtDatabasePath = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnReadData = New System.Windows.Forms.Button()
        Me.cboProfileToUse = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboChannelToUse = New System.Windows.Forms.ComboBox()
        Me.datFirst = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.datLast = New System.Windows.Forms.DateTimePicker()
        Me.filDbLocation = New System.Windows.Forms.OpenFileDialog()
        Me.prgReadData = New System.Windows.Forms.ProgressBar()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.chkShowWhileUpdating = New System.Windows.Forms.CheckBox()
        Me.btnNewVersion = New System.Windows.Forms.Button()
        Me.tabCtrlReports.SuspendLayout()
        Me.tabReport.SuspendLayout()
        Me.tabData.SuspendLayout()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCostOptions.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grdHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCostProfiles.SuspendLayout()
        CType(Me.grdMonths, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabCtrlReports
        '
        Me.tabCtrlReports.Controls.Add(Me.tabReport)
        Me.tabCtrlReports.Controls.Add(Me.tabData)
        Me.tabCtrlReports.Controls.Add(Me.tabCostOptions)
        Me.tabCtrlReports.Location = New System.Drawing.Point(12, 158)
        Me.tabCtrlReports.Name = "tabCtrlReports"
        Me.tabCtrlReports.SelectedIndex = 0
        Me.tabCtrlReports.Size = New System.Drawing.Size(1571, 742)
        Me.tabCtrlReports.TabIndex = 0
        '
        'tabReport
        '
        Me.tabReport.Controls.Add(Me.rtfReport)
        Me.tabReport.Location = New System.Drawing.Point(8, 46)
        Me.tabReport.Name = "tabReport"
        Me.tabReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tabReport.Size = New System.Drawing.Size(1555, 688)
        Me.tabReport.TabIndex = 0
        Me.tabReport.Text = "Report"
        Me.tabReport.UseVisualStyleBackColor = True
        '
        'rtfReport
        '
        Me.rtfReport.BackColor = System.Drawing.Color.White
        Me.rtfReport.ForeColor = System.Drawing.Color.Black
        Me.rtfReport.Location = New System.Drawing.Point(0, 3)
        Me.rtfReport.Name = "rtfReport"
        Me.rtfReport.ReadOnly = True
        Me.rtfReport.Size = New System.Drawing.Size(1552, 653)
        Me.rtfReport.TabIndex = 0
        Me.rtfReport.Text = ""
        '
        'tabData
        '
        Me.tabData.Controls.Add(Me.grdData)
        Me.tabData.Location = New System.Drawing.Point(8, 46)
        Me.tabData.Name = "tabData"
        Me.tabData.Padding = New System.Windows.Forms.Padding(3)
        Me.tabData.Size = New System.Drawing.Size(1555, 688)
        Me.tabData.TabIndex = 1
        Me.tabData.Text = "Data"
        Me.tabData.UseVisualStyleBackColor = True
        '
        'grdData
        '
        Me.grdData.AllowUserToAddRows = False
        Me.grdData.AllowUserToDeleteRows = False
        Me.grdData.AllowUserToResizeColumns = False
        Me.grdData.AllowUserToResizeRows = False
        Me.grdData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colYear, Me.DataGridViewTextBoxColumn3, Me.colDay, Me.colHour, Me.colSecs, Me.colkWh, Me.colAccumkWh, Me.colHourProfile, Me.colRateProfile, Me.colBaseRate, Me.colThreshold, Me.colThresholdRate, Me.colCost, Me.colCostAccum})
        Me.grdData.Location = New System.Drawing.Point(6, 6)
        Me.grdData.MultiSelect = False
        Me.grdData.Name = "grdData"
        Me.grdData.ReadOnly = True
        Me.grdData.RowHeadersVisible = False
        Me.grdData.RowHeadersWidth = 82
        Me.grdData.RowTemplate.Height = 41
        Me.grdData.Size = New System.Drawing.Size(1511, 676)
        Me.grdData.TabIndex = 0
        '
        'colYear
        '
        Me.colYear.HeaderText = "Y"
        Me.colYear.MinimumWidth = 10
        Me.colYear.Name = "colYear"
        Me.colYear.ReadOnly = True
        Me.colYear.Width = 72
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "M"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 10
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 81
        '
        'colDay
        '
        Me.colDay.HeaderText = "D"
        Me.colDay.MinimumWidth = 10
        Me.colDay.Name = "colDay"
        Me.colDay.ReadOnly = True
        Me.colDay.Width = 76
        '
        'colHour
        '
        Me.colHour.HeaderText = "H"
        Me.colHour.MinimumWidth = 10
        Me.colHour.Name = "colHour"
        Me.colHour.ReadOnly = True
        Me.colHour.Width = 76
        '
        'colSecs
        '
        Me.colSecs.HeaderText = "Secs"
        Me.colSecs.MinimumWidth = 10
        Me.colSecs.Name = "colSecs"
        Me.colSecs.ReadOnly = True
        Me.colSecs.Width = 106
        '
        'colkWh
        '
        Me.colkWh.HeaderText = "kWh"
        Me.colkWh.MinimumWidth = 10
        Me.colkWh.Name = "colkWh"
        Me.colkWh.ReadOnly = True
        Me.colkWh.Width = 107
        '
        'colAccumkWh
        '
        Me.colAccumkWh.HeaderText = "Accum"
        Me.colAccumkWh.MinimumWidth = 10
        Me.colAccumkWh.Name = "colAccumkWh"
        Me.colAccumkWh.ReadOnly = True
        Me.colAccumkWh.Width = 131
        '
        'colHourProfile
        '
        Me.colHourProfile.HeaderText = "Hour Prof"
        Me.colHourProfile.MinimumWidth = 10
        Me.colHourProfile.Name = "colHourProfile"
        Me.colHourProfile.ReadOnly = True
        Me.colHourProfile.Width = 162
        '
        'colRateProfile
        '
        Me.colRateProfile.HeaderText = "Rate Prof"
        Me.colRateProfile.MinimumWidth = 10
        Me.colRateProfile.Name = "colRateProfile"
        Me.colRateProfile.ReadOnly = True
        Me.colRateProfile.Width = 156
        '
        'colBaseRate
        '
        Me.colBaseRate.HeaderText = "Base"
        Me.colBaseRate.MinimumWidth = 10
        Me.colBaseRate.Name = "colBaseRate"
        Me.colBaseRate.ReadOnly = True
        Me.colBaseRate.Width = 108
        '
        'colThreshold
        '
        Me.colThreshold.HeaderText = "Tier"
        Me.colThreshold.MinimumWidth = 10
        Me.colThreshold.Name = "colThreshold"
        Me.colThreshold.ReadOnly = True
        Me.colThreshold.Width = 99
        '
        'colThresholdRate
        '
        Me.colThresholdRate.HeaderText = "Rate"
        Me.colThresholdRate.MinimumWidth = 10
        Me.colThresholdRate.Name = "colThresholdRate"
        Me.colThresholdRate.ReadOnly = True
        Me.colThresholdRate.Width = 106
        '
        'colCost
        '
        Me.colCost.HeaderText = "Cost"
        Me.colCost.MinimumWidth = 10
        Me.colCost.Name = "colCost"
        Me.colCost.ReadOnly = True
        Me.colCost.Width = 106
        '
        'colCostAccum
        '
        Me.colCostAccum.HeaderText = "Accum"
        Me.colCostAccum.MinimumWidth = 10
        Me.colCostAccum.Name = "colCostAccum"
        Me.colCostAccum.ReadOnly = True
        Me.colCostAccum.Width = 131
        '
        'tabCostOptions
        '
        Me.tabCostOptions.Controls.Add(Me.Panel2)
        Me.tabCostOptions.Controls.Add(Me.Panel1)
        Me.tabCostOptions.Controls.Add(Me.pnlCostProfiles)
        Me.tabCostOptions.Location = New System.Drawing.Point(8, 46)
        Me.tabCostOptions.Name = "tabCostOptions"
        Me.tabCostOptions.Size = New System.Drawing.Size(1555, 688)
        Me.tabCostOptions.TabIndex = 2
        Me.tabCostOptions.Text = "Cost Profiles"
        Me.tabCostOptions.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnDeleteRateProfile)
        Me.Panel2.Controls.Add(Me.btnUpdateRateProfile)
        Me.Panel2.Controls.Add(Me.btnNewRateProfile)
        Me.Panel2.Controls.Add(Me.txtRate3)
        Me.Panel2.Controls.Add(Me.txtRate2)
        Me.Panel2.Controls.Add(Me.txtRate1)
        Me.Panel2.Controls.Add(Me.txtThreshold3)
        Me.Panel2.Controls.Add(Me.txtThreshold2)
        Me.Panel2.Controls.Add(Me.txtThreshold1)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.txtBaseRate)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cboRateProfiles)
        Me.Panel2.Location = New System.Drawing.Point(999, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(530, 404)
        Me.Panel2.TabIndex = 2
        '
        'btnDeleteRateProfile
        '
        Me.btnDeleteRateProfile.Location = New System.Drawing.Point(337, 341)
        Me.btnDeleteRateProfile.Name = "btnDeleteRateProfile"
        Me.btnDeleteRateProfile.Size = New System.Drawing.Size(179, 44)
        Me.btnDeleteRateProfile.TabIndex = 20
        Me.btnDeleteRateProfile.Text = "Delete"
        Me.btnDeleteRateProfile.UseVisualStyleBackColor = True
        '
        'btnUpdateRateProfile
        '
        Me.btnUpdateRateProfile.Location = New System.Drawing.Point(14, 341)
        Me.btnUpdateRateProfile.Name = "btnUpdateRateProfile"
        Me.btnUpdateRateProfile.Size = New System.Drawing.Size(137, 44)
        Me.btnUpdateRateProfile.TabIndex = 19
        Me.btnUpdateRateProfile.Text = "Update"
        Me.btnUpdateRateProfile.UseVisualStyleBackColor = True
        '
        'btnNewRateProfile
        '
        Me.btnNewRateProfile.Location = New System.Drawing.Point(170, 341)
        Me.btnNewRateProfile.Name = "btnNewRateProfile"
        Me.btnNewRateProfile.Size = New System.Drawing.Size(150, 44)
        Me.btnNewRateProfile.TabIndex = 17
        Me.btnNewRateProfile.Text = "New"
        Me.btnNewRateProfile.UseVisualStyleBackColor = True
        '
        'txtRate3
        '
        Me.txtRate3.Location = New System.Drawing.Point(404, 270)
        Me.txtRate3.Name = "txtRate3"
        Me.txtRate3.Size = New System.Drawing.Size(105, 39)
        Me.txtRate3.TabIndex = 16
        '
        'txtRate2
        '
        Me.txtRate2.Location = New System.Drawing.Point(404, 226)
        Me.txtRate2.Name = "txtRate2"
        Me.txtRate2.Size = New System.Drawing.Size(105, 39)
        Me.txtRate2.TabIndex = 15
        '
        'txtRate1
        '
        Me.txtRate1.Location = New System.Drawing.Point(404, 181)
        Me.txtRate1.Name = "txtRate1"
        Me.txtRate1.Size = New System.Drawing.Size(105, 39)
        Me.txtRate1.TabIndex = 14
        '
        'txtThreshold3
        '
        Me.txtThreshold3.Location = New System.Drawing.Point(170, 270)
        Me.txtThreshold3.Name = "txtThreshold3"
        Me.txtThreshold3.Size = New System.Drawing.Size(105, 39)
        Me.txtThreshold3.TabIndex = 13
        '
        'txtThreshold2
        '
        Me.txtThreshold2.Location = New System.Drawing.Point(170, 226)
        Me.txtThreshold2.Name = "txtThreshold2"
        Me.txtThreshold2.Size = New System.Drawing.Size(105, 39)
        Me.txtThreshold2.TabIndex = 12
        '
        'txtThreshold1
        '
        Me.txtThreshold1.Location = New System.Drawing.Point(170, 181)
        Me.txtThreshold1.Name = "txtThreshold1"
        Me.txtThreshold1.Size = New System.Drawing.Size(105, 39)
        Me.txtThreshold1.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(337, 226)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 32)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Rate"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(337, 273)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 32)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Rate"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(337, 184)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 32)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Rate"
        '
        'txtBaseRate
        '
        Me.txtBaseRate.Location = New System.Drawing.Point(136, 113)
        Me.txtBaseRate.Name = "txtBaseRate"
        Me.txtBaseRate.Size = New System.Drawing.Size(105, 39)
        Me.txtBaseRate.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 229)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 32)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Threshold 2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 273)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 32)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Threshold 3"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 32)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Threshold 1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 32)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Base Rate"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label3.Location = New System.Drawing.Point(24, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(159, 32)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Rate Profiles"
        '
        'cboRateProfiles
        '
        Me.cboRateProfiles.FormattingEnabled = True
        Me.cboRateProfiles.Location = New System.Drawing.Point(13, 49)
        Me.cboRateProfiles.Name = "cboRateProfiles"
        Me.cboRateProfiles.Size = New System.Drawing.Size(242, 40)
        Me.cboRateProfiles.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnDeleteHourProfile)
        Me.Panel1.Controls.Add(Me.btnNewHourProfile)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.grdHours)
        Me.Panel1.Controls.Add(Me.cboHourProfiles)
        Me.Panel1.Location = New System.Drawing.Point(498, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(474, 690)
        Me.Panel1.TabIndex = 1
        '
        'btnDeleteHourProfile
        '
        Me.btnDeleteHourProfile.Location = New System.Drawing.Point(251, 630)
        Me.btnDeleteHourProfile.Name = "btnDeleteHourProfile"
        Me.btnDeleteHourProfile.Size = New System.Drawing.Size(128, 44)
        Me.btnDeleteHourProfile.TabIndex = 23
        Me.btnDeleteHourProfile.Text = "Delete"
        Me.btnDeleteHourProfile.UseVisualStyleBackColor = True
        '
        'btnNewHourProfile
        '
        Me.btnNewHourProfile.Location = New System.Drawing.Point(68, 630)
        Me.btnNewHourProfile.Name = "btnNewHourProfile"
        Me.btnNewHourProfile.Size = New System.Drawing.Size(117, 44)
        Me.btnNewHourProfile.TabIndex = 21
        Me.btnNewHourProfile.Text = "New"
        Me.btnNewHourProfile.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(33, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(166, 32)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Hour Profiles"
        '
        'grdHours
        '
        Me.grdHours.AllowUserToAddRows = False
        Me.grdHours.AllowUserToDeleteRows = False
        Me.grdHours.AllowUserToResizeColumns = False
        Me.grdHours.AllowUserToResizeRows = False
        Me.grdHours.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdHours.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdHours.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewButtonColumn1})
        Me.grdHours.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdHours.Location = New System.Drawing.Point(16, 103)
        Me.grdHours.MultiSelect = False
        Me.grdHours.Name = "grdHours"
        Me.grdHours.RowHeadersVisible = False
        Me.grdHours.RowHeadersWidth = 82
        Me.grdHours.RowTemplate.Height = 41
        Me.grdHours.Size = New System.Drawing.Size(436, 508)
        Me.grdHours.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Hour"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 10
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 73
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "RateProfile"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 10
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 135
        '
        'DataGridViewButtonColumn1
        '
        Me.DataGridViewButtonColumn1.HeaderText = "Update"
        Me.DataGridViewButtonColumn1.MinimumWidth = 10
        Me.DataGridViewButtonColumn1.Name = "DataGridViewButtonColumn1"
        Me.DataGridViewButtonColumn1.Width = 97
        '
        'cboHourProfiles
        '
        Me.cboHourProfiles.FormattingEnabled = True
        Me.cboHourProfiles.Location = New System.Drawing.Point(16, 51)
        Me.cboHourProfiles.Name = "cboHourProfiles"
        Me.cboHourProfiles.Size = New System.Drawing.Size(242, 40)
        Me.cboHourProfiles.TabIndex = 0
        '
        'pnlCostProfiles
        '
        Me.pnlCostProfiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCostProfiles.Controls.Add(Me.btnDeleteCostProfile)
        Me.pnlCostProfiles.Controls.Add(Me.btnNewCostProfile)
        Me.pnlCostProfiles.Controls.Add(Me.Label1)
        Me.pnlCostProfiles.Controls.Add(Me.grdMonths)
        Me.pnlCostProfiles.Controls.Add(Me.cboCostProfiles)
        Me.pnlCostProfiles.Location = New System.Drawing.Point(3, 3)
        Me.pnlCostProfiles.Name = "pnlCostProfiles"
        Me.pnlCostProfiles.Size = New System.Drawing.Size(474, 690)
        Me.pnlCostProfiles.TabIndex = 0
        '
        'btnDeleteCostProfile
        '
        Me.btnDeleteCostProfile.Location = New System.Drawing.Point(252, 630)
        Me.btnDeleteCostProfile.Name = "btnDeleteCostProfile"
        Me.btnDeleteCostProfile.Size = New System.Drawing.Size(128, 44)
        Me.btnDeleteCostProfile.TabIndex = 26
        Me.btnDeleteCostProfile.Text = "Delete"
        Me.btnDeleteCostProfile.UseVisualStyleBackColor = True
        '
        'btnNewCostProfile
        '
        Me.btnNewCostProfile.Location = New System.Drawing.Point(65, 630)
        Me.btnNewCostProfile.Name = "btnNewCostProfile"
        Me.btnNewCostProfile.Size = New System.Drawing.Size(117, 44)
        Me.btnNewCostProfile.TabIndex = 24
        Me.btnNewCostProfile.Text = "New"
        Me.btnNewCostProfile.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(24, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(158, 32)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Cost Profiles"
        '
        'grdMonths
        '
        Me.grdMonths.AllowUserToAddRows = False
        Me.grdMonths.AllowUserToDeleteRows = False
        Me.grdMonths.AllowUserToResizeColumns = False
        Me.grdMonths.AllowUserToResizeRows = False
        Me.grdMonths.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdMonths.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMonths.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colMonth, Me.colMonthProfile, Me.colUpdateButton})
        Me.grdMonths.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdMonths.Location = New System.Drawing.Point(0, 103)
        Me.grdMonths.MultiSelect = False
        Me.grdMonths.Name = "grdMonths"
        Me.grdMonths.RowHeadersVisible = False
        Me.grdMonths.RowHeadersWidth = 82
        Me.grdMonths.RowTemplate.Height = 41
        Me.grdMonths.Size = New System.Drawing.Size(461, 508)
        Me.grdMonths.TabIndex = 1
        '
        'colMonth
        '
        Me.colMonth.HeaderText = "Month"
        Me.colMonth.MinimumWidth = 10
        Me.colMonth.Name = "colMonth"
        Me.colMonth.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth.Width = 92
        '
        'colMonthProfile
        '
        Me.colMonthProfile.HeaderText = "HourProfile"
        Me.colMonthProfile.MinimumWidth = 10
        Me.colMonthProfile.Name = "colMonthProfile"
        Me.colMonthProfile.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonthProfile.Width = 141
        '
        'colUpdateButton
        '
        Me.colUpdateButton.HeaderText = "Update"
        Me.colUpdateButton.MinimumWidth = 10
        Me.colUpdateButton.Name = "colUpdateButton"
        Me.colUpdateButton.Width = 97
        '
        'cboCostProfiles
        '
        Me.cboCostProfiles.FormattingEnabled = True
        Me.cboCostProfiles.Location = New System.Drawing.Point(16, 50)
        Me.cboCostProfiles.Name = "cboCostProfiles"
        Me.cboCostProfiles.Size = New System.Drawing.Size(242, 40)
        Me.cboCostProfiles.TabIndex = 0
        '
        'tmrStartup
        '
        '
        'lstLog
        '
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.HorizontalScrollbar = True
        Me.lstLog.ItemHeight = 32
        Me.lstLog.Location = New System.Drawing.Point(12, 906)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.ScrollAlwaysVisible = True
        Me.lstLog.Size = New System.Drawing.Size(1576, 164)
        Me.lstLog.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label11.Location = New System.Drawing.Point(289, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(126, 32)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Database:"
        '
        'txtDatabasePath
        '
        Me.txtDatabasePath.Location = New System.Drawing.Point(421, 14)
        Me.txtDatabasePath.Name = "txtDatabasePath"
        Me.txtDatabasePath.Size = New System.Drawing.Size(1182, 39)
        Me.txtDatabasePath.TabIndex = 4
        '
        'btnBrowse
        '
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrowse.Location = New System.Drawing.Point(1433, 66)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(150, 46)
        Me.btnBrowse.TabIndex = 5
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnReadData
        '
        Me.btnReadData.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnReadData.Font = New System.Drawing.Font("Segoe UI", 10.125!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnReadData.Location = New System.Drawing.Point(12, 15)
        Me.btnReadData.Name = "btnReadData"
        Me.btnReadData.Size = New System.Drawing.Size(214, 86)
        Me.btnReadData.TabIndex = 6
        Me.btnReadData.Text = "Generate Cost Report"
        Me.btnReadData.UseVisualStyleBackColor = True
        '
        'cboProfileToUse
        '
        Me.cboProfileToUse.FormattingEnabled = True
        Me.cboProfileToUse.Location = New System.Drawing.Point(421, 66)
        Me.cboProfileToUse.Name = "cboProfileToUse"
        Me.cboProfileToUse.Size = New System.Drawing.Size(242, 40)
        Me.cboProfileToUse.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label14.Location = New System.Drawing.Point(270, 69)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(145, 32)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Use Profile:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label12.Location = New System.Drawing.Point(725, 69)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(272, 32)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Whole House Channel:"
        '
        'cboChannelToUse
        '
        Me.cboChannelToUse.FormattingEnabled = True
        Me.cboChannelToUse.Location = New System.Drawing.Point(1003, 66)
        Me.cboChannelToUse.Name = "cboChannelToUse"
        Me.cboChannelToUse.Size = New System.Drawing.Size(74, 40)
        Me.cboChannelToUse.TabIndex = 10
        '
        'datFirst
        '
        Me.datFirst.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datFirst.Location = New System.Drawing.Point(421, 113)
        Me.datFirst.Name = "datFirst"
        Me.datFirst.Size = New System.Drawing.Size(201, 39)
        Me.datFirst.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label13.Location = New System.Drawing.Point(294, 118)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(121, 32)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "First Day:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label15.Location = New System.Drawing.Point(652, 118)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(117, 32)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Last Day:"
        '
        'datLast
        '
        Me.datLast.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datLast.Location = New System.Drawing.Point(779, 113)
        Me.datLast.Name = "datLast"
        Me.datLast.Size = New System.Drawing.Size(201, 39)
        Me.datLast.TabIndex = 13
        '
        'filDbLocation
        '
        Me.filDbLocation.FileName = "OpenFileDialog1"
        '
        'prgReadData
        '
        Me.prgReadData.Location = New System.Drawing.Point(1003, 120)
        Me.prgReadData.Name = "prgReadData"
        Me.prgReadData.Size = New System.Drawing.Size(580, 28)
        Me.prgReadData.TabIndex = 15
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.lblProgress.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblProgress.Location = New System.Drawing.Point(1109, 70)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(143, 32)
        Me.lblProgress.TabIndex = 16
        Me.lblProgress.Text = "lblProgress"
        '
        'chkShowWhileUpdating
        '
        Me.chkShowWhileUpdating.AutoSize = True
        Me.chkShowWhileUpdating.Location = New System.Drawing.Point(12, 112)
        Me.chkShowWhileUpdating.Name = "chkShowWhileUpdating"
        Me.chkShowWhileUpdating.Size = New System.Drawing.Size(277, 36)
        Me.chkShowWhileUpdating.TabIndex = 18
        Me.chkShowWhileUpdating.Text = "Show While Updating"
        Me.chkShowWhileUpdating.UseVisualStyleBackColor = True
        '
        'btnNewVersion
        '
        Me.btnNewVersion.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnNewVersion.ForeColor = System.Drawing.Color.Red
        Me.btnNewVersion.Location = New System.Drawing.Point(1241, 118)
        Me.btnNewVersion.Name = "btnNewVersion"
        Me.btnNewVersion.Size = New System.Drawing.Size(342, 45)
        Me.btnNewVersion.TabIndex = 19
        Me.btnNewVersion.Text = "Version 1.999 Now Available"
        Me.btnNewVersion.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 32.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1600, 1082)
        Me.Controls.Add(Me.btnNewVersion)
        Me.Controls.Add(Me.chkShowWhileUpdating)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.prgReadData)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.datLast)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.datFirst)
        Me.Controls.Add(Me.cboChannelToUse)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cboProfileToUse)
        Me.Controls.Add(Me.btnReadData)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtDatabasePath)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.tabCtrlReports)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ralriRex"
        Me.tabCtrlReports.ResumeLayout(False)
        Me.tabReport.ResumeLayout(False)
        Me.tabData.ResumeLayout(False)
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCostOptions.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.grdHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCostProfiles.ResumeLayout(False)
        Me.pnlCostProfiles.PerformLayout()
        CType(Me.grdMonths, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tabCtrlReports As TabControl
    Friend WithEvents tabReport As TabPage
    Friend WithEvents tabData As TabPage
    Friend WithEvents tabCostOptions As TabPage
    Friend WithEvents tmrStartup As Timer
    Friend WithEvents lstLog As ListBox
    Friend WithEvents pnlCostProfiles As Panel
    Friend WithEvents cboCostProfiles As ComboBox
    Friend WithEvents grdMonths As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents grdHours As DataGridView
    Friend WithEvents cboHourProfiles As ComboBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents cboRateProfiles As ComboBox
    Friend WithEvents txtRate3 As TextBox
    Friend WithEvents txtRate2 As TextBox
    Friend WithEvents txtRate1 As TextBox
    Friend WithEvents txtThreshold3 As TextBox
    Friend WithEvents txtThreshold2 As TextBox
    Friend WithEvents txtThreshold1 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtBaseRate As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnNewRateProfile As Button
    Friend WithEvents btnDeleteRateProfile As Button
    Friend WithEvents btnUpdateRateProfile As Button
    Friend WithEvents btnDeleteHourProfile As Button
    Friend WithEvents btnNewHourProfile As Button
    Friend WithEvents btnDeleteCostProfile As Button
    Friend WithEvents btnNewCostProfile As Button
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewButtonColumn1 As DataGridViewButtonColumn
    Friend WithEvents colMonth As DataGridViewTextBoxColumn
    Friend WithEvents colMonthProfile As DataGridViewTextBoxColumn
    Friend WithEvents colUpdateButton As DataGridViewButtonColumn
    Friend WithEvents Label11 As Label
    Friend WithEvents txtDatabasePath As TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents btnReadData As Button
    Friend WithEvents grdData As DataGridView
    Friend WithEvents cboProfileToUse As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents cboChannelToUse As ComboBox
    Friend WithEvents datFirst As DateTimePicker
    Friend WithEvents Label13 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents datLast As DateTimePicker
    Friend WithEvents filDbLocation As OpenFileDialog
    Friend WithEvents prgReadData As ProgressBar
    Friend WithEvents lblProgress As Label
    Friend WithEvents colYear As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents colDay As DataGridViewTextBoxColumn
    Friend WithEvents colHour As DataGridViewTextBoxColumn
    Friend WithEvents colSecs As DataGridViewTextBoxColumn
    Friend WithEvents colkWh As DataGridViewTextBoxColumn
    Friend WithEvents colAccumkWh As DataGridViewTextBoxColumn
    Friend WithEvents colHourProfile As DataGridViewTextBoxColumn
    Friend WithEvents colRateProfile As DataGridViewTextBoxColumn
    Friend WithEvents colBaseRate As DataGridViewTextBoxColumn
    Friend WithEvents colThreshold As DataGridViewTextBoxColumn
    Friend WithEvents colThresholdRate As DataGridViewTextBoxColumn
    Friend WithEvents colCost As DataGridViewTextBoxColumn
    Friend WithEvents colCostAccum As DataGridViewTextBoxColumn
    Friend WithEvents chkShowWhileUpdating As CheckBox
    Friend WithEvents rtfReport As RichTextBox
    Friend WithEvents btnNewVersion As Button
End Class
