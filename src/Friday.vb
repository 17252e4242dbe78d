''' <summary>
''' A settings form for Friday. It shows an override flag and three time periods, each with a begin
''' time, an end time and a profile, and it edits the matching entry of Main.SettingValues.Day,
''' which stores flags as "Y"/"N" and times as "HH:mm" strings. On load, the profile lists are
''' filled and the stored values are copied into the controls. The check box handlers keep each
''' period's fields enabled only while both the override and that period are checked. Done or a jump
''' to another day writes the controls back through SavetoStructure before closing, while Cancel
''' closes without writing. The ForBeg/ForEnd flags and the txt GotFocus handlers move focus away
''' from the text boxes toward a neighbour, chosen by which neighbour last had focus.
''' </summary>
Public Class Friday
    ''' <summary>
    ''' Index into Main.SettingValues.Day used by every read in InitializeDay and every write in
    ''' SavetoStructure, so it decides which day this form edits.
    ''' </summary>
    Dim ViewDay As System.DayOfWeek = System.DayOfWeek.Friday
    ''' <summary>
    ''' Each flag records which of two neighbouring controls last had focus. ForBegN is True after
    ''' cmbProfileN and False after dtpBegN. ForEndN is True after dtpEndN and False after the next
    ''' period's check box (or ckbOverride for period 3).
    ''' </summary>
    Public ForBeg1 As Boolean
    Public ForEnd1 As Boolean
    Public ForBeg2 As Boolean
    Public ForEnd2 As Boolean
    Public ForBeg3 As Boolean
    Public ForEnd3 As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Friday_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadProfiles must run before InitializeDay, which sets SelectedIndex from stored profile
        ' numbers; on an empty combo box any index other than -1 would throw
        ' ArgumentOutOfRangeException.
        LoadProfiles()
        InitializeDay()
        ' This form already shows Friday, so its own menu entry is turned off.
        MenuFriday.Enabled = False
        Main.SetInput(txtBeg1, EIM_NUMBERS)
        Main.SetInput(txtEnd1, EIM_NUMBERS)
        Main.SetInput(txtBeg2, EIM_NUMBERS)
        Main.SetInput(txtEnd2, EIM_NUMBERS)
        Main.SetInput(txtBeg3, EIM_NUMBERS)
        Main.SetInput(txtEnd3, EIM_NUMBERS)
    End Sub

    ''' <summary>
    ''' Copies the stored settings for ViewDay into the controls; it reads the shared settings and
    ''' writes nothing back.
    ''' </summary>
    Private Sub InitializeDay()
        ' Setting ckbOverride.Checked raises CheckedChanged only when the value actually changes,
        ' so the explicit DayEnabled/DayUnEnabled call here covers the case where it does not.
        If Main.SettingValues.Day(ViewDay).UseDay = "Y" Then
            ckbOverride.Checked = True
            DayEnabled()
        Else
            ckbOverride.Checked = False
            DayUnEnabled()
        End If

        ' The period check boxes are set after the enabling above; when a value changes, their
        ' CheckedChanged handlers re-apply the enable rule for that period's fields.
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

        ' Times are parsed by position: characters 1-2 are hours and 4-5 are minutes. For "07:45"
        ' this gives 7*60 + 45 = 465 minutes after today's midnight, which is 07:45. Val yields 0
        ' for non-numeric text, so such a part counts as zero.
        Dim Hrsnum As Double = Val(Mid(Main.SettingValues.Day(ViewDay).BegTime1, 1, 2)) * 60
        Dim Minsnum As Double = Val(Mid(Main.SettingValues.Day(ViewDay).BegTime1, 4, 2))
        dtpBeg1.Value = DateTime.Now.Date.AddMinutes(Hrsnum + Minsnum)
        Hrsnum = Val(Mid(Main.SettingValues.Day(ViewDay).EndTime1, 1, 2)) * 60
        Minsnum = Val(Mid(Main.SettingValues.Day(ViewDay).EndTime1, 4, 2))
        dtpEnd1.Value = DateTime.Now.Date.AddMinutes(Hrsnum + Minsnum)
        ' The stored profile number is used directly as an index into the five items added by
        ' LoadProfiles, so valid values are 0 to 4 (or -1 for no selection); anything else throws.
        cmbProfile1.SelectedIndex = Main.SettingValues.Day(ViewDay).Profile1

        Hrsnum = Val(Mid(Main.SettingValues.Day(ViewDay).BegTime2, 1, 2)) * 60
        Minsnum = Val(Mid(Main.SettingValues.Day(ViewDay).BegTime2, 4, 2))
        dtpBeg2.Value = DateTime.Now.Date.AddMinutes(Hrsnum + Minsnum)
        Hrsnum = Val(Mid(Main.SettingValues.Day(ViewDay).EndTime2, 1, 2)) * 60
        Minsnum = Val(Mid(Main.SettingValues.Day(ViewDay).EndTime2, 4, 2))
        dtpEnd2.Value = DateTime.Now.Date.AddMinutes(Hrsnum + Minsnum)
        cmbProfile2.SelectedIndex = Main.SettingValues.Day(ViewDay).Profile2

        Hrsnum = Val(Mid(Main.SettingValues.Day(ViewDay).BegTime3, 1, 2)) * 60
        Minsnum = Val(Mid(Main.SettingValues.Day(ViewDay).BegTime3, 4, 2))
        dtpBeg3.Value = DateTime.Now.Date.AddMinutes(Hrsnum + Minsnum)
        Hrsnum = Val(Mid(Main.SettingValues.Day(ViewDay).EndTime3, 1, 2)) * 60
        Minsnum = Val(Mid(Main.SettingValues.Day(ViewDay).EndTime3, 4, 2))
        dtpEnd3.Value = DateTime.Now.Date.AddMinutes(Hrsnum + Minsnum)
        cmbProfile3.SelectedIndex = Main.SettingValues.Day(ViewDay).Profile3
    End Sub

    ''' <summary>
    ''' The order of Items.Add defines the stored profile numbers: Normal 0, Silent 1, Meeting 2,
    ''' Outdoor 3, Loud 4. Reordering these lines changes the meaning of every saved Profile value.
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

        ' Index 2 (Meeting) is only a default; InitializeDay overwrites it with the stored value.
        cmbProfile1.SelectedIndex = 2
        cmbProfile2.SelectedIndex = 2
        cmbProfile3.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' Enables the period check boxes. Each period's fields follow the current check box.
    ''' </summary>
    Private Sub DayEnabled()
        ckbPeriod1.Enabled = True
        ckbPeriod2.Enabled = True
        ckbPeriod3.Enabled = True

        ' The same rule is applied by ckbPeriod1_CheckStateChanged; the two places must stay
        ' consistent.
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
    ''' Disables every period control but leaves the check states untouched, so DayEnabled can later
    ''' restore each period's enabling from them.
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
    Private Sub Friday_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Visible = True
        Dim DrawPen As New Pen(Color.Black)
        Dim Draw As Graphics = CreateGraphics()
        Draw.DrawLine(DrawPen, 8, (ckbPeriod1.Top - 6), cmbProfile1.Right, (ckbPeriod1.Top - 6))
        Draw.DrawLine(DrawPen, 8, (ckbPeriod2.Top - 6), cmbProfile2.Right, (ckbPeriod2.Top - 6))
        Draw.DrawLine(DrawPen, 8, (ckbPeriod3.Top - 6), cmbProfile3.Right, (ckbPeriod3.Top - 6))
        DrawPen.Dispose()
        Draw.Dispose()
    End Sub
    ''' <summary>
    ''' Only this handler and InitializeDay switch the whole day on or off.
    ''' </summary>
    Private Sub ckbOverride_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.CheckedChanged
        If ckbOverride.Checked Then
            DayEnabled()
        Else
            DayUnEnabled()
        End If
    End Sub

    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        ' Saving must come before Close, because the controls are the only copy of the user's
        ' edits.
        SavetoStructure()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the controls back into the shared settings for ViewDay; this is the only place where
    ''' the form changes Main.SettingValues.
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

        ' The "0#" format pads to two digits, so 7:05 becomes "07:05". That keeps hours at
        ' characters 1-2 and minutes at 4-5, which is what InitializeDay's Mid calls expect. The
        ' date part of the picker value is dropped.
        Main.SettingValues.Day(ViewDay).BegTime1 = dtpBeg1.Value.Hour.ToString("0#") + ":" + dtpBeg1.Value.Minute.ToString("0#")
        Main.SettingValues.Day(ViewDay).EndTime1 = dtpEnd1.Value.Hour.ToString("0#") + ":" + dtpEnd1.Value.Minute.ToString("0#")
        Main.SettingValues.Day(ViewDay).Profile1 = cmbProfile1.SelectedIndex
        Main.SettingValues.Day(ViewDay).BegTime2 = dtpBeg2.Value.Hour.ToString("0#") + ":" + dtpBeg2.Value.Minute.ToString("0#")
        Main.SettingValues.Day(ViewDay).EndTime2 = dtpEnd2.Value.Hour.ToString("0#") + ":" + dtpEnd2.Value.Minute.ToString("0#")
        Main.SettingValues.Day(ViewDay).Profile2 = cmbProfile2.SelectedIndex
        Main.SettingValues.Day(ViewDay).BegTime3 = dtpBeg3.Value.Hour.ToString("0#") + ":" + dtpBeg3.Value.Minute.ToString("0#")
        Main.SettingValues.Day(ViewDay).EndTime3 = dtpEnd3.Value.Hour.ToString("0#") + ":" + dtpEnd3.Value.Minute.ToString("0#")
        Main.SettingValues.Day(ViewDay).Profile3 = cmbProfile3.SelectedIndex
    End Sub

    Private Sub ckbPeriod1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod1.CheckedChanged
        ' Fields are enabled only when both this period and the whole-day override are checked.
        ' And evaluates both operands, which is harmless for plain Boolean properties.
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

    ''' <summary>
    ''' Closes without calling SavetoStructure, so any edits made on this form are discarded.
    ''' </summary>
    Private Sub MenuCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuCancel.Click
        Me.Close()
    End Sub

    Private Sub MenuSunday_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSunday.Click
        ' The next day's form is constructed first but shown only after this day's values are
        ' saved and this form is closed. The other day menu handlers below follow the same order.
        Dim NewDay As New Sunday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuMonday_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuMonday.Click
        Dim NewDay As New Monday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuTuesday_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTuesday.Click
        Dim NewDay As New Tuesday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuWednesday_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuWednesday.Click
        Dim NewDay As New Wednesday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuThursday_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuThursday.Click
        Dim NewDay As New Thursday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub MenuSaturday_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSaturday.Click
        Dim NewDay As New Saturday
        SavetoStructure()
        Me.Close()
        NewDay.Show()
    End Sub

    Private Sub txtBeg1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg1.GotFocus
        ' The text box never keeps focus. If cmbProfile1 had focus last, focus goes on to dtpBeg1;
        ' otherwise it goes back to cmbProfile1.
        If ForBeg1 Then dtpBeg1.Focus() Else cmbProfile1.Focus()
    End Sub

    Private Sub txtEnd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd1.GotFocus
        ' If dtpEnd1 had focus last, focus goes on to ckbPeriod2; otherwise it returns to dtpEnd1.
        If ForEnd1 Then ckbPeriod2.Focus() Else dtpEnd1.Focus()
    End Sub

    Private Sub txtBeg2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg2.GotFocus
        If ForBeg2 Then dtpBeg2.Focus() Else cmbProfile2.Focus()
    End Sub

    Private Sub txtEnd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd2.GotFocus
        If ForEnd2 Then ckbPeriod3.Focus() Else dtpEnd2.Focus()
    End Sub

    Private Sub txtBeg3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeg3.GotFocus
        If ForBeg3 Then dtpBeg3.Focus() Else cmbProfile3.Focus()
    End Sub

    Private Sub txtEnd3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnd3.GotFocus
        ' For the last period, ckbOverride takes the place of the next period's check box, so
        ' focus wraps to the top of the form.
        If ForEnd3 Then ckbOverride.Focus() Else dtpEnd3.Focus()
    End Sub

    ''' <summary>
    ''' Setting ForBegN to True makes the next visit to txtBegN pass focus on to dtpBegN.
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
    ''' Clearing ForBegN makes the next visit to txtBegN send focus to cmbProfileN.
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
    ''' Setting ForEndN to True makes the next visit to txtEndN pass focus to the following check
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
    ''' Clearing ForEnd1 makes the next visit to txtEnd1 send focus back to dtpEnd1.
    ''' </summary>
    Private Sub ckbPeriod2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod2.GotFocus
        ForEnd1 = False
    End Sub

    Private Sub ckbPeriod3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbPeriod3.GotFocus
        ForEnd2 = False
    End Sub

    ''' <summary>
    ''' ckbOverride ends the chain for period 3, so it clears ForEnd3 and the next visit to txtEnd3
    ''' goes back to dtpEnd3.
    ''' </summary>
    Private Sub ckbOverride_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbOverride.GotFocus
        ForEnd3 = False
    End Sub
End Class
