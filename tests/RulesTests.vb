Imports System.IO.Compression
Imports ElnetoShared
Imports RecurringEmailPro.RecurringEmailProShared

''' <summary>The rules, branches and error paths the jobs rest on.</summary>
Public Class RulesTests
    ''' <summary>
    ''' Checks the rules under the page's jobs: the next occurrence for each recurrence pattern and
    ''' end rule, and patterns reopening in the same controls. It also covers the messages that stop
    ''' OK, the store's IDs, backups with nothing to save or that fail, restoring from a hand-built
    ''' zip, the reminder's age limit, and the conditions that stop or shape a send. Like the other
    ''' classes, it resets the environment and opens one page per test in the constructor. Schedules
    ''' come from AddSchedule with a setup action, some built by Pattern, and results are read from
    ''' the grid, the store, the zip and the sent mail.
    ''' </summary>
    Private ReadOnly m_page As UC1

    Public Sub New()
        Reset()
        m_page = OpenPage()
    End Sub

    ''' <summary>Sets the start date and time, then ticks the pattern with its values.</summary>
    Private Shared Function Pattern(start As Date, tick As Action(Of frmEditOneSchedule)) As Action(Of frmEditOneSchedule)
        ' Both pickers take the same value, so one Date sets the start day and the start time
        ' before the pattern's own controls are ticked.
        Return Sub(ed)
                   ed.DTPicker3.Value = start
                   ed.DTPicker1.Value = start
                   tick(ed)
               End Sub
    End Function

    <Fact>
    Public Sub NextOccurrence_FollowsEachPatternAndEndRule()
        ' The hourly series starts at 22:00 yesterday, so it crosses midnight before reaching now.
        Dim hourlyStart As Date = Today.AddDays(-1).AddHours(22)
        Dim hourlyNext As Date = hourlyStart
        ' The expected value steps in 3-hour jumps until it is no more than five minutes in the
        ' past. Example: at 07:02 the steps run 01:00, 04:00, 07:00, and 07:00 stops the loop
        ' because it is after 06:57.
        While hourlyNext < Now.AddMinutes(-5)
            hourlyNext = hourlyNext.AddHours(3)
        End While
        ' Each case pairs a schedule name, the next-occurrence text the grid should show, and the
        ' setup for its pattern.
        Dim cases = {
            Tuple.Create("Every weekday", "01/06/2031 09:00:00 AM", Pattern(New Date(2031, 1, 4, 9, 0, 0), Sub(ed)
                                                                                                             ed.chkRepeatDaily.Checked = True
                                                                                                             ' The start day is a Saturday, so every-weekday
                                                                                                             ' skips the weekend and lands on the Monday two days
                                                                                                             ' later.
                                                                                                             ed.optDailyWeekday.Checked = True
                                                                                                         End Sub)),
            Tuple.Create("Mon and Wed every 2 weeks", "01/13/2031 09:00:00 AM", Pattern(New Date(2031, 1, 2, 9, 0, 0), Sub(ed)
                                                                                                                         ed.chkRepeatWeekly.Checked = True
                                                                                                                         ed.chkWeekMonday.Checked = True
                                                                                                                         ed.chkWeekWednesday.Checked = True
                                                                                                                         ' The start is a Thursday, so that week has no
                                                                                                                         ' Monday or Wednesday left. The two-week interval
                                                                                                                         ' skips the following week, which makes the Monday
                                                                                                                         ' after next.
                                                                                                                         ed.txtWeekOccurrence.Text = "2"
                                                                                                                     End Sub)),
            Tuple.Create("Day 31 of a short month", "04/30/2031 09:00:00 AM", Pattern(New Date(2031, 4, 2, 9, 0, 0), Sub(ed)
                                                                                                                       ed.chkRepeatMonthly.Checked = True
                                                                                                                       ' Index 30 selects day 31. The start month has 30
                                                                                                                       ' days, so the occurrence falls on the 30th.
                                                                                                                       ed.cboMonthDay.SelectedIndex = 30
                                                                                                                   End Sub)),
            Tuple.Create("Last weekday plus one", "02/01/2031 09:00:00 AM", Pattern(New Date(2031, 1, 10, 9, 0, 0), Sub(ed)
                                                                                                                      ed.chkRepeatMonthly.Checked = True
                                                                                                                      ed.cboMonthWeekdayOccurrence.SelectedIndex = 4
                                                                                                                      ed.cboMonthWeekday.SelectedIndex = 1
                                                                                                                      ' The start month's last weekday is Friday the 31st,
                                                                                                                      ' and the adjustment of 1 moves it to the first of
                                                                                                                      ' the next month.
                                                                                                                      ed.txtMonthlyAdjustment.Text = "1"
                                                                                                                  End Sub)),
            Tuple.Create("Second Tuesday of March plus two", "03/13/2031 09:00:00 AM", Pattern(New Date(2031, 1, 1, 9, 0, 0), Sub(ed)
                                                                                                                                ed.chkRepeatYearly.Checked = True
                                                                                                                                ed.cboYearDayOccurrence.SelectedIndex = 1
                                                                                                                                ed.cboYearWeekday.SelectedIndex = 5
                                                                                                                                ed.cboYearDayMonth.SelectedIndex = 2
                                                                                                                                ' That March begins on a Saturday, so its second
                                                                                                                                ' Tuesday is the 11th, and the adjustment of 2 gives
                                                                                                                                ' the 13th.
                                                                                                                                ed.txtYearlyAdjustment.Text = "2"
                                                                                                                            End Sub)),
            Tuple.Create("29 February in a common year", "02/28/2031 09:00:00 AM", Pattern(New Date(2031, 1, 1, 9, 0, 0), Sub(ed)
                                                                                                                            ed.chkRepeatYearly.Checked = True
                                                                                                                            ' Index 28 is day 29 and index 1 is February. The
                                                                                                                            ' start year is not a leap year, so the date falls
                                                                                                                            ' back to the 28th.
                                                                                                                            ed.cboYearDate.SelectedIndex = 28
                                                                                                                            ed.cboYearDateMonth.SelectedIndex = 1
                                                                                                                        End Sub)),
            Tuple.Create("Every 3 hours across midnight", hourlyNext.ToString("MM/dd/yyyy hh:mm:ss tt"), Pattern(hourlyStart, Sub(ed)
                                                                                                                                  ed.chkRepeatHourly.Checked = True
                                                                                                                                  ed.txtHourlyOccurrence.Text = "3"
                                                                                                                              End Sub)),
            Tuple.Create("Ended after 3", "Series Ended", Pattern(New Date(2020, 1, 1, 9, 0, 0), Sub(ed)
                                                                                                    ed.chkRepeatDaily.Checked = True
                                                                                                    ' Three daily occurrences from a start years back
                                                                                                    ' are all past, so the grid shows "Series Ended" in
                                                                                                    ' place of a date.
                                                                                                    ed.txtApptOccurrences.Text = "3"
                                                                                                End Sub))}
        For Each schedule In cases
            AddSchedule(m_page, schedule.Item1, schedule.Item3)
        Next
        ' Rows must follow the order the schedules were added, with the name in column 1 and the
        ' next occurrence in column 2.
        Assert.Equal(cases.Select(Function(c) c.Item1 & ": " & c.Item2).ToArray(), GridRows(m_page).Select(Function(r) r(1) & ": " & r(2)).ToArray())
    End Sub

    <Fact>
    Public Sub SavedPatterns_ReopenInTheSameControls()
        AddSchedule(m_page, "Weekly", Sub(ed)
                                          ed.chkRepeatWeekly.Checked = True
                                          ed.chkWeekTuesday.Checked = True
                                          ed.txtWeekOccurrence.Text = "3"
                                          ' An occurrence count ends the series after that many,
                                          ' and it reopens with the end-after option selected.
                                          ed.txtApptOccurrences.Text = "7"
                                      End Sub)
        AddSchedule(m_page, "Monthly", Sub(ed)
                                           ed.chkRepeatMonthly.Checked = True
                                           ed.cboMonthWeekdayOccurrence.SelectedIndex = 2
                                           ed.cboMonthWeekday.SelectedIndex = 8
                                           ed.txtMonthOccurrence.Text = "2"
                                           ' The weekday combos make this the weekday form of the
                                           ' monthly pattern, and a negative adjustment is kept as
                                           ' typed.
                                           ed.txtMonthlyAdjustment.Text = "-1"
                                       End Sub)
        AddSchedule(m_page, "Yearly", Sub(ed)
                                          ed.chkRepeatYearly.Checked = True
                                          ed.cboYearDayOccurrence.SelectedIndex = 4
                                          ed.cboYearWeekday.SelectedIndex = 2
                                          ed.cboYearDayMonth.SelectedIndex = 10
                                          ed.txtYearlyAdjustment.Text = "2"
                                          ' Setting an end date ends the series by date, and it
                                          ' reopens with the end-date option selected and the same
                                          ' day.
                                          ed.DTPicker2.Value = New Date(2035, 5, 6)
                                      End Sub)
        ' Opens the editor for the given 1-based grid row.
        Dim reopen = Function(row As Integer)
                         SelectRow(m_page, row)
                         Click(m_page.cmdEmailEdit)
                         Return Editor()
                     End Function
        Dim weekly As frmEditOneSchedule = reopen(1)
        Assert.True(weekly.chkRepeatWeekly.Checked AndAlso weekly.chkWeekTuesday.Checked AndAlso Not weekly.chkWeekMonday.Checked)
        Assert.Equal({"3", "7"}, {weekly.txtWeekOccurrence.Text, weekly.txtApptOccurrences.Text})
        Assert.True(weekly.optApptEndAfter.Checked)
        Dim monthly As frmEditOneSchedule = reopen(2)
        Assert.True(monthly.optMonthWeekday.Checked)
        Assert.Equal({2, 8}, {monthly.cboMonthWeekdayOccurrence.SelectedIndex, monthly.cboMonthWeekday.SelectedIndex})
        Assert.Equal({"2", "-1"}, {monthly.txtMonthOccurrence.Text, monthly.txtMonthlyAdjustment.Text})
        Dim yearly As frmEditOneSchedule = reopen(3)
        Assert.True(yearly.optYearDay.Checked AndAlso yearly.optApptEndDate.Checked)
        ' Worked mapping: index 4 reopens as "Last", index 2 as "WeekendDay" and index 10 as
        ' "November".
        Assert.Equal({"Last", "WeekendDay", "November", "2"}, {yearly.cboYearDayOccurrence.Text, yearly.cboYearWeekday.Text, yearly.cboYearDayMonth.Text, yearly.txtYearlyAdjustment.Text})
        Assert.Equal(New Date(2035, 5, 6), yearly.DTPicker2.Value.Date)
    End Sub

    <Fact>
    Public Sub Ok_RefusesWhatTheScheduleLacksWithItsMessage()
        Click(m_page.cmdEmailAdd)
        Dim ed As frmEditOneSchedule = Editor()
        ' Each refused OK returns a single message, so each step below fixes one problem and
        ' reveals the next message.
        Assert.Equal({"Please create or choose an email template first."}, Click(ed.cmdOk, Press(DialogResult.OK)))
        ' Storing "1" under ShowInstructions skips the instructions dialog, leaving only the mail
        ' to write.
        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "ShowInstructions", "1")
        Click(ed.cmdCreateTemplate, WriteMail("ann@example.com", "Checked"))
        Assert.Equal({"Please tick the box of the pattern the email repeats on."}, Click(ed.cmdOk, Press(DialogResult.OK)))
        ed.chkRepeatWeekly.Checked = True
        Assert.Equal({"Please select week day(s) of the week."}, Click(ed.cmdOk, Press(DialogResult.OK)))
        ed.chkWeekFriday.Checked = True
        ' The start is ten days back and the end is yesterday, so the end date falls before today.
        ed.DTPicker3.Value = Today.AddDays(-10)
        ed.DTPicker2.Value = Today.AddDays(-1)
        Assert.Equal({"The end date is before today. Please choose a later end date."}, Click(ed.cmdOk, Press(DialogResult.OK)))
        ' With no end date, the ticked BCC box without an address is what is left; only the
        ' message's opening is checked.
        ed.optApptNoEndDate.Checked = True
        ed.chkBCCWanted.Checked = True
        Assert.StartsWith("The end date can't be before the start date, and a BCC copy needs an address.", Click(ed.cmdOk, Press(DialogResult.OK)).Single())
        Assert.Empty(Stored())
    End Sub

    <Fact>
    Public Sub Store_LoadsAMissingFileAsEmptyGivesNewIdsAndRefusesAnUnknownId()
        Dim schedules As New CScheduledEmails
        ' Loading when no store file exists succeeds with an empty list.
        Assert.True(schedules.Load())
        Assert.Equal(0, schedules.Count())
        Dim first As New CScheduledEmail, second As New CScheduledEmail
        schedules.Add(first)
        schedules.Add(second)
        Assert.NotEqual(first.ID, second.ID)
        ' Removing an ID that is not in the list returns False and changes nothing.
        Assert.False(schedules.Remove(second.ID + 1))
        Assert.True(schedules.Remove(first.ID))
        Assert.True(schedules.Save())
        Assert.Equal({second.ID}, Stored().Select(Function(s) s.ID).ToArray())
    End Sub

    <Fact>
    Public Sub Backup_WithNothingStoredZipsAndAFailedOneKeepsTheOldZip()
        Dim zipPath As String = AppData & "ScheduledEmailsProBackup.zip"
        ' With no schedules, the backup still writes a zip and reports success.
        Assert.StartsWith("Your recurring emails were backed up to", Click(m_page.btnBackup, Press(DialogResult.OK)).Single())
        Dim before As Byte() = File.ReadAllBytes(zipPath)
        Dim folder As String = Path.GetFullPath(AppData & "Schedule Recurring Email Pro\Broken")
        Directory.CreateDirectory(folder)
        ' A symbolic link to a missing target inside a schedule folder makes the next backup fail
        ' while it reads that folder.
        Process.Start("ln", "-s missing """ & Path.Combine(folder, "link.msg") & """").WaitForExit()
        ' The answers agree to replace the zip and dismiss two further boxes; the second message
        ' is the error report.
        Dim messages = Click(m_page.btnBackup, Press(DialogResult.Yes), Press(DialogResult.OK), Press(DialogResult.OK))
        Assert.StartsWith("Error occurred at line 10.", messages(1))
        ' After the failure, the old zip is unchanged byte for byte, and no .ToBeDeleted file
        ' remains.
        Assert.Equal(before, File.ReadAllBytes(zipPath))
        Assert.False(File.Exists(zipPath & ".ToBeDeleted"))
    End Sub

    <Fact>
    Public Sub Restore_SkipsEntriesOutsideItsFolderAndRepairsTemplatePaths()
        AddSchedule(m_page, "Moved")
        ' The stored template path in the settings XML is swapped for a path that does not exist
        ' here.
        Dim xml As String = File.ReadAllText(AppData & "ScheduledEmailsPro.xml").Replace(Stored().Single().TemplateFilePath, "C:\Old\Place\Moved.msg")
        Dim zipPath As String = Path.Combine(Path.GetTempPath(), "restore-test.zip")
        File.Delete(zipPath)
        Using zip As ZipArchive = ZipFile.Open(zipPath, ZipArchiveMode.Create)
            ' Besides the XML and a root-level template, one entry's relative path climbs two
            ' folders above its own.
            For Each entry In {Tuple.Create("ScheduledEmailsPro.xml", xml), Tuple.Create("Moved.msg", "Subject: Moved"), Tuple.Create("Moved\..\..\escaped.txt", "outside")}
                Using writer As New StreamWriter(zip.CreateEntry(entry.Item1).Open())
                    writer.Write(entry.Item2)
                End Using
            Next
        End Using
        Click(m_page.btnRestore, PickFile(zipPath), Press(DialogResult.OK))
        ' The climbing entry is not written outside the restore folder.
        Assert.False(File.Exists(AppData & "escaped.txt"))
        ' The missing template path is repaired to point at the template restored into AppData.
        Assert.Equal(AppData & "Moved.msg", Stored().Single().TemplateFilePath)
    End Sub

    <Fact>
    Public Sub BackupReminder_AsksOnceTheBackupIs30DaysOld()
        AddSchedule(m_page, "Weekly")
        Dim zipPath As String = AppData & "ScheduledEmailsProBackup.zip"
        File.WriteAllText(zipPath, "")
        ' At 29 days old, the page is opened with no answers, so no reminder is expected.
        File.SetLastWriteTime(zipPath, Now.AddDays(-29))
        OpenPage()
        ' At 30 days, the reminder appears and is declined.
        File.SetLastWriteTime(zipPath, Now.AddDays(-30))
        OpenPage(answers:={Press(DialogResult.No)})
    End Sub

    <Fact>
    Public Sub Send_NothingGoesWhenAFileIsMissingOrTheUserDeclines()
        File.WriteAllText(AppData & "gone.txt", "")
        AddSchedule(m_page, "Careful", Sub(ed)
                                           ed.chkRepeatDaily.Checked = True
                                           Click(ed.cmdChooseFiles, PickFile(AppData & "gone.txt"))
                                           ed.chkSendFiles.Checked = True
                                           ed.chkOnlySendIfExists.Checked = True
                                           ed.chkDisplayBeforeSending.Checked = True
                                       End Sub)
        ' With only-send-if-exists ticked and the file gone, the test button runs with no answers
        ' and sends nothing.
        File.Delete(AppData & "gone.txt")
        SelectRow(m_page, 1)
        Click(m_page.cmdTestButton)
        ' With the file back, display-before-sending shows the mail window. The first callback
        ' closes it, and the confirmation that follows is declined.
        File.WriteAllText(AppData & "gone.txt", "")
        Dim messages = Click(m_page.cmdTestButton, Sub(window) window.Close(), Press(DialogResult.No))
        Assert.Equal({"Send this email to ann@example.com now?"}, messages)
        Assert.Empty(SentMail())
    End Sub

    <Fact>
    Public Sub SendIndividually_RereadsANewerDataFileAndSendsAndReceivesEveryNMessages()
        File.WriteAllText(AppData & "people.csv", "Name,Email" & vbCrLf & "Ann,ann@example.com" & vbCrLf)
        AddSchedule(m_page, "Batch", Sub(ed)
                                         ed.chkRepeatDaily.Checked = True
                                         ed.txtDataFileLoadFilePath.Text = AppData & "people.csv"
                                         Click(ed.cmdImportData)
                                         ed.chkPerformSendReceiveWanted.Checked = True
                                         ' Send/receive runs every 2 messages, and the delay of 0
                                         ' keeps the test from waiting.
                                         ed.txtPerformSendReceiveEveryNMessages.Text = "2"
                                         ed.txtPerformSendReceiveEveryNMessagesdelay.Text = "0"
                                     End Sub)
        Dim dataFile As String = Stored().Single().DataFilePath
        ' The data file is rewritten with three rows and dated a minute ahead, so it is newer than
        ' at import.
        File.WriteAllText(dataFile, "Name,Email" & vbCrLf & "Ann,ann@example.com" & vbCrLf & "Bob,bob@example.com" & vbCrLf & "Cy,cy@example.com" & vbCrLf)
        File.SetLastWriteTime(dataFile, Now.AddMinutes(1))
        SelectRow(m_page, 1)
        Click(m_page.cmdTestButton)
        ' The send rereads the newer file and mails all three rows, not just the one row that was
        ' imported.
        Assert.Equal(3, SentMail().Length)
        ' Three messages with send/receive every 2 make one full batch, so the log holds one line.
        Assert.Single(File.ReadAllLines(Path.Combine(Microsoft.Office.Interop.Outlook.OutlookData.DataFolder(), "SendReceive.log")))
    End Sub
End Class
