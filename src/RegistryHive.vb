Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

''' <summary>
''' A registry hive that Windows loads from a file, as the hive list names it: the hive's key,
''' its file and that file's size.
''' </summary>
Public Class RegistryHive

    Private Shared ReadOnly HKEY_LOCAL_MACHINE As New IntPtr(&H80000002)
    Private Shared ReadOnly HKEY_USERS As New IntPtr(&H80000003)

    <DllImport("advapi32.dll", EntryPoint:="RegOpenKeyExW", CharSet:=CharSet.Unicode)>
    Private Shared Function RegOpenKeyEx(ByVal key As IntPtr, ByVal subKey As String, ByVal options As Integer, ByVal desired As KeyAccessRights, ByRef result As IntPtr) As Integer
    End Function

    <DllImport("advapi32.dll", EntryPoint:="RegSaveKeyW", CharSet:=CharSet.Unicode)>
    Private Shared Function RegSaveKey(ByVal key As IntPtr, ByVal file As String, ByVal securityAttributes As IntPtr) As Integer
    End Function

    <DllImport("advapi32.dll", EntryPoint:="RegReplaceKeyW", CharSet:=CharSet.Unicode)>
    Private Shared Function RegReplaceKey(ByVal key As IntPtr, ByVal subKey As String, ByVal newFile As String, ByVal oldFile As String) As Integer
    End Function

    <DllImport("advapi32.dll")>
    Private Shared Function RegCloseKey(ByVal key As IntPtr) As Integer
    End Function

    Private ReadOnly rootKey As IntPtr
    Private ReadOnly subKey As String

    ''' <summary>The hive's file, on the system drive.</summary>
    Public ReadOnly Property Path As String
    Public ReadOnly Property Size As Long

    ''' <summary>
    ''' The hives named in HKLM\SYSTEM\CurrentControlSet\Control\hivelist that have a file, for
    ''' example \REGISTRY\MACHINE\SYSTEM in \Device\HarddiskVolume1\Windows\System32\config\SYSTEM.
    ''' </summary>
    Public Shared Function GetRegistryHives() As RegistryHive()
        Dim hives As New List(Of RegistryHive)
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\hivelist")
            If key IsNot Nothing Then
                For Each name As String In key.GetValueNames()
                    Dim file As String = CStr(key.GetValue(name))
                    If file <> "" Then hives.Add(New RegistryHive(name, file))
                Next
            End If
        End Using
        Return hives.ToArray()
    End Function

    Private Sub New(ByVal keyName As String, ByVal file As String)
        ' "\REGISTRY\MACHINE\<key>" is under HKEY_LOCAL_MACHINE, "\REGISTRY\USER\<key>" under HKEY_USERS.
        Dim parts As String() = keyName.Split("\"c)
        rootKey = If(parts(2).ToUpperInvariant = "USER", HKEY_USERS, HKEY_LOCAL_MACHINE)
        subKey = String.Join("\", parts, 3, parts.Length - 3)
        Dim volume As Match = Regex.Match(file, "^\\Device\\HarddiskVolume\d+", RegexOptions.IgnoreCase)
        Path = If(volume.Success, Environment.GetEnvironmentVariable("SystemDrive") & file.Substring(volume.Length), file)
        If IO.File.Exists(Path) Then Size = New FileInfo(Path).Length
    End Sub

    ''' <summary>Writes a compacted copy of the hive to file and returns that copy's size.</summary>
    Public Sub SaveKey(ByVal file As String, ByRef savedSize As Double)
        Dim key As IntPtr
        Dim result As Integer = RegOpenKeyEx(rootKey, subKey, 0, KeyAccessRights.READ, key)
        If result <> 0 Then Throw New Win32Exception(result)
        Try
            result = RegSaveKey(key, file, IntPtr.Zero)
            If result <> 0 Then Throw New Win32Exception(result)
        Finally
            RegCloseKey(key)
        End Try
        savedSize = New FileInfo(file).Length
    End Sub

    ''' <summary>Puts newFile in the hive's place, keeping the hive's current file as backupFile.</summary>
    Public Sub ReplaceKey(ByVal newFile As String, ByVal backupFile As String)
        Dim result As Integer = RegReplaceKey(rootKey, subKey, newFile, backupFile)
        If result <> 0 Then Throw New Win32Exception(result)
    End Sub

End Class
