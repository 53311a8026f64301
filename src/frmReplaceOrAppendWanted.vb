' A small modal dialog with three choices. Replace sets DialogResult.Yes, Append sets No and
' Cancel sets Cancel, and each closes the form so the caller can read the result. On Load it
' applies the theme, then fills its captions from the RecurringEmailPro language strings.
Imports ElnetoShared.CYSUtil

Public Class frmReplaceOrAppendWanted
    Private Sub cmdReplace_Click(sender As Object, e As EventArgs) Handles cmdReplace.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub cmdAppend_Click(sender As Object, e As EventArgs) Handles cmdAppend.Click
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Filled during Load and read by SetControlsWithLocalStrings to look up captions by numeric
    ''' key.
    ''' </summary>
    Private m_langStrings As Generic.Dictionary(Of String, String)

    Private Sub frmReplaceOrAppendWanted_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo LogError

        ' The language strings must be loaded before SetControlsWithLocalStrings runs, because it
        ' reads them.
        YSUtil_SetTheme(Me)
        YSUtil_LoadLanguageStrings(m_langStrings, "RecurringEmailPro")
        SetControlsWithLocalStrings()

        Exit Sub
LogError:
        YSUtil_MsgBox("Error occurred loading form.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmailPro.frmReplaceOrAppendWanted.Load")
    End Sub

    ''' <summary>
    ''' Each caption comes from the string table by key; the trailing comments give the text each
    ''' key is meant to show.
    ''' </summary>
    Private Sub SetControlsWithLocalStrings()
        Me.Text = YSUtil_GetHelpForControl(m_langStrings, "168")
        Me.GroupBox1.Text = YSUtil_GetHelpForControl(m_langStrings, "169") 'Restoring Scheduled Emails
        C1SuperLabel1.Text = YSUtil_GetHelpForControl(m_langStrings, "170")
        cmdReplace.Text = YSUtil_GetHelpForControl(m_langStrings, "171") 'Replace
        cmdAppend.Text = YSUtil_GetHelpForControl(m_langStrings, "172") 'Append
        cmdCancel.Text = YSUtil_GetHelpForControl(m_langStrings, "67") 'Cancel
    End Sub
End Class
