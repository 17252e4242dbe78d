<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ProgIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblRights As System.Windows.Forms.Label
    Friend WithEvents txtSite As System.Windows.Forms.TextBox
    Friend WithEvents AboutMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuDone As System.Windows.Forms.MenuItem
    Friend WithEvents lblProdName As System.Windows.Forms.Label
    Friend WithEvents imgLogo As System.Windows.Forms.PictureBox
    Friend WithEvents txtSupport As System.Windows.Forms.TextBox
    Friend WithEvents lblBuild As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.imgLogo = New System.Windows.Forms.PictureBox
        Me.lblProdName = New System.Windows.Forms.Label
        Me.ProgIcon = New System.Windows.Forms.PictureBox
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblRights = New System.Windows.Forms.Label
        Me.txtSite = New System.Windows.Forms.TextBox
        Me.AboutMenu = New System.Windows.Forms.MainMenu
        Me.MenuDone = New System.Windows.Forms.MenuItem
        Me.txtSupport = New System.Windows.Forms.TextBox
        Me.lblBuild = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'imgLogo
        '
        Me.imgLogo.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
        Me.imgLogo.Location = New System.Drawing.Point(8, 8)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(211, 44)
        Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblProdName
        '
        Me.lblProdName.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProdName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProdName.Location = New System.Drawing.Point(54, 58)
        Me.lblProdName.Name = "lblProdName"
        Me.lblProdName.Size = New System.Drawing.Size(156, 24)
        Me.lblProdName.Text = "SmartProfile v 1.00"
        '
        'ProgIcon
        '
        Me.ProgIcon.Image = CType(resources.GetObject("ProgIcon.Image"), System.Drawing.Image)
        Me.ProgIcon.Location = New System.Drawing.Point(30, 58)
        Me.ProgIcon.Name = "ProgIcon"
        Me.ProgIcon.Size = New System.Drawing.Size(18, 16)
        '
        'lblCopyright
        '
        Me.lblCopyright.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCopyright.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCopyright.Location = New System.Drawing.Point(8, 102)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(211, 18)
        Me.lblCopyright.Text = "Copyright 2005 by CaltaRix"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRights
        '
        Me.lblRights.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblRights.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRights.Location = New System.Drawing.Point(28, 120)
        Me.lblRights.Name = "lblRights"
        Me.lblRights.Size = New System.Drawing.Size(168, 19)
        Me.lblRights.Text = "All Rights Reserved"
        Me.lblRights.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtSite
        '
        Me.txtSite.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Underline)
        Me.txtSite.ForeColor = System.Drawing.Color.Blue
        Me.txtSite.Location = New System.Drawing.Point(48, 140)
        Me.txtSite.Name = "txtSite"
        Me.txtSite.Size = New System.Drawing.Size(148, 26)
        Me.txtSite.TabIndex = 1
        Me.txtSite.Text = "www.CaltaRix.com"
        '
        'AboutMenu
        '
        Me.AboutMenu.MenuItems.Add(Me.MenuDone)
        '
        'MenuDone
        '
        Me.MenuDone.Text = "Done"
        '
        'txtSupport
        '
        Me.txtSupport.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Underline)
        Me.txtSupport.ForeColor = System.Drawing.Color.Blue
        Me.txtSupport.Location = New System.Drawing.Point(40, 165)
        Me.txtSupport.Name = "txtSupport"
        Me.txtSupport.Size = New System.Drawing.Size(164, 26)
        Me.txtSupport.TabIndex = 2
        Me.txtSupport.Text = "support@CaltaRix.com"
        '
        'lblBuild
        '
        Me.lblBuild.Font = New System.Drawing.Font("Nina", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblBuild.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblBuild.Location = New System.Drawing.Point(28, 82)
        Me.lblBuild.Name = "lblBuild"
        Me.lblBuild.Size = New System.Drawing.Size(168, 16)
        Me.lblBuild.Text = "Build"
        Me.lblBuild.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'About
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(240, 266)
        Me.Controls.Add(Me.lblBuild)
        Me.Controls.Add(Me.txtSite)
        Me.Controls.Add(Me.txtSupport)
        Me.Controls.Add(Me.lblRights)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.ProgIcon)
        Me.Controls.Add(Me.lblProdName)
        Me.Controls.Add(Me.imgLogo)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Menu = Me.AboutMenu
        Me.Name = "About"
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub

End Class
