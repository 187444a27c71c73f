' Provides a desktop control panel for a Windows service that blocks IP addresses with firewall
' rules. It keeps three numeric parameters in a text file in a subfolder beside the executable. It
' mirrors that folder's debug log into a text box and can start, stop or check the service. On
' load it makes sure the log exists, starts a file watcher on it and reads the parameters; each
' later write to the log reloads the whole file on the UI thread and archives it once it passes 5
' MB. Prefixed firewall rules are deleted through netsh before a service restart, and a timer
' polls the service state into a label.
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.ServiceProcess
Imports System.Text

Public Class Form1
    ''' <summary>
    ''' Declared WithEvents so fileWatcher_Changed is wired up, but it raises nothing until
    ''' InitializeWatcher sets its path, filter and EnableRaisingEvents.
    ''' </summary>
    Private WithEvents fileWatcher As New FileSystemWatcher()
    ''' <summary>
    ''' Used only by LoadLastEntriesFromFile, which clears it first, so it holds the complete log
    ''' text from the most recent read.
    ''' </summary>
    Private buffer As New StringBuilder()
    ''' <summary>
    ''' Reset to False by Button3_Click before each stop attempt, set by ProcessOutputHandler on a
    ''' background thread, and read once the stop process has exited.
    ''' </summary>
    Public dienst_beendet As Boolean = False
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim n1 As Integer = Convert.ToInt32(NumericUpDown1.Value)
        Dim n2 As Integer = Convert.ToInt32(NumericUpDown2.Value)
        Dim n3 As Integer = Convert.ToInt32(NumericUpDown3.Value)

        ' The file goes in the wip2ban_d subfolder of the executable's directory; if that folder
        ' is missing, WriteAllText throws and the Catch below shows the message.
        Dim customPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If Not customPath.EndsWith("\") Then customPath += "\"
        Dim filePath As String = customPath + "wip2ban_d\para.txt"


        Dim content As String = "Rückzeit(die Minuten, in denen die Fehlversuche sein müssen)" & vbCrLf & n1 & vbCrLf & "Fehlversuche(Anzahl an fehlerhaften Anmeldungen innerhlab der letzten Minuten(Rückzeit))" & vbCrLf & n2 & vbCrLf & "Sperrzeit(in Minuten, wie lange die IP gesperrt wird)" & vbCrLf & n3


        Try
            System.IO.File.WriteAllText(filePath, content)
            MsgBox("Parameter gespeichert.")
        Catch ex As Exception
            MsgBox("Fehler beim speichern: " & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Order matters: the log file is created before the watcher is pointed at it and before its
    ''' content is loaded, and the parameters are read last from a path built on the application
    ''' base directory.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim customPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If Not customPath.EndsWith("\") Then customPath += "\"
        Dim filePath As String = customPath + "wip2ban_d\Debug.txt"

        ' File.Create returns an open stream; closing it at once releases the handle so the
        ' watcher and the shared-read loader can open the file.
        If Not System.IO.File.Exists(filePath) Then System.IO.File.Create(filePath).Close()


        Application.DoEvents()
        InitializeWatcher()
        LoadLastEntriesFromFile()

        Dim customPath_para As String = AppDomain.CurrentDomain.BaseDirectory
        If Not customPath_para.EndsWith("\") Then customPath_para += "\"
        Dim filePath_para As String = customPath_para + "wip2ban_d\para.txt"
        If File.Exists(filePath_para) Then
            Try
                Dim allLines As String() = File.ReadAllLines(filePath_para)

                ' The check requires exactly six lines, so a file with an extra trailing blank
                ' line (seven lines) falls back to the defaults just as a short file does.
                If allLines.Length = 6 Then
                    ' Non-numeric text throws an InvalidCastException, and a number outside a
                    ' control's Minimum or Maximum throws ArgumentOutOfRangeException; both land
                    ' in the Catch below, which restores 5, 5 and 15.
                    NumericUpDown1.Value = CDbl(allLines(1))
                    NumericUpDown2.Value = CInt(allLines(3))
                    NumericUpDown3.Value = CLng(allLines(5))
                Else
                    MsgBox("Die Parameterdatei enthält nicht genügend Zeilen.")
                    NumericUpDown1.Value = 5
                    NumericUpDown2.Value = 5
                    NumericUpDown3.Value = 15
                End If
            Catch ex As Exception
                MsgBox("Fehler beim lesen der Parameterdatei.")
                NumericUpDown1.Value = 5
                NumericUpDown2.Value = 5
                NumericUpDown3.Value = 15
            End Try
        Else
            MsgBox("Die Parameterdateiexistiert nicht.")
            NumericUpDown1.Value = 5
            NumericUpDown2.Value = 5
            NumericUpDown3.Value = 15
        End If
    End Sub

    ''' <summary>
    ''' Shown fires after Load, so the missing-service question appears once the form and its loaded
    ''' values are visible.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim serviceName As String = "wIP2Ban"
        Dim serviceExists As Boolean = ServiceController.GetServices().Any(Function(s) s.ServiceName = serviceName)
        If Not serviceExists Then
            Dim result As DialogResult = MessageBox.Show("Der Windowsdienst wIP2Ban existiert nicht. Soll er erstellt werden?", "Beenden", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result = DialogResult.Yes Then diensterstellen()
            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' Watches only Debug.txt and only LastWrite changes, so creating, renaming or deleting the
    ''' file raises no event; Changed arrives on a thread-pool thread.
    ''' </summary>
    Private Sub InitializeWatcher()
        Dim customPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If Not customPath.EndsWith("\") Then customPath += "\"
        Dim filePath As String = customPath + "wip2ban_d\Debug.txt"

        If Not System.IO.File.Exists(filePath) Then System.IO.File.Create(filePath).Close()

        fileWatcher.Path = Path.GetDirectoryName(filePath)
        fileWatcher.Filter = Path.GetFileName(filePath)
        fileWatcher.NotifyFilter = NotifyFilters.LastWrite
        fileWatcher.EnableRaisingEvents = True
    End Sub

    ''' <summary>
    ''' Despite the name, the whole file is read; FileShare.ReadWrite lets it be opened while
    ''' another process still holds it open for writing.
    ''' </summary>
    Private Sub LoadLastEntriesFromFile()
        Dim customPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If Not customPath.EndsWith("\") Then customPath += "\"
        Dim filePath As String = customPath + "wip2ban_d\Debug.txt"

        If File.Exists(filePath) Then
            Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using sr As New StreamReader(fs)
                    buffer.Clear()
                    While Not sr.EndOfStream
                        buffer.AppendLine(sr.ReadLine())
                    End While
                End Using
            End Using
            TextBox_log.Text = buffer.ToString()
            ' Moving the caret to the end before ScrollToCaret keeps the newest log lines in view
            ' after each reload.
            TextBox_log.SelectionStart = TextBox_log.TextLength
            TextBox_log.ScrollToCaret()

            ' Überprüfen der Dateigröße und archivieren, falls größer als 5 MB
            Dim debugFileInfo As New FileInfo(filePath)
            ' The division is floating-point: 5,500,000 bytes gives about 5.25 and is archived,
            ' while exactly 5,242,880 bytes gives 5.0 and is not.
            If (debugFileInfo.Length / 1024 / 1024) > 5 Then
                Try
                    Directory.CreateDirectory(customPath & "Log")
                    ' The archive name joins the short date with "/" turned into "-" and unpadded
                    ' time parts, so 9:05:07 yields "_9-5-7_IP2BanLog.txt"; the text written is
                    ' the file content just loaded into the box.
                    System.IO.File.WriteAllText(customPath & "Log\" & Now.ToShortDateString.Replace("/", "-") & "_" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "_IP2BanLog.txt", TextBox_log.Text)
                    System.IO.File.Delete(filePath)
                    TextBox_log.Text = ""
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            End If
        End If
    End Sub
    ''' <summary>
    ''' Invoke blocks the watcher thread until the reload has finished on the UI thread; several
    ''' Changed events for one write each trigger a full reload.
    ''' </summary>
    Private Sub fileWatcher_Changed(sender As Object, e As FileSystemEventArgs) Handles fileWatcher.Changed
        ' Verwende das Invoke-Pattern, wenn der UI-Thread aktualisiert werden muss
        Me.Invoke(New Action(Sub() LoadLastEntriesFromFile()))
    End Sub
    ''' <summary>
    ''' Rules are enumerated through the HNetCfg.FwPolicy2 COM object but removed one by one through
    ''' netsh by name; on the first failed removal the method returns and skips the service restart.
    ''' </summary>
    Private Sub Button_firewalleintraege_loeschen_Click(sender As Object, e As EventArgs) Handles Button_firewalleintraege_loeschen.Click
        Cursor = Cursors.WaitCursor
        Dim firewallPolicy As NetFwTypeLib.INetFwPolicy2 = CType(CreateObject("HNetCfg.FwPolicy2"), NetFwTypeLib.INetFwPolicy2)
        Dim firewallRules As NetFwTypeLib.INetFwRules = firewallPolicy.Rules
        If Not (firewallRules Is Nothing) Then
            For Each rule As NetFwTypeLib.INetFwRule In firewallRules
                If rule.Name.StartsWith("IP2Ban_") Then
                    ' Zeitstempel aus dem Regelnamen extrahieren
                    Dim timestamp As Long = rule.Name.Split("_"c)(2)

                    Try
                        RemoveFirewallRule(rule.Name)

                        Dim ruleTime As DateTime = New DateTime(timestamp)

                        TextBox_log.AppendText("Firewallregel: " & rule.Name & " wurde entfernt." & vbCrLf)


                    Catch ex As Exception
                        MsgBox("Es ist ein Problem aufgetreten beim entfernen der Firewallregelen: " & ex.Message)
                        Exit Sub
                    End Try
                End If
            Next
        End If

        dienste_neustart()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removing every double quote and then wrapping the value in quotes keeps a value with spaces
    ''' as one netsh token; for example ab"c becomes "abc".
    ''' </summary>
    Private Shared Function QuoteNetshValue(value As String) As String
        Return """" & Replace(value, """", "") & """"
    End Function

    ''' <summary>
    ''' Adds an inbound block rule for the given remote address; failures are only written to the
    ''' console and never reach the caller.
    ''' </summary>
    Public Sub AddFirewallRule(ipAddress As String, rulename As String)
        Try
            Dim processInfo As New ProcessStartInfo("netsh", $"advfirewall firewall add rule name={QuoteNetshValue(rulename)} dir=in action=block remoteip={QuoteNetshValue(ipAddress)}") With {
                .RedirectStandardOutput = True,
                .UseShellExecute = False,
                .CreateNoWindow = True
            }

            Dim process As New Process With {
                .StartInfo = processInfo
            }
            process.Start()
            process.WaitForExit()
            Console.WriteLine(process.StandardOutput.ReadToEnd())
        Catch ex As Exception
            Console.WriteLine("Fehler beim Hinzufügen der Firewall-Regel: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A non-zero netsh exit code becomes an exception carrying netsh's output, which is logged and
    ''' rethrown so the caller's Catch stops its loop.
    ''' </summary>
    Public Sub RemoveFirewallRule(ruleName As String)
        Try
            Dim processInfo As New ProcessStartInfo("netsh", $"advfirewall firewall delete rule name={QuoteNetshValue(ruleName)}") With {
                .RedirectStandardOutput = True,
                .UseShellExecute = False,
                .CreateNoWindow = True
            }

            Dim process As New Process With {
                .StartInfo = processInfo
            }
            process.Start()
            process.WaitForExit()
            Dim output As String = process.StandardOutput.ReadToEnd()
            Console.WriteLine(output)
            If process.ExitCode <> 0 Then Throw New Exception(output)
        Catch ex As Exception
            Console.WriteLine("Fehler beim Löschen der Firewall-Regel: " & ex.Message)
            Throw
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Cursor = Cursors.WaitCursor
        dienste_neustart()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Restarts the service if it is registered; otherwise it offers to run the installer, and
    ''' answering No does nothing.
    ''' </summary>
    Public Sub dienste_neustart()
        Dim serviceName As String = "wIP2Ban"
        Dim sc As New ServiceController(serviceName)
        Dim serviceExists As Boolean = ServiceController.GetServices().Any(Function(s) s.ServiceName = serviceName)
        If serviceExists Then

            ' Status is read once. Start waits until a running service has stopped; a fixed
            ' one-second pause comes before the message.
            If sc.Status = ServiceControllerStatus.Running Then
                sc.Stop()
                sc.WaitForStatus(ServiceControllerStatus.Stopped)
            End If
            ' If the status read above was anything but Running, Start is called without stopping
            ' first.
            sc.Start()
            Threading.Thread.Sleep(1000)
            MsgBox("Der Dienst wurde gestartet.")

        Else
            Dim result As DialogResult = MessageBox.Show("Der Windowsdienst wIP2Ban existiert nicht. Soll er erstellt werden?", "Beenden", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Select Case result
                Case DialogResult.Yes
                    diensterstellen()
                Case DialogResult.No

            End Select


        End If
        Console.ReadLine()
    End Sub
    ''' <summary>
    ''' Launches the installer from the application base directory and returns without waiting for
    ''' it to finish.
    ''' </summary>
    Public Sub diensterstellen()
        Process.Start(AppDomain.CurrentDomain.BaseDirectory & "\wIP2Ban_d_install.exe")
    End Sub


    ''' <summary>
    ''' Runs "sc stop" with both output streams read asynchronously; success is judged only by what
    ''' ProcessOutputHandler sees before the process ends.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Cursor = Cursors.WaitCursor
        Dim processInfo As New ProcessStartInfo()
        processInfo.FileName = "sc"
        processInfo.Arguments = " stop wip2ban"
        processInfo.UseShellExecute = False
        processInfo.RedirectStandardOutput = True
        processInfo.RedirectStandardError = True
        processInfo.CreateNoWindow = True ' Dies verhindert, dass ein neues Konsolenfenster geöffnet wird

        Dim myProcess As New Process With {
            .StartInfo = processInfo,
            .EnableRaisingEvents = True
        }

        AddHandler myProcess.OutputDataReceived, AddressOf ProcessOutputHandler
        AddHandler myProcess.ErrorDataReceived, AddressOf ProcessErrorHandler
        ' Cleared before the process starts so a result from an earlier click cannot be reported
        ' again.
        dienst_beendet = False
        myProcess.Start()

        myProcess.BeginOutputReadLine()
        myProcess.BeginErrorReadLine()

        ' The parameterless WaitForExit also waits for the asynchronous output readers to reach
        ' end of stream, so dienst_beendet is final when it is checked below.
        myProcess.WaitForExit()
        Cursor = Cursors.Default
        If dienst_beendet Then
            MsgBox("Der Dienst wurde beendet.")
        Else
            MsgBox("Der Dienst konnte nicht beendet werden.")
        End If

    End Sub
    Public Sub ProcessOutputHandler(sender As Object, e As DataReceivedEventArgs)
        If e.Data IsNot Nothing Then
            Console.WriteLine(e.Data)
            ' Only a line containing STOP_PENDING counts as success; output that reports an error
            ' or a service that is already stopped leaves the flag False.
            If e.Data.Contains("STOP_PENDING") Then dienst_beendet = True
        End If
    End Sub
    Public Sub ProcessErrorHandler(sender As Object, e As DataReceivedEventArgs)
        If e.Data IsNot Nothing Then
            Console.WriteLine("Fehler: " & e.Data)
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Process.Start("https://www.vendor.example")
    End Sub

    ''' <summary>
    ''' Starts the same installer as diensterstellen.
    ''' </summary>
    Private Sub DienstInstallierendeinstallierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DienstInstallierendeinstallierenToolStripMenuItem.Click
        Process.Start(AppDomain.CurrentDomain.BaseDirectory & "\wIP2Ban_d_install.exe")
    End Sub

    Private Sub LizenzToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LizenzToolStripMenuItem.Click
        If "" = "" Then
            Lizenz_eingeben.Show()
        Else
            lizenz_info.Show()
        End If

    End Sub


    ' Generiert eine neue Lizenznummer
    Public Function GenerateLicenseNumber() As String
        ' Builds three four-character groups from one Random instance and appends a checksum
        ' letter computed over the twelve characters joined without hyphens, giving the form
        ' XXXX-XXXX-XXXX-C.
        Dim random As New Random()
        Dim part1 As String = GenerateRandomString(4, random)
        Dim part2 As String = GenerateRandomString(4, random)
        Dim part3 As String = GenerateRandomString(4, random)

        Dim checksum As Char = GetChecksum(part1 & part2 & part3)

        Return $"{part1}-{part2}-{part3}-{checksum}"
    End Function

    ' Erstellt einen zufälligen Teil der Lizenznummer
    Public Function GenerateRandomString(length As Integer, random As Random) As String
        Dim result As New StringBuilder()
        For i As Integer = 1 To length
            ' Next's upper bound is exclusive, so codes 48 to 89 are drawn; codes 58 to 64 are
            ' mapped to 65, so the result is a digit or A to Y, never Z, and A comes up for 8 of
            ' the 42 possible codes.
            Dim charCode As Integer = random.Next(48, 90)
            If charCode > 57 AndAlso charCode < 65 Then charCode = 65
            result.Append(Chr(charCode))
        Next
        Return result.ToString()
    End Function

    ' Berechnet eine Prüfsumme für die gegebene Zeichenkette
    Public Function GetChecksum(input As String) As Char
        ' The character codes are summed and reduced modulo 26 to a letter A to Z; for
        ' "AAAA0000BBBB" the sum is 716, 716 mod 26 is 14, and 65 + 14 gives "O".
        Dim sum As Integer = input.Sum(Function(c) Asc(c))
        Return Chr((sum Mod 26) + 65)
    End Function

    ' Validiert die Lizenznummer
    Public Function ValidateLicenseNumber(licenseNumber As String) As Boolean
        ' Only the group count and the checksum are checked; group lengths and characters are not,
        ' and a Nothing argument throws here.
        Dim parts = licenseNumber.Split("-"c)

        If parts.Length <> 4 Then Return False

        Dim dataToCheck = String.Join("", parts.Take(3))
        Dim calculatedChecksum = GetChecksum(dataToCheck)

        ' A Char is compared with the fourth part as a string, so a fourth part longer than one
        ' character never matches.
        Return calculatedChecksum = parts(3)
    End Function

    Private Sub Button5_Click(sender As Object, e As EventArgs)
        ValidateLicenseNumber("I2QP-3EGK-C39U-E")

        ValidateLicenseNumber("2OA9-OALA-AG9I-W")
    End Sub
    ''' <summary>
    ''' Opens the current-user key read-only and returns the default when the key or value is
    ''' missing, when the stored value is not a string (a DWORD, for example), or when any exception
    ''' occurs.
    ''' </summary>
    Public Function GetStringFromRegistry(keyPath As String, valueName As String, defaultValue As String) As String
        Try
            Dim registryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyPath)
            If registryKey IsNot Nothing Then
                Dim value As Object = registryKey.GetValue(valueName, defaultValue)
                registryKey.Close()

                ' Stellen sicher, dass der Rückgabewert ein String ist
                If TypeOf value Is String Then
                    Return DirectCast(value, String)
                Else
                    Return defaultValue
                End If
            Else
                Return defaultValue
            End If
        Catch ex As Exception
            Console.WriteLine("Fehler beim Lesen aus der Registry: " & ex.Message)
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' Each tick checks whether the service is registered and reads its status; if it is not
    ''' registered, the label keeps its previous text, and any state other than Running, including
    ''' StartPending, is shown in red.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim serviceName As String = "wIP2Ban"
        Dim sc As New ServiceController(serviceName)
        Dim serviceExists As Boolean = ServiceController.GetServices().Any(Function(s) s.ServiceName = serviceName)
        If serviceExists Then

            If sc.Status = ServiceControllerStatus.Running Then
                Label9.ForeColor = Color.Green
                Label9.Text = "Dienst läuft."

            Else
                Label9.ForeColor = Color.Red
                Label9.Text = "Dienst läuft nicht!"
            End If
        End If
    End Sub
End Class
