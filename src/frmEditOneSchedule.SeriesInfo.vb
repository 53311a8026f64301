' Turns the schedule form's recurrence controls into a series string produced by the
' RecurrenceGenerator library. GetSeriesInfo combines the picked day and time into one start
' moment, then chooses a repeat kind from the repeat check boxes. For that kind it builds the
' settings object that matches the chosen end rule and passes the pattern fields to GetValues. The
' resulting values yield the string that the function returns. When no repeat kind is checked, or
' a weekly pattern has no days ticked, the user sees a message and the result is an empty string.
Imports ElnetoShared

Imports RecurrenceGenerator
Imports System.Windows.Forms

Partial Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Numeric text boxes and the month-day combo are read with CInt, so non-numeric text raises an
    ''' exception instead of returning a result; the empty string is returned only for the two cases
    ''' that show a message.
    ''' </summary>
    Private Function GetSeriesInfo() As String

        Dim oDailyValues As RecurrenceGenerator.DailyRecurrenceSettings = Nothing
        Dim oWeeklValues As RecurrenceGenerator.WeeklyRecurrenceSettings = Nothing
        Dim oMonthValues As RecurrenceGenerator.MonthlyRecurrenceSettings = Nothing
        Dim oYearlValues As RecurrenceGenerator.YearlyRecurrenceSettings = Nothing
        Dim oRandoValues As RecurrenceGenerator.RandomRecurrenceSettings = Nothing
        Dim oHourlValues As RecurrenceGenerator.HourlyRecurrenceSettings = Nothing

        ' Modify starting date to include start time
        Dim dapptDate As Date = Me.DTPicker3.Value
        Dim dapptStartTime As Date = Me.DTPicker1.Value
        Dim dWhenTitleStarts As Date  'start date selected by the user and modified to their selected start time - used in all cases
        Dim dWhenTitleEnds As Date ' added to use for end date on screen if present

        ' Takes the date from DTPicker3 and the clock time from DTPicker1, so a picked day with a
        ' 14:30:15 time becomes that day at 14:30:15, and milliseconds are dropped; every settings
        ' constructor below receives this value.
        dWhenTitleStarts = New Date(dapptDate.Year, dapptDate.Month, dapptDate.Day, dapptStartTime.Hour, dapptStartTime.Minute, dapptStartTime.Second)
        ' The end moment is taken from DTPicker2 unchanged, time part included, and only the "end
        ' date" option uses it.
        dWhenTitleEnds = Me.DTPicker2.Value

        Dim oRecurrenceValues As RecurrenceGenerator.RecurrenceValues = Nothing

        ' The ElseIf chain lets the first checked box win, in the order daily, weekly, monthly,
        ' yearly, hourly, random, so at most one pattern is built even if several boxes are
        ' checked.
        If chkRepeatDaily.Checked = True Then

            ' Each branch picks its constructor from the end options: end date passes start and
            ' end, end after passes an occurrence count, and no end date passes only the start.
            If optApptEndDate.Checked = True Then
                oDailyValues = New RecurrenceGenerator.DailyRecurrenceSettings(dWhenTitleStarts, dWhenTitleEnds)
            ElseIf optApptEndAfter.Checked = True Then
                Dim intTermsAfter As Integer
                intTermsAfter = CInt(txtApptOccurrences.Text)
                oDailyValues = New RecurrenceGenerator.DailyRecurrenceSettings(dWhenTitleStarts, intTermsAfter)
            ElseIf optApptNoEndDate.Checked = True Then
                oDailyValues = New RecurrenceGenerator.DailyRecurrenceSettings(dWhenTitleStarts)
            End If

            If optDailyDay.Checked = True Then '"Every"
                Dim intDayValue As Integer = CInt(txtDailyOccurrence.Text)
                ' The text box value is the day interval, so 3 asks for every third day.
                oRecurrenceValues = oDailyValues.GetValues(intDayValue)

            Else ' - "Every weekday" else branch
                ' The weekday mode passes an interval of 1 together with the EveryWeekDay type
                ' rather than the text box value.
                oRecurrenceValues = oDailyValues.GetValues(1, RecurrenceGenerator.DailyRegenType.EveryWeekDay)

            End If

        ElseIf chkRepeatWeekly.Checked = True Then

            If optApptEndDate.Checked = True Then
                oWeeklValues = New RecurrenceGenerator.WeeklyRecurrenceSettings(dWhenTitleStarts, dWhenTitleEnds)
            ElseIf optApptEndAfter.Checked = True Then
                Dim intTermsAfter As Integer
                intTermsAfter = CInt(txtApptOccurrences.Text)
                oWeeklValues = New RecurrenceGenerator.WeeklyRecurrenceSettings(dWhenTitleStarts, intTermsAfter)
            ElseIf optApptNoEndDate.Checked = True Then
                oWeeklValues = New RecurrenceGenerator.WeeklyRecurrenceSettings(dWhenTitleStarts)
            End If

            ' The day flags are copied before the check below, which reads the check boxes again;
            ' with none ticked the object is dropped and nothing is generated.
            Dim oChkBtnDaysWeek As New RecurrenceGenerator.SelectedDayOfWeekValues
            oChkBtnDaysWeek.Monday = Me.chkWeekMonday.Checked
            oChkBtnDaysWeek.Tuesday = Me.chkWeekTuesday.Checked
            oChkBtnDaysWeek.Wednesday = Me.chkWeekWednesday.Checked
            oChkBtnDaysWeek.Thursday = Me.chkWeekThursday.Checked
            oChkBtnDaysWeek.Friday = Me.chkWeekFriday.Checked
            oChkBtnDaysWeek.Saturday = Me.chkWeekSaturday.Checked
            oChkBtnDaysWeek.Sunday = Me.chkWeekSunday.Checked

            'check def - no ckb selctd
            If chkWeekMonday.Checked = False And chkWeekTuesday.Checked = False And chkWeekWednesday.Checked = False _
        And chkWeekThursday.Checked = False And chkWeekFriday.Checked = False And chkWeekSaturday.Checked = False _
        And Me.chkWeekSunday.Checked = False Then
                MsgBox("Please select week day(s) of the week.", MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
                Return ""
            End If

            ' The week interval and the set of days go to GetValues together, so 2 with Monday and
            ' Friday ticked asks for those days every second week.
            Dim intWkOccur As Integer = CInt(txtWeekOccurrence.Text)
            oRecurrenceValues = oWeeklValues.GetValues(intWkOccur, oChkBtnDaysWeek)

        ElseIf chkRepeatMonthly.Checked = True Then

            If optApptEndDate.Checked = True Then
                oMonthValues = New RecurrenceGenerator.MonthlyRecurrenceSettings(dWhenTitleStarts, dWhenTitleEnds)
            ElseIf optApptEndAfter.Checked = True Then
                Dim intTermsAfter As Integer
                intTermsAfter = CInt(txtApptOccurrences.Text)
                oMonthValues = New RecurrenceGenerator.MonthlyRecurrenceSettings(dWhenTitleStarts, intTermsAfter)
            ElseIf optApptNoEndDate.Checked = True Then
                oMonthValues = New RecurrenceGenerator.MonthlyRecurrenceSettings(dWhenTitleStarts)
            End If

            If optMonthDay.Checked = True Then

                Dim intNumOccur As Integer = CInt(txtMonthOccurrence.Text)
                ' The day of the month comes from the combo's text, so its items must be plain
                ' numbers; the text box gives the month interval.
                Dim intNumOfNum As Integer = CInt(Me.cboMonthDay.Text)
                oRecurrenceValues = oMonthValues.GetValues(intNumOfNum, intNumOccur)

            Else '- "The" else branch

                Dim intNumOccur As Integer = CInt(txtMonthOccurrence.Text)
                ' Both combo positions are cast straight to enum values, so index 2 becomes the
                ' member whose value is 2; the combo item order has to match the enum order.
                Dim iMoDayOccur As MonthlySpecificDatePartOne = CType(cboMonthWeekdayOccurrence.SelectedIndex, MonthlySpecificDatePartOne)
                Dim iMonthWeekday As MonthlySpecificDatePartTwo = CType(cboMonthWeekday.SelectedIndex, MonthlySpecificDatePartTwo)
                Dim intAdjVal As Integer = CInt(txtMonthlyAdjustment.Text)
                ' The adjustment is assigned to the settings object before GetValues, so the call
                ' that produces the values can see it.
                oMonthValues.AdjustmentValue = intAdjVal
                oRecurrenceValues = oMonthValues.GetValues(iMoDayOccur, iMonthWeekday, intNumOccur)

            End If

        ElseIf chkRepeatYearly.Checked = True Then

            If optApptEndDate.Checked = True Then
                oYearlValues = New RecurrenceGenerator.YearlyRecurrenceSettings(dWhenTitleStarts, dWhenTitleEnds)
            ElseIf optApptEndAfter.Checked = True Then
                Dim intTermsAfter As Integer
                intTermsAfter = CInt(txtApptOccurrences.Text)
                oYearlValues = New RecurrenceGenerator.YearlyRecurrenceSettings(dWhenTitleStarts, intTermsAfter)
            ElseIf optApptNoEndDate.Checked = True Then
                oYearlValues = New RecurrenceGenerator.YearlyRecurrenceSettings(dWhenTitleStarts)
            End If

            If optYearDate.Checked = True Then
                ' Combo indexes start at 0 while day and month numbers start at 1, so index 0
                ' gives day 1 and month index 11 gives month 12.
                Dim intNum As Integer = Me.cboYearDate.SelectedIndex + 1
                Dim intMonth As Integer = Me.cboYearDateMonth.SelectedIndex + 1
                oRecurrenceValues = oYearlValues.GetValues(intNum, intMonth)
            Else
                Dim iYearOccur As YearlySpecificDatePartOne = CType(Me.cboYearDayOccurrence.SelectedIndex, YearlySpecificDatePartOne)
                Dim iYearDay As YearlySpecificDatePartTwo = CType(Me.cboYearWeekday.SelectedIndex, YearlySpecificDatePartTwo)
                ' Unlike the occurrence and weekday combos, the month position is shifted by one
                ' before the cast, so the first month item maps to enum value 1.
                Dim iTheMonth As YearlySpecificDatePartThree = CType(Me.cboYearDayMonth.SelectedIndex + 1, YearlySpecificDatePartThree)
                Dim intAdjVal As Integer = CInt(Me.txtYearlyAdjustment.Text)
                oYearlValues.AdjustmentValue = intAdjVal
                oRecurrenceValues = oYearlValues.GetValues(iYearOccur, iYearDay, iTheMonth)
            End If

        ElseIf chkRepeatHourly.Checked = True Then

            If optApptEndDate.Checked = True Then
                oHourlValues = New RecurrenceGenerator.HourlyRecurrenceSettings(dWhenTitleStarts, dWhenTitleEnds)
            ElseIf optApptEndAfter.Checked = True Then
                Dim intTermsAfter As Integer
                intTermsAfter = CInt(txtApptOccurrences.Text)
                oHourlValues = New RecurrenceGenerator.HourlyRecurrenceSettings(dWhenTitleStarts, intTermsAfter)
            ElseIf optApptNoEndDate.Checked = True Then
                oHourlValues = New RecurrenceGenerator.HourlyRecurrenceSettings(dWhenTitleStarts)
            End If

            Dim intCount As Integer = CInt(Me.txtHourlyOccurrence.Text)
            oRecurrenceValues = oHourlValues.GetValues(intCount)

        ElseIf chkRepeatRandom.Checked = True Then

            If optApptEndDate.Checked = True Then
                oRandoValues = New RecurrenceGenerator.RandomRecurrenceSettings(dWhenTitleStarts, dWhenTitleEnds)
            ElseIf optApptEndAfter.Checked = True Then
                Dim intTermsAfter As Integer
                intTermsAfter = CInt(txtApptOccurrences.Text)
                oRandoValues = New RecurrenceGenerator.RandomRecurrenceSettings(dWhenTitleStarts, intTermsAfter)
            ElseIf optApptNoEndDate.Checked = True Then
                oRandoValues = New RecurrenceGenerator.RandomRecurrenceSettings(dWhenTitleStarts)
            End If

            Dim saDateEntry() As String
            Dim sdates As String = Me.txtRandomDates.Text
            Dim sSeparators() As String = {vbNewLine}
            ' Dates are entered one per line; splitting on vbNewLine with RemoveEmptyEntries drops
            ' blank lines, so two dates with an empty line between them give two entries.
            saDateEntry = sdates.Split(sSeparators, StringSplitOptions.RemoveEmptyEntries)
            oRecurrenceValues = oRandoValues.GetValues(saDateEntry)

        Else

            ' Reached when no repeat box is checked; the message text comes from m_langStrings by
            ' key "146".
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, "146"), MsgBoxStyle.OkOnly, "Schedule Recurring Email Pro")
            Return ""
        End If

        ' Every branch that reaches this line has assigned oRecurrenceValues, and the string it
        ' produces becomes the function's result.
        Dim sxmlSeriesString As String = oRecurrenceValues.GetSeriesInfo

        GetSeriesInfo = sxmlSeriesString
        'added to release memory object holds & clear object from memory
        oDailyValues = Nothing
        oWeeklValues = Nothing
        oMonthValues = Nothing
        oYearlValues = Nothing
        oRandoValues = Nothing
        oHourlValues = Nothing
        oRecurrenceValues = Nothing
        'added to release memory date values 
        dapptDate = Nothing
        dapptStartTime = Nothing
        dWhenTitleStarts = Nothing
        dWhenTitleEnds = Nothing

    End Function

End Class
