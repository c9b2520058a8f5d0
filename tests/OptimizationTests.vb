Imports System.Reflection
Imports Microsoft.Win32

''' <summary>The machine as Windows would have it before a run, and a run as a user starts it.</summary>
Friend Module Optimization

    ''' <summary>
    ''' Full registry paths with the root name first, as Registry.GetValue and SetValue take them;
    ''' Services ends in a backslash so that a service name can be appended.
    ''' </summary>
    Public Const Services As String = "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\"
    Public Const Tcpip As String = Services & "Tcpip\Parameters"
    Public Const Memory As String = "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management"

    Public ReadOnly Property Profiles As String
        Get
            ' The profiles folder under APPDATA, where each profile that has prefs.js should get a
            ' user.js.
            Return Environment.GetEnvironmentVariable("APPDATA") & "/Mozilla/Firefox/Profiles"
        End Get
    End Property

    ''' <summary>
    ''' Services of each list of v7s.dat and one that no list names, two network interfaces (one
    ''' with settings, one without), temporary files and two Firefox profiles (one with prefs.js).
    ''' </summary>
    Public Sub SeedWindows()
        ' All four start at 2 (automatic); after a full run RemoteRegistry and Fax must read 4
        ' (disabled), while WSearch and Themes stay at 2.
        For Each service As String In {"RemoteRegistry", "Fax", "WSearch", "Themes"}
            Registry.SetValue(Services & service, "DisplayName", service & " display")
            Registry.SetValue(Services & service, "Start", 2, RegistryValueKind.DWord)
        Next
        ' Interface {A} has a Domain value and {B} only EnableDHCP; the tuning tests expect an MTU
        ' on {A} only.
        Registry.SetValue(Tcpip & "\Interfaces\{A}", "EnableDHCP", 1, RegistryValueKind.DWord)
        Registry.SetValue(Tcpip & "\Interfaces\{A}", "Domain", "home")
        Registry.SetValue(Tcpip & "\Interfaces\{B}", "EnableDHCP", 1, RegistryValueKind.DWord)
        ' Seeded at 128 so that tests can tell a changed TTL (64), a deleted one (none) and an
        ' untouched one (128).
        Registry.SetValue(Tcpip, "DefaultTTL", 128, RegistryValueKind.DWord)
        Dim windirTemp As String = Environment.GetEnvironmentVariable("windir") & "/Temp"
        Directory.CreateDirectory(windirTemp & "/kept")
        ' 3000 bytes at the top of the Windows temp folder, to be deleted; the 100-byte file in
        ' the subfolder must survive.
        File.WriteAllBytes(windirTemp & "/a.tmp", New Byte(2999) {})
        File.WriteAllBytes(windirTemp & "/kept/b.tmp", New Byte(99) {})
        Directory.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.Temp)
        ' The user temp folder gets 2000 bytes and an empty file, both to be deleted.
        File.WriteAllBytes(My.Computer.FileSystem.SpecialDirectories.Temp & "/c.tmp", New Byte(1999) {})
        File.WriteAllBytes(My.Computer.FileSystem.SpecialDirectories.Temp & "/empty.tmp", {})
        Directory.CreateDirectory(Profiles & "/one.default")
        Directory.CreateDirectory(Profiles & "/two.default")
        ' Only one.default has prefs.js, so only it should get a user.js.
        File.WriteAllText(Profiles & "/one.default/prefs.js", "user_pref(""browser.startup.page"", 1);")
    End Sub

    ''' <summary>The folder of the registry's hives, in the scratch folder that SystemRoot names.</summary>
    Public ReadOnly Property Config As String
        Get
            Return Environment.GetEnvironmentVariable("SystemRoot") & "/System32/config/"
        End Get
    End Property

    ''' <summary>The names of the files in the hives' folder, in order.</summary>
    Public Function ConfigFiles() As String()
        ' Ordinal order makes the expected arrays exact, for example SAM before SAM.tmp before
        ' SOFTWARE.
        Return Directory.GetFiles(Config).Select(Function(file) Path.GetFileName(file)).OrderBy(Function(name) name, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>A hive's file: this many bytes of data, then this many zero bytes.</summary>
    Public Function Hive(ByVal data As Integer, ByVal zeros As Integer) As Byte()
        ' Hive(1000, 3096) gives 4096 bytes: 1000 of the letter r, then 3096 zeros; with zeros of
        ' 0, New Byte(-1) is an empty array, so the result is the data alone.
        Return Enumerable.Repeat(CByte(AscW("r"c)), data).Concat(New Byte(zeros - 1) {}).ToArray()
    End Function

    ''' <summary>
    ''' The hive list as Windows keeps it, and the hives' files with zero tails: SYSTEM and SOFTWARE,
    ''' and SAM with a leftover SAM.tmp; a user's hive and HARDWARE have no file.
    ''' </summary>
    Public Sub SeedHives()
        Directory.CreateDirectory(Config)
        ' Totals: SYSTEM 4096 bytes, SOFTWARE 8192, SAM 1000; the compacted copies are expected to
        ' lose exactly these zero tails.
        File.WriteAllBytes(Config & "SYSTEM", Hive(1000, 3096))
        File.WriteAllBytes(Config & "SOFTWARE", Hive(2000, 6192))
        File.WriteAllBytes(Config & "SAM", Hive(500, 500))
        File.WriteAllBytes(Config & "SAM.tmp", Hive(10, 0))
        Dim hivelist As String = "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\hivelist"
        For Each name As String In {"SYSTEM", "SOFTWARE", "SAM"}
            ' RegistryHive replaces the \Device\HarddiskVolume1 prefix with the SystemDrive value
            ' and keeps the rest of the path.
            Registry.SetValue(hivelist, "\REGISTRY\MACHINE\" & name, "\Device\HarddiskVolume1\Windows\System32\config\" & name)
        Next
        ' A \REGISTRY\USER name maps to HKEY_USERS; no DEFAULT file is written, so this hive's
        ' Size stays 0.
        Registry.SetValue(hivelist, "\REGISTRY\USER\S-1-5-18", "\Device\HarddiskVolume1\Windows\System32\config\DEFAULT")
        ' An empty file value makes GetRegistryHives skip HARDWARE altogether.
        Registry.SetValue(hivelist, "\REGISTRY\MACHINE\HARDWARE", "")
    End Sub

    ''' <summary>
    ''' Chooses the options (all of them checked, or none) and both lists, then Start Boost: the
    ''' question is answered OK, the restart question Cancel, and the dialog is closed at its end.
    ''' </summary>
    Public Sub Optimize(ByVal connection As Integer, ByVal usage As Integer, ByVal options As Boolean)
        Dim window As Main = StartMain()
        For Each box As String In {"KryptonCheckBox1", "KryptonCheckBox2", "KryptonCheckBox3", "KryptonCheckBox4", "KryptonCheckBox5"}
            Find(Of CheckBox)(window, box).Checked = options
        Next
        ' Indices into the connection list (11 entries) and the usage list (4 entries); FullRun's
        ' index 4 is the DSL entry up to 4 Mbps, and its usage index 1 is home.
        Find(Of ComboBox)(window, "KryptonComboBox1").SelectedIndex = connection
        Find(Of ComboBox)(window, "KryptonComboBox2").SelectedIndex = usage
        ' Two answers are queued before the click: one for the opening question, one for the
        ' restart question.
        Answer(DialogResult.OK, DialogResult.Cancel)
        CloseOnceAnswered = "OptDlg"
        Find(Of Button)(window, "KryptonButton1").PerformClick()
    End Sub

    ''' <summary>The lines of today's report.</summary>
    Public Function Report() As String()
        ' Today's report, named day-month-year, with its lines trimmed so that tests can compare
        ' whole lines.
        Return File.ReadAllLines(Folder & "/Reports/" & Date.Today.ToString("dd-MM-yyyy") & ".txt").Select(Function(line) line.Trim()).ToArray()
    End Function

