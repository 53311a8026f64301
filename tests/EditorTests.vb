Imports ElnetoShared
Imports Microsoft.Office.Interop
Imports RecurringEmailPro.RecurringEmailProShared

''' <summary>The schedule editor's jobs and the Replace/Append dialog.</summary>
Public Class EditorTests
    ''' <summary>
    ''' Drives the schedule editor form through its buttons the way a user would, then checks the
    ''' stored schedules, the page grid, the files under each schedule's folder and the mail that is
    ''' sent. The constructor resets the environment and opens one property page, which each test
    ''' uses to open editors and read rows back. While a schedule is edited, its template and data
    ''' sit in the "Create Template Temp" folder. Callbacks passed after a clicked control answer
    ''' the dialogs that the click raises, in turn, and the click returns the message texts for
    ''' asserting.
    ''' </summary>
    Private ReadOnly m_page As UC1

    ''' <summary>
    ''' Reset must run before OpenPage so that the page loads from an emptied state. xUnit builds a
    ''' new instance for each test, so each test gets its own page.
    ''' </summary>
    Public Sub New()
        Reset()
        m_page = OpenPage()
    End Sub

    ''' <summary>
    ''' A fresh editor from the add button has no template yet, so OK refuses it until one is
    ''' created or chosen.
    ''' </summary>
    Private Function NewEditor() As frmEditOneSchedule
        Click(m_page.cmdEmailAdd)
        Return Editor()
    End Function

    ''' <summary>
    ''' Example: "Mailing" gives "Schedule Recurring Email Pro\Mailing\" under AppData. The trailing
    ''' backslash lets callers append a file name directly, and the data-folder check trims it off.
    ''' </summary>
    Private Shared Function ScheduleFolder(name As String) As String
        Return AppData & "Schedule Recurring Email Pro\" & name & "\"
    End Function

    <Fact>
    Public Sub CreateTemplate_ShowsInstructionsAsksUntilTheRecipientResolvesAndShowsTheSubject()
        Dim ed As frmEditOneSchedule = NewEditor()
        ' The first callback ticks "do not show again" on the instructions dialog. The first
        ' mail's recipient cannot be resolved, so an error box is dismissed with OK and the mail
        ' is written again with a resolvable recipient.
        Dim messages = Click(ed.cmdCreateTemplate,
                             Sub(f)
                                 CType(f, frmTemplateInstructions).chkDoNotShowAgain.Checked = True
                                 f.DialogResult = DialogResult.OK
                             End Sub,
                             WriteMail("nobody", "Invoice"), Press(DialogResult.OK), WriteMail("ann@example.com", "Invoice"))
        Assert.StartsWith("The recipient could not be resolved.", messages.Single())
        Assert.Equal("Invoice", ed.lblEditing.Text)
        ' Ticking "do not show again" stores "1" under ShowInstructions; the rules tests set that
        ' value directly to skip this dialog.
        Assert.Equal("1", GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "ShowInstructions"))
        ' The template is saved as a .msg in the temp folder and read here as text with its To and
        ' Subject lines.
        Dim template As String = File.ReadAllText(ScheduleFolder("Create Template Temp") & "Create Template Temp.msg")
        Assert.Contains("To: ann@example.com", template)
        Assert.Contains("Subject: Invoice", template)
    End Sub

    <Fact>
    Public Sub ChooseExistingTemplate_TakesTheChosenFileAndItsSubject()
        ' The .oft is built through Outlook interop outside the schedule folders, so the editor
        ' has to copy it in.
        Dim chosen As Outlook.MailItem = New Outlook.Application().CreateItem(Outlook.OlItemType.olMailItem)
        chosen.Subject = "Newsletter"
        chosen.To = "ann@example.com"
        chosen.SaveAs(AppData & "newsletter.oft")
        Dim ed As frmEditOneSchedule = NewEditor()
        Click(ed.cmdChooseExistingTemplate, PickFile(AppData & "newsletter.oft"))
        Assert.Equal("Newsletter", ed.lblEditing.Text)
        Assert.Equal(ScheduleFolder("Newsletter").TrimEnd("\"c), ed.txtDataDirectory.Text)
        ' Choosing an existing file also goes through the temp template, which takes the chosen
        ' file's subject.
        Assert.Contains("Subject: Newsletter", File.ReadAllText(ScheduleFolder("Create Template Temp") & "Create Template Temp.msg"))
    End Sub

    <Fact>
    Public Sub Recurrence_OnePatternAtATimeRandomGreysTheDatesAndItsDatesReload()
        ' Ticking one repeat box clears whichever pattern was ticked before, so only one pattern
        ' is active at a time.
        AddSchedule(m_page, "Random", Sub(ed)
                                          Click(ed.chkRepeatWeekly)
                                          Click(ed.chkRepeatDaily)
                                          Assert.False(ed.chkRepeatWeekly.Checked)
                                          ed.optDailyDay.Checked = True
                                          ' Typing the weekly interval while daily is ticked must
                                          ' leave the daily option alone.
                                          ed.txtWeekOccurrence.Text = "2"
                                          Assert.True(ed.optDailyDay.Checked)
                                          Click(ed.chkRepeatMonthly)
                                          Assert.False(ed.chkRepeatDaily.Checked)
                                          ' The random pattern disables Frame1 and Frame3, and
                                          ' ticking any other pattern enables them again.
                                          Click(ed.chkRepeatRandom)
                                          Assert.False(ed.chkRepeatMonthly.Checked)
                                          Assert.False(ed.Frame1.Enabled)
                                          Assert.False(ed.Frame3.Enabled)
                                          Click(ed.chkRepeatHourly)
                                          Assert.True(ed.Frame1.Enabled AndAlso ed.Frame3.Enabled)
                                          Click(ed.chkRepeatRandom)
                                          ' The random-date controls are reached by name through
                                          ' Part.
                                          Part(ed, "dtpRandomDate").Value = New Date(2031, 3, 4)
                                          Part(ed, "dtpRandomTime").Value = New Date(2031, 3, 4, 10, 15, 0)
                                          Click(Part(ed, "cmdRandomAddDate"))
                                      End Sub)
        Assert.Equal("03/04/2031 10:15:00 AM", GridRows(m_page).Single()(2))
        SelectRow(m_page, 1)
        Click(m_page.cmdEmailEdit)
        Dim reopened As frmEditOneSchedule = Editor()
        Assert.True(reopened.chkRepeatRandom.Checked)
        ' Index 5 selects the sixth interval tab, the one for a random schedule.
        Assert.Equal(5, reopened.TabInterval.SelectedIndex)
        Dim added As New Date(2031, 3, 4, 10, 15, 0)
        ' Each saved date reopens as one line: short date, a space, short time, then CRLF. The
        ' line therefore follows the current culture, unlike the grid.
        Assert.Equal(added.ToShortDateString() & " " & added.ToShortTimeString() & vbCrLf, Part(reopened, "txtRandomDates").Text)
    End Sub

    <Fact>
    Public Sub AttachmentsAndOptions_AreSavedAndUsedWhenSent()
        ' One file is picked individually, and a folder is sent as a whole, so both attachment
        ' routes are covered.
        File.WriteAllText(AppData & "report.txt", "figures")
        Directory.CreateDirectory(AppData & "outbox")
        File.WriteAllText(AppData & "outbox\summary.txt", "summary")
        AddSchedule(m_page, "Files", Sub(ed)
                                         ed.chkRepeatDaily.Checked = True
                                         Click(ed.cmdChooseFiles, PickFile(AppData & "report.txt"))
                                         ed.chkSendFiles.Checked = True
                                         ed.txtSendFolder.Text = AppData & "outbox"
                                         ed.chkSendFolder.Checked = True
                                         ed.chkOnlySendIfExists.Checked = True
                                         ed.chkDeleteWanted.Checked = True
                                     End Sub)
        Dim schedule As CScheduledEmail = Stored().Single()
        Assert.Equal({AppData & "report.txt"}, schedule.SendTheseFiles.ToArray())
        Assert.True(schedule.SendTheseFilesWanted AndAlso schedule.OnlySendIfFileExists AndAlso schedule.DeleteFilesAfterSend)
        SelectRow(m_page, 1)
        Click(m_page.cmdTestButton)
        Dim sent As String = SentMail().Single()
        Assert.Contains("report.txt", sent)
        Assert.Contains("summary.txt", sent)
        ' With delete wanted, both the picked file and the file taken from the folder are gone
        ' after the send.
        Assert.False(File.Exists(AppData & "report.txt"))
        Assert.False(File.Exists(AppData & "outbox\summary.txt"))
    End Sub

    <Fact>
    Public Sub ImportData_CopiesTheFileBesideTheScheduleShowsItAndSendsOneEmailPerRow()
        ' The first data row's name is quoted and contains a comma, so the import must parse
        ' quoted fields rather than split on every comma.
        File.WriteAllText(AppData & "people.csv", "Name,Email" & vbCrLf & """Smith, Ann"",ann@example.com" & vbCrLf & "Bob,bob@example.com" & vbCrLf)
        AddSchedule(m_page, "Mailing", Sub(ed)
                                           ed.chkRepeatDaily.Checked = True
                                           ed.txtDataFileLoadFilePath.Text = AppData & "people.csv"
                                           ' Importing twice must not add the rows again: the send
                                           ' below yields exactly two mails for the two data rows.
                                           Click(ed.cmdImportData)
                                           Click(ed.cmdImportData)
                                           Assert.Equal("Smith, Ann", CType(ed.BindingSource1.DataSource, DataTable).Rows(0)("Name"))
                                       End Sub)
        Dim schedule As CScheduledEmail = Stored().Single()
        ' The imported data is kept beside the template as a .csv and a .xml, both named after the
        ' schedule.
        Assert.Equal(ScheduleFolder("Mailing") & "Mailing.csv", schedule.DataFilePath)
        Assert.Equal(ScheduleFolder("Mailing") & "Mailing.xml", schedule.SendToIndividuallyDataPath)
        Assert.True(schedule.UseDataAddresses AndAlso schedule.SendToIndividuallyRecipients)
        SelectRow(m_page, 1)
        Click(m_page.cmdTestButton)
        ' The second line of each sent mail is its To header. Lines are split on CRLF or LF, and
        ' the headers are sorted so that send order does not matter.
        Assert.Equal({"To: ann@example.com", "To: bob@example.com"}, SentMail().Select(Function(m) m.Split({vbCrLf, vbLf}, StringSplitOptions.None)(1)).OrderBy(Function(t) t).ToArray())
    End Sub

    <Fact>
    Public Sub ContactData_EditedRowsAreSavedBesideTheScheduleAndExported()
        File.WriteAllText(AppData & "people.csv", "Name,Email" & vbCrLf & "Ann,ann@example.com" & vbCrLf)
        AddSchedule(m_page, "Club", Sub(ed)
                                        ed.chkRepeatDaily.Checked = True
                                        ed.txtDataFileLoadFilePath.Text = AppData & "people.csv"
                                        Click(ed.cmdImportData)
                                    End Sub)
        SelectRow(m_page, 1)
        Click(m_page.cmdEmailEdit)
        Dim reopened As frmEditOneSchedule = Editor()
        Assert.Equal("of 1", reopened.BindingNavigatorCountItem.Text)
        CType(reopened.BindingSource1.DataSource, DataTable).Rows(0)("Email") = "ann@new.example.com"
        CType(reopened.BindingSource1.DataSource, DataTable).Rows(0)("Name") = "Smith, Ann"
        Click(reopened.BindingNavigatorSaveItem)
        Assert.Contains("ann@new.example.com", File.ReadAllText(ScheduleFolder("Club") & "Club.xml"))
        ' The comma-containing name reads back as one field, so the CSV writer quotes it.
        Assert.Equal(New Object() {"Smith, Ann", "ann@new.example.com"}, GlobalShared.GetDataTableFromCSVFile(ScheduleFolder("Club") & "Club.csv").Rows(0).ItemArray)
        Click(reopened.BindingNavigatorExportDataToCSV, PickFile(AppData & "export.csv"))
        Assert.Equal({"""Name"",""Email""", """Smith, Ann"",""ann@new.example.com"""}, File.ReadAllLines(AppData & "export.csv"))
    End Sub

    <Fact>
    Public Sub ImportData_ReadsASpreadsheetAndSaveWritesTheSpreadsheetBack()
        File.WriteAllText(AppData & "people.csv", "Name,Email" & vbCrLf & "Ann,ann@example.com" & vbCrLf)
        ' Excel interop resaves the CSV as an Excel 8 .xls workbook, so the import takes the
        ' spreadsheet route.
        Call New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(AppData & "people.csv").Worksheets(1).SaveAs(AppData & "people.xls", Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel8)
        Dim ed As frmEditOneSchedule = EditorWithTemplate(m_page, "Sheet")
        ed.txtDataFileLoadFilePath.Text = AppData & "people.xls"
        Click(ed.cmdImportData)
        Dim table As DataTable = CType(ed.BindingSource1.DataSource, DataTable)
        Assert.Equal("ann@example.com", table.Rows.Cast(Of DataRow).Single()("Email"))
        table.Rows(0)("Email") = "ann@new.example.com"
        ' A CSV holding an older address is planted first. The check below passes only if the
        ' saved workbook itself carries the edited address.
        File.WriteAllText(ScheduleFolder("Create Template Temp") & "Create Template Temp.xls.csv", "Name,Email" & vbCrLf & "Ann,ann@old.example.com" & vbCrLf)
        Click(ed.BindingNavigatorSaveItem)
        Dim saved As String = GlobalShared.ConvertExcelToCSV(ScheduleFolder("Create Template Temp") & "Create Template Temp.xls")
        Assert.Contains("ann@new.example.com", File.ReadAllText(saved))
    End Sub

    <Fact>
    Public Sub ImportContacts_TakesThePickedPeopleIntoTheDataFiles()
        ' Each contact line holds full name, address, first name, last name, job title and
        ' company; the second contact leaves the last two empty.
        File.AppendAllText(Path.Combine(Outlook.OutlookData.DataFolder(), "contacts.csv"),
                           "Ann Smith,ann@example.com,Ann,Smith,Manager,Acme" & vbCrLf & "Bob Jones,bob@example.com,Bob,Jones,," & vbCrLf)
        Dim ed As frmEditOneSchedule = EditorWithTemplate(m_page, "Team")
        Click(ed.cmdImportContacts, Sub(f)
                                        ' Selecting only index 0 in the picker's single list box
                                        ' takes just the first contact.
                                        f.Controls.OfType(Of ListBox).Single().SetSelected(0, True)
                                        f.DialogResult = DialogResult.OK
                                    End Sub)
        Dim table As DataTable = CType(ed.BindingSource1.DataSource, DataTable)
        ' The row keeps full name, address, job title and company; the separate first and last
        ' names are not carried over.
        Assert.Equal({"Ann Smith", "ann@example.com", "Manager", "Acme"}, table.Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(v) CStr(v)).ToArray())
        Assert.True(ed.chkUseDataAddresses.Checked)
        Assert.Contains("ann@example.com", File.ReadAllText(ScheduleFolder("Create Template Temp") & "Create Template Temp.xml"))
        Assert.Contains("""Ann Smith"",""ann@example.com""", File.ReadAllText(ScheduleFolder("Create Template Temp") & "Create Template Temp.csv"))
    End Sub

    <Fact>
    Public Sub DataFolder_FollowsTheSubjectAndTheFolderButtonPicksAnother()
        Dim ed As frmEditOneSchedule = EditorWithTemplate(m_page, "Q1: Sales")
        ' The colon cannot appear in a folder name, so the subject's colon becomes an underscore.
        Assert.Equal(AppData & "Schedule Recurring Email Pro\Q1_ Sales", ed.txtDataDirectory.Text)
        Directory.CreateDirectory(AppData & "elsewhere")
        File.WriteAllText(AppData & "elsewhere\canary.txt", "mine")
        ' The folder button sets a new base, and the schedule still gets its own subfolder named
        ' after the subject inside it.
        Click(ed.cmdDataSaveFolder, PickFolder(AppData & "elsewhere"))
        ed.chkRepeatDaily.Checked = True
        Click(ed.cmdOk)
        Assert.Equal(AppData & "elsewhere\Q1_ Sales\Q1_ Sales.msg", Stored().Single().TemplateFilePath)
        Assert.True(File.Exists(AppData & "elsewhere\Q1_ Sales\Q1_ Sales.msg"))
        ' A file already in the chosen folder survives the save.
        Assert.Equal("mine", File.ReadAllText(AppData & "elsewhere\canary.txt"))
        Assert.Equal("Q1: Sales", GridRows(m_page).Single()(1))
    End Sub

    <Fact>
    Public Sub LeaveEditor_CancelOrEscapeAfterAChangeAsksToSave()
        Dim ed As frmEditOneSchedule = EditorWithTemplate(m_page, "Dropped")
        ed.chkRepeatDaily.Checked = True
        ' Cancelling after a change asks whether to save; answering No discards the schedule.
        Assert.Equal({"Save changes?"}, Click(ed.cmdCancel, Press(DialogResult.No)))
        Assert.Empty(Stored())
        ed = EditorWithTemplate(m_page, "Kept")
        ' Answering Yes runs the OK checks. Their missing-pattern message is dismissed, and the
        ' editor stays open.
        Assert.Equal({"Save changes?", "Please tick the box of the pattern the email repeats on."}, Click(ed.cmdCancel, Press(DialogResult.Yes), Press(DialogResult.OK)))
        Assert.True(ed.Visible)
        ed.chkRepeatDaily.Checked = True
        ' Escape (character 27) fed to OnKeyPress asks the same question. Yes now saves, because a
        ' pattern is ticked.
        Dim messages = Answering(Sub() Invoke(ed, "OnKeyPress", New KeyPressEventArgs(ChrW(27))), Press(DialogResult.Yes))
        Assert.Equal({"Save changes?"}, messages)
        Assert.Equal("Kept", Stored().Single().Name)
        Assert.Equal("Kept", GridRows(m_page).Single()(1))
    End Sub

    <Fact>
    Public Sub ReplaceOrAppend_AnswersYesForReplaceWithCaptionsFromTheLanguageStrings()
        Using dialog As New frmReplaceOrAppendWanted
            Dim result As DialogResult
            ' ShowDialog blocks, so the answer callback clicks Replace inside the shown dialog.
            Answering(Sub() result = dialog.ShowDialog(), Sub(f) CType(f, frmReplaceOrAppendWanted).cmdReplace.PerformClick())
            Assert.Equal(DialogResult.Yes, result)
            Assert.Equal("Append", dialog.cmdAppend.Text)
            Assert.StartsWith("Do you want to replace", dialog.C1SuperLabel1.Text)
        End Using
    End Sub
End Class
