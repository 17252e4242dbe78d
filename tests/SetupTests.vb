''' <summary>
''' Covers the Setup form's settings: reading key = value lines from My Documents/Settings.txt, the
''' defaults used without that file, skipping lines it cannot use, the end time shown for a manual
''' window, and saving through Done and Close but not Cancel. Each test first calls NewPhone to
''' reset the shared SettingValues and files, then OpenSetup, whose loading replaces what
''' SettingValues held. Combo settings are stored as list indexes, so Normal = 1 shows as Silent and
''' Meeting = 3 as Outdoor.
''' </summary>
Public Class SetupTests

    <Fact>
    Public Sub LoadsSettingsFile()
        Dim root As String = NewPhone()
        Dim endDate As String = Date.Today.AddDays(5).ToShortDateString()
        File.WriteAllLines(root & "/My Documents/Settings.txt", {"Automatic = N", "Busy = N", "Free = Y",
            "EndDate = " & endDate, "EndTime = 03:07", "EndPM = Y", "FromNow = 2",
            "Normal = 1", "Meeting = 3", "Day = 3", "Override = Y", "Beg1 = 08:15", "Profile1 = 4", "Unlock = Y", "Code = 42"})
        Dim form As SmartProfile.Setup = OpenSetup()
        Assert.False(form.ckbAutomatic.Checked)
        Assert.True(form.cmbFromNow.Enabled)
        Assert.True(form.lblEndDate.Enabled)
        Assert.False(SettingValues.Automatic)
        Assert.False(SettingValues.Busy)
        Assert.True(SettingValues.Free)
        Assert.Equal(2, form.cmbFromNow.SelectedIndex)
        Assert.Equal(endDate, SettingValues.EndDate)
        Assert.Equal("03:07", SettingValues.EndTime)
        Assert.True(SettingValues.EndPM)
        Assert.Equal("Silent", form.cmbNormal.Text)
        Assert.Equal(3, SettingValues.Meeting)
        Assert.Equal("Y", SettingValues.Day(3).UseDay)
        Assert.Equal("08:15", SettingValues.Day(3).BegTime1)
        Assert.Equal(4, SettingValues.Day(3).Profile1)
        Assert.Equal("N", SettingValues.Day(2).UseDay)
        Assert.True(SettingValues.Unlock)
        Assert.Equal("42", SettingValues.Code)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub WithoutSettingsFileKeepsTheDefaults()
        NewPhone()
        Dim form As SmartProfile.Setup = OpenSetup()
        Assert.True(SettingValues.Automatic)
        Assert.True(SettingValues.Busy)
        Assert.False(form.cmbFromNow.Enabled)
        Assert.Equal("Normal", form.cmbNormal.Text)
        Assert.Equal("Meeting", form.cmbMeeting.Text)
        Assert.Equal("09:00", SettingValues.Day(0).BegTime1)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub SettingsLinesWithoutKeyAreSkipped()
        Dim root As String = NewPhone()
        ' A line with no key, the unknown keys M and Colour, and an empty line are passed over
        ' without stopping the read, so "Meeting = 3" still applies and Automatic keeps its
        ' default.
        File.WriteAllLines(root & "/My Documents/Settings.txt", {"= Y", "M=3", "Colour = red", "", "Meeting = 3"})
        Dim form As SmartProfile.Setup = OpenSetup()
        Assert.Equal("Outdoor", form.cmbMeeting.Text)
        Assert.True(SettingValues.Automatic)
        form.Dispose()
    End Sub

    ''' <summary>The end of the manual window as Setup shows it: 12-hour text, unpadded before noon.</summary>
    Private Shared Function TimeText(ByVal time As Date) As String
        ' For example, 14:05 gives "02:05", 9:05 gives "9:05" and 12:30 stays "12:30".
        If time.Hour > 12 Then Return (time.Hour - 12).ToString("00") & ":" & time.ToString("mm")
        Return time.Hour & ":" & time.ToString("mm")
    End Function

    <Fact>
    Public Sub ManualWindowShowsTheEnd()
        NewPhone()
        Dim form As SmartProfile.Setup = OpenSetup()
        ' Clearing Automatic enables the length list for a manual window.
        form.ckbAutomatic.Checked = False
        Assert.True(form.cmbFromNow.Enabled)
        ' Index 1 ends the window 15 minutes from now, and the label and SettingValues.EndTime
        ' both get the same 12-hour text.
        form.cmbFromNow.SelectedIndex = 1
        Dim finish As Date = Date.Now.AddMinutes(15)
        Assert.Equal(finish.Date.ToShortDateString(), form.lblEndDate.Text)
        Assert.Equal(TimeText(finish), form.lblEndTime.Text)
        Assert.Equal(If(finish.Hour >= 12, "PM", "AM"), form.lblEndPM.Text)
        Assert.Equal(TimeText(finish), SettingValues.EndTime)
        ' As the assertions require, index 9 lands on tomorrow at any time of day, and index 8
        ' flips AM/PM against it, which is twelve hours less.
        form.cmbFromNow.SelectedIndex = 9
        Assert.Equal(Date.Today.AddDays(1).ToShortDateString(), form.lblEndDate.Text)
        Dim halfDay As String = form.lblEndPM.Text
        form.cmbFromNow.SelectedIndex = 8
        Assert.NotEqual(halfDay, form.lblEndPM.Text)
        Assert.Equal(form.lblEndPM.Text = "PM", SettingValues.EndPM)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub DoneSavesAndSetsTheStartupShortcut()
        Dim root As String = NewPhone()
        Dim shortcut As String = root & "/Windows/Startup/SmartProfile.lnk"
        Dim form As SmartProfile.Setup = OpenSetup()
        form.ckbActiveStartup.Checked = True
        form.ckbAutomatic.Checked = False
        form.cmbFromNow.SelectedIndex = 4
        form.cmbNormal.SelectedIndex = 1
        form.MenuDone.PerformClick()
        ' Done with the startup box ticked enables the timer and puts SmartProfile.lnk in
        ' Windows/Startup.
        Assert.True(form.Timer1.Enabled)
        Assert.True(File.Exists(shortcut))
        form.Dispose()

        ' Setting Automatic True before reopening shows that OpenSetup reloads Settings.txt, where
        ' Done saved it as off.
        SettingValues.Automatic = True
        form = OpenSetup()
        Assert.True(form.ckbActiveStartup.Checked)
        Assert.False(SettingValues.Automatic)
        Assert.Equal(4, form.cmbFromNow.SelectedIndex)
        Assert.Equal(1, form.cmbNormal.SelectedIndex)
        form.ckbActiveStartup.Checked = False
        form.MenuDone.PerformClick()
        Assert.False(File.Exists(shortcut))
        Assert.Contains("ActiveAtStartup = N", File.ReadAllLines(root & "/My Documents/Settings.txt"))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub CloseSavesAndCancelDoesNot()
        Dim root As String = NewPhone()
        Dim settings As String = root & "/My Documents/Settings.txt"
        Dim form As SmartProfile.Setup = OpenSetup()
        form.ckbFree.Checked = True
        form.MenuCancel.PerformClick()
        ' Cancel writes no settings file, while Close in the next step saves the ticked Free box.
        Assert.False(File.Exists(settings))

        form = OpenSetup()
        form.ckbFree.Checked = True
        form.MenuClose.PerformClick()
        Assert.Contains("Free = Y", File.ReadAllLines(settings))
    End Sub

End Class
