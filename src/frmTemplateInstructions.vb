''' <summary>
''' How a template is made, shown before Create Template opens a new message; "Do not show this
''' again" stores "1" under the ShowInstructions setting, which the editor reads.
''' </summary>
Friend Class frmTemplateInstructions
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkDoNotShowAgain As New CheckBox With {.Text = "Do not show this again", .AutoSize = True, .Location = New Point(12, 130)}
    Friend WithEvents cmdOk As New Button With {.Text = "&Ok", .DialogResult = DialogResult.OK, .Location = New Point(322, 126)}

    Public Sub New()
        Text = "Creating a Template"
        ClientSize = New Size(410, 160)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(New Label With {.Location = New Point(12, 12), .Size = New Size(386, 110), .Text =
            "A new email opens next. Write it as it should be sent: the recipients, the subject and the text." & vbCrLf & vbCrLf &
            "Close the email when it is done; it is saved as the template, and its subject names the schedule."})
        Controls.Add(chkDoNotShowAgain)
        Controls.Add(cmdOk)
        AcceptButton = cmdOk
        ElnetoShared.YSUtil_SetTheme(Me)
    End Sub

    Private Sub frmTemplateInstructions_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If chkDoNotShowAgain.Checked Then SaveSetting(ElnetoShared.YSUtil_GetAppTitle(), "RecurringEmailPro", "ShowInstructions", "1")
    End Sub
End Class
