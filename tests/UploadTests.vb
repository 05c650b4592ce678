Imports System.IO

''' <summary>
''' One FTP server serves every test in the class, so each test uploads into a remote folder of its
''' own.
''' </summary>
Public Class UploadTests
    Implements IClassFixture(Of FtpServer)

    Private ReadOnly server As FtpServer
    ''' <summary>
    ''' xUnit builds the class anew for each test, so every test gets a fresh local folder.
    ''' </summary>
    Private ReadOnly local As String = Path.Combine(Path.GetTempPath(), "niftyftp-files-" & Guid.NewGuid().ToString("N"))

    Public Sub New(ByVal server As FtpServer)
        Me.server = server
        Directory.CreateDirectory(Path.Combine(local, "folder", "sub"))
    End Sub

    Private Function OpenSite(ByVal password As String, ByVal remoteDir As String, ByVal ascii As String) As Global.NiftyFTP.NiftyFTP
        ' The site is the default, id 1, on the server's loopback port; the server accepts only
        ' user with the password secret.
        WriteSettings(1, {"local", "127.0.0.1", server.Port.ToString(), "user", password, "0", ascii})
        Dim form = OpenMainForm()
        form.txtRemoteDir.Text = remoteDir
        Return form
    End Function

    Private Function LocalFile(ByVal name As String, ByVal text As String) As String
        File.WriteAllText(Path.Combine(local, name), text)
        Return Path.Combine(local, name)
    End Function

    ' presses Upload and waits for the job to end, answering the boxes it opens
    Private Function Upload(ByVal form As Global.NiftyFTP.NiftyFTP, ByVal answer As Action(Of Form)) As Integer
        Using answerer As New BoxAnswerer(answer)
            form.btnSend.PerformClick()
            ' The job counts as ended when Send is enabled again and the list is empty; after 30
            ' seconds the assert fails.
            Assert.True(WaitFor(Function() form.btnSend.Enabled AndAlso form.clbFiles.Items.Count = 0), "the upload did not end")
            ' The number of modal boxes the job opened.
            Return answerer.Seen.Count
        End Using
    End Function

    Private Function Remote(ByVal ParamArray parts As String()) As String
        ' The server serves Root, so a remote path maps onto a local one under it.
        Return Path.Combine({server.Root}.Concat(parts).ToArray())
    End Function

    <Fact>
    Public Sub CheckedFilesAndFoldersGoUp()
        Using form = OpenSite("secret", "up", "0")
            form.clbFiles.Items.Add(LocalFile("a.bin", "one" & vbCrLf & "two"), True)
            form.clbFiles.Items.Add(LocalFile("left.bin", "not checked"), False)
            LocalFile(Path.Combine("folder", "f.txt"), "in folder")
            LocalFile(Path.Combine("folder", "sub", "s.txt"), "in sub")
            ' A checked folder goes up with its files and its subfolder.
            form.clbFiles.Items.Add(Path.Combine(local, "folder"), True)
            ' as under a debugger, a control touched off the thread that made it throws (Mono's own boxes do too)
            Control.CheckForIllegalCrossThreadCalls = True
            Try
                ' A clean run opens no box.
                Assert.Equal(0, Upload(form, Sub(f) f.Close()))
            Finally
                ' Reset so that later tests run without the check.
                Control.CheckForIllegalCrossThreadCalls = False
            End Try
            Assert.Equal("one" & vbCrLf & "two", File.ReadAllText(Remote("up", "a.bin")))
            Assert.Equal("in folder", File.ReadAllText(Remote("up", "folder", "f.txt")))
            Assert.Equal("in sub", File.ReadAllText(Remote("up", "folder", "sub", "s.txt")))
            Assert.False(File.Exists(Remote("up", "left.bin")))
            Assert.Equal("4 file(s) uploaded", StatusText(form))

            ' a folder that is on the server already, named as a shell completes it, takes what is new in it
            LocalFile(Path.Combine("folder", "g.txt"), "new")
            ' The remote folder already exists from the first job and this path ends in a slash;
            ' the new file must still land inside it.
            form.clbFiles.Items.Add(Path.Combine(local, "folder") & "/", True)
            Upload(form, Sub(f) f.Close())
            Assert.Equal("new", File.ReadAllText(Remote("up", "folder", "g.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub ListedExtensionsGoAsAscii()
        Using form = OpenSite("secret", "ascii", "1")
            ' txt is in the ascii list of AppSettings.xml and this site uploads ASCII, so t.txt
            ' goes as text and the server stores LF line ends; t.dat and the png go binary,
            ' unchanged.
            form.clbFiles.Items.Add(LocalFile("t.txt", "a" & vbCrLf & "b" & vbCrLf), True)
            form.clbFiles.Items.Add(LocalFile("t.dat", "a" & vbCrLf & "b" & vbCrLf), True)
            LocalFile(Path.Combine("folder", "p.png"), "a" & vbCrLf & "b" & vbCrLf)
            form.clbFiles.Items.Add(Path.Combine(local, "folder"), True)
            Upload(form, Sub(f) f.Close())
            Assert.Equal("a" & vbLf & "b" & vbLf, File.ReadAllText(Remote("ascii", "t.txt")))
            Assert.Equal("a" & vbCrLf & "b" & vbCrLf, File.ReadAllText(Remote("ascii", "t.dat")))
            Assert.Equal("a" & vbCrLf & "b" & vbCrLf, File.ReadAllText(Remote("ascii", "folder", "p.png")))
        End Using
    End Sub

    <Fact>
    Public Sub AnExistingFileIsRenamedOrOverwritten()
        Using form = OpenSite("secret", "again", "0")
            form.clbFiles.Items.Add(LocalFile("r.bin", "first"), True)
            ' The first r.bin, so the next one meets an existing file.
            Upload(form, Sub(f) f.Close())
            form.clbFiles.Items.Add(LocalFile("r.bin", "second"), True)
            form.clbFiles.Items.Add(LocalFile("s.bin", "after"), True)
            ' a file added to the list while the upload runs stops none of it
            Assert.Equal(1, Upload(form, Sub(f)
                                             form.Invoke(New MethodInvoker(Sub() form.clbFiles.Items.Add(LocalFile("late.bin", "late"), True)))
                                             CType(f, Global.NiftyFTP.FixeDialog).Button1.PerformClick()
                                         End Sub))
            Assert.Equal("after", File.ReadAllText(Remote("again", "s.bin")))
            ' Button1 keeps the server's copy and sends the new file under an r_ name.
            Assert.Equal("first", File.ReadAllText(Remote("again", "r.bin")))
            Assert.Equal("second", File.ReadAllText(Directory.GetFiles(Remote("again"), "r_*.bin").Single()))
            form.clbFiles.Items.Add(LocalFile("r.bin", "third"), True)
            ' Button2 overwrites the server's file instead.
            Assert.Equal(1, Upload(form, Sub(f) CType(f, Global.NiftyFTP.FixeDialog).Button2.PerformClick()))
            Assert.Equal("third", File.ReadAllText(Remote("again", "r.bin")))
        End Using
    End Sub

    <Fact>
    Public Sub AWrongPasswordFailsToConnect()
        ' The server refuses this password.
        Using form = OpenSite("wrong", "none", "0")
            form.clbFiles.Items.Add(LocalFile("w.bin", "w"), True)
            Using answerer As New BoxAnswerer(Sub(f) f.Close())
                form.btnSend.PerformClick()
                ' No WaitFor: the failed login and its one box are expected to come and go before
                ' PerformClick returns.
                Assert.Single(answerer.Seen)
            End Using
            Assert.Equal("Connection Failed", StatusText(form))
            ' Send is enabled again so the user can retry.
            Assert.True(form.btnSend.Enabled)
        End Using
    End Sub

End Class
