' Fills in an about form's product name and build date when it loads, closes the form from its
' menu, and opens a web page or a mail link when Enter is pressed in either of two text boxes.
Imports System.Reflection
Imports System.IO
Imports SmartProfile.Main

Public Class About

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MajorVer As Integer
        Dim MinorVer As Integer
        Dim BuildVer As Integer
        Dim RevVer As Integer
        Dim VerStr As String
        Dim FileDate As Date

        ' Assembly ver
        MajorVer = Assembly.GetExecutingAssembly.GetName.Version.Major
        MinorVer = Assembly.GetExecutingAssembly.GetName.Version.Minor
        BuildVer = Assembly.GetExecutingAssembly.GetName.Version.Build
        RevVer = Assembly.GetExecutingAssembly.GetName.Version.Revision
        ' Only the major and minor parts are shown, with minor padded to two digits, so version
        ' 2.5 reads "2.05".
        VerStr = MajorVer.ToString + "." + MinorVer.ToString("00")
        lblProdName.Text = "SmartProfile v" & VerStr

        ' The build date is the last write time of the installed executable under Main.Path, not a
        ' value stored in the assembly.
        FileDate = File.GetLastWriteTime(Main.Path & "\Program Files\SmartProfile\SmartProfile.exe")
        ' Date drops the time of day, but ToString still prints a midnight time after the date.
        lblBuild.Text = "Build Date: " & FileDate.Date.ToString

    End Sub

    ' tap Done to return from about screen
    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click

        Me.Close()

    End Sub

    Private Sub txtSite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSite.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter acts as activation here; other keys leave the text box's normal handling
            ' alone.
            Main.Run("\windows\iexplore.exe", "www.caltarix.com")
        End If

    End Sub

    Private Sub txtSupport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSupport.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Same Enter check as the site box, but the browser is handed a mailto link instead of
            ' a page.
            Main.Run("\windows\iexplore.exe", "mailto:support@CaltaRix.com")
        End If

    End Sub

End Class
