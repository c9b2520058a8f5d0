' Runs a single system tuning session inside a dialog. It reads hardware and OS facts, writes a
' fixed series of registry values, and can also disable services, change TCP settings, delete temp
' files, rewrite browser profile settings, defragment boot files and compact registry hives, then
' it writes a text report. Apply_Registry_Tweaks runs the stages in order on the UI thread, and
' detection has to come first because it fills L2cache, L3cache, TotalMemory and Windows_Vista_7,
' which later stages read. Each stage appends lines to KryptonListBox1 through Add_New_Title and
' Add_New_Item and advances ProgressBar2 once per tweak, while ProgressBar1 counts whole stages.
' The optional registry backup, boot defrag and hive compaction run on BackgroundWorkers that
' chain into each other through their completion handlers and finish in Optimize_End, and the .tmp
' and .bak files beside each hive are removed at close and at the next load.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class OptDlg
    Inherits KryptonForm

    ''' <summary>
    ''' Used only to build the WMI moniker below. Another machine name here would send both WMI
    ''' queries to that machine.
    ''' </summary>
    Dim StrComputer As String = "."
    ''' <summary>
    ''' "." names the local computer. The object is late-bound, and its queries run in
    ''' Detect_Cpu_Information and Detect_Graphic_Card.
    ''' </summary>
    Dim ObjWMIService = GetObject("winmgmts:\\" & StrComputer & "\root\cimv2")
    ''' <summary>
    ''' Cache sizes in KB as reported by WMI. Detect_Cpu_Information fills them and Apply_Cpu_Tweaks
    ''' sums them. They stay 0 when detection fails, and a 0 in L2cache sends Apply_Cpu_Tweaks down
    ''' its zero branch.
    ''' </summary>
    Dim L2cache As Integer
    Dim L3cache As Integer
    ''' <summary>
    ''' Physical memory in whole MB, set by Detect_Memory_Information. Apply_Kernel_Tweaks picks its
    ''' lock limit, DLL unload setting and worker thread counts from it. A failed detection leaves
    ''' 0, which selects the smallest of each.
    ''' </summary>
    Dim TotalMemory As Integer
    ''' <summary>
    ''' Index 0 is never used. Indexes 1 and 2 hold the titles that the boot and registry workers
    ''' print, copied from Main by Load_Main_Options.
    ''' </summary>
    Dim worker_titles(2) As String
    ''' <summary>
    ''' KB removed by Clean_Temporary_Files, shown in the report line that follows that stage.
    ''' </summary>
    Private TotalKBCleaned As Double
    ''' <summary>
    ''' Bytes saved across all hives while Optimize_Registry runs. It is converted to whole KB at
    ''' the end of that method and printed by BW_Reg_End.
    ''' </summary>
    Private Total_Reduced As Double
    ''' <summary>
    ''' True when the OS major version is 6 or higher. It selects the services data file, the defrag
    ''' switches, the error-report tweak and the extra TCP settings, and it keeps the older-system
    ''' tweaks from running.
    ''' </summary>
    Private Windows_Vista_7 As Boolean = False
    ''' <summary>
    ''' Number of Timer1 ticks since the dialog was shown. It is reset at load and printed by
    ''' Optimize_End.
    ''' </summary>
    Private Optimization_Time As Integer
    ''' <summary>
    ''' Full path of the services list that Optimize_Services reads. get_services_count reads the
    ''' same path, so Optimize_Services has to set it before it calls get_services_count.
    ''' </summary>
    Private services_file As String
    ''' <summary>
    ''' Selected index of Main's first combo box. Values 0 to 9 choose a TCP profile in
    ''' Apply_Internet_Tweaks. A value of 10, or -1 when nothing is selected, skips the internet
    ''' stage.
    ''' </summary>
    Private internet_speed As Integer
    ''' <summary>
    ''' Selected index of Main's second combo box. Value 0 stops the services list at the [_2_]
    ''' marker and 1 stops it at [_3_]. A value of 3 or -1 skips the stage, and any other value
    ''' reads the whole file.
    ''' </summary>
    Private services_option As Integer
    ''' <summary>
    ''' This flag and the three after it hold -1 when their check box is ticked and 0 otherwise,
    ''' which matches the numeric value of True in VB.
    ''' </summary>
    Private boot_defrag As Integer
    Private firefox_opt As Integer
    Private clean_tmp As Integer
    Private reg_opt As Integer
    ''' <summary>
    ''' Set only by Optimize_End. OptDlg_Load checks it so that a dialog instance which has already
    ''' finished refuses a second pass.
    ''' </summary>
    Private opt_done As Boolean
    'registry cleaning constants
    Private Const TempFileExt As String = ".tmp"
    ''' <summary>
    ''' The .tmp file holds a compacted copy of a hive before replacement, and the .bak file
    ''' receives the previous hive when ReplaceKey runs. Both sit next to the hive file at
    ''' hive.Path.
    ''' </summary>
    Private Const BackupFileExt As String = ".bak"
    ''' <summary>
    ''' Filled by GetRegistryHives during load and Nothing before that. This is why CleanTempFiles
    ''' wraps its loop in an outer Try and why callers of CleanBackupFiles wrap the call.
    ''' </summary>
    Private RegistryHives As RegistryHive()

#Region " Global optimization code"
    ''' <summary>
    ''' Enables one named privilege on the current process token. Any exception from the token call
    ''' goes to the caller, and Get_Privileges uses that to detect failure.
    ''' </summary>
    Private Shared Sub SetPrivilege(ByVal privilege As String)
        ProcessToken.GetFromCurrentProcess().Enable(privilege)
    End Sub

    ''' <summary>
    ''' Deletes the .tmp copy that Optimize_Registry may leave beside each hive. Each file has its
    ''' own Try, so one locked file does not stop the rest. The outer Try also absorbs a
    ''' RegistryHives that is still Nothing.
    ''' </summary>
    Private Sub CleanTempFiles()
        Try
            For Each hive As RegistryHive In RegistryHives
                Try
                    If File.Exists(hive.Path & TempFileExt) Then
                        File.Delete(hive.Path & TempFileExt)
                    End If
                Catch
                End Try
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Removes the .bak file left beside each hive by an earlier ReplaceKey. Unlike CleanTempFiles
    ''' it has no outer Try, so both callers wrap the call to cover a RegistryHives that is Nothing.
    ''' </summary>
    Private Sub CleanBackupFiles()
        For Each hive As RegistryHive In RegistryHives
            Try
                If File.Exists(hive.Path & BackupFileExt) Then
                    File.Delete(hive.Path & BackupFileExt)
                End If
            Catch
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Enables the backup and restore privileges that the hive save and replace calls in
    ''' Optimize_Registry rely on. If either one fails, the error text is shown and Close is
    ''' requested, but the method still goes on to load the hive list and clear old backups.
    ''' </summary>
    Private Sub Get_Privileges()
        Try
            SetPrivilege("SeRestorePrivilege")
            SetPrivilege("SeBackupPrivilege")
        Catch
            KryptonMessageBox.Show(Main.dlgs(2), "Gartalin Ultimate Booster", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
        Try
            RegistryHives = RegistryHive.GetRegistryHives
            CleanBackupFiles()
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Parameters are untyped Objects, so registry values, integers and Nothing can all be passed.
    ''' Icon_Index is an index into ImageList1, whose key names are set in the designer. Called
    ''' from a worker, it runs again on the UI thread, which owns the list.
    ''' </summary>
    Private Sub Add_New_Item(ByVal new_item, ByVal description, ByVal Icon_Index)
        If InvokeRequired Then
            Invoke(New Action(Of Object, Object, Object)(AddressOf Add_New_Item), new_item, description, Icon_Index)
            Exit Sub
        End If
        Dim My_item As New ComponentFactory.Krypton.Toolkit.KryptonListItem
        ' Write_Report writes ShortText first and then LongText for each item, so the label set
        ' here starts its report line.
        My_item.LongText = description
        My_item.ShortText = new_item
        My_item.Image = ImageList1.Images.Item(Icon_Index)
        KryptonListBox1.Items.Add(My_item)
        ' Selecting the newest item keeps it in view as the list grows during a run.
        KryptonListBox1.SelectedItem = My_item
        ' Every report line pauses the UI thread for 350 ms. This freezes the dialog, and the
        ' Windows stage alone adds about 7 seconds for its 20 items.
        System.Threading.Thread.Sleep(350)
    End Sub
    ''' <summary>
    ''' Like Add_New_Item, it runs itself again on the UI thread when a worker calls it. It then
    ''' adds two blank rows before the title so that each stage is set apart in the list and in the
    ''' report, and it adds the same blank item object both times. DoEvents and Refresh repaint the
    ''' list before the 300 ms sleep, because the tweak methods that follow run on the UI thread and
    ''' keep it busy.
    ''' </summary>
    Private Sub Add_New_Title(ByVal Title_Name, ByVal Icon_Index)
        If InvokeRequired Then
            Invoke(New Action(Of Object, Object)(AddressOf Add_New_Title), Title_Name, Icon_Index)
            Exit Sub
        End If
        Dim MY_Blank_line As New ComponentFactory.Krypton.Toolkit.KryptonListItem
        MY_Blank_line.ShortText = ""
        KryptonListBox1.Items.Add(MY_Blank_line)
        KryptonListBox1.Items.Add(MY_Blank_line)
        Dim My_item As New ComponentFactory.Krypton.Toolkit.KryptonListItem
        My_item.ShortText = Title_Name
        My_item.Image = ImageList1.Images.Item(Icon_Index)
        KryptonListBox1.Items.Add(My_item)
        KryptonListBox1.SelectedItem = My_item
        System.Windows.Forms.Application.DoEvents()
        KryptonListBox1.Refresh()
        System.Threading.Thread.Sleep(300)
    End Sub
    ''' <summary>
    ''' Has no InvokeRequired check, so it has to be called on the UI thread.
    ''' </summary>
    Private Sub Add_Blank_Item()
        Dim MY_Blank_line As New ComponentFactory.Krypton.Toolkit.KryptonListItem
        MY_Blank_line.ShortText = ""
        KryptonListBox1.Items.Add(MY_Blank_line)
    End Sub

