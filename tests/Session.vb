Imports System.Reflection

' The base of every test class, one test's run of the program: a stand-ins' state folder of its own, wip2ban_d beside the program,
' Form1's default instance shown as the program shows it, and every dialog answered and its text kept.
Public Class Session
    Implements IDisposable

    Public ReadOnly State As String = Path.Combine(Path.GetTempPath(), "wip2ban-test-" & Path.GetRandomFileName())
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Private ReadOnly answering As New Timer With {.Interval = 50}

    Public Sub New()
        Environment.SetEnvironmentVariable("WIP2BAN_STUB_STATE", State)
        Environment.SetEnvironmentVariable("WIP2BAN_STUB_STOP_MS", Nothing)
        Directory.CreateDirectory(Path.Combine(State, "services"))
        Directory.CreateDirectory(Path.Combine(State, "firewall"))
        For Each name In {"Debug.txt", "liz"}
            File.Delete(Data(name))
        Next
        AddHandler answering.Tick, AddressOf AnswerDialogs
        answering.Start()
    End Sub

    Public Shared Function Data(name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wip2ban_d", name)
    End Function

    Public Property Service(name As String) As String
        Get
            Dim file = Path.Combine(State, "services", name)
            Return If(IO.File.Exists(file), IO.File.ReadAllText(file).Trim(), Nothing)
        End Get
        Set(value As String)
            IO.File.WriteAllText(Path.Combine(State, "services", name), value)
        End Set
    End Property

    Public Function Show() As Form1
        Dim form = Global.wIP2Ban.My.MyProject.Forms.Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' Lets the window's events run until the condition holds or the time is up.
    Public Shared Function Wait(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim until = Now.AddSeconds(seconds)
        Do Until condition() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None).ToList()
            Messages.Add(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog))
            dialog.DialogResult = Answer
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            form.Close()
        Next
        answering.Dispose()
        Directory.Delete(State, True)
    End Sub
End Class
