' Stand-in for the EnterpriseDT.Net.Ftp library, which no registry here serves.
' It has only the members that NiftyFTP calls and hands the FTP work on to FluentFTP.
Namespace Global.EnterpriseDT.Net.Ftp

    Public Enum FTPConnectMode
        PASV
    End Enum

    Public Enum FTPTransferType
        BINARY
        ASCII
    End Enum

    Public Class TransferEventArgs
        Inherits EventArgs
    End Class

    Public Class BytesTransferredEventArgs
        Inherits EventArgs
        ' bytes of the file being sent so far
        Public ByteCount As Long
    End Class

    Public Class FTPClient
        Private client As Global.FluentFTP.FtpClient

        Public Property RemoteHost As String
        Public Property ControlPort As Integer = 21
        ' passive, as FluentFTP is by default
        Public Property ConnectMode As FTPConnectMode
        ' the type of the next Put
        Public Property TransferType As FTPTransferType

        Public Event TransferStartedEx As EventHandler(Of TransferEventArgs)
        Public Event TransferCompleteEx As EventHandler(Of TransferEventArgs)
        Public Event BytesTransferred As EventHandler(Of BytesTransferredEventArgs)

        Public Sub Connect()
            client = New Global.FluentFTP.FtpClient(RemoteHost, ControlPort)
            ' ChDir("..") goes up a level
            client.Config.SanitizeTraversal = False
        End Sub

        ' FluentFTP opens the session and logs in at once
        Public Sub Login(ByVal user As String, ByVal password As String)
            client.Credentials = New System.Net.NetworkCredential(user, password)
            client.Connect()
        End Sub

        Public Sub ChDir(ByVal dir As String)
            client.SetWorkingDirectory(dir)
        End Sub

        ' a folder that is already on the server is refused, as the server refuses MKD
        Public Sub MkDir(ByVal dir As String)
            If Not client.CreateDirectory(dir) Then Throw New System.IO.IOException(dir & ": folder already exists")
        End Sub

        Public Function Exists(ByVal remoteFile As String) As Boolean
            Return client.FileExists(remoteFile)
        End Function

        Public Sub Put(ByVal localPath As String, ByVal remoteFile As String)
            client.Config.UploadDataType = If(TransferType = FTPTransferType.ASCII, Global.FluentFTP.FtpDataType.ASCII, Global.FluentFTP.FtpDataType.Binary)
            RaiseEvent TransferStartedEx(Me, New TransferEventArgs)
            client.UploadFile(localPath, remoteFile, Global.FluentFTP.FtpRemoteExists.Overwrite, False, Global.FluentFTP.FtpVerify.None,
                              Sub(p) RaiseEvent BytesTransferred(Me, New BytesTransferredEventArgs With {.ByteCount = p.TransferredBytes}))
            RaiseEvent TransferCompleteEx(Me, New TransferEventArgs)
        End Sub

        Public Sub Quit()
            client.Disconnect()
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return client IsNot Nothing AndAlso client.IsConnected
            End Get
        End Property

        Public ReadOnly Property Connected As Boolean
            Get
                Return IsConnected
            End Get
        End Property
    End Class

End Namespace
