''' <summary>
''' Edits the schedule for one weekday, which is kept in the shared SettingValues.Day entry chosen
''' by ViewDay. Each day has an on/off flag and up to three periods, and each period has a begin
''' time, an end time and a profile index. On load the form fills the three profile lists and then
''' copies the stored values into the controls. Done, or any other-day menu item, writes the
''' controls back through SavetoStructure; Cancel closes without writing. The enabled state of the
''' controls follows ckbOverride and each period check box. The six text boxes are never read: their
''' GotFocus handlers pass focus on to a neighbouring control, and the Boolean fields record which
''' neighbour focus last came from.
''' </summary>
Public Class Tuesday
    ''' <summary>
    ''' Chooses which SettingValues.Day entry InitializeDay reads and SavetoStructure writes, so
    ''' this is the one value that ties the form to its day.
    ''' </summary>
    Private ViewDay As DayOfWeek = DayOfWeek.Tuesday
    ''' <summary>
    ''' ForBegN becomes True when cmbProfileN gets focus and False when dtpBegN does. ForEndN
    ''' becomes True when dtpEndN gets focus and False when the next check box does. Only the
    ''' text-box GotFocus handlers read these flags, and they all start as False.
    ''' </summary>
    Public ForBeg1, ForEnd1, ForBeg2, ForEnd2, ForBeg3, ForEnd3 As Boolean

    Private Sub Tuesday_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' LoadProfiles must run before InitializeDay, because InitializeDay sets SelectedIndex,
        ' and an index past the end of an empty list throws.
        Call LoadProfiles()
        Call InitializeDay()
        ' Greys out the menu entry for the day already on screen, so the user cannot switch to it
        ' from here.
        MenuTuesday.Enabled = False
        Call SetInput(txtBeg1, EIM_NUMBERS)
        Call SetInput(txtEnd1, EIM_NUMBERS)
        Call SetInput(txtBeg2, EIM_NUMBERS)
        Call SetInput(txtEnd2, EIM_NUMBERS)
        Call SetInput(txtBeg3, EIM_NUMBERS)
        Call SetInput(txtEnd3, EIM_NUMBERS)
    End Sub

    Private Sub InitializeDay()
        ' DayEnabled reads the period check boxes before they are loaded below. Setting a period
        ' box then raises its CheckedChanged handler whenever the value actually changes, so the
        ' final enabled state still matches the stored values.
        If SettingValues.Day(ViewDay).UseDay = "Y" Then
            ckbOverride.Checked = True
            Call DayEnabled()
        Else
            ckbOverride.Checked = False
            Call DayUnEnabled()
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
        '
        Dim intHour, intMin As Double
        ' Stored times are "HH:mm" text, with the hours at characters 1-2 and the minutes at
        ' characters 4-5. Despite its name, intHour holds minutes after the multiply. For example,
        ' "07:45" gives 7*60 + 45 = 465, and adding 465 minutes to today's midnight gives 07:45.
        ' Only the time part matters, because SavetoStructure reads back just Hour and Minute.
        intHour = Val(Mid(SettingValues.Day(ViewDay).BegTime1, 1, 2)) * 60
        intMin = Val(Mid(SettingValues.Day(ViewDay).BegTime1, 4, 2))
        dtpBeg1.Value = Date.Now.Date.AddMinutes(intHour + intMin)
        intHour = Val(Mid(SettingValues.Day(ViewDay).EndTime1, 1, 2)) * 60
        intMin = Val(Mid(SettingValues.Day(ViewDay).EndTime1, 4, 2))
        dtpEnd1.Value = Date.Now.Date.AddMinutes(intHour + intMin)
        ' The stored profile must be 0 to 4, matching the five items LoadProfiles adds, or -1 to
        ' clear the selection; any other value throws.
        cmbProfile1.SelectedIndex = SettingValues.Day(ViewDay).Profile1
        '
        intHour = Val(Mid(SettingValues.Day(ViewDay).BegTime2, 1, 2)) * 60
        intMin = Val(Mid(SettingValues.Day(ViewDay).BegTime2, 4, 2))
        dtpBeg2.Value = Date.Now.Date.AddMinutes(intHour + intMin)
        intHour = Val(Mid(SettingValues.Day(ViewDay).EndTime2, 1, 2)) * 60
        intMin = Val(Mid(SettingValues.Day(ViewDay).EndTime2, 4, 2))
        dtpEnd2.Value = Date.Now.Date.AddMinutes(intHour + intMin)
        cmbProfile2.SelectedIndex = SettingValues.Day(ViewDay).Profile2
        '
        intHour = Val(Mid(SettingValues.Day(ViewDay).BegTime3, 1, 2)) * 60
        intMin = Val(Mid(SettingValues.Day(ViewDay).BegTime3, 4, 2))
        dtpBeg3.Value = Date.Now.Date.AddMinutes(intHour + intMin)
        intHour = Val(Mid(SettingValues.Day(ViewDay).EndTime3, 1, 2)) * 60
        intMin = Val(Mid(SettingValues.Day(ViewDay).EndTime3, 4, 2))
        dtpEnd3.Value = Date.Now.Date.AddMinutes(intHour + intMin)
        cmbProfile3.SelectedIndex = SettingValues.Day(ViewDay).Profile3
    End Sub

    ''' <summary>
    ''' All three lists get the same five names in the same order, so that order gives the stored
    ''' index its meaning: 0 Normal, 1 Silent, 2 Meeting, 3 Outdoor, 4 Loud.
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
        ' The default is Meeting, but on load InitializeDay replaces it with the stored index
        ' straight away.
        cmbProfile1.SelectedIndex = 2
        cmbProfile2.SelectedIndex = 2
        cmbProfile3.SelectedIndex = 2

    End Sub

    ''' <summary>
    ''' The period controls follow the current check boxes. The three period check boxes themselves
    ''' are always enabled.
    ''' </summary>
    Private Sub DayEnabled()
        ckbPeriod1.Enabled = True
        ckbPeriod2.Enabled = True
        ckbPeriod3.Enabled = True
        If ckbPeriod1.Checked Then
            dtpBeg1.Enabled = True
            dtpEnd1.Enabled = True
            txtBeg1.Enabled = True
            txtEnd1.Enabled = True
            cmbProfile1.Enabled = True
        Else
            dtpBeg1.Enabled = False
            dtpEnd1.Enabled = False
            txtBeg1.Enabled = False
            txtEnd1.Enabled = False
            cmbProfile1.Enabled = False
        End If
        If ckbPeriod2.Checked Then
            dtpBeg2.Enabled = True
            dtpEnd2.Enabled = True
            txtBeg2.Enabled = True
            txtEnd2.Enabled = True
            cmbProfile2.Enabled = True
        Else
            dtpBeg2.Enabled = False
            dtpEnd2.Enabled = False
            txtBeg2.Enabled = False
            txtEnd2.Enabled = False
            cmbProfile2.Enabled = False
        End If
        If ckbPeriod3.Checked Then
            dtpBeg3.Enabled = True
            dtpEnd3.Enabled = True
            txtBeg3.Enabled = True
            txtEnd3.Enabled = True
            cmbProfile3.Enabled = True
        Else
            dtpBeg3.Enabled = False
            dtpEnd3.Enabled = False
            txtBeg3.Enabled = False
            txtEnd3.Enabled = False
            cmbProfile3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Disables every period control, including the check boxes, but leaves their Checked values
    ''' alone. A later DayEnabled can therefore bring each period back exactly as its box was.
    ''' </summary>
    Private Sub DayUnEnabled()
        ckbPeriod1.Enabled = False
        ckbPeriod2.Enabled = False
        ckbPeriod3.Enabled = False
        dtpBeg1.Enabled = False
        dtpEnd1.Enabled = False
        txtBeg1.Enabled = False
        txtEnd1.Enabled = False
        cmbProfile1.Enabled = False
        dtpBeg2.Enabled = False
        dtpEnd2.Enabled = False
        txtBeg2.Enabled = False
        txtEnd2.Enabled = False
        cmbProfile2.Enabled = False
        dtpBeg3.Enabled = False
        dtpEnd3.Enabled = False
        txtBeg3.Enabled = False
        txtEnd3.Enabled = False
        cmbProfile3.Enabled = False
    End Sub

    ''' <summary>
    ''' Draws a black separator 6 pixels above each period check box, from x = 8 to the right edge
    ''' of that period's profile list. The pen and the Graphics object are created here and disposed
    ''' once the three lines are drawn.
    ''' </summary>
    Private Sub Tuesday_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Me.Visible = True
        Dim ThisPen As System.Drawing.Pen = New System.Drawing.Pen( _
            System.Drawing.Color.Black)
        Dim g As Graphics = Me.CreateGraphics()
        g.DrawLine(ThisPen, 8, ckbPeriod1.Top - 6, cmbProfile1.Right, ckbPeriod1.Top - 6)
        g.DrawLine(ThisPen, 8, ckbPeriod2.Top - 6, cmbProfile2.Right, ckbPeriod2.Top - 6)
        g.DrawLine(ThisPen, 8, ckbPeriod3.Top - 6, cmbProfile3.Right, ckbPeriod3.Top - 6)
        ThisPen.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' The override box controls the whole day. Unchecking it disables all three periods; checking
    ''' it restores them according to their own boxes.
    ''' </summary>
    Private Sub ckbOverride_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.CheckedChanged
        If ckbOverride.Checked = True Then
            Call DayEnabled()
        Else
            Call DayUnEnabled()
        End If
    End Sub
    ''' <summary>
    ''' Saving must happen before Close. Cancel skips the save, so SettingValues keeps the values it
    ''' had when the form opened.
    ''' </summary>
    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        Call SavetoStructure()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes every field whether or not its controls are enabled, so a switched-off period keeps
    ''' the times and profile shown on screen. The flags are written as "Y" or "N", and
    ''' InitializeDay compares them against "Y".
    ''' </summary>
    Private Sub SavetoStructure()
        'Save Values to Storage
        If ckbOverride.Checked Then
            SettingValues.Day(ViewDay).UseDay = "Y"
        Else
            SettingValues.Day(ViewDay).UseDay = "N"
        End If
        If ckbPeriod1.Checked Then
            SettingValues.Day(ViewDay).Period1 = "Y"
        Else
            SettingValues.Day(ViewDay).Period1 = "N"
        End If
        If ckbPeriod2.Checked Then
            SettingValues.Day(ViewDay).Period2 = "Y"
        Else
            SettingValues.Day(ViewDay).Period2 = "N"
        End If
        If ckbPeriod3.Checked Then
            SettingValues.Day(ViewDay).Period3 = "Y"
        Else
            SettingValues.Day(ViewDay).Period3 = "N"
        End If

        ' The "0#" format pads to two digits. For example, 7:05 becomes "07:05", which puts the
        ' hours and minutes at the character positions InitializeDay reads back.
        SettingValues.Day(ViewDay).BegTime1 = dtpBeg1.Value.Hour.ToString("0#") & ":" & dtpBeg1.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime1 = dtpEnd1.Value.Hour.ToString("0#") & ":" & dtpEnd1.Value.Minute.ToString("0#")
        ' The profile is stored as the list position, which is 0 to 4 while an item is selected.
        SettingValues.Day(ViewDay).Profile1 = cmbProfile1.SelectedIndex

        SettingValues.Day(ViewDay).BegTime2 = dtpBeg2.Value.Hour.ToString("0#") & ":" & dtpBeg2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime2 = dtpEnd2.Value.Hour.ToString("0#") & ":" & dtpEnd2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile2 = cmbProfile2.SelectedIndex

        SettingValues.Day(ViewDay).BegTime3 = dtpBeg3.Value.Hour.ToString("0#") & ":" & dtpBeg3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime3 = dtpEnd3.Value.Hour.ToString("0#") & ":" & dtpEnd3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile3 = cmbProfile3.SelectedIndex
    End Sub

    Private Sub ckbPeriod1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod1.CheckedChanged
        ' A period's controls are enabled only when both its own box and ckbOverride are checked.
        ' This handler also runs during InitializeDay whenever loading changes the box.
        If ckbPeriod1.Checked = True And ckbOverride.Checked = True Then
            cmbProfile1.Enabled = True
            dtpBeg1.Enabled = True
            dtpEnd1.Enabled = True
            txtBeg1.Enabled = True
            txtEnd1.Enabled = True
        Else
            cmbProfile1.Enabled = False
            dtpBeg1.Enabled = False
            dtpEnd1.Enabled = False
            txtBeg1.Enabled = False
            txtEnd1.Enabled = False
        End If
    End Sub

    Private Sub ckbPeriod2_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod2.CheckedChanged
        ' Same rule for period 2.
        If ckbPeriod2.Checked = True And ckbOverride.Checked = True Then
            cmbProfile2.Enabled = True
            dtpBeg2.Enabled = True
            dtpEnd2.Enabled = True
            txtBeg2.Enabled = True
            txtEnd2.Enabled = True
        Else
            cmbProfile2.Enabled = False
            dtpBeg2.Enabled = False
            dtpEnd2.Enabled = False
            txtBeg2.Enabled = False
            txtEnd2.Enabled = False
        End If
    End Sub

    Private Sub ckbPeriod3_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod3.CheckedChanged
        ' Same rule for period 3.
        If ckbPeriod3.Checked = True And ckbOverride.Checked = True Then
            cmbProfile3.Enabled = True
            dtpBeg3.Enabled = True
            dtpEnd3.Enabled = True
            txtBeg3.Enabled = True
            txtEnd3.Enabled = True
        Else
            cmbProfile3.Enabled = False
            dtpBeg3.Enabled = False
            dtpEnd3.Enabled = False
            txtBeg3.Enabled = False
            txtEnd3.Enabled = False
        End If
    End Sub

    Private Sub MenuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The new day's form is created first, then this day's edits are saved and this form is
    ''' closed, and only then is the new form shown. The same pattern repeats for each day below.
    ''' </summary>
    Private Sub MenuSunday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSunday.Click
        Dim DayView As New Sunday
        Call SavetoStructure()
        Me.Close()
        DayView.Show()
    End Sub

    Private Sub MenuMonday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMonday.Click
        Dim DayView As New Monday
        Call SavetoStructure()
        Me.Close()
        DayView.Show()
    End Sub

    Private Sub MenuWednesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWednesday.Click
        Dim DayView As New Wednesday
        Call SavetoStructure()
        Me.Close()
        DayView.Show()
    End Sub

    Private Sub MenuThursday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuThursday.Click
        Dim DayView As New Thursday
        Call SavetoStructure()
        Me.Close()
        DayView.Show()
    End Sub

    Private Sub MenuFriday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFriday.Click
        Dim DayView As New Friday
        Call SavetoStructure()
        Me.Close()
        DayView.Show()
    End Sub

    Private Sub MenuSaturday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaturday.Click
        Dim DayView As New Saturday
        Call SavetoStructure()
        Me.Close()
        DayView.Show()
    End Sub

    ''' <summary>
    ''' txtBeg1 is a relay between cmbProfile1 and dtpBeg1. Tabbing from cmbProfile1 sets ForBeg1 to
    ''' True, so focus landing here moves on to dtpBeg1. Focus on dtpBeg1 clears the flag, so a
    ''' Shift+Tab back onto txtBeg1 goes on to cmbProfile1. Before either neighbour has had focus,
    ''' the flag is False and focus goes to cmbProfile1.
    ''' </summary>
    Private Sub txtBeg1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg1.GotFocus
        If ForBeg1 Then
            dtpBeg1.Focus()
        Else
            cmbProfile1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' txtEnd1 relays between dtpEnd1 and ckbPeriod2. Arriving from dtpEnd1 moves on to ckbPeriod2,
    ''' and arriving from ckbPeriod2 moves back to dtpEnd1.
    ''' </summary>
    Private Sub txtEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd1.GotFocus
        If ForEnd1 Then
            ckbPeriod2.Focus()
        Else
            dtpEnd1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same relay for period 2's begin time.
    ''' </summary>
    Private Sub txtBeg2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg2.GotFocus
        If ForBeg2 Then
            dtpBeg2.Focus()
        Else
            cmbProfile2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Hands focus on to ckbPeriod3 when coming from dtpEnd2, and back to dtpEnd2 otherwise.
    ''' </summary>
    Private Sub txtEnd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd2.GotFocus
        If ForEnd2 Then
            ckbPeriod3.Focus()
        Else
            dtpEnd2.Focus()
        End If
    End Sub
    Private Sub txtBeg3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg3.GotFocus
        If ForBeg3 Then
            dtpBeg3.Focus()
        Else
            cmbProfile3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The last relay wraps around to ckbOverride when coming from dtpEnd3.
    ''' </summary>
    Private Sub txtEnd3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd3.GotFocus
        If ForEnd3 Then
            ckbOverride.Focus()
        Else
            dtpEnd3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Records that focus last sat on the profile list, so the begin-time relay forwards to the
    ''' date picker.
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
    ''' <summary>
    ''' Records that focus last sat on the begin picker, so the relay forwards back to the profile
    ''' list.
    ''' </summary>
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
    ''' Records that focus last sat on the end picker, so the end relay forwards to the next check
    ''' box.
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

    ''' <summary>
    ''' Records that focus last sat on the following check box, so the end relay sends focus back to
    ''' the end picker.
    ''' </summary>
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
