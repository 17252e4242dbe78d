' Stand-in for the phone's Microsoft.WindowsMobile.Status library: only the member SmartProfile
' calls. The phone's owner is the user running the program here.
Namespace Microsoft.WindowsMobile.Status

    Public NotInheritable Class SystemState
        Public Shared ReadOnly Property OwnerName() As String
            Get
                Return Environment.UserName
            End Get
        End Property
    End Class

End Namespace
