' Stand-in for the Windows service manager (System.ServiceProcess), loaded in place of Mono's through MONO_PATH:
' only what wIP2Ban calls. Each service is a file services/<name> holding Running, StopPending or Stopped in the
' state folder, named by WIP2BAN_STUB_STATE, else wip2ban-stubs in the temporary folder.
Imports System.IO

Public Enum ServiceControllerStatus
    Stopped = 1
    StopPending = 3
    Running = 4
End Enum

Public Class ServiceController
    Public Sub New(name As String)
        ServiceName = name
    End Sub

    Public ReadOnly Property ServiceName As String

    Private Shared Function Folder() As String
        Dim state As String = Environment.GetEnvironmentVariable("WIP2BAN_STUB_STATE")
        If String.IsNullOrEmpty(state) Then state = Path.Combine(Path.GetTempPath(), "wip2ban-stubs")
        Return Path.Combine(state, "services")
    End Function

    Public Shared Function GetServices() As ServiceController()
        If Not Directory.Exists(Folder()) Then Return New ServiceController() {}
        Return Directory.GetFiles(Folder()).Select(Function(f) New ServiceController(Path.GetFileName(f))).ToArray()
    End Function

    ' The service's file; names are compared without case, as Windows does.
    Private Function StateFile() As String
        Dim found = GetServices().FirstOrDefault(Function(s) String.Equals(s.ServiceName, ServiceName, StringComparison.OrdinalIgnoreCase))
        If found Is Nothing Then Throw New InvalidOperationException("Service " & ServiceName & " was not found on computer '.'.")
        Return Path.Combine(Folder(), found.ServiceName)
    End Function

    Public ReadOnly Property Status As ServiceControllerStatus
        Get
            Return [Enum].Parse(GetType(ServiceControllerStatus), File.ReadAllText(StateFile()).Trim())
        End Get
    End Property

    ' As on Windows, a service that still runs or is stopping cannot be started.
    Public Sub Start()
        If Status <> ServiceControllerStatus.Stopped Then Throw New InvalidOperationException("Cannot start service " & ServiceName & " on computer '.'.")
        File.WriteAllText(StateFile(), "Running")
    End Sub

    ' The service is StopPending until it has stopped, after the milliseconds in WIP2BAN_STUB_STOP_MS (none if unset).
    Public Sub [Stop]()
        Dim file As String = StateFile()
        IO.File.WriteAllText(file, "StopPending")
        Dim delay As Integer = Val(Environment.GetEnvironmentVariable("WIP2BAN_STUB_STOP_MS"))
        Call New Threading.Thread(
            Sub()
                Threading.Thread.Sleep(delay)
                Try
                    IO.File.WriteAllText(file, "Stopped")
                Catch ex As IOException ' the state folder is gone
                End Try
            End Sub) With {.IsBackground = True}.Start()
    End Sub

    Public Sub WaitForStatus(desiredStatus As ServiceControllerStatus)
        Do Until Status = desiredStatus
            Threading.Thread.Sleep(250)
        Loop
    End Sub
End Class
