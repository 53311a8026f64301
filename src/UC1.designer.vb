<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<System.Runtime.InteropServices.ProgId("UC1_NET.UC1")>
Partial Class UC1
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC1))
        Me.C1DockingTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.vsIndexTab1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdTestButton = New C1.Win.C1Input.C1Button()
        Me.grdScheduledEmail = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmdEmailDelete = New C1.Win.C1Input.C1Button()
        Me.cmdEmailEdit = New C1.Win.C1Input.C1Button()
        Me.cmdEmailAdd = New C1.Win.C1Input.C1Button()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.grpTimerControl = New System.Windows.Forms.GroupBox()
        Me.chkTimerEnabled = New System.Windows.Forms.CheckBox()
        Me.lblTimerGranularityUnits = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtTimerGranularity = New System.Windows.Forms.TextBox()
        Me.lblTimerGranularity = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.grpBackupAndRestore = New System.Windows.Forms.GroupBox()
        Me.chkPromptForBackup = New System.Windows.Forms.CheckBox()
        Me.btnRestore = New C1.Win.C1Input.C1Button()
        Me.lblInstructionsRestore = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.btnBackup = New C1.Win.C1Input.C1Button()
        Me.lblInstructionsBackup = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.grpLateEmailHandling = New System.Windows.Forms.GroupBox()
        Me.lblSendLateEmail = New System.Windows.Forms.Label()
        Me.cboLateEmailSendOptions = New System.Windows.Forms.ComboBox()
        Me.chkDoNotPrompt = New System.Windows.Forms.CheckBox()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab1.SuspendLayout()
        Me.vsIndexTab1.SuspendLayout()
        CType(Me.cmdTestButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdScheduledEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdEmailDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdEmailEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdEmailAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        Me.grpTimerControl.SuspendLayout()
        Me.grpBackupAndRestore.SuspendLayout()
        CType(Me.btnRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLateEmailHandling.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1DockingTab1
        '
        Me.C1DockingTab1.Controls.Add(Me.vsIndexTab1)
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.C1DockingTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1DockingTab1.Location = New System.Drawing.Point(0, 0)
        Me.C1DockingTab1.Name = "C1DockingTab1"
        Me.C1DockingTab1.SelectedIndex = 1
        Me.C1DockingTab1.Size = New System.Drawing.Size(480, 400)
        Me.C1DockingTab1.TabIndex = 0
        Me.C1DockingTab1.TabsSpacing = 5
        Me.C1DockingTab1.TabStyle = CType(4, C1.Win.C1Command.TabStyleEnum)
        Me.C1DockingTab1.TabTextAlignment = System.Drawing.StringAlignment.Near
        Me.C1DockingTab1.VisualStyle = CType(5, C1.Win.C1Command.VisualStyle)
        Me.C1DockingTab1.VisualStyleBase = CType(5, C1.Win.C1Command.VisualStyle)
        '
        'vsIndexTab1
        '
        Me.vsIndexTab1.Controls.Add(Me.cmdTestButton)
        Me.vsIndexTab1.Controls.Add(Me.grdScheduledEmail)
        Me.vsIndexTab1.Controls.Add(Me.cmdEmailDelete)
        Me.vsIndexTab1.Controls.Add(Me.cmdEmailEdit)
        Me.vsIndexTab1.Controls.Add(Me.cmdEmailAdd)
        Me.vsIndexTab1.Location = New System.Drawing.Point(1, 24)
        Me.vsIndexTab1.Name = "vsIndexTab1"
        Me.vsIndexTab1.Size = New System.Drawing.Size(478, 375)
        Me.vsIndexTab1.TabIndex = 0
        Me.vsIndexTab1.Text = "&Configure Recurring Emails"
        '
        'cmdTestButton
        '
        Me.cmdTestButton.Location = New System.Drawing.Point(12, 308)
        Me.cmdTestButton.Name = "cmdTestButton"
        Me.cmdTestButton.Size = New System.Drawing.Size(120, 22)
        Me.cmdTestButton.TabIndex = 8
        Me.cmdTestButton.Text = "Send Test Now"
        Me.cmdTestButton.UseVisualStyleBackColor = True
        Me.cmdTestButton.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'grdScheduledEmail
        '
        Me.grdScheduledEmail.AllowEditing = False
        Me.grdScheduledEmail.ColumnInfo = "3,0,0,0,0,85,Columns:"
        Me.grdScheduledEmail.ColumnPickerInfo.SearchMode = CType(0, C1.Win.C1FlexGrid.ColumnPickerSearchMode)
        Me.grdScheduledEmail.ColumnPickerInfo.ShowColumnMenuItem = False
        Me.grdScheduledEmail.ColumnPickerInfo.ShowToolButton = False
        Me.grdScheduledEmail.ExtendLastCol = True
        Me.grdScheduledEmail.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.grdScheduledEmail.Location = New System.Drawing.Point(12, 18)
        Me.grdScheduledEmail.Name = "grdScheduledEmail"
        Me.grdScheduledEmail.Rows.DefaultSize = 17
        Me.grdScheduledEmail.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.grdScheduledEmail.Size = New System.Drawing.Size(443, 282)
        Me.grdScheduledEmail.StyleInfo = resources.GetString("grdScheduledEmail.StyleInfo")
        Me.grdScheduledEmail.TabIndex = 4
        Me.grdScheduledEmail.UseCompatibleTextRendering = False
        Me.grdScheduledEmail.VisualStyle = CType(2, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdEmailDelete
        '
        Me.cmdEmailDelete.Location = New System.Drawing.Point(373, 307)
        Me.cmdEmailDelete.Name = "cmdEmailDelete"
        Me.cmdEmailDelete.Size = New System.Drawing.Size(81, 22)
        Me.cmdEmailDelete.TabIndex = 3
        Me.cmdEmailDelete.Text = "&Delete"
        Me.cmdEmailDelete.UseVisualStyleBackColor = True
        '
        'cmdEmailEdit
        '
        Me.cmdEmailEdit.Location = New System.Drawing.Point(282, 307)
        Me.cmdEmailEdit.Name = "cmdEmailEdit"
        Me.cmdEmailEdit.Size = New System.Drawing.Size(81, 22)
        Me.cmdEmailEdit.TabIndex = 2
        Me.cmdEmailEdit.Text = "&Edit"
        Me.cmdEmailEdit.UseVisualStyleBackColor = True
        '
        'cmdEmailAdd
        '
        Me.cmdEmailAdd.Location = New System.Drawing.Point(191, 307)
        Me.cmdEmailAdd.Name = "cmdEmailAdd"
        Me.cmdEmailAdd.Size = New System.Drawing.Size(81, 22)
        Me.cmdEmailAdd.TabIndex = 1
        Me.cmdEmailAdd.Text = "&Add"
        Me.cmdEmailAdd.UseVisualStyleBackColor = True
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.Controls.Add(Me.grpTimerControl)
        Me.C1DockingTabPage2.Controls.Add(Me.grpBackupAndRestore)
        Me.C1DockingTabPage2.Controls.Add(Me.grpLateEmailHandling)
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(478, 375)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "&Settings"
        '
        'grpTimerControl
        '
        Me.grpTimerControl.Controls.Add(Me.txtTimerGranularity)
        Me.grpTimerControl.Controls.Add(Me.chkTimerEnabled)
        Me.grpTimerControl.Controls.Add(Me.lblTimerGranularityUnits)
        Me.grpTimerControl.Controls.Add(Me.lblTimerGranularity)
        Me.grpTimerControl.ForeColor = System.Drawing.Color.Black
        Me.grpTimerControl.Location = New System.Drawing.Point(9, 6)
        Me.grpTimerControl.Name = "grpTimerControl"
        Me.grpTimerControl.Size = New System.Drawing.Size(446, 51)
        Me.grpTimerControl.TabIndex = 3
        Me.grpTimerControl.TabStop = False
        Me.grpTimerControl.Text = "Timer Control"
        '
        'chkTimerEnabled
        '
        Me.chkTimerEnabled.AutoSize = True
        Me.chkTimerEnabled.Location = New System.Drawing.Point(13, 21)
        Me.chkTimerEnabled.Name = "chkTimerEnabled"
        Me.chkTimerEnabled.Size = New System.Drawing.Size(100, 17)
        Me.chkTimerEnabled.TabIndex = 3
        Me.chkTimerEnabled.Text = "Timer is running"
        Me.chkTimerEnabled.UseVisualStyleBackColor = True
        '
        'lblTimerGranularityUnits
        '
        Me.lblTimerGranularityUnits.Location = New System.Drawing.Point(339, 15)
        Me.lblTimerGranularityUnits.Name = "lblTimerGranularityUnits"
        Me.lblTimerGranularityUnits.Size = New System.Drawing.Size(65, 22)
        Me.lblTimerGranularityUnits.TabIndex = 2
        Me.lblTimerGranularityUnits.Text = "minutes"
        Me.lblTimerGranularityUnits.UseMnemonic = True
        '
        'txtTimerGranularity
        '
        Me.txtTimerGranularity.Location = New System.Drawing.Point(309, 15)
        Me.txtTimerGranularity.Name = "txtTimerGranularity"
        Me.txtTimerGranularity.Size = New System.Drawing.Size(24, 20)
        Me.txtTimerGranularity.TabIndex = 1
        Me.txtTimerGranularity.Text = "15"
        '
        'lblTimerGranularity
        '
        Me.lblTimerGranularity.Location = New System.Drawing.Point(143, 16)
        Me.lblTimerGranularity.Name = "lblTimerGranularity"
        Me.lblTimerGranularity.Size = New System.Drawing.Size(169, 22)
        Me.lblTimerGranularity.TabIndex = 0
        Me.lblTimerGranularity.Text = "Check for scheduled emails every"
        Me.lblTimerGranularity.UseMnemonic = True
        '
        'grpBackupAndRestore
        '
        Me.grpBackupAndRestore.Controls.Add(Me.chkPromptForBackup)
        Me.grpBackupAndRestore.Controls.Add(Me.btnRestore)
        Me.grpBackupAndRestore.Controls.Add(Me.lblInstructionsRestore)
        Me.grpBackupAndRestore.Controls.Add(Me.btnBackup)
        Me.grpBackupAndRestore.Controls.Add(Me.lblInstructionsBackup)
        Me.grpBackupAndRestore.ForeColor = System.Drawing.Color.Black
        Me.grpBackupAndRestore.Location = New System.Drawing.Point(9, 121)
        Me.grpBackupAndRestore.Name = "grpBackupAndRestore"
        Me.grpBackupAndRestore.Size = New System.Drawing.Size(446, 119)
        Me.grpBackupAndRestore.TabIndex = 2
        Me.grpBackupAndRestore.TabStop = False
        Me.grpBackupAndRestore.Text = "Backup and Restore"
        '
        'chkPromptForBackup
        '
        Me.chkPromptForBackup.AutoSize = True
        Me.chkPromptForBackup.Location = New System.Drawing.Point(121, 42)
        Me.chkPromptForBackup.Name = "chkPromptForBackup"
        Me.chkPromptForBackup.Size = New System.Drawing.Size(221, 17)
        Me.chkPromptForBackup.TabIndex = 8
        Me.chkPromptForBackup.Text = "Prompt to create a backup every 30 days"
        Me.chkPromptForBackup.UseVisualStyleBackColor = True
        '
        'btnRestore
        '
        Me.btnRestore.Image = CType(resources.GetObject("btnRestore.Image"), System.Drawing.Image)
        Me.btnRestore.Location = New System.Drawing.Point(10, 87)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(94, 22)
        Me.btnRestore.TabIndex = 2
        Me.btnRestore.Text = "&Restore..."
        Me.btnRestore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRestore.UseVisualStyleBackColor = True
        Me.btnRestore.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'lblInstructionsRestore
        '
        Me.lblInstructionsRestore.ForeColor = System.Drawing.Color.Black
        Me.lblInstructionsRestore.Location = New System.Drawing.Point(10, 68)
        Me.lblInstructionsRestore.Name = "lblInstructionsRestore"
        Me.lblInstructionsRestore.Size = New System.Drawing.Size(426, 24)
        Me.lblInstructionsRestore.TabIndex = 1
        Me.lblInstructionsRestore.Text = "Click the Restore button to load all your scheduled emails from a zip file."
        Me.lblInstructionsRestore.UseMnemonic = True
        '
        'btnBackup
        '
        Me.btnBackup.Image = CType(resources.GetObject("btnBackup.Image"), System.Drawing.Image)
        Me.btnBackup.Location = New System.Drawing.Point(10, 37)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(94, 22)
        Me.btnBackup.TabIndex = 0
        Me.btnBackup.Text = "&Backup..."
        Me.btnBackup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBackup.UseVisualStyleBackColor = True
        Me.btnBackup.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'lblInstructionsBackup
        '
        Me.lblInstructionsBackup.ForeColor = System.Drawing.Color.Black
        Me.lblInstructionsBackup.Location = New System.Drawing.Point(10, 18)
        Me.lblInstructionsBackup.Name = "lblInstructionsBackup"
        Me.lblInstructionsBackup.Size = New System.Drawing.Size(426, 24)
        Me.lblInstructionsBackup.TabIndex = 0
        Me.lblInstructionsBackup.Text = "Click the Backup button to save all your scheduled emails to a single zip file."
        Me.lblInstructionsBackup.UseMnemonic = True
        '
        'grpLateEmailHandling
        '
        Me.grpLateEmailHandling.Controls.Add(Me.lblSendLateEmail)
        Me.grpLateEmailHandling.Controls.Add(Me.cboLateEmailSendOptions)
        Me.grpLateEmailHandling.Controls.Add(Me.chkDoNotPrompt)
        Me.grpLateEmailHandling.ForeColor = System.Drawing.Color.Black
        Me.grpLateEmailHandling.Location = New System.Drawing.Point(9, 63)
        Me.grpLateEmailHandling.Name = "grpLateEmailHandling"
        Me.grpLateEmailHandling.Size = New System.Drawing.Size(446, 52)
        Me.grpLateEmailHandling.TabIndex = 5
        Me.grpLateEmailHandling.TabStop = False
        Me.grpLateEmailHandling.Text = "Late Email Handling"
        '
        'lblSendLateEmail
        '
        Me.lblSendLateEmail.AutoSize = True
        Me.lblSendLateEmail.Location = New System.Drawing.Point(247, 26)
        Me.lblSendLateEmail.Name = "lblSendLateEmail"
        Me.lblSendLateEmail.Size = New System.Drawing.Size(95, 13)
        Me.lblSendLateEmail.TabIndex = 9
        Me.lblSendLateEmail.Text = "send the late email"
        '
        'cboLateEmailSendOptions
        '
        Me.cboLateEmailSendOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLateEmailSendOptions.FormattingEnabled = True
        Me.cboLateEmailSendOptions.Items.AddRange(New Object() {"Always", "Never"})
        Me.cboLateEmailSendOptions.Location = New System.Drawing.Point(154, 22)
        Me.cboLateEmailSendOptions.Name = "cboLateEmailSendOptions"
        Me.cboLateEmailSendOptions.Size = New System.Drawing.Size(80, 21)
        Me.cboLateEmailSendOptions.TabIndex = 8
        '
        'chkDoNotPrompt
        '
        Me.chkDoNotPrompt.AutoSize = True
        Me.chkDoNotPrompt.Location = New System.Drawing.Point(12, 24)
        Me.chkDoNotPrompt.Name = "chkDoNotPrompt"
        Me.chkDoNotPrompt.Size = New System.Drawing.Size(117, 17)
        Me.chkDoNotPrompt.TabIndex = 7
        Me.chkDoNotPrompt.Text = "Do Not Prompt and"
        Me.chkDoNotPrompt.UseVisualStyleBackColor = True
        '
        'UC1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.C1DockingTab1)
        Me.Name = "UC1"
        Me.Size = New System.Drawing.Size(480, 400)
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab1.ResumeLayout(False)
        Me.vsIndexTab1.ResumeLayout(False)
        CType(Me.cmdTestButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdScheduledEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdEmailDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdEmailEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdEmailAdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        Me.grpTimerControl.ResumeLayout(False)
        Me.grpTimerControl.PerformLayout()
        Me.grpBackupAndRestore.ResumeLayout(False)
        Me.grpBackupAndRestore.PerformLayout()
        CType(Me.btnRestore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLateEmailHandling.ResumeLayout(False)
        Me.grpLateEmailHandling.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents C1DockingTab1 As C1.Win.C1Command.C1DockingTab
    Friend WithEvents vsIndexTab1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1DockingTabPage2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdEmailAdd As C1.Win.C1Input.C1Button
    Friend WithEvents cmdEmailDelete As C1.Win.C1Input.C1Button
    Friend WithEvents cmdEmailEdit As C1.Win.C1Input.C1Button
    Friend WithEvents grdScheduledEmail As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdTestButton As C1.Win.C1Input.C1Button
    Friend WithEvents grpBackupAndRestore As System.Windows.Forms.GroupBox
    Friend WithEvents btnBackup As C1.Win.C1Input.C1Button
    Friend WithEvents lblInstructionsBackup As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents btnRestore As C1.Win.C1Input.C1Button
    Friend WithEvents lblInstructionsRestore As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents grpTimerControl As System.Windows.Forms.GroupBox
    Friend WithEvents chkTimerEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblTimerGranularityUnits As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents txtTimerGranularity As System.Windows.Forms.TextBox
    Friend WithEvents lblTimerGranularity As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents chkDoNotPrompt As System.Windows.Forms.CheckBox
    Friend WithEvents cboLateEmailSendOptions As System.Windows.Forms.ComboBox
    Friend WithEvents lblSendLateEmail As System.Windows.Forms.Label
    Friend WithEvents grpLateEmailHandling As System.Windows.Forms.GroupBox
    Friend WithEvents chkPromptForBackup As System.Windows.Forms.CheckBox

End Class
