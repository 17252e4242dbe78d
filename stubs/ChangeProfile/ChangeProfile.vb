' Stand-in for the phone's profile switcher ChangeProfile.exe. Given a profile name it makes that
' profile active: ActiveProfile under HKCU\ControlPanel\Profiles, with Outdoor kept as Loud.
' QuickApp-Off and QuickApp-On turn flight mode on and off and leave the profile as it is.
' Without an argument (a wake-up) it applies the profile named in Profile.txt beside it, unless None.
Module ChangeProfile

    Sub Main(ByVal args() As String)
        Dim profile As String = "None"
        Dim saved As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Profile.txt")
        If args.Length > 0 Then
            profile = args(0)
        ElseIf IO.File.Exists(saved) Then
            profile = IO.File.ReadAllText(saved).Trim()
        End If
        Select Case profile
            Case "QuickApp-Off"
                Console.WriteLine("ChangeProfile: flight mode on")
            Case "QuickApp-On"
                Console.WriteLine("ChangeProfile: flight mode off")
            Case "None", ""
                Console.WriteLine("ChangeProfile: no profile pending, nothing changed")
            Case Else
                If profile = "Outdoor" Then profile = "Loud"
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("ControlPanel\Profiles")
                    key.SetValue("ActiveProfile", profile)
                End Using
                Console.WriteLine("ChangeProfile: active profile " & profile)
        End Select
    End Sub

End Module
