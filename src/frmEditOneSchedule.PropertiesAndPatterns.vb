' Holds the Outlook application and the schedule being edited for the schedule editor form, and
' keeps the repeat-pattern checkboxes mutually exclusive. Assigning ScheduledEmail copies its
' name, account, data file path, template path and file list into form fields and logs the
' template path. When a pattern box becomes checked, its handler raises m_initializing while
' clearing the other boxes, then clears random last with the flag down so random's handler
' restores the date controls. Checking random instead disables and greys the start-time, end-date
' and occurrence controls.
Imports RecurrenceGenerator
Imports System.IO
Imports RecurringEmailPro


Partial Friend Class frmEditOneSchedule


    Inherits System.Windows.Forms.Form


    Public Event RefreshGrid As RefreshGridEventHandler
    Public Event AllDone As AllDoneEventHandler

    ''' <summary>
    ''' A plain pass-through to m_olApp with no checks, so a Nothing value is stored as is.
    ''' </summary>
    Public Property olApp As Microsoft.Office.Interop.Outlook.Application
        Get
            Return m_olApp
        End Get
        Set(value As Microsoft.Office.Interop.Outlook.Application)
            m_olApp = value
        End Set
    End Property

    Public Property ScheduledEmail As RecurringEmailProShared.CScheduledEmail
        Get
            Return m_EditScheduledEmail
        End Get
        Set(value As RecurringEmailProShared.CScheduledEmail)
            m_EditScheduledEmail = value
            ' Assigning Nothing stores it in m_EditScheduledEmail but leaves the earlier subject,
            ' account and paths in place, so those fields can still describe the previous
            ' schedule.
            If Not m_EditScheduledEmail Is Nothing Then
                With m_EditScheduledEmail
                    m_subject = .Name
                    m_sendUsingAccount = .SendUsingAccount
                    m_DataFilePath = .DataFilePath
                    m_templateFilePath = .TemplateFilePath
                    m_sreFileList = .SendTheseFiles

                    ' ==== traces =============================================================
                    Call RecurringEmailProShared.GlobalShared.WriteToLog("SetScheduledEmail", "Template path: " & m_templateFilePath)
                    ' ==== end traces =========================================================

                End With
            End If
        End Set
    End Property

    '-- Put only one radio button of occurence per appointment at a time
    Private Sub chkRepeatDaily_CheckedStateChanged(sender As Object, e As EventArgs) Handles chkRepeatDaily.CheckStateChanged
        '-- Check to ensure that only 1 radio checkbox is selected at a time
        If Not m_initializing Then
            ' Only the change to checked acts; unchecking daily clears nothing, so the form can
            ' end up with no pattern selected.
            If chkRepeatDaily.Checked Then
                ' Assigning Checked on the other boxes can raise their handlers. Setting this flag
                ' first makes those nested calls return at once, so they do not clear boxes again.
                ' Random is cleared after the flag is dropped, so its CheckedChanged handler
                ' enables the start-time and end-date controls again.
                m_initializing = True
                chkRepeatWeekly.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatYearly.Checked = False
                chkRepeatHourly.Checked = False
                m_initializing = False
                chkRepeatRandom.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the daily handler: checking monthly clears daily, weekly, yearly, hourly and
    ''' random.
    ''' </summary>
    Private Sub chkRepeatMonthly_CheckStateChanged(sender As Object, e As EventArgs) Handles chkRepeatMonthly.CheckStateChanged
        ' While another handler holds the flag, this handler returns at once, which stops the
        ' clearing from cascading.
        If Not m_initializing Then
            If chkRepeatMonthly.Checked Then
                m_initializing = True
                chkRepeatDaily.Checked = False
                chkRepeatWeekly.Checked = False
                chkRepeatYearly.Checked = False
                chkRepeatHourly.Checked = False
                m_initializing = False
                chkRepeatRandom.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Example: with daily checked, checking yearly sets the flag and clears daily, whose handler
    ''' returns at once. It then drops the flag and clears random, whose handler re-enables the date
    ''' controls.
    ''' </summary>
    Private Sub chkRepeatYearly_CheckedStateChanged(sender As Object, e As EventArgs) Handles chkRepeatYearly.CheckStateChanged
        If Not m_initializing Then
            If chkRepeatYearly.Checked Then
                m_initializing = True
                chkRepeatDaily.Checked = False
                chkRepeatWeekly.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatHourly.Checked = False
                m_initializing = False
                chkRepeatRandom.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Random is cleared last even when it is already unchecked; setting Checked to its current
    ''' value raises no event, so nothing is re-enabled in that case.
    ''' </summary>
    Private Sub chkRepeatHourly_CheckedStateChanged(sender As Object, e As EventArgs) Handles chkRepeatHourly.CheckStateChanged
        If Not m_initializing Then
            If chkRepeatHourly.Checked Then
                m_initializing = True
                chkRepeatDaily.Checked = False
                chkRepeatWeekly.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatYearly.Checked = False
                m_initializing = False
                chkRepeatRandom.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other pattern boxes, this is wired to CheckedChanged, and it acts on both
    ''' checking and unchecking.
    ''' </summary>
    Private Sub chkRepeatRandom_CheckedStateChanged(sender As Object, e As EventArgs) Handles chkRepeatRandom.CheckedChanged
        If Not m_initializing Then
            If chkRepeatRandom.Checked Then
                ' The flag stays up through the whole block, so the other handlers return at once
                ' while their boxes are cleared.
                m_initializing = True
                chkRepeatDaily.Checked = False
                chkRepeatWeekly.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatYearly.Checked = False
                chkRepeatHourly.Checked = False
                ' With random chosen, both frames, the three time and date pickers, all three end
                ' options and the occurrence box are disabled, and Label1, Label2 and Label3 turn
                ' light grey.
                Frame1.Enabled = False
                Label3.ForeColor = Drawing.Color.LightGray
                DTPicker3.Enabled = False
                Label1.ForeColor = Drawing.Color.LightGray
                DTPicker1.Enabled = False
                Frame3.Enabled = False
                optApptNoEndDate.Enabled = False
                optApptEndDate.Enabled = False
                optApptEndAfter.Enabled = False
                DTPicker2.Enabled = False
                txtApptOccurrences.Enabled = False
                Label2.ForeColor = Drawing.Color.LightGray
                m_initializing = False
            Else
                ' This branch runs when random is unchecked, by the user or by another pattern's
                ' handler, which clears random after dropping m_initializing.
                m_initializing = True
                ' Mirror of the disable block: the same controls become enabled and the labels
                ' black, whatever their state was before random was checked.
                Frame1.Enabled = True
                Label3.ForeColor = Drawing.Color.Black
                DTPicker3.Enabled = True
                Label1.ForeColor = Drawing.Color.Black
                DTPicker1.Enabled = True
                Frame3.Enabled = True
                optApptNoEndDate.Enabled = True
                optApptEndDate.Enabled = True
                optApptEndAfter.Enabled = True
                DTPicker2.Enabled = True
                txtApptOccurrences.Enabled = True
                Label2.ForeColor = Drawing.Color.Black
                m_initializing = False
            End If
        End If
    End Sub


End Class
