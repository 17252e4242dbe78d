''' <summary>
''' Edits the Wednesday entry of the shared SettingValues.Day table: an override flag plus three
''' periods, each with an on/off flag, a begin and end time, and a profile index. On load the
''' profile lists are filled, the stored entry is copied into the controls and enabled states are
''' set. Done and every other day's menu item write the controls back through SavetoStructure before
''' closing, while Cancel closes without writing. Override gates every period control, and each
''' period checkbox gates its own pickers, text boxes and profile list. The For* flags record which
''' neighbour last had focus so the txt boxes can pass focus on instead of keeping it.
''' </summary>
Public Class Wednesday
    ''' <summary>
    ''' Key into SettingValues.Day for every read and write in this form, so the same code edits
    ''' only the Wednesday entry.
    ''' </summary>
    Private ViewDay As DayOfWeek = DayOfWeek.Wednesday
    ''' <summary>
    ''' The For* flags are set by the GotFocus handlers of the controls next to each txt box and
    ''' read when that txt box gets focus, to decide where focus goes next.
    ''' </summary>
    Public ForBeg1 As Boolean
    Public ForEnd1 As Boolean
    Public ForBeg2 As Boolean
    Public ForEnd2 As Boolean
    Public ForBeg3 As Boolean
    Public ForEnd3 As Boolean

    Private Sub Wednesday_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadProfiles must run first because InitializeDay assigns SelectedIndex on the profile
        ' lists, and an index past the item count throws ArgumentOutOfRangeException.
        LoadProfiles()
        InitializeDay()
        ' The menu item for the day already on screen is disabled so it cannot reopen this same
        ' form.
        MenuWednesday.Enabled = False
        SetInput(txtBeg1, EIM_NUMBERS)
        SetInput(txtEnd1, EIM_NUMBERS)
        SetInput(txtBeg2, EIM_NUMBERS)
        SetInput(txtEnd2, EIM_NUMBERS)
        SetInput(txtBeg3, EIM_NUMBERS)
        SetInput(txtEnd3, EIM_NUMBERS)
    End Sub

    Private Sub InitializeDay()
        ' Changing ckbOverride.Checked here also fires ckbOverride_CheckStateChanged, so the
        ' enable logic runs again with the same result.
        If SettingValues.Day(ViewDay).UseDay = "Y" Then
            ckbOverride.Checked = True
            DayEnabled()
        Else
            ckbOverride.Checked = False
            DayUnEnabled()
        End If

        ' DayEnabled above used the period checkboxes' previous check states. Each assignment
        ' below fires the period's CheckedChanged handler only when the value actually changes,
        ' and an unchanged value already matches, so the enabled states end up consistent either
        ' way.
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

        ' Set beginning time for Period1
        Dim tVal As Double
        Dim tMin As Double
        ' Stored times are "HH:MM" text: characters 1–2 are hours and 4–5 are minutes. For
        ' example, "07:30" gives 7*60 = 420 plus 30 = 450 minutes. Val yields 0 for text with no
        ' leading number.
        tVal = Val(Mid(SettingValues.Day(ViewDay).BegTime1, 1, 2)) * 60  ' Hour * 60
        tMin = Val(Mid(SettingValues.Day(ViewDay).BegTime1, 4, 2)) ' Minutes
        ' Only the time of day matters, so the minutes are added to today's midnight; 450 minutes
        ' shows as 07:30 today.
        dtpBeg1.Value = DateTime.Now.Date.AddMinutes(tVal + tMin)
        ' Set end time for Period1
        tVal = Val(Mid(SettingValues.Day(ViewDay).EndTime1, 1, 2)) * 60 ' Hour * 60
        tMin = Val(Mid(SettingValues.Day(ViewDay).EndTime1, 4, 2)) ' Minutes
        dtpEnd1.Value = DateTime.Now.Date.AddMinutes(tVal + tMin)
        ' The stored index selects by position in the order set by LoadProfiles: 0 Normal, 1
        ' Silent, 2 Meeting, 3 Outdoor, 4 Loud.
        cmbProfile1.SelectedIndex = SettingValues.Day(ViewDay).Profile1

        ' Set beginning time for Period2
        tVal = Val(Mid(SettingValues.Day(ViewDay).BegTime2, 1, 2)) * 60  ' Hour * 60
        tMin = Val(Mid(SettingValues.Day(ViewDay).BegTime2, 4, 2)) ' Minutes
        dtpBeg2.Value = DateTime.Now.Date.AddMinutes(tVal + tMin)
        ' Set end time for Period2
        tVal = Val(Mid(SettingValues.Day(ViewDay).EndTime2, 1, 2)) * 60 ' Hour * 60
        tMin = Val(Mid(SettingValues.Day(ViewDay).EndTime2, 4, 2)) ' Minutes
        dtpEnd2.Value = DateTime.Now.Date.AddMinutes(tVal + tMin)
        cmbProfile2.SelectedIndex = SettingValues.Day(ViewDay).Profile2

        ' Set beginning time for Period3
        tVal = Val(Mid(SettingValues.Day(ViewDay).BegTime3, 1, 2)) * 60  ' Hour * 60
        tMin = Val(Mid(SettingValues.Day(ViewDay).BegTime3, 4, 2)) ' Minutes
        dtpBeg3.Value = DateTime.Now.Date.AddMinutes(tVal + tMin)
        ' Set end time for Period3
        tVal = Val(Mid(SettingValues.Day(ViewDay).EndTime3, 1, 2)) * 60 ' Hour * 60
        tMin = Val(Mid(SettingValues.Day(ViewDay).EndTime3, 4, 2)) ' Minutes
        dtpEnd3.Value = DateTime.Now.Date.AddMinutes(tVal + tMin)
        cmbProfile3.SelectedIndex = SettingValues.Day(ViewDay).Profile3

    End Sub
    Private Sub LoadProfiles()
        ' All three lists get the same items in the same order, so a stored profile index means
        ' the same profile in any period.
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
        ' Index 2 is a default that InitializeDay overwrites with the stored value.
        cmbProfile1.SelectedIndex = 2
        cmbProfile2.SelectedIndex = 2
        cmbProfile3.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' Enable state comes from the current period checkboxes.
    ''' </summary>
    Private Sub DayEnabled()
        ' The period checkboxes become usable as soon as override is on, whatever their own check
        ' state.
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

    Private Sub DayUnEnabled()
        ' Only Enabled is cleared. Check states and values are kept, so turning override back on
        ' through DayEnabled restores the previous per-period layout.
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

    Private Sub Wednesday_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Separators are drawn on every paint, because lines drawn on the form's surface vanish
        ' when it is redrawn.
        Me.Visible = True
        Dim drawPen As Pen = _
            New Pen(Color.Black)

        ' Create graphics object.
        Dim drawArea As Graphics = Me.CreateGraphics()

        ' Draw the line.
        drawArea.DrawLine(drawPen, 8, ckbPeriod1.Top - 6, cmbProfile1.Right, ckbPeriod1.Top - 6)
        drawArea.DrawLine(drawPen, 8, ckbPeriod2.Top - 6, cmbProfile2.Right, ckbPeriod2.Top - 6)
        drawArea.DrawLine(drawPen, 8, ckbPeriod3.Top - 6, cmbProfile3.Right, ckbPeriod3.Top - 6)
        ' The pen and the Graphics from CreateGraphics are disposed here because nothing else
        ' releases them.
        drawPen.Dispose()
        drawArea.Dispose()
    End Sub

    Private Sub ckbOverride_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.CheckedChanged
        ' Override on restores each period from its own checkbox; override off disables
        ' everything, including the period checkboxes.
        If ckbOverride.Checked Then
            DayEnabled()
        Else
            DayUnEnabled()
        End If
    End Sub
    Private Sub MenuDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        ' Values are copied into SettingValues before the form closes, because the controls hold
        ' them only while the form is alive.
        SavetoStructure()
        Me.Close()
    End Sub

    Private Sub SavetoStructure()
        ' Checkbox states are stored as "Y"/"N", the same strings InitializeDay tests for.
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
        ' Format "0#" pads to two digits, so 9:05 becomes "09:05". That keeps hours at characters
        ' 1–2 and minutes at 4–5, where InitializeDay's Mid calls read them.
        SettingValues.Day(ViewDay).BegTime1 = dtpBeg1.Value.Hour.ToString("0#") & ":" & dtpBeg1.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime1 = dtpEnd1.Value.Hour.ToString("0#") & ":" & dtpEnd1.Value.Minute.ToString("0#")
        ' All three periods are saved even when unchecked or disabled, so their times and profiles
        ' survive a later re-enable.
        SettingValues.Day(ViewDay).Profile1 = cmbProfile1.SelectedIndex
        SettingValues.Day(ViewDay).BegTime2 = dtpBeg2.Value.Hour.ToString("0#") & ":" & dtpBeg2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime2 = dtpEnd2.Value.Hour.ToString("0#") & ":" & dtpEnd2.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile2 = cmbProfile2.SelectedIndex
        SettingValues.Day(ViewDay).BegTime3 = dtpBeg3.Value.Hour.ToString("0#") & ":" & dtpBeg3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).EndTime3 = dtpEnd3.Value.Hour.ToString("0#") & ":" & dtpEnd3.Value.Minute.ToString("0#")
        SettingValues.Day(ViewDay).Profile3 = cmbProfile3.SelectedIndex
    End Sub

    Private Sub ckbPeriod1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod1.CheckedChanged
        ' A period's controls are usable only when both its own checkbox and the override are
        ' checked.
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
    Private Sub MenuCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuCancel.Click
        ' Nothing is written to SettingValues, so changes made in this form since it opened are
        ' dropped.
        Me.Close()
    End Sub

    Private Sub MenuSunday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSunday.Click
        ' The next day's form is created first, but its Load runs only on Show. That comes after
        ' SavetoStructure, so if it reads the shared table, it sees this day's latest values.
        Dim NewDay As New Sunday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuMonday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMonday.Click
        Dim NewDay As New Monday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuTuesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTuesday.Click
        Dim NewDay As New Tuesday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuThursday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuThursday.Click
        Dim NewDay As New Thursday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuFriday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFriday.Click
        Dim NewDay As New Friday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuSaturday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaturday.Click
        Dim NewDay As New Saturday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub txtBeg1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg1.GotFocus
        ' ForBeg1 is true when cmbProfile1 was the last of the pair to get focus. Focus then goes
        ' to dtpBeg1; otherwise it goes to cmbProfile1. Either way the text box passes focus on.
        If ForBeg1 = True Then
            dtpBeg1.Focus()
        Else
            cmbProfile1.Focus()
        End If
    End Sub
    Private Sub txtEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd1.GotFocus
        ' ForEnd1 is true when dtpEnd1 last had focus, so focus goes on to ckbPeriod2; otherwise
        ' it returns to dtpEnd1.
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
        If ForEnd3 = True Then
            ' After the last period's end picker, focus wraps to ckbOverride, which clears ForEnd3
            ' in its own GotFocus handler.
            ckbOverride.Focus()
        Else
            dtpEnd3.Focus()
        End If
    End Sub

    Private Sub cmbProfile1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile1.GotFocus
        ' The profile lists set the Beg flags to True and the begin pickers set them back to
        ' False, so each flag reflects which side of the txtBeg box focus last came from.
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

    Private Sub dtpEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd1.GotFocus
        ' The end pickers set the End flags to True, and the next control after each txtEnd box
        ' sets them back to False.
        ForEnd1 = True
    End Sub
    Private Sub dtpEnd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd2.GotFocus
        ForEnd2 = True
    End Sub
    Private Sub dtpEnd3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd3.GotFocus
        ForEnd3 = True
    End Sub

    Private Sub ckbPeriod2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod2.GotFocus
        ' ckbPeriod2 plays for txtEnd1 the role that cmbProfile1 plays for txtBeg1, marking that
        ' focus last came from the far side.
        ForEnd1 = False
    End Sub

    Private Sub ckbPeriod3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod3.GotFocus
        ForEnd2 = False
    End Sub

    Private Sub ckbOverride_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.GotFocus
        ForEnd3 = False
    End Sub
End Class
