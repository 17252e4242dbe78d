<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sunday
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ckbOverride = New System.Windows.Forms.CheckBox
        Me.OverrideMenu = New System.Windows.Forms.MainMenu
        Me.MenuDone = New System.Windows.Forms.MenuItem
        Me.MenuDay = New System.Windows.Forms.MenuItem
        Me.MenuSunday = New System.Windows.Forms.MenuItem
        Me.MenuMonday = New System.Windows.Forms.MenuItem
        Me.MenuTuesday = New System.Windows.Forms.MenuItem
        Me.MenuWednesday = New System.Windows.Forms.MenuItem
        Me.MenuThursday = New System.Windows.Forms.MenuItem
        Me.MenuFriday = New System.Windows.Forms.MenuItem
        Me.MenuSaturday = New System.Windows.Forms.MenuItem
        Me.MenuCancel = New System.Windows.Forms.MenuItem
        Me.ckbPeriod1 = New System.Windows.Forms.CheckBox
        Me.ckbPeriod2 = New System.Windows.Forms.CheckBox
        Me.ckbPeriod3 = New System.Windows.Forms.CheckBox
        Me.cmbProfile1 = New System.Windows.Forms.ComboBox
        Me.cmbProfile2 = New System.Windows.Forms.ComboBox
        Me.cmbProfile3 = New System.Windows.Forms.ComboBox
        Me.dtpBeg1 = New System.Windows.Forms.DateTimePicker
        Me.dtpEnd1 = New System.Windows.Forms.DateTimePicker
        Me.dtpBeg2 = New System.Windows.Forms.DateTimePicker
        Me.dtpEnd2 = New System.Windows.Forms.DateTimePicker
        Me.dtpBeg3 = New System.Windows.Forms.DateTimePicker
        Me.dtpEnd3 = New System.Windows.Forms.DateTimePicker
        Me.txtBeg1 = New System.Windows.Forms.TextBox
        Me.txtEnd1 = New System.Windows.Forms.TextBox
        Me.txtBeg2 = New System.Windows.Forms.TextBox
        Me.txtEnd2 = New System.Windows.Forms.TextBox
        Me.txtBeg3 = New System.Windows.Forms.TextBox
        Me.txtEnd3 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'ckbOverride
        '
        Me.ckbOverride.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbOverride.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbOverride.Location = New System.Drawing.Point(11, 0)
        Me.ckbOverride.Name = "ckbOverride"
        Me.ckbOverride.Size = New System.Drawing.Size(164, 22)
        Me.ckbOverride.TabIndex = 0
        Me.ckbOverride.Text = "Sunday Override"
        '
        'OverrideMenu
        '
        Me.OverrideMenu.MenuItems.Add(Me.MenuDone)
        Me.OverrideMenu.MenuItems.Add(Me.MenuDay)
        '
        'MenuDone
        '
        Me.MenuDone.Text = "Done"
        '
        'MenuDay
        '
        Me.MenuDay.MenuItems.Add(Me.MenuSunday)
        Me.MenuDay.MenuItems.Add(Me.MenuMonday)
        Me.MenuDay.MenuItems.Add(Me.MenuTuesday)
        Me.MenuDay.MenuItems.Add(Me.MenuWednesday)
        Me.MenuDay.MenuItems.Add(Me.MenuThursday)
        Me.MenuDay.MenuItems.Add(Me.MenuFriday)
        Me.MenuDay.MenuItems.Add(Me.MenuSaturday)
        Me.MenuDay.MenuItems.Add(Me.MenuCancel)
        Me.MenuDay.Text = "Day Selection"
        '
        'MenuSunday
        '
        Me.MenuSunday.Text = "Sunday"
        '
        'MenuMonday
        '
        Me.MenuMonday.Text = "Monday"
        '
        'MenuTuesday
        '
        Me.MenuTuesday.Text = "Tuesday"
        '
        'MenuWednesday
        '
        Me.MenuWednesday.Text = "Wednesday"
        '
        'MenuThursday
        '
        Me.MenuThursday.Text = "Thursday"
        '
        'MenuFriday
        '
        Me.MenuFriday.Text = "Friday"
        '
        'MenuSaturday
        '
        Me.MenuSaturday.Text = "Saturday"
        '
        'MenuCancel
        '
        Me.MenuCancel.Text = "Cancel"
        '
        'ckbPeriod1
        '
        Me.ckbPeriod1.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbPeriod1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbPeriod1.Location = New System.Drawing.Point(11, 33)
        Me.ckbPeriod1.Name = "ckbPeriod1"
        Me.ckbPeriod1.Size = New System.Drawing.Size(98, 30)
        Me.ckbPeriod1.TabIndex = 1
        Me.ckbPeriod1.Text = "Period 1"
        '
        'ckbPeriod2
        '
        Me.ckbPeriod2.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbPeriod2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbPeriod2.Location = New System.Drawing.Point(11, 109)
        Me.ckbPeriod2.Name = "ckbPeriod2"
        Me.ckbPeriod2.Size = New System.Drawing.Size(98, 30)
        Me.ckbPeriod2.TabIndex = 7
        Me.ckbPeriod2.Text = "Period 2"
        '
        'ckbPeriod3
        '
        Me.ckbPeriod3.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbPeriod3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbPeriod3.Location = New System.Drawing.Point(11, 186)
        Me.ckbPeriod3.Name = "ckbPeriod3"
        Me.ckbPeriod3.Size = New System.Drawing.Size(98, 30)
        Me.ckbPeriod3.TabIndex = 13
        Me.ckbPeriod3.Text = "Period 3"
        '
        'cmbProfile1
        '
        Me.cmbProfile1.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmbProfile1.Location = New System.Drawing.Point(109, 33)
        Me.cmbProfile1.Name = "cmbProfile1"
        Me.cmbProfile1.Size = New System.Drawing.Size(120, 29)
        Me.cmbProfile1.TabIndex = 2
        '
        'cmbProfile2
        '
        Me.cmbProfile2.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmbProfile2.Location = New System.Drawing.Point(109, 109)
        Me.cmbProfile2.Name = "cmbProfile2"
        Me.cmbProfile2.Size = New System.Drawing.Size(120, 29)
        Me.cmbProfile2.TabIndex = 8
        '
        'cmbProfile3
        '
        Me.cmbProfile3.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmbProfile3.Location = New System.Drawing.Point(109, 186)
        Me.cmbProfile3.Name = "cmbProfile3"
        Me.cmbProfile3.Size = New System.Drawing.Size(120, 29)
        Me.cmbProfile3.TabIndex = 14
        '
        'dtpBeg1
        '
        Me.dtpBeg1.CustomFormat = "HH:mm"
        Me.dtpBeg1.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpBeg1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBeg1.Location = New System.Drawing.Point(33, 64)
        Me.dtpBeg1.Name = "dtpBeg1"
        Me.dtpBeg1.Size = New System.Drawing.Size(61, 27)
        Me.dtpBeg1.TabIndex = 4
        '
        'dtpEnd1
        '
        Me.dtpEnd1.CustomFormat = "HH:mm"
        Me.dtpEnd1.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpEnd1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd1.Location = New System.Drawing.Point(120, 64)
        Me.dtpEnd1.Name = "dtpEnd1"
        Me.dtpEnd1.Size = New System.Drawing.Size(61, 27)
        Me.dtpEnd1.TabIndex = 5
        '
        'dtpBeg2
        '
        Me.dtpBeg2.CustomFormat = "HH:mm"
        Me.dtpBeg2.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpBeg2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBeg2.Location = New System.Drawing.Point(33, 141)
        Me.dtpBeg2.Name = "dtpBeg2"
        Me.dtpBeg2.Size = New System.Drawing.Size(61, 27)
        Me.dtpBeg2.TabIndex = 10
        '
        'dtpEnd2
        '
        Me.dtpEnd2.CustomFormat = "HH:mm"
        Me.dtpEnd2.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpEnd2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd2.Location = New System.Drawing.Point(120, 141)
        Me.dtpEnd2.Name = "dtpEnd2"
        Me.dtpEnd2.Size = New System.Drawing.Size(61, 27)
        Me.dtpEnd2.TabIndex = 11
        '
        'dtpBeg3
        '
        Me.dtpBeg3.CustomFormat = "HH:mm"
        Me.dtpBeg3.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpBeg3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBeg3.Location = New System.Drawing.Point(33, 218)
        Me.dtpBeg3.Name = "dtpBeg3"
        Me.dtpBeg3.Size = New System.Drawing.Size(61, 27)
        Me.dtpBeg3.TabIndex = 16
        '
        'dtpEnd3
        '
        Me.dtpEnd3.CustomFormat = "HH:mm"
        Me.dtpEnd3.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtpEnd3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd3.Location = New System.Drawing.Point(120, 218)
        Me.dtpEnd3.Name = "dtpEnd3"
        Me.dtpEnd3.Size = New System.Drawing.Size(61, 27)
        Me.dtpEnd3.TabIndex = 17
        '
        'txtBeg1
        '
        Me.txtBeg1.Font = New System.Drawing.Font("Nina", 6.0!, System.Drawing.FontStyle.Regular)
        Me.txtBeg1.Location = New System.Drawing.Point(36, 66)
        Me.txtBeg1.Name = "txtBeg1"
        Me.txtBeg1.Size = New System.Drawing.Size(47, 22)
        Me.txtBeg1.TabIndex = 3
        Me.txtBeg1.Text = "txtBeg1"
        '
        'txtEnd1
        '
        Me.txtEnd1.Font = New System.Drawing.Font("Nina", 6.0!, System.Drawing.FontStyle.Regular)
        Me.txtEnd1.Location = New System.Drawing.Point(122, 66)
        Me.txtEnd1.Name = "txtEnd1"
        Me.txtEnd1.Size = New System.Drawing.Size(47, 22)
        Me.txtEnd1.TabIndex = 6
        Me.txtEnd1.Text = "txtEnd1"
        '
        'txtBeg2
        '
        Me.txtBeg2.Font = New System.Drawing.Font("Nina", 6.0!, System.Drawing.FontStyle.Regular)
        Me.txtBeg2.Location = New System.Drawing.Point(35, 143)
        Me.txtBeg2.Name = "txtBeg2"
        Me.txtBeg2.Size = New System.Drawing.Size(47, 22)
        Me.txtBeg2.TabIndex = 9
        Me.txtBeg2.Text = "txtBeg2"
        '
        'txtEnd2
        '
        Me.txtEnd2.Font = New System.Drawing.Font("Nina", 6.0!, System.Drawing.FontStyle.Regular)
        Me.txtEnd2.Location = New System.Drawing.Point(122, 143)
        Me.txtEnd2.Name = "txtEnd2"
        Me.txtEnd2.Size = New System.Drawing.Size(47, 22)
        Me.txtEnd2.TabIndex = 12
        Me.txtEnd2.Text = "txtEnd2"
        '
        'txtBeg3
        '
        Me.txtBeg3.Font = New System.Drawing.Font("Nina", 6.0!, System.Drawing.FontStyle.Regular)
        Me.txtBeg3.Location = New System.Drawing.Point(35, 220)
        Me.txtBeg3.Name = "txtBeg3"
        Me.txtBeg3.Size = New System.Drawing.Size(47, 22)
        Me.txtBeg3.TabIndex = 15
        Me.txtBeg3.Text = "txtBeg3"
        '
        'txtEnd3
        '
        Me.txtEnd3.Font = New System.Drawing.Font("Nina", 6.0!, System.Drawing.FontStyle.Regular)
        Me.txtEnd3.Location = New System.Drawing.Point(122, 220)
        Me.txtEnd3.Name = "txtEnd3"
        Me.txtEnd3.Size = New System.Drawing.Size(47, 22)
        Me.txtEnd3.TabIndex = 18
        Me.txtEnd3.Text = "txtEnd3"
        '
        'Sunday
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 266)
        Me.Controls.Add(Me.dtpEnd3)
        Me.Controls.Add(Me.dtpBeg3)
        Me.Controls.Add(Me.dtpEnd2)
        Me.Controls.Add(Me.dtpBeg2)
        Me.Controls.Add(Me.dtpEnd1)
        Me.Controls.Add(Me.ckbOverride)
        Me.Controls.Add(Me.ckbPeriod1)
        Me.Controls.Add(Me.cmbProfile1)
        Me.Controls.Add(Me.ckbPeriod2)
        Me.Controls.Add(Me.cmbProfile2)
        Me.Controls.Add(Me.ckbPeriod3)
        Me.Controls.Add(Me.cmbProfile3)
        Me.Controls.Add(Me.txtEnd1)
        Me.Controls.Add(Me.txtBeg2)
        Me.Controls.Add(Me.txtEnd2)
        Me.Controls.Add(Me.txtBeg3)
        Me.Controls.Add(Me.txtEnd3)
        Me.Controls.Add(Me.dtpBeg1)
        Me.Controls.Add(Me.txtBeg1)
        Me.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Menu = Me.OverrideMenu
        Me.Name = "Sunday"
        Me.Text = "Sunday"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OverrideMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuDone As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDay As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuMonday As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTuesday As System.Windows.Forms.MenuItem
    Friend WithEvents MenuWednesday As System.Windows.Forms.MenuItem
    Friend WithEvents MenuThursday As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFriday As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSaturday As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSunday As System.Windows.Forms.MenuItem
    Friend WithEvents cmbProfile1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbProfile2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbProfile3 As System.Windows.Forms.ComboBox
    Friend WithEvents ckbOverride As System.Windows.Forms.CheckBox
    Friend WithEvents ckbPeriod1 As System.Windows.Forms.CheckBox
    Friend WithEvents ckbPeriod2 As System.Windows.Forms.CheckBox
    Friend WithEvents ckbPeriod3 As System.Windows.Forms.CheckBox
    Friend WithEvents dtpEnd1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBeg2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBeg3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBeg1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtBeg1 As System.Windows.Forms.TextBox
    Friend WithEvents txtEnd1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBeg2 As System.Windows.Forms.TextBox
    Friend WithEvents txtEnd2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBeg3 As System.Windows.Forms.TextBox
    Friend WithEvents txtEnd3 As System.Windows.Forms.TextBox
End Class
