Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' The access token of a process, through which its privileges are enabled.
''' </summary>
Public Class ProcessToken

    ''' <summary>
    ''' Native layout of TOKEN_PRIVILEGES with exactly one LUID_AND_ATTRIBUTES entry inlined: the
    ''' 64-bit LUID is split into its low and high halves, in that order, so PrivilegeCount must
    ''' stay 1.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As Integer
        Public LuidLowPart As Integer
        Public LuidHighPart As Integer
        Public Attributes As SePrivilegeAction
    End Structure

    ''' <summary>
    ''' SetLastError lets the parameterless Win32Exception constructors below pick up the failing
    ''' call's error code.
    ''' </summary>
    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function OpenProcessToken(ByVal processHandle As IntPtr, ByVal desiredAccess As TokenAccessRight, ByRef tokenHandle As IntPtr) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="LookupPrivilegeValueW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function LookupPrivilegeValue(ByVal systemName As String, ByVal name As String, ByRef luid As Long) As Boolean
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function AdjustTokenPrivileges(ByVal tokenHandle As IntPtr, ByVal disableAllPrivileges As Boolean, ByRef newState As TOKEN_PRIVILEGES, ByVal bufferLength As Integer, ByVal previousState As IntPtr, ByVal returnLength As IntPtr) As Boolean
    End Function

    Private ReadOnly handle As IntPtr

    Private Sub New(ByVal handle As IntPtr)
        Me.handle = handle
    End Sub

    Public Shared Function GetFromCurrentProcess() As ProcessToken
        Dim handle As IntPtr
        ' AdjustTokenPrivileges needs the adjust right on this handle; if the open fails, the
        ' exception carries the system's error code.
        If Not OpenProcessToken(Process.GetCurrentProcess.Handle, TokenAccessRight.ADJUST_PRIVILEGES Or TokenAccessRight.QUERY, handle) Then Throw New Win32Exception()
        Return New ProcessToken(handle)
    End Function

    ''' <summary>
    ''' Enables the named privilege (such as "SeBackupPrivilege") in the token, and throws when
    ''' the token does not hold it: AdjustTokenPrivileges then succeeds but reports
    ''' ERROR_NOT_ALL_ASSIGNED.
    ''' </summary>
    Public Sub Enable(ByVal privilege As String)
        Dim luid As Long
        ' A null system name looks the privilege up on the local machine; an unknown privilege
        ' name makes the lookup fail and throw.
        If Not LookupPrivilegeValue(Nothing, privilege, luid) Then Throw New Win32Exception()
        ' The LUID is split into its two 32-bit halves: for example &H100000011 gives a low part
        ' of 17 (&H11) and a high part of 1.
        Dim state As New TOKEN_PRIVILEGES With {.PrivilegeCount = 1, .LuidLowPart = CInt(luid And &HFFFFFFFFL), .LuidHighPart = CInt(luid >> 32), .Attributes = SePrivilegeAction.Enabled}
        ' No previous state is asked for, so the buffer length is 0 and both output pointers are
        ' null.
        If Not AdjustTokenPrivileges(handle, False, state, 0, IntPtr.Zero, IntPtr.Zero) Then Throw New Win32Exception()
        ' Read at once, before any other call can overwrite it; a full success leaves 0 here.
        Dim lastError As Integer = Marshal.GetLastWin32Error()
        If lastError <> 0 Then Throw New Win32Exception(lastError)
    End Sub

End Class
