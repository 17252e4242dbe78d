Partial Class Setup
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ckbActiveStartup As System.Windows.Forms.CheckBox
    Friend WithEvents cmbNormal As System.Windows.Forms.ComboBox
    Friend WithEvents lblMeeting As System.Windows.Forms.Label
    Friend WithEvents cmbMeeting As System.Windows.Forms.ComboBox
    Friend WithEvents CkbBusy As System.Windows.Forms.CheckBox
    Friend WithEvents ckbFree As System.Windows.Forms.CheckBox
    Friend WithEvents ckbTentative As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFromNow As System.Windows.Forms.ComboBox
    Friend WithEvents ckbAutomatic As System.Windows.Forms.CheckBox
    Friend WithEvents MenuDone As System.Windows.Forms.MenuItem
    Friend WithEvents ckbOutofOffice As System.Windows.Forms.CheckBox
    Friend WithEvents MenuMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuClose As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuSetup As System.Windows.Forms.MainMenu
    Friend WithEvents MenuReg As System.Windows.Forms.MenuItem
    Friend WithEvents lblNormal As System.Windows.Forms.Label
    Friend WithEvents MenuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCat As System.Windows.Forms.MenuItem
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents MenuOverride As System.Windows.Forms.MenuItem
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents lblEndTime As System.Windows.Forms.Label
    Friend WithEvents lblEndPM As System.Windows.Forms.Label
    Friend WithEvents MenuOptions As System.Windows.Forms.MenuItem

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ckbActiveStartup = New System.Windows.Forms.CheckBox()
        Me.cmbNormal = New System.Windows.Forms.ComboBox()
        Me.lblMeeting = New System.Windows.Forms.Label()
        Me.cmbMeeting = New System.Windows.Forms.ComboBox()
        Me.ckbAutomatic = New System.Windows.Forms.CheckBox()
        Me.cmbFromNow = New System.Windows.Forms.ComboBox()
        Me.CkbBusy = New System.Windows.Forms.CheckBox()
        Me.ckbFree = New System.Windows.Forms.CheckBox()
        Me.ckbTentative = New System.Windows.Forms.CheckBox()
        Me.mnuSetup = New System.Windows.Forms.MainMenu()
        Me.MenuDone = New System.Windows.Forms.MenuItem()
        Me.MenuMenu = New System.Windows.Forms.MenuItem()
        Me.MenuCat = New System.Windows.Forms.MenuItem()
        Me.MenuOverride = New System.Windows.Forms.MenuItem()
        Me.MenuCancel = New System.Windows.Forms.MenuItem()
        Me.MenuClose = New System.Windows.Forms.MenuItem()
        Me.MenuOptions = New System.Windows.Forms.MenuItem()
        Me.MenuReg = New System.Windows.Forms.MenuItem()
        Me.MenuAbout = New System.Windows.Forms.MenuItem()
        Me.MenuHelp = New System.Windows.Forms.MenuItem()
        Me.ckbOutofOffice = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.lblNormal = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.lblEndPM = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ckbActiveStartup
        '
        Me.ckbActiveStartup.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbActiveStartup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbActiveStartup.Location = New System.Drawing.Point(8, 43)
        Me.ckbActiveStartup.Name = "ckbActiveStartup"
        Me.ckbActiveStartup.Size = New System.Drawing.Size(64, 16)
        Me.ckbActiveStartup.TabIndex = 2
        Me.ckbActiveStartup.Text = "Startup"
        '
        'cmbNormal
        '
        Me.cmbNormal.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmbNormal.Location = New System.Drawing.Point(62, 104)
        Me.cmbNormal.Name = "cmbNormal"
        Me.cmbNormal.Size = New System.Drawing.Size(104, 22)
        Me.cmbNormal.TabIndex = 7
        '
        'lblMeeting
        '
        Me.lblMeeting.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblMeeting.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMeeting.Location = New System.Drawing.Point(8, 134)
        Me.lblMeeting.Name = "lblMeeting"
        Me.lblMeeting.Size = New System.Drawing.Size(56, 16)
        Me.lblMeeting.Text = "Meeting:"
        '
        'cmbMeeting
        '
        Me.cmbMeeting.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmbMeeting.Location = New System.Drawing.Point(62, 130)
        Me.cmbMeeting.Name = "cmbMeeting"
        Me.cmbMeeting.Size = New System.Drawing.Size(104, 22)
        Me.cmbMeeting.TabIndex = 8
        '
        'ckbAutomatic
        '
        Me.ckbAutomatic.Checked = True
        Me.ckbAutomatic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbAutomatic.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbAutomatic.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbAutomatic.Location = New System.Drawing.Point(8, 3)
        Me.ckbAutomatic.Name = "ckbAutomatic"
        Me.ckbAutomatic.Size = New System.Drawing.Size(80, 16)
        Me.ckbAutomatic.TabIndex = 0
        Me.ckbAutomatic.Text = "Automatic"
        '
        'cmbFromNow
        '
        Me.cmbFromNow.Enabled = False
        Me.cmbFromNow.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmbFromNow.Location = New System.Drawing.Point(96, -1)
        Me.cmbFromNow.Name = "cmbFromNow"
        Me.cmbFromNow.Size = New System.Drawing.Size(72, 22)
        Me.cmbFromNow.TabIndex = 1
        '
        'CkbBusy
        '
        Me.CkbBusy.Checked = True
        Me.CkbBusy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkbBusy.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CkbBusy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CkbBusy.Location = New System.Drawing.Point(8, 64)
        Me.CkbBusy.Name = "CkbBusy"
        Me.CkbBusy.Size = New System.Drawing.Size(56, 14)
        Me.CkbBusy.TabIndex = 3
        Me.CkbBusy.Text = "Busy"
        '
        'ckbFree
        '
        Me.ckbFree.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbFree.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbFree.Location = New System.Drawing.Point(8, 82)
        Me.ckbFree.Name = "ckbFree"
        Me.ckbFree.Size = New System.Drawing.Size(48, 12)
        Me.ckbFree.TabIndex = 5
        Me.ckbFree.Text = "Free"
        '
        'ckbTentative
        '
        Me.ckbTentative.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbTentative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbTentative.Location = New System.Drawing.Point(70, 64)
        Me.ckbTentative.Name = "ckbTentative"
        Me.ckbTentative.Size = New System.Drawing.Size(80, 14)
        Me.ckbTentative.TabIndex = 4
        Me.ckbTentative.Text = "Tentative"
        '
        'mnuSetup
        '
        Me.mnuSetup.MenuItems.Add(Me.MenuDone)
        Me.mnuSetup.MenuItems.Add(Me.MenuMenu)
        '
        'MenuDone
        '
        Me.MenuDone.Text = "Done"
        '
        'MenuMenu
        '
        Me.MenuMenu.MenuItems.Add(Me.MenuCat)
        Me.MenuMenu.MenuItems.Add(Me.MenuOverride)
        Me.MenuMenu.MenuItems.Add(Me.MenuCancel)
        Me.MenuMenu.MenuItems.Add(Me.MenuClose)
        Me.MenuMenu.MenuItems.Add(Me.MenuOptions)
        Me.MenuMenu.MenuItems.Add(Me.MenuReg)
        Me.MenuMenu.MenuItems.Add(Me.MenuAbout)
        Me.MenuMenu.MenuItems.Add(Me.MenuHelp)
        Me.MenuMenu.Text = "Menu"
        '
        'MenuCat
        '
        Me.MenuCat.Text = "Categories"
        '
        'MenuOverride
        '
        Me.MenuOverride.Text = "Override"
        '
        'MenuCancel
        '
        Me.MenuCancel.Text = "Cancel"
        '
        'MenuClose
        '
        Me.MenuClose.Text = "Close"
        '
        'MenuOptions
        '
        Me.MenuOptions.Text = "Options"
        '
        'MenuReg
        '
        Me.MenuReg.Text = "Registration"
        '
        'MenuAbout
        '
        Me.MenuAbout.Text = "About"
        '
        'MenuHelp
        '
        Me.MenuHelp.Text = "Help"
        '
        'ckbOutofOffice
        '
        Me.ckbOutofOffice.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ckbOutofOffice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbOutofOffice.Location = New System.Drawing.Point(70, 82)
        Me.ckbOutofOffice.Name = "ckbOutofOffice"
        Me.ckbOutofOffice.Size = New System.Drawing.Size(96, 12)
        Me.ckbOutofOffice.TabIndex = 6
        Me.ckbOutofOffice.Text = "Out of Office"
        '
        'Timer1
        '
        Me.Timer1.Interval = 20000
        '
        'lblNormal
        '
        Me.lblNormal.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblNormal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblNormal.Location = New System.Drawing.Point(8, 108)
        Me.lblNormal.Name = "lblNormal"
        Me.lblNormal.Size = New System.Drawing.Size(48, 16)
        Me.lblNormal.Text = "Normal:"
        '
        'lblEnd
        '
        Me.lblEnd.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblEnd.Location = New System.Drawing.Point(8, 23)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(32, 16)
        Me.lblEnd.Text = "End:"
        '
        'lblEndDate
        '
        Me.lblEndDate.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEndDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblEndDate.Location = New System.Drawing.Point(40, 23)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(72, 16)
        '
        'lblEndTime
        '
        Me.lblEndTime.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEndTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblEndTime.Location = New System.Drawing.Point(112, 23)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(32, 16)
        '
        'lblEndPM
        '
        Me.lblEndPM.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEndPM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblEndPM.Location = New System.Drawing.Point(144, 23)
        Me.lblEndPM.Name = "lblEndPM"
        Me.lblEndPM.Size = New System.Drawing.Size(24, 16)
        '
        'Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.ckbAutomatic)
        Me.Controls.Add(Me.cmbFromNow)
        Me.Controls.Add(Me.ckbActiveStartup)
        Me.Controls.Add(Me.CkbBusy)
        Me.Controls.Add(Me.ckbTentative)
        Me.Controls.Add(Me.ckbFree)
        Me.Controls.Add(Me.ckbOutofOffice)
        Me.Controls.Add(Me.cmbNormal)
        Me.Controls.Add(Me.cmbMeeting)
        Me.Controls.Add(Me.lblEndPM)
        Me.Controls.Add(Me.lblEndTime)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.lblNormal)
        Me.Controls.Add(Me.lblMeeting)
        Me.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Menu = Me.mnuSetup
        Me.Name = "Setup"
        Me.Text = "SmartProfile"
        Me.ResumeLayout(False)

    End Sub

End Class
