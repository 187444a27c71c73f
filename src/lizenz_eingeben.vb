Imports Microsoft.Win32
Imports System.IO

Public Class Lizenz_eingeben
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim res As String = TextBox1.Text
        ' The sample key shown as a syntax example is refused with a hint before any validation,
        ' so it can never be installed.
        If res = "I2QP-3EGK-C39U-E" Then
            MsgBox("Dies ist nur ein Beispiel für die korrekte Syntax")
            Exit Sub

        End If
        If ValidateLicenseNumber(res) Then
            ' The path is relative to the working directory, so the wip2ban_d folder must exist
            ' there; the same key text is then also stored in the registry.
            System.IO.File.WriteAllText("wip2ban_d\liz", res)
            SaveStringToRegistry("Software\wIP2Ban", "Lizenznummer", res)
            MsgBox("Die Lizenz wurde erfolgreich installiert.")
            Form1.dienste_neustart()
            Me.Close()
        Else
            MsgBox("Diese Lizenz scheint nicht zu stimmen.")
        End If

    End Sub
    ''' <summary>
    ''' Adds the character codes and maps the sum modulo 26 onto A to Z, e.g. "AB" gives 65+66=131,
    ''' 131 mod 26 = 1, so "B".
    ''' </summary>
    Public Function GetChecksum(ByVal input As String) As Char
        Dim sum As Integer = input.Sum(Function(c) Asc(c))
        Return Chr((sum Mod 26) + Asc("A"))
    End Function

    Public Function ValidateLicenseNumber(ByVal licenseNumber As String) As Boolean
        ' Needs exactly four dash-separated groups, so empty input (one part) fails; group lengths
        ' are unchecked, and the fourth group must be the single checksum letter of the first
        ' three joined.
        Dim parts As String() = licenseNumber.Split("-"c)

        If parts.Length <> 4 Then Return False

        Return GetChecksum(String.Join("", parts.Take(3))) = parts(3)
    End Function

    Public Sub SaveStringToRegistry(ByVal keyPath As String, ByVal valueName As String, ByVal value As String)
        Try
            ' Opens or creates the key under the current user; failures only reach the console, so
            ' the caller still reports success.
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(keyPath)
            key.SetValue(valueName, value)
            key.Close()
        Catch ex As Exception
            Console.WriteLine("Fehler beim Speichern in der Registry: " & ex.Message)
        End Try
    End Sub

End Class
