Partial Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditOneSchedule))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.vsIndexTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdCancel = New C1.Win.C1Input.C1Button()
        Me.cmdOk = New C1.Win.C1Input.C1Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtApptOccurrences = New C1.Win.C1Input.C1TextBox()
        Me.optApptEndAfter = New System.Windows.Forms.RadioButton()
        Me.optApptEndDate = New System.Windows.Forms.RadioButton()
        Me.optApptNoEndDate = New System.Windows.Forms.RadioButton()
        Me.DTPicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TabInterval = New C1.Win.C1Command.C1DockingTab()
        Me.TabPageDaily = New C1.Win.C1Command.C1DockingTabPage()
        Me.optDailyWeekday = New System.Windows.Forms.RadioButton()
        Me.chkRepeatDaily = New System.Windows.Forms.CheckBox()
        Me.lblDailyDay = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtDailyOccurrence = New C1.Win.C1Input.C1TextBox()
        Me.optDailyDay = New System.Windows.Forms.RadioButton()
        Me.TabPageWeekly = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblWeeklyEvery = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.chkRepeatWeekly = New System.Windows.Forms.CheckBox()
        Me.chkWeekWednesday = New System.Windows.Forms.CheckBox()
        Me.chkWeekThursday = New System.Windows.Forms.CheckBox()
        Me.chkWeekMonday = New System.Windows.Forms.CheckBox()
        Me.chkWeekFriday = New System.Windows.Forms.CheckBox()
        Me.chkWeekTuesday = New System.Windows.Forms.CheckBox()
        Me.chkWeekSunday = New System.Windows.Forms.CheckBox()
        Me.chkWeekSaturday = New System.Windows.Forms.CheckBox()
        Me.lblWeeklyWeeksOn = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtWeekOccurrence = New C1.Win.C1Input.C1TextBox()
        Me.TabPageMonthly = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblMonthlyDays = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtMonthlyAdjustment = New C1.Win.C1Input.C1TextBox()
        Me.lblMonthlyPlusMinus = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboMonthDay = New System.Windows.Forms.ComboBox()
        Me.cboMonthWeekday = New System.Windows.Forms.ComboBox()
        Me.cboMonthWeekdayOccurrence = New System.Windows.Forms.ComboBox()
        Me.lblMonthlyRegen2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtMonthOccurrence = New C1.Win.C1Input.C1TextBox()
        Me.lblMonthlyRegen = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.Label10 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.optMonthDay = New System.Windows.Forms.RadioButton()
        Me.Label11 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.optMonthWeekday = New System.Windows.Forms.RadioButton()
        Me.chkRepeatMonthly = New System.Windows.Forms.CheckBox()
        Me.TabPageYearly = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblYearlyDays = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtYearlyAdjustment = New C1.Win.C1Input.C1TextBox()
        Me.lblYearlyPlusMinus = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboYearDayMonth = New System.Windows.Forms.ComboBox()
        Me.cboYearWeekday = New System.Windows.Forms.ComboBox()
        Me.cboYearDayOccurrence = New System.Windows.Forms.ComboBox()
        Me.cboYearDateMonth = New System.Windows.Forms.ComboBox()
        Me.cboYearDate = New System.Windows.Forms.ComboBox()
        Me.Label13 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.Label12 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.optYearDay = New System.Windows.Forms.RadioButton()
        Me.optYearDate = New System.Windows.Forms.RadioButton()
        Me.chkRepeatYearly = New System.Windows.Forms.CheckBox()
        Me.TabPageHourly = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblHourlyEmailOccursEvery = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblHourlyHours = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtHourlyOccurrence = New C1.Win.C1Input.C1TextBox()
        Me.chkRepeatHourly = New System.Windows.Forms.CheckBox()
        Me.TabPageRandom = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblRandomInstructions = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblRandomDates = New System.Windows.Forms.Label()
        Me.txtRandomDates = New System.Windows.Forms.TextBox()
        Me.cmdRandomAddDate = New System.Windows.Forms.Button()
        Me.dtpRandomTime = New System.Windows.Forms.DateTimePicker()
        Me.lblRandomlyNewTime = New System.Windows.Forms.Label()
        Me.dtpRandomDate = New System.Windows.Forms.DateTimePicker()
        Me.lblRandomlyNewDate = New System.Windows.Forms.Label()
        Me.chkRepeatRandom = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.DTPicker3 = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.cmdDataSaveFolder = New C1.Win.C1Input.C1Button()
        Me.txtDataDirectory = New C1.Win.C1Input.C1TextBox()
        Me.C1SuperLabel1 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.C1SuperLabel2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdChooseExistingTemplate = New C1.Win.C1Input.C1Button()
        Me.lblEditing = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdCreateTemplate = New C1.Win.C1Input.C1Button()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbAttachments = New System.Windows.Forms.ListBox()
        Me.cmdDeleteFiles = New C1.Win.C1Input.C1Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdImportData = New C1.Win.C1Input.C1Button()
        Me.chkUseDataAddresses = New System.Windows.Forms.CheckBox()
        Me.cmdImportContacts = New C1.Win.C1Input.C1Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdChooseCSVFile = New C1.Win.C1Input.C1Button()
        Me.txtDataFileLoadFilePath = New C1.Win.C1Input.C1TextBox()
        Me.lblDelay2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtPerformSendReceiveEveryNMessagesdelay = New C1.Win.C1Input.C1TextBox()
        Me.lblDelay = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblSendReceiveWanted2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtPerformSendReceiveEveryNMessages = New C1.Win.C1Input.C1TextBox()
        Me.chkPerformSendReceiveWanted = New System.Windows.Forms.CheckBox()
        Me.chkSendToIndividuallyRecipients = New System.Windows.Forms.CheckBox()
        Me.txtBCCAddress = New C1.Win.C1Input.C1TextBox()
        Me.chkBCCWanted = New System.Windows.Forms.CheckBox()
        Me.chkDeleteWanted = New System.Windows.Forms.CheckBox()
        Me.chkOnlySendIfExists = New System.Windows.Forms.CheckBox()
        Me.cmdChooseFolder = New C1.Win.C1Input.C1Button()
        Me.cmdChooseFiles = New C1.Win.C1Input.C1Button()
        Me.txtSendFolder = New C1.Win.C1Input.C1TextBox()
        Me.chkDisplayBeforeSending = New System.Windows.Forms.CheckBox()
        Me.chkSendFolder = New System.Windows.Forms.CheckBox()
        Me.chkSendFiles = New System.Windows.Forms.CheckBox()
        Me.C1DockingTabPage3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.BindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorExportDataToCSV = New System.Windows.Forms.ToolStripButton()
        Me.DataGridData = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.vsIndexTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.vsIndexTab1.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        CType(Me.cmdCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        CType(Me.txtApptOccurrences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.TabInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabInterval.SuspendLayout()
        Me.TabPageDaily.SuspendLayout()
        CType(Me.txtDailyOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageWeekly.SuspendLayout()
        CType(Me.txtWeekOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageMonthly.SuspendLayout()
        CType(Me.txtMonthlyAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMonthOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageYearly.SuspendLayout()
        CType(Me.txtYearlyAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageHourly.SuspendLayout()
        CType(Me.txtHourlyOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRandom.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.cmdDataSaveFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDataDirectory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdChooseExistingTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdCreateTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.cmdDeleteFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.cmdImportData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdImportContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdChooseCSVFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDataFileLoadFilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPerformSendReceiveEveryNMessagesdelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPerformSendReceiveEveryNMessages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBCCAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdChooseFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdChooseFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSendFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.BindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BindingNavigator.SuspendLayout()
        CType(Me.DataGridData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'vsIndexTab1
        '
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage1)
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage3)
        Me.vsIndexTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vsIndexTab1.Location = New System.Drawing.Point(0, 0)
        Me.vsIndexTab1.Name = "vsIndexTab1"
        Me.vsIndexTab1.Size = New System.Drawing.Size(677, 527)
        Me.vsIndexTab1.TabIndex = 1
        Me.vsIndexTab1.TabsSpacing = 5
        Me.vsIndexTab1.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.vsIndexTab1.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
        Me.vsIndexTab1.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage1.Controls.Add(Me.cmdCancel)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdOk)
        Me.C1DockingTabPage1.Controls.Add(Me.Frame3)
        Me.C1DockingTabPage1.Controls.Add(Me.Frame2)
        Me.C1DockingTabPage1.Controls.Add(Me.Frame1)
        Me.C1DockingTabPage1.Controls.Add(Me.Frame5)
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(675, 502)
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "&Email Settings"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(345, 467)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 22)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdOk
        '
        Me.cmdOk.Enabled = False
        Me.cmdOk.Location = New System.Drawing.Point(245, 467)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(88, 22)
        Me.cmdOk.TabIndex = 8
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        Me.cmdOk.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.txtApptOccurrences)
        Me.Frame3.Controls.Add(Me.optApptEndAfter)
        Me.Frame3.Controls.Add(Me.optApptEndDate)
        Me.Frame3.Controls.Add(Me.optApptNoEndDate)
        Me.Frame3.Controls.Add(Me.DTPicker2)
        Me.Frame3.Location = New System.Drawing.Point(11, 389)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(653, 52)
        Me.Frame3.TabIndex = 7
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Ending Date"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(487, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 22)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "occurrences"
        Me.Label2.UseMnemonic = True
        '
        'txtApptOccurrences
        '
        Me.txtApptOccurrences.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtApptOccurrences.Location = New System.Drawing.Point(457, 22)
        Me.txtApptOccurrences.Name = "txtApptOccurrences"
        Me.txtApptOccurrences.Size = New System.Drawing.Size(26, 18)
        Me.txtApptOccurrences.TabIndex = 5
        Me.txtApptOccurrences.Tag = Nothing
        Me.txtApptOccurrences.TextDetached = True
        '
        'optApptEndAfter
        '
        Me.optApptEndAfter.AutoSize = True
        Me.optApptEndAfter.Location = New System.Drawing.Point(385, 24)
        Me.optApptEndAfter.Name = "optApptEndAfter"
        Me.optApptEndAfter.Size = New System.Drawing.Size(68, 17)
        Me.optApptEndAfter.TabIndex = 3
        Me.optApptEndAfter.TabStop = True
        Me.optApptEndAfter.Text = "End after"
        Me.optApptEndAfter.UseVisualStyleBackColor = True
        '
        'optApptEndDate
        '
        Me.optApptEndDate.AutoSize = True
        Me.optApptEndDate.Location = New System.Drawing.Point(149, 23)
        Me.optApptEndDate.Name = "optApptEndDate"
        Me.optApptEndDate.Size = New System.Drawing.Size(71, 17)
        Me.optApptEndDate.TabIndex = 1
        Me.optApptEndDate.TabStop = True
        Me.optApptEndDate.Text = "End date:"
        Me.optApptEndDate.UseVisualStyleBackColor = True
        '
        'optApptNoEndDate
        '
        Me.optApptNoEndDate.AutoSize = True
        Me.optApptNoEndDate.Location = New System.Drawing.Point(12, 24)
        Me.optApptNoEndDate.Name = "optApptNoEndDate"
        Me.optApptNoEndDate.Size = New System.Drawing.Size(84, 17)
        Me.optApptNoEndDate.TabIndex = 0
        Me.optApptNoEndDate.TabStop = True
        Me.optApptNoEndDate.Text = "No end date"
        Me.optApptNoEndDate.UseVisualStyleBackColor = True
        '
        'DTPicker2
        '
        Me.DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker2.Location = New System.Drawing.Point(223, 21)
        Me.DTPicker2.Name = "DTPicker2"
        Me.DTPicker2.Size = New System.Drawing.Size(98, 20)
        Me.DTPicker2.TabIndex = 2
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.TabInterval)
        Me.Frame2.Location = New System.Drawing.Point(11, 199)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(653, 186)
        Me.Frame2.TabIndex = 6
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Repeat Interval"
        '
        'TabInterval
        '
        Me.TabInterval.Controls.Add(Me.TabPageDaily)
        Me.TabInterval.Controls.Add(Me.TabPageWeekly)
        Me.TabInterval.Controls.Add(Me.TabPageMonthly)
        Me.TabInterval.Controls.Add(Me.TabPageYearly)
        Me.TabInterval.Controls.Add(Me.TabPageHourly)
        Me.TabInterval.Controls.Add(Me.TabPageRandom)
        Me.TabInterval.Location = New System.Drawing.Point(6, 16)
        Me.TabInterval.Name = "TabInterval"
        Me.TabInterval.SelectedIndex = 5
        Me.TabInterval.Size = New System.Drawing.Size(641, 164)
        Me.TabInterval.TabIndex = 17
        Me.TabInterval.TabsSpacing = 5
        Me.TabInterval.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.TabInterval.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
        Me.TabInterval.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'TabPageDaily
        '
        Me.TabPageDaily.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageDaily.Controls.Add(Me.optDailyWeekday)
        Me.TabPageDaily.Controls.Add(Me.chkRepeatDaily)
        Me.TabPageDaily.Controls.Add(Me.lblDailyDay)
        Me.TabPageDaily.Controls.Add(Me.txtDailyOccurrence)
        Me.TabPageDaily.Controls.Add(Me.optDailyDay)
        Me.TabPageDaily.Location = New System.Drawing.Point(1, 24)
        Me.TabPageDaily.Name = "TabPageDaily"
        Me.TabPageDaily.Size = New System.Drawing.Size(639, 139)
        Me.TabPageDaily.TabIndex = 0
        Me.TabPageDaily.Text = "Daily"
        '
        'optDailyWeekday
        '
        Me.optDailyWeekday.AutoSize = True
        Me.optDailyWeekday.Location = New System.Drawing.Point(32, 82)
        Me.optDailyWeekday.Name = "optDailyWeekday"
        Me.optDailyWeekday.Size = New System.Drawing.Size(160, 17)
        Me.optDailyWeekday.TabIndex = 21
        Me.optDailyWeekday.TabStop = True
        Me.optDailyWeekday.Text = "Email occurs every weekday"
        Me.optDailyWeekday.UseVisualStyleBackColor = True
        '
        'chkRepeatDaily
        '
        Me.chkRepeatDaily.AutoSize = True
        Me.chkRepeatDaily.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatDaily.Name = "chkRepeatDaily"
        Me.chkRepeatDaily.Size = New System.Drawing.Size(164, 17)
        Me.chkRepeatDaily.TabIndex = 0
        Me.chkRepeatDaily.Text = "Email repeats on a daily basis"
        Me.ToolTip1.SetToolTip(Me.chkRepeatDaily, "The daily pattern allows you to send emails every day," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " every other day, every t" & _
        "hird day, etc, or every weekday:")
        Me.chkRepeatDaily.UseVisualStyleBackColor = True
        '
        'lblDailyDay
        '
        Me.lblDailyDay.Location = New System.Drawing.Point(180, 44)
        Me.lblDailyDay.Name = "lblDailyDay"
        Me.lblDailyDay.Size = New System.Drawing.Size(34, 20)
        Me.lblDailyDay.TabIndex = 19
        Me.lblDailyDay.Text = "day(s)"
        Me.lblDailyDay.UseMnemonic = True
        '
        'txtDailyOccurrence
        '
        Me.txtDailyOccurrence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtDailyOccurrence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDailyOccurrence.Location = New System.Drawing.Point(151, 44)
        Me.txtDailyOccurrence.Name = "txtDailyOccurrence"
        Me.txtDailyOccurrence.Size = New System.Drawing.Size(22, 18)
        Me.txtDailyOccurrence.TabIndex = 1
        Me.txtDailyOccurrence.Tag = Nothing
        Me.txtDailyOccurrence.TextDetached = True
        '
        'optDailyDay
        '
        Me.optDailyDay.AutoSize = True
        Me.optDailyDay.Location = New System.Drawing.Point(32, 45)
        Me.optDailyDay.Name = "optDailyDay"
        Me.optDailyDay.Size = New System.Drawing.Size(114, 17)
        Me.optDailyDay.TabIndex = 17
        Me.optDailyDay.TabStop = True
        Me.optDailyDay.Text = "Email occurs every"
        Me.optDailyDay.UseVisualStyleBackColor = True
        '
        'TabPageWeekly
        '
        Me.TabPageWeekly.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageWeekly.Controls.Add(Me.lblWeeklyEvery)
        Me.TabPageWeekly.Controls.Add(Me.chkRepeatWeekly)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekWednesday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekThursday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekMonday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekFriday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekTuesday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekSunday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekSaturday)
        Me.TabPageWeekly.Controls.Add(Me.lblWeeklyWeeksOn)
        Me.TabPageWeekly.Controls.Add(Me.txtWeekOccurrence)
        Me.TabPageWeekly.Location = New System.Drawing.Point(1, 24)
        Me.TabPageWeekly.Name = "TabPageWeekly"
        Me.TabPageWeekly.Size = New System.Drawing.Size(639, 139)
        Me.TabPageWeekly.TabIndex = 1
        Me.TabPageWeekly.Text = "Weekly"
        Me.ToolTip1.SetToolTip(Me.TabPageWeekly, "The monthly pattern allows you to send an email that goes out on a certain day " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of the month," & _
        " or on the first, second, third, fourth or last day of the month. ")
        '
        'lblWeeklyEvery
        '
        Me.lblWeeklyEvery.Location = New System.Drawing.Point(33, 41)
        Me.lblWeeklyEvery.Name = "lblWeeklyEvery"
        Me.lblWeeklyEvery.Size = New System.Drawing.Size(47, 20)
        Me.lblWeeklyEvery.TabIndex = 34
        Me.lblWeeklyEvery.Text = "Every"
        Me.lblWeeklyEvery.UseMnemonic = True
        '
        'chkRepeatWeekly
        '
        Me.chkRepeatWeekly.AutoSize = True
        Me.chkRepeatWeekly.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatWeekly.Name = "chkRepeatWeekly"
        Me.chkRepeatWeekly.Size = New System.Drawing.Size(176, 17)
        Me.chkRepeatWeekly.TabIndex = 33
        Me.chkRepeatWeekly.Text = "Email repeats on a weekly basis"
        Me.ToolTip1.SetToolTip(Me.chkRepeatWeekly, resources.GetString("chkRepeatWeekly.ToolTip"))
        Me.chkRepeatWeekly.UseVisualStyleBackColor = True
        '
        'chkWeekWednesday
        '
        Me.chkWeekWednesday.AutoSize = True
        Me.chkWeekWednesday.Location = New System.Drawing.Point(210, 70)
        Me.chkWeekWednesday.Name = "chkWeekWednesday"
        Me.chkWeekWednesday.Size = New System.Drawing.Size(83, 17)
        Me.chkWeekWednesday.TabIndex = 28
        Me.chkWeekWednesday.Text = "Wednesday"
        Me.chkWeekWednesday.UseVisualStyleBackColor = True
        '
        'chkWeekThursday
        '
        Me.chkWeekThursday.AutoSize = True
        Me.chkWeekThursday.Location = New System.Drawing.Point(50, 90)
        Me.chkWeekThursday.Name = "chkWeekThursday"
        Me.chkWeekThursday.Size = New System.Drawing.Size(70, 17)
        Me.chkWeekThursday.TabIndex = 25
        Me.chkWeekThursday.Text = "Thursday"
        Me.chkWeekThursday.UseVisualStyleBackColor = True
        '
        'chkWeekMonday
        '
        Me.chkWeekMonday.AutoSize = True
        Me.chkWeekMonday.Location = New System.Drawing.Point(50, 70)
        Me.chkWeekMonday.Name = "chkWeekMonday"
        Me.chkWeekMonday.Size = New System.Drawing.Size(64, 17)
        Me.chkWeekMonday.TabIndex = 24
        Me.chkWeekMonday.Text = "Monday"
        Me.chkWeekMonday.UseVisualStyleBackColor = True
        '
        'chkWeekFriday
        '
        Me.chkWeekFriday.AutoSize = True
        Me.chkWeekFriday.Location = New System.Drawing.Point(130, 90)
        Me.chkWeekFriday.Name = "chkWeekFriday"
        Me.chkWeekFriday.Size = New System.Drawing.Size(54, 17)
        Me.chkWeekFriday.TabIndex = 27
        Me.chkWeekFriday.Text = "Friday"
        Me.chkWeekFriday.UseVisualStyleBackColor = True
        '
        'chkWeekTuesday
        '
        Me.chkWeekTuesday.AutoSize = True
        Me.chkWeekTuesday.Location = New System.Drawing.Point(130, 70)
        Me.chkWeekTuesday.Name = "chkWeekTuesday"
        Me.chkWeekTuesday.Size = New System.Drawing.Size(67, 17)
        Me.chkWeekTuesday.TabIndex = 26
        Me.chkWeekTuesday.Text = "Tuesday"
        Me.chkWeekTuesday.UseVisualStyleBackColor = True
        '
        'chkWeekSunday
        '
        Me.chkWeekSunday.AutoSize = True
        Me.chkWeekSunday.Location = New System.Drawing.Point(327, 90)
        Me.chkWeekSunday.Name = "chkWeekSunday"
        Me.chkWeekSunday.Size = New System.Drawing.Size(62, 17)
        Me.chkWeekSunday.TabIndex = 30
        Me.chkWeekSunday.Text = "Sunday"
        Me.chkWeekSunday.UseVisualStyleBackColor = True
        '
        'chkWeekSaturday
        '
        Me.chkWeekSaturday.AutoSize = True
        Me.chkWeekSaturday.Location = New System.Drawing.Point(327, 70)
        Me.chkWeekSaturday.Name = "chkWeekSaturday"
        Me.chkWeekSaturday.Size = New System.Drawing.Size(68, 17)
        Me.chkWeekSaturday.TabIndex = 29
        Me.chkWeekSaturday.Text = "Saturday"
        Me.chkWeekSaturday.UseVisualStyleBackColor = True
        '
        'lblWeeklyWeeksOn
        '
        Me.lblWeeklyWeeksOn.Location = New System.Drawing.Point(107, 41)
        Me.lblWeeklyWeeksOn.Name = "lblWeeklyWeeksOn"
        Me.lblWeeklyWeeksOn.Size = New System.Drawing.Size(66, 20)
        Me.lblWeeklyWeeksOn.TabIndex = 32
        Me.lblWeeklyWeeksOn.Text = "week(s) on:"
        Me.lblWeeklyWeeksOn.UseMnemonic = True
        '
        'txtWeekOccurrence
        '
        Me.txtWeekOccurrence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtWeekOccurrence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWeekOccurrence.Location = New System.Drawing.Point(80, 43)
        Me.txtWeekOccurrence.Name = "txtWeekOccurrence"
        Me.txtWeekOccurrence.Size = New System.Drawing.Size(22, 18)
        Me.txtWeekOccurrence.TabIndex = 23
        Me.txtWeekOccurrence.Tag = Nothing
        Me.txtWeekOccurrence.TextDetached = True
        '
        'TabPageMonthly
        '
        Me.TabPageMonthly.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageMonthly.Controls.Add(Me.lblMonthlyDays)
        Me.TabPageMonthly.Controls.Add(Me.txtMonthlyAdjustment)
        Me.TabPageMonthly.Controls.Add(Me.lblMonthlyPlusMinus)
        Me.TabPageMonthly.Controls.Add(Me.cboMonthDay)
        Me.TabPageMonthly.Controls.Add(Me.cboMonthWeekday)
        Me.TabPageMonthly.Controls.Add(Me.cboMonthWeekdayOccurrence)
        Me.TabPageMonthly.Controls.Add(Me.lblMonthlyRegen2)
        Me.TabPageMonthly.Controls.Add(Me.txtMonthOccurrence)
        Me.TabPageMonthly.Controls.Add(Me.lblMonthlyRegen)
        Me.TabPageMonthly.Controls.Add(Me.Label10)
        Me.TabPageMonthly.Controls.Add(Me.optMonthDay)
        Me.TabPageMonthly.Controls.Add(Me.Label11)
        Me.TabPageMonthly.Controls.Add(Me.optMonthWeekday)
        Me.TabPageMonthly.Controls.Add(Me.chkRepeatMonthly)
        Me.TabPageMonthly.Location = New System.Drawing.Point(1, 24)
        Me.TabPageMonthly.Name = "TabPageMonthly"
        Me.TabPageMonthly.Size = New System.Drawing.Size(639, 139)
        Me.TabPageMonthly.TabIndex = 2
        Me.TabPageMonthly.Text = "Monthly"
        '
        'lblMonthlyDays
        '
        Me.lblMonthlyDays.Location = New System.Drawing.Point(249, 112)
        Me.lblMonthlyDays.Name = "lblMonthlyDays"
        Me.lblMonthlyDays.Size = New System.Drawing.Size(34, 20)
        Me.lblMonthlyDays.TabIndex = 46
        Me.lblMonthlyDays.Text = "day(s)"
        Me.lblMonthlyDays.UseMnemonic = True
        '
        'txtMonthlyAdjustment
        '
        Me.txtMonthlyAdjustment.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtMonthlyAdjustment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonthlyAdjustment.Location = New System.Drawing.Point(220, 112)
        Me.txtMonthlyAdjustment.Name = "txtMonthlyAdjustment"
        Me.txtMonthlyAdjustment.Size = New System.Drawing.Size(22, 18)
        Me.txtMonthlyAdjustment.TabIndex = 45
        Me.txtMonthlyAdjustment.Tag = Nothing
        Me.txtMonthlyAdjustment.TextDetached = True
        '
        'lblMonthlyPlusMinus
        '
        Me.lblMonthlyPlusMinus.Location = New System.Drawing.Point(148, 112)
        Me.lblMonthlyPlusMinus.Name = "lblMonthlyPlusMinus"
        Me.lblMonthlyPlusMinus.Size = New System.Drawing.Size(59, 19)
        Me.lblMonthlyPlusMinus.TabIndex = 44
        Me.lblMonthlyPlusMinus.Text = "Plus/Minus"
        Me.lblMonthlyPlusMinus.UseMnemonic = True
        '
        'cboMonthDay
        '
        Me.cboMonthDay.FormattingEnabled = True
        Me.cboMonthDay.Location = New System.Drawing.Point(112, 60)
        Me.cboMonthDay.Name = "cboMonthDay"
        Me.cboMonthDay.Size = New System.Drawing.Size(44, 21)
        Me.cboMonthDay.TabIndex = 6
        '
        'cboMonthWeekday
        '
        Me.cboMonthWeekday.FormattingEnabled = True
        Me.cboMonthWeekday.Location = New System.Drawing.Point(186, 88)
        Me.cboMonthWeekday.Name = "cboMonthWeekday"
        Me.cboMonthWeekday.Size = New System.Drawing.Size(96, 21)
        Me.cboMonthWeekday.TabIndex = 4
        '
        'cboMonthWeekdayOccurrence
        '
        Me.cboMonthWeekdayOccurrence.FormattingEnabled = True
        Me.cboMonthWeekdayOccurrence.Location = New System.Drawing.Point(113, 88)
        Me.cboMonthWeekdayOccurrence.Name = "cboMonthWeekdayOccurrence"
        Me.cboMonthWeekdayOccurrence.Size = New System.Drawing.Size(62, 21)
        Me.cboMonthWeekdayOccurrence.TabIndex = 43
        '
        'lblMonthlyRegen2
        '
        Me.lblMonthlyRegen2.Location = New System.Drawing.Point(173, 35)
        Me.lblMonthlyRegen2.Name = "lblMonthlyRegen2"
        Me.lblMonthlyRegen2.Size = New System.Drawing.Size(54, 18)
        Me.lblMonthlyRegen2.TabIndex = 42
        Me.lblMonthlyRegen2.Text = "month(s)"
        Me.lblMonthlyRegen2.UseMnemonic = True
        '
        'txtMonthOccurrence
        '
        Me.txtMonthOccurrence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtMonthOccurrence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonthOccurrence.Location = New System.Drawing.Point(142, 36)
        Me.txtMonthOccurrence.Name = "txtMonthOccurrence"
        Me.txtMonthOccurrence.Size = New System.Drawing.Size(28, 18)
        Me.txtMonthOccurrence.TabIndex = 2
        Me.txtMonthOccurrence.Tag = Nothing
        Me.txtMonthOccurrence.TextDetached = True
        '
        'lblMonthlyRegen
        '
        Me.lblMonthlyRegen.Location = New System.Drawing.Point(42, 35)
        Me.lblMonthlyRegen.Name = "lblMonthlyRegen"
        Me.lblMonthlyRegen.Size = New System.Drawing.Size(99, 19)
        Me.lblMonthlyRegen.TabIndex = 1
        Me.lblMonthlyRegen.Text = "Email occurs every"
        Me.lblMonthlyRegen.UseMnemonic = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(156, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 19)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "of the month"
        Me.Label10.UseMnemonic = True
        '
        'optMonthDay
        '
        Me.optMonthDay.AutoSize = True
        Me.optMonthDay.Location = New System.Drawing.Point(52, 61)
        Me.optMonthDay.Name = "optMonthDay"
        Me.optMonthDay.Size = New System.Drawing.Size(59, 17)
        Me.optMonthDay.TabIndex = 5
        Me.optMonthDay.TabStop = True
        Me.optMonthDay.Text = "On day"
        Me.optMonthDay.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(285, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 19)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "of the month"
        Me.Label11.UseMnemonic = True
        '
        'optMonthWeekday
        '
        Me.optMonthWeekday.AutoSize = True
        Me.optMonthWeekday.Location = New System.Drawing.Point(52, 88)
        Me.optMonthWeekday.Name = "optMonthWeekday"
        Me.optMonthWeekday.Size = New System.Drawing.Size(57, 17)
        Me.optMonthWeekday.TabIndex = 3
        Me.optMonthWeekday.TabStop = True
        Me.optMonthWeekday.Text = "On the"
        Me.optMonthWeekday.UseVisualStyleBackColor = True
        '
        'chkRepeatMonthly
        '
        Me.chkRepeatMonthly.AutoSize = True
        Me.chkRepeatMonthly.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatMonthly.Name = "chkRepeatMonthly"
        Me.chkRepeatMonthly.Size = New System.Drawing.Size(179, 17)
        Me.chkRepeatMonthly.TabIndex = 0
        Me.chkRepeatMonthly.Text = "Email repeats on a monthly basis"
        Me.ToolTip1.SetToolTip(Me.chkRepeatMonthly, "The monthly pattern allows you to send an email that goes out on a certain" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "day of the month," & _
        " or on the first, second, third, fourth or last day of the month. ")
        Me.chkRepeatMonthly.UseVisualStyleBackColor = True
        '
        'TabPageYearly
        '
        Me.TabPageYearly.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageYearly.Controls.Add(Me.lblYearlyDays)
        Me.TabPageYearly.Controls.Add(Me.txtYearlyAdjustment)
        Me.TabPageYearly.Controls.Add(Me.lblYearlyPlusMinus)
        Me.TabPageYearly.Controls.Add(Me.cboYearDayMonth)
        Me.TabPageYearly.Controls.Add(Me.cboYearWeekday)
        Me.TabPageYearly.Controls.Add(Me.cboYearDayOccurrence)
        Me.TabPageYearly.Controls.Add(Me.cboYearDateMonth)
        Me.TabPageYearly.Controls.Add(Me.cboYearDate)
        Me.TabPageYearly.Controls.Add(Me.Label13)
        Me.TabPageYearly.Controls.Add(Me.Label12)
        Me.TabPageYearly.Controls.Add(Me.optYearDay)
        Me.TabPageYearly.Controls.Add(Me.optYearDate)
        Me.TabPageYearly.Controls.Add(Me.chkRepeatYearly)
        Me.TabPageYearly.Location = New System.Drawing.Point(1, 24)
        Me.TabPageYearly.Name = "TabPageYearly"
        Me.TabPageYearly.Size = New System.Drawing.Size(639, 139)
        Me.TabPageYearly.TabIndex = 3
        Me.TabPageYearly.Text = "Yearly"
        '
        'lblYearlyDays
        '
        Me.lblYearlyDays.Location = New System.Drawing.Point(311, 99)
        Me.lblYearlyDays.Name = "lblYearlyDays"
        Me.lblYearlyDays.Size = New System.Drawing.Size(34, 20)
        Me.lblYearlyDays.TabIndex = 53
        Me.lblYearlyDays.Text = "day(s)"
        Me.lblYearlyDays.UseMnemonic = True
        '
        'txtYearlyAdjustment
        '
        Me.txtYearlyAdjustment.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtYearlyAdjustment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtYearlyAdjustment.Location = New System.Drawing.Point(282, 99)
        Me.txtYearlyAdjustment.Name = "txtYearlyAdjustment"
        Me.txtYearlyAdjustment.Size = New System.Drawing.Size(22, 18)
        Me.txtYearlyAdjustment.TabIndex = 52
        Me.txtYearlyAdjustment.Tag = Nothing
        Me.txtYearlyAdjustment.TextDetached = True
        '
        'lblYearlyPlusMinus
        '
        Me.lblYearlyPlusMinus.Location = New System.Drawing.Point(210, 99)
        Me.lblYearlyPlusMinus.Name = "lblYearlyPlusMinus"
        Me.lblYearlyPlusMinus.Size = New System.Drawing.Size(59, 19)
        Me.lblYearlyPlusMinus.TabIndex = 51
        Me.lblYearlyPlusMinus.Text = "Plus/Minus"
        Me.lblYearlyPlusMinus.UseMnemonic = True
        '
        'cboYearDayMonth
        '
        Me.cboYearDayMonth.FormattingEnabled = True
        Me.cboYearDayMonth.Location = New System.Drawing.Point(284, 74)
        Me.cboYearDayMonth.Name = "cboYearDayMonth"
        Me.cboYearDayMonth.Size = New System.Drawing.Size(76, 21)
        Me.cboYearDayMonth.TabIndex = 50
        '
        'cboYearWeekday
        '
        Me.cboYearWeekday.FormattingEnabled = True
        Me.cboYearWeekday.Location = New System.Drawing.Point(182, 74)
        Me.cboYearWeekday.Name = "cboYearWeekday"
        Me.cboYearWeekday.Size = New System.Drawing.Size(80, 21)
        Me.cboYearWeekday.TabIndex = 49
        '
        'cboYearDayOccurrence
        '
        Me.cboYearDayOccurrence.FormattingEnabled = True
        Me.cboYearDayOccurrence.Location = New System.Drawing.Point(112, 74)
        Me.cboYearDayOccurrence.Name = "cboYearDayOccurrence"
        Me.cboYearDayOccurrence.Size = New System.Drawing.Size(58, 21)
        Me.cboYearDayOccurrence.TabIndex = 48
        '
        'cboYearDateMonth
        '
        Me.cboYearDateMonth.FormattingEnabled = True
        Me.cboYearDateMonth.Location = New System.Drawing.Point(188, 44)
        Me.cboYearDateMonth.Name = "cboYearDateMonth"
        Me.cboYearDateMonth.Size = New System.Drawing.Size(136, 21)
        Me.cboYearDateMonth.TabIndex = 47
        '
        'cboYearDate
        '
        Me.cboYearDate.FormattingEnabled = True
        Me.cboYearDate.Location = New System.Drawing.Point(113, 45)
        Me.cboYearDate.Name = "cboYearDate"
        Me.cboYearDate.Size = New System.Drawing.Size(50, 21)
        Me.cboYearDate.TabIndex = 46
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(266, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 18)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "of"
        Me.Label13.UseMnemonic = True
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(169, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 18)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "of"
        Me.Label12.UseMnemonic = True
        '
        'optYearDay
        '
        Me.optYearDay.AutoSize = True
        Me.optYearDay.Location = New System.Drawing.Point(52, 73)
        Me.optYearDay.Name = "optYearDay"
        Me.optYearDay.Size = New System.Drawing.Size(57, 17)
        Me.optYearDay.TabIndex = 34
        Me.optYearDay.TabStop = True
        Me.optYearDay.Text = "On the"
        Me.optYearDay.UseVisualStyleBackColor = True
        '
        'optYearDate
        '
        Me.optYearDate.AutoSize = True
        Me.optYearDate.Location = New System.Drawing.Point(52, 46)
        Me.optYearDate.Name = "optYearDate"
        Me.optYearDate.Size = New System.Drawing.Size(59, 17)
        Me.optYearDate.TabIndex = 33
        Me.optYearDate.TabStop = True
        Me.optYearDate.Text = "On day"
        Me.optYearDate.UseVisualStyleBackColor = True
        '
        'chkRepeatYearly
        '
        Me.chkRepeatYearly.AutoSize = True
        Me.chkRepeatYearly.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatYearly.Name = "chkRepeatYearly"
        Me.chkRepeatYearly.Size = New System.Drawing.Size(170, 17)
        Me.chkRepeatYearly.TabIndex = 32
        Me.chkRepeatYearly.Text = "Email repeats on a yearly basis"
        Me.ToolTip1.SetToolTip(Me.chkRepeatYearly, resources.GetString("chkRepeatYearly.ToolTip"))
        Me.chkRepeatYearly.UseVisualStyleBackColor = True
        '
        'TabPageHourly
        '
        Me.TabPageHourly.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageHourly.Controls.Add(Me.lblHourlyEmailOccursEvery)
        Me.TabPageHourly.Controls.Add(Me.lblHourlyHours)
        Me.TabPageHourly.Controls.Add(Me.txtHourlyOccurrence)
        Me.TabPageHourly.Controls.Add(Me.chkRepeatHourly)
        Me.TabPageHourly.Location = New System.Drawing.Point(1, 24)
        Me.TabPageHourly.Name = "TabPageHourly"
        Me.TabPageHourly.Size = New System.Drawing.Size(639, 139)
        Me.TabPageHourly.TabIndex = 4
        Me.TabPageHourly.Text = "Hourly"
        Me.ToolTip1.SetToolTip(Me.TabPageHourly, "The hourly recurrence is rather simple, sending the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "emails once an hour, every other hour, etc. ")
        '
        'lblHourlyEmailOccursEvery
        '
        Me.lblHourlyEmailOccursEvery.Location = New System.Drawing.Point(39, 43)
        Me.lblHourlyEmailOccursEvery.Name = "lblHourlyEmailOccursEvery"
        Me.lblHourlyEmailOccursEvery.Size = New System.Drawing.Size(113, 20)
        Me.lblHourlyEmailOccursEvery.TabIndex = 38
        Me.lblHourlyEmailOccursEvery.Text = "Email occurs every"
        Me.lblHourlyEmailOccursEvery.UseMnemonic = True
        '
        'lblHourlyHours
        '
        Me.lblHourlyHours.Location = New System.Drawing.Point(181, 43)
        Me.lblHourlyHours.Name = "lblHourlyHours"
        Me.lblHourlyHours.Size = New System.Drawing.Size(43, 20)
        Me.lblHourlyHours.TabIndex = 37
        Me.lblHourlyHours.Text = "hour(s)"
        Me.lblHourlyHours.UseMnemonic = True
        '
        'txtHourlyOccurrence
        '
        Me.txtHourlyOccurrence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtHourlyOccurrence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHourlyOccurrence.Location = New System.Drawing.Point(152, 45)
        Me.txtHourlyOccurrence.Name = "txtHourlyOccurrence"
        Me.txtHourlyOccurrence.Size = New System.Drawing.Size(22, 18)
        Me.txtHourlyOccurrence.TabIndex = 35
        Me.txtHourlyOccurrence.Tag = Nothing
        Me.txtHourlyOccurrence.TextDetached = True
        '
        'chkRepeatHourly
        '
        Me.chkRepeatHourly.AutoSize = True
        Me.chkRepeatHourly.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatHourly.Name = "chkRepeatHourly"
        Me.chkRepeatHourly.Size = New System.Drawing.Size(177, 17)
        Me.chkRepeatHourly.TabIndex = 34
        Me.chkRepeatHourly.Text = "Email repeats on an hourly basis"
        Me.ToolTip1.SetToolTip(Me.chkRepeatHourly, "The hourly recurrence is rather simple, sending the emails once an hour, every ot" & _
        "her hour, etc. ")
        Me.chkRepeatHourly.UseVisualStyleBackColor = True
        '
        'TabPageRandom
        '
        Me.TabPageRandom.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageRandom.Controls.Add(Me.lblRandomInstructions)
        Me.TabPageRandom.Controls.Add(Me.lblRandomDates)
        Me.TabPageRandom.Controls.Add(Me.txtRandomDates)
        Me.TabPageRandom.Controls.Add(Me.cmdRandomAddDate)
        Me.TabPageRandom.Controls.Add(Me.dtpRandomTime)
        Me.TabPageRandom.Controls.Add(Me.lblRandomlyNewTime)
        Me.TabPageRandom.Controls.Add(Me.dtpRandomDate)
        Me.TabPageRandom.Controls.Add(Me.lblRandomlyNewDate)
        Me.TabPageRandom.Controls.Add(Me.chkRepeatRandom)
        Me.TabPageRandom.Location = New System.Drawing.Point(1, 24)
        Me.TabPageRandom.Name = "TabPageRandom"
        Me.TabPageRandom.Size = New System.Drawing.Size(639, 139)
        Me.TabPageRandom.TabIndex = 5
        Me.TabPageRandom.Text = "Random Dates"
        '
        'lblRandomInstructions
        '
        Me.lblRandomInstructions.Location = New System.Drawing.Point(368, 31)
        Me.lblRandomInstructions.Name = "lblRandomInstructions"
        Me.lblRandomInstructions.Size = New System.Drawing.Size(148, 101)
        Me.lblRandomInstructions.TabIndex = 45
        Me.lblRandomInstructions.Text = "Add new dates with the button to the left, and remove them by simply editing them" & _
    " in the textbox on the right."
        Me.lblRandomInstructions.UseMnemonic = True
        '
        'lblRandomDates
        '
        Me.lblRandomDates.AutoSize = True
        Me.lblRandomDates.Location = New System.Drawing.Point(224, 12)
        Me.lblRandomDates.Name = "lblRandomDates"
        Me.lblRandomDates.Size = New System.Drawing.Size(38, 13)
        Me.lblRandomDates.TabIndex = 27
        Me.lblRandomDates.Text = "Dates:"
        '
        'txtRandomDates
        '
        Me.txtRandomDates.Location = New System.Drawing.Point(216, 31)
        Me.txtRandomDates.Multiline = True
        Me.txtRandomDates.Name = "txtRandomDates"
        Me.txtRandomDates.Size = New System.Drawing.Size(146, 93)
        Me.txtRandomDates.TabIndex = 26
        '
        'cmdRandomAddDate
        '
        Me.cmdRandomAddDate.Location = New System.Drawing.Point(23, 95)
        Me.cmdRandomAddDate.Name = "cmdRandomAddDate"
        Me.cmdRandomAddDate.Size = New System.Drawing.Size(134, 23)
        Me.cmdRandomAddDate.TabIndex = 25
        Me.cmdRandomAddDate.Text = "Add Date"
        Me.cmdRandomAddDate.UseVisualStyleBackColor = True
        '
        'dtpRandomTime
        '
        Me.dtpRandomTime.CustomFormat = "HHmmss"
        Me.dtpRandomTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpRandomTime.Location = New System.Drawing.Point(74, 62)
        Me.dtpRandomTime.Name = "dtpRandomTime"
        Me.dtpRandomTime.ShowUpDown = True
        Me.dtpRandomTime.Size = New System.Drawing.Size(112, 20)
        Me.dtpRandomTime.TabIndex = 24
        '
        'lblRandomlyNewTime
        '
        Me.lblRandomlyNewTime.AutoSize = True
        Me.lblRandomlyNewTime.Location = New System.Drawing.Point(10, 68)
        Me.lblRandomlyNewTime.Name = "lblRandomlyNewTime"
        Me.lblRandomlyNewTime.Size = New System.Drawing.Size(58, 13)
        Me.lblRandomlyNewTime.TabIndex = 23
        Me.lblRandomlyNewTime.Text = "New Time:"
        '
        'dtpRandomDate
        '
        Me.dtpRandomDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRandomDate.Location = New System.Drawing.Point(74, 34)
        Me.dtpRandomDate.Name = "dtpRandomDate"
        Me.dtpRandomDate.Size = New System.Drawing.Size(113, 20)
        Me.dtpRandomDate.TabIndex = 21
        '
        'lblRandomlyNewDate
        '
        Me.lblRandomlyNewDate.AutoSize = True
        Me.lblRandomlyNewDate.Location = New System.Drawing.Point(10, 40)
        Me.lblRandomlyNewDate.Name = "lblRandomlyNewDate"
        Me.lblRandomlyNewDate.Size = New System.Drawing.Size(58, 13)
        Me.lblRandomlyNewDate.TabIndex = 22
        Me.lblRandomlyNewDate.Text = "New Date:"
        '
        'chkRepeatRandom
        '
        Me.chkRepeatRandom.AutoSize = True
        Me.chkRepeatRandom.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatRandom.Name = "chkRepeatRandom"
        Me.chkRepeatRandom.Size = New System.Drawing.Size(171, 17)
        Me.chkRepeatRandom.TabIndex = 1
        Me.chkRepeatRandom.Text = "Email repeats on random dates"
        Me.ToolTip1.SetToolTip(Me.chkRepeatRandom, "You can add dates (and times) with the calendar list arrow and the time spin box. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "In order to remove da" & _
        "tes, simply highlight the one you are no longer interested in " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and delete it. ")
        Me.chkRepeatRandom.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.DTPicker1)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.DTPicker3)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Location = New System.Drawing.Point(11, 139)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(653, 54)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Starting Date/Time"
        '
        'DTPicker1
        '
        Me.DTPicker1.CustomFormat = "hh:mm tt"
        Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPicker1.Location = New System.Drawing.Point(466, 26)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.ShowUpDown = True
        Me.DTPicker1.Size = New System.Drawing.Size(88, 20)
        Me.DTPicker1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(324, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Time for the email to go out:"
        Me.Label1.UseMnemonic = True
        '
        'DTPicker3
        '
        Me.DTPicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker3.Location = New System.Drawing.Point(148, 26)
        Me.DTPicker3.Name = "DTPicker3"
        Me.DTPicker3.Size = New System.Drawing.Size(98, 20)
        Me.DTPicker3.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Starting date for the email:"
        Me.Label3.UseMnemonic = True
        '
        'Frame5
        '
        Me.Frame5.Controls.Add(Me.cmdDataSaveFolder)
        Me.Frame5.Controls.Add(Me.txtDataDirectory)
        Me.Frame5.Controls.Add(Me.C1SuperLabel1)
        Me.Frame5.Controls.Add(Me.C1SuperLabel2)
        Me.Frame5.Controls.Add(Me.cmdChooseExistingTemplate)
        Me.Frame5.Controls.Add(Me.lblEditing)
        Me.Frame5.Controls.Add(Me.cmdCreateTemplate)
        Me.Frame5.Location = New System.Drawing.Point(11, 16)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(653, 117)
        Me.Frame5.TabIndex = 4
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Email Template To Be Sent"
        '
        'cmdDataSaveFolder
        '
        Me.cmdDataSaveFolder.Location = New System.Drawing.Point(566, 89)
        Me.cmdDataSaveFolder.Name = "cmdDataSaveFolder"
        Me.cmdDataSaveFolder.Size = New System.Drawing.Size(67, 24)
        Me.cmdDataSaveFolder.TabIndex = 20
        Me.cmdDataSaveFolder.Text = "Browse..."
        Me.ToolTip1.SetToolTip(Me.cmdDataSaveFolder, "Browse system directory")
        Me.cmdDataSaveFolder.UseVisualStyleBackColor = True
        Me.cmdDataSaveFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'txtDataDirectory
        '
        Me.txtDataDirectory.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtDataDirectory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataDirectory.Location = New System.Drawing.Point(22, 93)
        Me.txtDataDirectory.Name = "txtDataDirectory"
        Me.txtDataDirectory.Size = New System.Drawing.Size(538, 18)
        Me.txtDataDirectory.TabIndex = 19
        Me.txtDataDirectory.Tag = Nothing
        Me.txtDataDirectory.TextDetached = True
        Me.ToolTip1.SetToolTip(Me.txtDataDirectory, "Where to save data file and template.")
        '
        'C1SuperLabel1
        '
        Me.C1SuperLabel1.Location = New System.Drawing.Point(22, 73)
        Me.C1SuperLabel1.Name = "C1SuperLabel1"
        Me.C1SuperLabel1.Size = New System.Drawing.Size(109, 20)
        Me.C1SuperLabel1.TabIndex = 5
        Me.C1SuperLabel1.Text = "Data Directory"
        Me.C1SuperLabel1.UseMnemonic = True
        '
        'C1SuperLabel2
        '
        Me.C1SuperLabel2.Location = New System.Drawing.Point(22, 18)
        Me.C1SuperLabel2.Name = "C1SuperLabel2"
        Me.C1SuperLabel2.Size = New System.Drawing.Size(69, 20)
        Me.C1SuperLabel2.TabIndex = 4
        Me.C1SuperLabel2.Text = "Subject:"
        Me.C1SuperLabel2.UseMnemonic = True
        '
        'cmdChooseExistingTemplate
        '
        Me.cmdChooseExistingTemplate.Location = New System.Drawing.Point(207, 45)
        Me.cmdChooseExistingTemplate.Name = "cmdChooseExistingTemplate"
        Me.cmdChooseExistingTemplate.Size = New System.Drawing.Size(170, 22)
        Me.cmdChooseExistingTemplate.TabIndex = 3
        Me.cmdChooseExistingTemplate.Text = "Choose Existing Template..."
        Me.cmdChooseExistingTemplate.UseVisualStyleBackColor = True
        Me.cmdChooseExistingTemplate.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'lblEditing
        '
        Me.lblEditing.Location = New System.Drawing.Point(93, 18)
        Me.lblEditing.Name = "lblEditing"
        Me.lblEditing.Size = New System.Drawing.Size(408, 20)
        Me.lblEditing.TabIndex = 1
        Me.lblEditing.UseMnemonic = True
        '
        'cmdCreateTemplate
        '
        Me.cmdCreateTemplate.Location = New System.Drawing.Point(24, 45)
        Me.cmdCreateTemplate.Name = "cmdCreateTemplate"
        Me.cmdCreateTemplate.Size = New System.Drawing.Size(170, 22)
        Me.cmdCreateTemplate.TabIndex = 0
        Me.cmdCreateTemplate.Text = "Create/Edit Template..."
        Me.cmdCreateTemplate.UseVisualStyleBackColor = True
        Me.cmdCreateTemplate.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage2.Controls.Add(Me.StatusStrip1)
        Me.C1DockingTabPage2.Controls.Add(Me.lbAttachments)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdDeleteFiles)
        Me.C1DockingTabPage2.Controls.Add(Me.GroupBox1)
        Me.C1DockingTabPage2.Controls.Add(Me.chkDeleteWanted)
        Me.C1DockingTabPage2.Controls.Add(Me.chkOnlySendIfExists)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdChooseFolder)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdChooseFiles)
        Me.C1DockingTabPage2.Controls.Add(Me.txtSendFolder)
        Me.C1DockingTabPage2.Controls.Add(Me.chkDisplayBeforeSending)
        Me.C1DockingTabPage2.Controls.Add(Me.chkSendFolder)
        Me.C1DockingTabPage2.Controls.Add(Me.chkSendFiles)
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(675, 502)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "&Options"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 480)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(675, 22)
        Me.StatusStrip1.TabIndex = 27
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'lbAttachments
        '
        Me.lbAttachments.BackColor = System.Drawing.SystemColors.Control
        Me.lbAttachments.FormattingEnabled = True
        Me.lbAttachments.Location = New System.Drawing.Point(33, 21)
        Me.lbAttachments.Name = "lbAttachments"
        Me.lbAttachments.ScrollAlwaysVisible = True
        Me.lbAttachments.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbAttachments.Size = New System.Drawing.Size(519, 82)
        Me.lbAttachments.TabIndex = 26
        '
        'cmdDeleteFiles
        '
        Me.cmdDeleteFiles.Location = New System.Drawing.Point(558, 62)
        Me.cmdDeleteFiles.Name = "cmdDeleteFiles"
        Me.cmdDeleteFiles.Size = New System.Drawing.Size(84, 22)
        Me.cmdDeleteFiles.TabIndex = 25
        Me.cmdDeleteFiles.Text = "Delete Files.."
        Me.cmdDeleteFiles.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cmdDeleteFiles, "Delete seleted files from list.")
        Me.cmdDeleteFiles.UseVisualStyleBackColor = True
        Me.cmdDeleteFiles.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lblDelay2)
        Me.GroupBox1.Controls.Add(Me.txtPerformSendReceiveEveryNMessagesdelay)
        Me.GroupBox1.Controls.Add(Me.lblDelay)
        Me.GroupBox1.Controls.Add(Me.lblSendReceiveWanted2)
        Me.GroupBox1.Controls.Add(Me.txtPerformSendReceiveEveryNMessages)
        Me.GroupBox1.Controls.Add(Me.chkPerformSendReceiveWanted)
        Me.GroupBox1.Controls.Add(Me.chkSendToIndividuallyRecipients)
        Me.GroupBox1.Controls.Add(Me.txtBCCAddress)
        Me.GroupBox1.Controls.Add(Me.chkBCCWanted)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 219)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(653, 240)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Send Individually"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdImportData)
        Me.GroupBox2.Controls.Add(Me.chkUseDataAddresses)
        Me.GroupBox2.Controls.Add(Me.cmdImportContacts)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cmdChooseCSVFile)
        Me.GroupBox2.Controls.Add(Me.txtDataFileLoadFilePath)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 105)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(641, 129)
        Me.GroupBox2.TabIndex = 40
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Data Import and Settings"
        '
        'cmdImportData
        '
        Me.cmdImportData.Enabled = False
        Me.cmdImportData.Location = New System.Drawing.Point(9, 90)
        Me.cmdImportData.Name = "cmdImportData"
        Me.cmdImportData.Size = New System.Drawing.Size(101, 22)
        Me.cmdImportData.TabIndex = 45
        Me.cmdImportData.Text = "Import Data"
        Me.ToolTip1.SetToolTip(Me.cmdImportData, "Imports the current seleted data.")
        Me.cmdImportData.UseVisualStyleBackColor = True
        Me.cmdImportData.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'chkUseDataAddresses
        '
        Me.chkUseDataAddresses.AutoSize = True
        Me.chkUseDataAddresses.ForeColor = System.Drawing.Color.Black
        Me.chkUseDataAddresses.Location = New System.Drawing.Point(26, 14)
        Me.chkUseDataAddresses.Name = "chkUseDataAddresses"
        Me.chkUseDataAddresses.Size = New System.Drawing.Size(170, 17)
        Me.chkUseDataAddresses.TabIndex = 44
        Me.chkUseDataAddresses.Text = "Use email addresses from data"
        Me.ToolTip1.SetToolTip(Me.chkUseDataAddresses, "Select this to use the email addresses in data as recipients.")
        Me.chkUseDataAddresses.UseVisualStyleBackColor = True
        '
        'cmdImportContacts
        '
        Me.cmdImportContacts.Location = New System.Drawing.Point(524, 14)
        Me.cmdImportContacts.Name = "cmdImportContacts"
        Me.cmdImportContacts.Size = New System.Drawing.Size(101, 22)
        Me.cmdImportContacts.TabIndex = 43
        Me.cmdImportContacts.Text = "Import Contacts..."
        Me.ToolTip1.SetToolTip(Me.cmdImportContacts, "Import data from contacts.")
        Me.cmdImportContacts.UseVisualStyleBackColor = True
        Me.cmdImportContacts.Visible = False
        Me.cmdImportContacts.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 13)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Import XLS, XLSX, CSV or TXT Data File"
        '
        'cmdChooseCSVFile
        '
        Me.cmdChooseCSVFile.Location = New System.Drawing.Point(524, 62)
        Me.cmdChooseCSVFile.Name = "cmdChooseCSVFile"
        Me.cmdChooseCSVFile.Size = New System.Drawing.Size(101, 22)
        Me.cmdChooseCSVFile.TabIndex = 41
        Me.cmdChooseCSVFile.Text = "Choose File..."
        Me.ToolTip1.SetToolTip(Me.cmdChooseCSVFile, "Choose CSV or data XLM to data table.")
        Me.cmdChooseCSVFile.UseVisualStyleBackColor = True
        Me.cmdChooseCSVFile.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'txtDataFileLoadFilePath
        '
        Me.txtDataFileLoadFilePath.BackColor = System.Drawing.SystemColors.Control
        Me.txtDataFileLoadFilePath.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtDataFileLoadFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataFileLoadFilePath.Location = New System.Drawing.Point(6, 66)
        Me.txtDataFileLoadFilePath.Name = "txtDataFileLoadFilePath"
        Me.txtDataFileLoadFilePath.Size = New System.Drawing.Size(512, 18)
        Me.txtDataFileLoadFilePath.TabIndex = 40
        Me.txtDataFileLoadFilePath.Tag = Nothing
        Me.txtDataFileLoadFilePath.TextDetached = True
        Me.ToolTip1.SetToolTip(Me.txtDataFileLoadFilePath, "File path for the xml that the data is loaded from.")
        '
        'lblDelay2
        '
        Me.lblDelay2.AutoSize = True
        Me.lblDelay2.ForeColor = System.Drawing.Color.Black
        Me.lblDelay2.Location = New System.Drawing.Point(111, 56)
        Me.lblDelay2.Name = "lblDelay2"
        Me.lblDelay2.Size = New System.Drawing.Size(180, 19)
        Me.lblDelay2.TabIndex = 36
        Me.lblDelay2.Text = "seconds between sending messages"
        Me.lblDelay2.UseMnemonic = True
        '
        'txtPerformSendReceiveEveryNMessagesdelay
        '
        Me.txtPerformSendReceiveEveryNMessagesdelay.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtPerformSendReceiveEveryNMessagesdelay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPerformSendReceiveEveryNMessagesdelay.Location = New System.Drawing.Point(83, 57)
        Me.txtPerformSendReceiveEveryNMessagesdelay.Name = "txtPerformSendReceiveEveryNMessagesdelay"
        Me.txtPerformSendReceiveEveryNMessagesdelay.Size = New System.Drawing.Size(26, 18)
        Me.txtPerformSendReceiveEveryNMessagesdelay.TabIndex = 34
        Me.txtPerformSendReceiveEveryNMessagesdelay.Tag = Nothing
        Me.txtPerformSendReceiveEveryNMessagesdelay.TextDetached = True
        '
        'lblDelay
        '
        Me.lblDelay.ForeColor = System.Drawing.Color.Black
        Me.lblDelay.Location = New System.Drawing.Point(32, 56)
        Me.lblDelay.Name = "lblDelay"
        Me.lblDelay.Size = New System.Drawing.Size(48, 19)
        Me.lblDelay.TabIndex = 35
        Me.lblDelay.Text = "Delay for"
        Me.lblDelay.UseMnemonic = True
        '
        'lblSendReceiveWanted2
        '
        Me.lblSendReceiveWanted2.AutoSize = True
        Me.lblSendReceiveWanted2.ForeColor = System.Drawing.Color.Black
        Me.lblSendReceiveWanted2.Location = New System.Drawing.Point(238, 37)
        Me.lblSendReceiveWanted2.Name = "lblSendReceiveWanted2"
        Me.lblSendReceiveWanted2.Size = New System.Drawing.Size(80, 19)
        Me.lblSendReceiveWanted2.TabIndex = 33
        Me.lblSendReceiveWanted2.Text = "email messages"
        Me.lblSendReceiveWanted2.UseMnemonic = True
        '
        'txtPerformSendReceiveEveryNMessages
        '
        Me.txtPerformSendReceiveEveryNMessages.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtPerformSendReceiveEveryNMessages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPerformSendReceiveEveryNMessages.Location = New System.Drawing.Point(204, 35)
        Me.txtPerformSendReceiveEveryNMessages.Name = "txtPerformSendReceiveEveryNMessages"
        Me.txtPerformSendReceiveEveryNMessages.Size = New System.Drawing.Size(26, 18)
        Me.txtPerformSendReceiveEveryNMessages.TabIndex = 32
        Me.txtPerformSendReceiveEveryNMessages.Tag = Nothing
        Me.txtPerformSendReceiveEveryNMessages.TextDetached = True
        '
        'chkPerformSendReceiveWanted
        '
        Me.chkPerformSendReceiveWanted.AutoSize = True
        Me.chkPerformSendReceiveWanted.ForeColor = System.Drawing.Color.Black
        Me.chkPerformSendReceiveWanted.Location = New System.Drawing.Point(6, 37)
        Me.chkPerformSendReceiveWanted.Name = "chkPerformSendReceiveWanted"
        Me.chkPerformSendReceiveWanted.Size = New System.Drawing.Size(197, 17)
        Me.chkPerformSendReceiveWanted.TabIndex = 31
        Me.chkPerformSendReceiveWanted.Text = "Perform a Send/Receive after every"
        Me.ToolTip1.SetToolTip(Me.chkPerformSendReceiveWanted, "Perform a Send/Receive")
        Me.chkPerformSendReceiveWanted.UseVisualStyleBackColor = True
        '
        'chkSendToIndividuallyRecipients
        '
        Me.chkSendToIndividuallyRecipients.AutoSize = True
        Me.chkSendToIndividuallyRecipients.Location = New System.Drawing.Point(6, 19)
        Me.chkSendToIndividuallyRecipients.Name = "chkSendToIndividuallyRecipients"
        Me.chkSendToIndividuallyRecipients.Size = New System.Drawing.Size(165, 17)
        Me.chkSendToIndividuallyRecipients.TabIndex = 30
        Me.chkSendToIndividuallyRecipients.Text = "Send to individually recipients"
        Me.chkSendToIndividuallyRecipients.UseVisualStyleBackColor = True
        '
        'txtBCCAddress
        '
        Me.txtBCCAddress.BackColor = System.Drawing.SystemColors.Control
        Me.txtBCCAddress.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtBCCAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBCCAddress.Location = New System.Drawing.Point(203, 81)
        Me.txtBCCAddress.Name = "txtBCCAddress"
        Me.txtBCCAddress.Size = New System.Drawing.Size(444, 18)
        Me.txtBCCAddress.TabIndex = 29
        Me.txtBCCAddress.Tag = Nothing
        Me.txtBCCAddress.TextDetached = True
        '
        'chkBCCWanted
        '
        Me.chkBCCWanted.AutoSize = True
        Me.chkBCCWanted.ForeColor = System.Drawing.Color.Black
        Me.chkBCCWanted.Location = New System.Drawing.Point(6, 82)
        Me.chkBCCWanted.Name = "chkBCCWanted"
        Me.chkBCCWanted.Size = New System.Drawing.Size(191, 17)
        Me.chkBCCWanted.TabIndex = 28
        Me.chkBCCWanted.Text = "Send a BCC copy of each email to:"
        Me.ToolTip1.SetToolTip(Me.chkBCCWanted, "Add BCC to email when sending individual recipients")
        Me.chkBCCWanted.UseVisualStyleBackColor = True
        '
        'chkDeleteWanted
        '
        Me.chkDeleteWanted.AutoSize = True
        Me.chkDeleteWanted.Location = New System.Drawing.Point(11, 178)
        Me.chkDeleteWanted.Name = "chkDeleteWanted"
        Me.chkDeleteWanted.Size = New System.Drawing.Size(166, 17)
        Me.chkDeleteWanted.TabIndex = 19
        Me.chkDeleteWanted.Text = "Delete the file(s) after sending"
        Me.ToolTip1.SetToolTip(Me.chkDeleteWanted, "Deletes atttachment file or folder files after send.")
        Me.chkDeleteWanted.UseVisualStyleBackColor = True
        '
        'chkOnlySendIfExists
        '
        Me.chkOnlySendIfExists.AutoSize = True
        Me.chkOnlySendIfExists.Location = New System.Drawing.Point(11, 160)
        Me.chkOnlySendIfExists.Name = "chkOnlySendIfExists"
        Me.chkOnlySendIfExists.Size = New System.Drawing.Size(155, 17)
        Me.chkOnlySendIfExists.TabIndex = 18
        Me.chkOnlySendIfExists.Text = "Only send if the file(s) exists"
        Me.chkOnlySendIfExists.UseVisualStyleBackColor = True
        '
        'cmdChooseFolder
        '
        Me.cmdChooseFolder.Location = New System.Drawing.Point(558, 128)
        Me.cmdChooseFolder.Name = "cmdChooseFolder"
        Me.cmdChooseFolder.Size = New System.Drawing.Size(114, 28)
        Me.cmdChooseFolder.TabIndex = 13
        Me.cmdChooseFolder.Text = "Choose Folder..."
        Me.cmdChooseFolder.UseVisualStyleBackColor = True
        Me.cmdChooseFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdChooseFiles
        '
        Me.cmdChooseFiles.Location = New System.Drawing.Point(558, 34)
        Me.cmdChooseFiles.Name = "cmdChooseFiles"
        Me.cmdChooseFiles.Size = New System.Drawing.Size(100, 22)
        Me.cmdChooseFiles.TabIndex = 11
        Me.cmdChooseFiles.Text = "Choose File..."
        Me.ToolTip1.SetToolTip(Me.cmdChooseFiles, "Add attachemwnts files")
        Me.cmdChooseFiles.UseVisualStyleBackColor = True
        Me.cmdChooseFiles.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'txtSendFolder
        '
        Me.txtSendFolder.BackColor = System.Drawing.SystemColors.Control
        Me.txtSendFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSendFolder.Location = New System.Drawing.Point(33, 134)
        Me.txtSendFolder.Name = "txtSendFolder"
        Me.txtSendFolder.Size = New System.Drawing.Size(519, 18)
        Me.txtSendFolder.TabIndex = 17
        Me.txtSendFolder.Tag = Nothing
        Me.txtSendFolder.TextDetached = True
        '
        'chkDisplayBeforeSending
        '
        Me.chkDisplayBeforeSending.AutoSize = True
        Me.chkDisplayBeforeSending.Location = New System.Drawing.Point(11, 196)
        Me.chkDisplayBeforeSending.Name = "chkDisplayBeforeSending"
        Me.chkDisplayBeforeSending.Size = New System.Drawing.Size(160, 17)
        Me.chkDisplayBeforeSending.TabIndex = 15
        Me.chkDisplayBeforeSending.Text = "Display email before sending"
        Me.ToolTip1.SetToolTip(Me.chkDisplayBeforeSending, "Display will display email and prompt  with a message box before sending.")
        Me.chkDisplayBeforeSending.UseVisualStyleBackColor = True
        '
        'chkSendFolder
        '
        Me.chkSendFolder.AutoSize = True
        Me.chkSendFolder.Location = New System.Drawing.Point(11, 114)
        Me.chkSendFolder.Name = "chkSendFolder"
        Me.chkSendFolder.Size = New System.Drawing.Size(181, 17)
        Me.chkSendFolder.TabIndex = 14
        Me.chkSendFolder.Text = "Always send all files in this folder:"
        Me.chkSendFolder.UseVisualStyleBackColor = True
        '
        'chkSendFiles
        '
        Me.chkSendFiles.AutoSize = True
        Me.chkSendFiles.Location = New System.Drawing.Point(11, 3)
        Me.chkSendFiles.Name = "chkSendFiles"
        Me.chkSendFiles.Size = New System.Drawing.Size(213, 17)
        Me.chkSendFiles.TabIndex = 12
        Me.chkSendFiles.Text = "Always send these files as attachments:"
        Me.chkSendFiles.UseVisualStyleBackColor = True
        '
        'C1DockingTabPage3
        '
        Me.C1DockingTabPage3.CaptionText = "CSV Data"
        Me.C1DockingTabPage3.Controls.Add(Me.SplitContainer1)
        Me.C1DockingTabPage3.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage3.Name = "C1DockingTabPage3"
        Me.C1DockingTabPage3.Size = New System.Drawing.Size(675, 502)
        Me.C1DockingTabPage3.TabIndex = 2
        Me.C1DockingTabPage3.Text = "Contact Data"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.BindingNavigator)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridData)
        Me.SplitContainer1.Size = New System.Drawing.Size(675, 502)
        Me.SplitContainer1.SplitterDistance = 26
        Me.SplitContainer1.TabIndex = 0
        '
        'BindingNavigator
        '
        Me.BindingNavigator.AddNewItem = Nothing
        Me.BindingNavigator.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.BindingNavigator.BindingSource = Me.BindingSource1
        Me.BindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.BindingNavigator.DeleteItem = Nothing
        Me.BindingNavigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorDeleteItem, Me.BindingNavigatorSaveItem, Me.BindingNavigatorExportDataToCSV})
        Me.BindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me.BindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.BindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.BindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.BindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.BindingNavigator.Name = "BindingNavigator"
        Me.BindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.BindingNavigator.Size = New System.Drawing.Size(675, 26)
        Me.BindingNavigator.TabIndex = 43
        Me.BindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 23)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 23)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 23)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 26)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 23)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Current position"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 26)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 23)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 23)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 26)
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 23)
        Me.BindingNavigatorDeleteItem.Text = "Delete"
        Me.BindingNavigatorDeleteItem.ToolTipText = "Delete selected rows from data grid"
        '
        'BindingNavigatorSaveItem
        '
        Me.BindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorSaveItem.Image = CType(resources.GetObject("BindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorSaveItem.Name = "BindingNavigatorSaveItem"
        Me.BindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 23)
        Me.BindingNavigatorSaveItem.Text = "Save Name List data"
        Me.BindingNavigatorSaveItem.ToolTipText = "Save name list to XML"
        '
        'BindingNavigatorExportDataToCSV
        '
        Me.BindingNavigatorExportDataToCSV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorExportDataToCSV.Image = CType(resources.GetObject("BindingNavigatorExportDataToCSV.Image"), System.Drawing.Image)
        Me.BindingNavigatorExportDataToCSV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BindingNavigatorExportDataToCSV.Name = "BindingNavigatorExportDataToCSV"
        Me.BindingNavigatorExportDataToCSV.Size = New System.Drawing.Size(23, 23)
        Me.BindingNavigatorExportDataToCSV.Text = "ToolStripButton1"
        Me.BindingNavigatorExportDataToCSV.ToolTipText = "Export Data to CSV"
        '
        'DataGridData
        '
        Me.DataGridData.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridData.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridData.Location = New System.Drawing.Point(0, 0)
        Me.DataGridData.Name = "DataGridData"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridData.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridData.Size = New System.Drawing.Size(675, 472)
        Me.DataGridData.TabIndex = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmEditOneSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 527)
        Me.Controls.Add(Me.vsIndexTab1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditOneSchedule"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.KeyPreview = True
        Me.Text = "Configure a Recurring Email"
        CType(Me.vsIndexTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.vsIndexTab1.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        CType(Me.cmdCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.txtApptOccurrences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.TabInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabInterval.ResumeLayout(False)
        Me.TabPageDaily.ResumeLayout(False)
        Me.TabPageDaily.PerformLayout()
        CType(Me.txtDailyOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageWeekly.ResumeLayout(False)
        Me.TabPageWeekly.PerformLayout()
        CType(Me.txtWeekOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageMonthly.ResumeLayout(False)
        Me.TabPageMonthly.PerformLayout()
        CType(Me.txtMonthlyAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMonthOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageYearly.ResumeLayout(False)
        Me.TabPageYearly.PerformLayout()
        CType(Me.txtYearlyAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageHourly.ResumeLayout(False)
        Me.TabPageHourly.PerformLayout()
        CType(Me.txtHourlyOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRandom.ResumeLayout(False)
        Me.TabPageRandom.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        CType(Me.cmdDataSaveFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDataDirectory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdChooseExistingTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdCreateTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        Me.C1DockingTabPage2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.cmdDeleteFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.cmdImportData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdImportContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdChooseCSVFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDataFileLoadFilePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPerformSendReceiveEveryNMessagesdelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPerformSendReceiveEveryNMessages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBCCAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdChooseFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdChooseFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSendFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.BindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BindingNavigator.ResumeLayout(False)
        Me.BindingNavigator.PerformLayout()
        CType(Me.DataGridData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
