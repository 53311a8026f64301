' Provides a host-embedded property page that lists scheduled emails in a grid, lets the user add,
' edit, delete and test-send them, and stores timer, display and backup options in VB registry
' settings. The host passes itself to SetHost, which loads the settings and the grid; it then
' reads Dirty and calls Apply to write the options back. Edit, delete and test each reload the
' list through CScheduledEmails and look up the entry by the id held in hidden column 0 of the
' selected row. Add and edit open one modeless frmEditOneSchedule, whose AllDone and RefreshGrid
' events refill the grid. Backup zips the settings XML and a data folder under the app data
' folder, and restore unpacks such a zip and repoints template paths that no longer exist.
Imports System.IO
Imports ElnetoInterfaceEngine
Imports Microsoft.Office.Interop
Imports ElnetoShared
Imports ElnetoShared.CYSUtil
Imports RecurringEmailPro.RecurringEmailProShared
Imports C1.C1Zip
Imports RecurringEmailPro

Public Class UC1
    Implements IModulePropAPI

    ''' <summary>
    ''' Late-bound host; its engine, OnStatusChange and SetHotHelp members are called by name, so a
    ''' host without them raises only at run time.
    ''' </summary>
    Private m_host As Object
    ''' <summary>
    ''' Taken from the host in SetHost; its olApp is the Outlook application handed to the edit form
    ''' and used by the test send.
    ''' </summary>
    Private m_engine As ElnetoInterfaceEngine.IEngineAPI
    ''' <summary>
    ''' True after a user change until Apply or a reload clears it; the host reads it through the
    ''' Dirty property.
    ''' </summary>
    Private m_isDirty As Boolean
    ''' <summary>
    ''' True while code is filling controls, so the change events this raises do not mark the page
    ''' dirty.
    ''' </summary>
    Private m_initializing As Boolean
    ''' <summary>
    ''' Name of the control whose help text was last sent to the host, so repeated mouse moves over
    ''' one control send it only once.
    ''' </summary>
    Private m_lastHotHelp As String
    ''' <summary>
    ''' Sent to the host with every SetHotHelp call; RefreshErrorState sets it to an empty string.
    ''' </summary>
    Private m_errorState As String
    ''' <summary>
    ''' Help texts keyed by control Name, built in LoadHelpText and looked up by HandleMouseMove.
    ''' </summary>
    Private m_helpTexts As Dictionary(Of String, String)
    ''' <summary>
    ''' Localized strings keyed by numeric text ids, loaded when the control loads; captions,
    ''' message text and help are all read from it.
    ''' </summary>
    Private m_langStrings As Dictionary(Of String, String)
    ''' <summary>
    ''' Only one edit form is tracked at a time; being WithEvents, whichever form is assigned here
    ''' is the one whose AllDone and RefreshGrid reach this control.
    ''' </summary>
    Private WithEvents m_frmEditOneSchedule As frmEditOneSchedule

    Private WithEvents m_insp As Outlook.Inspector

    ''' <summary>
    ''' Marks the page changed and tells the host, so it can offer Apply, but does neither while
    ''' m_initializing is set. RefreshErrorState still runs in both cases, so the hot help is reset
    ''' on every change.
    ''' </summary>
    Private Sub SetDirty()
        If (m_initializing = False) Then
            m_isDirty = True
            If Not m_host Is Nothing Then
                m_host.OnStatusChange()
            End If
        End If
        Call RefreshErrorState()

    End Sub

    ''' <summary>
    ''' Resizing counts as a change because Apply stores the widths of columns 1 and 2.
    ''' </summary>
    Private Sub grdScheduledEmail_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles grdScheduledEmail.AfterResizeColumn
        Call SetDirty()

    End Sub

    Private Sub chkTimerEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkTimerEnabled.CheckedChanged
        Call SetDirty()

    End Sub

    ''' <summary>
    ''' Every keystroke marks the page dirty; Apply later stores the text exactly as typed.
    ''' </summary>
    Private Sub txtTimerGranularity_TextChanged(sender As Object, e As EventArgs) Handles txtTimerGranularity.TextChanged
        Call SetDirty()

    End Sub

    ''' <summary>
    ''' Goes through the edit button's handler only while that button is enabled, so a double-click
    ''' on an empty grid or a disabled page does nothing.
    ''' </summary>
    Private Sub grdScheduledEmail_DblClick(eventSender As Object, eventArgs As EventArgs) Handles grdScheduledEmail.DoubleClick
        If cmdEmailEdit.Enabled Then
            Call cmdEmailEdit_Click(cmdEmailEdit, New EventArgs)
        End If

    End Sub

    ''' <summary>
    ''' Opens the edit form with ScheduledEmail set to Nothing, which is how a new entry is
    ''' requested. Show is modeless, so this returns at once and the grid is refreshed later by the
    ''' form's events.
    ''' </summary>
    Private Sub cmdEmailAdd_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdEmailAdd.Click
        On Error GoTo ErrHandler

        Dim lastLineNumber As Integer
        ' lastLineNumber is a progress marker shown in the error message to tell which step
        ' failed; it is not a source line number.
        lastLineNumber = 12
        Dim oForm As frmEditOneSchedule
        oForm = New frmEditOneSchedule

        oForm.olApp = m_engine.olApp
        oForm.ScheduledEmail = Nothing

        lastLineNumber = 14
        ' The previous form is disposed before the field is replaced, so at most one edit window
        ' stays open and only the newest one raises events here.
        If Not m_frmEditOneSchedule Is Nothing Then
            m_frmEditOneSchedule.Dispose()
            m_frmEditOneSchedule = Nothing
        End If

        m_frmEditOneSchedule = oForm
        oForm.Show()
        oForm = Nothing

        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLineNumber) & ";  Reason: " & Err.Description, vbOKOnly, "RecurringEmailPro.cmdEmailAdd_Click")
        Exit Sub


    End Sub

    ''' <summary>
    ''' Reads the selected row's id, reloads the stored list and scans it for that id before opening
    ''' the edit form. If Load fails no form opens and nothing is shown. If no entry matches, the
    ''' form gets Nothing and behaves as it does for Add.
    ''' </summary>
    Private Sub cmdEmailEdit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdEmailEdit.Click
        On Error GoTo ErrHandler

        Dim lastLineNumber As Integer
        lastLineNumber = 2

        Dim scheduledEmails As CScheduledEmails
        Dim scheduledEmail As CScheduledEmail
        Dim i As Integer
        Dim uniqueId As Integer

        ' Column 0 holds the entry's ID at zero width, so it can be read here even though the user
        ' cannot see it.
        uniqueId = CInt(grdScheduledEmail.Item(grdScheduledEmail.RowSel, 0))
        Call WriteToLog("cmdEmailEdit", "Looking for UniqueId: " & CStr(uniqueId))

        lastLineNumber = 4

        scheduledEmails = New CScheduledEmails
        lastLineNumber = 6
        ' The list is always reloaded from storage rather than taken from the grid, so the form
        ' edits the saved state.
        If scheduledEmails.Load() = True Then
            For i = 0 To scheduledEmails.Count() - 1
                scheduledEmail = scheduledEmails.Item(i)
                Call WriteToLog("cmdEmailEdit", "Checking " & CStr(scheduledEmail.ID))
                ' Example: with stored IDs 3, 7 and 9 and uniqueId 7, the loop exits at i = 1 with
                ' scheduledEmail set to the second entry.
                If scheduledEmail.ID = uniqueId Then
                    Exit For
                End If
                ' Cleared on each miss so that, after a full pass with no match, scheduledEmail is
                ' Nothing.
                scheduledEmail = Nothing
            Next
            Dim oForm As frmEditOneSchedule
            oForm = New frmEditOneSchedule
            oForm.olApp = m_engine.olApp
            oForm.ScheduledEmail = scheduledEmail
            If Not m_frmEditOneSchedule Is Nothing Then
                m_frmEditOneSchedule.Dispose()
                m_frmEditOneSchedule = Nothing
            End If

            m_frmEditOneSchedule = oForm
            oForm.Show()
            oForm = Nothing

        End If

        scheduledEmails = Nothing
        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLineNumber) & ";  Reason: " & Err.Description, vbOKOnly, "RecurringEmailPro.cmdEmailEdit_Click")
        Exit Sub

    End Sub

    ''' <summary>
    ''' The form's result is not checked; the grid is refilled whether the user saved or cancelled.
    ''' </summary>
    Private Sub m_frmEditOneSchedule_AllDone(results As MsgBoxResult) Handles m_frmEditOneSchedule.AllDone
        On Error GoTo ErrHandler

        FillGrid()

        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred. Reason: " & Err.Description, , "RecurringEmailPro.AllDone")

    End Sub

    ''' <summary>
    ''' Removes the selected entry from storage first and drops its grid row only after both Remove
    ''' and Save succeed, so the grid never shows a deletion that was not saved. A failed remove or
    ''' save is only logged and the grid is left as it was.
    ''' </summary>
    Private Sub cmdEmailDelete_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdEmailDelete.Click
        On Error GoTo ErrHandler

        Dim lastLineNumber As Integer
        lastLineNumber = 2

        Dim scheduledEmails As CScheduledEmails
        Dim uniqueId As Integer
        Dim result As Boolean
        ' The id comes from hidden column 0 of the selected row, the same key that edit and test
        ' use.
        uniqueId = grdScheduledEmail.Item(grdScheduledEmail.RowSel, 0)

        lastLineNumber = 4

        scheduledEmails = New CScheduledEmails
        lastLineNumber = 6
        result = scheduledEmails.Load()
        If result = True Then
            lastLineNumber = 8
            result = scheduledEmails.Remove(uniqueId)
            If result = True Then
                result = scheduledEmails.Save()
                If result = True Then
                    lastLineNumber = 10
                    grdScheduledEmail.RemoveItem(grdScheduledEmail.RowSel)
                    ' Rows.Count includes the fixed header row, so a count of 1 means no data rows
                    ' are left and the row actions are disabled.
                    If grdScheduledEmail.Rows.Count = 1 Then 'only the header row remains
                        cmdTestButton.Enabled = False
                        cmdEmailDelete.Enabled = False
                        cmdEmailEdit.Enabled = False
                    End If
                Else
                    Call WriteToLog("cmdEmailDelete", "Warning: Failed to save the XML list")
                End If
            Else
                Call WriteToLog("cmdEmailDelete", "Warning: Failed to remove entry: " & CStr(uniqueId))
            End If
        End If
        scheduledEmails = Nothing
        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLineNumber) & ";  Reason: " & Err.Description, vbOKOnly, "RecurringEmailPro.cmdEmailDelete_Click")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Raised by the edit form when the list changes while the form stays open; the grid is rebuilt
    ''' from storage.
    ''' </summary>
    Private Sub m_frmEditOneSchedule_RefreshGrid() Handles m_frmEditOneSchedule.RefreshGrid
        Call FillGrid()

    End Sub

    ''' <summary>
    ''' Runs when the control loads. The language strings must be loaded before LoadHelpText and
    ''' SetControlsWithLocalStrings, since both read m_langStrings. The grid itself is filled later,
    ''' by LoadValues and VisibleChanged.
    ''' </summary>
    Private Sub UserControl_Show() Handles MyBase.Load
        On Error GoTo ErrHandler
        m_initializing = True

        Call YSUtil_SetTheme(Me)
        Call YSUtil_LoadLanguageStrings(m_langStrings, "RecurringEmailPro")

        Call LoadHelpText()
        Call SetControlsWithLocalStrings()

        ' Starts on the first tab; m_initializing is still set, so any change events this raises
        ' are ignored.
        C1DockingTab1.SelectedIndex = 0
        '
        ' Control init done.  Reset the m_isDirty flag because when the underlying
        ' controls are being set, it raises the Change event on the textbox.
        m_isDirty = False

        m_initializing = False

        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "RecurringEmailPro.UserControl_Show")
        Exit Sub
    End Sub
    ''' <summary>
    ''' Drops the references to the string tables, the host and the engine.
    ''' </summary>
    Private Sub UserControl_Terminate()
        m_helpTexts = Nothing
        m_langStrings = Nothing
        m_host = Nothing
        m_engine = Nothing
    End Sub
    ''' <summary>
    ''' Clears the grid contents and resets it to the header row plus three columns: the hidden id,
    ''' the name and the next occurrence. Captions for columns 0 and 2 come from the language table,
    ''' and the name caption is fixed text.
    ''' </summary>
    Private Sub InitializeGrid(ByVal rowCount As Integer)
        Dim xWidth As Integer

        grdScheduledEmail.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
        grdScheduledEmail.Cols.Count = 3
        grdScheduledEmail.Rows.Count = 1
        grdScheduledEmail.Rows.Fixed = 1
        ' Uniq Id Column
        grdScheduledEmail.Cols(0).Caption = YSUtil_GetHelpForControl(m_langStrings, "98")
        grdScheduledEmail.Cols(0).Name = "Unique Id"
        grdScheduledEmail.Cols(0).Visible = True
        grdScheduledEmail.Cols(0).DataType = GetType(Integer)
        ' Zero width hides the id but keeps it readable through Item, which is how the row
        ' handlers find the stored entry.
        grdScheduledEmail.Cols(0).Width = 0

        ' Name column
        grdScheduledEmail.Cols(1).Caption = "Name"
        grdScheduledEmail.Cols(1).Name = "Name"
        grdScheduledEmail.Cols(1).Visible = True
        grdScheduledEmail.Cols(1).DataType = GetType(String)
        ' The name column is reset to 150 each time the grid is rebuilt.
        grdScheduledEmail.Cols(1).Width = 150

        ' Next Occurrence column
        grdScheduledEmail.Cols(2).Caption = YSUtil_GetHelpForControl(m_langStrings, "99")
        grdScheduledEmail.Cols(2).Name = "Next Occurrence"
        grdScheduledEmail.Cols(2).Visible = True
        grdScheduledEmail.Cols(2).DataType = GetType(String)
        ' The next-occurrence width saved by Apply is restored here, 110 by default; CInt raises
        ' if the stored text is not a number.
        xWidth = CInt(GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "NextOccurrenceWidth", "110"))
        grdScheduledEmail.Cols(2).Width = xWidth

        ' The last column stretches to fill any width the grid has left over.
        grdScheduledEmail.ExtendLastCol = True
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from storage on every call. Each entry becomes one tab-separated line with
    ''' its id, name and next occurrence text, added as a new row. The row-action buttons are
    ''' enabled only when at least one entry exists. If Load fails, the grid stays empty and the
    ''' buttons keep their previous state.
    ''' </summary>
    Public Sub FillGrid()
        On Error GoTo ErrHandler

        Dim i As Integer
        Dim scheduledEmails As CScheduledEmails
        Dim scheduledEmail As CScheduledEmail
        Dim entry As String

        Dim lastLineNumber As Integer
        lastLineNumber = 2

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        lastLineNumber = 4
        Call InitializeGrid(1)  ' empty it

        lastLineNumber = 6
        Dim interval As Integer
        ' The interval is read from the saved settings, not from the textbox, so an edited but
        ' unapplied value does not change the dates shown here.
        interval = CInt(GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "TimerInterval", "5"))
        scheduledEmails = New CScheduledEmails
        If scheduledEmails.Load() = True Then
            lastLineNumber = 8
            For i = 0 To scheduledEmails.Count() - 1
                scheduledEmail = scheduledEmails.Item(i)
                Dim nextOccurrenceDate As String
                nextOccurrenceDate = scheduledEmail.GetNextOccurrenceDate(interval)
                lastLineNumber = 9
                ' "Series Ended" and empty results are shown unchanged. Any other result is parsed
                ' with the current culture and rewritten in a fixed 12-hour form, so a 14:30 time
                ' shows as 02:30:00 PM.
                If nextOccurrenceDate <> "Series Ended" AndAlso nextOccurrenceDate <> "" Then
                    nextOccurrenceDate = DateTime.Parse(nextOccurrenceDate).ToString("MM/dd/yyyy hh:mm:ss tt")
                End If
                ' Example: ID 12 named Weekly becomes "12", a tab, "Weekly", a tab and the date,
                ' and AddItem splits this at the tabs into the three columns.
                entry = CStr(scheduledEmail.ID) & vbTab & scheduledEmail.Name & vbTab & nextOccurrenceDate
                Call WriteToLog("FillGrid", "Loading row " & CStr(i) & ": " & entry)
                grdScheduledEmail.AddItem(entry)
                scheduledEmail = Nothing
            Next
            lastLineNumber = 10
            If scheduledEmails.Count > 0 Then
                cmdTestButton.Enabled = True
                cmdEmailEdit.Enabled = True
                cmdEmailDelete.Enabled = True
            Else
                cmdTestButton.Enabled = False
                cmdEmailEdit.Enabled = False
                cmdEmailDelete.Enabled = False
            End If
        End If
        scheduledEmails = Nothing

        ' The wait cursor is reset on both the normal and the error path.
        Windows.Forms.Cursor.Current = Cursors.Default

        Exit Sub
