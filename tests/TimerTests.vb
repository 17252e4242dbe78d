Public Class TimerTests

    <Fact>
    Public Sub ManualWindowSwitchesToMeeting()
        Dim root As String = NewPhone()
        ' A manual window 15 minutes long from now switches to the Meeting profile on the first
        ' tick.
        File.WriteAllLines(root & "/My Documents/Settings.txt", {"Automatic = N", "FromNow = 1"})
        Dim form As SmartProfile.Setup = OpenSetup()
        Tick(form)
        Assert.True(form.Switched)
        Assert.Equal("Normal", ReadProfileFile(root))
        Assert.Equal("Meeting", WaitForProfile("Meeting"))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub AppointmentSwitchesToItsProfileAndBackToNormal()
        ' The "SP Silent" tag picks the Silent profile; the item ends three seconds after the
        ' calendar is written. Once that end has passed, a further tick clears Switched and writes
        ' None.
        Dim root As String = NewPhone(Appt(Date.Now.AddMinutes(-5), Date.Now.AddSeconds(3), "Work, SP Silent"))
        Dim form As SmartProfile.Setup = OpenSetup()
        Tick(form)
        Assert.Equal("Silent", WaitForProfile("Silent"))
        Tick(form)
        Assert.True(form.Switched)
        Assert.Equal("Normal", ReadProfileFile(root))
        Assert.Equal("Normal", WaitForProfile("Normal"))
        Assert.True(Date.Now >= form.CurrentEnd)
        Tick(form)
        Assert.False(form.Switched)
        Assert.Equal("None", ReadProfileFile(root))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub IdleTickWritesNone()
        Dim root As String = NewPhone(Appt(Date.Now.AddHours(2), Date.Now.AddHours(3)))
        Dim form As SmartProfile.Setup = OpenSetup()
        Tick(form)
        Assert.False(form.Verification)
        Assert.Equal("None", ReadProfileFile(root))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub TagsAreTakenInOrder()
        ' With two tags the test expects Silent, the later of the two.
        NewPhone(Appt(Date.Now.AddMinutes(-5), Date.Now.AddMinutes(30), "SP Loud, SP Silent"))
        Dim form As SmartProfile.Setup = OpenSetup()
        Tick(form)
        Assert.Equal("Silent", WaitForProfile("Silent"))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub ExcludedCategoryIsPassedOver()
        Dim root As String = NewPhone(Appt(Date.Now.AddMinutes(-5), Date.Now.AddMinutes(30), "Home"))
        ' The only item's category is excluded, so the tick verifies nothing and leaves None
        ' pending.
        File.WriteAllLines(root & "/My Documents/SelCats.txt", {"E=Home"})
        Dim form As SmartProfile.Setup = OpenSetup()
        Tick(form)
        Assert.False(form.Verification)
        Assert.Equal("None", ReadProfileFile(root))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub OverrideForTodaySwitchesToItsProfile()
        Dim root As String = NewPhone()
        Dim form As SmartProfile.Setup = OpenSetup()
        With SettingValues.Day(Date.Today.DayOfWeek)
            ' An override period covering the whole of today with profile index 1 gives Silent,
            ' and the next tick marks the switch as made for the override.
            .UseDay = "Y" : .Period2 = "Y" : .BegTime2 = "00:00" : .EndTime2 = "23:59" : .Profile2 = 1
        End With
        Tick(form)
        Assert.Equal("Silent", WaitForProfile("Silent"))
        Tick(form)
        Assert.True(form.SwitchedDueToOverride)
        Assert.Equal("Normal", ReadProfileFile(root))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub OverrideFromYesterdayCrossesMidnight()
        NewPhone()
        Dim form As SmartProfile.Setup = OpenSetup()
        With SettingValues.Day(Date.Today.AddDays(-1).DayOfWeek)
            ' An end before the begin is taken to run past midnight, so yesterday's period from
            ' 23:59 lasts until 23:58 today; profile index 4 gives Loud.
            .UseDay = "Y" : .Period1 = "Y" : .BegTime1 = "23:59" : .EndTime1 = "23:58" : .Profile1 = 4
        End With
        Tick(form)
        Assert.Equal("Loud", WaitForProfile("Loud"))
        form.Dispose()
    End Sub

End Class
