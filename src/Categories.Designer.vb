Option Strict Off
Option Explicit On

Partial Public Class Categories
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents mnuCat As System.Windows.Forms.MainMenu
    Friend WithEvents MenuDone As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grdExclude As System.Windows.Forms.DataGrid
    Friend WithEvents ExcGridTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ExcGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ExcGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdInclude As System.Windows.Forms.DataGrid
    Friend WithEvents IncGridTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents IncGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents IncGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mnuCat = New System.Windows.Forms.MainMenu
        Me.MenuDone = New System.Windows.Forms.MenuItem
        Me.MenuCancel = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.grdExclude = New System.Windows.Forms.DataGrid
        Me.ExcGridTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.ExcGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.ExcGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.grdInclude = New System.Windows.Forms.DataGrid
        Me.IncGridTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.IncGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.IncGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.SuspendLayout()
        '
        'mnuCat
        '
        Me.mnuCat.MenuItems.Add(Me.MenuDone)
        Me.mnuCat.MenuItems.Add(Me.MenuCancel)
        '
        'MenuDone
        '
        Me.MenuDone.Text = "Done"
        '
        'MenuCancel
        '
        Me.MenuCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(34, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 20)
        Me.Label1.Text = "Include Categories"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(34, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 20)
        Me.Label2.Text = "Exclude Categories"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'grdExclude
        '
        Me.grdExclude.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdExclude.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Regular)
        Me.grdExclude.Location = New System.Drawing.Point(8, 147)
        Me.grdExclude.Name = "grdExclude"
        Me.grdExclude.Size = New System.Drawing.Size(218, 98)
        Me.grdExclude.TabIndex = 1
        Me.grdExclude.TableStyles.Add(Me.ExcGridTableStyle)
        '
        'ExcGridTableStyle
        '
        Me.ExcGridTableStyle.GridColumnStyles.Add(Me.ExcGridTextBoxColumn1)
        Me.ExcGridTableStyle.GridColumnStyles.Add(Me.ExcGridTextBoxColumn2)
        Me.ExcGridTableStyle.MappingName = "ExcludeClass[]"
        '
        'ExcGridTextBoxColumn1
        '
        Me.ExcGridTextBoxColumn1.MappingName = "Selected"
        Me.ExcGridTextBoxColumn1.Width = 20
        '
        'ExcGridTextBoxColumn2
        '
        Me.ExcGridTextBoxColumn2.MappingName = "Desc"
        Me.ExcGridTextBoxColumn2.Width = 192
        '
        'grdInclude
        '
        Me.grdInclude.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdInclude.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Regular)
        Me.grdInclude.Location = New System.Drawing.Point(8, 23)
        Me.grdInclude.Name = "grdInclude"
        Me.grdInclude.Size = New System.Drawing.Size(218, 98)
        Me.grdInclude.TabIndex = 0
        Me.grdInclude.TableStyles.Add(Me.IncGridTableStyle)
        '
        'IncGridTableStyle
        '
        Me.IncGridTableStyle.GridColumnStyles.Add(Me.IncGridTextBoxColumn1)
        Me.IncGridTableStyle.GridColumnStyles.Add(Me.IncGridTextBoxColumn2)
        Me.IncGridTableStyle.MappingName = "IncludeClass[]"
        '
        'IncGridTextBoxColumn1
        '
        Me.IncGridTextBoxColumn1.MappingName = "Selected"
        Me.IncGridTextBoxColumn1.Width = 20
        '
        'IncGridTextBoxColumn2
        '
        Me.IncGridTextBoxColumn2.MappingName = "Desc"
        Me.IncGridTextBoxColumn2.Width = 192
        '
        'Categories
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(131.0!, 131.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 266)
        Me.Controls.Add(Me.grdInclude)
        Me.Controls.Add(Me.grdExclude)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Menu = Me.mnuCat
        Me.Name = "Categories"
        Me.Text = "Categories"
        Me.ResumeLayout(False)

    End Sub

End Class
