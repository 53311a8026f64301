' Handles choosing an Outlook template, adding random send dates, and saving or discarding one
' schedule's edits. Choosing a template rebuilds a temp folder, has Outlook open the chosen file
' as a new item and save it there as a Unicode .msg, and keeps its path, subject and sending
' account in form fields. OK copies or re-maps the files in m_ScheduleFolder into the data
' directory, checks the series options, loads the schedule collection, finds or adds the entry,
' copies the form's state into it, saves, and raises RefreshGrid and AllDone. Closing with cmdOk
' enabled asks whether to save, and a Yes runs cmdOK_Click with m_formClosing set so it does not
' call Close again, while m_saving keeps the prompt from repeating.
Imports Microsoft.Office.Interop
Imports ElnetoShared
Imports RecurringEmailPro.RecurringEmailProShared
Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    Private Sub cmdChooseExistingTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChooseExistingTemplate.Click
        On Error GoTo ErrorHandler

        Dim filename As String
        Dim fullPathName As String
        Dim relativePathName As String
        ' lastLineNumber is a progress marker that ErrorHandler puts in its message; a failure
        ' inside CreateItemFromTemplate, for example, is reported as 20.
        Dim lastLineNumber As Integer = 2
        Dim objTempItem As Object
        Dim subject As String = ""
        Dim result As System.Windows.Forms.DialogResult

        Dim tempFolder As String
        OpenFileDialog1.Multiselect = False
        ' The dialog opens in the app data folder, allows one existing file only, and takes its
        ' title and filter from language strings 135 and 136.
        OpenFileDialog1.InitialDirectory = YSUtil_GetAppDataFolder(False)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = ""
        OpenFileDialog1.Title = YSUtil_GetHelpForControl(m_langStrings, 135)
        OpenFileDialog1.Filter = YSUtil_GetHelpForControl(m_langStrings, 136)
        OpenFileDialog1.CheckFileExists = True
        result = OpenFileDialog1.ShowDialog

        If result = System.Windows.Forms.DialogResult.OK Then
            filename = OpenFileDialog1.FileName
            relativePathName = System.IO.Path.GetFileName(filename)
            fullPathName = System.IO.Path.GetFullPath(filename)
            GlobalShared.WriteToLog("cmdChooseFiles.Click", "Reassigning to filename " & filename)
        Else
            ' Cancelling the dialog leaves every form field as it was.
            Exit Sub
        End If
        'OK, got a selected file
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        lastLineNumber = 14
        ' This path points at the user's own file only until the temp copy is saved, when it is
        ' replaced with the copy's path.
        m_templateFilePath = filename

        lastLineNumber = 18

        fullPathName = filename

        ' m_ScheduleFolder points at the temp folder so that cmdOK_Click later finds the new .msg
        ' there and copies it into the data directory.
        tempFolder = YSUtil_GetAppDataFolder(False) & "Schedule Recurring Email Pro\Create Template Temp\"
        m_ScheduleFolder = tempFolder
        If My.Computer.FileSystem.DirectoryExists(tempFolder) = False Then
            YSUtil_MakeFullPath(tempFolder)
        Else
            ' An existing temp folder is emptied, removed and recreated, leaving only the new
            ' .msg; cmdOK_Click copies every file it finds there and records each by extension, so
            ' stale files would be copied too.
            YSUtil_RecursiveDeleteFolder(tempFolder, True)
            System.IO.Directory.Delete(tempFolder)
            YSUtil_MakeFullPath(tempFolder)
        End If

        ' The fixed name does not matter later, because cmdOK_Click renames each copied file after
        ' the data folder.
        relativePathName = "Create Template Temp.msg"

        lastLineNumber = 20
        ' objTempItem is late bound, so the Outlook members below are resolved at run time; a bad
        ' file raises an error that ErrorHandler reports with checkpoint 20.
        objTempItem = m_olApp.CreateItemFromTemplate(fullPathName)

        lastLineNumber = 22
        objTempItem.SaveAs(tempFolder & relativePathName, Outlook.OlSaveAsType.olMSGUnicode)

        m_templateFilePath = tempFolder & relativePathName


        lastLineNumber = 28
        Cursor.Current = System.Windows.Forms.Cursors.Default
        'Get subject for display
        lastLineNumber = 30
        subject = objTempItem.subject
        m_subject = subject
        ' A template with no sending account leaves SendUsingAccount as Nothing, and then an empty
        ' string is stored instead of an address.
        If objTempItem.SendUsingAccount Is Nothing = False Then
            m_sendUsingAccount = objTempItem.SendUsingAccount.SmtpAddress
        Else
            m_sendUsingAccount = String.Empty
        End If


        lastLineNumber = 32

        lblEditing.Font = New Drawing.Font(lblEditing.Font, Drawing.FontStyle.Regular)
        lastLineNumber = 34
        ' The label shows the subject made safe for use as a file name; cmdOK_Click refuses to
        ' save while this label is empty.
        lblEditing.Text = YSUtil_MakeValidFileName(subject)

        SetDirty()

        Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub
