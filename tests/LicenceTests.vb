Imports Microsoft.Win32

<Collection("Program")>
Public Class LicenceTests
    Inherits Session

    <Fact>
    Public Sub Dialog_RefusesExampleAndWrongKey_AndStaysOpen()
        Service("wIP2Ban") = "Running"
        Dim form = Show()
        form.LizenzToolStripMenuItem.PerformClick()
        ' This is the default instance that the menu item opened, so its controls can be driven
        ' directly.
        Dim dialog = Global.wIP2Ban.My.MyProject.Forms.Lizenz_eingeben
        Assert.True(Session.Wait(Function() dialog.Visible))
        For Each key In {"I2QP-3EGK-C39U-E", "I2QP-3EGK-C39U-F"}
            dialog.TextBox1.Text = key
            dialog.Button1.PerformClick()
        Next
        ' Messages keeps the dialog texts in the order they were answered, one per key tried.
        Assert.Equal({"Dies ist nur ein Beispiel für die korrekte Syntax", "Diese Lizenz scheint nicht zu stimmen."}, Messages)
        ' Neither a liz file relative to the working folder nor one in wip2ban_d may appear for
        ' refused keys.
        Assert.False(File.Exists("wip2ban_d\liz") OrElse File.Exists(Session.Data("liz")))
        Assert.True(dialog.Visible)
    End Sub

    <Fact>
    Public Sub ChecksumRule()
        Using form As New Form1()
            Assert.Equal("J"c, form.GetChecksum("A0"))
            ' A key without its last group fails; the two full keys differ only in the final
            ' character, so that character alone decides.
            Assert.False(form.ValidateLicenseNumber("I2QP-3EGK-C39U"))
            Assert.False(form.ValidateLicenseNumber("I2QP-3EGK-C39U-F"))
            Assert.True(form.ValidateLicenseNumber("I2QP-3EGK-C39U-E"))
            ' A fixed seed makes the 100 strings repeatable; the pattern allows digits and A to Y,
            ' never Z.
            Dim random As New Random(7)
            For i = 1 To 100
                Assert.Matches("^[0-9A-Y]{4}$", form.GenerateRandomString(4, random))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Registry_SavedValueIsReadBack_MissingGivesDefault()
        ' A random subkey under the test's own key keeps runs apart; the whole test key is deleted
        ' at the end.
        Dim key = "Software\wIP2Ban.Tests\" & Path.GetRandomFileName()
        Using dialog As New Lizenz_eingeben(), form As New Form1()
            dialog.SaveStringToRegistry(key, "Lizenznummer", "ABCD")
            Assert.Equal("ABCD", form.GetStringFromRegistry(key, "Lizenznummer", "keine"))
            ' A value name that does not exist gives back the default passed in.
            Assert.Equal("keine", form.GetStringFromRegistry(key, "Fehlt", "keine"))
        End Using
        Registry.CurrentUser.DeleteSubKeyTree("Software\wIP2Ban.Tests")
    End Sub
End Class
