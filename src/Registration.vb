' Shows the product name with its version, the device owner name and any saved registration code,
' and lets the user register. Registered judges the owner name and code as a pair. On load, a
' passing pair locks the code box and the Register menu. On Register, a passing pair is confirmed
' to the user, saved under the current user's registry key, and then locked the same way.
Imports System.Reflection
Imports Microsoft.Win32
Imports Microsoft.WindowsMobile.Status

Public Class Registration

    Private CurMethodName As String

    Private Sub Registration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim vMajor As Integer
        Dim vMinor As Integer
        Dim vBuild As Integer
        Dim vRevision As Integer

        vMajor = Assembly.GetExecutingAssembly.GetName.Version.Major
        vMinor = Assembly.GetExecutingAssembly.GetName.Version.Minor
        vBuild = Assembly.GetExecutingAssembly.GetName.Version.Build
        vRevision = Assembly.GetExecutingAssembly.GetName.Version.Revision

        ' Only the major and minor parts appear, with minor padded to two digits, so version 1.5
        ' shows as v1.05.
        Dim version As String = vMajor.ToString() & "." & vMinor.ToString("00")

        lblProdName.Text = "SmartProfile v" & version
        Me.txtOwner.Text = Microsoft.WindowsMobile.Status.SystemState.OwnerName
        Me.txtCode.Text = LoadRegCode()

        'Disable registration if app is already registered
        If Registered(txtOwner.Text, txtCode.Text) = True Then
            Me.txtCode.Enabled = False
            Me.MenuRegister.Enabled = False
        End If

    End Sub

    Private Sub MenuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCancel.Click
        Me.Close()
    End Sub

    Private Sub MenuRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuRegister.Click

        ' When the pair fails the check, nothing is shown or saved and the controls stay editable.
        If Registered(Me.txtOwner.Text, Me.txtCode.Text) = True Then
            MessageBox.Show("You are now registered.  Thank you for your purchase!", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            SaveRegCode(txtCode.Text)

            Me.txtCode.Enabled = False
            Me.MenuRegister.Enabled = False
        End If

    End Sub

    ' Will Save Registration Code. It doesn't validate.

    Private Sub SaveRegCode(ByVal RegCode As String)
        Dim RegKey As RegistryKey
        ' CreateSubKey opens the key if it already exists and creates it otherwise, so each save
        ' overwrites the RegCode value.
        RegKey = Registry.CurrentUser.CreateSubKey("Software\\CaltaRix\\SmartProfile")
        RegKey.SetValue("RegCode", RegCode)
    End Sub


    Private Sub txtCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.GotFocus
        SetInput(Me.txtCode, CtlInputMode.FullEntry)
    End Sub

    Private Sub txtCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.LostFocus
        ' Leaving the code box restores the app-wide input mode that GotFocus replaced with full
        ' entry.
        SetInput(Me.txtCode, GlobalInputMode)

    End Sub
End Class
