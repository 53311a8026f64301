' Fills the schedule editor when it opens: it applies defaults, and when an existing scheduled
' email is being edited it copies that email's send options, attachments, recurrence pattern and
' recipient data into the controls. The combo-box loaders run before the saved recurrence is
' applied, because the recurrence code selects entries in those lists by index or by text.
' Recipient data is read either from a saved XML copy or again from its CSV or Excel source,
' depending on which is newer. PrepareFilename finds an unused file name by adding numeric
' suffixes. GetFirstOccurrence joins the start date and time pickers to work out the first send
' time.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Office.Interop
Imports ElnetoShared
Imports ElnetoShared.CYSUtil
Imports RecurrenceGenerator.RecurrenceHelper
Imports RecurringEmailPro
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports C1.Win.C1Input.C1DateEdit
Imports C1.Win.C1Input
Imports RecurringEmailPro.RecurringEmailProShared
Imports RecurringEmailPro.RecurringEmailProShared.GlobalShared


Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Order matters here: language strings must be loaded before LoadComboBoxes, which reads them,
    ''' and every default must be set before the editing branch, which overwrites it. Any runtime
    ''' error jumps to ErrorHandler, so the steps after the failing line are not run.
    ''' </summary>
    Private Sub frmEditOneSchedule_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler

        Dim recurrVals As RecurrenceGenerator.RecurrenceValues
        Dim localMessage As String

        Call YSUtil_SetTheme(Me)

        Call DataGridViewSettings(DataGridData)

        ' Set before any control value is assigned, and m_initializing is cleared only as the last
        ' step on the normal path, so anything that reads it during the load sees the form as
        ' still being filled.
        m_initializing = True
        m_saving = False
        m_formClosing = False

        ' Default send/receive throttling values for a new schedule; the editing branch replaces
        ' both with the stored values.
        txtPerformSendReceiveEveryNMessages.Text = "5"
        txtPerformSendReceiveEveryNMessagesdelay.Text = "1"

        ' LoadComboBoxes reads several entries from m_langStrings, so this call has to come first.
        Call YSUtil_LoadLanguageStrings(m_langStrings, "RecurringEmailPro")
        Call SetControlsWithLocalStrings()
        Call LoadComboBoxes()

        ' DTPicker3 holds the start date, DTPicker2 the end date and DTPicker1 only the time of
        ' day; GetFirstOccurrence later joins the date from DTPicker3 with the time from
        ' DTPicker1.
        DTPicker3.Format = DateTimePickerFormat.[Short]
        DTPicker2.Format = DateTimePickerFormat.[Short]
        DTPicker1.Format = DateTimePickerFormat.Time

        ' GetSetting returns 5 when no TimerInterval is stored. The time picker starts that many
        ' minutes before now, so with 5 at 10:00 it shows 9:55.
        Dim timerInterval As Integer = GetSetting(YSUtil_GetAppTitle, "RecurringEmailPro", "TimerInterval", 5)
        DTPicker1.Value = Now.AddMinutes(timerInterval * -1)
        ' Defaults for a new schedule: no random dates, no end date, the daily tab, zero
        ' adjustments and an interval of 1 on every repeat type.
        txtRandomDates.Text = ""
        optApptNoEndDate.Checked = True
        TabInterval.SelectedIndex = 0
        txtMonthlyAdjustment.Text = "0"
        txtYearlyAdjustment.Text = "0"
        txtDailyOccurrence.Text = "1"
        txtWeekOccurrence.Text = "1"
        txtMonthOccurrence.Text = "1"
        txtHourlyOccurrence.Text = "1"

        ' m_EditScheduledEmail is set only when an existing schedule is being edited; otherwise
        ' the Else branch creates a new, empty schedule.
        If Not m_EditScheduledEmail Is Nothing Then
            lblEditing.Text = YSUtil_MakeValidFileName(m_EditScheduledEmail.Subject)
            m_templateFilePath = m_EditScheduledEmail.TemplateFilePath
            ' The schedule folder is the template's directory with a trailing backslash added, so
            ' C:\Sched\a.oft gives C:\Sched\.
            m_ScheduleFolder = System.IO.Path.GetDirectoryName(m_EditScheduledEmail.TemplateFilePath) & "\"
            txtDataDirectory.Text = m_ScheduleFolder
            m_SendToIndividuallyDataPath = m_EditScheduledEmail.SendToIndividuallyDataPath

            m_sreFileList = m_EditScheduledEmail.SendTheseFiles
            txtSendFolder.Text = m_EditScheduledEmail.SendThisFolder
            ' This only turns the checkbox on; an empty folder leaves it in whatever state it
            ' already has.
            If m_EditScheduledEmail.SendThisFolder <> "" Then
                chkSendFolder.Checked = True
            End If
            chkDisplayBeforeSending.Checked = m_EditScheduledEmail.DisplayBeforeSending
            chkOnlySendIfExists.Checked = m_EditScheduledEmail.OnlySendIfFileExists
            chkDeleteWanted.Checked = m_EditScheduledEmail.DeleteFilesAfterSend
            chkSendToIndividuallyRecipients.Checked = m_EditScheduledEmail.SendToIndividuallyRecipients
            chkPerformSendReceiveWanted.Checked = m_EditScheduledEmail.PerformSendReceiveWanted
            txtPerformSendReceiveEveryNMessages.Text = m_EditScheduledEmail.PerformSendReceiveEveryNMessages.ToString
            txtPerformSendReceiveEveryNMessagesdelay.Text = m_EditScheduledEmail.PerformSendReceiveEveryNMessagesDelay
            chkUseDataAddresses.Checked = m_EditScheduledEmail.UseDataAddresses
            chkBCCWanted.Checked = m_EditScheduledEmail.BCCWanted
            txtBCCAddress.Text = m_EditScheduledEmail.BCCRecipient
            ' The stored flag counts only when the file list is Nothing; otherwise the check below
            ' replaces it based on whether the list has any entries.
            chkSendFiles.Checked = m_EditScheduledEmail.SendTheseFilesWanted

            Dim filesList As String
            filesList = ""
            ' Each stored attachment path is added to the list box in stored order, and an empty
            ' list clears the send-files checkbox.
            If Not m_sreFileList Is Nothing Then
                For i As Integer = 0 To m_sreFileList.Count - 1
                    lbAttachments.Items.Add(m_sreFileList(i))
                Next
                If m_sreFileList.Count = 0 Then
                    chkSendFiles.Checked = False
                Else
                    chkSendFiles.Checked = True
                End If
            End If

            ' SeriesInfo is the stored recurrence string; when it is empty the recurrence controls
            ' keep the defaults set above.
            Dim series As String = m_EditScheduledEmail.SeriesInfo

            If series <> "" Then
                Dim recurrInfo As RecurrenceGenerator.RecurrenceInfo = GetFriendlySeriesInfo(series)
                ' Both pickers get the start value; DTPicker1 shows only its time part because of
                ' its format.
                DTPicker3.Value = recurrInfo.StartDate
                DTPicker1.Value = recurrInfo.StartDate
                ' Three-way end rule: no end date, a specific end date, or any other type, which
                ' is treated as a number of occurrences.
                If recurrInfo.EndDateType = RecurrenceGenerator.EndDateType.NoEndDate Then
                    optApptNoEndDate.Checked = True
                ElseIf recurrInfo.EndDateType = RecurrenceGenerator.EndDateType.SpecificEndDate Then
                    optApptEndDate.Checked = True
                    DTPicker2.Value = recurrInfo.EndDate.Value
                Else
                    optApptEndAfter.Checked = True
                    txtApptOccurrences.Text = recurrInfo.NumberOfOccurrences
                End If
                ' The recurrence type picks the repeat checkbox and the tab: 0 daily, 1 weekly, 2
                ' monthly, 3 yearly, 4 hourly, 5 random.
                If recurrInfo.RecurrenceType = RecurrenceGenerator.RecurrenceType.DailyRegeneration Then
                    chkRepeatDaily.Checked = True
                    TabInterval.SelectedIndex = 0
                    ' If the daily subtype is neither EveryWeekDay nor 0, neither option is set
                    ' and the daily fields keep their defaults.
                    If recurrInfo.DailyRegenType = RecurrenceGenerator.DailyRegenType.EveryWeekDay Then
                        optDailyWeekday.Checked = True
                    ElseIf recurrInfo.DailyRegenType = 0 Then
                        optDailyDay.Checked = True
                        txtDailyOccurrence.Text = CType(recurrInfo.DailyRegenEveryXDays, String)
                    End If
                ElseIf recurrInfo.RecurrenceType = RecurrenceGenerator.RecurrenceType.WeeklyRegeneration Then
                    chkRepeatWeekly.Checked = True
                    TabInterval.SelectedIndex = 1
                    ' Weekly values are copied only for subtype 0: the interval and one flag for
                    ' each of the seven days.
                    If recurrInfo.WeeklyRegenType = 0 Then
                        txtWeekOccurrence.Text = recurrInfo.WeeklyRegenEveryXWeeks
                        chkWeekSunday.Checked = recurrInfo.WeeklySelectedDays.Sunday
                        chkWeekMonday.Checked = recurrInfo.WeeklySelectedDays.Monday
                        chkWeekTuesday.Checked = recurrInfo.WeeklySelectedDays.Tuesday
                        chkWeekWednesday.Checked = recurrInfo.WeeklySelectedDays.Wednesday
                        chkWeekThursday.Checked = recurrInfo.WeeklySelectedDays.Thursday
                        chkWeekFriday.Checked = recurrInfo.WeeklySelectedDays.Friday
                        chkWeekSaturday.Checked = recurrInfo.WeeklySelectedDays.Saturday
                    End If
                ElseIf recurrInfo.RecurrenceType = RecurrenceGenerator.RecurrenceType.MonthlyRegeneration Then
                    chkRepeatMonthly.Checked = True
                    TabInterval.SelectedIndex = 2
                    If recurrInfo.MonthlyRegenType = 0 Then
                        optMonthDay.Checked = True
                        cboMonthDay.Text = recurrInfo.MonthlyRegenerateOnSpecificDateDayValue
                        txtMonthOccurrence.Text = recurrInfo.MonthlyRegenEveryXMonths
                    ElseIf recurrInfo.MonthlyRegenType = RecurrenceGenerator.MonthlyRegenType.SeveralMonthsOnCertainDay Then
                        optMonthWeekday.Checked = True
                        ' Both parts are used directly as list indexes. The weekday list has three
                        ' leading entries before Sunday to Saturday, so PartTwo 3 selects Sunday
                        ' and 9 selects Saturday.
                        cboMonthWeekdayOccurrence.SelectedIndex = CType(recurrInfo.MonthlySpecificDatePartOne, Integer)
                        cboMonthWeekday.SelectedIndex = CType(recurrInfo.MonthlySpecificDatePartTwo, Integer)
                        txtMonthOccurrence.Text = recurrInfo.MonthlyRegenEveryXMonths
                        txtMonthlyAdjustment.Text = recurrInfo.AdjustmentValue
                    End If
                ElseIf recurrInfo.RecurrenceType = RecurrenceGenerator.RecurrenceType.YearlyRegeneration Then
                    chkRepeatYearly.Checked = True
                    TabInterval.SelectedIndex = 3
                    If recurrInfo.YearlyRegenType = 0 Then
                        optYearDate.Checked = True
                        ' Day and month values are 1-based while the lists are 0-based, so day 15
                        ' of month 3 selects index 14 and the third month name at index 2.
                        cboYearDate.SelectedIndex = recurrInfo.SpecificDateDayValue - 1
                        cboYearDateMonth.SelectedIndex = recurrInfo.SpecificDateMonthValue - 1
                    ElseIf recurrInfo.YearlyRegenType = 1 Then
                        optYearDay.Checked = True
                        ' These lists are set by text, so a selection happens only when a part's
                        ' string form equals one of the loaded entries.
                        cboYearDayOccurrence.Text = recurrInfo.YearlySpecificDatePartOne.ToString
                        cboYearWeekday.Text = recurrInfo.YearlySpecificDatePartTwo.ToString
                        cboYearDayMonth.Text = recurrInfo.YearlySpecificDatePartThree.ToString
                        txtYearlyAdjustment.Text = recurrInfo.AdjustmentValue
                    End If
                ElseIf recurrInfo.RecurrenceType = RecurrenceGenerator.RecurrenceType.HourlyRegeneration Then
                    chkRepeatHourly.Checked = True
                    TabInterval.SelectedIndex = 4
                    ' The hourly interval is copied only for subtype 0.
                    If recurrInfo.HourlyRegenType = 0 Then
                        txtHourlyOccurrence.Text = recurrInfo.HourlyRegenEveryXHours
                    End If
                ElseIf recurrInfo.RecurrenceType = RecurrenceGenerator.RecurrenceType.RandomRegeneration Then
                    chkRepeatRandom.Checked = True
                    TabInterval.SelectedIndex = 5
                    Call WriteToLog("frmEditOneSchedule.Load", "RegenType: " & recurrInfo.RandomRegenType.ToString)
                    If recurrInfo.RandomRegenType = 0 Then
                        Dim dateStr As String = ""
                        ' The random dates are not read from recurrInfo; GetRecurrenceValues
                        ' rebuilds them from the series string. A Nothing result is logged and
                        ' replaced by an empty list, so the loop runs zero times and the text box
                        ' ends up empty.
                        recurrVals = GetRecurrenceValues(series)
                        If recurrVals Is Nothing Then
                            Call WriteToLog("frmEditOneSchedule.Load", "Warning: randomRecurrenceValues is Nothing!")
                        End If

                        Dim randomDateValues As List(Of DateTime) = If(recurrVals Is Nothing, Nothing, recurrVals.Values)
                        If randomDateValues Is Nothing Then
                            Call WriteToLog("frmEditOneSchedule.Load", "Warning: randomDateValues is Nothing!")
                            randomDateValues = New List(Of DateTime)
                        End If
                        Call WriteToLog("frmEditOneSchedule.Load", "Values.Count: " & randomDateValues.Count)
                        ' Each date becomes one line of short date, a space and short time, ending
                        ' in CRLF, so two values give two lines.
                        For i As Integer = 1 To randomDateValues.Count
                            Dim dte As Date = randomDateValues(i - 1)
                            dateStr = dateStr & dte.ToShortDateString & " " & dte.ToShortTimeString & vbCrLf
                        Next
                        txtRandomDates.Text = dateStr
                    End If
                Else
                    ' An unknown type shows its numeric value in a message, and the load then
                    ' carries on with the remaining steps.
                    localMessage = "Error occurred.  Unrecognized recurrence type: " & recurrInfo.RecurrenceType
                    YSUtil_MsgBox(localMessage, MsgBoxResult.Ok, "RecurringEmailPro.frmEditOneScheduleEvents.Load")
                End If
            End If

            ' Recipient data is handled only when the saved XML file exists. Its stored timestamp
            ' is compared with the last write time of the source data file: if the timestamp is
            ' later, the XML copy is loaded; otherwise the source file is read again.
            If System.IO.File.Exists(m_EditScheduledEmail.SendToIndividuallyDataPath) Then
                m_DataFilePath = m_EditScheduledEmail.DataFilePath
                If m_EditScheduledEmail.SendToIndividuallyDataDateTime > System.IO.File.GetLastWriteTime(m_EditScheduledEmail.DataFilePath) Then
                    m_DataTable = LoadXMLNames(m_EditScheduledEmail.SendToIndividuallyDataPath)
                    Me.txtDataFileLoadFilePath.Text = m_EditScheduledEmail.SendToIndividuallyDataPath
                    ToolStripStatusLabel1.Text = "File Data Loaded"
                Else
                    Me.txtDataFileLoadFilePath.Text = m_EditScheduledEmail.SendToIndividuallyDataPath
                    ' The extension is lowercased before matching. Excel files are first converted
                    ' to a temporary CSV, which is deleted after it is parsed. Any other extension
                    ' leaves m_DataTable as it was.
                    If System.IO.Path.GetExtension(m_DataFilePath.ToLower) = ".csv" Or System.IO.Path.GetExtension(m_DataFilePath.ToLower) = ".txt" Then
                        m_DataTable = GetDataTableFromCSVFile(m_DataFilePath)
                        ToolStripStatusLabel1.Text = "File CSV Data Loaded"
                    ElseIf System.IO.Path.GetExtension(m_DataFilePath.ToLower) = ".xls" Or System.IO.Path.GetExtension(m_DataFilePath.ToLower) = ".xlsx" Then
                        Dim csvFilePath As String = ConvertExcelToCSV(m_DataFilePath)
                        m_DataTable = GetDataTableFromCSVFile(csvFilePath)
                        Call YSUtil_DeleteFile(csvFilePath)
                        ToolStripStatusLabel1.Text = "File XLS Data Loaded"
                    End If
                    ' Stamping the current time and marking the form dirty records the refresh;
                    ' this timestamp is what the comparison above checks on a later load.
                    m_EditScheduledEmail.SendToIndividuallyDataDateTime = Date.Now
                    Call SetDirty()
                End If
                ' The grid is bound through BindingSource1. The status text is then reset to "File
                ' Data Loaded" in both branches, replacing the CSV or XLS wording.
                BindingSource1.DataSource = m_DataTable
                DataGridData.DataSource = BindingSource1
                Me.txtDataFileLoadFilePath.Text = m_EditScheduledEmail.SendToIndividuallyDataPath
                ToolStripStatusLabel1.Text = "File Data Loaded"
            End If
        Else
            ' For a new schedule m_EditScheduledEmail stays Nothing, and a fresh CScheduledEmail
            ' is assigned to ScheduledEmail instead.
            ScheduledEmail = New CScheduledEmail
        End If

        ' Exit Sub keeps the normal path from falling into the error handler below.
        Call YSUtil_CenterForm(Me)
        m_initializing = False
        Exit Sub
ErrorHandler:
        ' Reports the error and ends the load; controls already set keep their values.
        localMessage = "Error occurred loading form.  Reason: " & Err.Description
        YSUtil_MsgBox(localMessage, MsgBoxResult.Ok, "RecurringEmailPro.frmEditOneSchedule.Load")
    End Sub


    'Adds the objects to the combobox.
    Private Sub LoadComboBoxes()
        ' Each loader clears its list before filling it, so calling this again does not duplicate
        ' items. An error in one loader skips all the loaders after it.
        On Error GoTo ErrorHandler
        Call LoadMonthDay()
        Call LoadMonthWeekdayOccurence()
        Call LoadMonthWeekday()
        Call LoadYearDate()
        Call LoadYearDateMonth()
        Call LoadYearDayOccurrence()
        Call LoadYearWeekday()
        Call LoadYearDayMonth()
        Exit Sub
ErrorHandler:
        Dim localMessage As String = "Error occurred.  Reason: " & Err.Description
        YSUtil_MsgBox(localMessage, MsgBoxResult.Ok, "RecurringEmailPro.LoadComboBoxes")
    End Sub

    'loads the combobox with a list of days (1-31)
    Private Sub LoadMonthDay()
        ' Today's day of the month is always between 1 and 31, so a match is always found; on the
        ' 17th, index 16 is selected.
        Dim objDateTime As Date = Now
        Dim theDay As Integer = objDateTime.Day, currentDay As Integer

        cboMonthDay.Items.Clear()
        For dayIndex As Integer = 1 To 31
            cboMonthDay.Items.Add(CType(dayIndex, String))
            If dayIndex = theDay Then
                currentDay = dayIndex
            End If
        Next
        cboMonthDay.SelectedIndex = currentDay - 1
    End Sub

    'loads the combobox with a list of day occurrences (1st, 2nd, etc.)
    Private Sub LoadMonthWeekdayOccurence()

        ' The five localized entries are used as 0-based indexes by the saved monthly pattern; the
        ' first one is selected by default.
        cboMonthWeekdayOccurrence.Items.Clear()
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "138"))
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "139"))
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "140"))
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "141"))
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "142"))

        cboMonthWeekdayOccurrence.SelectedIndex = 0

    End Sub

    'loads the combobox with a list of weekday names
    Private Sub LoadMonthWeekday()
        ' Weekday with vbSunday returns 1 for Sunday through 7 for Saturday. currentWeekday is the
        ' item count right after today's name is added, which includes the three leading entries,
        ' so a Wednesday (4) gives a count of 7 and selects index 6.
        Dim weekdayNum As Integer = Weekday(System.DateTime.Today, vbSunday)
        Dim currentWeekday As Integer

        cboMonthWeekday.Items.Clear()
        cboMonthWeekday.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "143"))
        cboMonthWeekday.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "144"))
        cboMonthWeekday.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "145"))
        For dayIndex As Integer = 1 To 7

            cboMonthWeekday.Items.Add(WeekdayName(dayIndex, , FirstDayOfWeek.Sunday))
            If weekdayNum = dayIndex Then
                currentWeekday = cboMonthWeekday.Items.Count
            End If
        Next
        cboMonthWeekday.SelectedIndex = currentWeekday - 1
    End Sub

    'loads the combobox with a list of numbers to represent the days of the month
    Private Sub LoadYearDate()
        ' Works like LoadMonthDay but fills the yearly day list, preselecting today's day.
        Dim objDateTime As Date = Now
        Dim theDay As Integer = objDateTime.Day, currentDay As Integer

        cboYearDate.Items.Clear()
        For dayIndex As Integer = 1 To 31
            cboYearDate.Items.Add(CType(dayIndex, String))
            If dayIndex = theDay Then
                currentDay = dayIndex
            End If
        Next
        cboYearDate.SelectedIndex = currentDay - 1
    End Sub

    'loads the combobox with a list of months
    Private Sub LoadYearDateMonth()
        ' MonthName gives the full month name; the current month is preselected, so July selects
        ' index 6.
        Dim theMonth As Integer = DateAndTime.Month(Date.Today)
        Dim currentMonth As Integer

        cboYearDateMonth.Items.Clear()
        For monthIndex As Integer = 1 To 12
            cboYearDateMonth.Items.Add(MonthName(monthIndex))
            If monthIndex = theMonth Then
                currentMonth = monthIndex
            End If
        Next
        cboYearDateMonth.SelectedIndex = currentMonth - 1
    End Sub

    'loads a list of day occurrences at the beginning of the month (starting with Sunday)
    Private Sub LoadYearDayOccurrence()

        ' Same five localized entries as the monthly list; the first is selected by default.
        cboYearDayOccurrence.Items.Clear()
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "138"))
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "139"))
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "140"))
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "141"))
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "142"))

        cboYearDayOccurrence.SelectedIndex = 0
    End Sub

    'loads the combobox with a list of weekday names
    Private Sub LoadYearWeekday()
        ' Same layout as the monthly weekday list: three localized entries, then Sunday to
        ' Saturday, with today's weekday preselected.
        Dim weekdayNum As Integer = Weekday(System.DateTime.Today, vbSunday)
        Dim currentWeekday As Integer

        cboYearWeekday.Items.Clear()
        cboYearWeekday.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "143"))
        cboYearWeekday.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "144"))
        cboYearWeekday.Items.Add(YSUtil_GetHelpForControl(m_langStrings, "145"))
        For dayIndex As Integer = 1 To 7

            cboYearWeekday.Items.Add(WeekdayName(dayIndex, , FirstDayOfWeek.Sunday))
            If weekdayNum = dayIndex Then
                currentWeekday = cboYearWeekday.Items.Count
            End If
        Next
        cboYearWeekday.SelectedIndex = currentWeekday - 1
    End Sub

    'loads the combobox with a list of months
    Private Sub LoadYearDayMonth()
        ' Fills the second yearly month list the same way, preselecting the current month.
        Dim theMonth As Integer = DateAndTime.Month(Date.Today)
        Dim currentMonth As Integer

        cboYearDayMonth.Items.Clear()
        For monthIndex As Integer = 1 To 12
            cboYearDayMonth.Items.Add(MonthName(monthIndex))
            If monthIndex = theMonth Then
                currentMonth = monthIndex
            End If
        Next
        cboYearDayMonth.SelectedIndex = currentMonth - 1
    End Sub


    'Modeled after the GenCDV function "FromNotePadTemplate"

    'takes the suggested file path and name and checks to see
    'if the file path already exists. If it does, then it changes
    'the file name to something that does not exist.

    '        InputString	    OutputString
    'Pass 1 c:\foo.txt	    c:\foo.txt
    'Pass 2 c:\foo.txt	    c:\foo-1.txt
    'Pass 3 c:\foo.txt	    c:\foo-2.txt

    'Pass 1 c:\foo\        c:\foo\
    'Pass 2 c:\foo\        c:\foo-1\
    'Pass 3 c:\foo\        c:\foo-2\
    Private Function PrepareFilename(ByVal path As String, ByVal suggestedFileName As String) As String
        ' LastLineNumber records how far the function got, and the error message reports it. The
        ' path argument must already end in a separator, because it is joined to the name
        ' directly.
        On Error GoTo ErrorHandler
        Dim LastLineNumber As Integer = 2
        Dim FileNameAttempt As String
        Dim FileNum As Integer
        Dim FP As Integer
        Dim tmp As String, FirstPart As String, SecondPart As String

        FileNameAttempt = path & suggestedFileName

        LastLineNumber = 4
        PrepareFilename = FileNameAttempt
        FileNum = 1
        LastLineNumber = 6
        ' Dir returns an empty string when nothing matches, so the loop ends at the first
        ' candidate that does not exist.
        While Dir(FileNameAttempt) <> ""
            LastLineNumber = 8
            tmp = suggestedFileName
            ' Only the suggested name is searched, for its last dot, and each suffix is built from
            ' that original name, so "a.b.txt" becomes "a.b-1.txt" and then "a.b-2.txt", never
            ' "a.b-1-2.txt".
            FP = InStrRev(tmp, ".")
            If FP = 0 Then
                'Means does not have a file extension
                FileNameAttempt = path & suggestedFileName & "-" & FileNum
            Else
                'Does have a file extension
                FirstPart = Mid$(tmp, 1, FP - 1)
                ' For "report.txt" the dot is at position 7, so FirstPart is "report" and
                ' SecondPart is ".txt", giving "report-1.txt".
                SecondPart = Mid$(tmp, FP, Len(tmp) - FP + 1)
                FileNameAttempt = path & FirstPart & "-" & FileNum & SecondPart
            End If
            FileNum = FileNum + 1
            LastLineNumber = 10
        End While
        PrepareFilename = FileNameAttempt
        Exit Function
ErrorHandler:
        ' After the message the error is cleared and the caller gets the last value assigned to
        ' PrepareFilename, which is empty if the failure came before the first assignment.
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(LastLineNumber) & "; Reason: " & Err.Description, MsgBoxStyle.OkOnly, "RecurringEmailPro.PrepareFilename")
        Err.Clear()
    End Function


    'Returns the first occurrence of an appointment series
    Private Function GetFirstOccurrence(ByVal seriesInfo As String) As String
        ' Joins the date part of DTPicker3 with the hour, minute and second of DTPicker1, so a
        ' 14:30:00 time gives 14:30 on the chosen start date.
        On Error GoTo ErrorHandler
        Dim localMessage As String

        Dim TheDate As DateTime = DTPicker3.Value
        Dim theTime As DateTime = DTPicker1.Value
        Dim MyDate = New DateTime(TheDate.Year, TheDate.Month, TheDate.Day, theTime.Hour, theTime.Minute, theTime.Second)

        ' A future start is returned as short date plus short time, which drops the seconds; a
        ' start that is now or already past goes to GetNextDateIfNotExpired with the series
        ' string.
        If MyDate > Now Then
            'pick the start date, not the next availabe date
            GetFirstOccurrence = MyDate.ToShortDateString & " " & MyDate.ToShortTimeString
        Else
            GetFirstOccurrence = GetNextDateIfNotExpired(MyDate, seriesInfo)
        End If
        Exit Function
ErrorHandler:
        localMessage = "Error occurred.  Reason: " & Err.Description
        YSUtil_MsgBox(localMessage, MsgBoxResult.Ok, "RecurringEmailPro.GetFirstOccurrence")
        ' A second message shows the computed start and the series string.
        localMessage = "Parameters: " & CType(MyDate, String) & "; " & seriesInfo
        YSUtil_MsgBox(localMessage, MsgBoxResult.Ok, "RecurringEmailPro.GetFirstOccurrence")
    End Function


End Class
