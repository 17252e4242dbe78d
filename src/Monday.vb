''' <summary>
''' Edits one weekday's schedule, held in the shared SettingValues.Day entry selected by ViewDay. On
''' load it fills the three profile lists, copies the stored flags, "HH:MM" times and profile
''' indexes into the controls, and sets which controls are enabled. Each of the three periods has a
''' check box, begin and end pickers, two text boxes and a profile list; ckbOverride gates all of
''' them, and each period check box gates its own controls. Done and every day menu item call
''' SavetoStructure to write the controls back before closing, while Cancel closes without writing.
''' The six public flags remember which neighbour last had focus, so each text box passes focus on
''' instead of keeping it.
''' </summary>
Public Class Monday
    ''' <summary>
    ''' Index into SettingValues.Day used by both InitializeDay and SavetoStructure, so the form
    ''' reads and writes the same entry.
    ''' </summary>
    Dim ViewDay As DayOfWeek = DayOfWeek.Monday
    ''' <summary>
    ''' All start False. The text box GotFocus handlers read them to pick where focus goes next, and
    ''' the neighbouring controls' GotFocus handlers set them.
    ''' </summary>
    Public ForBeg1, ForEnd1, ForBeg2, ForEnd2, ForBeg3, ForEnd3 As Boolean

    Private Sub Monday_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before InitializeDay, which sets SelectedIndex from the stored profile; on an
        ' empty ComboBox any index other than -1 is out of range.
        LoadProfiles()
        InitializeDay()
        ' Disables the menu entry for the day this form already shows.
        MenuMonday.Enabled = False
        ' All six text boxes get the same input setting; apart from this they only take part in
        ' enabling and in the focus hand-off below.
        SetInput(txtBeg1, EIM_NUMBERS)
        SetInput(txtEnd1, EIM_NUMBERS)
        SetInput(txtBeg2, EIM_NUMBERS)
        SetInput(txtEnd2, EIM_NUMBERS)
        SetInput(txtBeg3, EIM_NUMBERS)
        SetInput(txtEnd3, EIM_NUMBERS)
    End Sub

    Private Sub InitializeDay()
        ' Only the exact text "Y" counts as on; any other stored value leaves the box unchecked.
        ' Setting Checked can raise CheckedChanged, which calls the same enable routine again.
        If SettingValues.Day(ViewDay).UseDay = "Y" Then
            ckbOverride.Checked = True
            DayEnabled()
        Else
            ckbOverride.Checked = False
            DayUnEnabled()
        End If

        ' The period boxes are set after DayEnabled has already read them. When a value changes
        ' here, that period's CheckedChanged handler recomputes its controls from both boxes, so
        ' the final enabled state matches the stored flags.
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

        ' Characters 1-2 are hours and 4-5 are minutes, as written by SavetoStructure. For
        ' "07:30": 7 * 60 + 30 = 450 minutes after today's midnight, shown as 07:30. Only the hour
        ' and minute of the picker are read back later.
        Dim BegHour As Double = Val(Mid((SettingValues.Day(ViewDay).BegTime1), 1, 2)) * 60
        Dim BegMin As Double = Val(Mid((SettingValues.Day(ViewDay).BegTime1), 4, 2))
        dtpBeg1.Value = DateTime.Now.Date.AddMinutes(BegHour + BegMin)
        Dim EndHour As Double = Val(Mid((SettingValues.Day(ViewDay).EndTime1), 1, 2)) * 60
        Dim EndMin As Double = Val(Mid((SettingValues.Day(ViewDay).EndTime1), 4, 2))
        dtpEnd1.Value = DateTime.Now.Date.AddMinutes(EndHour + EndMin)
        ' The stored value is a position in the list built by LoadProfiles: 0 Normal, 1 Silent, 2
        ' Meeting, 3 Outdoor, 4 Loud.
        cmbProfile1.SelectedIndex = SettingValues.Day(ViewDay).Profile1

        BegHour = Val(Mid((SettingValues.Day(ViewDay).BegTime2), 1, 2)) * 60
        BegMin = Val(Mid((SettingValues.Day(ViewDay).BegTime2), 4, 2))
        dtpBeg2.Value = DateTime.Now.Date.AddMinutes(BegHour + BegMin)
        EndHour = Val(Mid((SettingValues.Day(ViewDay).EndTime2), 1, 2)) * 60
        EndMin = Val(Mid((SettingValues.Day(ViewDay).EndTime2), 4, 2))
        dtpEnd2.Value = DateTime.Now.Date.AddMinutes(EndHour + EndMin)
        cmbProfile2.SelectedIndex = SettingValues.Day(ViewDay).Profile2

        BegHour = Val(Mid((SettingValues.Day(ViewDay).BegTime3), 1, 2)) * 60
        BegMin = Val(Mid((SettingValues.Day(ViewDay).BegTime3), 4, 2))
        dtpBeg3.Value = DateTime.Now.Date.AddMinutes(BegHour + BegMin)
        EndHour = Val(Mid((SettingValues.Day(ViewDay).EndTime3), 1, 2)) * 60
        EndMin = Val(Mid((SettingValues.Day(ViewDay).EndTime3), 4, 2))
        dtpEnd3.Value = DateTime.Now.Date.AddMinutes(EndHour + EndMin)
        cmbProfile3.SelectedIndex = SettingValues.Day(ViewDay).Profile3

    End Sub

    ''' <summary>
    ''' The same five names are added to each list in the same order, so a stored index means the
    ''' same profile in any period. The default of 2 (Meeting) is then replaced by InitializeDay.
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
    ''' Period controls are enabled from the current period check boxes.
    ''' </summary>
    Private Sub DayEnabled()
        ckbPeriod1.Enabled = True
        ckbPeriod2.Enabled = True
        ckbPeriod3.Enabled = True
        ' A period's five controls are always switched together. The ckbPeriodN handlers switch
        ' the same five, so either path leaves the same state.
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
    ''' Disables every period control but leaves the check box values alone, so checking override
    ''' again lets DayEnabled restore each period from its own box.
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
    ''' Draws a separator 6 pixels above each period's check box, from x = 8 to the right edge of
    ''' that period's profile list. Positions are read from the controls at each paint, so the lines
    ''' follow the layout. The pen and Graphics are disposed at the end.
    ''' </summary>
    Private Sub Monday_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Visible = True
        Dim clrPen As New Pen(Color.Black)
        Dim myGraphics As Graphics = Me.CreateGraphics()

        myGraphics.DrawLine(clrPen, 8, (ckbPeriod1.Top - 6), cmbProfile1.Right, (ckbPeriod1.Top - 6))
        myGraphics.DrawLine(clrPen, 8, (ckbPeriod2.Top - 6), cmbProfile2.Right, (ckbPeriod2.Top - 6))
        myGraphics.DrawLine(clrPen, 8, (ckbPeriod3.Top - 6), cmbProfile3.Right, (ckbPeriod3.Top - 6))
        clrPen.Dispose()
        myGraphics.Dispose()

    End Sub

    ''' <summary>
    ''' Switches between the two enable routines whenever the override box changes, whether by the
    ''' user or by InitializeDay.
    ''' </summary>
    Private Sub ckbOverride_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.CheckedChanged
        If ckbOverride.Checked = True Then
            DayEnabled()
        Else
            DayUnEnabled()
        End If
    End Sub

    ''' <summary>
    ''' Writes the controls into SettingValues before closing. Cancel skips this step, so the entry
    ''' keeps the values it had when the form opened.
    ''' </summary>
    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        SavetoStructure()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies every control back, including periods that are unchecked or disabled, so their times
    ''' and profiles are kept. The "0#" format pads hours and minutes to two digits, e.g. 7:05
    ''' becomes "07:05". This keeps the fixed positions that InitializeDay reads with Mid.
    ''' </summary>
    Private Sub SavetoStructure()

        If ckbOverride.Checked = True Then
            SettingValues.Day(ViewDay).UseDay = "Y"
        Else
            SettingValues.Day(ViewDay).UseDay = "N"
        End If
        If ckbPeriod1.Checked = True Then
            SettingValues.Day(ViewDay).Period1 = "Y"
        Else
            SettingValues.Day(ViewDay).Period1 = "N"
        End If
        If ckbPeriod2.Checked = True Then
            SettingValues.Day(ViewDay).Period2 = "Y"
        Else
            SettingValues.Day(ViewDay).Period2 = "N"
        End If
        If ckbPeriod3.Checked = True Then
            SettingValues.Day(ViewDay).Period3 = "Y"
        Else
            SettingValues.Day(ViewDay).Period3 = "N"
        End If
        'Use Hour and Minute Properties instead of Time Property...on Pocket PC datetimepickers off by 1 minute (old value)
        SettingValues.Day(ViewDay).BegTime1 = dtpBeg1.Value.Hour.ToString("0#") & ":" & dtpBeg1.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime1 = dtpEnd1.Value.Hour.ToString("0#") & ":" & dtpEnd1.Value.Minute.ToString("0#")
        ' The stored profile is the list position, not its name, so reordering LoadProfiles
        ' changes what saved indexes mean.
        SettingValues.Day(ViewDay).Profile1 = cmbProfile1.SelectedIndex
        SettingValues.Day(ViewDay).BegTime2 = dtpBeg2.Value.Hour.ToString("0#") & ":" & dtpBeg2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime2 = dtpEnd2.Value.Hour.ToString("0#") & ":" & dtpEnd2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile2 = cmbProfile2.SelectedIndex
        SettingValues.Day(ViewDay).BegTime3 = dtpBeg3.Value.Hour.ToString("0#") & ":" & dtpBeg3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime3 = dtpEnd3.Value.Hour.ToString("0#") & ":" & dtpEnd3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile3 = cmbProfile3.SelectedIndex

    End Sub

    Private Sub ckbPeriod1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod1.CheckedChanged
        ' Needs both the period box and override, matching DayEnabled and DayUnEnabled, so ticking
        ' a period never enables its controls while override is off.
        If (ckbPeriod1.Checked = True And ckbOverride.Checked = True) Then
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
        If (ckbPeriod2.Checked = True And ckbOverride.Checked = True) Then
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
        If (ckbPeriod3.Checked = True And ckbOverride.Checked = True) Then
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

    ''' <summary>
    ''' Closes with no save; edits made in this form are dropped.
    ''' </summary>
    Private Sub MenuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCancel.Click
        Me.Close()
    End Sub

    Private Sub MenuSunday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSunday.Click
        ' The next form is created, then this day is saved and closed before Show. Anything the
        ' next form reads from SettingValues while loading already includes this day's edits.
        Dim frmNext As New Sunday
        SavetoStructure()
        Me.Close()
        frmNext.Show()
    End Sub

    Private Sub MenuTuesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTuesday.Click
        Dim frmNext As New Tuesday
        SavetoStructure()
        Me.Close()
        frmNext.Show()
    End Sub

    Private Sub MenuWednesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWednesday.Click
        Dim frmNext As New Wednesday
        SavetoStructure()
        Me.Close()
        frmNext.Show()
    End Sub
    Private Sub MenuThursday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuThursday.Click
        Dim frmNext As New Thursday
        SavetoStructure()
        Me.Close()
        frmNext.Show()
    End Sub
    Private Sub MenuFriday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFriday.Click
        Dim frmNext As New Friday
        SavetoStructure()
        Me.Close()
        frmNext.Show()
    End Sub
    Private Sub MenuSaturday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaturday.Click
        Dim frmNext As New Saturday
        SavetoStructure()
        Me.Close()
        frmNext.Show()
    End Sub

    Private Sub txtBeg1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg1.GotFocus
        ' The text box is passed through in both directions. Arriving from cmbProfile1 (ForBeg1
        ' True), focus moves on to dtpBeg1. Arriving from dtpBeg1 (ForBeg1 False), focus moves
        ' back to cmbProfile1.
        If ForBeg1 = True Then
            dtpBeg1.Focus()
        Else
            cmbProfile1.Focus()
        End If
    End Sub

    Private Sub txtEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd1.GotFocus
        ' Arriving from dtpEnd1 sends focus forward to the next period's check box. Arriving from
        ' ckbPeriod2 sends it back to dtpEnd1.
        If ForEnd1 = True Then
            ckbPeriod2.Focus()
        Else
            dtpEnd1.Focus()
        End If
    End Sub

    Private Sub txtBeg2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg2.GotFocus
        If ForBeg2 = True Then
            dtpBeg2.Focus()
        Else
            cmbProfile2.Focus()
        End If
    End Sub

    Private Sub txtEnd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd2.GotFocus
        If ForEnd2 = True Then
            ckbPeriod3.Focus()
        Else
            dtpEnd2.Focus()
        End If
    End Sub

    Private Sub txtBeg3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg3.GotFocus
        If ForBeg3 = True Then
            dtpBeg3.Focus()
        Else
            cmbProfile3.Focus()
        End If
    End Sub

    Private Sub txtEnd3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd3.GotFocus
        ' The last period's end box wraps forward to ckbOverride, or back to dtpEnd3 when coming
        ' from ckbOverride.
        If ForEnd3 = True Then
            ckbOverride.Focus()
        Else
            dtpEnd3.Focus()
        End If
    End Sub

    Private Sub cmbProfile1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile1.GotFocus
        ' Marks that focus came from the profile list side, so the next visit to txtBeg1 continues
        ' to dtpBeg1.
        ForBeg1 = True
    End Sub

    Private Sub cmbProfile2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile2.GotFocus
        ForBeg2 = True
    End Sub

    Private Sub cmbProfile3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile3.GotFocus
        ForBeg3 = True
    End Sub

    Private Sub dtpBeg1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBeg1.GotFocus
        ' Marks the picker side, so the next visit to txtBeg1 continues to cmbProfile1.
        ForBeg1 = False
    End Sub

    Private Sub dtpBeg2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBeg2.GotFocus
        ForBeg2 = False
    End Sub

    Private Sub dtpBeg3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBeg3.GotFocus
        ForBeg3 = False
    End Sub

    Private Sub dtpEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd1.GotFocus
        ' Marks that focus came from the end picker, so txtEnd1 then forwards to ckbPeriod2.
        ForEnd1 = True
    End Sub

    Private Sub dtpEnd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd2.GotFocus
        ForEnd2 = True
    End Sub

    Private Sub dtpEnd3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd3.GotFocus
        ForEnd3 = True
    End Sub

    Private Sub ckbPeriod2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod2.GotFocus
        ' Marks that focus came from the next period, so txtEnd1 then returns to dtpEnd1.
        ForEnd1 = False
    End Sub

    Private Sub ckbPeriod3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod3.GotFocus
        ForEnd2 = False
    End Sub

    Private Sub ckbOverride_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.GotFocus
        ' Closes the loop for period 3: after ckbOverride, txtEnd3 sends focus back to dtpEnd3.
        ForEnd3 = False
    End Sub

End Class
