' Stand-in for the phone's browser iexplore.exe: prints the address it was asked to open and, for
' a local file, whether that file exists.
Module iexplore

    Sub Main(ByVal args() As String)
        Dim address As String = String.Join(" ", args)
        Console.WriteLine("iexplore: open " & address)
        If address.StartsWith("\") OrElse address.StartsWith("/") Then
            Console.WriteLine("iexplore: local file " & If(File.Exists(address), "found", "missing"))
        End If
    End Sub

End Module
