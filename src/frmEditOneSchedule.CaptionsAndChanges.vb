' Sets the form's captions from a language string table and reacts to edits of the schedule
' controls. Nearly every change handler ends in SetDirty, which enables the OK button only while
' m_initializing is False. Code that fills the controls must therefore hold that flag True, or
' loaded values would look like user edits. A few handlers also adjust related controls: typing an
' occurrence count selects the matching option button, checking data addresses turns on individual
' sending, and checking weekly repeat clears the other repeat kinds. Pressing Escape on the form
' runs the Cancel button's click handler.
Imports RecurringEmailPro
Imports ElnetoShared.SystemTools
Imports ElnetoInterfaceEngine
Imports ElnetoShared
Imports RecurrenceGenerator
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command
Imports C1.C1Zip
Imports RecurringEmailProProp.CSubstitutionList
Imports RecurringEmailProProp.CSubstitutionPair
Imports RecurringEmailProProp.CProcessingUtil
Imports RecurringEmailProProp.CButtonPictureAndLabel

Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills each control's Text by looking up a fixed string key in m_langStrings through
    ''' CYSUtil.YSUtil_GetHelpForControl. It needs m_langStrings loaded before it runs. Several keys
    ''' are shared by more than one control, so editing that one table entry changes every control
    ''' that uses it.
    ''' </summary>
    Private Sub SetControlsWithLocalStrings()

        ' The window title comes from the same table as the controls, so it changes with the
        ' loaded language too.
        Me.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "22")
        Frame5.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "23")
        cmdCreateTemplate.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "24")
        Frame1.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "26")
        Label3.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "27")
        Label1.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "28")
        Frame2.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "29")

        optDailyDay.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "33")
        lblDailyDay.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "34")
        optDailyWeekday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "35")
        lblWeeklyWeeksOn.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "36")
        chkWeekMonday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "37")
        chkWeekTuesday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "38")
        chkWeekWednesday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "39")
        chkWeekThursday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "40")
        chkWeekFriday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "41")
        chkWeekSaturday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "42")
        chkWeekSunday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "43")
        lblMonthlyRegen.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "44")
        lblMonthlyRegen2.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "45")
        optMonthWeekday.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "46")
        Label11.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "47")
        optMonthDay.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "48")
        Label10.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "49")
        optYearDate.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "51")
        Label12.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "52")
        optYearDay.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "53")
        Label13.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "54")
        Frame3.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "55")
        optApptNoEndDate.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "56")
        optApptEndDate.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "57")
        optApptEndAfter.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "58")
        Label2.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "59")
        chkSendFiles.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "61")
        cmdChooseFiles.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "62")
        chkSendFolder.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "63")
        cmdChooseFolder.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "64")
        chkDisplayBeforeSending.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "65")
        cmdOk.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "66")
        cmdCancel.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "67")

        ' Captions for the repeat tabs and their controls follow. The daily block above leaves
        ' lblWeeklyEvery and the tab pages themselves to this group.
        C1SuperLabel2.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "147")
        cmdChooseExistingTemplate.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "148")
        TabPageDaily.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "149")
        chkRepeatDaily.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "150")
        TabPageWeekly.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "151")
        chkRepeatWeekly.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "152")
        lblWeeklyEvery.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "153")
        TabPageMonthly.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "31")
        chkRepeatMonthly.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "154")
        lblMonthlyPlusMinus.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "155")
        ' Key "34" is also used by lblDailyDay and lblYearlyDays, so these three labels always
        ' show the same text.
        lblMonthlyDays.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "34")
        TabPageYearly.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "32")
        chkRepeatYearly.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "156")
        ' Key "155" is shared with lblMonthlyPlusMinus, so the monthly and yearly adjustment
        ' labels read alike.
        lblYearlyPlusMinus.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "155")
        lblYearlyDays.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "34")
        TabPageHourly.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "157")
        chkRepeatHourly.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "158")
        ' Key "44" is shared with lblMonthlyRegen, so the hourly and monthly lead-in labels show
        ' identical text.
        lblHourlyEmailOccursEvery.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "44")
        lblHourlyHours.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "159")
        TabPageRandom.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "160")
        chkRepeatRandom.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "161")
        lblRandomDates.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "162")
        lblRandomlyNewDate.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "163")
        ' The date and time labels on the random tab both use key "163" and show the same caption.
        lblRandomlyNewTime.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "163")
        cmdRandomAddDate.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "164")
        lblRandomInstructions.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "165")
        chkOnlySendIfExists.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "166")
        chkDeleteWanted.Text = CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "167")
    End Sub

    ''' <summary>
    ''' Editing the occurrence count implies the user wants the schedule to end after that many
    ''' occurrences, so the handler selects that option for them.
    ''' </summary>
    Private Sub txtApptOccurrences_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtApptOccurrences.TextChanged
        ' Setting this option raises optApptEndAfter_CheckedChanged when it was not already
        ' selected, which also calls SetDirty. The explicit call below covers the case where it
        ' was already selected.
        optApptEndAfter.Checked = True
        SetDirty()
    End Sub

    ''' <summary>
    ''' Typing a daily interval selects the every-N-days option rather than the weekday option, in
    ''' the same way the occurrence box picks its option.
    ''' </summary>
    Private Sub txtDailyOccurrence_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDailyOccurrence.TextChanged
        optDailyDay.Checked = True
        SetDirty()
    End Sub

    Private Sub txtWeekOccurrence_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWeekOccurrence.TextChanged
        SetDirty()
    End Sub

    ''' <summary>
    ''' Form-level key handling, so Escape cancels no matter which control has focus, provided the
    ''' form receives the key events.
    ''' </summary>
    Private Sub frmEditOneSchedule_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' Converts the typed character to its character code so it can be compared with the Keys
        ' enumeration, whose Escape value is 27, the same as the Escape character code.
        Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        If KeyAscii = Keys.Escape Then
            ' Reuses the Cancel button's click logic, passing cmdCancel as sender, so Escape and a
            ' click on Cancel behave the same.
            cmdCancel_Click(cmdCancel, New System.EventArgs())
        End If
        ' Writes the code back as a character. With no change in between, this leaves KeyChar as
        ' it was.
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A code of 0 marks the key as consumed, so the control never receives it. Nothing here
        ' sets 0, so only a NUL character typed in takes this path.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Marks the schedule as changed by enabling OK. It never disables OK, so once enabled it stays
    ''' enabled until other code resets it.
    ''' </summary>
    Private Sub SetDirty()

        ' While m_initializing is True, control events raised during loading leave the OK button
        ' untouched.
        If Not m_initializing Then cmdOk.Enabled = True

    End Sub

    Private Sub txtPerformSendReceiveEveryNMessagesdelay_TextChanged(sender As Object, e As EventArgs) Handles txtPerformSendReceiveEveryNMessagesdelay.TextChanged

        SetDirty()

    End Sub

    Private Sub chkOnlySendIfExists_CheckedChanged(sender As Object, e As EventArgs) Handles chkOnlySendIfExists.CheckedChanged

        SetDirty()

    End Sub

    Private Sub optApptNoEndDate_CheckedChanged(sender As Object, e As EventArgs) Handles optApptNoEndDate.CheckedChanged

        SetDirty()

    End Sub


    ''' <summary>
    ''' Date picker edits mark the form dirty like any other field. The same rule applies to the
    ''' random date and time pickers below.
    ''' </summary>
    Private Sub DTPicker3_ValueChanged(sender As Object, e As EventArgs) Handles DTPicker3.ValueChanged

        SetDirty()

    End Sub

    Private Sub DTPicker1_ValueChanged(sender As Object, e As EventArgs) Handles DTPicker1.ValueChanged


        SetDirty()

    End Sub


    Private Sub chkRepeatDaily_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeatDaily.CheckedChanged

        SetDirty()

    End Sub

    Private Sub dtpRandomDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpRandomDate.ValueChanged

        SetDirty()

    End Sub

    Private Sub dtpRandomTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpRandomTime.ValueChanged

        SetDirty()

    End Sub

    Private Sub chkRepeatHourly_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeatHourly.CheckedChanged

        SetDirty()

    End Sub

    Private Sub txtHourlyOccurrence_TextChanged(sender As Object, e As EventArgs) Handles txtHourlyOccurrence.TextChanged

        SetDirty()

    End Sub

    Private Sub chkRepeatYearly_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeatYearly.CheckedChanged

        SetDirty()

    End Sub

    Private Sub optYearDate_CheckedChanged(sender As Object, e As EventArgs) Handles optYearDate.CheckedChanged

        SetDirty()

    End Sub

    Private Sub optYearDay_CheckedChanged(sender As Object, e As EventArgs) Handles optYearDay.CheckedChanged

        SetDirty()

    End Sub


    Private Sub txtYearlyAdjustment_TextChanged(sender As Object, e As EventArgs) Handles txtYearlyAdjustment.TextChanged

        SetDirty()

    End Sub

    Private Sub chkRepeatMonthly_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeatMonthly.CheckedChanged

        SetDirty()

    End Sub

    Private Sub chkRepeatRandom_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeatRandom.CheckedChanged

        SetDirty()

    End Sub

    Private Sub txtMonthOccurrence_TextChanged(sender As Object, e As EventArgs) Handles txtMonthOccurrence.TextChanged

        SetDirty()

    End Sub

    Private Sub optMonthDay_CheckedChanged(sender As Object, e As EventArgs) Handles optMonthDay.CheckedChanged

        SetDirty()

    End Sub

    Private Sub optMonthWeekday_CheckedChanged(sender As Object, e As EventArgs) Handles optMonthWeekday.CheckedChanged

        SetDirty()

    End Sub


    Private Sub txtMonthlyAdjustment_TextChanged(sender As Object, e As EventArgs) Handles txtMonthlyAdjustment.TextChanged

        SetDirty()

    End Sub

    ''' <summary>
    ''' Checking weekly repeat clears the other repeat kinds, so only one repeat tab stays active.
    ''' Unchecking weekly leaves the others as they are.
    ''' </summary>
    Private Sub chkRepeatWeekly_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeatWeekly.CheckedChanged
        ' Same rule as the daily handler, applied to weekly.
        If Not m_initializing AndAlso chkRepeatWeekly.Checked Then
            ' Holding the flag True makes the cascaded CheckedChanged handlers of the boxes
            ' unchecked next skip their own SetDirty effect. Because those handlers do not touch
            ' chkRepeatWeekly, the cascade cannot re-enter this handler.
            m_initializing = True
            chkRepeatDaily.Checked = False
            chkRepeatMonthly.Checked = False
            chkRepeatYearly.Checked = False
            chkRepeatHourly.Checked = False
            ' The flag is restored to False here. That is its earlier value, since the guard above
            ' only passes when it was False.
            m_initializing = False
            ' This uncheck runs after the flag is cleared, so chkRepeatRandom's handler reaches
            ' SetDirty normally.
            chkRepeatRandom.Checked = False
        End If
        ' Runs for both checking and unchecking. It enables OK unless the form is still loading.
        SetDirty()

    End Sub

    Private Sub chkWeekMonday_CheckedChanged(sender As Object, e As EventArgs) Handles chkWeekMonday.CheckedChanged

        SetDirty()

    End Sub

    Private Sub chkWeekTuesday_CheckedChanged(sender As Object, e As EventArgs) Handles chkWeekTuesday.CheckedChanged

        SetDirty()

    End Sub

    Private Sub chkWeekWednesday_CheckedChanged(sender As Object, e As EventArgs) Handles chkWeekWednesday.CheckedChanged

        SetDirty()

    End Sub

    Private Sub chkWeekThursday_CheckedChanged(sender As Object, e As EventArgs) Handles chkWeekThursday.CheckedChanged

        SetDirty()

    End Sub

    Private Sub chkWeekFriday_CheckedChanged(sender As Object, e As EventArgs) Handles chkWeekFriday.CheckedChanged

        SetDirty()

    End Sub

    ''' <summary>
    ''' A click on the weekly tab page surface counts as a change, even when no field value differs.
    ''' </summary>
    Private Sub TabPageWeekly_Click(sender As Object, e As EventArgs) Handles TabPageWeekly.Click

        SetDirty()

    End Sub

    Private Sub chkWeekSunday_CheckedChanged(sender As Object, e As EventArgs) Handles chkWeekSunday.CheckedChanged

        SetDirty()

    End Sub

    Private Sub optDailyDay_CheckedChanged(sender As Object, e As EventArgs) Handles optDailyDay.CheckedChanged

        SetDirty()

    End Sub

    Private Sub optDailyWeekday_CheckedChanged(sender As Object, e As EventArgs) Handles optDailyWeekday.CheckedChanged

        SetDirty()

    End Sub


    Private Sub optApptEndDate_CheckedChanged(sender As Object, e As EventArgs) Handles optApptEndDate.CheckedChanged

        SetDirty()

    End Sub

    Private Sub optApptEndAfter_CheckedChanged(sender As Object, e As EventArgs) Handles optApptEndAfter.CheckedChanged

        SetDirty()

    End Sub

    ''' <summary>
    ''' The BCC option and address both mark the schedule dirty, so editing either one lets the user
    ''' save.
    ''' </summary>
    Private Sub chkBCCWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkBCCWanted.CheckedChanged

        SetDirty()

    End Sub

    Private Sub txtBCCAddress_TextChanged(sender As Object, e As EventArgs) Handles txtBCCAddress.TextChanged

        SetDirty()

    End Sub

    Private Sub txtPerformSendReceiveEveryNMessages_TextChanged(sender As Object, e As EventArgs) Handles txtPerformSendReceiveEveryNMessages.TextChanged

        SetDirty()

    End Sub

    ''' <summary>
    ''' Besides user clicks, this also fires when chkUseDataAddresses forces the box on.
    ''' </summary>
    Private Sub chkSendToIndividuallyRecipients_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendToIndividuallyRecipients.CheckedChanged

        SetDirty()

    End Sub

    Private Sub chkDisplayBeforeSending_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplayBeforeSending.CheckedChanged

        SetDirty()

    End Sub

    Private Sub chkDeleteWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteWanted.CheckedChanged

        SetDirty()

    End Sub

    Private Sub chkEnabledKeywordsWanted_CheckedChanged(sender As Object, e As EventArgs)

        SetDirty()

    End Sub

    ''' <summary>
    ''' Sending to addresses taken from data requires one message per recipient, so checking it
    ''' forces individual sending on. Unchecking it does not turn individual sending back off.
    ''' </summary>
    Private Sub chkUseDataAddresses_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseDataAddresses.CheckedChanged

        If chkUseDataAddresses.Checked Then
            ' Setting this raises chkSendToIndividuallyRecipients_CheckedChanged when the box
            ' changes, which also calls SetDirty.
            chkSendToIndividuallyRecipients.Checked = True
        End If
        SetDirty()

    End Sub

    ''' <summary>
    ''' Folder path edits and the send-folder checkbox both enable OK, in the same way as the
    ''' file-sending controls below.
    ''' </summary>
    Private Sub txtSendFolder_TextChanged(sender As Object, e As EventArgs) Handles txtSendFolder.TextChanged

        SetDirty()

    End Sub

    Private Sub chkSendFolder_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendFolder.CheckedChanged

        SetDirty()

    End Sub

    Private Sub txtSendFiles_TextChanged(sender As Object, e As EventArgs)

        SetDirty()

    End Sub

    ''' <summary>
    ''' Toggling file sending marks the schedule dirty whether or not any files have been chosen
    ''' yet.
    ''' </summary>
    Private Sub chkSendFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendFiles.CheckedChanged

        SetDirty()

    End Sub
End Class