End Module

''' <summary>
''' One run with every option, a DSL connection (up to 4 Mbps) and the home usage; then Start
''' Boost again in the same window, before the restart, which is refused.
''' </summary>
Public Class FullRun

    ''' <summary>
    ''' As an xUnit class fixture this is built once for all of OptimizationTests, so every fact
    ''' there reads the results of this single run; the result of RanInProgramFolder is not used
    ''' here.
    ''' </summary>
    Public Sub New()
        RanInProgramFolder(Me, "FullRun Run")
    End Sub

    Public Sub Run()
        Reset()
        SeedWindows()
        SeedHives()
        Optimize(4, 1, True)
        ' What the second Start Boost started would show within two seconds.
        Answer(DialogResult.OK, DialogResult.OK)
        Find(Of Button)(DefaultForm("Main"), "KryptonButton1").PerformClick()
        ' Twenty rounds of event pumping with 100 ms sleeps give the second click two seconds to
        ' show anything.
        For tick As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Next
        ' The first run records two messages, the restart question among them; the second click
        ' adds 'anyo' again and then 'orest', and nothing more.
        Assert.Equal({English("anyo"), English("resrt"), English("anyo"), English("orest")}, Messages)
    End Sub

End Class

Public Class OptimizationTests
    Implements IClassFixture(Of FullRun)

    <Fact>
    Public Sub StartBoostRunsToTheEndAndWritesTheReport()
        Dim lines As String() = Report()
        Assert.Contains(English("ok1"), lines)
        Assert.Contains(lines, Function(line) line.StartsWith(English("estm") & " ") AndAlso line.EndsWith(" " & English("secs")))
        ' No RunOnce value for the program is left after the cancelled restart.
        Assert.Null(Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\RunOnce", "MzUltimateBooster", Nothing))
    End Sub

    <Fact>
    Public Sub TheRegistryIsBackedUpFirst()
        Assert.Equal({"MzRegistryBackup -b"}, StandInsLog(1))
        Dim lines As New List(Of String)(Report())
        ' In the report the backup lines come before the 'sdps' line, so the backup ends before
        ' the next stage is reported.
        Assert.True(lines.IndexOf(English("rbok")) > lines.IndexOf(English("bku1")))
        Assert.True(lines.IndexOf(English("sdps")) > lines.IndexOf(English("rbok")))
    End Sub

    <Fact>
    Public Sub StartBoostAgainBeforeTheRestartIsRefusedAndRunsNothing()
        ' The second click started no backup and added no second 'ok1' line to the report.
        Assert.Single(StandInsLog(1))
        Assert.Single(Report(), English("ok1"))
    End Sub

    <Fact>
    Public Sub TheSystemIsDetected()
        Dim lines As String() = Report()
        Assert.Contains(English("dt3") & " " & Environment.GetEnvironmentVariable("windir"), lines)
        Assert.Contains(English("cpuc") & " " & Environment.ProcessorCount, lines)
        ' Total memory in whole megabytes, rounded down: 8589934592 bytes gives 8192 MB.
        Assert.Contains(English("tram") & " " & Int(My.Computer.Info.TotalPhysicalMemory / 1048576) & " MB", lines)
        Assert.Contains(English("gcn") & " " & Screen.PrimaryScreen.DeviceName, lines)
        ' Only where sysfs shows caches: the WMI stub then sums the L2 sizes from there, so a line
        ' with 0 KB would mean they were not read.
        If Directory.Exists("/sys/devices/system/cpu/cpu0/cache") Then Assert.DoesNotContain(English("l2c") & " 0 KB", lines)
    End Sub

    <Fact>
    Public Sub TheRegistryTweaksAreWritten()
        Dim lines As String() = Report()
        ' The cache size is the next-to-last word of the 'ct1' line: a line ending in "256 KB"
        ' gives 256.
        Dim cache As Integer = CInt(lines.Single(Function(line) line.StartsWith(English("ct1"))).Split(" "c).Reverse().ElementAt(1))
        Assert.Equal(cache, Registry.GetValue(Memory, "SecondLevelDataCache", Nothing))
        Assert.Equal(40, Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\PriorityControl", "Win32PrioritySeparation", Nothing))
        Assert.Equal(1, Registry.GetValue(Memory, "DisablePagingExecutive", Nothing))
        Assert.Equal(3, Registry.GetValue(Memory & "\PrefetchParameters", "EnablePrefetcher", Nothing))
        Assert.Equal("1", Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "AutoEndTasks", Nothing))
        Assert.Equal("31", Registry.GetValue("HKEY_USERS\.DEFAULT\Control Panel\Desktop", "KeyboardSpeed", Nothing))
        ' Vista/7 here: its error reporting value, and none of the XP branch.
        Assert.Equal(1, Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Windows Error Reporting", "Disabled", Nothing))
        Assert.Null(Registry.GetValue(Services & "atapi\Parameters", "EnableBigLba", Nothing))
    End Sub

    <Fact>
    Public Sub TheConnectionIsTuned()
        ' The DSL connection lowers the seeded TTL of 128 to 64.
        Assert.Equal(64, Registry.GetValue(Tcpip, "DefaultTTL", Nothing))
        Assert.Equal(69696, Registry.GetValue(Tcpip, "GlobalMaxTcpWindowSize", Nothing))
        ' A window over 64 KB needs window scaling.
        Assert.Equal(3, Registry.GetValue(Tcpip, "Tcp1323Opts", Nothing))
        ' Only the interface with its own Domain value gets the MTU of 1492; the bare one gets
        ' none.
        Assert.Equal(1492, Registry.GetValue(Tcpip & "\Interfaces\{A}", "MTU", Nothing))
        Assert.Null(Registry.GetValue(Tcpip & "\Interfaces\{B}", "MTU", Nothing))
        Assert.Equal(0, Registry.GetValue(Tcpip, "EnableWsd", Nothing))
    End Sub

    <Fact>
    Public Sub TheServicesOfTheFirstTwoListsAreDisabled()
        ' The first two of the four seeded services are disabled and the other two stay at 2; the
        ' report names a disabled service by its display name.
        Assert.Equal({4, 4, 2, 2}, {"RemoteRegistry", "Fax", "WSearch", "Themes"}.Select(Function(service) Registry.GetValue(Services & service, "Start", Nothing)))
        Assert.Contains("RemoteRegistry display: " & English("dsbd"), Report())
    End Sub

    <Fact>
    Public Sub TheTopLevelTemporaryFilesAreDeletedAndCounted()
        Dim windirTemp As String = Environment.GetEnvironmentVariable("windir") & "/Temp"
        ' Only top-level files go: the file in the kept subfolder is the only one left in the
        ' Windows temp folder, and the user temp folder ends up empty.
        Assert.Equal({windirTemp & "/kept/b.tmp"}, Directory.GetFiles(windirTemp, "*", SearchOption.AllDirectories))
        Assert.Empty(Directory.GetFiles(Scratch & "tmp"))
        ' 3000 bytes give 2 KB, and 2000 bytes with an empty file (counted as 1 byte) give 1 KB.
        Assert.Contains(English("tclnd") & " 3 KB", Report())
    End Sub

    <Fact>
    Public Sub FirefoxGetsAUserJsBesideEachPrefsJs()
        ' The user.js text is the program's 'fastfast' resource, read from the main assembly.
        Dim fastfast As String = New Resources.ResourceManager("MzUltimateBooster.Resources", GetType(Main).Assembly).GetString("fastfast")
        Assert.Equal(fastfast, File.ReadAllText(Profiles & "/one.default/user.js"))
        Assert.False(File.Exists(Profiles & "/two.default/user.js"))
    End Sub

    <Fact>
    Public Sub TheBootFilesStageReportsItsEnd()
        Dim lines As New List(Of String)(Report())
        ' The boot-file stage is followed at once by the 'done' line, with nothing logged between
        ' them.
        Assert.Equal(English("done"), lines(lines.IndexOf(English("dbf1")) + 1))
    End Sub

    <Fact>
    Public Sub TheHivesAreReplacedByTheirCompactedCopies()
        ' 3096 and 6192 zero bytes are 9288 bytes, 9 KB.
        Assert.Contains(English("drf2") & " 9 KB", Report())
        ' Each compacted copy is the data without its zero tail, and the .bak file keeps the
        ' original bytes.
        Assert.Equal(Hive(1000, 0), File.ReadAllBytes(Config & "SYSTEM"))
        Assert.Equal(Hive(1000, 3096), File.ReadAllBytes(Config & "SYSTEM.bak"))
        Assert.Equal(Hive(2000, 0), File.ReadAllBytes(Config & "SOFTWARE"))
        Assert.Equal(Hive(2000, 6192), File.ReadAllBytes(Config & "SOFTWARE.bak"))
        ' SAM.tmp was there before the run, so SAM was not saved; the dialog deleted it on closing.
        Assert.Equal(Hive(500, 500), File.ReadAllBytes(Config & "SAM"))
        ' No SAM.bak, no SAM.tmp and no DEFAULT file are left.
        Assert.Equal({"SAM", "SOFTWARE", "SOFTWARE.bak", "SYSTEM", "SYSTEM.bak"}, ConfigFiles())
    End Sub

End Class

Public Class OptimizationBranchTests

    Public Sub New()
        Reset()
    End Sub

    <Fact>
    Public Sub IsdnLeavesTheTtlToWindowsAndOfficeUsageStopsAtTheSecondList()
        ' Index 0 of both lists (ISDN, office usage), with no options checked.
        If RanInProgramFolder(Me) Then Return
        SeedWindows()
        Optimize(0, 0, False)
        ' The seeded TTL is removed, not set to another value.
        Assert.Null(Registry.GetValue(Tcpip, "DefaultTTL", Nothing))
        ' ISDN sets an MTU of 576 on the interface that has a Domain value, and a TcpWindowSize of
        ' 4288.
        Assert.Equal(576, Registry.GetValue(Tcpip & "\Interfaces\{A}", "MTU", Nothing))
        Assert.Equal(4288, Registry.GetValue(Tcpip, "TcpWindowSize", Nothing))
        Assert.Contains(English("inrt5") & " " & English("inrt14"), Report())
        ' sc runs in a process of its own: its Start values are read from the registry's files.
        Assert.Equal({"4", "2"}, {"remoteregistry", "fax"}.Select(Function(service) StoredStart(service)))
    End Sub

    <Fact>
    Public Sub TheLastEntriesSkipTheInternetAndServicesStages()
        If RanInProgramFolder(Me) Then Return
        SeedWindows()
        ' Indices 10 and 3 are the last entries of the two lists; they leave the TTL, both
        ' services and the report's internet and service lines alone, yet the run still ends with
        ' 'ok1'.
        Optimize(10, 3, False)
        Assert.Equal(128, Registry.GetValue(Tcpip, "DefaultTTL", Nothing))
        Assert.Equal({"2", "2"}, {"remoteregistry", "fax"}.Select(Function(service) StoredStart(service)))
        Dim lines As String() = Report()
        Assert.DoesNotContain(English("inrt1"), lines)
        Assert.DoesNotContain(English("srvt3"), lines)
        Assert.Contains(English("ok1"), lines)
    End Sub

    <Fact>
    Public Sub TheKernelValuesFollowTheMemorySize()
        If RanInProgramFolder(Me) Then Return
        StartMain()
        Dim dialog As Form = DefaultForm("OptDlg")
        Dim executive As String = "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Executive"
        ' Each row gives the total memory in MB, then the expected IoPageLockLimit,
        ' AlwaysUnloadDLL, AdditionalDelayedWorkerThreads and AdditionalCriticalWorkerThreads; 200
        ' MB gives 65536, 1, 3 and 7, while 800 and 2048 MB share 393216 and 0 and differ only in
        ' thread counts.
        For Each size As Object() In {New Object() {200, 65536, 1, 3, 7}, New Object() {800, 393216, 0, 7, 12}, New Object() {2048, 393216, 0, 16, 16}}
            ' TotalMemory is a private field, so it is set by reflection, and Apply_Kernel_Tweaks
            ' is called directly, without a full run.
            dialog.GetType().GetField("TotalMemory", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dialog, size(0))
            dialog.GetType().GetMethod("Apply_Kernel_Tweaks", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, Nothing)
            Assert.Equal({size(1), size(2), size(3), size(4)}, {Registry.GetValue(Memory, "IoPageLockLimit", Nothing),
                Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer", "AlwaysUnloadDLL", Nothing),
                Registry.GetValue(executive, "AdditionalDelayedWorkerThreads", Nothing), Registry.GetValue(executive, "AdditionalCriticalWorkerThreads", Nothing)})
        Next
    End Sub

    <Fact>
    Public Sub StartBoostWithAnEmptyListOnlyMovesTheFocus()
        If RanInProgramFolder(Me) Then Return
        Dim window As Main = StartMain()
        Dim connections As ComboBox = Find(Of ComboBox)(window, "KryptonComboBox1")
        ' -1 leaves the connection list with no selection.
        connections.SelectedIndex = -1
        ' A Cancel answer is ready in case a question appears, but the assertions require that
        ' none does.
        Answer(DialogResult.Cancel)
        Find(Of Button)(window, "KryptonButton1").PerformClick()
        Application.DoEvents()
        Assert.Empty(Messages)
        ' Instead of running, the click puts the focus on the empty list.
        Assert.Same(connections, window.ActiveControl)
    End Sub

    <Fact>
    Public Sub TheNextRunDeletesTheBackupsOfTheHives()
        If RanInProgramFolder(Me) Then Return
        SeedHives()
        File.WriteAllBytes(Config & "SYSTEM.bak", Hive(1, 0))
        File.WriteAllBytes(Config & "SAM.bak", Hive(1, 0))
        StartMain()
        Dim dialog As Form = DefaultForm("OptDlg")
        ' OptDlg_Load is private and run by reflection with no arguments on the dialog that
        ' DefaultForm returns; it must delete both .bak files and keep SAM.tmp.
        dialog.GetType().GetMethod("OptDlg_Load", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, Nothing)
        Assert.Equal({"SAM", "SAM.tmp", "SOFTWARE", "SYSTEM"}, ConfigFiles())
    End Sub

    ''' <summary>A service's Start value as the registry's file holds it.</summary>
    Private Shared Function StoredStart(ByVal service As String) As String
        ' Each key's values are stored in a values.xml under a lowercase key path in the scratch
        ' folder.
        Dim values As XDocument = XDocument.Load(Scratch & "registry/LocalMachine/system/currentcontrolset/services/" & service & "/values.xml")
        ' Single throws when the file holds no Start value, or more than one.
        Return values.Root.Elements("value").Single(Function(value) value.@name = "Start").Value
    End Function

End Class
