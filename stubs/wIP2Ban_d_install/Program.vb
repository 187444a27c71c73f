' Stand-in for the wIP2Ban service's installer: registers the service wIP2Ban as Stopped with the service-manager
' stand-in (services/<name> in WIP2BAN_STUB_STATE, else wip2ban-stubs in the temporary folder), or removes it
' when it is registered.
Imports System.IO

Module Program
    Sub Main()
        Dim state As String = Environment.GetEnvironmentVariable("WIP2BAN_STUB_STATE")
        If String.IsNullOrEmpty(state) Then state = Path.Combine(Path.GetTempPath(), "wip2ban-stubs")
        Dim services As String = Path.Combine(state, "services")
        Directory.CreateDirectory(services)
        Dim registered = Directory.GetFiles(services).FirstOrDefault(Function(f) String.Equals(Path.GetFileName(f), "wIP2Ban", StringComparison.OrdinalIgnoreCase))
        If registered Is Nothing Then
            File.WriteAllText(Path.Combine(services, "wIP2Ban"), "Stopped")
            Console.WriteLine("Der Dienst wIP2Ban wurde installiert.")
        Else
            File.Delete(registered)
            Console.WriteLine("Der Dienst wIP2Ban wurde deinstalliert.")
        End If
    End Sub
End Module
