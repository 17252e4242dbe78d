Imports Microsoft.WindowsMobile.PocketOutlook

''' <summary>
''' Calls Main.GetAppt and Main.Registered directly against calendars built with NewPhone, checking
''' which appointments count as current under the busy-status, category and recurrence rules.
''' </summary>
Public Class RuleTests

    ''' <summary>Whether the timer's search for an appointment now finds one in this calendar.</summary>
    Private Shared Function FindsNow(ByVal categories As String, ByVal busy As String, ParamArray appointments() As String) As Boolean
        NewPhone(appointments)
        Dim form As SmartProfile.Setup = OpenSetup()
        Dim found As Boolean = Search(categories, busy)
        form.Dispose()
        Return found
    End Function

    Private Shared Function Search(ByVal categories As String, ByVal busy As String) As Boolean
        ' The timer fills the program's own Find, which the recurrence stepping reads too.
        SmartProfile.Main.Find = New SmartProfile.Main.FindInfo
        SmartProfile.Main.Find.SearchDate = Date.Now
        SmartProfile.Main.Find.Categories = categories
        SmartProfile.Main.Find.BusyStatus = busy
        Dim appt As Appointment = Nothing
        Dim found As Boolean
        SmartProfile.Main.GetAppt(SmartProfile.Main.Find, appt, found)
        Return found
    End Function

    ''' <summary>
    ''' A 30-minute recurring item; pattern fields left out keep the stub defaults of Interval 1 and
    ''' NoEndDate true.
    ''' </summary>
    Private Shared Function Recurring(ByVal start As Date, ByVal pattern As String) As String
        Return Appt(start, start.AddMinutes(30), more:="<IsRecurring>true</IsRecurring><RecurrencePattern>" & pattern & "</RecurrencePattern>")
    End Function

    <Fact>
    Public Sub RegistrationRejectsWrongEmptyAndNonNumericCodes()
        Dim owner As String = Environment.UserName
        Assert.False(SmartProfile.Main.Registered(owner, "1"))
        Assert.False(SmartProfile.Main.Registered(owner, ""))
        Assert.False(SmartProfile.Main.Registered(owner, Nothing))
        Assert.False(SmartProfile.Main.Registered(owner, "code"))
        ' An empty owner is rejected even with a numeric code.
        Assert.False(SmartProfile.Main.Registered("", "0"))
    End Sub

    <Fact>
    Public Sub BusyStatusFilter()
        ' busy is a comma-separated list of BusyStatus numbers, and the appointment is Tentative
        ' (1). "2" (Busy only) leaves it out, while "2,1" and ",1" take it in, and an empty list
        ' filters on nothing.
        Dim tentative As String = Appt(Date.Now.AddMinutes(-10), Date.Now.AddMinutes(20), busy:="Tentative")
        Assert.False(FindsNow("", "2", tentative))
        Assert.True(FindsNow("", "2,1", tentative))
        Assert.True(FindsNow("", ",1", tentative))
        Assert.True(FindsNow("", "", tentative))
    End Sub

    <Fact>
    Public Sub IncludeAndExcludeCategories()
        ' Category filters are "I=" for include and " E=" for exclude, each followed by names
        ' ending in "/". "No Categories" stands for an item with empty Categories. An item tagged
        ' Work and Travel is found by "I=Home/Travel/" because Travel matches, but not by "I=Work/
        ' E=Travel/", since a match on the exclude list drops it.
        Dim work As String = Appt(Date.Now.AddMinutes(-10), Date.Now.AddMinutes(20), "Work, Travel")
        Dim plain As String = Appt(Date.Now.AddMinutes(-10), Date.Now.AddMinutes(20))
        Assert.True(FindsNow("I=Home/Travel/", "", work))
        Assert.False(FindsNow("I=Home/", "", work))
        Assert.False(FindsNow("I=Work/ E=Travel/", "", work))
        Assert.False(FindsNow(" E=Work/", "", work))
        Assert.True(FindsNow(" E=Work/", "", plain))
        Assert.False(FindsNow("I=Work/", "", plain))
        Assert.True(FindsNow("I=No Categories/", "", plain))
        Assert.False(FindsNow(" E=No Categories/", "", plain))
    End Sub

    <Fact>
    Public Sub RecurringItems()
        ' Each recurring item starts ten minutes before now and lasts 30 minutes, so the
        ' occurrence on a matching day covers the search time.
        Dim now As Date = Date.Now.AddMinutes(-10)
        ' Shifting 1 by DayOfWeek gives that day's flag; for Wednesday (3) it is 1 << 3 = 8, and
        ' ToString gives the name "Wednesday" the serializer accepts.
        Dim today As String = CType(1 << CInt(Date.Today.DayOfWeek), DaysOfWeek).ToString()
        Dim tomorrow As String = CType(1 << CInt(Date.Today.AddDays(1).DayOfWeek), DaysOfWeek).ToString()
        Assert.True(FindsNow("", "", Recurring(now.AddDays(-10), "<RecurrenceType>Daily</RecurrenceType>")))
        Assert.False(FindsNow("", "", Recurring(now.AddDays(-10), "<RecurrenceType>Daily</RecurrenceType>" &
            "<PatternEndDate>" & now.AddDays(-5).ToString("s") & "</PatternEndDate><NoEndDate>false</NoEndDate>")))
        ' Started nine days back with an interval of 2, it falls on days 9, 7, 5, 3 and 1 before
        ' today, never today.
        Assert.False(FindsNow("", "", Recurring(now.AddDays(-9), "<RecurrenceType>Daily</RecurrenceType><Interval>2</Interval>")))
        Assert.True(FindsNow("", "", Recurring(now.AddDays(-14), "<RecurrenceType>Weekly</RecurrenceType><DaysOfWeekMask>" & today & "</DaysOfWeekMask>")))
        Assert.False(FindsNow("", "", Recurring(now.AddDays(-14), "<RecurrenceType>Weekly</RecurrenceType><DaysOfWeekMask>" & tomorrow & "</DaysOfWeekMask>")))
        ' The nth occurrence of today's weekday in the month: the 15th gives Ceiling(15 / 7) = 3,
        ' the third one.
        Dim week As Integer = CInt(Math.Ceiling(Date.Today.Day / 7))
        Assert.True(FindsNow("", "", Recurring(now.AddDays(-7), "<RecurrenceType>MonthByNumber</RecurrenceType><DaysOfWeekMask>" & today &
            "</DaysOfWeekMask><Instance>" & week & "</Instance>")))
    End Sub

    <Fact>
    Public Sub AllDayItemsLastADayPastTheirEnd()
        ' A daily item from ten days back reaches the window only as a recurring copy.
        For Each days As Integer In {0, 10}
            For Each allDay As Boolean In {True, False}
                NewPhone(Appt(Date.Now.AddHours(-1).AddDays(-days), Date.Now.AddSeconds(1).AddDays(-days), more:="<AllDayEvent>" &
                    allDay.ToString().ToLower() & "</AllDayEvent><IsRecurring>" & (days > 0).ToString().ToLower() &
                    "</IsRecurring><RecurrencePattern><RecurrenceType>Daily</RecurrenceType></RecurrencePattern>"))
                Dim form As SmartProfile.Setup = OpenSetup()
                Assert.True(Search("", ""))
                ' Waits until the end, one second ahead, has passed; the test then expects only
                ' the all-day item to be found still.
                Threading.Thread.Sleep(1500)
                Assert.Equal(allDay, Search("", ""))
                form.Dispose()
            Next
        Next
    End Sub

End Class
