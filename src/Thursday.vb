''' <summary>
''' Edits Thursday's entry in the shared SettingValues.Day table: an override flag and three
''' periods, each with a begin time, an end time and a profile index. On load the profile lists are
''' filled, then the stored values are copied into the controls. Done and the other day menu items
''' copy the controls back through SavetoStructure before closing, while Cancel closes without
''' writing. The override check box gates the three period check boxes, and each period check box
''' gates its own row of controls. The txtBeg and txtEnd boxes pass focus on to a neighbouring
''' control, using the public ForBeg and ForEnd flags that record which neighbour had focus last.
''' </summary>
Public Class Thursday
    ''' <summary>
    ''' Selects the SettingValues.Day entry that every read in InitializeDay and every write in
    ''' SavetoStructure uses.
    ''' </summary>
    Dim ViewDay As DayOfWeek = DayOfWeek.Thursday
    ''' <summary>
    ''' ForBegN is set True when cmbProfileN gets focus and False when dtpBegN does, and txtBegN
    ''' reads it to pick where to send focus; ForEndN works the same way between dtpEndN and the
    ''' next check box.
    ''' </summary>
    Public ForBeg1 As Boolean
    Public ForEnd1 As Boolean
    Public ForBeg2 As Boolean
    Public ForEnd2 As Boolean
    Public ForBeg3 As Boolean
    Public ForEnd3 As Boolean

    Private Sub Thursday_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadProfiles must run first because InitializeDay sets each combo's SelectedIndex from
        ' the stored profile, and with an empty item list any stored index other than -1 would be
        ' out of range.
        LoadProfiles()
        InitializeDay()

        ' The menu item for the day already on screen is disabled, so this form cannot be reopened
        ' from itself.
        MenuThursday.Enabled = False

        SetInput(txtBeg1, EIM_NUMBERS)
        SetInput(txtEnd1, EIM_NUMBERS)
        SetInput(txtBeg2, EIM_NUMBERS)
        SetInput(txtEnd2, EIM_NUMBERS)
        SetInput(txtBeg3, EIM_NUMBERS)
        SetInput(txtEnd3, EIM_NUMBERS)

    End Sub

    Private Sub InitializeDay()

        ' Only the exact string "Y" counts as on, so any other stored value, including an empty
        ' one, leaves the day off. Setting Checked raises CheckedChanged only when the value
        ' changes, so the explicit enable or disable call keeps the rows right when it does not.
        ' The period check boxes are set after this, and their own CheckedChanged handlers then
        ' correct each row.
        If SettingValues.Day(ViewDay).UseDay = "Y" Then
            ckbOverride.Checked = True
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

        ' Times are stored as "HH:MM", with hours in characters 1-2 and minutes in 4-5, and Val
        ' turns unreadable text into 0. For example, "07:45" gives 7*60 + 45 = 465 minutes past
        ' today's midnight, so the picker shows 07:45, while an empty string shows 00:00.
        Dim iHourValue As Double = Val(Mid$(SettingValues.Day(ViewDay).BegTime1, 1, 2)) * 60
        Dim iMinuteValue As Double = Val(Mid$(SettingValues.Day(ViewDay).BegTime1, 4, 2))
        dtpBeg1.Value = System.DateTime.Now.Date.AddMinutes(iHourValue + iMinuteValue)

        iHourValue = Val(Mid$(SettingValues.Day(ViewDay).EndTime1, 1, 2)) * 60
        iMinuteValue = Val(Mid$(SettingValues.Day(ViewDay).EndTime1, 4, 2))
        dtpEnd1.Value = System.DateTime.Now.Date.AddMinutes(iHourValue + iMinuteValue)

        ' The stored profile is an index into the list order built by LoadProfiles, so 0 is Normal
        ' and 4 is Loud.
        cmbProfile1.SelectedIndex = SettingValues.Day(ViewDay).Profile1

        iHourValue = Val(Mid$(SettingValues.Day(ViewDay).BegTime2, 1, 2)) * 60
        iMinuteValue = Val(Mid$(SettingValues.Day(ViewDay).BegTime2, 4, 2))
        dtpBeg2.Value = System.DateTime.Now.Date.AddMinutes(iHourValue + iMinuteValue)

        iHourValue = Val(Mid$(SettingValues.Day(ViewDay).EndTime2, 1, 2)) * 60
        iMinuteValue = Val(Mid$(SettingValues.Day(ViewDay).EndTime2, 4, 2))
        dtpEnd2.Value = System.DateTime.Now.Date.AddMinutes(iHourValue + iMinuteValue)
        cmbProfile2.SelectedIndex = SettingValues.Day(ViewDay).Profile2

        iHourValue = Val(Mid$(SettingValues.Day(ViewDay).BegTime3, 1, 2)) * 60
        iMinuteValue = Val(Mid$(SettingValues.Day(ViewDay).BegTime3, 4, 2))
        dtpBeg3.Value = System.DateTime.Now.Date.AddMinutes(iHourValue + iMinuteValue)

        iHourValue = Val(Mid$(SettingValues.Day(ViewDay).EndTime3, 1, 2)) * 60
        iMinuteValue = Val(Mid$(SettingValues.Day(ViewDay).EndTime3, 4, 2))
        dtpEnd3.Value = System.DateTime.Now.Date.AddMinutes(iHourValue + iMinuteValue)
        cmbProfile3.SelectedIndex = SettingValues.Day(ViewDay).Profile3
        
    End Sub

    Private Sub LoadProfiles()
        ' The order in which the items are added fixes the meaning of every stored profile index,
        ' so reordering these lines would change which profile old settings select. All three
        ' combos receive the same five items.
        Me.cmbProfile1.Items.Add("Normal")
        Me.cmbProfile2.Items.Add("Normal")
        Me.cmbProfile3.Items.Add("Normal")
        Me.cmbProfile1.Items.Add("Silent")
        Me.cmbProfile2.Items.Add("Silent")
        Me.cmbProfile3.Items.Add("Silent")
        Me.cmbProfile1.Items.Add("Meeting")
        Me.cmbProfile2.Items.Add("Meeting")
        Me.cmbProfile3.Items.Add("Meeting")
        Me.cmbProfile1.Items.Add("Outdoor")
        Me.cmbProfile2.Items.Add("Outdoor")
        Me.cmbProfile3.Items.Add("Outdoor")
        Me.cmbProfile1.Items.Add("Loud")
        Me.cmbProfile2.Items.Add("Loud")
        Me.cmbProfile3.Items.Add("Loud")
        ' Index 2 (Meeting) is only the default shown before InitializeDay applies the stored
        ' profiles.
        Me.cmbProfile1.SelectedIndex = 2
        Me.cmbProfile2.SelectedIndex = 2
        Me.cmbProfile3.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' Period rows are enabled from the current state of the period check boxes.
    ''' </summary>
    Private Sub DayEnabled()

        ckbPeriod1.Enabled = True
        ckbPeriod2.Enabled = True
        ckbPeriod3.Enabled = True

        ' A row's two pickers, two text boxes and profile combo are enabled only while that
        ' period's check box is ticked.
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
    ''' Everything below the override is disabled whatever the period check boxes hold, and their
    ''' checked states are left alone so DayEnabled can restore the same rows later.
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
    ''' of that period's profile combo. The pen and the Graphics object are created on every paint,
    ''' so both are disposed at the end.
    ''' </summary>
    Private Sub Thursday_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Me.Visible = True
        Dim grfx As Graphics
        Dim penn As New Pen(Color.Black)
        grfx = Me.CreateGraphics()
        grfx.DrawLine(penn, 8, ckbPeriod1.Top - 6, cmbProfile1.Right, ckbPeriod1.Top - 6)
        grfx.DrawLine(penn, 8, ckbPeriod2.Top - 6, cmbProfile2.Right, ckbPeriod2.Top - 6)
        grfx.DrawLine(penn, 8, ckbPeriod3.Top - 6, cmbProfile3.Right, ckbPeriod3.Top - 6)
        penn.Dispose()
        grfx.Dispose()
    End Sub

    ''' <summary>
    ''' Also runs when InitializeDay sets Checked and the value changes, so the enable state of the
    ''' rows follows the override in both cases.
    ''' </summary>
    Private Sub ckbOverride_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbOverride.CheckedChanged
        If ckbOverride.Checked = True Then
            DayEnabled()
        Else
            DayUnEnabled()
        End If

    End Sub

    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        ' Writing back before Close is what keeps the edits in SettingValues; MenuCancel_Click
        ' closes without this step, so its edits are dropped.
        SavetoStructure()
        Me.Close()

    End Sub
    ''' <summary>
    ''' Times and profiles for all three periods are written even when a period or the whole day is
    ''' off, so unticking a period keeps its times for later. SelectedIndex is stored as is, which
    ''' is -1 if no profile is selected.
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

        ' The "0#" format pads to two digits, so 9:05 becomes "09:05". This keeps the colon at
        ' position 3 and the minutes at positions 4-5, where InitializeDay reads them back.
        SettingValues.Day(ViewDay).BegTime1 = dtpBeg1.Value.Hour.ToString("0#") & ":" & dtpBeg1.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime1 = dtpEnd1.Value.Hour.ToString("0#") & ":" & dtpEnd1.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile1 = cmbProfile1.SelectedIndex

        SettingValues.Day(ViewDay).BegTime2 = dtpBeg2.Value.Hour.ToString("0#") & ":" & dtpBeg2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime2 = dtpEnd2.Value.Hour.ToString("0#") & ":" & dtpEnd2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile2 = cmbProfile2.SelectedIndex

        SettingValues.Day(ViewDay).BegTime3 = dtpBeg3.Value.Hour.ToString("0#") & ":" & dtpBeg3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime3 = dtpEnd3.Value.Hour.ToString("0#") & ":" & dtpEnd3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile3 = cmbProfile3.SelectedIndex
    End Sub
    Private Sub ckbPeriod1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod1.CheckedChanged

        ' A row is enabled only if its period and the override are both ticked, so ticking a
        ' period while the override is off still leaves the row disabled.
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
    ''' Each day menu item follows the same order: it creates the target form, saves this day,
    ''' closes this form, then shows the new one. The save comes first so that switching days keeps
    ''' the edits just as Done does.
    ''' </summary>
    Private Sub MenuSunday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSunday.Click
        Dim OpenSunday As New SmartProfile.Sunday
        SavetoStructure()
        Me.Close()
        OpenSunday.Show()
    End Sub
    Private Sub MenuMonday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMonday.Click
        Dim OpenMonday As New SmartProfile.Monday
        SavetoStructure()
        Me.Close()
        OpenMonday.Show()
    End Sub
    Private Sub MenuTuesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTuesday.Click
        Dim OpenTuesday As New SmartProfile.Tuesday
        SavetoStructure()
        Me.Close()
        OpenTuesday.Show()
    End Sub

    Private Sub MenuWednesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWednesday.Click
        Dim OpenWednesday As New SmartProfile.Wednesday
        SavetoStructure()
        Me.Close()
        OpenWednesday.Show()
    End Sub

    Private Sub MenuFriday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFriday.Click
        Dim OpenFriday As New SmartProfile.Friday
        SavetoStructure()
        Me.Close()
        OpenFriday.Show()
    End Sub

    Private Sub MenuSaturday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaturday.Click
        Dim OpenSaturday As New SmartProfile.Saturday
        SavetoStructure()
        Me.Close()
        OpenSaturday.Show()
    End Sub

    ''' <summary>
    ''' If cmbProfile1 had focus last, focus moves on to dtpBeg1; otherwise it moves on to
    ''' cmbProfile1. The text box therefore forwards focus to whichever of those two neighbours did
    ''' not have it last.
    ''' </summary>
    Private Sub txtBeg1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBeg1.GotFocus
        If ForBeg1 = True Then
            dtpBeg1.Focus()
        Else
            cmbProfile1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Coming from dtpEnd1, focus passes on to the next period's check box; otherwise it goes back
    ''' to dtpEnd1.
    ''' </summary>
    Private Sub txtEnd1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEnd1.GotFocus
        If ForEnd1 = True Then
            ckbPeriod2.Focus()
        Else
            dtpEnd1.Focus()
        End If
    End Sub
    Private Sub txtBeg2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBeg2.GotFocus
        If ForBeg2 = True Then
            dtpBeg2.Focus()
        Else
            cmbProfile2.Focus()
        End If
    End Sub
    Private Sub txtEnd2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEnd2.GotFocus
        If ForEnd2 = True Then
            ckbPeriod3.Focus()
        Else
            dtpEnd2.Focus()
        End If
    End Sub
    Private Sub txtBeg3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBeg3.GotFocus
        If ForBeg3 = True Then
            dtpBeg3.Focus()
        Else
            cmbProfile3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The last row's end relay passes focus from dtpEnd3 back up to the override check box, and
    ''' passes it to dtpEnd3 otherwise.
    ''' </summary>
    Private Sub txtEnd3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEnd3.GotFocus
        If ForEnd3 = True Then
            ckbOverride.Focus()
        Else
            dtpEnd3.Focus()
        End If
    End Sub


    ''' <summary>
    ''' The profile combos set their ForBeg flag to True and the begin pickers set it to False, so
    ''' the flag always names the neighbour of txtBegN that had focus last.
    ''' </summary>
    Private Sub cmbProfile1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfile1.GotFocus
        ForBeg1 = True
    End Sub

    Private Sub cmbProfile2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfile2.GotFocus
        ForBeg2 = True
    End Sub

    Private Sub cmbProfile3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfile3.GotFocus
        ForBeg3 = True
    End Sub

    Private Sub dtpBeg1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpBeg1.GotFocus
        ForBeg1 = False
    End Sub

    Private Sub dtpBeg2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpBeg2.GotFocus
        ForBeg2 = False
    End Sub

    Private Sub dtpBeg3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpBeg3.GotFocus
        ForBeg3 = False
    End Sub

    ''' <summary>
    ''' The end pickers set their ForEnd flag to True, and the check box that follows each row
    ''' (ckbPeriod2, ckbPeriod3, then ckbOverride) sets it back to False.
    ''' </summary>
    Private Sub dtpEnd1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpEnd1.GotFocus
        ForEnd1 = True
    End Sub

    Private Sub dtpEnd2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpEnd2.GotFocus
        ForEnd2 = True
    End Sub

    Private Sub dtpEnd3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpEnd3.GotFocus
        ForEnd3 = True
    End Sub

    Private Sub ckbPeriod2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbPeriod2.GotFocus
        ForEnd1 = False
    End Sub

    Private Sub ckbPeriod3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbPeriod3.GotFocus
        ForEnd2 = False
    End Sub

    Private Sub ckbOverride_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbOverride.GotFocus
        ForEnd3 = False
    End Sub

End Class
