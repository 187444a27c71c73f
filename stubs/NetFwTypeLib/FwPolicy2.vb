' Stand-in for the Windows firewall's policy object, which wIP2Ban creates with CreateObject("HNetCfg.FwPolicy2"):
' its rules are those that the netsh stand-in keeps, the files firewall/<name> in the state folder (WIP2BAN_STUB_STATE,
' else wip2ban-stubs in the temporary folder).
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("HNetCfg.FwPolicy2")>
Public Class FwPolicy2
    Implements INetFwPolicy2

    Public ReadOnly Property Rules As INetFwRules Implements INetFwPolicy2.Rules
        Get
            Dim state As String = Environment.GetEnvironmentVariable("WIP2BAN_STUB_STATE")
            If String.IsNullOrEmpty(state) Then state = Path.Combine(Path.GetTempPath(), "wip2ban-stubs")
            Dim folder As String = Path.Combine(state, "firewall")
            Dim found As New FwRules()
            If Directory.Exists(folder) Then found.AddRange(Directory.GetFiles(folder).Select(Function(f) New FwRule With {.Name = Path.GetFileName(f)}))
            Return found
        End Get
    End Property
End Class

Public Class FwRules
    Inherits List(Of FwRule)
    Implements INetFwRules
End Class

Public Class FwRule
    Implements INetFwRule

    Public Property Name As String Implements INetFwRule.Name
End Class
