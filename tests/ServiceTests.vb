''' <summary>
''' Tests the service status label, the start and stop buttons and the install menu item, reading
''' and setting the service's state through Session.Service. Session answers every dialog with
''' Answer and keeps its text in Messages, so the tests can check what was asked.
''' </summary>
<Collection("Program")>
Public Class ServiceTests
    Inherits Session

    <Fact>
    Public Sub Status_FollowsTheService()
        Service("wIP2Ban") = "Running"
        Dim form = Show()
        ' A 1 ms timer makes the label follow the service file almost at once while Wait pumps
        ' events.
        form.Timer1.Interval = 1
        Assert.True(Session.Wait(Function() form.Label9.Text = "Dienst läuft."))
        Assert.Equal(Color.Green, form.Label9.ForeColor)
        Service("wIP2Ban") = "Stopped"
        Assert.True(Session.Wait(Function() form.Label9.Text = "Dienst läuft nicht!"))
        Assert.Equal(Color.Red, form.Label9.ForeColor)
    End Sub

    <Fact>
    Public Sub MissingService_AnsweredYes_RunsInstaller()
        ' No service file is written here, so the form asks whether to create the service; Yes
        ' runs the installer, which registers it as Stopped.
        Answer = DialogResult.Yes
        Show()
        Assert.True(Session.Wait(Function() Service("wIP2Ban") = "Stopped"))
        Assert.Contains("Der Windowsdienst wIP2Ban existiert nicht. Soll er erstellt werden?", Messages)
    End Sub

    <Fact>
    Public Sub Restart_StartsStoppedService_AndWaitsForSlowStop()
        Service("wIP2Ban") = "Stopped"
        Dim form = Show()
        form.Button2.PerformClick()
        Assert.Equal("Running", Service("wIP2Ban"))
        ' Stopping now stays StopPending for 1500 ms, and Start throws unless the service is
        ' Stopped, so Running after the second click shows the restart waited for the stop.
        Environment.SetEnvironmentVariable("WIP2BAN_STUB_STOP_MS", "1500")
        form.Button2.PerformClick()
        Assert.Equal("Running", Service("wIP2Ban"))
        Assert.Equal({"Der Dienst wurde gestartet.", "Der Dienst wurde gestartet."}, Messages)
    End Sub

    <Fact>
    Public Sub Stop_StopsRunningService_AndFailsOnStoppedOne()
        Service("wIP2Ban") = "Running"
        Dim form = Show()
        form.Button3.PerformClick()
        Assert.Equal("Stopped", Service("wIP2Ban"))
        Assert.True(form.dienst_beendet)
        ' The second click finds the service already Stopped, so it must fail and clear the flag.
        form.Button3.PerformClick()
        Assert.False(form.dienst_beendet)
        Assert.Equal({"Der Dienst wurde beendet.", "Der Dienst konnte nicht beendet werden."}, Messages)
    End Sub

    <Fact>
    Public Sub InstallMenu_RunsInstaller()
        Service("wIP2Ban") = "Running"
        Show().DienstInstallierendeinstallierenToolStripMenuItem.PerformClick()
        ' The installer removes a service that is already registered, so the file disappears and
        ' Service gives Nothing.
        Assert.True(Session.Wait(Function() Service("wIP2Ban") Is Nothing))
    End Sub
End Class
