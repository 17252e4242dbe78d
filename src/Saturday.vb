''' <summary>
''' Edits the Saturday record of the shared schedule in Main.SettingValues.Day. The record holds an
''' override flag and three periods, each with a begin time, an end time and a profile index. On
''' load the form fills the profile lists and copies the stored values into the controls; after
''' that, the check boxes decide which period controls are enabled. Done and each of the six other
''' day menu items write the controls back through SavetoStructure before closing, while Cancel
''' closes without writing. The text boxes beside each period redirect focus, steered by
''' ForBeg/ForEnd flags that the neighbouring controls set when they gain focus.
''' </summary>
Public Class Saturday

    ''' <summary>
    ''' Index into Main.SettingValues.Day. Every read in InitializeDay and every write in
    ''' SavetoStructure goes through it, so it picks the record this form edits.
    ''' </summary>
    Private ViewDay As DayOfWeek = DayOfWeek.Saturday

    ''' <summary>
    ''' Direction flags for the focus relays. ForBegN is True after cmbProfileN had focus and False
    ''' after dtpBegN had it. ForEndN is True after dtpEndN and False after the next check box
    ''' (ckbPeriod2, ckbPeriod3 or ckbOverride). The matching text box's GotFocus reads the flag to
    ''' pick where focus goes next.
    ''' </summary>
    Public ForBeg1 As Boolean
    Public ForEnd1 As Boolean
    Public ForBeg2 As Boolean
    Public ForEnd2 As Boolean
    Public ForBeg3 As Boolean
    Public ForEnd3 As Boolean

    Private Sub Saturday_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadProfiles must run first, because InitializeDay sets SelectedIndex from the stored
        ' profile and that needs the five items to exist. An index above 4, or below -1, makes the
        ' combo box throw.
        LoadProfiles()
        InitializeDay()
        ' The form's own day is disabled in its menu, so only the other six days can be chosen for
        ' navigation.
        MenuSaturday.Enabled = False

        ' The same input mode from Main.SetInput is given to all six relay text boxes.
        Main.SetInput(txtBeg1, EIM_NUMBERS)
        Main.SetInput(txtEnd1, EIM_NUMBERS)
        Main.SetInput(txtBeg2, EIM_NUMBERS)
        Main.SetInput(txtEnd2, EIM_NUMBERS)
        Main.SetInput(txtBeg3, EIM_NUMBERS)
        Main.SetInput(txtEnd3, EIM_NUMBERS)
    End Sub

    ''' <summary>
    ''' Copies the ViewDay record into the controls. A flag counts as on only when it is exactly
    ''' "Y"; any other value leaves the box unchecked.
    ''' </summary>
    Private Sub InitializeDay()
        If Main.SettingValues.Day(ViewDay).UseDay = "Y" Then
            ' Changing this box also raises CheckedChanged, whose handler calls the same enable
            ' method. The explicit call covers the case where the value did not change and no
            ' event fires.
            ckbOverride.Checked = True
            DayEnabled()
        Else
            ckbOverride.Checked = False
            DayUnEnabled()
        End If

        ' DayEnabled above read the period boxes before they were loaded. Changing a period box
        ' here raises its CheckedChanged, which re-applies enabling for that period together with
        ' the override state.
        If Main.SettingValues.Day(ViewDay).Period1 = "Y" Then
            ckbPeriod1.Checked = True
        Else
            ckbPeriod1.Checked = False
        End If

        If Main.SettingValues.Day(ViewDay).Period2 = "Y" Then
            ckbPeriod2.Checked = True
        Else
            ckbPeriod2.Checked = False
        End If

        If Main.SettingValues.Day(ViewDay).Period3 = "Y" Then
            ckbPeriod3.Checked = True
        Else
            ckbPeriod3.Checked = False
        End If

        ' Times are stored as "HH:MM": characters 1-2 hold the hours and characters 4-5 the
        ' minutes. For "07:30", 7 * 60 + 30 = 450 minutes added to today's midnight gives 07:30.
        ' Val yields 0 for text that starts with no digits, so a malformed part counts as zero.
        Dim HourMinutes As Double = Val(Mid$(Main.SettingValues.Day(ViewDay).BegTime1, 1, 2)) * 60
        Dim Minutes As Double = Val(Mid$(Main.SettingValues.Day(ViewDay).BegTime1, 4, 2))
        dtpBeg1.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)

        HourMinutes = Val(Mid$(Main.SettingValues.Day(ViewDay).EndTime1, 1, 2)) * 60
        Minutes = Val(Mid$(Main.SettingValues.Day(ViewDay).EndTime1, 4, 2))
        dtpEnd1.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)

        ' Profile1 is a list index from 0 to 4, in LoadProfiles order, and SavetoStructure writes
        ' it back from SelectedIndex.
        cmbProfile1.SelectedIndex = Main.SettingValues.Day(ViewDay).Profile1

        HourMinutes = Val(Mid$(Main.SettingValues.Day(ViewDay).BegTime2, 1, 2)) * 60
        Minutes = Val(Mid$(Main.SettingValues.Day(ViewDay).BegTime2, 4, 2))
        dtpBeg2.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)

        HourMinutes = Val(Mid$(Main.SettingValues.Day(ViewDay).EndTime2, 1, 2)) * 60
        Minutes = Val(Mid$(Main.SettingValues.Day(ViewDay).EndTime2, 4, 2))
        dtpEnd2.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)

        cmbProfile2.SelectedIndex = Main.SettingValues.Day(ViewDay).Profile2

        HourMinutes = Val(Mid$(Main.SettingValues.Day(ViewDay).BegTime3, 1, 2)) * 60
        Minutes = Val(Mid$(Main.SettingValues.Day(ViewDay).BegTime3, 4, 2))
        dtpBeg3.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)

        HourMinutes = Val(Mid$(Main.SettingValues.Day(ViewDay).EndTime3, 1, 2)) * 60
        Minutes = Val(Mid$(Main.SettingValues.Day(ViewDay).EndTime3, 4, 2))
        dtpEnd3.Value = DateTime.Now.Date.AddMinutes(HourMinutes + Minutes)

        cmbProfile3.SelectedIndex = Main.SettingValues.Day(ViewDay).Profile3

    End Sub

    ''' <summary>
    ''' Adds the same five names to all three combos in the same order, so a stored index means the
    ''' same profile in every period. Index 2 is only a default, and InitializeDay overwrites it.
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
    ''' Period controls are enabled from the current check boxes.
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
    ''' Disables every period control, including the period check boxes, whatever their checked
    ''' state. The checked states are kept, so turning the override back on lets DayEnabled restore
    ''' each period as it was.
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
    ''' of that period's profile combo, so each line follows the controls' layout.
    ''' </summary>
    Private Sub Saturday_Paint(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles MyBase.Paint

        Me.Visible = True
        Dim blackPen As Pen = New Pen(Color.Black)
        Dim g As Graphics = Me.CreateGraphics()
        g.DrawLine(blackPen, 8, ckbPeriod1.Top - 6, cmbProfile1.Right, ckbPeriod1.Top - 6)
        g.DrawLine(blackPen, 8, ckbPeriod2.Top - 6, cmbProfile2.Right, ckbPeriod2.Top - 6)
        g.DrawLine(blackPen, 8, ckbPeriod3.Top - 6, cmbProfile3.Right, ckbPeriod3.Top - 6)
        ' The pen and graphics object are created on each paint and disposed here.
        blackPen.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Toggling the override applies or removes the whole day. DayEnabled then keeps each period's
    ''' own check box in charge of its controls.
    ''' </summary>
    Private Sub ckbOverride_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.CheckedChanged
        If ckbOverride.Checked Then
            DayEnabled()
        Else
            DayUnEnabled()
        End If
    End Sub

    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        ' The write happens before Close so the controls are read while the form is still open.
        SavetoStructure()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reverses InitializeDay: flags become "Y"/"N" and times become zero-padded "HH:MM", so the
    ''' Mid$ offsets 1 and 4 still match (7:05 becomes "07:05"). Times and profiles are written
    ''' whatever the check boxes say, so disabled periods keep their values.
    ''' </summary>
    Private Sub SavetoStructure()
        If ckbOverride.Checked Then
            Main.SettingValues.Day(ViewDay).UseDay = "Y"
        Else
            Main.SettingValues.Day(ViewDay).UseDay = "N"
        End If

        If ckbPeriod1.Checked Then
            Main.SettingValues.Day(ViewDay).Period1 = "Y"
        Else
            Main.SettingValues.Day(ViewDay).Period1 = "N"
        End If

        If ckbPeriod2.Checked Then
            Main.SettingValues.Day(ViewDay).Period2 = "Y"
        Else
            Main.SettingValues.Day(ViewDay).Period2 = "N"
        End If

        If ckbPeriod3.Checked Then
            Main.SettingValues.Day(ViewDay).Period3 = "Y"
        Else
            Main.SettingValues.Day(ViewDay).Period3 = "N"
        End If

        ' Only the hour and minute are kept; the picker's date part is dropped.
        Main.SettingValues.Day(ViewDay).BegTime1 = dtpBeg1.Value.Hour.ToString("0#") & ":" & dtpBeg1.Value.Minute.ToString("0#")
        Main.SettingValues.Day(ViewDay).EndTime1 = dtpEnd1.Value.Hour.ToString("0#") & ":" & dtpEnd1.Value.Minute.ToString("0#")

        Main.SettingValues.Day(ViewDay).Profile1 = cmbProfile1.SelectedIndex

        Main.SettingValues.Day(ViewDay).BegTime2 = dtpBeg2.Value.Hour.ToString("0#") & ":" & dtpBeg2.Value.Minute.ToString("0#")

        Main.SettingValues.Day(ViewDay).EndTime2 = dtpEnd2.Value.Hour.ToString("0#") & ":" & dtpEnd2.Value.Minute.ToString("0#")

        Main.SettingValues.Day(ViewDay).Profile2 = cmbProfile2.SelectedIndex

        Main.SettingValues.Day(ViewDay).BegTime3 = dtpBeg3.Value.Hour.ToString("0#") & ":" & dtpBeg3.Value.Minute.ToString("0#")

        Main.SettingValues.Day(ViewDay).EndTime3 = dtpEnd3.Value.Hour.ToString("0#") & ":" & dtpEnd3.Value.Minute.ToString("0#")

        Main.SettingValues.Day(ViewDay).Profile3 = cmbProfile3.SelectedIndex

    End Sub

    Private Sub ckbPeriod1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod1.CheckedChanged
        ' Both boxes are tested so a period stays disabled while the override is off, matching
        ' DayUnEnabled.
        If ckbPeriod1.Checked And ckbOverride.Checked Then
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
        If ckbPeriod2.Checked And ckbOverride.Checked Then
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
        If ckbPeriod3.Checked And ckbOverride.Checked Then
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
        ' Closes without SavetoStructure, so edits made here are not written to
        ' Main.SettingValues.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each day item follows the same order: create the target form, save this day, close, then
    ''' show the target. The shared settings therefore already hold this day's values when the
    ''' target appears.
    ''' </summary>
    Private Sub MenuSunday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSunday.Click
        Dim frmSunday As New Sunday

        SavetoStructure()
        Me.Close()
        frmSunday.Show()
    End Sub

    Private Sub MenuMonday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMonday.Click
        Dim frmMonday As New Monday

        SavetoStructure()
        Me.Close()
        frmMonday.Show()
    End Sub

    Private Sub MenuTuesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTuesday.Click
        Dim frmTuesday As New Tuesday

        SavetoStructure()
        Me.Close()
        frmTuesday.Show()
    End Sub

    Private Sub MenuWednesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWednesday.Click
        Dim frmWednesday As New Wednesday

        SavetoStructure()
        Me.Close()
        frmWednesday.Show()
    End Sub

    Private Sub MenuThursday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuThursday.Click
        Dim frmThursday As New Thursday

        SavetoStructure()
        Me.Close()
        frmThursday.Show()
    End Sub

    Private Sub MenuFriday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFriday.Click
        Dim frmFriday As New Friday

        SavetoStructure()
        Me.Close()
        frmFriday.Show()
    End Sub

    ''' <summary>
    ''' Relay: arriving after cmbProfile1 (ForBeg1 True) forwards focus to dtpBeg1, and arriving
    ''' after dtpBeg1 sends it back to cmbProfile1, so either direction passes through.
    ''' </summary>
    Private Sub txtBeg1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg1.GotFocus
        If ForBeg1 Then
            dtpBeg1.Focus()
        Else
            cmbProfile1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Arriving after dtpEnd1 passes focus on to ckbPeriod2, and arriving after ckbPeriod2 returns
    ''' it to dtpEnd1.
    ''' </summary>
    Private Sub txtEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd1.GotFocus
        If ForEnd1 Then
            ckbPeriod2.Focus()
        Else
            dtpEnd1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same relay as txtBeg1, for period 2.
    ''' </summary>
    Private Sub txtBeg2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg2.GotFocus
        If ForBeg2 Then
            dtpBeg2.Focus()
        Else
            cmbProfile2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same relay as txtEnd1, between dtpEnd2 and ckbPeriod3.
    ''' </summary>
    Private Sub txtEnd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd2.GotFocus
        If ForEnd2 Then
            ckbPeriod3.Focus()
        Else
            dtpEnd2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same relay as txtBeg1, for period 3.
    ''' </summary>
    Private Sub txtBeg3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg3.GotFocus
        If ForBeg3 Then
            dtpBeg3.Focus()
        Else
            cmbProfile3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The last relay passes to ckbOverride when coming from dtpEnd3, otherwise back to dtpEnd3.
    ''' </summary>
    Private Sub txtEnd3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd3.GotFocus
        If ForEnd3 Then
            ckbOverride.Focus()
        Else
            dtpEnd3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Records that focus came from the profile side, for txtBeg1.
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
    ''' Records that focus came from the begin picker, for txtBeg1.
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
    ''' Marks dtpEnd1 as the last focused neighbour of txtEnd1.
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
    ''' Marks ckbPeriod2 as the last focused neighbour of txtEnd1.
    ''' </summary>
    Private Sub ckbPeriod2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod2.GotFocus
        ForEnd1 = False
    End Sub

    Private Sub ckbPeriod3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod3.GotFocus
        ForEnd2 = False
    End Sub

    ''' <summary>
    ''' ckbOverride is the far neighbour of txtEnd3, so focusing it clears ForEnd3.
    ''' </summary>
    Private Sub ckbOverride_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.GotFocus
        ForEnd3 = False
    End Sub

End Class
