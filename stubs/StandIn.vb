' Stand-in for the maker's other programs that this one starts (MzRegistryBackup.exe,
' MzUltimateToolsUpdater.exe): it appends its own name and the arguments it got to
' stand-ins.log beside it, and ends.
Module StandIn

    Sub Main()
        Dim name As String = Reflection.Assembly.GetEntryAssembly().GetName().Name
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "stand-ins.log"), name & " " & Command() & Environment.NewLine)
    End Sub

End Module
