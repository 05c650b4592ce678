Imports System.IO

Public Class RegisterTests

    <Fact>
    Public Sub WrongSerialAndEmptyFieldsAreRefused()
        WriteSettings(0)
        ' Read first, to prove at the end that no refused entry wrote the file.
        Dim before As String = File.ReadAllText(Path.Combine(SettingsFolder, "AppSettings.xml"))
        Using box As New Global.NiftyFTP.Register, answerer As New BoxAnswerer(Sub(f) f.Close())
            box.Show()
            ' A made-up serial for a name, then both fields empty; each must be refused.
            For Each entry As String() In {({"alice", "0123456789ABCDEF0123456789ABCDEF"}), ({"", ""})}
                box.txtName.Text = entry(0)
                box.txtSerial.Text = entry(1)
                box.btnRegister.PerformClick()
                Application.DoEvents()
                Assert.NotEqual(DialogResult.OK, box.DialogResult)
                Assert.True(box.Visible)
            Next
            ' One error box per refusal, each closed by the answerer.
            Assert.Equal(2, answerer.Seen.Count)
        End Using
        Assert.Equal(before, File.ReadAllText(Path.Combine(SettingsFolder, "AppSettings.xml")))
    End Sub

End Class
