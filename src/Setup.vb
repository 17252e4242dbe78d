' Runs the settings form of a Windows Mobile tool that switches the device profile (Normal,
' Silent, Meeting, Outdoor, Loud) based on calendar appointments, a manual time window or
' per-weekday override periods. Load fills the two profile lists and the duration list, applies
' override defaults and then the saved Settings.txt, and starts Timer1 when the form is not meant
' to be shown. Each tick calls ReadCalendar, which decides whether to switch, confirms the switch
' by reading the active profile from the registry, and passes the next time of interest to
' RunAppAtTime. Most control handlers copy their values into SettingValues, and SaveSettings
' writes that state back in the key order LoadSettings relies on. The public fields carry the
' switch state from one tick to the next.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing
Imports Microsoft.WindowsMobile.PocketOutlook
Imports Microsoft.WindowsMobile.Status

Public Class Setup

    ' Key Stuff (defining constants and arrow key codes)
    Friend Const KEYEVENTF_EXTENDEDKEY As Integer = &H1
    Friend Const KEYEVENTF_KEYUP As Integer = &H2
    Friend Const KEYEVENTF_SILENT As Integer = &H4
    Friend Const VK_DOWN As Integer = 40
    Friend Const VK_TSOFT1 As Integer = &H70
    Friend Const VK_TSOFT2 As Integer = &H71
    Friend Const VK_THOME As Integer = &H5B
    Friend Const VK_TBACK As Integer = &H1B
    Friend Const VK_TACTION As Integer = &HD
    ''' <summary>
    ''' Manual-mode window, rebuilt on every manual-mode tick from the SettingValues start and end
    ''' text.
    ''' </summary>
    Public FullStartDate As Date
    Public FullEndDate As Date
    Public Pen As Pen
    Public Graphics As Graphics
    Public CurrentProfile As String
    ''' <summary>
    ''' True once a switch away from the normal profile has been confirmed (or, in manual mode,
    ''' issued); most ReadCalendar branches test it so a switch is not repeated on every tick.
    ''' </summary>
    Public Switched As Boolean
    ''' <summary>
    ''' Set by GetNextAppt to the next appointment start, or to one hour ahead; FutureOverride may
    ''' replace it with an earlier override start.
    ''' </summary>
    Public WakeupDateTime As Date
    Public WakeupProgram As String
    ''' <summary>
    ''' Starts at 1 and is reset to 1 after each confirmed switch; once it exceeds 3, every further
    ''' failed check runs the profile change again.
    ''' </summary>
    Public VerificationCount As Integer
    ''' <summary>
    ''' True while a profile change has been launched but the registry does not yet report it;
    ''' ReadCalendar skips the calendar search while it is set.
    ''' </summary>
    Public Verification As Boolean
    ''' <summary>
    ''' End of the appointment that caused the current switch; the switch back to normal is
    ''' considered only after Now passes it.
    ''' </summary>
    Public CurrentEnd As Date
    ''' <summary>
    ''' Kept from the last found appointment so that verification ticks, which skip the search,
    ''' still know the end and categories.
    ''' </summary>
    Public outApptEnd As Date
    Public outApptCat As String
    Public FlightMode As Boolean
    ''' <summary>
    ''' Requests a refresh of the appointment collection; UpdateColCount delays that refresh by a
    ''' few ticks.
    ''' </summary>
    Public UpdateCol As Boolean
    Public UpdateColCount As Integer
    ''' <summary>
    ''' Set when the current switch came from a weekday override; Override then returns the stored
    ''' D1, D2 and profile instead of testing the clock again.
    ''' </summary>
    Public SwitchedDueToOverride As Boolean
    Public CurrentOverrideD1 As Date
    Public CurrentOverrideD2 As Date
    Public OverrideProfile As String
    ''' <summary>
    ''' Mode flag read by ValidTimeRange; FutureOverride sets it only for the length of its own
    ''' calls and clears it before returning.
    ''' </summary>
    Public Future As Boolean = False

    ' Key Stuff
    Friend Declare Sub keybd_event Lib "coredll.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

    Private Declare Function sndPlaySound Lib "CoreDll.dll" (ByVal SoundName As String, ByVal Flag As Integer) As Integer
    Friend Const SND_ASYNC As Integer = &H1 'Play asynchronously
    Friend Const SND_LOOP As Integer = &H8
    Friend Const SND_MEMORY As Integer = &H4
    Friend Const SND_NODEFAULT As Integer = &H2
    Friend Const SND_NOSTOP As Integer = &H10
    Friend Const SND_SYNC As Integer = &H0 'Play synchronously (default)

    ''' <summary>
    ''' Order matters: the lists must hold their items before LoadSettings sets SelectedIndex on
    ''' them, and LoadOverrideDefaults must run before LoadSettings so saved per-day values replace
    ''' the defaults.
    ''' </summary>
    Private Sub Setup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        globalOutSession = New OutlookSession
        globalOutApptCol = globalOutSession.Appointments.Items
        ' Passing False sorts the appointments by start time in ascending order.
        globalOutApptCol.Sort("Start", False)
        LoadProfiles()
        LoadFromNow()
        LoadOverrideDefaults()
        LoadSettings()
        Switched = False
        ' Switch state always starts cleared, so nothing is assumed about the profile that is
        ' active at launch.
        Verification = False ' Verify that switch to meeting profile occurred
        VerificationCount = 1 ' Limit number of times to switch to profile
        FlightMode = False
        ' Program launched by Run and passed to RunAppAtTime, with a profile name or
        ' "QuickApp-On"/"QuickApp-Off" as its argument.
        WakeupProgram = Path & "\Program Files\SmartProfile\ChangeProfile.exe"
        ' When the form is not meant to be shown, monitoring starts at once and the form is sent
        ' away with a Back key press.
        If Not SetupVisible Then
            Timer1.Enabled = True
            MinimizeApp()
        End If
    End Sub

    ''' <summary>
    ''' Day(0) to Day(6) are indexed by DayOfWeek, Sunday to Saturday; every period starts off
    ''' disabled as 09:00-17:00, and profile index 2 is "Meeting" in the lists LoadProfiles builds.
    ''' </summary>
    Private Sub LoadOverrideDefaults()
        Dim D As Integer
        For D = 0 To 6
            SettingValues.Day(D).UseDay = "N"
            SettingValues.Day(D).Period1 = "N" : SettingValues.Day(D).BegTime1 = "09:00" : SettingValues.Day(D).EndTime1 = "17:00" : SettingValues.Day(D).Profile1 = 2
            SettingValues.Day(D).Period2 = "N" : SettingValues.Day(D).BegTime2 = "09:00" : SettingValues.Day(D).EndTime2 = "17:00" : SettingValues.Day(D).Profile2 = 2
            SettingValues.Day(D).Period3 = "N" : SettingValues.Day(D).BegTime3 = "09:00" : SettingValues.Day(D).EndTime3 = "17:00" : SettingValues.Day(D).Profile3 = 2
        Next
    End Sub

    ''' <summary>
    ''' Saves, restarts monitoring and clears Switched so the next tick evaluates the calendar from
    ''' scratch with the new settings.
    ''' </summary>
    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        MinimizeApp()
        SaveSettings()
        Timer1.Enabled = True
        Switched = False
        ' Brings the startup shortcut in line with the checkbox, in case the handler did not run.
        AutoStartup()
        ' Compare returns a value of 0 or less when Now is at or before globalApptColDate, and
        ' only then is a refresh of the appointment collection requested.
        If Date.Compare(Date.Now, globalApptColDate) <= 0 Then
            UpdateCol = True
        End If
    End Sub

    ''' <summary>
    ''' Sends a full press of the Back key, key-down and then key-up; without the key-up event the
    ''' key would stay logically pressed.
    ''' </summary>
    Private Sub MinimizeApp()
        keybd_event(VK_TBACK, 0, 0, 0)
        keybd_event(VK_TBACK, 0, KEYEVENTF_KEYUP, 0)
    End Sub

    ''' <summary>
    ''' Closes without calling SaveSettings, so changes made since the last save are not written to
    ''' Settings.txt.
    ''' </summary>
    Private Sub MenuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCancel.Click
        Me.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Reads lines in the form "Heading = Entry" and routes each entry to a control or to
    ''' SettingValues; if the file does not exist, the defaults from Load stay in place.
    ''' </summary>
    Private Sub LoadSettings() '________________________________________________________________________ Open Settings file of data
        Dim DayIdx As Integer, sline As String, idx As Integer, Heading As String, Entry As String
        Dim FileName As String = Path & "\My Documents\Settings.txt"
        If File.Exists(FileName) Then
            Dim objReader As New StreamReader(FileName)
            sline = objReader.ReadLine()
            Do Until sline Is Nothing
                idx = InStr(sline, "=", CompareMethod.Text)
                ' idx is 1-based, so the "=" must come at position 3 or later: lines with fewer
                ' than two characters before it, or with no "=", are skipped.
                If idx > 2 Then
                    Heading = Trim(Mid(sline, 1, idx - 1))
                    Entry = Trim(Mid(sline, idx + 1))
                    ' Headings are matched exactly and case-sensitively, and unknown headings are
                    ' ignored; a Checked value that changes fires that checkbox's handler, which
                    ' updates SettingValues and, for ActiveAtStartup, the startup shortcut.
                    Select Case Heading
                        Case "ActiveAtStartup"
                            If Entry = "Y" Then
                                ckbActiveStartup.Checked = True
                            Else
                                ckbActiveStartup.Checked = False
                            End If
                        Case "Automatic"
                            If Entry = "Y" Then
                                ckbAutomatic.Checked = True
                            Else
                                ckbAutomatic.Checked = False
                            End If
                        Case "Busy"
                            If Entry = "Y" Then
                                CkbBusy.Checked = True
                            Else
                                CkbBusy.Checked = False
                            End If
                        Case "Free"
                            If Entry = "Y" Then
                                ckbFree.Checked = True
                            Else
                                ckbFree.Checked = False
                            End If
                        Case "Tentative"
                            If Entry = "Y" Then
                                ckbTentative.Checked = True
                            Else
                                ckbTentative.Checked = False
                            End If
                        Case "OutofOffice"
                            If Entry = "Y" Then
                                ckbOutofOffice.Checked = True
                            Else
                                ckbOutofOffice.Checked = False
                            End If
                        Case "EndDate"
                            ' Setting these label texts fires their TextChanged handlers, which
                            ' copy the text into SettingValues.EndDate, EndTime and EndPM.
                            lblEndDate.Text = Entry
                        Case "EndTime"
                            lblEndTime.Text = Entry
                        Case "EndPM"
                            If Entry = "Y" Then
                                lblEndPM.Text = "PM"
                            Else
                                lblEndPM.Text = "AM"
                            End If
                        Case "FromNow"
                            ' The index change recomputes the end from now, so the saved end read
                            ' above is put back.
                            Dim SavedEnd() As String = {lblEndDate.Text, lblEndTime.Text, lblEndPM.Text}
                            ' CInt throws on non-numeric text. The restore on the next line only
                            ' has values to put back because SaveSettings writes the End lines
                            ' before FromNow.
                            cmbFromNow.SelectedIndex = CInt(Entry)
                            lblEndDate.Text = SavedEnd(0) : lblEndTime.Text = SavedEnd(1) : lblEndPM.Text = SavedEnd(2)
                        Case "Normal"
                            cmbNormal.SelectedIndex = CInt(Entry)
                        Case "Meeting"
                            cmbMeeting.SelectedIndex = CInt(Entry)
                        Case "Day"
                            ' Sets which day the following per-day keys apply to; if a file lacks
                            ' Day lines, DayIdx keeps its initial 0 and the entries go to Sunday.
                            DayIdx = CInt(Entry)
                        Case "Override"
                            SettingValues.Day(DayIdx).UseDay = Entry
                        Case "Period1"
                            SettingValues.Day(DayIdx).Period1 = Entry
                        Case "Beg1"
                            SettingValues.Day(DayIdx).BegTime1 = Entry
                        Case "End1"
                            SettingValues.Day(DayIdx).EndTime1 = Entry
                        Case "Profile1"
                            SettingValues.Day(DayIdx).Profile1 = CInt(Entry)
                        Case "Period2"
                            SettingValues.Day(DayIdx).Period2 = Entry
                        Case "Beg2"
                            SettingValues.Day(DayIdx).BegTime2 = Entry
                        Case "End2"
                            SettingValues.Day(DayIdx).EndTime2 = Entry
                        Case "Profile2"
                            SettingValues.Day(DayIdx).Profile2 = CInt(Entry)
                        Case "Period3"
                            SettingValues.Day(DayIdx).Period3 = Entry
                        Case "Beg3"
                            SettingValues.Day(DayIdx).BegTime3 = Entry
                        Case "End3"
                            SettingValues.Day(DayIdx).EndTime3 = Entry
                        Case "Profile3"
                            SettingValues.Day(DayIdx).Profile3 = CInt(Entry)
                        Case "Unlock"
                            If Entry = "Y" Then
                                SettingValues.Unlock = True
                            Else
                                SettingValues.Unlock = False
                            End If
                        Case "Code"
                            SettingValues.Code = Entry
                    End Select
                End If
                sline = objReader.ReadLine
            Loop
            objReader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes SettingValues rather than the controls, one "Heading = Value" line per setting, in
    ''' the same order LoadSettings expects: End fields before FromNow, and each Day line before
    ''' that day's entries.
    ''' </summary>
    Private Sub SaveSettings() '________________________________________________________________________ Save the settings to file
        Dim d As Integer
        Dim Outrec As String
        Dim FileName As String = Path & "\My Documents\Settings.txt"
        ' This StreamWriter constructor replaces any existing file, so each save is a full
        ' rewrite.
        Dim objWriter As New StreamWriter(FileName)
        If SettingValues.ActiveAtStartup Then
            Outrec = "ActiveAtStartup = Y"
        Else
            Outrec = "ActiveAtStartup = N"
        End If
        objWriter.WriteLine(Outrec)
        If SettingValues.Automatic Then
            Outrec = "Automatic = Y"
        Else
            Outrec = "Automatic = N"
        End If
        objWriter.WriteLine(Outrec)
        If SettingValues.Busy Then
            Outrec = "Busy = Y"
        Else
            Outrec = "Busy = N"
        End If
        objWriter.WriteLine(Outrec)
        If SettingValues.Free Then
            Outrec = "Free = Y"
        Else
            Outrec = "Free = N"
        End If
        objWriter.WriteLine(Outrec)
        If SettingValues.Tentative Then
            Outrec = "Tentative = Y"
        Else
            Outrec = "Tentative = N"
        End If
        objWriter.WriteLine(Outrec)
        If SettingValues.OutofOffice Then
            Outrec = "OutofOffice = Y"
        Else
            Outrec = "OutofOffice = N"
        End If
        objWriter.WriteLine(Outrec)
        Outrec = "EndDate = " & SettingValues.EndDate
        objWriter.WriteLine(Outrec)
        Outrec = "EndTime = " & SettingValues.EndTime
        objWriter.WriteLine(Outrec)
        If SettingValues.EndPM Then
            Outrec = "EndPM = Y"
        Else
            Outrec = "EndPM = N"
        End If
        objWriter.WriteLine(Outrec)
        ' FromNow, Normal and Meeting are saved as list indexes, so their meaning depends on the
        ' item order in LoadFromNow and LoadProfiles.
        Outrec = "FromNow = " & SettingValues.FromNow.ToString
        objWriter.WriteLine(Outrec)
        Outrec = "Normal = " & SettingValues.Normal.ToString
        objWriter.WriteLine(Outrec)
        Outrec = "Meeting = " & SettingValues.Meeting.ToString
        objWriter.WriteLine(Outrec)
        ' A "Day = d" line opens each of the seven blocks; LoadSettings uses it to route the next
        ' thirteen lines to Day(d).
        For d = 0 To 6
            Outrec = "Day = " & d
            objWriter.WriteLine(Outrec)
            Outrec = "Override = " & SettingValues.Day(d).UseDay
            objWriter.WriteLine(Outrec)
            Outrec = "Period1 = " & SettingValues.Day(d).Period1
            objWriter.WriteLine(Outrec)
            Outrec = "Beg1 = " & SettingValues.Day(d).BegTime1
            objWriter.WriteLine(Outrec)
            Outrec = "End1 = " & SettingValues.Day(d).EndTime1
            objWriter.WriteLine(Outrec)
            Outrec = "Profile1 = " & SettingValues.Day(d).Profile1
            objWriter.WriteLine(Outrec)
            Outrec = "Period2 = " & SettingValues.Day(d).Period2
            objWriter.WriteLine(Outrec)
            Outrec = "Beg2 = " & SettingValues.Day(d).BegTime2
            objWriter.WriteLine(Outrec)
            Outrec = "End2 = " & SettingValues.Day(d).EndTime2
            objWriter.WriteLine(Outrec)
            Outrec = "Profile2 = " & SettingValues.Day(d).Profile2
            objWriter.WriteLine(Outrec)
            Outrec = "Period3 = " & SettingValues.Day(d).Period3
            objWriter.WriteLine(Outrec)
            Outrec = "Beg3 = " & SettingValues.Day(d).BegTime3
            objWriter.WriteLine(Outrec)
            Outrec = "End3 = " & SettingValues.Day(d).EndTime3
            objWriter.WriteLine(Outrec)
            Outrec = "Profile3 = " & SettingValues.Day(d).Profile3
            objWriter.WriteLine(Outrec)
        Next
        If SettingValues.Unlock Then
            Outrec = "Unlock = Y"
        Else
            Outrec = "Unlock = N"
        End If
        objWriter.WriteLine(Outrec)
        Outrec = "Code = " & SettingValues.Code
        objWriter.WriteLine(Outrec)
        objWriter.Close()
    End Sub

    ''' <summary>
    ''' Keeps the startup shortcut in step with the checkbox: the shortcut is copied from the
    ''' program folder only when it is absent, and deleted when the box is cleared.
    ''' </summary>
    Private Sub ckbActiveStartup_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbActiveStartup.CheckedChanged
        Dim sourcePath As String = Path & "\Program Files\SmartProfile\SmartProfile.lnk"
        Dim destShort As String = Path & "\Windows\Startup\SmartProfile.lnk"
        If ckbActiveStartup.Checked Then
            SettingValues.ActiveAtStartup = True
            If Not File.Exists(Path & "\Windows\Startup\SmartProfile.lnk") Then
                File.Copy(sourcePath, destShort)
            End If
        Else
            SettingValues.ActiveAtStartup = False
            File.Delete(destShort)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the shortcut sync from the checkbox state alone, without touching SettingValues.
    ''' </summary>
    Private Sub AutoStartup()
        Dim sourcePath As String = Path & "\Program Files\SmartProfile\SmartProfile.lnk"
        Dim destShort As String = Path & "\Windows\Startup\SmartProfile.lnk"
        If ckbActiveStartup.Checked Then
            If Not File.Exists(destShort) Then
                File.Copy(sourcePath, destShort)
            End If
        Else
            File.Delete(destShort)
        End If
    End Sub


    ''' <summary>
    ''' Both lists get the same five names in the same order, so a stored index means the same
    ''' profile in either list; TimeValid reads override profiles through cmbNormal.Items. The
    ''' defaults are index 0 "Normal" and index 2 "Meeting".
    ''' </summary>
    Private Sub LoadProfiles()
        cmbNormal.Items.Add("Normal")
        cmbMeeting.Items.Add("Normal")
        cmbNormal.Items.Add("Silent")
        cmbMeeting.Items.Add("Silent")
        cmbNormal.Items.Add("Meeting")
        cmbMeeting.Items.Add("Meeting")
        cmbNormal.Items.Add("Outdoor")
        cmbMeeting.Items.Add("Outdoor")
        cmbNormal.Items.Add("Loud")
        cmbMeeting.Items.Add("Loud")
        cmbNormal.SelectedIndex = 0
        cmbMeeting.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' Entries are fixed-width, and CalcAddTime reads them by position: two characters of number,
    ''' then the unit from character 4. The leading space in " 1 hour" keeps that layout.
    ''' </summary>
    Private Sub LoadFromNow()
        cmbFromNow.Items.Add("05 mins")
        cmbFromNow.Items.Add("15 mins")
        cmbFromNow.Items.Add("30 mins")
        cmbFromNow.Items.Add("45 mins")
        cmbFromNow.Items.Add(" 1 hour")
        cmbFromNow.Items.Add(" 2 hours")
        cmbFromNow.Items.Add(" 4 hours")
        cmbFromNow.Items.Add(" 8 hours")
        cmbFromNow.Items.Add("12 hours")
        cmbFromNow.Items.Add("24 hours")
        cmbFromNow.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Automatic mode disables the manual duration controls; leaving it re-enables them and
    ''' recomputes the end time from the current moment.
    ''' </summary>
    Private Sub ckbAutomatic_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbAutomatic.CheckedChanged
        If ckbAutomatic.Checked Then
            SettingValues.Automatic = True
            DisableFromNow()
        Else
            SettingValues.Automatic = False
            EnableFromNow()
            SetFromNow()
        End If
    End Sub

    Private Sub ckbBusy_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CkbBusy.CheckedChanged
        If CkbBusy.Checked Then
            SettingValues.Busy = True
        Else
            SettingValues.Busy = False
        End If
    End Sub

    Private Sub ckbFree_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbFree.CheckedChanged
        If ckbFree.Checked Then
            SettingValues.Free = True
        Else
            SettingValues.Free = False
        End If
    End Sub

    Private Sub ckbTentative_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbTentative.CheckedChanged
        If ckbTentative.Checked Then
            SettingValues.Tentative = True
        Else
            SettingValues.Tentative = False
        End If
    End Sub

    Private Sub cmbFromNow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFromNow.SelectedIndexChanged
        SetFromNow()
    End Sub

    ''' <summary>
    ''' Records the duration index, sets the manual start to now and writes now plus the duration
    ''' into the end labels, whose TextChanged handlers store it. For example, "30 mins" chosen at
    ''' 14:50 gives an end of "03:20" PM.
    ''' </summary>
    Private Sub SetFromNow()
        Dim AddMin As Double
        SettingValues.FromNow = cmbFromNow.SelectedIndex
        SettingValues.StartDate = DateTime.Now.Date
        ' GetCurrentTime sets SettingValues.StartPM through its ByRef argument.
        SettingValues.StartTime = GetCurrentTime(Now, SettingValues.StartPM) '____________________ Get current time
        AddMin = CalcAddTime() '___________________________________________________________________ Get amount of time to add
        Dim addedDT As DateTime = DateTime.Now.AddMinutes(AddMin) '________________________________ Add the time to current time
        ' The date is turned into text by VB's implicit conversion, so the label holds the date in
        ' the device's short date format.
        lblEndDate.Text = addedDT.Date()
        lblEndTime.Text = GetCurrentTime(addedDT, SettingValues.EndPM)
        If SettingValues.EndPM Then
            lblEndPM.Text = "PM"
        Else
            lblEndPM.Text = "AM"
        End If
    End Sub

    Private Sub cmbNormal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNormal.SelectedIndexChanged
        SettingValues.Normal = cmbNormal.SelectedIndex
    End Sub

    Private Sub cmbMeeting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMeeting.SelectedIndexChanged
        SettingValues.Meeting = cmbMeeting.SelectedIndex
    End Sub

    Private Sub EnableFromNow()
        cmbFromNow.Enabled = True
        lblEndDate.Enabled = True
        lblEndTime.Enabled = True
        lblEndPM.Enabled = True
    End Sub
    Private Sub DisableFromNow()
        cmbFromNow.Enabled = False
        lblEndDate.Enabled = False
        lblEndTime.Enabled = False
        lblEndPM.Enabled = False
    End Sub

    ''' <summary>
    ''' Called on every Timer1 tick. In manual mode it switches inside the saved start/end window.
    ''' In automatic mode it applies a weekday override if one is active; otherwise it looks for a
    ''' current appointment, confirms the profile against the registry over later ticks, and passes
    ''' the next time of interest to RunAppAtTime. Any exception is shown in a message box and the
    ''' tick ends.
    ''' </summary>
    Private Sub ReadCalendar()
        Dim sAMPM As String, pStartDate As Date
        Dim value As Boolean, ActiveProfile As Boolean
        Dim Categories As String = ""
        ' Find Appointment
        Dim outAppt As Appointment = Nothing
        Dim outOverrideD1 As Date
        Dim outOverrideD2 As Date
        Dim outOverrideProfile As String = ""
        Dim ProfileName As String

        Try
            If Not SettingValues.Automatic Then
                '____________________ This section pertains to manual time settings for switching to Meeting mode
                If SettingValues.StartPM Then
                    sAMPM = "PM"
                Else
                    sAMPM = "AM"
                End If
                ' The date and the time/AM-PM text are joined and converted back to a Date by VB's
                ' implicit string conversion.
                FullStartDate = SettingValues.StartDate & " " & SettingValues.StartTime & " " & sAMPM
                If SettingValues.EndPM Then
                    sAMPM = "PM"
                Else
                    sAMPM = "AM"
                End If
                FullEndDate = SettingValues.EndDate & " " & SettingValues.EndTime & " " & sAMPM
                pStartDate = Now
                Dim NowText As String, FullStartText As String, FullEndText As String
                ' Fixed-width year-first text with a 24-hour clock sorts the same way as the times
                ' themselves, so the string comparisons below order the times correctly.
                NowText = pStartDate.ToString("yyyy/MM/dd HH:mm:ss")
                FullStartText = FullStartDate.ToString("yyyy/MM/dd HH:mm:ss")
                FullEndText = FullEndDate.ToString("yyyy/MM/dd HH:mm:ss")
                ' The start is exclusive and the end inclusive; Switched stops a switch from being
                ' issued again on later ticks inside the window.
                If NowText > FullStartText And NowText <= FullEndText And Switched = False Then
                    ' Start Meeting mode
                    ProfileName = cmbMeeting.Items(SettingValues.Meeting)
                    Switched = True
                    Run(WakeupProgram, ProfileName)
                    ' Profile.txt gets the normal profile name while switched, and "None" when
                    ' automatic mode is idle.
                    SaveProfile(cmbNormal.Items(SettingValues.Normal))
                    RunAppAtTime(WakeupProgram, FullEndDate)
                End If
                ' Past the end only the flag is cleared; this branch issues no Run call to restore
                ' the normal profile.
                If NowText > FullEndText And Switched = True Then
                    ' End Meeting mode
                    Switched = False
                    Exit Sub
                End If
            Else
                '____________________ This section is called when automatic profile selection is active
                If Override(outOverrideD1, outOverrideD2, outOverrideProfile) = False Then
                    '______________________ There is no override
                    pStartDate = Now
                    ' While a switch is waiting to be confirmed, the search is skipped and value
                    ' stays False, so the earlier outApptEnd and outApptCat are used.
                    If Verification = False Then
                        Dim sStatus As String = BuildStatus()
                        GetCategories(Categories)
                        Find.BegDate = Nothing
                        Find.EndDate = Nothing
                        Find.SearchDate = pStartDate
                        Find.Categories = Categories
                        Find.BusyStatus = sStatus
                        ' Counts ticks before refreshing: starting from UpdateColCount = 1 after a
                        ' switch, the counter reaches 2 and then 3, and UpdateApptCol runs on the
                        ' third tick and resets the counter to 0.
                        If UpdateCol Then
                            If UpdateColCount > 2 Then
                                UpdateCol = False
                                UpdateColCount = 0
                                UpdateApptCol()
                            Else
                                UpdateColCount = UpdateColCount + 1
                            End If
                        End If
                        GetAppt(Find, outAppt, value)
                        If value Then
                            outApptEnd = outAppt.End
                            outApptCat = outAppt.Categories
                        End If
                    End If
                    ' Switching is needed when a matching appointment was found now, or when an
                    ' earlier attempt is still unconfirmed, and no switch is in effect.
                    If (value = True Or Verification) And Switched = False Then
                        SystemIdleTimerReset()
                        ProfileName = MeetingProfile(outApptCat)
                        ' The profile is launched only on the first attempt; verification ticks
                        ' only check the registry.
                        If Verification = False Then Run(WakeupProgram, ProfileName)
                        ActiveProfile = CheckActiveProfile(ProfileName)
                        If ActiveProfile Then
                            Verification = False
                            Switched = True
                            VerificationCount = 1
                            ' An appointment whose categories contain "Flight Mode" also runs
                            ' "QuickApp-Off", and FlightMode makes the return path run
                            ' "QuickApp-On".
                            If InStr(outApptCat, "Flight Mode") > 0 Then
                                Run(WakeupProgram, "QuickApp-Off")
                                FlightMode = True
                            End If
                            UpdateCol = True
                            UpdateColCount = 1
                        Else
                            Verification = True
                            VerificationCount = VerificationCount + 1
                        End If
                        ' Retry trace: the first failed check raises the count to 2 and the next
                        ' to 3, with no new Run. The third failed check raises it to 4, and from
                        ' then on each failed tick runs the profile again.
                        If ActiveProfile = False And VerificationCount > 3 Then Run(WakeupProgram, ProfileName)
                        If Switched Then
                            SaveProfile(cmbNormal.Items(SettingValues.Normal))
                            Try
                                ' The appointment end is passed to RunAppAtTime; CurrentEnd is set
                                ' only if that call succeeds.
                                RunAppAtTime(WakeupProgram, outApptEnd)
                                CurrentEnd = outApptEnd
                            Catch ex As Exception
                                MessageBox.Show(ex.Message & "outApptEnd: " & outApptEnd, "Setup.ReadCalendar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            End Try
                        End If
                        SystemIdleTimerReset()
                    ElseIf pStartDate > CurrentEnd And Switched = True Then
                        SystemIdleTimerReset()
                        ActiveProfile = CheckActiveProfile(cmbNormal.Items(SettingValues.Normal))
                        If ActiveProfile Then
                            Verification = False
                            Switched = False
                            VerificationCount = 1
                            If FlightMode Then
                                Run(WakeupProgram, "QuickApp-On")
                                FlightMode = False
                            End If
                        Else
                            Verification = True
                            VerificationCount = VerificationCount + 1
                        End If
                        If ActiveProfile = False And VerificationCount > 3 Then
                            Run(WakeupProgram, cmbNormal.Items(SettingValues.Normal))
                        End If
                        SystemIdleTimerReset()
                    End If
                    ' Nothing active and nothing pending, so the next wake time is chosen: the
                    ' next appointment start or one hour ahead, moved earlier when an override
                    ' begins first.
                    If value = False And Verification = False And Switched = False Then
                        GetNextAppt()
                        If FutureOverride(WakeupDateTime, outOverrideD1) Then WakeupDateTime = outOverrideD1
                        ' Marks that no switch is in effect.
                        SaveProfile("None")
                        Try
                            RunAppAtTime(WakeupProgram, WakeupDateTime)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message & "WakeupDateTime: " & WakeupDateTime, "Setup.ReadCalendar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        End Try
                    End If
                Else
                    '_____________________ Override in effect
                    If Switched = False Then
                        If CheckActiveProfile(outOverrideProfile) Then
                            Switched = True
                            SaveProfile(cmbNormal.Items(SettingValues.Normal))
                            RunAppAtTime(WakeupProgram, outOverrideD2)
                            SwitchedDueToOverride = True
                            CurrentOverrideD1 = outOverrideD1
                            CurrentOverrideD2 = outOverrideD2
                            OverrideProfile = outOverrideProfile
                        Else
                            Run(WakeupProgram, outOverrideProfile)
                        End If
                    End If
                    pStartDate = Now
                    ' The return to normal is tried only from 30 seconds after the override end,
                    ' and then on each tick until the normal profile is confirmed.
                    If pStartDate > outOverrideD2.AddSeconds(30) And Switched Then
                        If CheckActiveProfile(cmbNormal.Items(SettingValues.Normal)) Then
                            Switched = False
                            SwitchedDueToOverride = False
                        Else
                            Run(WakeupProgram, cmbNormal.Items(SettingValues.Normal))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Setup.ReadCalendar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the profile from category text by the first "SP &lt;name&gt;" tag found, in the order
    ''' Normal, Silent, Meeting, Loud, Outdoor. For example, "Work, SP Loud" gives "Loud"; with no
    ''' tag, the Meeting list selection is used.
    ''' </summary>
    Private Function MeetingProfile(ByVal Categories As String) As String
        If InStr(Categories, "SP Normal") > 0 Then
            MeetingProfile = "Normal"
        ElseIf InStr(Categories, "SP Silent") > 0 Then
            MeetingProfile = "Silent"
        ElseIf InStr(Categories, "SP Meeting") > 0 Then
            MeetingProfile = "Meeting"
        ElseIf InStr(Categories, "SP Loud") > 0 Then
            MeetingProfile = "Loud"
        ElseIf InStr(Categories, "SP Outdoor") Then
            MeetingProfile = "Outdoor"
        Else
            MeetingProfile = cmbMeeting.Items(SettingValues.Meeting)
        End If
    End Function

    ''' <summary>
    ''' While switched, it reports an override only when the current switch came from one, so a
    ''' calendar-driven switch is not interrupted by an override. When not switched, yesterday's
    ''' periods are tested before today's.
    ''' </summary>
    Private Function Override(ByRef D1 As Date, ByRef D2 As Date, ByRef Profile As String) As Boolean
        Dim TestDate As Date, value As Boolean = False
        If Switched Then
            If SwitchedDueToOverride Then
                D1 = CurrentOverrideD1
                D2 = CurrentOverrideD2
                Profile = OverrideProfile
                value = True
            End If
        Else
            ' Yesterday is needed for periods that cross midnight: a Monday 22:00-06:00 period
            ' tested from Tuesday 02:00 gives D1 Monday 22:00 and D2 Tuesday 06:00, which covers
            ' now.
            TestDate = DateTime.Now.AddDays(-1)
            If TimeValid(TestDate, D1, D2, Profile) Then
                value = True
            Else
                TestDate = Date.Now
                If TimeValid(TestDate, D1, D2, Profile) Then value = True
            End If
        End If
        Return value
    End Function

    ''' <summary>
    ''' Looks up the weekday of TestDate. If that day's override is on, periods 1, 2 and 3 are tried
    ''' in order, and the first valid one sets D1, D2 and its profile name.
    ''' </summary>
    Private Function TimeValid(ByVal TestDate As Date, ByRef D1 As Date, ByRef D2 As Date, Optional ByRef Profile As String = "") As Boolean
        Dim DayNumber As DayOfWeek, T1 As String, T2 As String
        Dim value As Boolean = False
        DayNumber = TestDate.DayOfWeek
        If SettingValues.Day(DayNumber).UseDay = "Y" Then
            If SettingValues.Day(DayNumber).Period1 = "Y" Then
                T1 = SettingValues.Day(DayNumber).BegTime1
                T2 = SettingValues.Day(DayNumber).EndTime1
                If ValidTimeRange(T1, T2, TestDate, D1, D2) Then
                    Profile = cmbNormal.Items(SettingValues.Day(DayNumber).Profile1)
                    value = True
                End If
            End If
            If Not value And SettingValues.Day(DayNumber).Period2 = "Y" Then
                T1 = SettingValues.Day(DayNumber).BegTime2
                T2 = SettingValues.Day(DayNumber).EndTime2
                If ValidTimeRange(T1, T2, TestDate, D1, D2) Then
                    Profile = cmbNormal.Items(SettingValues.Day(DayNumber).Profile2)
                    value = True
                End If
            End If
            If Not value And SettingValues.Day(DayNumber).Period3 = "Y" Then
                T1 = SettingValues.Day(DayNumber).BegTime3
                T2 = SettingValues.Day(DayNumber).EndTime3
                If ValidTimeRange(T1, T2, TestDate, D1, D2) Then
                    Profile = cmbNormal.Items(SettingValues.Day(DayNumber).Profile3)
                    value = True
                End If
            End If
        End If
        Return value
    End Function

    ''' <summary>
    ''' Parses "HH:mm" by position (for example, "09:30" gives 9*60+30 = 570 minutes) and anchors
    ''' both times to TestDate's day. Normally it reports whether now lies in [D1, D2); in Future
    ''' mode it reports whether D1 falls after now but no later than TestDate.
    ''' </summary>
    Private Function ValidTimeRange(ByVal T1 As String, ByVal T2 As String, ByVal TestDate As Date, ByRef D1 As Date, ByRef D2 As Date) As Boolean
        Dim TestTime As Double, minutes As Double
        Dim CurrentDate As Date = DateTime.Now
        Dim value As Boolean
        TestTime = Val(Mid(T1, 1, 2)) * 60
        minutes = Val(Mid(T1, 4, 2))
        D1 = TestDate.Date.AddMinutes(TestTime + minutes)
        TestTime = Val(Mid(T2, 1, 2)) * 60
        minutes = Val(Mid(T2, 4, 2))
        D2 = TestDate.Date.AddMinutes(TestTime + minutes)
        ' An end earlier than the start means the period runs past midnight, so the end moves to
        ' the next day; for example, 22:00-06:00 ends at 06:00 the following morning.
        If Date.Compare(D1, D2) > 0 Then D2 = D2.AddDays(1)
        If Future Then
            If Date.Compare(D1, TestDate) <= 0 And Date.Compare(D1, CurrentDate) > 0 Then
                value = True
            End If
        Else
            If Date.Compare(D1, CurrentDate) <= 0 And Date.Compare(D2, CurrentDate) > 0 Then
                value = True
            End If
        End If
        Return value
    End Function

    ''' <summary>
    ''' Searches for an appointment starting within the next hour with the same categories and busy
    ''' statuses as the main search; if none is found, the wake time is one hour from now.
    ''' </summary>
    Private Sub GetNextAppt()
        ' ___________________________________ This sub is accessed when no active appointment override exists
        Dim Categories As String = ""
        Dim outAppt As Appointment = Nothing
        Dim value As Boolean
        Dim sStatus As String = BuildStatus() '_________________________ Gets status of appt
        GetCategories(Categories) '____________________________________ Get the categories
        Dim SearchEndPoint As Date = DateTime.Now '_____________________ Get current date
        ' BegDate/EndDate define a range search here, while ReadCalendar's current-appointment
        ' search sets only SearchDate; the unused fields are cleared each time because Find is
        ' shared.
        Find.SearchDate = Nothing
        Find.BegDate = SearchEndPoint
        Find.EndDate = SearchEndPoint.AddHours(1)
        Find.Categories = Categories '__________________________________ Set categories
        Find.BusyStatus = sStatus '_____________________________________ Set status
        GetAppt(Find, outAppt, value)
        If value Then
            WakeupDateTime = outAppt.Start
        Else
            WakeupDateTime = SearchEndPoint.AddHours(1)
        End If
    End Sub

    ''' <summary>
    ''' Reports an override period that starts after now and no later than the next appointment,
    ''' testing the day before and then the day itself so that periods crossing midnight are
    ''' included. D1 receives its start.
    ''' </summary>
    Private Function FutureOverride(ByVal NextApptDate As Date, ByRef D1 As Date) As Boolean
        Dim D2 As Date, value As Boolean = False
        Future = True
        Dim TestDate As Date = NextApptDate.AddDays(-1)
        If TimeValid(TestDate, D1, D2) Then
            value = True
        Else
            TestDate = NextApptDate
            If TimeValid(TestDate, D1, D2) Then value = True
        End If
        Future = False
        Return value
    End Function

    ''' <summary>
    ''' Each line is a one-letter type, a separator character and a category name; lines starting
    ''' with "I" are collected in one list and all others in the other. If the file is missing, Cat
    ''' is left unchanged.
    ''' </summary>
    Private Sub GetCategories(ByRef Cat As String) '_______________________ Get categories to use in searching the appointment database
        Dim sline As String, IntCat As String = "", ExtCat As String = ""
        Dim FileName As String = Path & "\My Documents\SelCats.txt"
        If File.Exists(FileName) Then
            Dim objReader As New StreamReader(FileName)
            sline = objReader.ReadLine() ' ____________________________________ Normally read categories from file
            Do Until sline Is Nothing
                If Mid(sline, 1, 1) = "I" Then
                    If IntCat <> Nothing Then IntCat = IntCat & "/"
                    IntCat = IntCat & Trim(Mid(sline, 3))
                Else
                    If ExtCat <> Nothing Then ExtCat = ExtCat & "/"
                    ExtCat = ExtCat & Trim(Mid(sline, 3))
                End If
                sline = objReader.ReadLine
            Loop
            objReader.Close()
            ' For lines "I Work" and "E Home" the result is "I=Work/ E=Home/"; with only E lines
            ' it starts with a space, as in " E=Home/".
            If IntCat <> Nothing Then Cat = "I=" & IntCat & "/"
            If ExtCat <> Nothing Then Cat = Cat & " E=" & ExtCat & "/"
        End If
    End Sub

    ''' <summary>
    ''' "05 mins" gives 5 minutes; " 1 hour" fails the "mins" test and gives " 1"*60 = 60; "12
    ''' hours" gives 720.
    ''' </summary>
    Private Function CalcAddTime() As Double
        Dim TimeAmount As String, AddMin As Double
        TimeAmount = cmbFromNow.Items(SettingValues.FromNow) ' ________ Get time text into a variable
        If Mid(TimeAmount, 4) = "mins" Then
            AddMin = Mid(TimeAmount, 1, 2)
        Else
            AddMin = Mid(TimeAmount, 1, 2) * 60
        End If
        Return AddMin
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of busy-status codes: all four boxes give "2,0,1,3", and Free
    ''' alone gives ",0" with a leading comma.
    ''' </summary>
    Private Function BuildStatus() As String
        Dim strStatus As String = ""
        If SettingValues.Busy Then strStatus = "2" 'Busy
        If SettingValues.Free Then strStatus = strStatus & ",0" 'Free
        If SettingValues.Tentative Then strStatus = strStatus & ",1" 'Tentative
        If SettingValues.OutofOffice Then strStatus = strStatus & ",3" 'OOO
        Return strStatus
    End Function

    ''' <summary>
    ''' While switched, RunAppAtTime receives Nothing as the time before the session, timer and
    ''' drawing objects are released.
    ''' </summary>
    Private Sub Setup_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Switched Then RunAppAtTime(WakeupProgram, Nothing)
        Pen.Dispose()
        Graphics.Dispose()
        Timer1.Dispose()
        globalOutSession.Dispose()
        Exit Sub
    End Sub

    Private Sub ckbOutofOffice_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOutofOffice.CheckedChanged
        If ckbOutofOffice.Checked Then
            SettingValues.OutofOffice = True
        Else
            SettingValues.OutofOffice = False
        End If
    End Sub

    ''' <summary>
    ''' Converts to a 12-hour clock and reports PM through the ByRef flag: 15:20 gives "03:20" with
    ''' PM, 12:05 gives "12:05" with PM, and 9:05 gives "9:05" with AM, since only hours above 12
    ''' are zero-padded.
    ''' </summary>
    Private Function GetCurrentTime(ByVal Dt As Date, ByRef PM As Boolean) As String '_________________________ Build time value (hour:minutes AM or PM)
        Dim sHour As String, sMinute As String
        PM = False
        sHour = Dt.Hour.ToString '_____________________________________________ Get hour
        sMinute = Dt.Minute.ToString("00") '_____________________________________ Get minutes
        If CInt(sHour) > 12 Then
            sHour = Format(CInt(sHour) - 12, "00")
            PM = True
        End If
        If sHour = 12 Then
            PM = True
        End If
        Return sHour & ":" & sMinute
    End Function

    ''' <summary>
    ''' Draws two separator lines on each paint; the Pen and Graphics fields are recreated and
    ''' disposed every time.
    ''' </summary>
    Private Sub Setup_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Me.Visible = True
        Pen = New Pen(Color.Black)
        Graphics = Me.CreateGraphics
        Graphics.DrawLine(Pen, 8, ckbActiveStartup.Top - 4, cmbNormal.Right, ckbActiveStartup.Top - 4)
        Graphics.DrawLine(Pen, 8, lblNormal.Top - 8, cmbNormal.Right, lblNormal.Top - 8)
        Pen.Dispose()
        Graphics.Dispose()
    End Sub

    ''' <summary>
    ''' Unlike Cancel, this saves the settings before exiting.
    ''' </summary>
    Private Sub MenuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuClose.Click
        SaveSettings()
        Me.Close()
        Application.Exit()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ReadCalendar()
    End Sub

    ''' <summary>
    ''' Overwrites Profile.txt with one profile name; a failure is shown in a message box and not
    ''' passed to the caller.
    ''' </summary>
    Private Sub SaveProfile(ByVal Profile As String)
        Try
            Dim FileName As String = Path & "\Program Files\SmartProfile\Profile.txt"
            Dim objWriter As New StreamWriter(FileName)
            objWriter.WriteLine(Profile)
            objWriter.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Setup.SaveProfile", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the name with the ActiveProfile value under the ControlPanel Profiles registry key
    ''' of the current user.
    ''' </summary>
    Private Function CheckActiveProfile(ByVal Profile As String) As Boolean
        Dim rkProfiles As Microsoft.Win32.RegistryKey, ActiveProfile As String, value As Boolean
        rkProfiles = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("ControlPanel\\Profiles")
        ActiveProfile = rkProfiles.GetValue("ActiveProfile")
        rkProfiles.Close()
        ' "Outdoor" is compared as "Loud", so a switch to Outdoor is confirmed when the registry
        ' reports Loud.
        If Profile = "Outdoor" Then Profile = "Loud"
        If Profile = ActiveProfile Then
            value = True
        Else
            value = False
        End If
        Return value
    End Function

    Private Sub MenuReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuReg.Click
        Dim RegistrationForm As New Registration
        RegistrationForm.Show()
    End Sub

    Private Sub MenuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAbout.Click
        Dim AboutForm As New About
        AboutForm.Show()
    End Sub

    Private Sub MenuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHelp.Click
        ' The help path is wrapped in quotes because it contains a space.
        Run("\windows\iexplore.exe", """" & Path & "\program files\smartprofile\smartprofile.htm""")
    End Sub

    Private Sub MenuCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCat.Click
        Dim CategoriesForm As New Categories
        CategoriesForm.Show()
    End Sub

    Private Sub MenuOverride_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOverride.Click
        Dim OverrideForm As New Sunday
        OverrideForm.Show()
    End Sub

    ''' <summary>
    ''' These three label handlers are the only shown path from the end-time labels into
    ''' SettingValues, which SaveSettings then writes.
    ''' </summary>
    Private Sub lblEndPM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEndPM.TextChanged
        If lblEndPM.Text = "PM" Then
            SettingValues.EndPM = True
        Else
            SettingValues.EndPM = False
        End If
    End Sub

    Private Sub lblEndDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEndDate.TextChanged
        SettingValues.EndDate = lblEndDate.Text
    End Sub

    Private Sub lblEndTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEndTime.TextChanged
        SettingValues.EndTime = lblEndTime.Text
    End Sub

    Private Sub MenuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOptions.Click
        Dim OptionsForm As New Options
        OptionsForm.Show()
    End Sub

End Class
