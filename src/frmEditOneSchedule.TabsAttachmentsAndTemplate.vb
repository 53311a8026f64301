' Drives the schedule form's recurrence, attachment and template controls. Tab changes enable or
' grey out the start and end date range controls. Opening or changing a recurrence combo selects
' its matching option button and marks the form dirty. The attachment checkboxes open a file or
' folder chooser when nothing is chosen yet, and revert if the user picks nothing. The template
' button creates or opens an Outlook mail item, shows it modally until its recipients resolve,
' then saves it as a Unicode .msg file and records its subject and sending account. The
' m_initializing flag stops handlers reacting to changes the code makes itself, and both choosers
' refuse to work until lblEditing holds text, which the template button sets.
Option Strict Off
Option Explicit On

Imports System.IO
Imports RecurringEmailPro.RecurringEmailProShared
Imports ElnetoShared
Imports Microsoft.VisualBasic.FileIO
Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------
    'tab control logic

    Private Sub TabInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabInterval.SelectedIndexChanged
        ' Every tab switch is logged with its index, even while m_initializing suppresses the rest
        ' of the handler.
        GlobalShared.WriteToLog("SelectedIndexChanged", "SelectedIndex: " & Me.TabInterval.SelectedIndex)
        If m_initializing = False Then
            ' Tab index 5 greys out and disables the start date, end date and occurrence controls
            ' along with their labels; any other index restores them with black labels.
            If (Me.TabInterval.SelectedIndex = 5) Then
                ' m_initializing is held True while the controls are toggled, so handlers in this
                ' form that test the flag ignore the resulting events; it is reset to False at the
                ' end of both branches.
                m_initializing = True
                Me.Frame1.Enabled = False
                Me.Label3.ForeColor = System.Drawing.Color.LightGray
                Me.DTPicker3.Enabled = False
                Me.Label1.ForeColor = System.Drawing.Color.LightGray
                Me.DTPicker1.Enabled = False
                Me.Frame3.Enabled = False
                Me.optApptNoEndDate.Enabled = False
                Me.optApptEndDate.Enabled = False
                Me.optApptEndAfter.Enabled = False
                Me.DTPicker2.Enabled = False
                Me.txtApptOccurrences.Enabled = False
                Me.Label2.ForeColor = System.Drawing.Color.LightGray
                m_initializing = False
            Else
                m_initializing = True
                Me.Frame1.Enabled = True
                Me.Label3.ForeColor = System.Drawing.Color.Black
                Me.DTPicker3.Enabled = True
                Me.Label1.ForeColor = System.Drawing.Color.Black
                Me.DTPicker1.Enabled = True
                Me.Frame3.Enabled = True
                Me.optApptNoEndDate.Enabled = True
                Me.optApptEndDate.Enabled = True
                Me.optApptEndAfter.Enabled = True
                Me.DTPicker2.Enabled = True
                Me.txtApptOccurrences.Enabled = True
                Me.Label2.ForeColor = System.Drawing.Color.Black
                m_initializing = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only opening a combo's list selects the option button it belongs to; the form is marked
    ''' dirty only when a selection actually changes, in the SelectedIndexChanged handlers below.
    ''' </summary>
    Private Sub cboMonthDay_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMonthDay.DropDown
        Me.optMonthDay.Checked = True
    End Sub
    Private Sub cboMonthWeekday_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMonthWeekday.DropDown
        Me.optMonthWeekday.Checked = True
    End Sub
    Private Sub cboMonthWeekdayOccurrence_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMonthWeekdayOccurrence.DropDown
        Me.optMonthWeekday.Checked = True
    End Sub
    Private Sub cboYearDate_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearDate.DropDown
        Me.optYearDate.Checked = True
    End Sub
    Private Sub cboYearDateMonth_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearDateMonth.DropDown
        Me.optYearDate.Checked = True
    End Sub
    Private Sub cboYearDayMonth_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearDayMonth.DropDown
        Me.optYearDay.Checked = True
    End Sub
    Private Sub cboYearDayOccurrence_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearDayOccurrence.DropDown
        Me.optYearDay.Checked = True
    End Sub
    Private Sub cboYearWeekday_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearWeekday.DropDown
        Me.optYearDay.Checked = True
    End Sub
    ''' <summary>
    ''' Picking a value selects the combo's option button and marks the form dirty, so the
    ''' recurrence that is saved follows the last combo the user touched.
    ''' </summary>
    Private Sub cboMonthDay_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMonthDay.SelectedIndexChanged
        Me.optMonthDay.Checked = True
        SetDirty()
    End Sub
    Private Sub cboMonthWeekday_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMonthWeekday.SelectedIndexChanged
        Me.optMonthWeekday.Checked = True
        SetDirty()
    End Sub
    Private Sub cboMonthWeekdayOccurrence_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMonthWeekdayOccurrence.SelectedIndexChanged
        Me.optMonthWeekday.Checked = True
        SetDirty()
    End Sub
    Private Sub cboYearDate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearDate.SelectedIndexChanged
        Me.optYearDate.Checked = True
        SetDirty()
    End Sub
    Private Sub cboYearDateMonth_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearDateMonth.SelectedIndexChanged
        Me.optYearDate.Checked = True
        SetDirty()
    End Sub
    Private Sub cboYearDayMonth_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearDayMonth.SelectedIndexChanged
        Me.optYearDay.Checked = True
        SetDirty()
    End Sub
    Private Sub cboYearDayOccurrence_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearDayOccurrence.SelectedIndexChanged
        Me.optYearDay.Checked = True
        SetDirty()
    End Sub
    Private Sub cboYearWeekday_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboYearWeekday.SelectedIndexChanged
        Me.optYearDay.Checked = True
        SetDirty()
    End Sub

    ''' <summary>
    ''' Unlike the combos, merely opening the end date picker selects the end-by-date option and
    ''' also marks the form dirty.
    ''' </summary>
    Private Sub DTPicker2_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DTPicker2.DropDown
        Me.optApptEndDate.Checked = True
        SetDirty()
    End Sub

    Private Sub DTPicker2_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DTPicker2.ValueChanged
        Me.optApptEndDate.Checked = True
        SetDirty()
    End Sub
    ''' <summary>
    ''' Clamps the end date to the start date when it is earlier, after showing help string 83. For
    ''' example, start 10 March and end 5 March sets the end to 10 March. Equal dates pass because
    ''' Date.Compare returns 0.
    ''' </summary>
    Private Sub validateStartDateIsBeforeEndDate()
        If Date.Compare(DTPicker2.Value, DTPicker3.Value) < 0 Then
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 83), , "Schedule Recurring Email Pro")
            ' Setting Value raises ValueChanged, which runs DTPicker2_Change, so the end-by-date
            ' option is selected and the form is marked dirty as a side effect.
            DTPicker2.Value = DTPicker3.Value
        End If
    End Sub
    Private Function ValidateEndDateIsAfterTodaysDate() As Boolean
        ValidateEndDateIsAfterTodaysDate = True
        ' Only the date parts are compared, so an end date of today at any time returns True, and
        ' yesterday returns False.
        If Me.DTPicker2.Value.Date < Now.Date Then
            ValidateEndDateIsAfterTodaysDate = False
        End If
    End Function

    Private Sub chkSendFiles_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSendFiles.CheckStateChanged
        If m_initializing = False Then
            ' The chooser opens only when the box becomes checked with an empty list. Unchecking
            ' the box leaves the existing attachments in place.
            If Me.lbAttachments.Items.Count = 0 And Me.chkSendFiles.CheckState = CheckState.Checked Then
                Me.cmdChooseFiles_Click(Me.cmdChooseFiles, New System.EventArgs())
                ' If the chooser was cancelled or refused, the box is unchecked again. That change
                ' re-raises this event, but the Unchecked state fails the test above, so it does
                ' not recurse.
                If Me.lbAttachments.Items.Count = 0 Then
                    Me.chkSendFiles.CheckState = System.Windows.Forms.CheckState.Unchecked
                Else
                    Me.chkSendFiles.CheckState = System.Windows.Forms.CheckState.Checked
                End If
            End If
        End If
    End Sub

    Private Sub chkSendFolder_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSendFolder.CheckStateChanged
        If m_initializing = False Then
            ' Works the same way as the files checkbox: an empty folder path opens the folder
            ' chooser, and the box reverts to unchecked if no folder comes back.
            If Me.txtSendFolder.Text = "" And Me.chkSendFolder.CheckState = CheckState.Checked Then
                Me.cmdChooseFolder_Click(Me.cmdChooseFolder, New System.EventArgs())
                If Me.txtSendFolder.Text = "" Then
                    Me.chkSendFolder.CheckState = System.Windows.Forms.CheckState.Unchecked
                Else
                    Me.chkSendFolder.CheckState = System.Windows.Forms.CheckState.Checked
                End If
            End If
        End If
    End Sub
    Private Sub cmdChooseFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChooseFiles.Click

        Dim sDefault As String
        Dim userCommand As System.Windows.Forms.DialogResult
        Dim fileItem As String
        Dim iFile As Integer
        Dim sHelpText As String

        ' Any error in this handler exits silently, without a message or log entry.
        On Error GoTo ErrHandler
        ' Attachments can be chosen only after lblEditing shows a template name; otherwise help
        ' string 76 is shown and nothing opens.
        If Me.lblEditing.Text = "" Then

            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 76), , "Schedule Recurring Email Pro")
            Exit Sub
        End If

        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath

        ' The starting folder is the last folder used, read from the VB registry settings under
        ' the app title; when none is stored, the executable's folder set above is kept.
        sDefault = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "RecurringEmailPro", "MRUPath", "")
        If sDefault <> "" Then
            Me.OpenFileDialog1.InitialDirectory = sDefault
        End If

        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.DefaultExt = ""

        Me.OpenFileDialog1.Title = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 130)
        Me.OpenFileDialog1.Filter = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 131)

        ' CheckFileExists makes the dialog reject typed names of files that are not on disk.
        Me.OpenFileDialog1.CheckFileExists = True

        userCommand = Me.OpenFileDialog1.ShowDialog()
        If userCommand = System.Windows.Forms.DialogResult.OK Then
            iFile = 1
            ' Each selected file is appended to both m_sreFileList and the visible list, so the
            ' two grow together; files already present are added again without a check.
            For Each fileItem In Me.OpenFileDialog1.FileNames
                m_sreFileList.Add(fileItem)
                GlobalShared.WriteToLog("cmdChooseFiles.Click", "Adding Filename " & fileItem)
                Me.lbAttachments.Items.Add(fileItem)
                sDefault = IO.Path.GetDirectoryName(fileItem)
                ' The most-recent folder is rewritten for every file, so the directory of the last
                ' selected file is the one stored.
                SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "RecurringEmailPro", "MRUPath", sDefault)
                iFile = iFile + 1
            Next
        End If

        ' The form is marked dirty even when the dialog is cancelled.
        Me.SetDirty()

        Exit Sub
ErrHandler:
        Exit Sub

    End Sub
    Private Sub cmdChooseFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChooseFolder.Click
        Dim sNewFolderPathname As String
        Dim sHelpText As String

        ' Like the file chooser, this requires a template name in lblEditing first.
        If Me.lblEditing.Text = "" Then
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 76), , "Schedule Recurring Email Pro")
        Else
            sHelpText = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 79)
            sNewFolderPathname = CYSUtil.YSUtil_ChooseFolder_Display(Me.Handle.ToInt32, sHelpText, True, "")

            ' A cancelled or empty folder choice keeps the previous folder text, although SetDirty
            ' still runs below.
            If sNewFolderPathname <> "" Then
                Me.txtSendFolder.Text = sNewFolderPathname

            End If

            Me.SetDirty()

        End If
    End Sub

    Private Sub cmdCreateTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreateTemplate.Click
        On Error GoTo ErrHandler
        Dim sFilePathName As String
        Dim myTemplateEmail As Object

        Dim sTemplateFilename As String
        Dim tempString As String = ""
        ' iStep records the last stage reached and is reported by the error handler at the end.
        Dim iStep As Integer
        Dim showInstructions As String
        iStep = 2


        ' With no template path yet, a blank mail item is created and saved to a temporary folder
        ' so that the rest of the method can treat it like an existing file.
        If m_templateFilePath = "" Then     'create a new template item
            ' The instructions dialog is shown unless the setting named by m_showInstructions
            ' holds "1".
            showInstructions = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "RecurringEmailPro", m_showInstructions, "")
            If showInstructions <> "1" Then
                Dim myInstructionsForm As New frmTemplateInstructions()
                myInstructionsForm.ShowDialog()
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'further logic assumes a path to the file.  If they just give the file name then use the folder with the executable
            m_ScheduleFolder = CYSUtil.YSUtil_GetAppDataFolder(False) & "Schedule Recurring Email Pro\Create Template Temp\"

            ' The temporary folder is always made empty. An existing one has its contents deleted
            ' recursively, is removed, and is then recreated, so any earlier temporary template is
            ' discarded.
            If Not My.Computer.FileSystem.DirectoryExists(m_ScheduleFolder) Then
                'create folder
                CYSUtil.YSUtil_MakeFullPath(m_ScheduleFolder)
            Else
                'delete folder
                CYSUtil.YSUtil_RecursiveDeleteFolder(m_ScheduleFolder, True)
                Directory.Delete(m_ScheduleFolder)
                CYSUtil.YSUtil_MakeFullPath(m_ScheduleFolder)
            End If

            iStep = 4
            myTemplateEmail = m_olApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)

            'display the template form 
            iStep = 12
            sTemplateFilename = "Create Template Temp.msg"

            iStep = 14
            ' The template path is taken from PrepareFilename; if that returns an empty string,
            ' the branch below restores the cursor and exits, and the empty path means the next
            ' click starts over with a new item.
            m_templateFilePath = PrepareFilename(m_ScheduleFolder, sTemplateFilename)
            GlobalShared.WriteToLog("cmdCreateTemplate", "Template path: " & m_templateFilePath)
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "RecurringEmailPro", "ShowOutlookContactsButtons", "False")

            iStep = 16
            If myTemplateEmail Is Nothing Then
                GlobalShared.m_insp = myTemplateEmail.GetInspector

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Me.Activate()
                Exit Sub
            ElseIf m_templateFilePath = "" Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Me.Activate()
                Exit Sub
            Else   'call the SaveAs method
                ' The blank item is written as Unicode .msg so a file exists at m_templateFilePath
                ' before the user edits it.
                myTemplateEmail.SaveAs(m_templateFilePath, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSGUnicode)
            End If
        Else ' existing template

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            iStep = 18
            sFilePathName = m_templateFilePath
            ' A .oft template is first checked for existence (help string 132 if missing), opened,
            ' and re-saved beside itself with a .msg extension. m_templateFilePath is repointed
            ' there, so later clicks open the .msg directly. For example, Weekly.oft becomes
            ' Weekly.msg in the same folder.
            If sFilePathName.EndsWith(".oft") = True Then
                iStep = 20
                If Not My.Computer.FileSystem.FileExists(sFilePathName) Then
                    MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 132) & sFilePathName, , "Schedule Recurring Email Pro")

                    Exit Sub
                End If

                myTemplateEmail = m_olApp.CreateItemFromTemplate(sFilePathName)
                sFilePathName = sFilePathName.Replace(".oft", ".msg")
                m_templateFilePath = sFilePathName
                iStep = 21
                myTemplateEmail.SaveAs(sFilePathName, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSGUnicode)
                myTemplateEmail = Nothing
            End If
            iStep = 22
            ' Whether converted or already .msg, the item shown to the user is rebuilt from the
            ' file on disk.
            myTemplateEmail = m_olApp.CreateItemFromTemplate(sFilePathName)
        End If

        iStep = 28

        'display the template form and let the user create a template.  

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' put a flag in the registry to indicate that we're disabling the Yak Pak add-in as it could interfere with this form
        '  if you do interfere with this form, you are blocked by Outlook as a popup item can't display until another item has been
        '  dismissed 
        SaveSetting(CYSUtil.YSUtil_GetAppTitle, CYSUtil.YSUtil_GetAppTitle, "YPTemporarilyDisabled", CStr(True))
        ' The item's inspector is published in GlobalShared.m_insp before the item is displayed.
        GlobalShared.m_insp = myTemplateEmail.GetInspector
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "RecurringEmailPro", "ShowOutlookContactsButtons", "False")
        ' Display(True) is modal: execution waits here until the user closes the Outlook item, and
        ' the form is then reactivated.
        myTemplateEmail.Display(True)
        Me.Activate()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        iStep = 29
        ' ResolveAll returns False if any recipient cannot be matched. The message is reopened
        ' modally until every recipient resolves or the user clicks Cancel. Cancel discards the
        ' edited item and leaves the template file as it was.
        Dim blnResolved As Boolean = myTemplateEmail.Recipients.ResolveAll()
        While (Not blnResolved)
            'show alert to user.  If they click Cancel, then throw the email away and don't continue
            Dim myResponse As MsgBoxResult
            ' The alert wording depends on the count: help string 133 when there is exactly one
            ' recipient, 134 otherwise.
            If myTemplateEmail.Recipients.Count = 1 Then
                myResponse = MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 133), MsgBoxStyle.OkCancel, "Schedule Recurring Email Pro")
            Else
                myResponse = MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 134), MsgBoxStyle.OkCancel, "Schedule Recurring Email Pro")
            End If
            If myResponse = MsgBoxResult.Ok Then
                myTemplateEmail.Display(True)
                Me.Activate()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                blnResolved = myTemplateEmail.Recipients.ResolveAll()
            Else
                ' Cancel deletes the edited item and exits before SetDirty, so the form is not
                ' marked dirty and m_templateFilePath still points at the previously saved file.
                myTemplateEmail.Delete()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
        End While

        iStep = 30
        ' The subject is kept in m_subject and, converted to a valid file name, shown in
        ' lblEditing, which is the text the attachment choosers check before they open.
        tempString = myTemplateEmail.subject
        m_subject = tempString
        ' A missing SendUsingAccount is stored as an empty string, which the log records as using
        ' the default account.
        If myTemplateEmail.SendUsingAccount IsNot Nothing Then
            m_sendUsingAccount = myTemplateEmail.SendUsingAccount.SmtpAddress
            GlobalShared.WriteToLog("cmdCreateTemplate", "SendFromAccount: " & m_sendUsingAccount)
        Else
            m_sendUsingAccount = String.Empty
            GlobalShared.WriteToLog("cmdCreateTemplate", "SendFromAccount: (using default)")
        End If
        iStep = 31
        ' The label is reset to a regular font once a template has been edited.
        Me.lblEditing.Font = New System.Drawing.Font(lblEditing.Font, FontStyle.Regular)
        Me.lblEditing.Text = CYSUtil.YSUtil_MakeValidFileName(tempString)

        iStep = 32
        ' The edited item overwrites the file at m_templateFilePath; the item itself is then
        ' deleted from Outlook, leaving the saved .msg file as the template.
        myTemplateEmail.SaveAs(m_templateFilePath, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSGUnicode)

        iStep = 34
        myTemplateEmail.Delete()
        SetDirty()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
' The error message reports the last iStep reached and Err.Description, then restores the cursor;
' the Outlook item is left as it was.
ErrHandler:
        Call CYSUtil.YSUtil_MsgBox("Error occurred.  LastLineNumber: " & iStep & ";  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "RecurringEmailPro.cmdCreateTemplate_Click")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
