''' <summary>
''' Edits two values held in SettingValues, an unlock flag and a code. Loading copies them into the
''' checkbox and text box, Done writes both back and closes, and Cancel closes without writing, so
''' any edits are discarded.
''' </summary>
Public Class Options

    Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Initialize()
    End Sub

    Private Sub Initialize()
        Me.ckbUnlock.Checked = SettingValues.Unlock
        Me.txtCode.Text = SettingValues.Code
    End Sub

    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        SettingValues.Unlock = ckbUnlock.Checked
        SettingValues.Code = txtCode.Text
        Me.Close()
    End Sub

    Private Sub MenuCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuCancel.Click
        Me.Close()
    End Sub

    Private Sub ckbUnlock_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckbUnlock.CheckedChanged
        ' The code box can be edited only while unlock is checked.
        If ckbUnlock.Checked = True Then
            Me.txtCode.Enabled = True
        Else
            Me.txtCode.Enabled = False
        End If
    End Sub

    Private Sub txtCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.GotFocus
        ' Limits typing to letters and digits while the code box has focus.
        SetInput(Me.txtCode, CtlInputMode.OnlyAlphanumeric)
    End Sub
End Class
