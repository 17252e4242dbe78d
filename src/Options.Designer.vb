<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents mnuOptions As System.Windows.Forms.MainMenu
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents MenuDone As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents ckbUnlock As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuOptions = New System.Windows.Forms.MainMenu
        Me.MenuDone = New System.Windows.Forms.MenuItem
        Me.MenuCancel = New System.Windows.Forms.MenuItem
        Me.ckbUnlock = New System.Windows.Forms.CheckBox
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'mnuOptions
        '
        Me.mnuOptions.MenuItems.Add(Me.MenuDone)
        Me.mnuOptions.MenuItems.Add(Me.MenuCancel)
        '
        'MenuDone
        '
        Me.MenuDone.Text = "Done"
        '
        'MenuCancel
        '
        Me.MenuCancel.Text = "Cancel"
        '
        'ckbUnlock
        '
        Me.ckbUnlock.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ckbUnlock.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ckbUnlock.Location = New System.Drawing.Point(8, 16)
        Me.ckbUnlock.Name = "ckbUnlock"
        Me.ckbUnlock.Size = New System.Drawing.Size(206, 22)
        Me.ckbUnlock.TabIndex = 0
        Me.ckbUnlock.Text = "Unlock as  Profile switched"
        '
        'txtCode
        '
        Me.txtCode.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtCode.Location = New System.Drawing.Point(55, 44)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(80, 28)
        Me.txtCode.TabIndex = 1
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCode.Location = New System.Drawing.Point(8, 46)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(51, 17)
        Me.lblCode.Text = "Code:"
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(131.0!, 131.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 266)
        Me.Controls.Add(Me.ckbUnlock)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.lblCode)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Menu = Me.mnuOptions
        Me.Name = "Options"
        Me.Text = "Options"
        Me.ResumeLayout(False)

    End Sub

End Class
