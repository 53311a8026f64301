Imports System.IO.Compression
Imports ElnetoShared

''' <summary>The property page's jobs, run as the host and a user run them.</summary>
Public Class PageTests
    ''' <summary>
    ''' Runs the property page's jobs as the host and a user would: adding, editing, deleting and
    ''' test-sending schedules, applying settings, backup and restore, the backup reminder, hot help
    ''' and enabling. The constructor resets the environment, and each test opens its own page,
    ''' optionally with a TestHost that counts status changes and records hot-help texts. Schedules
    ''' are added through the editor with AddSchedule, and rows are read with GridRows and picked
    ''' with SelectRow. The stored list, files on disk and sent mail are checked after each job.
    ''' Callbacks given with a click answer its dialogs in turn, and the click returns their message
    ''' texts.
    ''' </summary>
    Public Sub New()
        Reset()
    End Sub

    <Fact>
    Public Sub OpenPage_ShowsTabsCaptionsAndNoRowButtonsWhenEmpty()
        Dim page As UC1 = OpenPage()
        ' The captions keep their & access-key markers.
        Assert.Equal("&Configure Recurring Emails", page.vsIndexTab1.Text)
        Assert.Equal("&Settings", page.C1DockingTabPage2.Text)
        ' Column 2 holds the next occurrence; columns 0 and 1 hold the ID and the name.
        Assert.Equal("Next Occurrence", page.grdScheduledEmail.Cols(2).Caption)
        Assert.Equal(0, page.C1DockingTab1.SelectedIndex)
        ' With no rows, the edit, delete and test buttons have nothing to act on and stay
        ' disabled.
        Assert.False(page.cmdEmailEdit.Enabled)
        Assert.False(page.cmdEmailDelete.Enabled)
        Assert.False(page.cmdTestButton.Enabled)
    End Sub

    <Fact>
    Public Sub Add_StoresTheScheduleMovesItsFilesAndShowsItsRow()
        Dim page As UC1 = OpenPage()
        AddSchedule(page, "Weekly report", Sub(ed)
                                                ed.chkRepeatDaily.Checked = True
                                                ' DTPicker3 supplies the start date and DTPicker1
                                                ' the start time. The grid joins the two, seconds
                                                ' included.
                                                ed.DTPicker3.Value = New Date(2031, 1, 2)
                                                ed.DTPicker1.Value = New Date(2031, 1, 2, 9, 30, 15)
                                            End Sub)
        Dim folder As String = AppData & "Schedule Recurring Email Pro\Weekly report\"
        Dim schedule = Stored().Single()
        Assert.Equal("Weekly report", schedule.Name)
        Assert.Equal(folder & "Weekly report.msg", schedule.TemplateFilePath)
        Assert.True(File.Exists(schedule.TemplateFilePath))
        ' Once the schedule is saved, its files have moved out and the temp template folder is
        ' gone.
        Assert.False(Directory.Exists(AppData & "Schedule Recurring Email Pro\Create Template Temp"))
        Assert.Equal({CStr(schedule.ID), "Weekly report", "01/02/2031 09:30:15 AM"}, GridRows(page).Single())
        Assert.True(page.cmdEmailEdit.Enabled)
    End Sub

    <Fact>
    Public Sub Edit_SavesTheChangeUnderTheSameId()
        Dim page As UC1 = OpenPage()
        AddSchedule(page, "Status")
        ' Editing twice shows two things: reopening loads the last saved interval, and each save
        ' replaces the schedule under its ID instead of adding a row.
        For Each days As String In {"3", "4"}
            SelectRow(page, 1)
            Click(page.cmdEmailEdit)
            Dim ed As frmEditOneSchedule = Editor()
            Assert.Equal("Status", ed.lblEditing.Text)
            Assert.True(ed.chkRepeatDaily.Checked)
            ed.txtDailyOccurrence.Text = days
            Click(ed.cmdOk)
        Next
        Dim schedule = Stored().Single()
        Assert.Equal("Status", schedule.Name)
        Assert.Equal(4, RecurrenceGenerator.RecurrenceHelper.GetFriendlySeriesInfo(schedule.SeriesInfo).DailyRegenEveryXDays)
        Assert.Single(GridRows(page))
        Dim chosen As Microsoft.Office.Interop.Outlook.MailItem = New Microsoft.Office.Interop.Outlook.Application().CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
        chosen.Subject = "Status"
        chosen.Body = "Revised"
        chosen.SaveAs(AppData & "status.oft")
        SelectRow(page, 1)
        Click(page.cmdEmailEdit)
        ' Choosing a template for an existing schedule replaces the content of its stored template
        ' file.
        Click(Editor().cmdChooseExistingTemplate, PickFile(AppData & "status.oft"))
        Click(Editor().cmdOk)
        Assert.Contains("Revised", File.ReadAllText(Stored().Single().TemplateFilePath))
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheScheduleAndSwitchesTheRowButtonsOff()
        Dim page As UC1 = OpenPage()
        AddSchedule(page, "Old")
        SelectRow(page, 1)
        Click(page.cmdEmailDelete)
        Assert.Empty(Stored())
        Assert.Empty(GridRows(page))
        ' Deleting the last row turns the row buttons off again.
        Assert.False(page.cmdEmailDelete.Enabled)
        Assert.False(page.cmdTestButton.Enabled)
    End Sub

    <Fact>
    Public Sub SendTestNow_SendsTheTemplateWithBccThroughOutlook()
        Dim page As UC1 = OpenPage()
        AddSchedule(page, "Reminder", Sub(ed)
                                          ed.chkRepeatDaily.Checked = True
                                          ' A BCC header is only expected with both the box ticked
                                          ' and an address given.
                                          ed.chkBCCWanted.Checked = True
                                          ed.txtBCCAddress.Text = "boss@example.com"
                                      End Sub)
        SelectRow(page, 1)
        Click(page.cmdTestButton)
        Dim sent As String = SentMail().Single()
        Assert.Contains("To: ann@example.com", sent)
        Assert.Contains("BCC: boss@example.com", sent)
        Assert.Contains("Subject: Reminder", sent)
    End Sub

    <Fact>
    Public Sub Settings_MarkThePageDirtyTellTheHostAndApplySavesThem()
        Dim host As New TestHost
        Dim page As UC1 = OpenPage(host)
        ' The count is taken after opening, so only changes from the edits below are compared.
        Dim before As Integer = host.StatusChanges
        page.chkTimerEnabled.Checked = False
        page.txtTimerGranularity.Text = "9"
        page.cboLateEmailSendOptions.Text = "Never"
        page.chkPromptForBackup.Checked = False
        Assert.True(page.Dirty)
        Assert.True(host.StatusChanges > before)
        page.Apply()
        Assert.False(page.Dirty)
        ' A newly opened page reads the applied values back and starts clean.
        Dim reopened As UC1 = OpenPage()
        Assert.False(reopened.chkTimerEnabled.Checked)
        Assert.Equal("9", reopened.txtTimerGranularity.Text)
        Assert.Equal("Never", reopened.cboLateEmailSendOptions.Text)
        Assert.False(reopened.chkPromptForBackup.Checked)
        Assert.False(reopened.Dirty)
    End Sub

    <Fact>
    Public Sub Backup_ZipsTheSettingsAndTheScheduleFoldersAndReplacesAnOldBackupWhenAsked()
        Dim page As UC1 = OpenPage()
        AddSchedule(page, "Monthly")
        Dim zipPath As String = AppData & "ScheduledEmailsProBackup.zip"
        ' With no earlier zip, the backup only reports success.
        Assert.StartsWith("Your recurring emails were backed up to", Click(page.btnBackup, Press(DialogResult.OK)).Single())
        ' The second backup finds the zip and asks to replace it; Yes then gives the success
        ' message.
        Dim messages = Click(page.btnBackup, Press(DialogResult.Yes), Press(DialogResult.OK))
        Assert.Equal("A backup already exists. Replace it?", messages(0))
        Assert.StartsWith("Your recurring emails were backed up to", messages(1))
        Assert.False(File.Exists(zipPath & ".ToBeDeleted"))
        Using zip As ZipArchive = ZipFile.OpenRead(zipPath)
            ' Entry names are sorted so their order in the zip does not matter. Schedule files
            ' keep backslash-separated paths relative to the schedule root.
            Assert.Equal({"Monthly\Monthly.msg", "ScheduledEmailsPro.xml"}, zip.Entries.Select(Function(e) e.FullName).OrderBy(Function(n) n).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Restore_BringsTheBackupBackAndRefillsTheGrid()
        Dim page As UC1 = OpenPage()
        AddSchedule(page, "Quarterly")
        Dim zipPath As String = AppData & "ScheduledEmailsProBackup.zip"
        Click(page.btnBackup, Press(DialogResult.OK))
        SelectRow(page, 1)
        ' After deleting the schedule and overwriting its template, both differ from the backup.
        Click(page.cmdEmailDelete)
        File.WriteAllText(AppData & "Schedule Recurring Email Pro\Quarterly\Quarterly.msg", "changed")
        Dim messages = Click(page.btnRestore, PickFile(zipPath), Press(DialogResult.OK))
        Assert.StartsWith("Your recurring emails were restored from", messages.Single())
        Assert.Equal("Quarterly", GridRows(page).Single()(1))
        ' The template text comes back from the zip, replacing the overwritten content.
        Assert.Contains("Subject: Quarterly", File.ReadAllText(Stored().Single().TemplateFilePath))
    End Sub

    <Fact>
    Public Sub BackupReminder_AsksWhenThereIsNoBackupYetAndBacksUpOnYes()
        ' A first page stores a schedule, so the next page opens with a schedule and no backup.
        AddSchedule(OpenPage(), "Weekly")
        Dim asked As String = Nothing
        OpenPage(answers:={Sub(f)
                               ' The reminder text is read from the dialog's non-public
                               ' msgbox_text field by reflection before answering Yes; the OK
                               ' closes the backup's success message.
                               asked = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f))
                               f.DialogResult = DialogResult.Yes
                           End Sub, Press(DialogResult.OK)})
        Assert.Equal("It has been a while since your recurring emails were backed up. Back them up now?", asked)
        Assert.True(File.Exists(AppData & "ScheduledEmailsProBackup.zip"))
    End Sub

    <Fact>
    Public Sub HotHelp_IsSentOncePerControlUntilTheHostResetsIt()
        Dim host As New TestHost
        Dim page As UC1 = OpenPage(host)
        ' Mouse movement is raised by calling the control's OnMouseMove directly.
        Dim moveOver = Sub(control As Control) Invoke(control, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
        ' Help sent while the page opened is cleared first.
        host.HotHelps.Clear()
        moveOver(page.cmdEmailAdd)
        ' A second move over the same control sends nothing more.
        moveOver(page.cmdEmailAdd)
        Assert.Equal({"Add a new recurring email."}, host.HotHelps)
        ' After ResetHelpText, each control's help can be sent once again.
        Assert.Equal("ok", page.SendPropMessage("ResetHelpText", ""))
        moveOver(page.cmdEmailAdd)
        moveOver(page.grdScheduledEmail)
        Assert.Equal({"Add a new recurring email.", "Add a new recurring email.", "The recurring emails: double-click one to edit it."}, host.HotHelps)
    End Sub

    <Fact>
    Public Sub Enabled_SwitchesThePageAndKeepsRowButtonsOffForAnEmptyGrid()
        Dim page As UC1 = OpenPage()
        ' Enabled is set through the IModulePropAPI interface that the page implements.
        Dim api As ElnetoInterfaceEngine.IModulePropAPI = page
        api.Enabled = False
        Assert.False(page.C1DockingTab1.Enabled)
        api.Enabled = True
        Assert.True(page.C1DockingTab1.Enabled)
        Assert.True(page.cmdEmailAdd.Enabled)
        ' Re-enabling restores the add button but keeps edit off while the grid is empty.
        Assert.False(page.cmdEmailEdit.Enabled)
    End Sub
End Class
