<Collection("Program")>
Public Class FirewallTests
    Implements IDisposable

    Private ReadOnly run As New Session()

    Private Function Rule(name As String) As String
        Return Path.Combine(run.State, "firewall", name)
    End Function

    <Fact>
    Public Sub AddFirewallRule_AddsBlockRule_WithQuotesRemovedFromName()
        run.Service("wIP2Ban") = "Running"
        Dim form = run.Show()
        form.AddFirewallRule("198.51.100.7", "IP2Ban_198.51.100.7_638000000000000000")
        form.AddFirewallRule("198.51.100.8", "ab""c d")
        Assert.Equal({"IP2Ban_198.51.100.7_638000000000000000", "abc d"}, Directory.GetFiles(Path.Combine(run.State, "firewall")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal))
        Assert.Equal("198.51.100.7", File.ReadAllText(Rule("IP2Ban_198.51.100.7_638000000000000000")).Trim())
    End Sub

    <Fact>
    Public Sub DeleteButton_RemovesOnlyIP2BanRules_AndRestartsService()
        run.Service("wIP2Ban") = "Stopped"
        Dim ticks = Now.Ticks
        For Each name In {"IP2Ban_198.51.100.7_" & ticks, "IP2Ban_203.0.113.9_" & ticks, "Remotedesktop"}
            File.WriteAllText(Rule(name), "")
        Next
        Dim form = run.Show()
        form.Button_firewalleintraege_loeschen.PerformClick()
        Assert.Equal({"Remotedesktop"}, Directory.GetFiles(Path.Combine(run.State, "firewall")).Select(AddressOf Path.GetFileName))
        Assert.Contains("Firewallregel: IP2Ban_198.51.100.7_" & ticks & " wurde entfernt.", form.TextBox_log.Text)
        Assert.Contains("Firewallregel: IP2Ban_203.0.113.9_" & ticks & " wurde entfernt.", form.TextBox_log.Text)
        Assert.Equal("Running", run.Service("wIP2Ban"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        run.Dispose()
    End Sub
End Class
