' Stand-in for Windows' sc (the service control program), found on PATH by its name:
' "sc config <name> start= disabled" sets the Start value of the service's key,
' HKLM\SYSTEM\CurrentControlSet\Services\<name>, to 4 (disabled), as Windows keeps it.
Imports Microsoft.Win32

Module Sc

    Function Main(ByVal args() As String) As Integer
        If args.Length <> 4 OrElse args(0) <> "config" OrElse args(2) <> "start=" OrElse args(3) <> "disabled" Then
            Console.WriteLine("[SC] The parameter is incorrect.")
            Return 87
        End If
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & args(1), True)
            If key Is Nothing Then
                Console.WriteLine("[SC] OpenService FAILED 1060: The specified service does not exist as an installed service.")
                Return 1060
            End If
            key.SetValue("Start", 4, RegistryValueKind.DWord)
        End Using
        Console.WriteLine("[SC] ChangeServiceConfig SUCCESS")
        Return 0
    End Function

End Module
