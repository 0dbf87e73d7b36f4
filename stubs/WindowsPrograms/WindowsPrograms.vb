' Stand-in for the Windows programs that the plug-in starts: stubs/path/regedit.exe and stubs/path/explorer.exe run it
' with their own name first.
Imports System.IO

Module WindowsPrograms

    Function Main(ByVal args As String()) As Integer
        Select Case If(args.Length > 0, args(0), "")
            Case "regedit"
                Return Regedit(args.Skip(1).ToArray())
            Case "explorer"
                Return Explorer(String.Join(" ", args.Skip(1)))
        End Select
        Console.Error.WriteLine("usage: WindowsPrograms.exe regedit|explorer ARGS")
        Return 1
    End Function

    ''' <summary>regedit.exe: "/e FILE" writes the contents of Mono's registry store to FILE.</summary>
    Private Function Regedit(ByVal args As String()) As Integer
        If args.Length <> 2 OrElse args(0) <> "/e" Then
            Console.Error.WriteLine("usage: regedit.exe /e FILE")
            Return 1
        End If
        Dim stores As String() = {
            Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono", "registry"),
            Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")}
        Using output As New StreamWriter(args(1))
            For Each store As String In stores
                If String.IsNullOrEmpty(store) OrElse Not Directory.Exists(store) Then
                    Continue For
                End If
                For Each storeFile As String In Directory.GetFiles(store, "*", SearchOption.AllDirectories)
                    output.WriteLine("; " & storeFile)
                    output.WriteLine(File.ReadAllText(storeFile))
                Next
            Next
        End Using
        Return 0
    End Function

    ''' <summary>explorer.exe: "/select,FILE" prints the file that it was asked to show.</summary>
    Private Function Explorer(ByVal commandLine As String) As Integer
        Const selectSwitch As String = "/select,"
        If Not commandLine.StartsWith(selectSwitch) Then
            Console.Error.WriteLine("usage: explorer.exe /select,FILE")
            Return 1
        End If
        Console.WriteLine("explorer: showing " & commandLine.Substring(selectSwitch.Length))
        Return 0
    End Function

End Module