#End Region

#Region " Detect System Settings and Engine"
    ''' <summary>
    ''' Takes six ProgressBar2 steps: one before the WMI service check and one after each of the
    ''' five detections. This matches the maximum of 6 that Apply_Registry_Tweaks sets just before
    ''' the call.
    ''' </summary>
    Private Sub Detect_System_Settings_Engine()
        ProgressBar2.PerformStep()
        Try
            'WMI service can sometimes be found stopped, start it
            Dim sc As New System.ServiceProcess.ServiceController("winmgmt")
            ' If the service is already running, Start throws and the Catch skips the wait, so
            ' detection goes on. WaitForStatus is given no timeout, so it returns only once the
            ' service reports Running.
            sc.Start()
            sc.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running)
        Catch
        End Try
        '---Detect os name and directories
        Add_New_Title(Main.dtct(1), 0)
        ' Each detector adds its items under the title added just before it. The calls stay paired
        ' in this order so that titles and their items stay grouped in the list.
        Detect_System_Directories()
        ProgressBar2.PerformStep()
        ''' ------- Detect Cpu information ------------'
        Add_New_Title(Main.dtct(2), 6)
        Detect_Cpu_Information()
        ProgressBar2.PerformStep()
        '---- Detect Graphic information---------'
        Add_New_Title(Main.dtct(3), 7)
        Detect_Graphic_Card()
        ProgressBar2.PerformStep()
        ''----- Detect Memory informtion---------------'
        Add_New_Title(Main.dtct(4), 8)
        Detect_Memory_Information()
        ProgressBar2.PerformStep()
        '------- Detect Hard Disks ------------'
        Add_New_Title(Main.dtct(5), 9)
        Detect_Hard_Disks()
        ProgressBar2.PerformStep()
        ' The major version is compared, e.g. "6.1.7601.65536" gives 6 and "10.0.19045.0" gives 10,
        ' and sets the flag. Windows_Vista_7 is assigned nowhere else, so the Windows, services,
        ' internet and boot stages that read it depend on this running first.
        If CDbl(My.Computer.Info.OSVersion.Split("."c)(0)) >= 6 Then Windows_Vista_7 = True
    End Sub

    ''' <summary>
    ''' One Try covers all five entries, so an exception drops the remaining entries of this group
    ''' only. A missing environment variable comes back as Nothing and is passed on as the
    ''' description.
    ''' </summary>
    Private Sub Detect_System_Directories()
        Try
            '--- Detect OS Name and version
            Add_New_Item(Main.dtct(6), My.Computer.Info.OSFullName, 1)
            Add_New_Item(Main.dtct(7), My.Computer.Info.OSVersion, 2)
            '--- Detect OS Directories ----
            Add_New_Item(Main.dtct(8), Environment.GetEnvironmentVariable("windir"), 3)
            Add_New_Item(Main.dtct(9), Environment.GetEnvironmentVariable("ProgramFiles"), 4)
            Add_New_Item(Main.dtct(10), Environment.GetEnvironmentVariable("APPDATA"), 5)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The name and clock speed come from the registry key of the first processor. "0" is returned
    ''' when the value is absent, and GetValue returns Nothing when the key itself is missing.
    ''' </summary>
    Private Sub Detect_Cpu_Information()
        Try
            '---- Detect Cpu Name---------'
            Add_New_Item(Main.dtct(11), My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\CentralProcessor\0", "ProcessorNameString", "0"), 12)
            Add_New_Item(Main.dtct(12), Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE"), 12)
            Add_New_Item(Main.dtct(13), My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\CentralProcessor\0", "~MHz", "0") & " MHz", 12)
            Add_New_Item(Main.dtct(14), Environment.ProcessorCount, 12)
            '- Detects the L2 and L3 cache sizes --'
            Dim objItems = ObjWMIService.ExecQuery("Select * from Win32_Processor")
            For Each objItem In objItems
                L2cache = objItem.L2CacheSize
                L3cache = objItem.L3CacheSize
            Next
            ' Apply_Cpu_Tweaks later sums these same fields. For example, 256 and 6144 are listed
            ' here as "256 KB" and "6144KB".
            Add_New_Item(Main.dtct(15), L2cache & " KB", 12)
            Add_New_Item(Main.dtct(16), L3cache & "KB", 12)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The last row of the query wins. With no rows, both strings stay Nothing and are passed to
    ''' Add_New_Item as they are.
    ''' </summary>
    Private Sub Detect_Graphic_Card()
        Try
            Dim objItems = ObjWMIService.ExecQuery("Select * from Win32_DisplayConfiguration")
            Dim DeviceName As String
            Dim DriverVersion As String
            For Each objItem In objItems
                DeviceName = objItem.DeviceName
                DriverVersion = objItem.DriverVersion
            Next
            Add_New_Item(Main.dtct(17), DeviceName, 12)
            Add_New_Item(Main.dtct(18), DriverVersion, 12)
        Catch
        End Try
    End Sub

    Private Sub Detect_Memory_Information()
        Try
            ' Bytes are divided by 1048576 and floored to whole MB, so 8,589,934,592 bytes gives
            ' 8192. Only the physical total is kept in TotalMemory; the other three figures are
            ' for display only.
            TotalMemory = Int(My.Computer.Info.TotalPhysicalMemory / 1048576)
            Add_New_Item(Main.dtct(19), TotalMemory & " MB" _
                         , 12)
            Add_New_Item(Main.dtct(20), Int(My.Computer.Info.AvailablePhysicalMemory / 1048576) & " MB" _
                         , 12)
            Add_New_Item(Main.dtct(21), Int(My.Computer.Info.TotalVirtualMemory / 1048576) & " MB" _
                         , 12)
            Add_New_Item(Main.dtct(22), Int(My.Computer.Info.AvailableVirtualMemory / 1048576) & " MB" _
                                     , 12)
        Catch
        End Try

    End Sub


    ''' <summary>
    ''' Lists fixed drives only. There is no Try here, so an exception from a drive property goes up
    ''' through Detect_System_Settings_Engine to Apply_Registry_Tweaks.
    ''' </summary>
    Private Sub Detect_Hard_Disks()
        Dim drive As System.IO.DriveInfo
        For Each drive In My.Computer.FileSystem.Drives
            If drive.DriveType = System.IO.DriveType.Fixed Then
                ' Free space is 100 minus the used share, floored. A 500 GB drive with 125 GB free
                ' has 375 / 500 × 100 = 75 used, which gives "25 %"; a result of 24.6 would show
                ' as 24.
                Dim HDFreeSpace As String = Int(100 - (drive.TotalSize - drive.TotalFreeSpace) / drive.TotalSize * 100) & " %"
                Dim HDVolume As String = "(" & drive.Name & ") " & drive.VolumeLabel
                ' The size uses the same 1048576 divisor as the memory figures, so the units
                ' match.
                Dim HDTotalSize As String = Int(drive.TotalSize / 1048576) & " MB"
                Dim HDFormat As String = drive.DriveFormat
                Add_New_Item(HDVolume, Main.dtct(23) & " " & HDTotalSize & ", " & Main.dtct(24) & " " & HDFreeSpace & ", " & Main.dtct(25) & " " & HDFormat, 12)
            End If
        Next

    End Sub

#End Region

#Region " Apply Ultimate CPU Tweaks"
    ''' <summary>
    ''' Takes five ProgressBar2 steps against the caller's maximum of 5. Every write goes to
    ''' HKEY_LOCAL_MACHINE, which needs an elevated process. None of the writes has a Try, so a
    ''' failure goes up to Apply_Registry_Tweaks and stops every stage after this one.
    ''' </summary>
    Private Sub Apply_Cpu_Tweaks()
        '-------------- Enabling ultimate CPU tweaks ---------------'
        ''--------------- CPU information registry ------------------'
        Add_New_Title(Main.cput(1), 6)
        ' An Integer's text is never empty, so the branch depends on whether L2cache is 0; the
        ' comparison converts "0" to a number. With L2 256 and L3 6144 the Else branch shows "6400
        ' KB" and writes 6400, because + binds tighter than &.
        If L2cache.ToString = "" Or L2cache = "0" Then
            Add_New_Item(Main.cput(2), Main.states(1), 11)
            ' When a string such as "0" is written with the DWord kind, SetValue stores it as a
            ' number. The same conversion applies to every DWord write in this class that passes a
            ' string.
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", "SecondLevelDataCache", "0", RegistryValueKind.DWord)
        Else
            Add_New_Item(Main.cput(2), L2cache + L3cache & " KB", 11)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", "SecondLevelDataCache", L2cache + L3cache, RegistryValueKind.DWord)
        End If
        ProgressBar2.PerformStep()
        '------------- Processor scheduling priority
        Add_New_Item(Main.cput(3), Main.cput(4), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\PriorityControl", "Win32PrioritySeparation", "40", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '------------------------- Fix for Windows lag-----------------------'
        Add_New_Item(Main.cput(5), Main.states(4), 11)
        ' These three values together count as one progress step.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\PriorityControl", "IRQ8Priority", "1", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\PriorityControl", "IRQ0Priority", "1", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\P3\Parameters", "HackFlags", "5", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Disable Large System Cache on System Restart ++++++'
        Add_New_Item(Main.cput(6), Main.cput(7), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", "LargeSystemCache", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Disable Processor Power Saving ++++++
        Add_New_Item(Main.cput(8), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\System\CurrentControlSet\Control\Session Manager", "ProcessorControl", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
    End Sub
#End Region

#Region " Apply Ultimate Kernel Tweaks"
    ''' <summary>
    ''' Takes nine ProgressBar2 steps against the caller's maximum of 9. The lock limit, the DLL
    ''' unload setting and the worker thread counts are scaled from TotalMemory in MB, and the other
    ''' values are fixed.
    ''' </summary>
    Private Sub Apply_Kernel_Tweaks()
        ''------------- Enabling ultimate kernel tweaks starting from here ------------'
        ''------------- System Memory Cache optimization -------------'
        Add_New_Title(Main.kernelt(1), 15)
        Add_New_Item(Main.kernelt(2), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", "DisablePagingExecutive", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Disable NTFS last Access ++++++'
        Add_New_Item(Main.kernelt(3), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\FileSystem", "NtfsDisableLastAccessUpdate", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ NTFS memory usage ++++++'
        Add_New_Item(Main.kernelt(4), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\FileSystem", "NtfsMemoryUsage", "2", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Master file table (MFT) zone reservation ++++++'
        Add_New_Item(Main.kernelt(5), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\FileSystem", "NtfsMftZoneReservation", "3", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Disable 8.3 Names ++++++'
        Add_New_Item(Main.kernelt(6), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\FileSystem", "NtfsDisable8dot3NameCreation", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++Change the minimum file size that is reserved for the new allocated file size ++++++'
        Add_New_Item(Main.kernelt(7), "4096", 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\FileSystem", "ContigFileAllocSize", "4096", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ I/O page lock limit ++++++'
        Dim IoPageLockLimit As Integer = 0
        If TotalMemory < 512 Then IoPageLockLimit = 262144
        If TotalMemory < 256 Then IoPageLockLimit = 65536
        If TotalMemory >= 512 Then IoPageLockLimit = 393216
        Add_New_Item(Main.kernelt(8), IoPageLockLimit, 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", "IoPageLockLimit", IoPageLockLimit, RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Always Unload DLL Form Memory++++++'
        If TotalMemory < 600 Then
            Add_New_Item(Main.kernelt(9), Main.states(2), 11)
            My.Computer.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\AlwaysUnloadDLL")
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer", "AlwaysUnloadDLL", "1", RegistryValueKind.DWord)
        Else
            Add_New_Item(Main.kernelt(9), Main.states(3), 11)
            Try
                My.Computer.Registry.LocalMachine.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\AlwaysUnloadDLL")
            Catch
            End Try
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer", "AlwaysUnloadDLL", "0", RegistryValueKind.DWord)
        End If
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++Additional Delayed Worker Threads && Critical Worker Threads ++++++'
        Dim DelayedWorkerThreads, CriticalWorkerThreads As Integer
        ' There are three bands: under 600 MB gives 3 delayed and 7 critical threads, under 1000
        ' MB gives 7 and 12, and 1000 MB or more gives 16 and 16. The report lists the critical
        ' count first, so 800 MB shows "12 \ 7".
        If TotalMemory < 600 Then
            DelayedWorkerThreads = 3
            CriticalWorkerThreads = 7
        ElseIf TotalMemory < 1000 Then
            DelayedWorkerThreads = 7
            CriticalWorkerThreads = 12
        Else
            DelayedWorkerThreads = 16
            CriticalWorkerThreads = 16
        End If
        Add_New_Item(Main.kernelt(10), CriticalWorkerThreads & " \ " & DelayedWorkerThreads & " " & Main.kernelt(11), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Executive", "AdditionalDelayedWorkerThreads", DelayedWorkerThreads, RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Executive", "AdditionalCriticalWorkerThreads", CriticalWorkerThreads, RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
    End Sub
#End Region

#Region " Apply Ultimate Startup ShutDown Tweaks"
    ''' <summary>
    ''' Takes four steps against the caller's maximum of 4. Values written without a kind, such as
    ''' "Y" and "1" here, are stored as strings, because SetValue takes the kind from the String
    ''' argument.
    ''' </summary>
    Private Sub Apply_StartUp_Shutdown_Tweaks()
        '------------- Enabling ultimate startup & shutdown tweaks starting from here ------------'
        ''------------- Start Windows prefetching support ---------------'
        Add_New_Title(Main.startw(1), 14)
        Add_New_Item(Main.startw(2), Main.startw(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management\PrefetchParameters", "EnablePrefetcher", "3", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management\PrefetchParameters", "EnableSuperfetch", "3", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Run startup scripts asynchronously ++++++'
        Add_New_Item(Main.startw(4), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", "RunStartupScriptSync", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Enable Boot Optimization Function ++++++'
        Add_New_Item(Main.startw(5), Main.states(2), 11)
        ' The first call writes a value named Enable under a key called BootOptimizeFunction, and
        ' the second writes a value with that same name directly under Dfrg. SetValue creates any
        ' keys that are missing.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Dfrg\BootOptimizeFunction", "Enable", "Y")
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Dfrg", "BootOptimizeFunction", "Y")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Enable Quick Reboot ++++++'
        Add_New_Item(Main.startw(6), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon", "EnableQuickReboot", "1")
        ProgressBar2.PerformStep()
    End Sub
#End Region

#Region " Apply Ultimate Shutdown Tweaks"
    ''' <summary>
    ''' Takes five steps against the caller's maximum of 5. The three timeouts are stored as strings
    ''' in milliseconds, matching the "ms" text in their report lines, and only the service timeout
    ''' goes under the machine key.
    ''' </summary>
    Private Sub Apply_Shutdown_Tweaks()
        ''------------- Enabling ultimate shutdown tweaks starting from here ------------'
        '+++++++++++++++++++++++ Enable auto app closing before shutdown ++++++'
        Add_New_Title(Main.shutd(1), 18)
        Add_New_Item(Main.shutd(2), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "AutoEndTasks", "1")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++  Start Reduce Not responding Time-out to 3 seconds ++++++'
        Add_New_Item(Main.shutd(3), "3000 ms", 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "HungAppTimeout", "3000")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++  Start Reduce Terminate Timeout to 3 seconds ++++++'
        Add_New_Item(Main.shutd(4), "3000 ms", 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "WaitToKillAppTimeout", "3000")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++  Start Reduce wait to kill Service Timeout  ++++++'
        Add_New_Item(Main.shutd(5), "4000 ms", 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control", "WaitToKillServiceTimeout", "4000")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Clearing Page File at Shutdown ++++++'
        Add_New_Item(Main.shutd(6), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", "ClearPageFileAtShutdown", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
    End Sub
#End Region

#Region " Apply Ultimate Windows Tweaks (70%) ------------ 14 ProgressBar tics"
    ''' <summary>
    ''' The caller sets ProgressBar2's maximum to 20, and every tweak after the first takes one
    ''' step; the error-report item takes none. On systems below major version 6, the older-system
    ''' tweaks run inside this stage, and the maximum is raised by 11 before they start.
    ''' </summary>
    Private Sub Apply_Windows_Tweaks()
        ''------------- Enabling ultimate Windows tweaks starting from here ------------'
        '+++++++++++++++++++++++ Start Disable Send Error Report ++++++'
        Add_New_Title(Main.wint(1), 13)
        If Windows_Vista_7 Then
            Add_New_Item(Main.wint(2), Main.states(3), 11)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Windows Error Reporting", "Disabled", "1", RegistryValueKind.DWord)
        Else
            ProgressBar2.Maximum += 11
            Apply_Xp_Tweaks()
        End If
        '+++++++++++++++++++++++ Thumbnail quality ++++++'
        Add_New_Item(Main.wint(3), "60 %", 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer", "ThumbnailQuality", "60", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start enable Taskbar Balloon Notification ++++++'
        Add_New_Item(Main.wint(4), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "EnableBalloonTips", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Disable Low Disk space Warning ++++++'
        Add_New_Item(Main.wint(5), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", "NoLowDiskSpaceChecks", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ System beep sound ++++++'
        Add_New_Item(Main.wint(6), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Sound", "Beep", "Yes")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Automatic reboot after crash ++++++'
        Add_New_Item(Main.wint(7), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\CrashControl", "AutoReboot", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Increase Number of  Icon Cache ++++++'
        Add_New_Item(Main.wint(8), "4096", 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer", "Max Cached Icons", "4096")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Reduce Menu Delay Time to 100 ms ++++++'
        Add_New_Item(Main.wint(9), "100 ms", 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "MenuShowDelay", "100")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Disable Show Documents Registry Key ++++++'
        Add_New_Item(Main.wint(10), Main.states(2), 11)
        Try
            ' OpenSubKey with True opens CLSID for writing. A missing GUID key, a denied access or
            ' a Nothing key all end in the Catch, and the step is still counted afterwards.
            Using key As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey("CLSID", True)
                key.DeleteSubKeyTree("{87D62D94-71B3-4b9a-9489-5FE6850DC73E}")
            End Using
        Catch
        End Try
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Media player DVD UI ++++++'
        Add_New_Item(Main.wint(11), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\MediaPlayer\Player\Settings", "EnableDVDUI", "yes")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start optimize pointer speed ++++++'
        Add_New_Item(Main.wint(12), "16", 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Mouse", "MouseSensitivity", "16")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Increase keyboard repeat speed ( Will take effect next reboot) ++++++'
        Add_New_Item(Main.wint(13), "31", 11)
        ' These two values go to HKEY_USERS\.DEFAULT, not to the current user's hive.
        My.Computer.Registry.SetValue("HKEY_USERS\.DEFAULT\Control Panel\Desktop", "KeyboardSpeed", "31")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Remove Keyboard Repeat delay ++++++'
        Add_New_Item(Main.wint(14), "0 ms", 11)
        My.Computer.Registry.SetValue("HKEY_USERS\.DEFAULT\Control Panel\Desktop", "KeyboardDelay", "0")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ AGP idle setting ++++++'
        Add_New_Item(Main.wint(15), Main.states(2), 11)
        ' Only the subkey 0000 under this class key is written; any sibling instance keys are left
        ' alone.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\System\CurrentControlSet\Control\Class\{36FC9E60-C465-11CF-8056-444553540000}\0000", "IdleEnable", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Turning Off WMI Logging ++++++'
        Add_New_Item(Main.wint(16), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\WBEM\CIMOM", "Logging", "0")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Turning Off WMI EVENT CACHING ++++++'
        Add_New_Item(Main.wint(17), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\WBEM\CIMOM", "EnableEvents", "0")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Increase Delay Repository To 24 h ++++++'
        Add_New_Item(Main.wint(18), "1440", 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\WBEM\CIMOM", "Backup Interval Threshold", "1440")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Update mode ++++++'
        Add_New_Item(Main.wint(19), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Update", "UpdateMode", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Running Explorer.exe in separate process ++++++'
        Add_New_Item(Main.wint(20), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "SeparateProcess", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Desktop Optimization ++++++'
        Add_New_Item(Main.wint(21), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer", "DesktopProcess", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start New Folder Optimization ++++++'
        Add_New_Item(Main.wint(22), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\BrowseNewProcess", "BrowseNewProcess", "Yes")
        ProgressBar2.PerformStep()
    End Sub
#End Region

#Region " Apply Ultimate Windows xp tweaks"
    ''' <summary>
    ''' Called only from Apply_Windows_Tweaks when Windows_Vista_7 is False. Its report lines use
    ''' Main.wint entries 24 to 33, reuse entry 2 for the error-reporting group, and that group's
    ''' five values count as one step.
    ''' </summary>
    Private Sub Apply_Xp_Tweaks()
        '+++++++++++++++++++++++ XP specific tweaks ++++++'
        Add_New_Item(Main.wint(24), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\atapi\Parameters", "EnableBigLba", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Registration done flag ++++++'
        Add_New_Item(Main.wint(25), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows NT\CurrentVersion", "RegDone", "1")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Truncated extensions ++++++'
        Add_New_Item(Main.wint(26), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\FileSystem", "Win95TruncatedExtensions", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++  Start enable Fast File system ++++++'
        Add_New_Item(Main.wint(27), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\FileSystem", "Win31FileSystem", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Run 16-bit programs in separate memory ++++++'
        Add_New_Item(Main.wint(28), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\WOW", "DefaultSeparateVDM", "Yes")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++   Start Disable Add Debugger ++++++'
        Add_New_Item(Main.wint(29), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\AeDebug", "Auto", "0")
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++  Start Disable Dr Watson ++++++'
        Add_New_Item(Main.wint(30), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\DrWatson", "CreateCrashDump", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++   Start Increase System Security ++++++'
        Add_New_Item(Main.wint(31), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Lsa", "RestrictAnonymous", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++  Start Disable Error ReportingTool ++++++'
        Add_New_Item(Main.wint(2), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\PCHealth\ErrorReporting", "DoReport", "0", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\PCHealth\ErrorReporting", "ShowUI", "0", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\PCHealth\ErrorReporting", "IncludeKernelFaults", "0", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\PCHealth\ErrorReporting", "IncludeMicrosoftApps", "0", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\PCHealth\ErrorReporting", "IncludeWindowsApps", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '++++++++++++++++++++ Increase ICON BBP color to 24 ++++++++++++++++++++'
        Add_New_Item(Main.wint(32), "16,777,216 " & Main.wint(33), 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop\WindowMetrics", "Shell Icon BPP", "24")
        ProgressBar2.PerformStep()
    End Sub
#End Region

#Region " Optimize Windows Services"
    ''' <summary>
    ''' Disables the services listed in a data file next to the executable, picking v7s.dat or
    ''' Xps.dat by Windows_Vista_7. Both files must exist, even though only one is read; otherwise
    ''' the stage reports Main.servt(2) and stops. ProgressBar2's maximum comes from
    ''' get_services_count over the same file and option, so both methods have to stop at the same
    ''' marker.
    ''' </summary>
    Private Sub Optimize_Services()
        If services_option = 3 Then Exit Sub
        Try
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\xps.dat") = False Or My.Computer.FileSystem.FileExists(Application.StartupPath & "\v7s.dat") = False Then
                Add_New_Item(Main.servt(1), Main.servt(2), 12)
                Exit Sub
            End If
        Catch
        End Try
        If Windows_Vista_7 = True Then services_file = Application.StartupPath & "\v7s.dat" Else services_file = Application.StartupPath & "\Xps.dat"
        Add_New_Title(Main.servt(3), 17)
        'This is the progress bar part ---
        ProgressBar2.Value = 0
        ProgressBar2.Maximum = get_services_count()
        Application.DoEvents()
        Dim MyLine As String
        Using sr As New StreamReader(services_file, False)
            ' Lines starting with "[_" are tier markers and are skipped, as are blank lines; every
            ' other line is a service name. Given the lines [_1_], A, [_2_], B, [_3_], C, option 0
            ' disables A, option 1 disables A and B, and option 2 disables all three.
            Do While sr.Peek <> -1
                MyLine = sr.ReadLine()
                '------- This is the services selective section-------
                If services_option = 0 AndAlso MyLine = "[_2_]" Then
                    ' Leaving through Exit Sub inside the Using still disposes the reader.
                    Exit Sub
                End If
                If services_option = 1 AndAlso MyLine = "[_3_]" Then
                    Exit Sub
                End If
                If MyLine.StartsWith("[_") Then GoTo next_line
                If MyLine = "" Then GoTo next_line
                Try
                    ' Reading DisplayName fails when no installed service has that name. The Catch
                    ' then skips the line, so it gets no report item and no progress step.
                    Dim My_Temp_Service = New ServiceProcess.ServiceController(MyLine)
                    Add_New_Item(My_Temp_Service.DisplayName & ":", Main.states(3), 12)
                    ' The sc config command sets the start type to disabled. Any quotes inside the
                    ' name are removed before the name is wrapped in quotes, and True makes Shell
                    ' wait for sc to exit before the next service.
                    Shell("sc config """ & MyLine.Replace("""", "") & """ start= disabled", AppWinStyle.Hide, True)
                    My_Temp_Service.Dispose()
                    ProgressBar2.PerformStep()
                    ProgressBar2.Refresh()
                    Application.DoEvents()
                Catch
                End Try
' Acts as the continue target for marker and blank lines, so they skip the service handling and
' the progress step.
next_line:      MyLine = Nothing
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Counts every line read, markers and blanks included, up to and including the stop marker for
    ''' options 0 and 1. For the lines [_1_], A, [_2_], B with option 0 it returns 3, and for
    ''' options other than 0 and 1 it counts the whole file.
    ''' </summary>
    Private Function get_services_count() As Integer
        Dim result As Integer = 0
        Dim MyLine As String
        Using sr As New StreamReader(services_file, False)
            Do While sr.Peek <> -1
                MyLine = sr.ReadLine()
                '------- This is the services selective section-------
                result = result + 1
                If services_option = 0 AndAlso MyLine = "[_2_]" Then Return result
                If services_option = 1 AndAlso MyLine = "[_3_]" Then Return result
            Loop
        End Using
        Return result
    End Function
#End Region

#Region " Apply Ultimate Internet Tweaks"
    ''' <summary>
    ''' Takes fourteen ProgressBar2 steps against the caller's maximum of 14. internet_speed picks a
    ''' profile made of MTU, window size and TTL handling, and the window size decides whether
    ''' scaling is switched on; the other values are the same for every profile. On Vista and later
    ''' the final step also covers a netsh call and three extra values.
    ''' </summary>
    Private Sub Apply_Internet_Tweaks()
        Dim Prof_mtu As Integer
        Dim Prof_window As Integer
        Dim Prof_window_scaling As Boolean
        Dim Prof_default_ttl As Boolean
        Add_New_Title(Main.irnt(1), 16)
        Application.DoEvents()
        '+++++++++++++++++++++++ Name resolution provider priorities ++++++'
        Add_New_Item(Main.irnt(2), Main.states(5), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\ServiceProvider", "LocalPriority", "4", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\ServiceProvider", "HostsPriority", "5", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\ServiceProvider", "DnsPriority", "6", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\ServiceProvider", "NetbtPriority", "7", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++Packet scheduler throttles the transmission rate at which an application sends packets by using QoS to address network latency ++++++'
        Add_New_Item(Main.irnt(3), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Policies\Microsoft\Windows\Psched", "NonBestEffortLimit", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ DNS cache settings +++++++++++++++++++++++'
        Add_New_Item(Main.irnt(4), Main.states(5), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Dnscache\Parameters", "MaxNegativeCacheTtl", "0", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Dnscache\Parameters", "NetFailureCacheTime", "0", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Dnscache\Parameters", "NegativeSOACacheTime", "0", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Dnscache\Parameters", "CacheHashTableSize", "384", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Dnscache\Parameters", "CacheHashTableBucketSize", "1", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Dnscache\Parameters", "MaxCacheEntryTtlLimit", "864000", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Dnscache\Parameters", "MaxSOACacheEntryTtlLimit", "300", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '++++++++++++++++++++++++++++++++++++++++++++++ INTERNET SPEED INTERNET SPEED INTERNET SPEED  ++++++++++++++++++++++++++++++++++++++++++++'
        If internet_speed = 0 Then
            Prof_default_ttl = False
            Prof_window = 4288
            Prof_window_scaling = False
            Prof_mtu = 576
        ElseIf internet_speed = 1 Then
            Prof_default_ttl = True
            Prof_mtu = 1492
            Prof_window = 34848
        ElseIf internet_speed = 2 Then
            Prof_default_ttl = True
            Prof_mtu = 1492
            Prof_window = 46464
        ElseIf internet_speed = 3 Then
            Prof_default_ttl = True
            Prof_mtu = 1492
            Prof_window = 58080
        ElseIf internet_speed = 4 Then
            Prof_default_ttl = True
            Prof_mtu = 1492
            Prof_window = 69696
        ElseIf internet_speed = 5 Then
            Prof_default_ttl = True
            Prof_mtu = 1492
            Prof_window = 92928
        ElseIf internet_speed = 6 Then
            Prof_default_ttl = True
            Prof_mtu = 1492
            Prof_window = 185856
        ElseIf internet_speed = 7 Then
            Prof_default_ttl = True
            Prof_mtu = 1492
            Prof_window = 371712
        ElseIf internet_speed = 8 Then
            Prof_default_ttl = False
            Prof_window = 11616
            Prof_mtu = 1492
        ElseIf internet_speed = 9 Then
            Prof_default_ttl = True
            Prof_window = 186880
            Prof_mtu = 1500
        End If
        ' A window over 64 KB needs window scaling.
        If Prof_window > 65535 Then Prof_window_scaling = True
        ' True writes a TTL of 64. False removes DefaultTTL so that no override is left;
        ' DeleteValue with False does not throw when the value is already absent.
        If Prof_default_ttl = True Then
            '+++++++++++++++++++++++Set default life span of TTL for an IP-based packet to 64 Ms (Hops) ++++++'
            Add_New_Item(Main.irnt(5), "64", 11)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "DefaultTTL", "64", RegistryValueKind.DWord)
        Else
            '-LOAD PROFILES INSTEAD ---
            Add_New_Item(Main.irnt(5), Main.irnt(14), 11)
            Using key As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", True)
                key.DeleteValue("DefaultTTL", False)
            End Using
        End If
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Set MTU on each interface ++++++'
        Add_New_Item(Main.irnt(6), Prof_mtu, 11)
        Try
            ' Writes MTU only to interface keys that hold more than one value. The inner Try has
            ' no Catch, so an error on one interface ends the whole loop through the outer Catch
            ' and the remaining interfaces keep their MTU. The Finally block still disposes the
            ' subkey first.
            Using key As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\services\Tcpip\Parameters\Interfaces", True)
                Dim subKey As Microsoft.Win32.RegistryKey
                For Each keyName As String In key.GetSubKeyNames()
                    subKey = My.Computer.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\" & keyName, True)
                    Try
                        If subKey.ValueCount > 1 Then subKey.SetValue("MTU", Prof_mtu, Microsoft.Win32.RegistryValueKind.DWord)
                    Finally
                        If subKey IsNot Nothing Then subKey.Dispose()
                    End Try
                Next
            End Using
        Catch
        End Try
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++TCP/IP Send more packets and RWIN optimization ++++++'
        Add_New_Item(Main.irnt(7), Prof_window, 11)
        ' Both window values receive the same number, for example 69696 for profile 4.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "GlobalMaxTcpWindowSize", Prof_window, RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "TcpWindowSize", Prof_window, RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++Window scaling & TimeStamps (Important for High Speed Networks) ++++++'
        If Prof_window_scaling = True Then
            Add_New_Item(Main.irnt(8), Main.states(2), 11)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "Tcp1323Opts", "3", RegistryValueKind.DWord)
        End If
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ PMTU Black Hole Detection ++++++'
        Add_New_Item(Main.irnt(16), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "EnablePMTUBHDetect", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Path MTU Discovery ++++++'
        Add_New_Item(Main.irnt(9), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "EnablePMTUDiscovery", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Enable Syn-Attack Protection ++++++'
        Add_New_Item(Main.irnt(10), Main.states(2), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "SynAttackProtect", "1", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Selective Acknowledgements ++++++'
        Add_New_Item(Main.irnt(11), Main.states(3), 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "SackOpts", "0", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Re-Transmit missing packets only twice ++++++'
        Add_New_Item(Main.irnt(12), "2", 11)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "TcpMaxDupAcks", "2", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "MaxUserPort", "65535", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "TcpTimedWaitDelay", "30", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Start Increase Number of connections to one host ( peer to peer apps) ++++++'
        Add_New_Item(Main.irnt(15), "8", 11)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings", "MaxConnectionsPerServer", "8", RegistryValueKind.DWord)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings", "MaxConnectionsPer1_0Server", "8", RegistryValueKind.DWord)
        ProgressBar2.PerformStep()
        '+++++++++++++++++++++++ Vista / 7 specific TCP settings ++++++'
        If Windows_Vista_7 Then
            Add_New_Item(Main.int7(1), Main.states(3), 11)
            Shell("netsh int tcp set global congestionprovider=ctcp", AppWinStyle.Hide, False)
            Add_New_Item(Main.int7(2), Main.states(4), 11)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "EnableWsd", "0", RegistryValueKind.DWord)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Add_New_Item(Main.int7(3), Main.states(3), 11)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "EnableDCA", "1", RegistryValueKind.DWord)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Add_New_Item(Main.int7(4), Main.states(3), 11)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "EnableTCPA", "1", RegistryValueKind.DWord)
        End If
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ProgressBar2.PerformStep()
    End Sub
#End Region

#Region " Defrag=>Boot defrag"
    ''' <summary>
    ''' Runs on the BW_Boot worker thread. Remove(2) keeps the drive letter and colon of the system
    ''' folder, so C:\Windows\system32 gives C:. Vista and later pass -v -r and older systems pass
    ''' -b. True makes the worker wait for defrag to exit, so RunWorkerCompleted fires only after it
    ''' has finished.
    ''' </summary>
    Private Sub Optimize_Boot_Files()
        Dim MyBoot = System.Environment.SystemDirectory.Remove(2)
        If Windows_Vista_7 = True Then
            Shell(System.Environment.SystemDirectory & "\Defrag.exe " & MyBoot & " -v -r", AppWinStyle.Hide, True)
        Else
            Shell(System.Environment.SystemDirectory & "\defrag.exe " & MyBoot & " -b", AppWinStyle.Hide, True)
        End If
    End Sub
#End Region

#Region " Optimize Registry"
    ''' <summary>
    ''' Runs on the BW_Registry worker. The caller starts ProgressBar2 at 1 with a maximum of the
    ''' hive count plus 1, and each hive adds one step, so with 5 hives the bar goes from 1 to 6.
    ''' </summary>
    Private Sub Optimize_Registry()
        Dim savedSize As Double
        Dim backupPath As String
        For Each hive As RegistryHive In RegistryHives
            Dim tempPath As String = hive.Path & TempFileExt
            Try
                savedSize = 0
                ' SaveKey writes a copy of the hive to the .tmp path and returns its size through
                ' savedSize. The hive is replaced only when that copy exists and is smaller. Each
                ' hive has its own Try, so one locked hive does not stop the rest. The .tmp files
                ' are deleted in OptDlg_Closing and the .bak files at the next OptDlg_Load.
                hive.SaveKey(tempPath, savedSize)
                If savedSize < hive.Size AndAlso File.Exists(tempPath) Then
                    backupPath = hive.Path & BackupFileExt
                    Try
                        Total_Reduced += Int(hive.Size - savedSize)
                        If savedSize < hive.Size Then hive.ReplaceKey(tempPath, backupPath)
                    Catch
                    End Try
                End If
            Catch : End Try
            Application.DoEvents()
            ' Both progress calls go through Invoke because this loop runs off the UI thread.
            ProgressBar2.Invoke(New MethodInvoker(AddressOf ProgressBar2.Refresh))
            ProgressBar2.Invoke(New MethodInvoker(AddressOf ProgressBar2.PerformStep))
        Next
        ' Bytes become whole KB at the end. A hive of 10,485,760 bytes saved at 9,437,184 adds
        ' 1,048,576, which is reported as 1024 KB.
        Total_Reduced = Int(Total_Reduced / 1024)
    End Sub

#End Region

#Region " Firefox special opt"
    ''' <summary>
    ''' Searches every subfolder of the profiles folder under APPDATA for prefs.js, and in each
    ''' folder found replaces user.js with the text of the fastfast resource. An exception during
    ''' the search or a write ends the whole stage through the outer Catch.
    ''' </summary>
    Private Sub Optimize_Firefox()
        Dim FirefoxPath As String = Environment.GetEnvironmentVariable("APPDATA") & "\Mozilla\Firefox\Profiles"
        Dim profile_path As String
        Try
            If My.Computer.FileSystem.DirectoryExists(FirefoxPath) Then
                For Each foundFile As String In My.Computer.FileSystem.GetFiles(FirefoxPath, FileIO.SearchOption.SearchAllSubDirectories, "prefs.js")
                    ' Taking out the file name leaves the folder path with its trailing backslash,
                    ' so user.js is written next to prefs.js.
                    profile_path = foundFile.Replace("prefs.js", "")
                    Try
                        ' The delete has its own Try so that a missing user.js is ignored;
                        ' WriteAllText with False overwrites the file in any case.
                        File.Delete(profile_path & "user.js")
                    Catch
                    End Try
                    My.Computer.FileSystem.WriteAllText(profile_path & "user.js", My.Resources.fastfast, False)
                Next
            End If
        Catch
        End Try
    End Sub
#End Region

#Region " Clean Temp Files"
    ''' <summary>
    ''' Deletes only the files directly inside the Windows Temp folder and the user's temp folder.
    ''' Subfolders are left alone because GetFiles is called without a search option. Files in use
    ''' fail to delete and are passed over by the per-file Catch.
    ''' </summary>
    Private Sub Clean_Temporary_Files()
        Dim total1, total2, mySize As Long
        If My.Computer.FileSystem.DirectoryExists(Environment.GetEnvironmentVariable("windir") & "\Temp") Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Environment.GetEnvironmentVariable("windir") & "\Temp")
                Try
                    mySize = My.Computer.FileSystem.GetFileInfo(foundFile).Length
                    ' A zero-byte file is counted as one byte so that it still adds to the total.
                    If mySize = 0 Then mySize = 1
                    total1 += mySize
                    File.Delete(foundFile)
                Catch
                End Try
            Next
        End If
        If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.Temp) Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(My.Computer.FileSystem.SpecialDirectories.Temp)
                Try
                    mySize = My.Computer.FileSystem.GetFileInfo(foundFile).Length
                    If mySize = 0 Then mySize = 1
                    total2 += mySize
                    File.Delete(foundFile)
                Catch
                End Try
            Next
        End If
        ' Each folder's total is floored to KB separately, so 1536 and 2047 bytes give 1 + 1 = 2
        ' KB.
        TotalKBCleaned = Int(total1 / 1024) + Int(total2 / 1024)
    End Sub
#End Region

#Region " register and search Manager"
    '''''''' optimization form load item

    Private Sub OptDlg_Load() Handles MyBase.Load
        If opt_done Then
            MsgBox(Main.dlgs(1), MsgBoxStyle.Critical, "Gartalin Ultimate Booster")
            Me.Close()
            Exit Sub
        End If
        Me.Cursor = Cursors.AppStarting
        ' Privileges come first and the hive list after them. Leftover .bak files from an earlier
        ' run are removed before anything new is written.
        Get_Privileges()
        RegistryHives = RegistryHive.GetRegistryHives
        Try
            CleanBackupFiles()
        Catch : End Try
        KryptonListBox1.Items.Clear()
        Load_Main_Options()
        Optimization_Time = 0
        ' Stages becomes ProgressBar1's maximum: 15, less one for each optional stage that will
        ' not run. With every option on it stays 15; turning off temp cleaning and the browser
        ' profiles gives 13.
        Dim Stages As Integer = 15
        If boot_defrag = 0 Then Stages -= 1
        If clean_tmp = 0 Then Stages -= 1
        If firefox_opt = 0 Then Stages -= 1
        If internet_speed = 10 Or internet_speed = -1 Then Stages -= 1
        If services_option = 3 Or services_option = -1 Then Stages -= 1
        If reg_opt = 0 Then Stages -= 1
        If Windows_Vista_7 Then Stages -= 1
        ' The bar starts at 1, not 0, which Apply_Registry_Tweaks counts on when it adds its
        ' steps.
        ProgressBar1.Value = 1
        ProgressBar1.Maximum = Stages
        ProgressBar1.Refresh()
    End Sub

    '--- Loading user selected cleaning options
    Private Sub Load_Main_Options()
        '---- Internet speed and services
        internet_speed = Main.KryptonComboBox1.SelectedIndex
        ' SelectedIndex is -1 when nothing is picked, and both later checks treat -1 as "skip".
        services_option = Main.KryptonComboBox2.SelectedIndex
        '---- Loading Temp cleaning
        If Main.KryptonCheckBox1.Checked Then
            clean_tmp = -1
        Else
            clean_tmp = 0
        End If
        '----Boot defrag
        If Main.KryptonCheckBox2.Checked Then
            boot_defrag = -1
        Else
            boot_defrag = 0
        End If
        '----Registry Opt
        If Main.KryptonCheckBox3.Checked Then
            reg_opt = -1
        Else
            reg_opt = 0
        End If
        '----firefox_opt
        If Main.KryptonCheckBox5.Checked Then
            firefox_opt = -1
        Else
            firefox_opt = 0
        End If
        '-------- default helper data-----
        worker_titles(1) = Main.misct(7)
        ' These titles are printed by the workers, so they have to be loaded before either worker
        ' starts.
        worker_titles(2) = Main.misct(8)
    End Sub

#End Region

#Region " Cleanups"
    ''' <summary>
    ''' Deletes the hive .tmp files that Optimize_Registry may leave and asks both workers to
    ''' cancel. Any exception from CancelAsync, such as one from a worker that does not allow
    ''' cancellation, is swallowed.
    ''' </summary>
    Private Sub OptDlg_Closing() Handles Me.FormClosing
        Try
            CleanTempFiles()
        Catch
        End Try
        Try
            BW_Boot.CancelAsync()
            BW_Registry.CancelAsync()
        Catch : End Try
    End Sub
#End Region

#Region " This is the visual form EVENTS"
    ''' <summary>
    ''' The timer starts before anything else, so the reported time includes the optional backup.
    ''' With the backup box ticked, the tweaks wait for BW_RB_End; otherwise they run at once on the
    ''' UI thread.
    ''' </summary>
    Private Sub OptDlg_Shown() Handles MyBase.Shown
        ''' --- Starting the operation ---'
        Timer1.Start()
        '---------- registry backup ------------'
        If Main.KryptonCheckBox4.Checked Then
            Add_New_Title(Main.misct(1), 25)
            ProgressBar2.Style = ProgressBarStyle.Marquee
            BW_RB.RunWorkerAsync()
        Else
            Apply_Registry_Tweaks()
        End If
    End Sub

    ''' <summary>
    ''' Writes one line per list item, ShortText then LongText, into a file under Reports named from
    ''' today's date in dd-MM-yyyy form. The writer does not append, so a second run on the same day
    ''' replaces that day's report, and blank separator rows become lines holding a single space.
    ''' </summary>
    Private Sub Write_Report()
        Try
            If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Reports") Then
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Reports")
            End If
        Catch
        End Try
        Dim savepath As String = Application.StartupPath & "\Reports\" & Date.Today.ToString("dd-MM-yyyy") & ".txt"
        Using sw As New StreamWriter(savepath, False)
            For Each lstitm As ComponentFactory.Krypton.Toolkit.KryptonListItem In KryptonListBox1.Items
                sw.WriteLine(lstitm.ShortText & " " & lstitm.LongText)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Counts ticks only; the interval is set on the timer itself. Optimize_End prints the count
    ''' with Main.misct(15) as its unit.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Optimization_Time = Optimization_Time + 1
    End Sub

#End Region

#Region " Start Applying Ultimate Registry Tweaks"
    ''' <summary>
    ''' Runs every stage on the UI thread in a fixed order, with detection first because later
    ''' stages read what it stores. Before each stage, ProgressBar2 is reset and given that stage's
    ''' step count. ProgressBar1 takes eight unconditional steps here plus one for each optional
    ''' stage that runs, so starting from 1 it reaches 15 when all six optional stages run.
    ''' </summary>
    Private Sub Apply_Registry_Tweaks()

        Me.Cursor = Cursors.AppStarting

        '-------------------- This section apply tweaks to windows registry ------------------------'
        Add_New_Title(Main.misct(2), 26)
        ProgressBar1.PerformStep()
        Application.DoEvents()
        ProgressBar2.Value = 0
        ProgressBar2.Maximum = 6
        Detect_System_Settings_Engine()
        Application.DoEvents()
        ProgressBar1.PerformStep()
        Add_New_Title(Main.misct(3), 10)
        ProgressBar1.PerformStep()
        Application.DoEvents()
        ProgressBar2.Value = 0
        ProgressBar2.Maximum = 5
        Apply_Cpu_Tweaks()
        ProgressBar1.PerformStep()
        Application.DoEvents()
        ProgressBar2.Value = 0
        ProgressBar2.Maximum = 9
        Apply_Kernel_Tweaks()
        ProgressBar1.PerformStep()
        Application.DoEvents()
        ProgressBar2.Value = 0
        ProgressBar2.Maximum = 4
        Apply_StartUp_Shutdown_Tweaks()
        ProgressBar1.PerformStep()
        Application.DoEvents()
        ProgressBar2.Value = 0
        ProgressBar2.Maximum = 5
        Apply_Shutdown_Tweaks()
        ProgressBar1.PerformStep()
        Application.DoEvents()
        ProgressBar2.Value = 0
        ProgressBar2.Maximum = 20
        Apply_Windows_Tweaks()
        ProgressBar1.PerformStep()
        Application.DoEvents()
        '------ Applying internet tweaks if specified by USER --'
        If internet_speed <> 10 And internet_speed <> -1 Then
            ProgressBar2.Value = 0
            ProgressBar2.Maximum = 14
            Apply_Internet_Tweaks()
            ProgressBar1.PerformStep()
            Application.DoEvents()
        End If

        ''' ------ Optimize services in case if specified by USER ---'
        '''' This option can be run prior to all others')
        ''' also it doesn't require a combined value as the options are directly synchronized
        If services_option <> 3 And services_option <> -1 Then
            Optimize_Services()
            ProgressBar1.PerformStep()
            Application.DoEvents()
        End If

        '---------------------------- This one is the last tweaks -----------------------------'
        ProgressBar2.Style = ProgressBarStyle.Marquee
        ProgressBar2.Refresh()
        Me.Cursor = Cursors.WaitCursor ' Now changing the cursor to wait to indicate operation is still going
        ' Temp cleaning and browser profiles run here and block the UI thread; only boot defrag
        ' and hive compaction are handed to workers.
        If clean_tmp = -1 Then
            Add_New_Title(Main.misct(4), 19)
            Clean_Temporary_Files()
            ProgressBar1.PerformStep()
            Application.DoEvents()
            Add_New_Item(Main.misct(5), TotalKBCleaned & " KB", 11)
        End If
        '---------------------------- This one is the Firefox hidden settings special : -----------------------------'
        If firefox_opt = -1 Then
            Add_New_Title(Main.misct(6), 20)
            Optimize_Firefox()
            ProgressBar1.PerformStep()
            Application.DoEvents()
            Add_New_Item(Main.states(4), "", 11)
        End If
        '-- Running optimization process for boot files if specified by user---'
        If boot_defrag = -1 Then

            ''' -----start workers---------
            BW_Boot.RunWorkerAsync()
            ' When both long tasks are chosen, the method returns here and BW_Boot_End starts the
            ' registry worker later, so the two never run at the same time. With boot defrag
            ' alone, the Else below skips Optimize_End because boot_defrag is -1, and BW_Boot_End
            ' calls it instead.
            If reg_opt = -1 Then Exit Sub
        End If
        '-- Running optimization process for registry if specified by user---'
        If reg_opt = -1 Then
            ProgressBar2.Style = ProgressBarStyle.Continuous
            Application.DoEvents()
            ProgressBar2.Refresh()
            ProgressBar2.Value = 1
            ProgressBar2.Maximum = RegistryHives.Length + 1
            Application.DoEvents()
            ProgressBar2.Refresh()
            ' ProgressBar1's step for this stage is taken as soon as the worker starts, not when
            ' it finishes.
            BW_Registry.RunWorkerAsync()
            ProgressBar1.PerformStep()
            Application.DoEvents()
        Else
            '-- Now optimization is done and this is the END OF IT ----'
            If boot_defrag = 0 And reg_opt = 0 Then Optimize_End()
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. Add_New_Title moves itself to the UI thread, and
    ''' Optimize_Boot_Files blocks this worker until defrag exits.
    ''' </summary>
    Private Sub BW_Boot_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW_Boot.DoWork
        Add_New_Title(worker_titles(1), 21)
        Optimize_Boot_Files()
    End Sub

    ''' <summary>
    ''' Raised on the UI thread once defrag has ended. It counts the boot stage on ProgressBar1 and
    ''' then either starts the registry worker, whose completion calls Optimize_End, or ends the run
    ''' itself.
    ''' </summary>
    Private Sub BW_Boot_End(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_Boot.RunWorkerCompleted
        ProgressBar1.PerformStep()
        Application.DoEvents()
        Add_New_Item(Main.states(4), "", 11)
        '-- Running optimization process for registry if specified by user---'
        If reg_opt = -1 Then
            ProgressBar2.Style = ProgressBarStyle.Continuous
            Application.DoEvents()
            ProgressBar2.Refresh()
            ProgressBar2.Value = 1
            ProgressBar2.Maximum = RegistryHives.Length + 1
            Application.DoEvents()
            ProgressBar2.Refresh()
            BW_Registry.RunWorkerAsync()
            ProgressBar1.PerformStep()
            Application.DoEvents()
        Else
            Optimize_End()
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread. The list and progress bar calls made here and in Optimize_Registry
    ''' are carried out on the UI thread through Invoke.
    ''' </summary>
    Private Sub BW_Registry_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW_Registry.DoWork
        Add_New_Title(worker_titles(2), 22)
        Optimize_Registry()
    End Sub

    ''' <summary>
    ''' Total_Reduced is already in KB here, because Optimize_Registry divides it by 1024 before it
    ''' returns.
    ''' </summary>
    Private Sub BW_Reg_End(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_Registry.RunWorkerCompleted
        Add_New_Item(Main.misct(9), Total_Reduced & " KB", 11)
        Optimize_End()
    End Sub

    ''' <summary>
    ''' Sets both bars to full, whatever steps were taken, then stops the timer, adds the summary
    ''' lines and writes the report. A report failure is swallowed so that the restart prompt still
    ''' appears, and opt_done is set only after the prompt closes.
    ''' </summary>
    Private Sub Optimize_End()
        Me.Cursor = Cursors.Arrow
        ProgressBar2.Style = ProgressBarStyle.Continuous
        ProgressBar1.Value = ProgressBar1.Maximum
        ProgressBar2.Value = ProgressBar2.Maximum
        Application.DoEvents()
        '-----########################################')---- end of tweaking
        Timer1.Stop()
        Add_New_Title(Main.misct(10), 24)
        Add_New_Item(Main.misct(11), Optimization_Time & " " & Main.misct(15), 23)
        Try
            Write_Report()
        Catch
        End Try
        ' OK starts an immediate restart without waiting for it, then stores a RunOnce entry that
        ' starts the program with -optok at the next logon. Cancel does neither.
        If KryptonMessageBox.Show(Main.misct(12), "Gartalin Ultimate Booster", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            Shell(System.Environment.SystemDirectory & "\shutdown.exe -r -t 0", AppWinStyle.Hide, False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\RunOnce", "MzUltimateBooster", Application.StartupPath & "\MzUltimateBooster.exe -optok")
        End If
        opt_done = True
    End Sub
#End Region

#Region "Registry backup before optimization"
    ''' <summary>
    ''' Runs the backup executable from the startup folder with -b, hidden, and waits for it to
    ''' exit, so the tweaks begin only after the backup has finished.
    ''' </summary>
    Private Sub BW_RB_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW_RB.DoWork
        Shell(IO.Path.Combine(Application.StartupPath, "MzRegistryBackup.exe") & " -b", AppWinStyle.Hide, True)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It restores the continuous bar that the marquee replaced and then
    ''' starts the tweak sequence.
    ''' </summary>
    Private Sub BW_RB_End(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_RB.RunWorkerCompleted
        Add_New_Title(Main.misct(13), 11)
        ProgressBar2.Style = ProgressBarStyle.Continuous
        Apply_Registry_Tweaks()
    End Sub


#End Region

End Class
