Imports EnterpriseDT.Net.Ftp
Imports System.Threading
Imports System.IO
Imports System.Xml
Imports IWSH = IWshRuntimeLibrary

''' <summary>
''' A form that uploads checked local files and folders to one FTP site chosen from a list saved in
''' SiteInfo.xml. Settings load in the constructor, the connection is made on the UI thread, and the
''' transfer runs on a worker thread. The worker reports back to the form only through Invoke or
''' BeginInvoke.
''' </summary>
Public Class NiftyFTP
    ''' <summary>
    ''' Size in KB of the file currently being sent, set just before each Put. The progress handler
    ''' reads it for the "x KB of y KB" text, and the error path shows it too.
    ''' </summary>
    Dim _fileSize As Integer = 0
    ''' <summary>
    ''' One client is shared by everything here: LogOnFTP uses it on the UI thread, and SendData and
    ''' UploadFile use it on the worker thread. SendData quits it when done, so each send logs on
    ''' again.
    ''' </summary>
    Dim _ftp As New FTPClient
    Dim returnValue As String()
    ''' <summary>
    ''' Per-user application data folder holding AppSettings.xml and SiteInfo.xml. The trailing
    ''' backslash lets file names be appended directly.
    ''' </summary>
    Dim applicationPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NiftyFTP\"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Element 0 of the command-line array is the program itself, so the loop starts at 1 and
        ' each real argument becomes a checked file. This is how files arrive from the Send To
        ' shortcut.
        Dim i As Integer

        Try

            ' Load the command line arguments into an collection
            returnValue = Environment.GetCommandLineArgs()
            ' loop through the collection and add the files to be sent
            For i = 1 To UBound(returnValue)
                ' Items added here start checked, so they are uploaded unless the user unchecks
                ' them.
                clbFiles.Items.Add(returnValue(i), CheckState.Checked)
            Next i

            ' get the default
            Dim xmlAppSettings As New XmlDocument
            ' Any missing file or node here throws into the catch below. The form then opens with
            ' whatever fields were already filled.
            xmlAppSettings.Load(applicationPath & "AppSettings.xml")
            ' The default site id stored by lldefault_LinkClicked. Only the matching site's values
            ' are copied into the fields below.
            Dim site As Integer = Int(xmlAppSettings.SelectSingleNode("settings/setting[@id='1']/defaultsite").InnerText)

            ' load the xml file that contains the FTP Info
            xmlAppSettings.Load(applicationPath & "SiteInfo.xml")

            ' Select all the sites
            Dim nlist As XmlNodeList = xmlAppSettings.SelectNodes("/ftpsites/site")

            ' set the unique number of the next entry will be
            txtNew.Text = 0
            ' Child nodes are read by position, so the order in SiteInfo.xml must be sitename,
            ' address, port, username, password, autoload, uploadAscii. This is the same order
            ' SaveXML writes.
            Dim node As XmlNode

            For Each node In nlist
                'set the ComboBox name
                cbName.Items.Add(New Mylist(node.ChildNodes.Item(0).InnerText, node.Attributes("id").Value))
                ' The attribute text is compared with an Integer, so "3" matches site 3. When no
                ' site matches, txtNew stays 0 and the fields stay empty.
                If node.Attributes("id").Value = site Then
                    'set the ID as the next one in order
                    txtNew.Text = node.Attributes("id").Value
                    'set the name from the selected item in the combobox.
                    cbName.Text = node.ChildNodes.Item(0).InnerText
                    'set the FTP Server address
                    txtHost.Text = node.ChildNodes.Item(1).InnerText
                    'set the FTP Server port
                    txtPort.Text = node.ChildNodes.Item(2).InnerText
                    'set the user name
                    txtUserName.Text = node.ChildNodes.Item(3).InnerText
                    'Decrypt the password before setting it as the password
                    txtPassword.Text = cryption(node.ChildNodes.Item(4).InnerText)
                    'check for the autoload
                    chkAutoLoad.CheckState = node.ChildNodes.Item(5).InnerText
                    'is the transfer for this specific login ASCII
                    chkAscii.CheckState = node.ChildNodes.Item(6).InnerText
                End If
            Next

            ' Auto-send happens only when files were passed in and the default site has autoload
            ' checked. Opening the form with no arguments therefore never uploads.
            If (clbFiles.CheckedItems.Count <> 0) And (chkAutoLoad.Checked = True) Then
                startSend()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Creates NiftyFTP.lnk in the user's Send To folder pointing at this executable. Windows then
    ''' starts the program with the selected files as command-line arguments. Returns False after
    ''' showing the error if the shortcut can't be written.
    ''' </summary>
    Public Function CreateShortCutInSendto() As Boolean

        Dim WshShell As New IWSH.WshShell
        Dim SendToPathSpecialFolder As String
        Dim Link As IWSH.IWshShortcut

        Try
            SendToPathSpecialFolder = Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
            Link = CType(WshShell.CreateShortcut(SendToPathSpecialFolder & "\NiftyFTP.lnk"), IWSH.IWshShortcut)


            With Link
                'target is the location of the program being run.
                .TargetPath = System.Reflection.Assembly.GetExecutingAssembly.Location
                ' WindowStyle 1 opens the program in a normal window.
                .WindowStyle = 1
                .Description = "Run Typist Summary"
                .WorkingDirectory = SendToPathSpecialFolder
                ' ", 0" picks the first icon embedded in the executable.
                .IconLocation = System.Reflection.Assembly.GetExecutingAssembly.Location & ", 0"
                .Save()
            End With
            Link = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only file drops are accepted. Any other drag shows the no-drop cursor, and DragDrop then
    ''' ignores it.
    ''' </summary>
    Private Sub clbFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles clbFiles.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Dropped paths may be files or folders. Both are added checked, and SendData tells them apart
    ''' later.
    ''' </summary>
    Private Sub clbFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles clbFiles.DragDrop

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files As String()
            files = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Dim file As String

            For Each file In files
                clbFiles.Items.Add(file, CheckState.Checked)
            Next file
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Connects, logs on and moves into the remote folder named in txtRemoteDir, creating it when
    ''' ChDir fails. Any failure along the way returns False and quits an open connection, so
    ''' startSend can report it and re-enable Send.
    ''' </summary>
    Private Function LogOnFTP() As Boolean

        Dim success As Boolean = True

        'Go see if the proper FTP Folder is awailable
        Try
            'this is where the login and options are set up
            _ftp.RemoteHost = txtHost.Text
            'the handlers are added once, however often the user connects
            RemoveHandler _ftp.TransferCompleteEx, AddressOf ftp_TransferComplete
            RemoveHandler _ftp.TransferStartedEx, AddressOf ftp_TransferStarted
            RemoveHandler _ftp.BytesTransferred, AddressOf ftp_BytesTransferred
            AddHandler _ftp.TransferCompleteEx, AddressOf ftp_TransferComplete
            AddHandler _ftp.TransferStartedEx, AddressOf ftp_TransferStarted
            AddHandler _ftp.BytesTransferred, AddressOf ftp_BytesTransferred

            ' Assigning the text to the Integer port converts it. Non-numeric text throws and
            ' makes the logon fail.
            _ftp.ControlPort = txtPort.Text
            'try connection based on username and password
            _ftp.Connect()
            _ftp.Login(txtUserName.Text, txtPassword.Text)
            ' Passive mode and binary transfer are the defaults for every upload. SendData
            ' switches to ASCII per file only when chkAscii is checked.
            _ftp.ConnectMode = FTPConnectMode.PASV
            'set the transfer type to binary
            _ftp.TransferType = FTPTransferType.BINARY


            ' A failed ChDir is taken to mean the folder doesn't exist yet. A failed MkDir,
            ' though, falls to the outer catch and fails the logon.
            Dim bFolder As Boolean
            Try
                'go try to find the custom folder in the user account if it doesn't work setup value as false
                _ftp.ChDir("/" + txtRemoteDir.Text)
                bFolder = True
            Catch ex As Exception
                bFolder = False
            End Try

            If bFolder = False Then
                'go try to make the proper folder in the user account
                _ftp.MkDir("/" + txtRemoteDir.Text)
            End If
            ' Change into the folder again after MkDir, so uploads land inside it and not in the
            ' root.
            _ftp.ChDir("/" + txtRemoteDir.Text)

        Catch ex As Exception
            success = False

            If Not _ftp Is Nothing AndAlso _ftp.IsConnected Then
                _ftp.Quit()
            End If
        End Try

        Return success

    End Function

    ''' <summary>
    ''' Runs on the worker thread and uploads each checked item. Files go up directly, and folders
    ''' go through UploadFile. The Finally block always quits the connection, clears the list, hides
    ''' the progress bar and re-enables Send, whether or not an error occurred.
    ''' </summary>
    Private Sub SendData()

        Try

            Dim currentItem As String
            ' Counter shown by ftp_TransferComplete. It is reset per send and increased for each
            ' top-level item and each file inside uploaded folders.
            iItems = 0
            Dim asciiExtensions As String
            Dim xmlAppSettings As New XmlDocument
            xmlAppSettings.Load(applicationPath & "AppSettings.xml")
            ' A plain string of extensions. It is searched with InStr, so ".txt" matches wherever
            ' that text appears in the list.
            asciiExtensions = xmlAppSettings.SelectSingleNode("settings/setting[@id='1']/ascii").InnerText

            Dim FSO As IWSH.FileSystemObject = CreateObject("Scripting.FileSystemObject")

            'the checked items as they stand at the start, read on the form's own thread
            Dim checkedFiles As New ArrayList
            ' The checked items are copied on the UI thread. The loop then works on a snapshot
            ' rather than the live control.
            Me.Invoke(New MethodInvoker(Sub() checkedFiles.AddRange(clbFiles.CheckedItems)))
            For Each currentItem In checkedFiles

                ' When chkAscii is off, the type set at logon (binary) stays for every file.
                If chkAscii.Checked = True Then
                    ' Files without an extension always go binary. For example, "notes.txt" goes
                    ' ASCII when ".txt" appears in the list, and "image.png" goes binary when it
                    ' doesn't.
                    If System.IO.Path.GetExtension(currentItem) <> "" AndAlso InStr(asciiExtensions, System.IO.Path.GetExtension(currentItem)) <> 0 Then
                        _ftp.TransferType = FTPTransferType.ASCII
                    Else
                        _ftp.TransferType = FTPTransferType.BINARY
                    End If
                End If

                iItems = iItems + 1
                ' An existing path that isn't a file is treated as a folder and handed to
                ' UploadFile.
                If FSO.FileExists(currentItem) = True Then
                    'check to see if there is a file with the same name then ask if user wants to replace it 
                    Dim fname As String = System.IO.Path.GetFileName(currentItem)
                    Dim DialogFix As New FixeDialog(fname)
                    ' Only on a name clash is the user asked. OK keeps both by renaming the
                    ' upload; any other result overwrites the remote file.
                    If _ftp.Exists(fname) Then
                        DialogFix.ShowDialog()
                        If DialogFix.DialogResult = Windows.Forms.DialogResult.OK Then
                            ' The new name is the base name, an underscore, a fourteen-digit
                            ' timestamp in yyyyMMddHHmmss form, then the original extension.
                            fname = System.IO.Path.GetFileNameWithoutExtension(currentItem) & "_" & Format(Now, "yyyyMMddHHmmss") & System.IO.Path.GetExtension(currentItem)
                        End If
                    End If

                    Dim origin As New System.IO.FileInfo(currentItem)
                    ' The byte length is converted to KB with two decimals, then stored as a whole
                    ' number. For example, 1536 bytes gives 1.5, which becomes 2.
                    _fileSize = TransformByte(origin.Length, "KB", 2)
                    ' The maximum is kept at least 1, because files under about half a KB round to
                    ' 0 KB.
                    Me.Invoke(New MethodInvoker(Sub() ToolStripProgressBar1.Maximum = IIf(_fileSize < 1, 1, _fileSize)))
                    _ftp.Put(currentItem, fname)
                Else
                    UploadFile(currentItem)
                End If
            Next
            FSO = Nothing

        Catch ex As Exception

            Dim sObj As New StateObject
            sObj.Status = "An error occured at the time of the upload"
            sObj.Percent = String.Format("Percent Uploaded : {0} %", _fileSize)
            sObj.SendFocus = True
            ' BeginInvoke queues the update on the UI thread without waiting. The message box
            ' below shows right away.
            Me.BeginInvoke(New Display(AddressOf DisplayInfos), sObj)
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            If Not _ftp Is Nothing AndAlso _ftp.IsConnected Then
                _ftp.Quit()
            End If

            'Now we can re-enable the controls
            Dim sObj As New StateObject
            ' Only this state sets SendEnable to True. Every other StateObject sent to
            ' DisplayInfos leaves Send disabled.
            sObj.SendEnable = True
            sObj.CancelEnable = True
            Me.BeginInvoke(New Display(AddressOf DisplayInfos), sObj)
            Me.BeginInvoke(New MethodInvoker(Sub() clbFiles.Items.Clear()))
            Me.BeginInvoke(New MethodInvoker(Sub() ToolStripProgressBar1.Visible = False))

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors a local folder on the server. It enters or creates a remote folder with the same
    ''' last name, puts every file, then recurses into each subfolder. On return it always steps
    ''' back to the parent, so the caller's remote directory is unchanged.
    ''' </summary>
    Public Sub UploadFile(ByVal fileName As String)

        Dim inFolder As Boolean = False
        Try

            Dim fileList As ArrayList
            Dim folderList As ArrayList

            ' Trailing separators are trimmed so the last segment is the folder name. For example,
            ' "C:\data\docs\" gives "docs".
            Dim str As String = fileName.Replace("/", "\").TrimEnd("\")
            Dim FoldersNames As String() = str.Split("\")
            Dim folderName As String = FoldersNames(FoldersNames.Length - 1)
            Try
                'go try to find the folder on the server, else make it
                _ftp.ChDir(folderName)
            Catch ex As Exception
                _ftp.MkDir(folderName)
                _ftp.ChDir(folderName)
            End Try
            ' Set only after the ChDir succeeds, so the Finally block climbs back only when this
            ' call actually went down a level.
            inFolder = True

            fileList = New ArrayList
            folderList = New ArrayList

            ' Create a DirectoryInfo object.
            Dim di As New IO.DirectoryInfo(fileName)

            ' Return all files and folders in the directory.

            Dim fif As IO.FileInfo() = di.GetFiles()
            Dim dif As IO.DirectoryInfo() = di.GetDirectories()

            For Each fi As IO.FileInfo In fif
                fileList.Add(fi.FullName)
            Next
            For Each fo As IO.DirectoryInfo In dif
                folderList.Add(fo.FullName)
            Next

            For Each file As String In fileList
                ' Each file inside a folder also counts toward iItems, so the completion message
                ' includes nested files.
                iItems = iItems + 1
                Dim fName As String = System.IO.Path.GetFileName(file)
                Dim DialogFix As New FixeDialog(fName)
                ' Same clash handling as SendData: OK renames the upload with a timestamp, and
                ' anything else overwrites.
                If _ftp.Exists(fName) Then
                    DialogFix.ShowDialog()
                    If DialogFix.DialogResult = Windows.Forms.DialogResult.OK Then
                        fName = System.IO.Path.GetFileNameWithoutExtension(file) & "_" & Format(Now, "yyyyMMddHHmmss") & System.IO.Path.GetExtension(file)
                    End If
                End If

                Dim origin1 As New System.IO.FileInfo(file)
                _fileSize = TransformByte(origin1.Length, "KB", 2)
                Me.Invoke(New MethodInvoker(Sub() ToolStripProgressBar1.Maximum = IIf(_fileSize < 1, 1, _fileSize)))
                _ftp.Put(file, fName)
            Next

            ' Subfolders are handled after all files of this folder. Each recursive call climbs
            ' back out before the next one starts.
            For Each fols As String In folderList
                UploadFile(fols)
            Next

        Catch ex As Exception
            ' The error is shown here and not re-thrown, so SendData continues with its next
            ' checked item.
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'back to the parent folder, after an error too
            If inFolder Then _ftp.ChDir("..")
        End Try

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        Try
            startSend()
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It saves the current site, connects if needed, and then hands the
    ''' upload to a new thread so the form stays responsive. Send is disabled here and re-enabled by
    ''' SendData's Finally block or by a failed logon.
    ''' </summary>
    Private Sub startSend()


        Try

            ' With nothing checked, nothing is saved or connected; only a status message is shown.
            If (clbFiles.CheckedItems.Count <> 0) Then

                'make sure the latest info and settings are saved
                SaveXML()

                btnSend.Enabled = False
                ToolStripProgressBar1.Value = 0
                ToolStripProgressBar1.Visible = True

                ' Since SendData quits after each run, this normally connects every time.
                If _ftp.Connected = False Then
                    'try connection based on username and password
                    lblPercent.Text = "Connecting..."
                    If LogOnFTP() = False Then
                        MessageBox.Show("Connection Failed!" + vbLf + "Verify the host, username, and password", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        lblPercent.Text = "Connection Failed"
                        btnSend.Enabled = True
                        ' Leaves early without starting the thread. The progress bar stays visible
                        ' until the next send.
                        Exit Sub
                    End If
                End If

                Dim t As New Thread(AddressOf SendData)
                ' The worker thread uses the multi-threaded apartment. Every control access from
                ' it goes through Invoke or BeginInvoke.
                t.SetApartmentState(ApartmentState.MTA)
                t.Start()
            Else
                lblPercent.Text = "There are no items to upload"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown

        ' Enter in the password box acts as a Send click, which also triggers the auto-save in
        ' startSend.
        If e.KeyCode = Keys.Enter Then
            btnSend.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Raised on the worker thread after each Put. It reports the running count and fills the bar
    ''' to its maximum.
    ''' </summary>
    Private Sub ftp_TransferComplete(ByVal sender As Object, ByVal TransferComplete As EnterpriseDT.Net.Ftp.TransferEventArgs)

        'assign a new state object
        Dim sObj As New StateObject
        sObj.Status = ""
        sObj.Percent = String.Format("{0} file(s) uploaded", iItems)
        sObj.ProgressBarVal = ToolStripProgressBar1.Maximum
        Me.BeginInvoke(New Display(AddressOf DisplayInfos), sObj)

    End Sub

    ''' <summary>
    ''' Only the status label is updated. Percent and progress are left as they are because their
    ''' fields stay at their defaults.
    ''' </summary>
    Private Sub ftp_TransferStarted(ByVal sender As Object, ByVal TransferStarted As EnterpriseDT.Net.Ftp.TransferEventArgs)

        'assign a new state object
        Dim sObj As New StateObject
        sObj.Status = "Upload in progress..."
        Me.BeginInvoke(New Display(AddressOf DisplayInfos), sObj)

    End Sub

    ''' <summary>
    ''' ByteCount is turned into KB so it uses the same unit as the maximum set before Put. For
    ''' example, 3072 bytes gives 3 of a 10 KB file.
    ''' </summary>
    Private Sub ftp_BytesTransferred(ByVal ftpClient As Object, ByVal bytesTransferred As EnterpriseDT.Net.Ftp.BytesTransferredEventArgs)

        Dim fSize As Integer = TransformByte(bytesTransferred.ByteCount, "KB", 2)

        'assign a new state object
        Dim sObj As New StateObject
        sObj.Percent = String.Format("{0} KB of {1} KB", fSize, _fileSize)
        sObj.ProgressBarVal = fSize
        Me.BeginInvoke(New Display(AddressOf DisplayInfos), sObj)

    End Sub

    ''' <summary>
    ''' The delegate that lets worker-thread handlers queue DisplayInfos on the UI thread.
    ''' </summary>
    Private Delegate Sub Display(ByVal sObj As StateObject)

    ''' <summary>
    ''' Applies only the fields a StateObject actually set. A null text or a negative progress value
    ''' leaves that control unchanged. Send's enabled state is always overwritten.
    ''' </summary>
    Private Sub DisplayInfos(ByVal sObj As StateObject)

        Try

            If sObj.Status IsNot Nothing Then lblStatus.Text = sObj.Status
            If sObj.Percent IsNot Nothing Then lblPercent.Text = sObj.Percent
            If sObj.SendFocus Then btnSend.Focus()
            ' A value outside the bar's range makes the property throw. The empty catch swallows
            ' that and skips the lines that follow, including the Send update.
            If sObj.ProgressBarVal >= 0 Then ToolStripProgressBar1.Value = sObj.ProgressBarVal
            btnSend.Enabled = sObj.SendEnable

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' A message from the worker to DisplayInfos. The defaults (null text, -1 progress, all flags
    ''' False) mean "leave as is", except that SendEnable False disables Send.
    ''' </summary>
    Private Class StateObject
        Private _status As String = Nothing
        Private _percent As String = Nothing
        ''' <summary>
        ''' -1 is the marker DisplayInfos checks to leave the progress bar alone.
        ''' </summary>
        Private _progressBarVal As Integer = -1
        Private _sendEnable As Boolean = False
        Private _cancelEnable As Boolean = False
        Private _sendFocus As Boolean = False


        Public Property SendEnable() As Boolean
            Get
                Return _sendEnable
            End Get
            Set(ByVal Value As Boolean)
                _sendEnable = Value
            End Set
        End Property

        Public Property CancelEnable() As Boolean
            Get
                Return _cancelEnable
            End Get
            Set(ByVal Value As Boolean)
                _cancelEnable = Value
            End Set
        End Property

        Public Property SendFocus() As Boolean
            Get
                Return _sendFocus
            End Get
            Set(ByVal Value As Boolean)
                _sendFocus = Value
            End Set
        End Property

        Public Property Percent() As String
            Get
                Return _percent
            End Get
            Set(ByVal Value As String)
                _percent = Value
            End Set
        End Property

        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal Value As String)
                _status = Value
            End Set
        End Property

        Public Property ProgressBarVal() As Integer
            Get
                Return _progressBarVal
            End Get
            Set(ByVal Value As Integer)
                _progressBarVal = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Files picked in the dialog are added checked. With autoload on, the upload starts straight
    ''' away, as it does from the command line.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim s As String
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            For Each s In OpenFileDialog1.FileNames
                clbFiles.Items.Add(s, True)
            Next
        End If

        If (clbFiles.CheckedItems.Count <> 0) And (chkAutoLoad.Checked = True) Then
            startSend()
        End If

    End Sub

    ''' <summary>
    ''' Converts a byte count to KB, MB or GB by dividing by powers of 1024, rounded to the given
    ''' number of decimals. The unit is not case-sensitive. Any other unit returns the byte count
    ''' unchanged, only rounded.
    ''' </summary>
    Public Shared Function TransformByte( _
    ByVal bytes As Long, ByVal unit As String, ByVal precision As Byte) As Double

        unit = unit.ToLower
        Dim newBytes As Double = bytes

        Select Case unit
            Case "kb" : newBytes = (bytes / 1024)
            Case "mb" : newBytes = (bytes / 1048576)
            Case "gb" : newBytes = (bytes / 1073741824)
        End Select

        Return Math.Round(newBytes, precision)

    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveXML()
    End Sub

    ''' <summary>
    ''' Writes the form fields to SiteInfo.xml. When txtNew holds a site id other than "0", the
    ''' existing site with that id is updated in place. Otherwise, if a name was typed, a new site
    ''' is appended with the next free id and selected.
    ''' </summary>
    Private Sub SaveXML()

        Dim fileName As String = applicationPath & "SiteInfo.xml"
        If txtNew.Text <> "0" Or txtNew.Text = "" Then 'Database is open and in Edit
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(fileName)
            Dim node As XmlNode
            ' The id comes from the selected Mylist item, not from txtNew. The combo selection
            ' must therefore point at the site being edited.
            node = xmlDoc.SelectSingleNode(String.Format("/ftpsites/site[@id='{0}']", cbName.Items(cbName.SelectedIndex).ItemData))
            node.ChildNodes.Item(0).InnerText = cbName.Text
            node.ChildNodes.Item(1).InnerText = txtHost.Text
            node.ChildNodes.Item(2).InnerText = txtPort.Text
            node.ChildNodes.Item(3).InnerText = txtUserName.Text
            node.ChildNodes.Item(4).InnerText = cryption(txtPassword.Text)
            ' CheckState is stored as its number (0, 1 or 2). The constructor and
            ' cbName_SelectedIndexChanged assign it straight back.
            node.ChildNodes.Item(5).InnerText = CInt(chkAutoLoad.CheckState)
            node.ChildNodes.Item(6).InnerText = CInt(chkAscii.CheckState)
            xmlDoc.Save(fileName)
            lblPercent.Text = "Site has been saved"
        ElseIf cbName.Text <> "" Then 'Database is open and not in Edit
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(fileName)
            Dim autoId As Integer = 0
            For Each node As XmlNode In xmlDoc.SelectNodes("/ftpsites/site")
                Dim nid As Integer = node.Attributes("id").Value
                ' This finds the largest existing id. For example, ids 1, 3, 2 give 3, and the new
                ' site gets 4; with no sites it gets 1.
                If autoId > nid Then Continue For
                autoId = nid
            Next
            autoId += 1
            Dim siteNode As XmlNode
            ' The elements are appended in the fixed order that the constructor reads by position.
            Dim nameNode, hostNode, portNode, userNode, passwdNode, autoloadNode, uploadNode As XmlElement
            siteNode = xmlDoc.CreateNode(XmlNodeType.Element, "site", "")
            Dim aID As XmlAttribute = xmlDoc.CreateAttribute("id")
            aID.Value = autoId
            siteNode.Attributes.Append(aID)

            '*************************
            'setup element for the SiteName
            nameNode = xmlDoc.CreateElement("sitename")
            nameNode.InnerText = cbName.Text
            siteNode.AppendChild(nameNode)
            '*************************
            'setup element for address
            hostNode = xmlDoc.CreateElement("address")
            hostNode.InnerText = txtHost.Text
            siteNode.AppendChild(hostNode)
            '*************************
            'setup element for the Port
            portNode = xmlDoc.CreateElement("port")
            portNode.InnerText = txtPort.Text
            siteNode.AppendChild(portNode)
            '*************************

            'setup element for the UserName
            userNode = xmlDoc.CreateElement("username")
            userNode.InnerText = txtUserName.Text
            siteNode.AppendChild(userNode)
            '*************************

            'setup element for the Password
            passwdNode = xmlDoc.CreateElement("password")
            passwdNode.InnerText = cryption(txtPassword.Text)
            siteNode.AppendChild(passwdNode)
            '*************************

            'setup element for the autoload
            autoloadNode = xmlDoc.CreateElement("autoload")
            autoloadNode.InnerText = CInt(chkAutoLoad.CheckState)
            siteNode.AppendChild(autoloadNode)
            '*************************

            'setup element for the uploadAscii
            uploadNode = xmlDoc.CreateElement("uploadAscii")
            uploadNode.InnerText = CInt(chkAscii.CheckState)
            siteNode.AppendChild(uploadNode)
            '*************************


            Dim ftpsitesNodes As XmlNodeList = xmlDoc.GetElementsByTagName("ftpsites")
            ' The site goes under the first ftpsites element in the document.
            ftpsitesNodes(0).AppendChild(siteNode)
            xmlDoc.Save(fileName)
            ' The new entry is added to the combo and selected. That triggers
            ' cbName_SelectedIndexChanged, which reloads the fields from the file and puts the new
            ' id into txtNew, so the next save edits rather than duplicates.
            cbName.Items.Add(New Mylist(cbName.Text, autoId))
            txtNew.Text = autoId
            cbName.SelectedIndex = cbName.Items.Count - 1

        End If


    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Try

            ' With no selection there is no id to look up, so the method stops early.
            If cbName.SelectedIndex < 0 Then
                lblPercent.Text = "There is nothing to delete"
                Exit Sub
            End If

            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(applicationPath & "SiteInfo.xml")
            Dim node As XmlNode
            ' The site is found by its id attribute and removed from its parent. The file is then
            ' saved before the combo is changed.
            node = xmlDoc.SelectSingleNode(String.Format("/ftpsites/site[@id='{0}']", cbName.Items(cbName.SelectedIndex).ItemData))
            node.ParentNode.RemoveChild(node)
            xmlDoc.Save(applicationPath & "SiteInfo.xml")

            cbName.Items.Remove(cbName.SelectedItem)
            txtHost.Text = ""
            txtPort.Text = 21
            txtUserName.Text = ""
            txtPassword.Text = ""
            cbName.Text = ""
            cbName.Focus()
            ' "0" marks the form as holding a new, unsaved site, so the next SaveXML appends
            ' instead of editing.
            txtNew.Text = "0"
            chkAutoLoad.Checked = False
            lblPercent.Text = "Site has been deleted"
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the fields for a new site. Port goes back to 21, the usual FTP control port, and
    ''' txtNew is reset to "0" so saving creates a new entry.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click

        Try

            txtHost.Text = ""
            txtPort.Text = 21
            txtUserName.Text = ""
            txtPassword.Text = ""
            cbName.Text = ""
            cbName.Focus()
            txtNew.Text = "0"
            chkAutoLoad.Checked = False
            chkAscii.Checked = False

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the chosen site's values by element name, unlike the constructor, which reads by
    ''' position. It also puts the site's id into txtNew so later saves update that site.
    ''' </summary>
    Private Sub cbName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbName.SelectedIndexChanged

        Try
            ' Clearing the selection (for example, after a delete) raises this event with -1. It
            ' is ignored here.
            If cbName.SelectedIndex < 0 Then Exit Sub
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(applicationPath & "SiteInfo.xml")

            txtNew.Text = cbName.Items(cbName.SelectedIndex).ItemData
            txtHost.Text = xmlDoc.SelectSingleNode(String.Format("ftpsites/site[@id='{0}']/address", cbName.Items(cbName.SelectedIndex).ItemData)).InnerText()
            txtPort.Text = xmlDoc.SelectSingleNode(String.Format("ftpsites/site[@id='{0}']/port", cbName.Items(cbName.SelectedIndex).ItemData)).InnerText()
            txtUserName.Text = xmlDoc.SelectSingleNode(String.Format("ftpsites/site[@id='{0}']/username", cbName.Items(cbName.SelectedIndex).ItemData)).InnerText()
            ' The stored password is shifted back by cryption before it is shown.
            txtPassword.Text = cryption(xmlDoc.SelectSingleNode(String.Format("ftpsites/site[@id='{0}']/password", cbName.Items(cbName.SelectedIndex).ItemData)).InnerText)
            chkAutoLoad.CheckState = Int(xmlDoc.SelectSingleNode(String.Format("ftpsites/site[@id='{0}']/autoload", cbName.Items(cbName.SelectedIndex).ItemData)).InnerText())
            chkAscii.CheckState = Int(xmlDoc.SelectSingleNode(String.Format("ftpsites/site[@id='{0}']/uploadAscii", cbName.Items(cbName.SelectedIndex).ItemData)).InnerText())

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnShortCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShortCut.Click

        Try

            CreateShortCutInSendto()

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub chkTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTop.CheckedChanged
        Try
            If chkTop.Checked = True Then
                Me.TopMost = True
            Else
                Me.TopMost = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Saves first, so a newly typed site gets an id and becomes the selected item. That id is then
    ''' written as defaultsite, which the constructor reads at the next start.
    ''' </summary>
    Private Sub lldefault_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lldefault.LinkClicked
        Try

            SaveXML()
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(applicationPath & "AppSettings.xml")
            xmlDoc.SelectSingleNode("settings/setting[@id='1']/defaultsite").InnerText = cbName.Items(cbName.SelectedIndex).ItemData
            xmlDoc.Save(applicationPath & "AppSettings.xml")
            lblPercent.Text = String.Format("{0} is now the default", cbName.Text)

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Shifts each character by 128: codes below 128 go up and codes above 128 go down. For
    ''' example, 65 becomes 193 and 193 becomes 65. Applying it twice returns the input, so one
    ''' function serves both saving and loading the password.
    ''' </summary>
    Function cryption(ByVal text As String) As String

        ' uses simplest shift to encrypt and retield proper string
        'ASCII Shift +128

        Dim value As String = ""
        For i As Integer = 1 To Len(text)
            '+128 for ASCII chars less than 128
            If Asc(Mid(text, i, 1)) < 128 Then
                value = Asc(Mid(text, i, 1)) + 128
                '-128 for ASCII char greater than 128
            ElseIf Asc(Mid(text, i, 1)) > 128 Then
                value = Asc(Mid(text, i, 1)) - 128
            End If
            ' Mid as a statement replaces the character in place in the local copy of the text,
            ' which is then returned.
            Mid(text, i, 1) = Chr(value)
        Next i
        Return text

    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.uploadtool.example/")
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the dialog that edits the ASCII extension list. SendData re-reads that list from
    ''' AppSettings.xml on each send.
    ''' </summary>
    Private Sub llascii_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llascii.LinkClicked

        Try
            Dim DialogAscii As New AsciiList()
            DialogAscii.ShowDialog()
            If DialogAscii.DialogResult = Windows.Forms.DialogResult.OK Then
                lblPercent.Text = "ASCII list updated"
            Else
                lblPercent.Text = "ASCII list update cancelled"
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The upload counter shared by SendData, UploadFile and ftp_TransferComplete. It is written on
    ''' the worker thread and read in the transfer-complete handler, which runs on the worker thread
    ''' too.
    ''' </summary>
    Public Property iItems() As Integer
        Get
            Return _iItems
        End Get
        Set(ByVal value As Integer)
            _iItems = value
        End Set
    End Property
    Private _iItems As Integer
End Class
