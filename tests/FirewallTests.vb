''' <summary>
''' Tests how the main window adds and removes firewall rules, where each rule is a file named after
''' the rule under the session's State folder. Each test sets the wIP2Ban service file before
''' showing the form, and reads the folder's file names and contents afterwards.
''' </summary>
<Collection("Program")>
Public Class FirewallTests
    Inherits Session

    ''' <summary>
    ''' Path of the file for one rule; its text holds the rule's address, as the first test checks.
    ''' </summary>
    Private Function Rule(name As String) As String
        Return Path.Combine(State, "firewall", name)
    End Function

    <Fact>
    Public Sub AddFirewallRule_AddsBlockRule_WithQuotesRemovedFromName()
        Service("wIP2Ban") = "Running"
        Dim form = Show()
        form.AddFirewallRule("198.51.100.7", "IP2Ban_198.51.100.7_638000000000000000")
        ' In VB the literal is ab"c d, so the expected file "abc d" shows that the quote is
        ' dropped and the space is kept.
        form.AddFirewallRule("198.51.100.8", "ab""c d")
        ' An ordinal sort fixes the order independent of culture; uppercase "IP2Ban_…" sorts
        ' before "abc d".
        Assert.Equal({"IP2Ban_198.51.100.7_638000000000000000", "abc d"}, Directory.GetFiles(Path.Combine(State, "firewall")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal))
        Assert.Equal("198.51.100.7", File.ReadAllText(Rule("IP2Ban_198.51.100.7_638000000000000000")).Trim())
    End Sub

    <Fact>
    Public Sub DeleteButton_RemovesOnlyIP2BanRules_AndRestartsService()
        Service("wIP2Ban") = "Stopped"
        ' Both rule names share one tick value, so the expected log lines below can be built from
        ' it.
        Dim ticks = Now.Ticks
        ' "Remotedesktop" lacks the IP2Ban_ prefix and must survive the delete.
        For Each name In {"IP2Ban_198.51.100.7_" & ticks, "IP2Ban_203.0.113.9_" & ticks, "Remotedesktop"}
            File.WriteAllText(Rule(name), "")
        Next
        Dim form = Show()
        form.Button_firewalleintraege_loeschen.PerformClick()
        Assert.Equal({"Remotedesktop"}, Directory.GetFiles(Path.Combine(State, "firewall")).Select(AddressOf Path.GetFileName))
        Assert.Contains("Firewallregel: IP2Ban_198.51.100.7_" & ticks & " wurde entfernt.", form.TextBox_log.Text)
        Assert.Contains("Firewallregel: IP2Ban_203.0.113.9_" & ticks & " wurde entfernt.", form.TextBox_log.Text)
        ' The service was Stopped before the click, so Running here shows that the button also
        ' starts it.
        Assert.Equal("Running", Service("wIP2Ban"))
    End Sub
End Class
