''' <summary>
''' Tests the main window's start-up, parameter saving and log handling through files in wip2ban_d
''' beside the test program: para.txt, six lines alternating a label and a number, and the log
''' Debug.txt. Each test's constructor sets the service file before the form is shown, after Session
''' has deleted Debug.txt.
''' </summary>
<Collection("Program")>
Public Class MainWindowTests
    Inherits Session

    Public Sub New()
        ' With the service file present and Running, the form has no reason to ask about creating
        ' the service.
        Service("wIP2Ban") = "Running"
    End Sub

    Private Shared Sub WriteParameters(ParamArray values As String())
        File.WriteAllLines(Session.Data("para.txt"), values)
    End Sub

    <Fact>
    Public Sub Start_ShowsParametersAndLog()
        WriteParameters("Rückzeit", "7", "Fehlversuche", "4", "Sperrzeit", "20")
        File.WriteAllLines(Session.Data("Debug.txt"), {"erste Zeile", "zweite Zeile"})
        Dim form = Show()
        ' The three numbers come from the second, fourth and sixth lines of para.txt.
        Assert.Equal({7D, 4D, 20D}, {form.NumericUpDown1.Value, form.NumericUpDown2.Value, form.NumericUpDown3.Value})
        ' The empty last entry comes from the newline that WriteAllLines puts after the last line.
        Assert.Equal({"erste Zeile", "zweite Zeile", ""}, form.TextBox_log.Lines)
    End Sub

    <Fact>
    Public Sub Start_ShortParameterFileFallsBackToDefaults_AndCreatesDebugFile()
        WriteParameters("Rückzeit", "7", "Fehlversuche", "4")
        Dim form = Show()
        ' Four lines are too few, so all three values fall back to 5, 5 and 15, even the two that
        ' were present.
        Assert.Equal({5D, 5D, 15D}, {form.NumericUpDown1.Value, form.NumericUpDown2.Value, form.NumericUpDown3.Value})
        Assert.Contains("Die Parameterdatei enthält nicht genügend Zeilen.", Messages)
        Assert.True(File.Exists(Session.Data("Debug.txt")))
    End Sub

    <Fact>
    Public Sub SaveSettings_WritesSixLineLayout()
        Dim form = Show()
        form.NumericUpDown1.Value = 8
        form.NumericUpDown2.Value = 6
        form.NumericUpDown3.Value = 30
        form.Button1.PerformClick()
        Dim lines = File.ReadAllLines(Session.Data("para.txt"))
        Assert.Equal(6, lines.Length)
        ' Numbers sit at indices 1, 3 and 5, labels at the even indices.
        Assert.Equal({"8", "6", "30"}, {lines(1), lines(3), lines(5)})
        Assert.StartsWith("Sperrzeit", lines(4))
        Assert.Contains("Parameter gespeichert.", Messages)
    End Sub

    <Fact>
    Public Sub Log_AppendedLineAppears()
        Dim form = Show()
        File.AppendAllText(Session.Data("Debug.txt"), "gesperrt: 198.51.100.7" & vbCrLf)
        ' Lines appended after start-up must reach the text box; Wait pumps the window's events
        ' until they do.
        Assert.True(Session.Wait(Function() form.TextBox_log.Text.Contains("gesperrt: 198.51.100.7")))
    End Sub

    <Fact>
    Public Sub Log_OverFiveMiBIsArchived()
        Dim archive = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Log")
        ' Archives from earlier runs are removed so that Single finds only this test's file.
        If Directory.Exists(archive) Then Directory.Delete(archive, True)
        ' Each line is 1023 characters plus at least one newline byte, so 5121 lines give at least
        ' 5,243,904 bytes, one line more than 5 MiB (5,242,880).
        File.WriteAllLines(Session.Data("Debug.txt"), Enumerable.Repeat(New String("x"c, 1023), 5 * 1024 + 1))
        Dim form = Show()
        Dim archived = Directory.GetFiles(archive).Single()
        ' The archive's name is today's short date, three numbers joined by hyphens, and
        ' _IP2BanLog.txt.
        Assert.Matches("^" & Text.RegularExpressions.Regex.Escape(Now.ToShortDateString()) & "_\d+-\d+-\d+_IP2BanLog.txt$", Path.GetFileName(archived))
        Assert.Equal(5 * 1024 + 1, File.ReadAllLines(archived).Length)
        Assert.False(File.Exists(Session.Data("Debug.txt")))
        Assert.Equal("", form.TextBox_log.Text)
    End Sub
End Class
