' Starts the application and holds the calendar search the rest of the program uses. Main finds
' the install folder and checks a registration code against the device owner's name, or else a
' trial window counted from a date stored in the registry, and runs the Setup form only if one of
' these passes. UpdateApptCol caches the appointments that end within about two days, plus one
' projected occurrence for each recurring item in Recur. GetAppt then filters both through
' ValidRecord and CheckCategories, using the criteria in a FindInfo. ProcessRecur and SetDayofWeek
' step a recurring item forward one occurrence at a time. The remaining helpers wrap native calls
' that set a text box's input mode and schedule an app wakeup.
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsMobile.Status
Imports Microsoft.WindowsMobile.PocketOutlook

Module Main
    ''' <summary>
    ''' Shared settings record; Main sizes its Day array before anything else runs.
    ''' </summary>
    Public SettingValues As structSettingValues
    ''' <summary>
    ''' ProcessRecur reads this module-level Find to decide how far to step a recurring item.
    ''' GetAppt and ValidRecord use their own Find parameter instead, so both must hold the same
    ''' criteria for the two scans to agree.
    ''' </summary>
    Public Find As FindInfo
    ''' <summary>
    ''' Edit-control message numbers that GetInput and SetInput send through SendMessage to read or
    ''' change a box's input mode.
    ''' </summary>
    Friend Const EM_GETINPUTMODE = 221
    Friend Const EM_SETINPUTMODE = 222
    ' Input Mode
    Friend Const EIM_T9 = &H1
    Friend Const EIM_NUMBERS = &H2
    Friend Const EIM_Text = &H3
    ' Input modes handed to SetInput
    Friend Enum CtlInputMode
        FullEntry = EIM_Text
        OnlyAlphanumeric = EIM_T9
    End Enum
    ''' <summary>
    ''' GetWindow command that returns the first child of a window; SetInput and GetInput use it to
    ''' reach the inner edit control.
    ''' </summary>
    Friend Const GW_CHILD = 5
    ' Send Message to All
    Friend Const HWND_BROADCAST = &HFFFF
    ' Send Message Command
    Friend Const WM_SETTINGCHANGE = 26
    ' Setting Change
    Friend Const SETTINGCHANGE_RESET = 12290
    ''' <summary>
    ''' SetInput stores the mode a box had before the change here, so a caller can restore it
    ''' afterwards.
    ''' </summary>
    Friend GlobalInputMode As Integer
    Public OrigValue As String
    Public Path As String
    Public SetupVisible As Boolean
    ''' <summary>
    ''' UpdateApptCol restricts this full appointment collection, so it has to hold a collection
    ''' before the first search.
    ''' </summary>
    Public globalOutSession As OutlookSession
    Public globalOutApptCol As AppointmentCollection
    ''' <summary>
    ''' Subset of globalOutApptCol whose items end between now and two days from now; UpdateApptCol
    ''' rebuilds it.
    ''' </summary>
    Public globalItemCol As AppointmentCollection
    ''' <summary>
    ''' Time after which GetAppt rebuilds the cache; each rebuild sets it to one day later.
    ''' </summary>
    Public globalApptColDate As DateTime
    ''' <summary>
    ''' One projected occurrence for each recurring item that lands in the two-day window. Each
    ''' entry is a detached copy, so changing it does not touch the calendar.
    ''' </summary>
    Public Recur() As Appointment
    ''' <summary>
    ''' The sequential layout and the eight Short fields, in this order, match the native SYSTEMTIME
    ''' layout that CeRunAppAtTime expects.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class SysTime
        Private myYear As Short
        Private myMonth As Short
        Private myDayofWeek As Short
        Private myDay As Short
        Private myHour As Short
        Private myMinute As Short
        Private mySecond As Short
        Private myMilliseconds As Short

        Public Property Year() As Short
            Get
                Return myYear
            End Get
            Set(ByVal value As Short)
                myYear = value
            End Set
        End Property

        Public Property Month() As Short
            Get
                Return myMonth
            End Get
            Set(ByVal value As Short)
                myMonth = value
            End Set
        End Property

        Public Property DayofWeek() As Short
            Get
                Return myDayofWeek
            End Get
            Set(ByVal value As Short)
                myDayofWeek = value
            End Set
        End Property

        Public Property Day() As Short
            Get
                Return myDay
            End Get
            Set(ByVal value As Short)
                myDay = value
            End Set
        End Property

        Public Property Hour() As Short
            Get
                Return myHour
            End Get
            Set(ByVal value As Short)
                myHour = value
            End Set
        End Property

        Public Property Minute() As Short
            Get
                Return myMinute
            End Get
            Set(ByVal value As Short)
                myMinute = value
            End Set
        End Property

        Public Property Second() As Short
            Get
                Return mySecond
            End Get
            Set(ByVal value As Short)
                mySecond = value
            End Set
        End Property

        Public Property Milliseconds() As Short
            Get
                Return myMilliseconds
            End Get
            Set(ByVal value As Short)
                myMilliseconds = value
            End Set
        End Property
    End Class

    Public Structure structSettingValues
        Dim ActiveAtStartup As Boolean
        Dim Automatic As Boolean
        Dim Busy As Boolean
        Dim Free As Boolean
        Dim Tentative As Boolean
        Dim OutofOffice As Boolean
        Dim FromNow As Integer
        Dim StartDate As String
        Dim StartTime As String
        Dim StartPM As Boolean
        Dim EndDate As String
        Dim EndTime As String
        Dim EndPM As Boolean
        Dim Normal As Integer
        Dim Meeting As Integer
        Dim Unlock As Boolean
        Dim Code As String
        Dim Day() As OverrideStructure
    End Structure

    ''' <summary>
    ''' Per-day override with up to three periods, each holding its own start and end time and a
    ''' profile number.
    ''' </summary>
    Public Structure OverrideStructure
        Dim UseDay As String
        Dim Period1 As String
        Dim BegTime1 As String
        Dim EndTime1 As String
        Dim Profile1 As Integer
        Dim Period2 As String
        Dim BegTime2 As String
        Dim EndTime2 As String
        Dim Profile2 As Integer
        Dim Period3 As String
        Dim BegTime3 As String
        Dim EndTime3 As String
        Dim Profile3 As Integer
    End Structure

    ''' <summary>
    ''' A first argument of "Minimize" (after trimming) starts with the setup form hidden; no
    ''' argument or any other argument shows it.
    ''' </summary>
    Public Sub Main(ByVal CommandLine() As String)
        Dim OriginalDate As Date
        Dim Today As Date = Date.Now
        Dim BadRegDate As Boolean
        ReDim SettingValues.Day(7)  '0 to 7, not used

        ' In this single-line nested If, the first Else belongs to the inner test and the second
        ' to the outer one, so an empty command line also sets SetupVisible to True.
        If CommandLine.Length > 0 Then If Trim(CommandLine(0)) = "Minimize" Then SetupVisible = False Else SetupVisible = True Else SetupVisible = True

        '-----Test Path
        Dim OKPath As Boolean = False
        ' Looks for the executable under "\Storage" first and then under the root. Whichever
        ' prefix works stays in Path, and GetOriginalDate reuses it to find the main executable.
        Path = "\Storage"
        Dim PathName As String = Path & "\Program Files\SmartProfile\ChangeProfile.exe"
        If IO.File.Exists(PathName) Then
            OKPath = True
        Else
            Path = ""
            PathName = Path & "\Program Files\SmartProfile\ChangeProfile.exe"
            If IO.File.Exists(PathName) Then OKPath = True
        End If

        If OKPath Then
            ' A valid code skips the trial check entirely, leaving BadRegDate False so Setup runs.
            If Not Registered(SystemState.OwnerName, LoadRegCode) Then
                GetOriginalDate(OriginalDate)
                Dim EndDate As Date
                Try
                    ' If AddDays throws, EndDate keeps its default minimum value, so the
                    ' comparison below treats the trial as expired.
                    EndDate = OriginalDate.AddDays(15)  'trial period for 15 days
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " Original:" & OriginalDate.ToString, "Original", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                ' Worked example: if the original date is day D, EndDate is D+15. The product
                ' still runs on D+15 and counts as expired from D+16, because only the date parts
                ' are compared.
                If Today.Date > EndDate.Date Then
                    MessageBox.Show("Product expired on " & EndDate.Date & ".", "SmartProfile", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    ' The registration form gets one chance to take a code. The stored code is
                    ' checked again after the dialog closes, and only a passing code lets Setup
                    ' run.
                    Dim Registration As New Registration
                    Registration.ShowDialog()

                    If Registered(SystemState.OwnerName, LoadRegCode) Then
                        BadRegDate = False
                    Else
                        BadRegDate = True
                    End If
                Else
                    BadRegDate = False
                End If
            End If

            If BadRegDate = False Then
                Dim Setup As New Setup
                Application.Run(Setup)
            End If

        Else
            MessageBox.Show("Product must be installed in 'phone storage', not on a storage card. " & _
                "Please uninstall product and reinstall in phone storage.", "SmartProfile", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Reads the trial start from the registry as an OLE Automation date number. When the value is
    ''' missing or above a fixed limit, it writes the current time instead. A start in the future is
    ''' moved back 14 days. Finally, if the main executable was written later than the result, that
    ''' write time becomes the start.
    ''' </summary>
    Private Sub GetOriginalDate(ByRef OriginalDate As Date)
        Dim AppDate As Date
        Dim tempString As String

        Dim Key As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens the key, or creates it if absent, so GetValue also works on first
        ' run.
        Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\CaltaRix")

        tempString = CStr(Key.GetValue("SmartProfile"))
        Dim Today As Date = Date.Now
        ' No stored value means first run: the current time is saved and becomes the start.
        If tempString Is Nothing Then
            tempString = Today.ToOADate
            Key.SetValue("SmartProfile", tempString)
            OriginalDate = Today
        ElseIf CDbl(tempString) <= CDbl("2958466") Then
            OriginalDate = Date.FromOADate(tempString)
        Else
            tempString = Today.ToOADate
            Key.SetValue("SmartProfile", tempString)
            OriginalDate = Today
        End If


        ' A start after today is set to 14 days ago. With the 15-day window in Main, that leaves
        ' EndDate at tomorrow, so expiry comes the day after.
        If OriginalDate.Date > Today.Date Then
            Try
                OriginalDate = Today.AddDays(-14)
            Catch ex As Exception
                MessageBox.Show(ex.Message & " RightNow:" & Today.ToString, "RightNow", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            tempString = Str(OriginalDate.ToOADate)
            Key.SetValue("SmartProfile", tempString)
        End If

        ' Uses the full timestamp, not just the date, whenever the file's last-write date is later
        ' than the stored start.
        AppDate = IO.File.GetLastWriteTime(Path & "\Program Files\SmartProfile\SmartProfile.exe")
        If AppDate.Date > OriginalDate.Date Then OriginalDate = AppDate

    End Sub

    ''' <summary>
    ''' Starts the process without waiting for it and disposes the returned handle at once. A start
    ''' failure shows a message box and is not passed on to the caller.
    ''' </summary>
    Public Sub Run(ByVal PathName As String, Optional ByVal CommandLine As String = "")
        Try
            Dim proc As Process = Process.Start(PathName, CommandLine)
            proc.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Main.Run", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Checksum test. RegNum is twice the sum of the character codes of ProgName. The owner-name
    ''' sum is multiplied by 23 and added to RegNum, and the result must equal the numeric RegCode.
    ''' For example, a three-letter name whose codes sum to 285 needs the code 285*23+RegNum.
    ''' </summary>
    Public Function Registered(ByVal OwnerName As String, ByVal RegCode As String) As Boolean
        Dim Sum As Integer
        Dim i As Integer
        Dim ProgName As String
        Dim RegNum As Integer
        Dim Sum1 As Integer
        Dim Sum2 As Integer
        Dim Beg1 As Integer
        Dim Beg2 As Integer
        Dim Name() As Integer
        Dim NameLen As Integer
        Dim IsRegistered As Boolean = False
        RegNum = 0

        'Check to see if valid registration name
        ProgName = "SmartProfile"               '<--Change the program name if necessary
        For i = 1 To Len(ProgName)
            RegNum = RegNum + Asc(Mid$(ProgName, i, 1))
        Next
        RegNum = RegNum * 2
        NameLen = Len(OwnerName)
        ' A name shorter than 5 characters adds all of its characters. For 5 to 9 characters, the
        ' two ranges cover characters 1 to 5 and then 6 to the end, so all characters again. For
        ' 10 or more, only the first five and last five are added. With exactly 5 characters, the
        ' second range runs from 6 to 5 and adds nothing.
        If NameLen < 5 Then '                                          use all of name
            Beg1 = 1
            Beg2 = NameLen
            Sum1 = 0
            Sum2 = 0
        ElseIf NameLen < 10 Then '                                    use first 5 of name
            Beg1 = 1
            Beg2 = 5
            Sum1 = 6
            Sum2 = NameLen
        Else '                                                         use first & last 5 of name
            Beg1 = 1
            Beg2 = 5
            Sum1 = NameLen - 4
            Sum2 = NameLen
        End If

        ' Name is 1-based to match Mid$; element 0 is left unused.
        ReDim Name(NameLen)
        For i = 1 To NameLen
            Name(i) = Asc(Mid$(OwnerName, i, 1))
        Next
        For i = Beg1 To Beg2
            Sum = Sum + Name(i)
        Next
        For i = Sum1 To Sum2
            Sum = Sum + Name(i)
        Next

        If Sum > 0 Then
            Sum = (Sum * 23) + RegNum
        End If

        Dim CheckRegCode As Integer
        ' A missing or non-numeric code becomes 0, which can never match because Sum must be above
        ' zero.
        If IsNumeric(RegCode) Then CheckRegCode = Val(RegCode) Else CheckRegCode = 0

        If Sum = CheckRegCode And Sum > 0 Then IsRegistered = True

        Return IsRegistered
    End Function

    ''' <summary>
    ''' Reads the stored code; if no value exists, the result is not numeric, so Registered rejects
    ''' it.
    ''' </summary>
    Public Function LoadRegCode() As String

        Dim tempRegCode As String

        Dim Key As Microsoft.Win32.RegistryKey
        Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\CaltaRix\\SmartProfile")

        tempRegCode = CStr(Key.GetValue("RegCode"))

        Return tempRegCode

    End Function

    ''' <summary>
    ''' Records the current mode in GlobalInputMode, then sends the new mode to the edit control
    ''' inside the TextBox.
    ''' </summary>
    Public Sub SetInput(ByVal Field As TextBox, ByVal Mode As Integer)

        GlobalInputMode = GetInput(Field)

        Dim TextHwnd As Integer
        ' Capturing the mouse and then reading GetCapture yields the box's native window handle
        ' without any other lookup; capture is released straight away.
        Field.Capture = True
        TextHwnd = GetCapture()
        Field.Capture = False
        TextHwnd = GetWindow(TextHwnd, GW_CHILD)
        SendMessage(TextHwnd, EM_SETINPUTMODE, 0, Mode)

    End Sub

    ''' <summary>
    ''' Finds the inner edit control the same way SetInput does and returns its reply to
    ''' EM_GETINPUTMODE.
    ''' </summary>
    Public Function GetInput(ByVal Field As TextBox) As Integer

        Dim TextHwnd As Integer
        Field.Capture = True
        TextHwnd = GetCapture()
        Field.Capture = False
        TextHwnd = GetWindow(TextHwnd, GW_CHILD)
        GetInput = SendMessage(TextHwnd, EM_GETINPUTMODE, 0, -1)

    End Function

    ''' <summary>
    ''' Returns the earliest appointment matching Find, drawn from either the restricted collection
    ''' or the recurring copies. Found tells whether there was a match; when there is none, appt
    ''' still holds the last item examined.
    ''' </summary>
    Public Sub GetAppt(ByVal Find As FindInfo, ByRef appt As Appointment, ByRef Found As Boolean)

        Dim RecAppt As Appointment = Nothing
        Dim i As Integer
        Dim Valid1 As Boolean
        Dim Valid2 As Boolean
        ' Rebuilds the cache once the stored refresh time has passed; the rebuild steps recurring
        ' items using the module-level Find, not this parameter.
        If Date.Now > globalApptColDate Then UpdateApptCol()

        Found = False
        For i = 0 To globalItemCol.Count - 1
            appt = globalItemCol.Item(i)
            If appt.AllDayEvent Then
                appt.End = appt.End.AddDays(1)
            End If

            Valid1 = ValidRecord(Find, appt.Start, appt.End, appt.BusyStatus, appt.Categories)
            If Valid1 Then Exit For
            ' Stops scanning once an item starts after the point being searched, or after the end
            ' of the range being searched.
            If Find.SearchDate <> Date.MinValue And Find.SearchDate < appt.Start Then Exit For
            If Find.BegDate <> Date.MinValue And Find.EndDate < appt.Start Then Exit For
        Next i

        ' If Recur is empty, Valid2 stays False and only the first scan can produce a match.
        If Recur IsNot Nothing Then
            For i = 0 To UBound(Recur, 1)
                RecAppt = Recur(i)
                If RecAppt.AllDayEvent Then
                    RecAppt.End = RecAppt.End.AddDays(1)
                End If
                Valid2 = ValidRecord(Find, RecAppt.Start, RecAppt.End, RecAppt.BusyStatus, RecAppt.Categories)
                If Valid2 Then Exit For
            Next i
        End If

        ' When both scans match, the earlier start wins. For example, a one-off item at 10:00 and
        ' a recurring copy at 09:00 return the recurring copy.
        If Valid1 And Valid2 Then
            If appt.Start > RecAppt.Start Then appt = RecAppt
            Found = True
        ElseIf Valid1 Then
            Found = True
        ElseIf Valid2 Then
            appt = RecAppt
            Found = True
        End If

    End Sub

    ''' <summary>
    ''' Refreshes both caches. globalItemCol becomes the items ending between now and now plus two
    ''' days. Each recurring item is stepped forward until one occurrence ends inside the window
    ''' that starts at today's midnight, and a detached copy of that occurrence is appended to
    ''' Recur.
    ''' </summary>
    Public Sub UpdateApptCol()
        Dim tempAppt As Appointment
        Dim FindString As String = ""
        Dim Today As Date
        Dim BegDate, EndDate As String
        Dim i As Integer
        Dim RecAppt As Boolean
        Dim GotRecAppt As Boolean
        Dim CountRecAppt As Integer
        Dim Recurring As AppointmentCollection

        SystemIdleTimerReset()
        Cursor.Current = Cursors.WaitCursor
        Today = Date.Now
        ' Forces another rebuild one day after this one, even if the calendar has not changed.
        globalApptColDate = Today.AddDays(1)
        ' Builds the filter bounds from the current culture's short date plus the 24-hour time,
        ' which the Restrict filter string embeds as quoted text.
        BegDate = Today.ToString("d") & " " & Today.ToString("HH:mm")
        EndDate = Today.AddDays(2).ToString("d") & " " & Today.AddDays(2).ToString("HH:mm")
        Try 'restict collection to a couple of days to save time
            FindString = "[End] > """ & BegDate & """ AND [End] < """ & EndDate & """"
            globalItemCol = globalOutApptCol.Restrict(FindString)
        Catch ex As Exception
            MessageBox.Show(ex.Message & " FindString=" & FindString, "Main.UpdateApptCol", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' This restriction has no date bound, so every recurring item in the calendar is walked on
        ' each rebuild.
        Recurring = globalOutApptCol.Restrict("[IsRecurring]=True")
        Erase Recur
        CountRecAppt = 0
        For i = 0 To Recurring.Count - 1
            RecAppt = False
            GotRecAppt = False
            tempAppt = Recurring.Item(i)
            ' Weekly and nth-weekday patterns first have their start moved onto a weekday allowed
            ' by the mask, so stepping begins from a real occurrence.
            If tempAppt.RecurrencePattern.RecurrenceType = RecurrenceType.MonthByNumber Or _
                         tempAppt.RecurrencePattern.RecurrenceType = RecurrenceType.YearByNumber Or _
                         tempAppt.RecurrencePattern.RecurrenceType = RecurrenceType.Weekly Then SetDayofWeek(tempAppt)

            ' This window runs from today's midnight to the midnight two days on, unlike the
            ' filter above, which starts at the current time.
            If tempAppt.End > Today.Date And tempAppt.End < Today.Date.AddDays(2) Then RecAppt = True

            ' Keeps stepping until an occurrence lands in the window or ProcessRecur reports that
            ' it has passed the series end or the search limit. In the second case the item is not
            ' stored.
            Do While Not GotRecAppt And Not RecAppt
                GotRecAppt = ProcessRecur(tempAppt)
                If tempAppt.End > Today.Date And tempAppt.End < Today.Date.AddDays(2) Then RecAppt = True
            Loop

            If RecAppt Then
                ReDim Preserve Recur(CountRecAppt)
                ' Only Start, End, Subject, BusyStatus and Categories are kept in the stored copy. An
                ' all-day item's End gets its extra day here, once, as GetAppt would add one to the
                ' stored copy on every call.
                Dim myAppt As New Appointment
                myAppt.Start = tempAppt.Start
                myAppt.End = tempAppt.End
                myAppt.Subject = tempAppt.Subject
                myAppt.BusyStatus = tempAppt.BusyStatus
                myAppt.Categories = tempAppt.Categories
                If tempAppt.AllDayEvent Then myAppt.End = myAppt.End.AddDays(1)
                Recur(CountRecAppt) = myAppt
                CountRecAppt += 1
            End If
        Next

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves appt to its next occurrence according to the pattern type, changing Start and End by
    ''' the same amount. Returns True when the new start lies past the series end or past the search
    ''' limit taken from the module-level Find.
    ''' </summary>
    Private Function ProcessRecur(ByRef appt As Appointment) As Boolean

        ' The series end date is captured before Start and End move and written back afterwards,
        ' so the test below compares against the original end.
        Dim PatternEndDate As Date = appt.RecurrencePattern.PatternEndDate
        Dim NotValid As Boolean

        Select Case appt.RecurrencePattern.RecurrenceType
            Case RecurrenceType.Daily
                appt.End = appt.End.AddDays(appt.RecurrencePattern.Interval)
                appt.Start = appt.Start.AddDays(appt.RecurrencePattern.Interval)

            Case RecurrenceType.Weekly
                Dim tempdate As Date = appt.Start
                ' Weekly worked example: mask Monday and Wednesday, Interval 2. From Wednesday,
                ' the last masked day, the item jumps 7 days and then 1 more to Thursday of the
                ' next week. SetDayofWeek then advances it to the following Monday, which skips
                ' one week as intended.
                If tempdate.DayOfWeek = LastDayofWeek(appt) Then
                    appt.End = appt.End.AddDays((appt.RecurrencePattern.Interval - 1) * 7)
                    appt.Start = appt.Start.AddDays((appt.RecurrencePattern.Interval - 1) * 7)
                End If
                appt.End = appt.End.AddDays(1)
                appt.Start = appt.Start.AddDays(1)
                SetDayofWeek(appt)

            Case RecurrenceType.Monthly
                appt.End = appt.End.AddMonths(appt.RecurrencePattern.Interval)
                appt.Start = appt.Start.AddMonths(appt.RecurrencePattern.Interval)

            Case RecurrenceType.MonthByNumber
                appt.End = appt.End.AddMonths(appt.RecurrencePattern.Interval)
                appt.Start = appt.Start.AddMonths(appt.RecurrencePattern.Interval)
                SetDayofWeek(appt)

            Case RecurrenceType.Yearly
                appt.End = appt.End.AddMonths(12)
                appt.Start = appt.Start.AddMonths(12)

            Case RecurrenceType.YearByNumber
                appt.End = appt.End.AddMonths(12)
                appt.Start = appt.Start.AddMonths(12)
                SetDayofWeek(appt)
        End Select

        ' An occurrence past the series end is moved back one year and reported as not usable,
        ' which ends the loop in UpdateApptCol.
        If Not appt.RecurrencePattern.NoEndDate Then
            appt.RecurrencePattern.PatternEndDate = PatternEndDate
            If appt.Start > appt.RecurrencePattern.PatternEndDate Then
                NotValid = True
                appt.End = appt.End.AddYears(-1)
                appt.Start = appt.Start.AddYears(-1)
            End If
        End If

        Dim CheckDate As Date
        ' A range search limits stepping at EndDate, and a point search at SearchDate. If neither
        ' date is set, the limit is the minimum date, so the first step already reports True.
        If Find.BegDate = Date.MinValue Then CheckDate = Find.SearchDate Else CheckDate = Find.EndDate
        If appt.Start > CheckDate Then NotValid = True

        Return NotValid

    End Function

    ''' <summary>
    ''' Returns the highest weekday (Sunday=0 to Saturday=6) whose bit is set in the mask, where bit
    ''' 0 stands for Sunday. If no bit is set, the result is Sunday.
    ''' </summary>
    Private Function LastDayofWeek(ByVal appt As Appointment) As DayOfWeek
        Dim LastDay As DayOfWeek
        For i As DayOfWeek = 0 To 6
            Select Case i
                Case 0
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H1) = &H1 Then LastDay = i
                Case 1
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H2) = &H2 Then LastDay = i
                Case 2
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H4) = &H4 Then LastDay = i
                Case 3
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H8) = &H8 Then LastDay = i
                Case 4
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H10) = &H10 Then LastDay = i
                Case 5
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H20) = &H20 Then LastDay = i
                Case 6
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H40) = &H40 Then LastDay = i
            End Select
        Next
        Return LastDay
    End Function

    ''' <summary>
    ''' Moves Start forward to the next weekday allowed by the mask; the mask needs at least one bit
    ''' set. For nth-weekday patterns it then shifts Start by whole weeks to the pattern's Instance
    ''' week. End moves by the same number of days, so the duration is kept.
    ''' </summary>
    Private Sub SetDayofWeek(ByRef appt As Appointment)
        Dim ourweek As Integer
        Dim numweeks As Double
        Dim FoundGoodDay As Boolean
        Dim tempbegdate As Date = appt.Start
        Dim tempenddate As Date = appt.End

        Do
            Select Case appt.Start.DayOfWeek
                Case 0
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H1) = &H1 Then FoundGoodDay = True
                Case 1
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H2) = &H2 Then FoundGoodDay = True
                Case 2
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H4) = &H4 Then FoundGoodDay = True
                Case 3
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H8) = &H8 Then FoundGoodDay = True
                Case 4
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H10) = &H10 Then FoundGoodDay = True
                Case 5
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H20) = &H20 Then FoundGoodDay = True
                Case 6
                    If (CInt(appt.RecurrencePattern.DaysOfWeekMask) And &H40) = &H40 Then FoundGoodDay = True
            End Select
            If Not FoundGoodDay Then appt.Start = appt.Start.AddDays(1)
        Loop Until FoundGoodDay

        If appt.RecurrencePattern.RecurrenceType = RecurrenceType.MonthByNumber Or _
           appt.RecurrencePattern.RecurrenceType = RecurrenceType.YearByNumber Then
            ' The week of the month is the day number divided by 7, rounded up. For example, the
            ' 16th gives 2.29, which is week 3; with Instance 2, Start moves back 7 days to the
            ' 9th.
            numweeks = appt.Start.Day / 7
            If numweeks <> Int(numweeks) Then
                ourweek = CInt(Int(numweeks + 1))
            Else
                ourweek = CInt(Int(numweeks))
            End If
            appt.Start = appt.Start.AddDays(((appt.RecurrencePattern.Instance) - ourweek) * 7)
            ' If the shift carried Start into a later month (for example, a fifth weekday that
            ' this month lacks), it steps back one week.
            If appt.Start.Month <> tempbegdate.Month Then
                If appt.Start > tempbegdate Then appt.Start = appt.Start.AddDays(-7)
            End If
        End If

        ' Counts whole days between the old start and the new one, so End can be moved by the same
        ' amount.
        Dim datediff As Integer = DateAndTime.DateDiff(DateInterval.Day, tempbegdate, appt.Start)
        appt.End = tempenddate.AddDays(datediff)
    End Sub

    ''' <summary>
    ''' A record passes when its categories pass CheckCategories and its busy status passes the
    ''' filter. Its dates must also fit: for a point search, SearchDate must fall in [start, end),
    ''' and for a range search, the start must fall in [BegDate, EndDate). With no dates set, only
    ''' the first two tests apply.
    ''' </summary>
    Private Function ValidRecord(ByVal Find As FindInfo, ByVal apptBegDate As DateTime, ByVal apptEndDate As DateTime, _
                                 ByVal apptBusyStatus As String, ByVal apptCats As String) As Boolean
        ValidRecord = False
        If CheckCategories(apptCats, Find.Categories) = True Then
            ' An empty filter accepts any status; otherwise the record's status only has to appear
            ' as a substring of Find.BusyStatus.
            If Find.BusyStatus = "" Or InStr(Find.BusyStatus, apptBusyStatus) > 0 Then
                If Find.BegDate = Date.MinValue Then
                    ' The end is exclusive: a 09:00 to 10:00 item does not match a SearchDate of
                    ' exactly 10:00.
                    If Find.SearchDate = Date.MinValue Or (Find.SearchDate >= apptBegDate And Find.SearchDate < apptEndDate) Then
                        ValidRecord = True
                    End If
                Else
                    If apptBegDate >= Find.BegDate And apptBegDate < Find.EndDate Then
                        ValidRecord = True
                    End If
                End If
            End If
        End If
        Return ValidRecord
    End Function

    ''' <summary>
    ''' SearchCats has the form "I=a/b/ E=c/d/". An entry is tested only when a "/" follows it, and a
    ''' category matches if the entry appears anywhere inside RecCats.
    ''' </summary>
    Private Function CheckCategories(ByVal RecCats As String, ByVal SearchCats As String) As Boolean
        Dim index As Integer
        Dim Position As Integer
        Dim CATLen As Integer
        Dim GoodCats, ExcludeCats As String
        Dim HaveGood As Boolean
        Dim HaveExclude As Boolean
        Dim Value As String
        Dim FindValidRecord As Boolean

        GoodCats = ""
        ExcludeCats = ""
        RecCats = Trim(RecCats)

        Position = InStr(SearchCats, "I=")
        index = InStr(SearchCats, "E=")
        ' Assumes "I=" comes first and a space comes before "E=". For "I=a/ E=b/", "E=" is at 6,
        ' so CATLen is 2 and GoodCats becomes "a/", while ExcludeCats becomes "b/".
        If index > 0 Then CATLen = index - 4 Else CATLen = Len(SearchCats)
        If Position > 0 Then GoodCats = Mid(SearchCats, 3, CATLen)
        If index > 0 Then ExcludeCats = Mid(SearchCats, index + 2)

        'Test if "No Categories" only record is a user category
        If InStr(GoodCats, "No Categories") > 0 And RecCats = "" Then RecCats = "No Categories"
        If InStr(ExcludeCats, "No Categories") > 0 And RecCats = "" Then RecCats = "No Categories"

        HaveGood = True                 'Initialize to good record if no record inclusion categories
        If GoodCats <> "" Then          'only validate all category if category list not blank
            HaveGood = False            'Set to false if category list not blank
            ' With a non-empty include list, a record with no categories fails.
            If RecCats <> "" Then       'don't include uncategorized records
                Position = InStr(GoodCats, "/")
                index = 1
                Do While Position > 0 And HaveGood = False
                    Value = Mid(GoodCats, index, Position - index)
                    ' Matching is by substring, so the entry "Work" also matches a record whose
                    ' categories contain "Homework".
                    If InStr(RecCats, Value) > 0 Then
                        HaveGood = True
                    End If
                    index = Position + 1
                    Position = InStr(index, GoodCats, "/")
                Loop
            End If
        End If

        HaveExclude = False          'Always search for at least one exclusion 
        If ExcludeCats <> "" And RecCats <> "" Then 'don't exclude uncategorized records
            Position = InStr(ExcludeCats, "/")
            index = 1
            Do While Position > 0 And HaveExclude = False
                Value = Mid(ExcludeCats, index, Position - index)
                If InStr(RecCats, Value) > 0 Then
                    HaveExclude = True
                End If
                index = Position + 1
                Position = InStr(index, ExcludeCats, "/")
            Loop
        End If

        ' A matching exclusion overrides a matching inclusion.
        FindValidRecord = HaveGood
        If HaveExclude Then FindValidRecord = False
        Return FindValidRecord

    End Function

    ''' <summary>
    ''' Splits a comma-separated string into trimmed entries. An empty string leaves CatArray as
    ''' Nothing. "a, b" gives {"a","b"}, and a trailing comma adds a final empty entry.
    ''' </summary>
    Public Sub BuildCatArray(ByVal CatString As String, ByRef CatArray() As String)
        ' Load the Category array from a string
        Dim check As Short = 0
        Dim index As Short
        Erase CatArray
        If Len(CatString) > 0 Then
            index = CShort(InStr(1, CatString, ","))
            While index <> 0
                ReDim Preserve CatArray(check)
                CatArray(check) = Trim(Mid(CatString, 1, index - 1))
                CatString = Mid(CatString, index + 1)
                index = CShort(InStr(1, CatString, ","))
                check += 1
            End While
            ReDim Preserve CatArray(check)
            CatArray(check) = Trim(CatString)
        End If
    End Sub

    ''' <summary>
    ''' Schedules AppName to run at WakeupTime by filling a SysTime and passing it to the native
    ''' call. A False return shows a message box instead of throwing.
    ''' </summary>
    Public Sub RunAppAtTime(ByVal AppName As String, ByVal WakeupTime As Date)
        Dim Returned As Boolean
        Dim tempSystime As SysTime = Nothing
        ' An unset date sends Nothing instead of a time, which CeRunAppAtTime takes as clearing
        ' the app's pending wakeup.
        If WakeupTime <> Nothing Then
            tempSystime = New SysTime
            tempSystime.Year = CShort(WakeupTime.Year)
            tempSystime.Month = CShort(WakeupTime.Month)
            tempSystime.DayofWeek = CShort(WakeupTime.DayOfWeek)
            tempSystime.Day = CShort(WakeupTime.Day)
            tempSystime.Hour = CShort(WakeupTime.Hour)
            tempSystime.Minute = CShort(WakeupTime.Minute)
            tempSystime.Second = CShort(WakeupTime.Second)
            tempSystime.Milliseconds = CShort(WakeupTime.Millisecond)
        End If

        Returned = CeRunAppAtTime(AppName, tempSystime)

        If Returned = False Then MessageBox.Show("App not set to wakeup: App=" & AppName & " Time=" & WakeupTime.ToString, _
                                                 "Main.RunAppAtTime", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#Region "Declarations"
    ''' <summary>
    ''' Search criteria. Date.MinValue marks a date as unset. Setting BegDate selects a range search
    ''' up to EndDate; otherwise SearchDate is a point search. Categories use the "I=.../ E=.../"
    ''' form read by CheckCategories.
    ''' </summary>
    Public Structure FindInfo
        Dim BegDate As DateTime
        Dim EndDate As DateTime
        Dim SearchDate As DateTime
        Dim Categories As String
        Dim BusyStatus As String
    End Structure

    ''' <summary>
    ''' Window handles are passed as Integer, the pointer size these coredll declarations assume.
    ''' </summary>
    Private Declare Function SendMessage Lib "coredll.dll" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Short, ByVal lParam As Integer) As Integer
    Private Declare Function GetCapture Lib "coredll.dll" () As Integer
    Private Declare Function GetWindow Lib "coredll.dll" (ByVal hwnd As Integer, ByVal Command As Integer) As Integer
    Private Declare Function CeRunAppAtTime Lib "coredll.dll" (ByVal AppName As String, ByVal WakeupTime As SysTime) As Boolean

    ''' <summary>
    ''' UpdateApptCol calls this before its long walk over the calendar, which resets the device's
    ''' idle timer.
    ''' </summary>
    Declare Sub SystemIdleTimerReset Lib "CoreDll.dll" ()
#End Region


End Module
