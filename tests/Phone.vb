Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' A phone folder of its own for each test, with Main.Path pointed at it, and the calendar,
''' registry and timer as the program meets them.
''' </summary>
Friend Module Phone

    Friend Function NewPhone(ParamArray appointments() As String) As String
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), "phone-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root & "/Program Files/SmartProfile")
        Directory.CreateDirectory(root & "/My Documents")
        Directory.CreateDirectory(root & "/Windows/Startup")
        For Each name As String In {"ChangeProfile.exe", "SmartProfile.exe", "SmartProfile.lnk", "smartprofile.htm"}
            File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), root & "/Program Files/SmartProfile/" & name)
        Next
        ' Each appointment string is already an <Appointment> element, so joining them inside
        ' <Calendar> gives the document the stub's XmlSerializer reads as its appointment list.
        File.WriteAllText(root & "/Calendar.xml", "<Calendar>" & String.Join("", appointments) & "</Calendar>")
        Environment.SetEnvironmentVariable("POCKETOUTLOOK_CALENDAR", root & "/Calendar.xml")
        SmartProfile.Main.Path = root
        SmartProfile.Main.SettingValues = New SmartProfile.Main.structSettingValues
        ' ReDim with an upper bound of 7 gives eight entries, indexes 0 to 7, so SettingValues.Day
        ' can be indexed by DayOfWeek (0 to 6).
        ReDim SmartProfile.Main.SettingValues.Day(7)
        SmartProfile.Main.SetupVisible = True
        SmartProfile.Main.globalApptColDate = Date.MinValue
        SmartProfile.Main.Recur = Nothing
        SetActiveProfile("Normal")
        Return root
    End Function

    Friend Function Appt(ByVal start As Date, ByVal finish As Date, Optional ByVal categories As String = "",
                         Optional ByVal busy As String = "Busy", Optional ByVal more As String = "") As String
        ' The "s" format writes yyyy-MM-ddTHH:mm:ss, which the serializer reads back into Start
        ' and End. busy must be a BusyStatus name such as Tentative, and more is raw XML added
        ' after BusyStatus, for example AllDayEvent or RecurrencePattern elements.
        Return "<Appointment><Subject>Test</Subject><Start>" & start.ToString("s") & "</Start><End>" &
            finish.ToString("s") & "</End><Categories>" & categories & "</Categories><BusyStatus>" & busy &
            "</BusyStatus>" & more & "</Appointment>"
    End Function

    Friend Function OpenSetup() As SmartProfile.Setup
        Dim form As New SmartProfile.Setup
        form.Show()
        ' Pumps messages until the form has set Pen or 5 s have passed, whichever comes first; a
        ' timeout is not an error, and the form is returned either way.
        Dim until As Date = Date.Now.AddSeconds(5)
        Do
            Application.DoEvents()
        Loop While form.Pen Is Nothing And Date.Now < until
        Return form
    End Function

    Friend Function OpenForm(Of T As {Form, New})() As T
        Dim form As New T
        form.Show()
        ' Only one DoEvents pass, so work the form defers past its first messages may not have run
        ' yet.
        Application.DoEvents()
        Return form
    End Function

    Friend Sub Tick(ByVal form As SmartProfile.Setup)
        ' Calls the protected OnTick through reflection, which raises Timer1's Tick event at once
        ' on this thread, whatever the interval and whether or not the timer is enabled.
        GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.Timer1, {EventArgs.Empty})
    End Sub

    Friend Function ActiveProfile() As String
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("ControlPanel\Profiles")
            ' CreateSubKey makes the key if it is missing; a missing value gives Nothing.
            Return CStr(key.GetValue("ActiveProfile"))
        End Using
    End Function

    Friend Sub SetActiveProfile(ByVal profile As String)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("ControlPanel\Profiles")
            key.SetValue("ActiveProfile", profile)
        End Using
    End Sub

    ''' <summary>Waits up to 15 s for a stand-in the program started to have done its work.</summary>
    Friend Sub WaitForStandIn(ByVal done As Func(Of Boolean))
        ' Polls every 100 ms and returns quietly on timeout, so the assertion that follows is what
        ' reports a failure.
        Dim until As Date = Date.Now.AddSeconds(15)
        Do Until done() Or Date.Now > until
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Friend Function WaitForProfile(ByVal profile As String) As String
        WaitForStandIn(Function() ActiveProfile() = profile)
        ' Returns the value actually found rather than a Boolean, so a failed Assert.Equal shows
        ' which profile was set.
        Return ActiveProfile()
    End Function

    Friend Function ReadProfileFile(ByVal root As String) As String
        Return File.ReadAllText(root & "/Program Files/SmartProfile/Profile.txt").Trim()
    End Function

End Module
