' Edits the Sunday entry of SettingValues.Day: an override flag plus three periods, each with an
' on/off flag, a begin time, an end time and a profile index. On load the profile lists are
' filled, stored values are copied into the controls and the enabled state is set from the check
' boxes. Done, or a jump to another day's form, copies the controls back through SavetoStructure
' before closing, while Cancel closes without writing. The text boxes never keep focus: their
' GotFocus handlers forward it using flags that the neighbouring controls set, so focus steps over
' them in both tab directions.
Option Strict On
Option Explicit On

Public Class Sunday
    '+1.3
    Private ViewDay As DayOfWeek = DayOfWeek.Sunday
    'handle backtab on phones
    Public ForBeg1, ForEnd1, ForBeg2, ForEnd2, ForBeg3, ForEnd3 As Boolean
    Private Sub Sunday_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before InitializeDay, which assigns stored indexes to SelectedIndex; on an
        ' empty combo any index other than -1 is out of range.
        LoadProfiles()
        InitializeDay()
        MenuSunday.Enabled = False 'stops from being pressed since you are already here
        'handle time entry formatiing
        SetInput(Me.txtBeg1, EIM_NUMBERS)
        SetInput(Me.txtEnd1, EIM_NUMBERS)
        SetInput(Me.txtBeg2, EIM_NUMBERS)
        SetInput(Me.txtEnd2, EIM_NUMBERS)
        SetInput(Me.txtBeg3, EIM_NUMBERS)
        SetInput(Me.txtEnd3, EIM_NUMBERS)
    End Sub
    Private Sub InitializeDay()
        If SettingValues.Day(ViewDay).UseDay = "Y" Then
            ckbOverride.Checked = True
            ' DayEnabled reads the period boxes before they are loaded below. When a later
            ' assignment changes a box, that box's CheckedChanged handler corrects its period.
            ' When the value does not change no event fires, but DayEnabled already saw the right
            ' state.
            DayEnabled()
        Else
            ckbOverride.Checked = False
            DayUnEnabled()
        End If
        If SettingValues.Day(ViewDay).Period1 = "Y" Then
            ckbPeriod1.Checked = True
        Else
            ckbPeriod1.Checked = False
        End If
        If SettingValues.Day(ViewDay).Period2 = "Y" Then
            ckbPeriod2.Checked = True
        Else
            ckbPeriod2.Checked = False
        End If
        If SettingValues.Day(ViewDay).Period3 = "Y" Then
            ckbPeriod3.Checked = True
        Else
            ckbPeriod3.Checked = False
        End If
        Dim HourMinutes, Minutes As Double
        ' Stored times are "HH:mm" text; Mid is 1-based, so characters 1-2 are hours and 4-5 are
        ' minutes. For "07:30", 7*60 = 420 plus 30 gives 450 minutes after today's midnight,
        ' showing 07:30. Val yields 0 for empty or non-numeric text, so a blank time shows as
        ' 00:00. Only the time of day matters, because the save reads back Hour and Minute.
        HourMinutes = Val(Mid(SettingValues.Day(ViewDay).BegTime1, 1, 2)) * 60
        Minutes = Val(Mid(SettingValues.Day(ViewDay).BegTime1, 4, 2))
        Me.dtpBeg1.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)
        HourMinutes = Val(Mid(SettingValues.Day(ViewDay).EndTime1, 1, 2)) * 60
        Minutes = Val(Mid(SettingValues.Day(ViewDay).EndTime1, 4, 2))
        Me.dtpEnd1.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)
        ' The stored profile must be -1 or 0 to 4, the five positions LoadProfiles adds; any other
        ' value makes the assignment throw.
        Me.cmbProfile1.SelectedIndex = SettingValues.Day(ViewDay).Profile1
        HourMinutes = Val(Mid(SettingValues.Day(ViewDay).BegTime2, 1, 2)) * 60
        Minutes = Val(Mid(SettingValues.Day(ViewDay).BegTime2, 4, 2))
        Me.dtpBeg2.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)
        HourMinutes = Val(Mid(SettingValues.Day(ViewDay).EndTime2, 1, 2)) * 60
        Minutes = Val(Mid(SettingValues.Day(ViewDay).EndTime2, 4, 2))
        Me.dtpEnd2.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)
        Me.cmbProfile2.SelectedIndex = SettingValues.Day(ViewDay).Profile2
        HourMinutes = Val(Mid(SettingValues.Day(ViewDay).BegTime3, 1, 2)) * 60
        Minutes = Val(Mid(SettingValues.Day(ViewDay).BegTime3, 4, 2))
        Me.dtpBeg3.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)
        HourMinutes = Val(Mid(SettingValues.Day(ViewDay).EndTime3, 1, 2)) * 60
        Minutes = Val(Mid(SettingValues.Day(ViewDay).EndTime3, 4, 2))
        Me.dtpEnd3.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)
        Me.cmbProfile3.SelectedIndex = SettingValues.Day(ViewDay).Profile3
    End Sub
    ''' <summary>
    ''' Adds the same five names in the same order to all three combos, so a stored profile number
    ''' is a position in this list (0 Normal through 4 Loud). Index 2 is only a starting selection
    ''' that InitializeDay overwrites.
    ''' </summary>
    Private Sub LoadProfiles()
        cmbProfile1.Items.Add("Normal")
        cmbProfile2.Items.Add("Normal")
        cmbProfile3.Items.Add("Normal")
        cmbProfile1.Items.Add("Silent")
        cmbProfile2.Items.Add("Silent")
        cmbProfile3.Items.Add("Silent")
        cmbProfile1.Items.Add("Meeting")
        cmbProfile2.Items.Add("Meeting")
        cmbProfile3.Items.Add("Meeting")
        cmbProfile1.Items.Add("Outdoor")
        cmbProfile2.Items.Add("Outdoor")
        cmbProfile3.Items.Add("Outdoor")
        cmbProfile1.Items.Add("Loud")
        cmbProfile2.Items.Add("Loud")
        cmbProfile3.Items.Add("Loud")
        cmbProfile1.SelectedIndex = 2
        cmbProfile2.SelectedIndex = 2
        cmbProfile3.SelectedIndex = 2
    End Sub
    ''' <summary>
    ''' Enables the three period boxes, then enables each period's time pickers, text boxes and
    ''' profile combo only if that period is checked.
    ''' </summary>
    Private Sub DayEnabled()
        Me.ckbPeriod1.Enabled = True
        Me.ckbPeriod2.Enabled = True
        Me.ckbPeriod3.Enabled = True
        ' This reads the current state of the check boxes.
        If Me.ckbPeriod1.Checked Then
            Me.dtpBeg1.Enabled = True
            Me.dtpEnd1.Enabled = True
            Me.txtBeg1.Enabled = True
            Me.txtEnd1.Enabled = True
            Me.cmbProfile1.Enabled = True
        Else
            Me.dtpBeg1.Enabled = False
            Me.dtpEnd1.Enabled = False
            Me.txtBeg1.Enabled = False
            Me.txtEnd1.Enabled = False
            Me.cmbProfile1.Enabled = False
        End If
        If Me.ckbPeriod2.Checked Then
            Me.dtpBeg2.Enabled = True
            Me.dtpEnd2.Enabled = True
            Me.txtBeg2.Enabled = True
            Me.txtEnd2.Enabled = True
            Me.cmbProfile2.Enabled = True
        Else
            Me.dtpBeg2.Enabled = False
            Me.dtpEnd2.Enabled = False
            Me.txtBeg2.Enabled = False
            Me.txtEnd2.Enabled = False
            Me.cmbProfile2.Enabled = False
        End If
        If Me.ckbPeriod3.Checked Then
            Me.dtpBeg3.Enabled = True
            Me.dtpEnd3.Enabled = True
            Me.txtBeg3.Enabled = True
            Me.txtEnd3.Enabled = True
            Me.cmbProfile3.Enabled = True
        Else
            Me.dtpBeg3.Enabled = False
            Me.dtpEnd3.Enabled = False
            Me.txtBeg3.Enabled = False
            Me.txtEnd3.Enabled = False
            Me.cmbProfile3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Disables every control under the override but leaves the period Checked values alone, so
    ''' re-checking the override lets DayEnabled restore each period as it was.
    ''' </summary>
    Private Sub DayUnEnabled()
        Me.ckbPeriod1.Enabled = False
        Me.ckbPeriod2.Enabled = False
        Me.ckbPeriod3.Enabled = False
        Me.dtpBeg1.Enabled = False
        Me.dtpEnd1.Enabled = False
        Me.txtBeg1.Enabled = False
        Me.txtEnd1.Enabled = False
        Me.cmbProfile1.Enabled = False
        Me.dtpBeg2.Enabled = False
        Me.dtpEnd2.Enabled = False
        Me.txtBeg2.Enabled = False
        Me.txtEnd2.Enabled = False
        Me.cmbProfile2.Enabled = False
        Me.dtpBeg3.Enabled = False
        Me.dtpEnd3.Enabled = False
        Me.txtBeg3.Enabled = False
        Me.txtEnd3.Enabled = False
        Me.cmbProfile3.Enabled = False
    End Sub
    ''' <summary>
    ''' Draws a separator 6 pixels above each period check box, running from x = 8 to the right edge
    ''' of that period's profile combo. The pen and the Graphics are created here on every paint, so
    ''' both are disposed at the end.
    ''' </summary>
    Private Sub Sunday_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Me.Visible = True
        Dim P As Pen = New Pen(System.Drawing.Color.Black)
        Dim g As Graphics = Me.CreateGraphics()
        'draw the line under the controls
        g.DrawLine(P, 8, ckbPeriod1.Top - 6, cmbProfile1.Right, ckbPeriod1.Top - 6)
        g.DrawLine(P, 8, ckbPeriod2.Top - 6, cmbProfile2.Right, ckbPeriod2.Top - 6)
        g.DrawLine(P, 8, ckbPeriod3.Top - 6, cmbProfile3.Right, ckbPeriod3.Top - 6)
        P.Dispose()
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Enabling runs in two levels: the override gates the whole day, and each period box gates its
    ''' own row.
    ''' </summary>
    Private Sub ckbOverride_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbOverride.CheckedChanged
        If ckbOverride.Checked Then
            DayEnabled()
        Else
            DayUnEnabled()
        End If
    End Sub
    'clicks
    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        ' Saving must come before Close; the controls' values are the only copy of the edits.
        SavetoStructure()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies controls into the day entry, with "Y"/"N" for flags. Values from disabled periods are
    ''' saved as well, so switching a period off keeps its times. The profile is stored as
    ''' SelectedIndex, or -1 when nothing is selected.
    ''' </summary>
    Private Sub SavetoStructure()
        If Me.ckbOverride.Checked Then
            SettingValues.Day(ViewDay).UseDay = "Y"
        Else
            SettingValues.Day(ViewDay).UseDay = "N"
        End If
        If Me.ckbPeriod1.Checked Then
            SettingValues.Day(ViewDay).Period1 = "Y"
        Else
            SettingValues.Day(ViewDay).Period1 = "N"
        End If
        If Me.ckbPeriod2.Checked Then
            SettingValues.Day(ViewDay).Period2 = "Y"
        Else
            SettingValues.Day(ViewDay).Period2 = "N"
        End If
        If Me.ckbPeriod3.Checked Then
            SettingValues.Day(ViewDay).Period3 = "Y"
        Else
            SettingValues.Day(ViewDay).Period3 = "N"
        End If
        ' Format "0#" pads to two digits, so 9:05 becomes "09" & ":" & "05" = "09:05". This keeps
        ' hours at characters 1-2 and minutes at 4-5, where InitializeDay's Mid calls read them.
        SettingValues.Day(ViewDay).BegTime1 = Me.dtpBeg1.Value.Hour.ToString("0#") & ":" & Me.dtpBeg1.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime1 = Me.dtpEnd1.Value.Hour.ToString("0#") & ":" & Me.dtpEnd1.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile1 = Me.cmbProfile1.SelectedIndex
        SettingValues.Day(ViewDay).BegTime2 = Me.dtpBeg2.Value.Hour.ToString("0#") & ":" & Me.dtpBeg2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime2 = Me.dtpEnd2.Value.Hour.ToString("0#") & ":" & Me.dtpEnd2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile2 = Me.cmbProfile2.SelectedIndex
        SettingValues.Day(ViewDay).BegTime3 = Me.dtpBeg3.Value.Hour.ToString("0#") & ":" & Me.dtpBeg3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime3 = Me.dtpEnd3.Value.Hour.ToString("0#") & ":" & Me.dtpEnd3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile3 = Me.cmbProfile3.SelectedIndex
    End Sub
    ''' <summary>
    ''' A period's row is enabled only while both its own box and the override are checked, matching
    ''' what DayEnabled and DayUnEnabled produce.
    ''' </summary>
    Private Sub ckbPeriod1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbPeriod1.CheckedChanged
        If ckbPeriod1.Checked And ckbOverride.Checked Then
            Me.cmbProfile1.Enabled = True
            Me.dtpBeg1.Enabled = True
            Me.dtpEnd1.Enabled = True
            Me.txtBeg1.Enabled = True
            Me.txtEnd1.Enabled = True
        Else
            Me.cmbProfile1.Enabled = False
            Me.dtpBeg1.Enabled = False
            Me.dtpEnd1.Enabled = False
            Me.txtBeg1.Enabled = False
            Me.txtEnd1.Enabled = False
        End If
    End Sub
    Private Sub ckbPeriod2_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbPeriod2.CheckedChanged
        If ckbPeriod2.Checked And ckbOverride.Checked Then
            Me.cmbProfile2.Enabled = True
            Me.dtpBeg2.Enabled = True
            Me.dtpEnd2.Enabled = True
            Me.txtBeg2.Enabled = True
            Me.txtEnd2.Enabled = True
        Else
            Me.cmbProfile2.Enabled = False
            Me.dtpBeg2.Enabled = False
            Me.dtpEnd2.Enabled = False
            Me.txtBeg2.Enabled = False
            Me.txtEnd2.Enabled = False
        End If
    End Sub
    Private Sub ckbPeriod3_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbPeriod3.CheckedChanged
        If ckbPeriod3.Checked And ckbOverride.Checked Then
            Me.cmbProfile3.Enabled = True
            Me.dtpBeg3.Enabled = True
            Me.dtpEnd3.Enabled = True
            Me.txtBeg3.Enabled = True
            Me.txtEnd3.Enabled = True
        Else
            Me.cmbProfile3.Enabled = False
            Me.dtpBeg3.Enabled = False
            Me.dtpEnd3.Enabled = False
            Me.txtBeg3.Enabled = False
            Me.txtEnd3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closes without SavetoStructure, so the stored entry keeps the values it had when the form
    ''' loaded.
    ''' </summary>
    Private Sub MenuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each day-menu handler saves Sunday's values, closes this form and shows the chosen day's
    ''' form.
    ''' </summary>
    Private Sub MenuMonday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMonday.Click
        Dim NewB As Monday = New Monday()
        SavetoStructure()
        Me.Close()
        NewB.Show()
    End Sub
    Private Sub MenuTuesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTuesday.Click
        Dim NewB As Tuesday = New Tuesday()
        SavetoStructure()
        Me.Close()
        NewB.Show()
    End Sub
    Private Sub MenuWednesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWednesday.Click
        Dim NewB As Wednesday = New Wednesday()
        SavetoStructure()
        Me.Close()
        NewB.Show()
    End Sub
    Private Sub MenuThursday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuThursday.Click
        Dim NewB As Thursday = New Thursday()
        SavetoStructure()
        Me.Close()
        NewB.Show()
    End Sub
    Private Sub MenuFriday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFriday.Click
        Dim NewB As Friday = New Friday()
        SavetoStructure()
        Me.Close()
        NewB.Show()
    End Sub
    Private Sub MenuSaturday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaturday.Click
        Dim NewB As Saturday = New Saturday()
        SavetoStructure()
        Me.Close()
        NewB.Show()
    End Sub

    ''' <summary>
    ''' Relay between cmbProfile1 and dtpBeg1. Arriving from the combo (ForBeg1 True), focus moves
    ''' on to dtpBeg1. Arriving from dtpBeg1 (False), it moves back to the combo.
    ''' </summary>
    Private Sub txtBeg1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg1.GotFocus
        If ForBeg1 Then
            Me.dtpBeg1.Focus()
        Else
            Me.cmbProfile1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Relay between dtpEnd1 and ckbPeriod2. Arriving from dtpEnd1 (ForEnd1 True), focus goes
    ''' forward to ckbPeriod2. Arriving from ckbPeriod2 (False), it goes back to dtpEnd1.
    ''' </summary>
    Private Sub txtEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd1.GotFocus
        If ForEnd1 Then
            Me.ckbPeriod2.Focus()
        Else
            Me.dtpEnd1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same relay for period 2, between cmbProfile2 and dtpBeg2.
    ''' </summary>
    Private Sub txtBeg2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg2.GotFocus
        If ForBeg2 Then
            Me.dtpBeg2.Focus()
        Else
            Me.cmbProfile2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same relay, between dtpEnd2 and ckbPeriod3.
    ''' </summary>
    Private Sub txtEnd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd2.GotFocus
        If ForEnd2 Then
            Me.ckbPeriod3.Focus()
        Else
            Me.dtpEnd2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same relay for period 3, between cmbProfile3 and dtpBeg3.
    ''' </summary>
    Private Sub txtBeg3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg3.GotFocus
        If ForBeg3 Then
            Me.dtpBeg3.Focus()
        Else
            Me.cmbProfile3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The last relay goes forward to ckbOverride, the control whose GotFocus clears ForEnd3.
    ''' </summary>
    Private Sub txtEnd3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd3.GotFocus
        If ForEnd3 Then
            Me.ckbOverride.Focus()
        Else
            Me.dtpEnd3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The flag setters only record which neighbour focus passed through last; the text box
    ''' handlers above act on it.
    ''' </summary>
    Private Sub cmbProfile1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile1.GotFocus
        ForBeg1 = True
    End Sub
    Private Sub cmbProfile2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile2.GotFocus
        ForBeg2 = True
    End Sub
    Private Sub cmbProfile3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile3.GotFocus
        ForBeg3 = True
    End Sub
    Private Sub dtpBeg1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBeg1.GotFocus
        ForBeg1 = False
    End Sub
    Private Sub dtpBeg2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBeg2.GotFocus
        ForBeg2 = False
    End Sub
    Private Sub dtpBeg3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBeg3.GotFocus
        ForBeg3 = False
    End Sub
    ''' <summary>
    ''' The end pickers set True here, and the following check box handlers below set False.
    ''' </summary>
    Private Sub dtpEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd1.GotFocus
        ForEnd1 = True
    End Sub
    Private Sub dtpEnd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd2.GotFocus
        ForEnd2 = True
    End Sub
    Private Sub dtpEnd3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd3.GotFocus
        ForEnd3 = True
    End Sub
    Private Sub ckbPeriod2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod2.GotFocus
        ForEnd1 = False
    End Sub
    Private Sub ckbPeriod3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod3.GotFocus
        ForEnd2 = False
    End Sub
    Private Sub ckbOverride_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.GotFocus
        ForEnd3 = False
    End Sub

End Class
