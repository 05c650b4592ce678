Imports System.IO

Public Class MainFormTests

    <Fact>
    Public Sub OpensWithTheDefaultSiteFilledIn()
        ' Default site 2 is the second entry, so beta's fields must fill the form; its flags give
        ' an unchecked autoload box and a checked ASCII box.
        WriteSettings(2, {"alpha", "a.example", "21", "al", "x", "0", "0"}, {"beta", "ftp.example", "2121", "bob", "pa ss", "0", "1"})
        Using form = OpenMainForm()
            Assert.Equal("beta", form.cbName.Text)
            Assert.Equal("ftp.example", form.txtHost.Text)
            Assert.Equal("2121", form.txtPort.Text)
            Assert.Equal("bob", form.txtUserName.Text)
            Assert.Equal("pa ss", form.txtPassword.Text)
            Assert.False(form.chkAutoLoad.Checked)
            Assert.True(form.chkAscii.Checked)
            ' txtNew is expected to hold the id of the site shown, here 2.
            Assert.Equal("2", form.txtNew.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SitesAreSavedChosenMadeDefaultAndDeleted()
        WriteSettings(0)
        ' Any modal box is closed at once and recorded, so the last check can prove that none
        ' opened.
        Using form = OpenMainForm(), answerer As New BoxAnswerer(Sub(f) f.Close())
            ' a new site, its password stored shifted
            form.cbName.Text = "alpha"
            form.txtHost.Text = "a.example"
            form.txtPassword.Text = "pw"
            form.chkAscii.Checked = True
            form.btnSave.PerformClick()
            ' Each character of pw is stored 128 code points higher, as Shift computes.
            Assert.Equal(Shift("pw"), ReadSettings("SiteInfo.xml").SelectSingleNode("ftpsites/site[@id='1']/password").InnerText)
            form.btnNew.PerformClick()
            form.cbName.Text = "beta"
            form.btnSave.PerformClick()

            ' chosen from the list, it is the site being edited
            form.btnNew.PerformClick()
            ' Index 0 is alpha; choosing it loads its fields back, with the password unshifted.
            form.cbName.SelectedIndex = 0
            Assert.Equal("a.example", form.txtHost.Text)
            Assert.Equal("pw", form.txtPassword.Text)
            Assert.True(form.chkAscii.Checked)
            form.txtHost.Text = "b.example"
            form.btnSave.PerformClick()
            ' The default link is clicked through its protected handler, which makes the chosen
            ' site, id 1, the default.
            Raise(form.lldefault, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(form.lldefault.Links(0)))
            Dim sites = ReadSettings("SiteInfo.xml")
            ' Two sites, not three: saving a chosen site replaces its entry rather than adding
            ' one.
            Assert.Equal(2, sites.SelectNodes("ftpsites/site").Count)
            Assert.Equal("b.example", sites.SelectSingleNode("ftpsites/site[@id='1']/address").InnerText)
            Assert.Equal("1", ReadSettings("AppSettings.xml").SelectSingleNode("settings/setting[@id='1']/defaultsite").InnerText)

            ' deleted, then another saved after it
            form.btnDelete.PerformClick()
            Assert.Equal("Site has been deleted", StatusText(form))
            form.cbName.Text = "gamma"
            form.btnSave.PerformClick()
            Assert.Equal("gamma", form.cbName.SelectedItem.ToString())
            ' The new site takes id 3, one past beta's 2, not alpha's freed 1.
            Assert.Equal("3", form.txtNew.Text)
            Assert.Equal({"beta", "gamma"}, ReadSettings("SiteInfo.xml").SelectNodes("ftpsites/site/sitename").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
            ' Messages are pumped once more so that a box still pending would be seen before Seen
            ' is checked.
            Application.DoEvents()
            Assert.Empty(answerer.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub EnterInThePasswordBoxStartsTheUpload()
        WriteSettings(0)
        Using form = OpenMainForm()
            ' With an empty list the upload stops at once, so no server is needed.
            Raise(form.txtPassword, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("There are no items to upload", StatusText(form))
        End Using
    End Sub

    <Fact>
    Public Sub ShortcutButtonWritesTheSendToShortcut()
        WriteSettings(0)
        ' Deleted in Finally so that no run leaves a shortcut behind in SendTo.
        Dim link As String = Environment.GetFolderPath(Environment.SpecialFolder.SendTo) & "\NiftyFTP.lnk"
        Try
            Using form = OpenMainForm()
                form.btnShortCut.PerformClick()
                Assert.Contains("TargetPath=" & GetType(Global.NiftyFTP.NiftyFTP).Assembly.Location, File.ReadAllLines(link))
                ' A second call, with the shortcut already there, must still report success.
                Assert.True(form.CreateShortCutInSendto())
            End Using
        Finally
            File.Delete(link)
        End Try
    End Sub

End Class