ErrorHandler:
        ' The message carries the last checkpoint reached, so the failing step can be found.
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & lastLineNumber & ";  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "RecurringEmailPro.cmdChooseExistingTemplate_Click")
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub cmdRandomAddDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRandomAddDate.Click
        ' Each click appends one line made of the short date, a space, the short time and a CRLF,
        ' all in the current culture's formats.
        txtRandomDates.Text = txtRandomDates.Text & dtpRandomDate.Value.ToShortDateString & " " & dtpRandomTime.Value.ToShortTimeString & vbCrLf
        SetDirty()

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        On Error GoTo ErrorHandler

        Dim scheduledEmails As RecurringEmailProShared.CScheduledEmails
        Dim I As Integer
        Dim result As Boolean
        Dim scheduledEmail As CScheduledEmail = Nothing

        Dim lastLineNumber As Integer = 2

        Dim lastChar As Char

        ' An empty label means no template has been chosen yet; language string 76 tells the user
        ' so and nothing is saved.
        If lblEditing.Text = "" Then
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 76), MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
            Exit Sub
        End If

        '-- Is last char in data directory a "\"?
        lastChar = txtDataDirectory.Text.Chars(txtDataDirectory.Text.Length - 1)
        If lastChar <> "\" Then
            '-- Need to put on a "\"
            txtDataDirectory.Text = txtDataDirectory.Text & "\"
        End If

        ' A changed data directory moves the files; an unchanged one only recomputes the paths the
        ' schedule records.
        If m_ScheduleFolder <> txtDataDirectory.Text Then

            Dim fullPath As String
            Dim folderName As String

            ' TrimEnd drops the final separator so GetFileName returns the last folder name, e.g.
            ' "C:\Data\Weekly\" gives "Weekly".
            fullPath = System.IO.Path.GetFullPath(txtDataDirectory.Text).TrimEnd(System.IO.Path.DirectorySeparatorChar)
            folderName = System.IO.Path.GetFileName(fullPath)

            ' The data directory can only be changed to a folder that does not exist yet, or be
            ' kept as the schedule's own folder when a new template was chosen for it. Any other
            ' existing folder is refused, so this schedule's files are never mixed into it.
            If My.Computer.FileSystem.DirectoryExists(txtDataDirectory.Text) = False OrElse txtDataDirectory.Text = System.IO.Path.GetDirectoryName(m_EditScheduledEmail.TemplateFilePath) & "\" Then
                'Does not exist, make it exist
                YSUtil_MakeFullPath(txtDataDirectory.Text)
                Dim files() As String

                files = System.IO.Directory.GetFiles(m_ScheduleFolder)

                Dim filename As String
                Dim fileExt As String
                Dim copiedFilePath As String

                For Each filename In files

                    fileExt = IO.Path.GetExtension(filename).ToLower()
                    ' Each copy is named after the folder and keeps its extension, e.g.
                    ' "C:\Data\Weekly\Weekly.msg"; two source files with the same extension
                    ' overwrite one another because overwrite is True.
                    copiedFilePath = txtDataDirectory.Text & folderName & fileExt
                    My.Computer.FileSystem.CopyFile(filename, copiedFilePath, True)

                    ' The extension decides which schedule path gets the copy; files with other
                    ' extensions are copied but recorded nowhere.
                    If fileExt = ".msg" Then
                        m_EditScheduledEmail.TemplateFilePath = copiedFilePath
                    ElseIf fileExt = ".xml" Then
                        m_EditScheduledEmail.SendToIndividuallyDataPath = copiedFilePath
                    ElseIf fileExt = ".csv" Or fileExt = ".xls" Or fileExt = ".xlsx" Or fileExt = ".txt" Then
                        m_EditScheduledEmail.DataFilePath = copiedFilePath
                    End If
                Next
                'Delete whole folder
                YSUtil_RecursiveDeleteFolder(m_ScheduleFolder, True)
                System.IO.Directory.Delete(m_ScheduleFolder)

            Else
                'Already exists -- error -- can't change to an existing folder
                MsgBox("Data directory exists. Please change data directory and hit OK.", MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
                Exit Sub
            End If
            ' From here on m_ScheduleFolder follows the data directory, so a second OK takes the
            ' unchanged-folder branch.
            m_ScheduleFolder = txtDataDirectory.Text
        Else
            Dim fullPath As String
            Dim folderName As String

            fullPath = System.IO.Path.GetFullPath(txtDataDirectory.Text).TrimEnd(System.IO.Path.DirectorySeparatorChar)
            folderName = System.IO.Path.GetFileName(fullPath)


            Dim files() As String

            ' No files are copied here; each path is set to the folder-named form, so a file
            ' actually called "Template.msg" is still recorded as "Weekly.msg" in folder "Weekly".
            files = System.IO.Directory.GetFiles(txtDataDirectory.Text)

            Dim filename As String
            Dim fileExt As String
            Dim copiedFilePath As String

            For Each filename In files

                fileExt = IO.Path.GetExtension(filename).ToLower()
                copiedFilePath = txtDataDirectory.Text & folderName & fileExt
                If fileExt = ".msg" Then
                    m_EditScheduledEmail.TemplateFilePath = copiedFilePath
                ElseIf fileExt = ".xml" Then
                    m_EditScheduledEmail.SendToIndividuallyDataPath = copiedFilePath
                ElseIf fileExt = ".csv" Or fileExt = ".xls" Or fileExt = ".xlsx" Or fileExt = ".txt" Then
                    m_EditScheduledEmail.DataFilePath = copiedFilePath
                End If
            Next

        End If


        ' Nothing is saved unless at least one repeat option is checked; otherwise language string
        ' 137 is shown and the form stays open.
        If chkRepeatDaily.Checked = True Or _
            chkRepeatWeekly.Checked = True Or _
            chkRepeatMonthly.Checked = True Or _
            chkRepeatYearly.Checked = True Or _
            chkRepeatHourly.Checked = True Or _
            chkRepeatRandom.Checked = True Then

            'Validate series end date
            If optApptEndDate.Checked Then
                'WARNING: Changes here must be reflected in frmMainForm option that determines if popup needed
                If m_EditScheduledEmail Is Nothing Then
                    ' A new schedule with an end date must end after today.
                    If Not ValidateEndDateIsAfterTodaysDate() Then
                        MsgBox(YSUtil_GetHelpForControl(m_langStrings, 178), MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
                        Exit Sub
                    End If
                Else
                    Dim secondsInterval As Integer
                    ' The timer interval is read from the registry, defaulting to 5 seconds, and
                    ' passed to GetNextOccurrenceDate.
                    secondsInterval = GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "TimerInterval", 5)

                    Dim nextOccurrence As String
                    nextOccurrence = m_EditScheduledEmail.GetNextOccurrenceDate(secondsInterval)
                    ' An edited schedule whose series has already ended skips the today check, so
                    ' it can be re-saved with its past end date.
                    If nextOccurrence <> "Series Ended" Then
                        If Not ValidateEndDateIsAfterTodaysDate() Then
                            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 178), MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
                            Exit Sub
                        End If
                    End If
                End If
            End If
            lastLineNumber = 4

            If optApptEndDate.Checked Then
                validateStartDateIsBeforeEndDate()
            End If

            lastLineNumber = 6
            ' The whole collection is loaded and saved again; the edit is made on one item inside
            ' it.
            scheduledEmails = New CScheduledEmails

            result = scheduledEmails.Load
            If result = True Then
                lastLineNumber = 8
                'Create new.
                'If we are going for a change and the scheduledEmail.Name isn't properly set yet,
                'this must be the case where nothing exits yet.  In which case, we want to do NEW insert.
                If m_EditScheduledEmail Is Nothing Or m_EditScheduledEmail.Name Is Nothing Then
                    'Creating a new record.  Nothing in the grid yet.
                    scheduledEmail = New CScheduledEmail
                    ' A new entry is added before its fields are filled; it is written only when
                    ' Save runs below.
                    scheduledEmails.Add(scheduledEmail)
                    GlobalShared.WriteToLog("frmEditOneSchedule.cmdOK", "scheduledEmails.Count: " & scheduledEmails.Count)

                Else
                    'We are editing.  "result" true indicates that the item has been loaded so we can access it and set it's properties.
                    lastLineNumber = 10
                    ' Linear search by ID; with no match scheduledEmail ends as Nothing, nothing
                    ' is written, and AllDone is still raised further down.
                    For I = 0 To scheduledEmails.Count - 1
                        scheduledEmail = scheduledEmails.Item(I)
                        If scheduledEmail.ID = m_EditScheduledEmail.ID Then
                            Exit For
                        Else
                            scheduledEmail = Nothing
                        End If
                    Next
                End If
                lastLineNumber = 12

                If Not scheduledEmail Is Nothing Then
                    'save this template, name and schedule and data dir info into it... voila, this saves any change.
                    scheduledEmail.DataFilePath = m_EditScheduledEmail.DataFilePath
                    scheduledEmail.TemplateFilePath = m_EditScheduledEmail.TemplateFilePath
                    scheduledEmail.SendToIndividuallyDataPath = m_EditScheduledEmail.SendToIndividuallyDataPath
                    scheduledEmail.SendToIndividuallyDataDateTime = m_EditScheduledEmail.SendToIndividuallyDataDateTime
                    scheduledEmail.Subject = m_subject
                    ' The schedule's name is always its template subject.
                    scheduledEmail.Name = m_subject
                    lastLineNumber = 14
                    scheduledEmail.SeriesInfo = GetSeriesInfo()
                    ' An empty series string stops here, before Save and before AllDone, so the
                    ' form stays open.
                    If scheduledEmail.SeriesInfo = "" Then
                        'Must have been an error while generating the series info string
                        Exit Sub
                    End If

                    lastLineNumber = 16
                    ' The first send date is computed from the series string just built.
                    scheduledEmail.FirstSendDate = GetFirstOccurrence(scheduledEmail.SeriesInfo)
                    lastLineNumber = 20
                    If Me.chkSendFiles.Checked Then
                        scheduledEmail.SendTheseFilesWanted = True
                        scheduledEmail.SendTheseFiles = m_sreFileList

                    Else
                        scheduledEmail.SendTheseFilesWanted = False
                        scheduledEmail.SendTheseFiles = Nothing
                    End If
                    lastLineNumber = 22
                    If Me.chkSendFolder.Checked Then
                        scheduledEmail.SendThisFolder = Me.txtSendFolder.Text
                    Else
                        scheduledEmail.SendThisFolder = ""
                    End If
                    lastLineNumber = 24

                    scheduledEmail.DisplayBeforeSending = Me.chkDisplayBeforeSending.Checked

                    lastLineNumber = 26

                    scheduledEmail.OnlySendIfFileExists = Me.chkOnlySendIfExists.Checked
                    lastLineNumber = 28

                    scheduledEmail.DeleteFilesAfterSend = Me.chkDeleteWanted.Checked
                    lastLineNumber = 30

                    scheduledEmail.SendUsingAccount = m_sendUsingAccount

                    lastLineNumber = 32

                    scheduledEmail.SendToIndividuallyRecipients = Me.chkSendToIndividuallyRecipients.Checked

                    lastLineNumber = 34

                    scheduledEmail.PerformSendReceiveWanted = chkPerformSendReceiveWanted.Checked

                    lastLineNumber = 36
                    ' Non-numeric text makes CType raise an error, which jumps to ErrorHandler
                    ' with checkpoint 36 before anything is saved.
                    scheduledEmail.PerformSendReceiveEveryNMessages = CType(txtPerformSendReceiveEveryNMessages.Text, Integer)

                    scheduledEmail.PerformSendReceiveEveryNMessagesDelay = CType(txtPerformSendReceiveEveryNMessagesdelay.Text, Integer)
                    lastLineNumber = 38

                    scheduledEmail.BCCWanted = Me.chkBCCWanted.Checked
                    scheduledEmail.BCCRecipient = Me.txtBCCAddress.Text
                    scheduledEmail.UseDataAddresses = chkUseDataAddresses.Checked

                    ' The BCC check comes before Save, so an empty address aborts without writing;
                    ' a given address is stored in the registry under "BCCAddress".
                    If chkBCCWanted.CheckState <> System.Windows.Forms.CheckState.Unchecked Then
                        If Me.txtBCCAddress.Text = "" Then
                            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 83), MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
                            Exit Sub
                        Else
                            SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "BCCAddress", txtBCCAddress.Text)
                        End If
                    End If

                    If scheduledEmail.UseDataAddresses Then
                        scheduledEmail.SendToIndividuallyDataPath = m_EditScheduledEmail.SendToIndividuallyDataPath
                    End If

                    'Try to save the whole scheduledEmailsEngine object
                    result = scheduledEmails.Save
                    If result = True Then
                        'Save was successful

                        GlobalShared.WriteToLog("frmEditOneSchedule.Ok", "Successfully saved scheduled email: " & scheduledEmail.Name)


                        lastLineNumber = 40
                        ' RefreshGrid is raised only after a successful save.
                        RaiseEvent RefreshGrid()
                    Else

                        YSUtil_MsgBox("Error occurred.  Reason: Could not save scheduled emails", MsgBoxResult.Ok, "RecurringEmailPro.frmEditOnSchedule.Ok")
                    End If

                End If
            Else

                YSUtil_MsgBox("Error occurred.  Reason: Could not load scheduled emails", MsgBoxResult.Ok, "RecurringEmailPro.frmEditOnSchedule.Ok")

            End If
            lastLineNumber = 42
            ' m_saving stops FormClosing from asking "Save changes?" again while Close runs.
            ' AllDone is raised with Ok whenever this point is reached, including after a load or
            ' save failure message.
            m_saving = True
            m_result = MsgBoxResult.Ok
            RaiseEvent AllDone(m_result)

            ' When called from FormClosing the form is already closing, so Close is not called
            ' again.
            If Not m_formClosing Then Me.Close()
            m_saving = False
        Else
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 137), MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
        End If

        Exit Sub
