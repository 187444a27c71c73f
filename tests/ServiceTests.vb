<Collection("Program")>
Public Class ServiceTests
    Implements IDisposable

    Private ReadOnly run As New Session()

    <Fact>
    Public Sub Status_FollowsTheService()
        run.Service("wIP2Ban") = "Running"
        Dim form = run.Show()
        form.Timer1.Interval = 1
        Assert.True(Session.Wait(Function() form.Label9.Text = "Dienst läuft."))
        Assert.Equal(Color.Green, form.Label9.ForeColor)
        run.Service("wIP2Ban") = "Stopped"
        Assert.True(Session.Wait(Function() form.Label9.Text = "Dienst läuft nicht!"))
        Assert.Equal(Color.Red, form.Label9.ForeColor)
    End Sub

    <Fact>
    Public Sub MissingService_AnsweredYes_RunsInstaller()
        run.Answer = DialogResult.Yes
        run.Show()
        Assert.True(Session.Wait(Function() run.Service("wIP2Ban") = "Stopped"))
        Assert.Contains("Der Windowsdienst wIP2Ban existiert nicht. Soll er erstellt werden?", run.Messages)
    End Sub

    <Fact>
    Public Sub Restart_StartsStoppedService()
        run.Service("wIP2Ban") = "Stopped"
        run.Show().Button2.PerformClick()
        Assert.Equal("Running", run.Service("wIP2Ban"))
        Assert.Contains("Der Dienst wurde gestartet.", run.Messages)
    End Sub

    <Fact>
    Public Sub Stop_StopsRunningService_AndFailsOnStoppedOne()
        run.Service("wIP2Ban") = "Running"
        Dim form = run.Show()
        form.Button3.PerformClick()
        Assert.Equal("Stopped", run.Service("wIP2Ban"))
        Assert.True(form.dienst_beendet)
        form.Button3.PerformClick()
        Assert.False(form.dienst_beendet)
        Assert.Equal({"Der Dienst wurde beendet.", "Der Dienst konnte nicht beendet werden."}, run.Messages)
    End Sub

    <Fact>
    Public Sub InstallMenu_RunsInstaller()
        run.Service("wIP2Ban") = "Running"
        run.Show().DienstInstallierendeinstallierenToolStripMenuItem.PerformClick()
        Assert.True(Session.Wait(Function() run.Service("wIP2Ban") Is Nothing))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        run.Dispose()
    End Sub
End Class