ErrHandler:
        Windows.Forms.Cursor.Current = Cursors.Default
        YSUtil_MsgBox("Error occurred at line " & CStr(lastLineNumber) & ".  Reason: " & Err.Description(), vbOKOnly, "RecurringEmailPro.FillGrid")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Creates a new CLog for each message and writes it under the module name, with title as the
    ''' caller's tag.
    ''' </summary>
    Private Sub WriteToLog(ByRef title As String, ByRef msg As String)
        Dim theLog As CLog

        theLog = New CLog
        Call theLog.SaveMessage("RecurringEmailPro", title, msg, False)
        theLog = Nothing
    End Sub

    ''' <summary>
    ''' Stores the host and its engine, then loads all values with m_initializing set so that
    ''' filling controls does not mark the page dirty. If theHost is Nothing, reading m_host.engine
    ''' raises and control goes to the handler, so the Nothing check below only runs with a real
    ''' host.
    ''' </summary>
    Public Sub SetHost(ByRef theHost As Object)
        On Error GoTo ErrHandler

        m_host = theHost
        m_engine = m_host.engine

        'Initialize all the controls here
        m_initializing = True

        If Not m_host Is Nothing Then
            'Call the load values
            Call LoadValues()
            Call RefreshErrorState()
        End If
        '
        ' Control init done.  Reset the m_isDirty flag because when the underlying
        ' controls are being set, it raises the Change event on the textbox.
        m_isDirty = False

        m_initializing = False

        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "RecurringEmailPro.SetHost")
    End Sub

    ''' <summary>
    ''' Lets the host decide whether Apply is needed.
    ''' </summary>
    Public ReadOnly Property Dirty() As Boolean Implements IModulePropAPI.Dirty
        Get
            Dirty = m_isDirty
        End Get
    End Property

    ''' <summary>
    ''' Sets Enabled late-bound on each direct child control. Afterwards, if the grid has only its
    ''' header row, edit, delete and test are turned off again so that enabling the page never
    ''' offers actions on an empty list.
    ''' </summary>
    Public WriteOnly Property Enabled() As Boolean Implements IModulePropAPI.Enabled
        Set(ByVal Value As Boolean)
            ' Loop thru each control on the properties page and set its enabled state to Value.
            Dim theCtl As Object

            For Each theCtl In Me.Controls
                theCtl.enabled = Value
            Next
            If grdScheduledEmail.Rows.Count = 1 Then 'only the header row remains
                cmdTestButton.Enabled = False
                cmdEmailEdit.Enabled = False
                cmdEmailDelete.Enabled = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' Writes each option as text to the module's registry section. Booleans are stored as True or
    ''' False text, which LoadValues reads back with CBool. Both visible column widths are stored,
    ''' then the dirty flag is cleared.
    ''' </summary>
    Public Sub Apply() Implements IModulePropAPI.Apply
        'Save the values of the controls and set m_isDirty = false
        Call SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "TimerEnabled", CStr(chkTimerEnabled.Checked))
        Call SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "TimerInterval", txtTimerGranularity.Text)
        Call SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "NextOccurrenceWidth", CStr(grdScheduledEmail.Cols(2).Width))
        Call SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "SubjectWidth", CStr(grdScheduledEmail.Cols(1).Width))
        Call SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "DoNotPrompt", CStr(chkDoNotPrompt.Checked))
        Call SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "LateEmailSendOptions", cboLateEmailSendOptions.Text)
        Call SaveSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "AutomaticBackupWanted", CStr(chkPromptForBackup.Checked))
        m_isDirty = False
    End Sub
    ''' <summary>
    ''' Fills the grid, sets the row buttons from its row count, then loads each option with its
    ''' default: timer on, interval 5, prompting on, late sends set to Always, and backup prompts
    ''' on. It may then offer an automatic backup.
    ''' </summary>
    Public Sub LoadValues()
        On Error GoTo ErrHandler

        Dim backupFileName As String

        m_initializing = True

        Call FillGrid()
        ' A count above 1 means at least one data row under the header. Checking the row count
        ' also covers a failed Load, which FillGrid leaves without changing the buttons.
        If grdScheduledEmail.Rows.Count > 1 Then
            cmdTestButton.Enabled = True
            cmdEmailEdit.Enabled = True
            cmdEmailDelete.Enabled = True
        Else
            cmdTestButton.Enabled = False
            cmdEmailEdit.Enabled = False
            cmdEmailDelete.Enabled = False
        End If


        ' CBool accepts the True and False text written by Apply; any other stored text raises and
        ' ends this method in its handler.
        chkTimerEnabled.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "TimerEnabled", "True"))

        txtTimerGranularity.Text = GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "TimerInterval", "5")

        chkDoNotPrompt.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "DoNotPrompt", "False"))

        cboLateEmailSendOptions.Text = GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "LateEmailSendOptions", "Always")
        chkPromptForBackup.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "AutomaticBackupWanted", "True"))

        ' The backup prompt appears only when the backup option is checked and
        ' AutomaticBackupNeeded reports that a backup is due.
        If (chkPromptForBackup.Checked = True) Then
            ' This is the same fixed file name the Backup button writes, so a manual backup also
            ' restarts the 30-day count, which is based on the file's last write time.
            backupFileName = YSUtil_GetAppDataFolder(False) & "ScheduledEmailsProBackup.zip"
            If (AutomaticBackupNeeded(backupFileName, 30)) Then
                Call WriteToLog("LoadValues", "Automatic backup needed")
                Dim result As MsgBoxResult
                ' The 30-day check matches the text of the backup checkbox.
                result = MsgBox(YSUtil_GetHelpForControl(m_langStrings, "101"), MsgBoxStyle.YesNo, _
                        "Schedule Recurring Email Pro " & YSUtil_GetHelpForControl(m_langStrings, "102"))
                If result = MsgBoxResult.Yes Then
                    If BackupToZipFile(backupFileName) = True Then
                        MsgBox(YSUtil_GetHelpForControl(m_langStrings, "103") & backupFileName, , _
                                "Schedule Recurring Email Pro")
                    Else
                        MsgBox(YSUtil_GetHelpForControl(m_langStrings, "104") & backupFileName, , _
                                "Schedule Recurring Email Pro")
                    End If
                End If
            End If
        End If

        m_initializing = False

        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, vbOKOnly, "RecurringEmailPro.LoadValues")

    End Sub

    ''' <summary>
    ''' Only "ResetHelpText" is acted on. It clears m_lastHotHelp so the next mouse move resends
    ''' help even for the same control. Every message, known or not, gets the reply "ok".
    ''' </summary>
    Public Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String Implements IModulePropAPI.SendPropMessage
        If theMessage = "ResetHelpText" Then
            m_lastHotHelp = ""
        End If

        SendPropMessage = "ok"
    End Function

    ''' <summary>
    ''' Refills the grid each time the page becomes visible, so changes made while it was hidden are
    ''' shown; hiding the page is only logged.
    ''' </summary>
    Private Sub UC1_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        On Error GoTo ErrHandler

        If Me.Visible = True Then
            Call WriteToLog("UC1_VisibleChanged", "Prop is now visible")
            FillGrid()
        Else
            Call WriteToLog("UC1_VisibleChanged", "Prop is now invisible")
        End If
        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "RecurringEmailPro.UC1.VisibleChanged")
    End Sub

    ''' <summary>
    ''' Finds the selected entry by id, as edit does, and sends it at once through Outlook. If no
    ''' entry matches, nothing is sent and nothing is shown. The send result is only written to the
    ''' log.
    ''' </summary>
    Private Sub cmdTestButton_Click(sender As Object, e As EventArgs) Handles cmdTestButton.Click
        On Error GoTo ErrHandler

        Dim lastLineNumber As Integer
        lastLineNumber = 2

        Dim scheduledEmails As CScheduledEmails
        Dim scheduledEmail As CScheduledEmail = Nothing
        Dim i, uniqueId As Integer
        Dim result As Boolean
        uniqueId = grdScheduledEmail.Item(grdScheduledEmail.RowSel, 0)


        lastLineNumber = 4

        scheduledEmails = New CScheduledEmails
        lastLineNumber = 6
        result = scheduledEmails.Load()

        If result = True Then
            lastLineNumber = 8
            For i = 0 To scheduledEmails.Count() - 1
                scheduledEmail = scheduledEmails.Item(i)
                If scheduledEmail.ID = uniqueId Then
                    Exit For
                End If
                scheduledEmail = Nothing
            Next
            ' Now issue the mail send
            If scheduledEmail Is Nothing = False Then
                Dim xApp As Outlook.Application
                xApp = m_engine.olApp
                ' For per-recipient sends, the recipient data is reloaded only when the data file
                ' is newer than the last import time recorded on the entry.
                If scheduledEmail.SendToIndividuallyRecipients = True Then
                    ' Example: data imported at 9:00 and the file saved again at 10:00, so 9:00 <
                    ' 10:00 and the data is reloaded; if the file is unchanged, the send uses the
                    ' XML already stored next to the template.
                    If scheduledEmail.SendToIndividuallyDataDateTime < File.GetLastWriteTime(scheduledEmail.DataFilePath) Then

                        ' The extension check is case-insensitive through ToLower. For any other
                        ' extension, m_DataTable keeps whatever it last held.
                        If Path.GetExtension(scheduledEmail.DataFilePath.ToLower()) = ".csv" Or Path.GetExtension(scheduledEmail.DataFilePath.ToLower()) = ".txt" Then
                            RecurringEmailProShared.GlobalShared.m_DataTable = RecurringEmailProShared.GlobalShared.GetDataTableFromCSVFile(scheduledEmail.DataFilePath)
                        ElseIf Path.GetExtension(scheduledEmail.DataFilePath.ToLower()) = ".xls" Or Path.GetExtension(scheduledEmail.DataFilePath.ToLower()) = ".xlsx" Then
                            ' Excel data is converted to a temporary CSV, read the same way as a
                            ' CSV file, and the temporary file is then deleted.
                            Dim csvFilePath As String = RecurringEmailProShared.GlobalShared.ConvertExcelToCSV(scheduledEmail.DataFilePath)
                            RecurringEmailProShared.GlobalShared.m_DataTable = RecurringEmailProShared.GlobalShared.GetDataTableFromCSVFile(csvFilePath)

                            YSUtil_DeleteFile(csvFilePath)

                        End If

                        ' The XML goes in the template's folder and takes the template's base
                        ' name; for example, C:\T\Invite.msg gives C:\T\Invite.xml.
                        Dim tDir As String = Path.GetDirectoryName(scheduledEmail.TemplateFilePath)
                        Dim fullPath As String = Path.GetFullPath(scheduledEmail.TemplateFilePath).TrimEnd(Path.DirectorySeparatorChar)
                        Dim directoryName As String = Path.GetFileNameWithoutExtension(fullPath)

                        ' An existing XML file is deleted first so the save writes a fresh file;
                        ' both branches then save the same data.
                        If File.Exists(tDir + "\" + directoryName + ".xml") Then
                            File.Delete(tDir + "\" + directoryName + ".xml")
                            RecurringEmailProShared.GlobalShared.SaveXMLEmailData(tDir + "\" + directoryName + ".xml", RecurringEmailProShared.GlobalShared.m_DataTable)
                        Else
                            RecurringEmailProShared.GlobalShared.SaveXMLEmailData(tDir + "\" + directoryName + ".xml", RecurringEmailProShared.GlobalShared.m_DataTable)
                        End If

                        ' Records the import time on the loaded entry so later sends can compare
                        ' it with the data file's write time.
                        scheduledEmail.SendToIndividuallyDataDateTime = Date.Now
                    End If
                    result = scheduledEmail.SendEmailToIndividuallyRecipients(xApp, scheduledEmail.TemplateFilePath)
                Else
                    result = scheduledEmail.SendEmail(xApp)
                End If

                Call WriteToLog("cmdTestButton", "Succesfully sent email: " & result.ToString())
                xApp = Nothing

            End If
        End If

        scheduledEmails = Nothing
        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLineNumber) & ";  Reason: " & Err.Description, vbOKOnly, "RecurringEmailPro.cmdTestButton_Click")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Asks before overwriting an existing backup and does nothing if the user says No, then writes
    ''' the zip and reports success or failure along with its path.
    ''' </summary>
    Private Sub btnBackup_Click(sender As Object, e As EventArgs) Handles btnBackup.Click
        On Error GoTo ErrHandler
        Dim backupFileName As String
        backupFileName = YSUtil_GetAppDataFolder(False) & "ScheduledEmailsProBackup.zip"
        If My.Computer.FileSystem.FileExists(backupFileName) Then
            Dim result As MsgBoxResult
            result = MsgBox(YSUtil_GetHelpForControl(m_langStrings, "105"), MsgBoxStyle.YesNo, _
                            "Schedule Recurring Email Pro " & YSUtil_GetHelpForControl(m_langStrings, "102"))
            If result = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        If BackupToZipFile(backupFileName) = True Then
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, "106") & backupFileName, , _
                    "Schedule Recurring Email Pro")
        Else
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, "104") & backupFileName, , _
                    "Schedule Recurring Email Pro")
        End If
        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "RecurringEmailPro.Backup")
    End Sub
    ''' <summary>
    ''' Writes a new backup zip and keeps the old one as a rollback copy until the new one is
    ''' complete. It returns True only when every step succeeds. On any error it closes the zip,
    ''' removes the partial file, renames the old copy back and returns False.
    ''' </summary>
    Private Function BackupToZipFile(ByVal myZipFileName As String) As Boolean

        On Error GoTo ErrHandler
        Dim re As Boolean
        re = False
        Dim lastLine As Integer

        'Get rid of any existing zip file
        lastLine = 2
        If My.Computer.FileSystem.FileExists(myZipFileName) Then
            ' RenameFile takes only a new file name, so the old backup stays in its folder; for
            ' example, X.zip becomes X.zip.ToBeDeleted.
            My.Computer.FileSystem.RenameFile(myZipFileName, Path.GetFileName(myZipFileName) & ".ToBeDeleted")
        End If

        'Create a new zip file
        lastLine = 4
        Dim zipFile As C1.C1Zip.C1ZipFile = New C1.C1Zip.C1ZipFile
        zipFile.Create(myZipFileName)
        '
        'Add the ScheduledEmails.xml file if it exists. No harm if it doesn't exist 
        lastLine = 6
        Dim defaultSettingsLocation As String
        defaultSettingsLocation = YSUtil_GetAppDataFolder(False) & "ScheduledEmailsPro.xml"
        ' The settings XML path can be overridden in the registry; by default it sits in the app
        ' data folder.
        Dim settingsLocation As String = GetSetting(YSUtil_GetAppTitle(), "RecurringEmailPro", "FileSettingsLocation", _
                        defaultSettingsLocation)
        lastLine = 10
        zipFile.Entries.Add(settingsLocation)
        '
        'Add the entire scheduled recurring email pro folder (which contains the word documents
        'The folder may not exis. No harm in adding folder if it doesn't exist 
        Dim scheduledRecurringEmailProFolder As String
        scheduledRecurringEmailProFolder = YSUtil_GetAppDataFolder(False)
        scheduledRecurringEmailProFolder = scheduledRecurringEmailProFolder + "Schedule Recurring Email Pro"
        ' The data folder under the app data folder is added with every file; restore places
        ' entries that carry a folder part back under this folder.
        zipFile.Entries.AddFolder(scheduledRecurringEmailProFolder, "*.*")
        lastLine = 12
        zipFile.Close()
        zipFile = Nothing

        ' Return success
        lastLine = 14
        ' The old copy is removed only after the new zip has been closed, and it goes to the
        ' recycle bin rather than being deleted outright.
        If My.Computer.FileSystem.FileExists(myZipFileName & ".ToBeDeleted") Then
            My.Computer.FileSystem.DeleteFile(myZipFileName & ".ToBeDeleted", _
                            Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                            Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        End If
        ' Returning here skips the cleanup code under ErrHandler, which runs only after an error.
        Return True
ErrHandler:
        YSUtil_MsgBox("Error occurred at line " & CStr(lastLine) & ".  Reason: " & Err.Description, , "RecurringEmailPro.BackupToZipFile")
        If Not zipFile Is Nothing Then
            zipFile.Close()
            zipFile = Nothing
        End If
        ' Delete the new zip file
        If My.Computer.FileSystem.FileExists(myZipFileName) Then
            My.Computer.FileSystem.DeleteFile(myZipFileName, _
                            Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                            Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        End If
        '
        ' And rename the old zip file
        If My.Computer.FileSystem.FileExists(myZipFileName & ".ToBeDeleted") Then
            My.Computer.FileSystem.RenameFile(myZipFileName & ".ToBeDeleted", Path.GetFileName(myZipFileName))
        End If
        Return re
    End Function
    ''' <summary>
    ''' With no backup file, a backup is due only if at least one scheduled email is stored.
    ''' Otherwise it is due once the file's last write time is at least backupIntervalInDays days
    ''' old. On error, a message is shown and the value set so far is returned, which is False
    ''' unless it was already set to True.
    ''' </summary>
    Private Function AutomaticBackupNeeded(ByVal backupFileName As String, Optional ByVal backupIntervalInDays As Integer = 30) As Boolean
        On Error GoTo ErrHandler
        AutomaticBackupNeeded = False

        Dim scheduledEmails As CScheduledEmails
        Dim sourceName As String


        If My.Computer.FileSystem.FileExists(backupFileName) = False Then
            ' If no backup file and there are active email (each has a uniqueId), backup is needed
            scheduledEmails = New CScheduledEmails
            If scheduledEmails.Load() = True Then
                If scheduledEmails.Count() > 0 Then
                    AutomaticBackupNeeded = True
                End If
            End If
            scheduledEmails = Nothing
        Else
            Dim backupInfo As New FileInfo(backupFileName)
            Dim lastBackupTime As Date
            Dim numberOfDays As Integer
            lastBackupTime = backupInfo.LastWriteTime
            ' DateDiff by day counts date boundaries crossed, so a file written at 23:50 already
            ' counts as 1 day old at 00:10. With an interval of 30, a 30-day result gives True and
            ' 29 gives False.
            numberOfDays = DateDiff(DateInterval.Day, lastBackupTime, Now)
            If numberOfDays >= backupIntervalInDays Then
                AutomaticBackupNeeded = True
            End If
            backupInfo = Nothing
        End If
        Exit Function
ErrHandler:
        YSUtil_MsgBox("Error occurred checking " & backupFileName & ".  Reason: " & Err.Description, vbOKOnly, _
            sourceName & ".AutomaticBackupNeeded")
        Return AutomaticBackupNeeded
    End Function
    ''' <summary>
    ''' Lets the user pick a backup zip and extracts each entry, moving any existing file with the
    ''' same name to the recycle bin first. Afterwards it repoints missing template paths in the
    ''' stored list and refills the grid. Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click
        ' First open the backup zip file
        Dim myFileDialog As New OpenFileDialog()

        On Error GoTo ErrHandler

        myFileDialog.Multiselect = False
        myFileDialog.FileName = "ScheduledEmailsProBackup.zip"
        myFileDialog.Filter = YSUtil_GetHelpForControl(m_langStrings, "96")
        myFileDialog.InitialDirectory = YSUtil_GetAppDataFolder(False)
        myFileDialog.Title = YSUtil_GetHelpForControl(m_langStrings, "107")
        If myFileDialog.ShowDialog() = DialogResult.OK Then

            Dim appDataFolder As String
            appDataFolder = YSUtil_GetAppDataFolder(False)
            ' Both target folders are created before extraction so entries can be written directly
            ' into them.
            If (My.Computer.FileSystem.DirectoryExists(appDataFolder) = False) Then
                My.Computer.FileSystem.CreateDirectory(appDataFolder)
            End If
            Dim scheduledRecurringEmailProFolder As String
            scheduledRecurringEmailProFolder = YSUtil_GetAppDataFolder(False)
            scheduledRecurringEmailProFolder = scheduledRecurringEmailProFolder + "Schedule Recurring Email Pro"
            If (My.Computer.FileSystem.DirectoryExists(scheduledRecurringEmailProFolder) = False) Then
                My.Computer.FileSystem.CreateDirectory(scheduledRecurringEmailProFolder)
            End If
            Dim zipFileName As String = myFileDialog.FileName
            Dim zipFile As C1ZipFile
            zipFile = New C1.C1Zip.C1ZipFile
            zipFile.Open(zipFileName)

            Dim i As Integer
            For i = 0 To zipFile.Entries.Count - 1
                Dim entry As C1.C1Zip.C1ZipEntry = zipFile.Entries(i)
                Dim extractPathString As String
                Dim intermediateFolder As String
                intermediateFolder = Path.GetDirectoryName(entry.FileName)
                ' Entries with a folder part are placed under the data folder, while entries
                ' without one go to the root of the app data folder.
                If intermediateFolder.Length <> 0 Then
                    Dim pureFileName As String
                    pureFileName = Path.GetFileName(entry.FileName)
                    ' Example: an entry Sub\a.msg goes to <data folder>\Sub\a.msg. A name whose
                    ' folder part climbs out with .. resolves outside the data folder and is
                    ' skipped.
                    extractPathString = scheduledRecurringEmailProFolder + "\" + intermediateFolder + "\" + pureFileName
                    ' The resolved path must stay inside the data folder. Entries that fail this
                    ' check are logged and left unextracted rather than written elsewhere.
                    If IsPathInsideFolder(scheduledRecurringEmailProFolder, extractPathString) Then
                        ' Now check if the folder exists...in this case scheduledRecurringEmailPro foldr
                        If (My.Computer.FileSystem.DirectoryExists(scheduledRecurringEmailProFolder + "\" + intermediateFolder + "\") = False) Then
                            My.Computer.FileSystem.CreateDirectory(scheduledRecurringEmailProFolder + "\" + intermediateFolder + "\")
                        End If
                        If My.Computer.FileSystem.FileExists(extractPathString) Then
                            My.Computer.FileSystem.DeleteFile(extractPathString, _
                                    Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                    Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
                        End If
                        entry.Extract(extractPathString)
                    Else
                        Call WriteToLog("btnRestore.Click", "Skipped entry outside the restore folder: " & entry.FileName)
                    End If
                Else
                    ' Not concerned about a folder
                    Dim pureFileName As String
                    pureFileName = Path.GetFileName(entry.FileName)
                    ' Top-level entries, such as the settings XML, land directly in the app data
                    ' folder, which is where the settings file sits by default.
                    extractPathString = appDataFolder & pureFileName
                    If My.Computer.FileSystem.FileExists(extractPathString) Then
                        My.Computer.FileSystem.DeleteFile(extractPathString, _
                                Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
                    End If
                    entry.Extract(extractPathString)
                End If
                entry = Nothing
            Next
            zipFile.Close()
            zipFile = Nothing

            'Now check the file paths in the xml file. Because of the move of scheduled_recurrent_email_xls 
            'folder to schedule recurring email pro folder in appdata, the file paths may contain old path
            Dim scheduledEmails As CScheduledEmails
            Dim scheduledEmail As CScheduledEmail
            scheduledEmails = New CScheduledEmails
            Dim counter As Integer
            If scheduledEmails.Load() = True Then
                Call WriteToLog("btnRestore.Click", "Updating XML to folder '" & appDataFolder & "'")
                Dim bChanged As Boolean
                bChanged = False
                For counter = 0 To scheduledEmails.Count - 1
                    scheduledEmail = scheduledEmails.Item(counter)
                    ' Only templates that are missing after the restore are repointed, to a file
                    ' of the same name in the app data folder; for example, a missing
                    ' C:\Old\Invite.msg becomes <app data folder>\Invite.msg.
                    If (My.Computer.FileSystem.FileExists(scheduledEmail.TemplateFilePath) = False) Then
                        scheduledEmail.TemplateFilePath = appDataFolder & Path.GetFileName(scheduledEmail.TemplateFilePath)

                        bChanged = True
                    End If
                    scheduledEmail = Nothing
                Next
                ' The list is saved only if at least one path was changed.
                If bChanged = True Then
                    scheduledEmails.Save()
                    Call WriteToLog("btnRestore.Click", "Saved new ScheduledEmailsPro.xml")
                End If
            End If
            ' Finally tell the user
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, "108") & zipFileName, , _
                    "Schedule Recurring Email Pro")

            myFileDialog = Nothing

            ' Fill the Grid
            Call FillGrid()

        End If
        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , _
            "RecurringEmailPro.Restore")
    End Sub

    ''' <summary>
    ''' Both paths are normalized with GetFullPath, and the base is given exactly one trailing
    ''' separator. This way C:\Data\x matches but C:\Data2\x and C:\Data itself do not. The
    ''' comparison ignores case.
    ''' </summary>
    Private Function IsPathInsideFolder(ByVal baseFolder As String, ByVal candidatePath As String) As Boolean
        Dim baseFull As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim candidateFull As String = Path.GetFullPath(candidatePath)
        Return candidateFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Resolves the template path referenced in an appointment body. If the file exists in
    ''' msgFolderPath, that path is returned. If it exists elsewhere, it is copied into the app data
    ''' folder unless it is already there. If it is missing, the same file name is tried in
    ''' msgFolderPath and copied if found. Otherwise an empty string is returned. On error, the
    ''' empty string is returned as well.
    ''' </summary>
    Private Function GetEmailTemplatePath(ByVal msgFolderPath As String, ByVal olApptFileName As String, ByVal olApptBody As String, ByVal replaceWanted As Boolean) As String

        On Error GoTo ErrHandler
        Dim re As String : re = ""
        Dim appDataFolder, myTemplateFilePath, myFolderPath, templateFilePathInFile As String
        Dim actualCopyFile As String
        Dim lastLine As Integer

        Call WriteToLog("GetEmailTemplatePath", "msgFolderPath: " & msgFolderPath)
        Call WriteToLog("GetEmailTemplatePath", "olApptFileName: " & olApptFileName)
        Call WriteToLog("GetEmailTemplatePath", "olApptBody: " & olApptBody)
        lastLine = 2
        myTemplateFilePath = ConversionRoutines.GetTemplateFilePath(olApptBody)
        Call WriteToLog("GetEmailTemplatePath", "myTemplateFilePath: " & myTemplateFilePath)
        If My.Computer.FileSystem.FileExists(myTemplateFilePath) = True Then
            myFolderPath = Path.GetDirectoryName(myTemplateFilePath)
            Call WriteToLog("GetEmailTemplatePath", "myFolderPath: " & myFolderPath)

            If myFolderPath <> msgFolderPath Then
                lastLine = 4
                appDataFolder = YSUtil_GetAppDataFolder(False)
                ' Path.GetDirectoryName on a folder path ending in a separator returns that same
                ' folder without the separator. Elsewhere in the class this folder is joined
                ' directly to file names, so it is expected to end with one.
                appDataFolder = Path.GetDirectoryName(appDataFolder)

                templateFilePathInFile = Path.GetDirectoryName(myTemplateFilePath)

                ' This is a plain string comparison, so a difference only in letter case still
                ' counts as a different folder and causes a copy.
                If Not templateFilePathInFile = appDataFolder Then
                    ' Without replaceWanted, an existing file is never overwritten: a free name is
                    ' chosen first. With it, the copy overwrites any file of the same name.
                    If Not replaceWanted Then
                        actualCopyFile = GetUniqueTemplateFilename(appDataFolder & Path.DirectorySeparatorChar & Path.GetFileName(myTemplateFilePath))
                        Call WriteToLog("GetEmailTemplatePath", "Copying to unique file " & actualCopyFile)
                    Else
                        actualCopyFile = appDataFolder & Path.DirectorySeparatorChar & Path.GetFileName(myTemplateFilePath)
                        Call WriteToLog("GetEmailTemplatePath", "Copying to folder " & actualCopyFile)

                    End If
                    My.Computer.FileSystem.CopyFile(myTemplateFilePath, actualCopyFile, True)

                Else
                    Call WriteToLog("GetEmailTemplatePath", "Already found: " & myTemplateFilePath)
                    actualCopyFile = myTemplateFilePath
                End If
                Return actualCopyFile
            Else
                lastLine = 6
                Return myTemplateFilePath
            End If
        Else
            lastLine = 8
            ' msgFolderPath is joined to the file name directly, so it must already end with a
            ' separator.
            templateFilePathInFile = msgFolderPath & Path.GetFileName(myTemplateFilePath)
            Call WriteToLog("GetEmailTemplatePath", "Checking " & templateFilePathInFile)

            If My.Computer.FileSystem.FileExists(templateFilePathInFile) Then
                lastLine = 10
                appDataFolder = YSUtil_GetAppDataFolder(False)
                appDataFolder = Path.GetDirectoryName(appDataFolder)
                Call WriteToLog("GetEmailTemplatePath", "It exists; copying to " & appDataFolder)
                If Not replaceWanted Then
                    actualCopyFile = GetUniqueTemplateFilename(appDataFolder & Path.DirectorySeparatorChar & Path.GetFileName(myTemplateFilePath))
                    Call WriteToLog("GetEmailTemplatePath", "Copying to unique file " & actualCopyFile)
                Else
                    actualCopyFile = appDataFolder & Path.DirectorySeparatorChar & Path.GetFileName(myTemplateFilePath)
                    Call WriteToLog("GetEmailTemplatePath", "Copying to folder " & actualCopyFile)
                End If
                My.Computer.FileSystem.CopyFile(templateFilePathInFile, actualCopyFile, True)
                Return actualCopyFile
            Else
                Return re
            End If
        End If
ErrHandler:
        YSUtil_MsgBox("Error occurred at " & CStr(lastLine) & ".  Reason: " & Err.Description, vbOKOnly, "RecurringEmailPro.GetEmailTemplatePath")
        Return re
    End Function
    ''' <summary>
    ''' Returns the candidate unchanged if no file exists there. Otherwise it tries Template-1.msg,
    ''' Template-2.msg and so on in the same folder until one is free, whatever the original name
    ''' and extension. For example, if Invite.msg and Template-1.msg both exist, Template-2.msg is
    ''' returned.
    ''' </summary>
    Private Function GetUniqueTemplateFilename(ByVal candidateFullPathName As String) As String
        On Error GoTo ErrHandler

        Dim re As String = candidateFullPathName
        Dim fileName As String

        Dim folderName = Path.GetDirectoryName(candidateFullPathName)
        Dim counter As Integer = 1
        While File.Exists(re)
            fileName = "Template-" & CStr(counter) & ".msg"
            re = folderName & Path.DirectorySeparatorChar & fileName
            counter = counter + 1
        End While
        Return re
ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "RecurringEmailPro.GetUniqueTemplateFilename")
        Return candidateFullPathName
    End Function

    ''' <summary>
    ''' Clears the error text and pushes empty help to the host, so the status area is reset.
    ''' </summary>
    Private Sub RefreshErrorState()

        m_errorState = ""
        Call HandleMouseMove("")    'ensure that the statusHandler is refreshed
    End Sub

    ''' <summary>
    ''' An empty name clears the remembered control and always sends empty help. A non-empty name
    ''' sends its help from m_helpTexts only when it differs from the last control, so moving within
    ''' one button calls the host once. Nothing is sent while there is no host.
    ''' </summary>
    Private Sub HandleMouseMove(ByRef theControlName As String)
        Dim hotHelp As String

        hotHelp = ""
        If Not m_host Is Nothing Then
            If theControlName = "" Then
                m_lastHotHelp = ""
                Call m_host.SetHotHelp(hotHelp, m_errorState)
            ElseIf m_lastHotHelp <> theControlName Then
                m_lastHotHelp = theControlName

                hotHelp = YSUtil_GetHelpForControl(m_helpTexts, theControlName)

                Call m_host.SetHotHelp(hotHelp, m_errorState)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets every caption from the language table by id, so it must run after the strings have been
    ''' loaded.
    ''' </summary>
    Private Sub SetControlsWithLocalStrings()

        cmdEmailEdit.Text = YSUtil_GetHelpForControl(m_langStrings, "1")
        cmdEmailDelete.Text = YSUtil_GetHelpForControl(m_langStrings, "3")
        cmdEmailAdd.Text = YSUtil_GetHelpForControl(m_langStrings, "5")
        vsIndexTab1.Text = YSUtil_GetHelpForControl(m_langStrings, "21")
        C1DockingTabPage2.Text = YSUtil_GetHelpForControl(m_langStrings, "116")
        cmdTestButton.Text = YSUtil_GetHelpForControl(m_langStrings, "117")
        grpTimerControl.Text = YSUtil_GetHelpForControl(m_langStrings, "118")
        grpBackupAndRestore.Text = YSUtil_GetHelpForControl(m_langStrings, "119")
        chkTimerEnabled.Text = YSUtil_GetHelpForControl(m_langStrings, "121")
        lblTimerGranularity.Text = YSUtil_GetHelpForControl(m_langStrings, "122")
        lblTimerGranularityUnits.Text = YSUtil_GetHelpForControl(m_langStrings, "123")
        lblInstructionsBackup.Text = YSUtil_GetHelpForControl(m_langStrings, "124")
        btnBackup.Text = YSUtil_GetHelpForControl(m_langStrings, "125")
        lblInstructionsRestore.Text = YSUtil_GetHelpForControl(m_langStrings, "126")
        btnRestore.Text = YSUtil_GetHelpForControl(m_langStrings, "127")
        chkDoNotPrompt.Text = YSUtil_GetHelpForControl(m_langStrings, "179")
        lblSendLateEmail.Text = YSUtil_GetHelpForControl(m_langStrings, "180")
    End Sub

    ''' <summary>
    ''' Builds a new dictionary on each call. The keys are control Names, which must match the names
    ''' the mouse-move handlers pass to HandleMouseMove.
    ''' </summary>
    Private Sub LoadHelpText()
        ' The keys in m_helpTexts are the control names.
        m_helpTexts = New Dictionary(Of String, String)
        m_helpTexts.Add(cmdEmailEdit.Name, YSUtil_GetHelpForControl(m_langStrings, "0"))
        m_helpTexts.Add(cmdEmailDelete.Name, YSUtil_GetHelpForControl(m_langStrings, "2"))
        m_helpTexts.Add(cmdEmailAdd.Name, YSUtil_GetHelpForControl(m_langStrings, "4"))
        m_helpTexts.Add(grdScheduledEmail.Name, YSUtil_GetHelpForControl(m_langStrings, "6"))
    End Sub


    Private Sub cmdEmailEdit_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles cmdEmailEdit.MouseMove
        Call HandleMouseMove(cmdEmailEdit.Name)
    End Sub

    Private Sub cmdEmailDelete_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles cmdEmailDelete.MouseMove
        Call HandleMouseMove(cmdEmailDelete.Name)
    End Sub

    Private Sub cmdEmailAdd_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles cmdEmailAdd.MouseMove
        Call HandleMouseMove(cmdEmailAdd.Name)
    End Sub

    Private Sub grdScheduledEmail_MouseMove(sender As Object, e As MouseEventArgs) Handles grdScheduledEmail.MouseMove
        Call HandleMouseMove(grdScheduledEmail.Name)
    End Sub
    Private Sub chkDoNotPrompt_CheckedChanged(sender As Object, e As EventArgs) Handles chkDoNotPrompt.CheckedChanged
        Call SetDirty()
    End Sub
    Private Sub cboLateEmailSendOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLateEmailSendOptions.SelectedIndexChanged
        Call SetDirty()
    End Sub
    Private Sub chkPromptForBackup_CheckedChanged(sender As Object, e As EventArgs) Handles chkPromptForBackup.CheckedChanged
        Call SetDirty()
    End Sub
    ''' <summary>
    ''' Reads the inspector's current item and releases that reference straight away; no other state
    ''' is touched.
    ''' </summary>
    Private Sub m_insp_Activate()
        Dim obj As Object
        ' Get a reference to the associated item.
        obj = m_insp.CurrentItem

        ' Clean up.
        obj = Nothing
    End Sub
    Private Sub m_insp_Deactivate()
        Dim obj As Object
        ' Get a reference to the associated item.
        obj = m_insp.CurrentItem

        ' Clean up.
        obj = Nothing
    End Sub
    ''' <summary>
    ''' Releases the inspector reference held in m_insp.
    ''' </summary>
    Private Sub m_insp_Close()
        m_insp = Nothing
    End Sub

End Class