ErrorHandler:
        ' Any runtime error leaves the collection unsaved unless Save had already finished.
        YSUtil_MsgBox("Error occurred at line " & lastLineNumber & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmailPro.frmEditOnSchedule.Ok")

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Closing goes through FormClosing, which decides whether to ask about saving.
        Close()
    End Sub

    Private Sub frmEditOneSchedule_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error GoTo ErrHandler
        ' While cmdOK_Click is closing the form itself, m_saving skips the prompt and only the
        ' references are released.
        If m_saving = False Then
            If cmdOk.Enabled Then
                Dim result As MsgBoxResult
                result = MsgBox("Save changes?", MsgBoxStyle.YesNo, "Schedule Recurring Email Pro")
                If result = MsgBoxResult.No Then
                    ' Answering No discards the edits and reports Cancel to listeners.
                    m_result = MsgBoxResult.Cancel
                    RaiseEvent AllDone(m_result)
                ElseIf result = MsgBoxResult.Yes Then
                    m_formClosing = True
                    ' m_formClosing is held True only for this call so cmdOK_Click does not call
                    ' Close on a form that is already closing.
                    cmdOK_Click(Me, New EventArgs())
                    m_formClosing = False
                    ' A check in cmdOK_Click that refuses the save keeps the form open with its
                    ' edits.
                    If m_result <> MsgBoxResult.Ok Then
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
            Else
                'Nothing's changed - no need to save item
                m_result = MsgBoxResult.Cancel
                RaiseEvent AllDone(m_result)
            End If
        End If

        ' Once closing goes ahead, the form drops its references to the edited schedule and the
        ' Outlook application.
        m_EditScheduledEmail = Nothing
        m_olApp = Nothing

        Exit Sub
ErrHandler:
        ' An error here ends the handler without setting Cancel, so the form still closes.
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmailPro.frmEditRule.FormClosing")

    End Sub

End Class
