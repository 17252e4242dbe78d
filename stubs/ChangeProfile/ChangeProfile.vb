' Stand-in for the phone's profile switcher ChangeProfile.exe. Given a profile name it makes that
' profile active: ActiveProfile under HKCU\ControlPanel\Profiles, with Outdoor kept as Loud.
' QuickApp-Off and QuickApp-On turn flight mode on and off and leave the profile as it is.
Module ChangeProfile

    Sub Main(ByVal args() As String)
        If args.Length = 0 Then
            Console.WriteLine("ChangeProfile: no profile given")
            Return
        End If
        Dim profile As String = args(0)
        Select Case profile
            Case "QuickApp-Off"
                Console.WriteLine("ChangeProfile: flight mode on")
            Case "QuickApp-On"
                Console.WriteLine("ChangeProfile: flight mode off")
            Case Else
                If profile = "Outdoor" Then profile = "Loud"
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("ControlPanel\Profiles")
                    key.SetValue("ActiveProfile", profile)
                End Using
                Console.WriteLine("ChangeProfile: active profile " & profile)
        End Select
    End Sub

End Module
