' Stand-in for the Windows service manager, compiled into the program only where Windows is
' missing (Mono's ServiceController is not implemented on Linux). As Windows keeps them, a
' service is the key HKLM\SYSTEM\CurrentControlSet\Services\<name>, with its DisplayName; the
' sc stand-in changes its Start value.
Imports Microsoft.Win32

Namespace ServiceProcess

    ''' <summary>A service's state, with Windows' value.</summary>
    Public Enum ServiceControllerStatus
        Running = 4
    End Enum

    Public Class ServiceController
        Implements IDisposable

        Private ReadOnly name As String

        Public Sub New(ByVal name As String)
            Me.name = name
        End Sub

        ''' <summary>Throws, as Windows does, for a service that is not there.</summary>
        Public ReadOnly Property DisplayName As String
            Get
                Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & name)
                    If key Is Nothing Then Throw New InvalidOperationException("Service " & name & " was not found on computer '.'.")
                    Return CStr(key.GetValue("DisplayName", name))
                End Using
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
