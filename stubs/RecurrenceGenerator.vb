' Working replacement for the RecurrenceGenerator library, which no package registry serves. It
' computes the dates of a recurrence from its settings, records the whole pattern in one XML
' string (GetSeriesInfo) and reads it back (RecurrenceHelper).
' Rules: a weekday is Monday to Friday, a weekend day Saturday or Sunday; "Day" is the Nth day of
' the month and "Last" the last such day; a day past a month's end is that month's last day; weeks
' start on Sunday; every occurrence keeps the start's time of day, but hourly ones.
Imports System.Xml.Serialization

Namespace RecurrenceGenerator

    Public Enum RecurrenceType
        DailyRegeneration
        WeeklyRegeneration
        MonthlyRegeneration
        YearlyRegeneration
        HourlyRegeneration
        RandomRegeneration
    End Enum

    Public Enum EndDateType
        NoEndDate
        SpecificEndDate
        NumberOfOccurrences
    End Enum

    Public Enum DailyRegenType
        OnEveryXDays = 0
        EveryWeekDay = 1
    End Enum

    Public Enum WeeklyRegenType
        OnEveryXWeeks = 0
    End Enum

    Public Enum MonthlyRegenType
        OnSpecificDayOfMonth = 0
        SeveralMonthsOnCertainDay = 1
    End Enum

    Public Enum YearlyRegenType
        OnSpecificDayOfYear = 0
        OnCustomDateFormat = 1
    End Enum

    Public Enum HourlyRegenType
        OnEveryXHours = 0
    End Enum

    Public Enum RandomRegenType
        OnRandomDates = 0
    End Enum

    Public Enum MonthlySpecificDatePartOne
        First
        Second
        Third
        Fourth
        Last
    End Enum

    Public Enum MonthlySpecificDatePartTwo
        Day
        Weekday
        WeekendDay
        Sunday
        Monday
        Tuesday
        Wednesday
        Thursday
        Friday
        Saturday
    End Enum

    Public Enum YearlySpecificDatePartOne
        First
        Second
        Third
        Fourth
        Last
    End Enum

    Public Enum YearlySpecificDatePartTwo
        Day
        Weekday
        WeekendDay
        Sunday
        Monday
        Tuesday
        Wednesday
        Thursday
        Friday
        Saturday
    End Enum

    Public Enum YearlySpecificDatePartThree
        January = 1
        February
        March
        April
        May
        June
        July
        August
        September
        October
        November
        December
    End Enum

    Public Class SelectedDayOfWeekValues
        Public Property Sunday As Boolean
        Public Property Monday As Boolean
        Public Property Tuesday As Boolean
        Public Property Wednesday As Boolean
        Public Property Thursday As Boolean
        Public Property Friday As Boolean
        Public Property Saturday As Boolean

        Friend Function IsSelected(day As DayOfWeek) As Boolean
            Return {Sunday, Monday, Tuesday, Wednesday, Thursday, Friday, Saturday}(day)
        End Function
    End Class

    ''' <summary>The whole pattern: what GetSeriesInfo records and GetFriendlySeriesInfo returns.</summary>
    Public Class RecurrenceInfo
        Public Property RecurrenceType As RecurrenceType
        Public Property StartDate As Date
        Public Property EndDateType As EndDateType
        Public Property EndDate As Date?
        Public Property NumberOfOccurrences As Integer
        Public Property AdjustmentValue As Integer
        Public Property DailyRegenType As DailyRegenType
        Public Property DailyRegenEveryXDays As Integer
        Public Property WeeklyRegenType As WeeklyRegenType
        Public Property WeeklyRegenEveryXWeeks As Integer
        Public Property WeeklySelectedDays As New SelectedDayOfWeekValues
        Public Property MonthlyRegenType As MonthlyRegenType
        Public Property MonthlyRegenerateOnSpecificDateDayValue As Integer
        Public Property MonthlyRegenEveryXMonths As Integer
        Public Property MonthlySpecificDatePartOne As MonthlySpecificDatePartOne
        Public Property MonthlySpecificDatePartTwo As MonthlySpecificDatePartTwo
        Public Property YearlyRegenType As YearlyRegenType
        Public Property SpecificDateDayValue As Integer
        Public Property SpecificDateMonthValue As Integer
        Public Property YearlySpecificDatePartOne As YearlySpecificDatePartOne
        Public Property YearlySpecificDatePartTwo As YearlySpecificDatePartTwo
        Public Property YearlySpecificDatePartThree As YearlySpecificDatePartThree = YearlySpecificDatePartThree.January
        Public Property HourlyRegenType As HourlyRegenType
        Public Property HourlyRegenEveryXHours As Integer
        Public Property RandomRegenType As RandomRegenType
        Public Property RandomDates As New List(Of Date)
    End Class

    ''' <summary>The dates of a series, in order, and the string that records it.</summary>
    Public Class RecurrenceValues
        Private ReadOnly m_info As RecurrenceInfo

        Friend Sub New(info As RecurrenceInfo)
            m_info = info
            ' A series with no end is listed through a year from now (or from its start); the next
            ' occurrence is found wherever it falls by RecurrenceHelper.GetNextDateIfNotExpired. A
            ' list of random dates is listed whole.
            Dim endless As Boolean = info.EndDateType = EndDateType.NoEndDate AndAlso info.RecurrenceType <> RecurrenceType.RandomRegeneration
            Dim horizon As Date = If(info.StartDate > Now, info.StartDate, Now).AddYears(1)
            Values = Occurrences(info).TakeWhile(Function(d) Not endless OrElse d <= horizon).ToList()
        End Sub

        Public ReadOnly Property Values As List(Of Date)

        Public Function GetSeriesInfo() As String
            Using writer As New StringWriter
                Serializer.Serialize(writer, m_info)
                Return writer.ToString()
            End Using
        End Function
    End Class

    Public MustInherit Class RecurrenceSettings
        Protected ReadOnly Info As New RecurrenceInfo

        Protected Sub New(type As RecurrenceType, start As Date)
            Info.RecurrenceType = type
            Info.StartDate = start
            Info.EndDateType = EndDateType.NoEndDate
        End Sub

        Protected Sub New(type As RecurrenceType, start As Date, endDate As Date)
            Me.New(type, start)
            Info.EndDateType = EndDateType.SpecificEndDate
            Info.EndDate = endDate
        End Sub

        Protected Sub New(type As RecurrenceType, start As Date, occurrences As Integer)
            Me.New(type, start)
            Info.EndDateType = EndDateType.NumberOfOccurrences
            Info.NumberOfOccurrences = occurrences
        End Sub

        ''' <summary>Days added to each date of a "the Nth ..." pattern (negative to go back).</summary>
        Public Property AdjustmentValue As Integer
            Get
                Return Info.AdjustmentValue
            End Get
            Set(value As Integer)
                Info.AdjustmentValue = value
            End Set
        End Property

        Protected Function Values() As RecurrenceValues
            Return New RecurrenceValues(Info)
        End Function
    End Class

    Public Class DailyRecurrenceSettings
        Inherits RecurrenceSettings

        Public Sub New(start As Date)
            MyBase.New(RecurrenceType.DailyRegeneration, start)
        End Sub

        Public Sub New(start As Date, endDate As Date)
            MyBase.New(RecurrenceType.DailyRegeneration, start, endDate)
        End Sub

        Public Sub New(start As Date, occurrences As Integer)
            MyBase.New(RecurrenceType.DailyRegeneration, start, occurrences)
        End Sub

        Public Function GetValues(everyXDays As Integer, Optional regenType As DailyRegenType = DailyRegenType.OnEveryXDays) As RecurrenceValues
            Info.DailyRegenEveryXDays = everyXDays
            Info.DailyRegenType = regenType
            Return Values()
        End Function
    End Class

    Public Class WeeklyRecurrenceSettings
        Inherits RecurrenceSettings

        Public Sub New(start As Date)
            MyBase.New(RecurrenceType.WeeklyRegeneration, start)
        End Sub

        Public Sub New(start As Date, endDate As Date)
            MyBase.New(RecurrenceType.WeeklyRegeneration, start, endDate)
        End Sub

        Public Sub New(start As Date, occurrences As Integer)
            MyBase.New(RecurrenceType.WeeklyRegeneration, start, occurrences)
        End Sub

        Public Function GetValues(everyXWeeks As Integer, days As SelectedDayOfWeekValues) As RecurrenceValues
            Info.WeeklyRegenEveryXWeeks = everyXWeeks
            Info.WeeklySelectedDays = days
            Return Values()
        End Function
    End Class

    Public Class MonthlyRecurrenceSettings
        Inherits RecurrenceSettings

        Public Sub New(start As Date)
            MyBase.New(RecurrenceType.MonthlyRegeneration, start)
        End Sub

        Public Sub New(start As Date, endDate As Date)
            MyBase.New(RecurrenceType.MonthlyRegeneration, start, endDate)
        End Sub

        Public Sub New(start As Date, occurrences As Integer)
            MyBase.New(RecurrenceType.MonthlyRegeneration, start, occurrences)
        End Sub

        ''' <summary>Day dayOfMonth of every everyXMonths months.</summary>
        Public Function GetValues(dayOfMonth As Integer, everyXMonths As Integer) As RecurrenceValues
            Info.MonthlyRegenType = MonthlyRegenType.OnSpecificDayOfMonth
            Info.MonthlyRegenerateOnSpecificDateDayValue = dayOfMonth
            Info.MonthlyRegenEveryXMonths = everyXMonths
            Return Values()
        End Function

        ''' <summary>The Nth day, weekday, weekend day or named day of every everyXMonths months.</summary>
        Public Function GetValues(partOne As MonthlySpecificDatePartOne, partTwo As MonthlySpecificDatePartTwo, everyXMonths As Integer) As RecurrenceValues
            Info.MonthlyRegenType = MonthlyRegenType.SeveralMonthsOnCertainDay
            Info.MonthlySpecificDatePartOne = partOne
            Info.MonthlySpecificDatePartTwo = partTwo
            Info.MonthlyRegenEveryXMonths = everyXMonths
            Return Values()
        End Function
    End Class

    Public Class YearlyRecurrenceSettings
        Inherits RecurrenceSettings

        Public Sub New(start As Date)
            MyBase.New(RecurrenceType.YearlyRegeneration, start)
        End Sub

        Public Sub New(start As Date, endDate As Date)
            MyBase.New(RecurrenceType.YearlyRegeneration, start, endDate)
        End Sub

        Public Sub New(start As Date, occurrences As Integer)
            MyBase.New(RecurrenceType.YearlyRegeneration, start, occurrences)
        End Sub

        Public Function GetValues(day As Integer, month As Integer) As RecurrenceValues
            Info.YearlyRegenType = YearlyRegenType.OnSpecificDayOfYear
            Info.SpecificDateDayValue = day
            Info.SpecificDateMonthValue = month
            Return Values()
        End Function

        Public Function GetValues(partOne As YearlySpecificDatePartOne, partTwo As YearlySpecificDatePartTwo, partThree As YearlySpecificDatePartThree) As RecurrenceValues
            Info.YearlyRegenType = YearlyRegenType.OnCustomDateFormat
            Info.YearlySpecificDatePartOne = partOne
            Info.YearlySpecificDatePartTwo = partTwo
            Info.YearlySpecificDatePartThree = partThree
            Return Values()
        End Function
    End Class

    Public Class HourlyRecurrenceSettings
        Inherits RecurrenceSettings

        Public Sub New(start As Date)
            MyBase.New(RecurrenceType.HourlyRegeneration, start)
        End Sub

        Public Sub New(start As Date, endDate As Date)
            MyBase.New(RecurrenceType.HourlyRegeneration, start, endDate)
        End Sub

        Public Sub New(start As Date, occurrences As Integer)
            MyBase.New(RecurrenceType.HourlyRegeneration, start, occurrences)
        End Sub

        Public Function GetValues(everyXHours As Integer) As RecurrenceValues
            Info.HourlyRegenEveryXHours = everyXHours
            Return Values()
        End Function
    End Class

    Public Class RandomRecurrenceSettings
        Inherits RecurrenceSettings

        Public Sub New(start As Date)
            MyBase.New(RecurrenceType.RandomRegeneration, start)
        End Sub

        Public Sub New(start As Date, endDate As Date)
            MyBase.New(RecurrenceType.RandomRegeneration, start, endDate)
        End Sub

        Public Sub New(start As Date, occurrences As Integer)
            MyBase.New(RecurrenceType.RandomRegeneration, start, occurrences)
        End Sub

        ''' <summary>Each entry is a date and time in the current culture.</summary>
        Public Function GetValues(dates As String()) As RecurrenceValues
            Info.RandomDates = dates.Select(Function(d) Date.Parse(d)).OrderBy(Function(d) d).ToList()
            Return Values()
        End Function
    End Class

    Public Module RecurrenceHelper

        Friend ReadOnly Serializer As New XmlSerializer(GetType(RecurrenceInfo))

        Public Function GetFriendlySeriesInfo(seriesInfo As String) As RecurrenceInfo
            Using reader As New StringReader(seriesInfo)
                Return CType(Serializer.Deserialize(reader), RecurrenceInfo)
            End Using
        End Function

        Public Function GetRecurrenceValues(seriesInfo As String) As RecurrenceValues
            Return New RecurrenceValues(GetFriendlySeriesInfo(seriesInfo))
        End Function

        ''' <summary>
        ''' The first occurrence at or after fromDate as date and time text with its seconds, or ""
        ''' when the series has ended.
        ''' </summary>
        Public Function GetNextDateIfNotExpired(fromDate As Date, seriesInfo As String) As String
            For Each occurrence As Date In Occurrences(GetFriendlySeriesInfo(seriesInfo))
                If occurrence >= fromDate Then Return occurrence.ToString()
            Next
            Return ""
        End Function

        ''' <summary>Every occurrence in order, the end rule applied; endless when the series is.</summary>
        Friend Iterator Function Occurrences(info As RecurrenceInfo) As IEnumerable(Of Date)
            Dim count As Integer = 0
            For Each occurrence As Date In Candidates(info)
                If occurrence < info.StartDate AndAlso info.RecurrenceType <> RecurrenceType.RandomRegeneration Then Continue For
                If info.EndDateType = EndDateType.SpecificEndDate AndAlso occurrence.Date > info.EndDate.Value.Date Then Return
                If info.EndDateType = EndDateType.NumberOfOccurrences AndAlso count >= info.NumberOfOccurrences Then Return
                count += 1
                Yield occurrence
            Next
        End Function

        ''' <summary>The pattern's dates in order from the start's period on, before the end rule.</summary>
        Private Iterator Function Candidates(info As RecurrenceInfo) As IEnumerable(Of Date)
            Dim start As Date = info.StartDate
            Dim time As TimeSpan = start.TimeOfDay
            Select Case info.RecurrenceType
                Case RecurrenceType.DailyRegeneration
                    Dim interval As Integer = If(info.DailyRegenType = DailyRegenType.EveryWeekDay, 1, Math.Max(1, info.DailyRegenEveryXDays))
                    Dim day As Date = start
                    Do
                        If info.DailyRegenType <> DailyRegenType.EveryWeekDay OrElse IsWeekday(day) Then Yield day
                        day = day.AddDays(interval)
                    Loop
                Case RecurrenceType.WeeklyRegeneration
                    If Not {DayOfWeek.Sunday, DayOfWeek.Monday, DayOfWeek.Tuesday, DayOfWeek.Wednesday, DayOfWeek.Thursday, DayOfWeek.Friday, DayOfWeek.Saturday}.Any(AddressOf info.WeeklySelectedDays.IsSelected) Then Return
                    Dim weekStart As Date = start.Date.AddDays(-start.DayOfWeek) + time
                    Do
                        For d As Integer = 0 To 6
                            If info.WeeklySelectedDays.IsSelected(CType(d, DayOfWeek)) Then Yield weekStart.AddDays(d)
                        Next
                        weekStart = weekStart.AddDays(7 * Math.Max(1, info.WeeklyRegenEveryXWeeks))
                    Loop
                Case RecurrenceType.MonthlyRegeneration
                    Dim month As New Date(start.Year, start.Month, 1)
                    Do
                        If info.MonthlyRegenType = MonthlyRegenType.OnSpecificDayOfMonth Then
                            Yield month.AddDays(Math.Min(info.MonthlyRegenerateOnSpecificDateDayValue, Date.DaysInMonth(month.Year, month.Month)) - 1) + time
                        Else
                            Yield NthDay(month, info.MonthlySpecificDatePartOne, info.MonthlySpecificDatePartTwo).AddDays(info.AdjustmentValue) + time
                        End If
                        month = month.AddMonths(Math.Max(1, info.MonthlyRegenEveryXMonths))
                    Loop
                Case RecurrenceType.YearlyRegeneration
                    Dim year As Integer = start.Year
                    Do
                        If info.YearlyRegenType = YearlyRegenType.OnSpecificDayOfYear Then
                            Dim month As New Date(year, info.SpecificDateMonthValue, 1)
                            Yield month.AddDays(Math.Min(info.SpecificDateDayValue, Date.DaysInMonth(year, month.Month)) - 1) + time
                        Else
                            Dim month As New Date(year, info.YearlySpecificDatePartThree, 1)
                            Yield NthDay(month, info.YearlySpecificDatePartOne, info.YearlySpecificDatePartTwo).AddDays(info.AdjustmentValue) + time
                        End If
                        year += 1
                    Loop
                Case RecurrenceType.HourlyRegeneration
                    Dim hour As Date = start
                    Do
                        Yield hour
                        hour = hour.AddHours(Math.Max(1, info.HourlyRegenEveryXHours))
                    Loop
                Case RecurrenceType.RandomRegeneration
                    For Each day As Date In info.RandomDates
                        Yield day
                    Next
            End Select
        End Function

        Private Function IsWeekday(day As Date) As Boolean
            Return day.DayOfWeek <> DayOfWeek.Saturday AndAlso day.DayOfWeek <> DayOfWeek.Sunday
        End Function

        ''' <summary>
        ''' The Nth (or last) day of the month that fits the kind: any day, a weekday, a weekend day
        ''' or the named day (partTwo 3 to 9 are Sunday to Saturday).
        ''' </summary>
        Private Function NthDay(month As Date, nth As Integer, kind As Integer) As Date
            Dim fits As Func(Of Date, Boolean) =
                Function(d) kind = 0 OrElse (kind = 1 AndAlso IsWeekday(d)) OrElse (kind = 2 AndAlso Not IsWeekday(d)) OrElse (kind >= 3 AndAlso d.DayOfWeek = CType(kind - 3, DayOfWeek))
            Dim days As List(Of Date) = Enumerable.Range(0, Date.DaysInMonth(month.Year, month.Month)).Select(Function(i) month.AddDays(i)).Where(fits).ToList()
            Return If(nth >= 4, days.Last(), days(nth))
        End Function

    End Module

End Namespace
