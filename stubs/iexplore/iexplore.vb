' Stand-in for the phone's browser iexplore.exe: prints the address it was asked to open and, for
' a local file, whether that file exists (names looked up ignoring case, as on the phone); the
' same lines go to the file named by IEXPLORE_LOG, where that is set.
Module iexplore

    Sub Main(ByVal args() As String)
        Dim address As String = String.Join(" ", args)
        Dim report As String = "iexplore: open " & address
        If address.StartsWith("\") OrElse address.StartsWith("/") Then
            report &= Environment.NewLine & "iexplore: local file " & If(Found(address), "found", "missing")
        End If
        Console.WriteLine(report)
        Dim log As String = Environment.GetEnvironmentVariable("IEXPLORE_LOG")
        If Not String.IsNullOrEmpty(log) Then File.AppendAllText(log, report & Environment.NewLine)
    End Sub

    Function Found(ByVal address As String) As Boolean
        Dim entry As String = "/"
        For Each name As String In address.Split({"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
            If Not Directory.Exists(entry) Then Return False
            entry = Directory.GetFileSystemEntries(entry).FirstOrDefault(Function(candidate) String.Equals(Path.GetFileName(candidate), name, StringComparison.OrdinalIgnoreCase))
            If entry Is Nothing Then Return False
        Next
        Return File.Exists(entry)
    End Function

End Module
