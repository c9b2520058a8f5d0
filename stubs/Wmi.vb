' Stand-in for WMI, compiled into the program only where Windows is missing (there is no COM
' and no "winmgmts:" moniker here). GetObject hands back a service whose ExecQuery answers the
' two queries that the program makes from what this machine reports: the processor caches from
' the kernel's sysfs entries, the display from the screen and the X server.
Imports System.IO
Imports System.Runtime.InteropServices

Public Module Wmi

    Public Function GetObject(ByVal pathName As String) As Object
        Return New WmiService
    End Function

End Module

Public Class WmiService

    Public Function ExecQuery(ByVal query As String) As Object
        Select Case query
            Case "Select * from Win32_Processor"
                Return Processors()
            Case "Select * from Win32_DisplayConfiguration"
                Return {New DisplayConfiguration}
        End Select
        Throw New NotSupportedException(query)
    End Function

    ''' <summary>One entry per processor package, its caches in KB counted once each.</summary>
    Private Shared Function Processors() As List(Of Processor)
        Dim packages As New SortedDictionary(Of String, Processor)
        Dim counted As New HashSet(Of String)
        For Each cpu As String In Directory.GetDirectories("/sys/devices/system/cpu", "cpu*")
            If Not Directory.Exists(cpu & "/cache") Then Continue For
            Dim package As String = File.ReadAllText(cpu & "/topology/physical_package_id").Trim
            If Not packages.ContainsKey(package) Then packages(package) = New Processor
            For Each cache As String In Directory.GetDirectories(cpu & "/cache", "index*")
                Dim level As String = File.ReadAllText(cache & "/level").Trim
                If Not counted.Add(package & "/" & level & "/" & File.ReadAllText(cache & "/shared_cpu_list").Trim) Then Continue For
                Dim size As Integer = CInt(File.ReadAllText(cache & "/size").Trim.TrimEnd("K"c))
                If level = "2" Then packages(package).L2CacheSize += size
                If level = "3" Then packages(package).L3CacheSize += size
            Next
        Next
        Return New List(Of Processor)(packages.Values)
    End Function

End Class

Public Class Processor
    Public Property L2CacheSize As Integer
    Public Property L3CacheSize As Integer
End Class

Public Class DisplayConfiguration

    <DllImport("libX11")>
    Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")>
    Private Shared Function XServerVendor(ByVal display As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")>
    Private Shared Function XVendorRelease(ByVal display As IntPtr) As Integer
    End Function
    <DllImport("libX11")>
    Private Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    Public ReadOnly Property DeviceName As String = Screen.PrimaryScreen.DeviceName
    Public ReadOnly Property DriverVersion As String

    Public Sub New()
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        If display = IntPtr.Zero Then Exit Sub
        DriverVersion = Marshal.PtrToStringAnsi(XServerVendor(display)) & " " & XVendorRelease(display)
        XCloseDisplay(display)
    End Sub

End Class
