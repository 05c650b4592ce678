Imports System.IO
Imports System.Xml

Namespace My

Partial Friend Class MyApplication

    ''' <summary>
    ''' Same settings folder as the other forms use.
    ''' </summary>
    Dim applicationPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NiftyFTP\"

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Try
            Dim cpath As String
            Dim cFile As New XmlDocument
            Dim serNum As String
            Dim outname As String

            cFile.Load(applicationPath & "AppSettings.xml")
            ' The stored serial and the name it must match both come from the first setting
            ' element with id 1.
            serNum = cFile.SelectSingleNode("settings/setting[@id='1']/serial").InnerText
            cpath = cFile.SelectSingleNode("settings/setting[@id='1']/name").InnerText
            ' The expected serial is the MD5 of the name's ASCII bytes in BitConverter hex form,
            ' so "0A-1B-…" becomes "0A1B…": 32 hex characters once the dashes are removed.
            outname = CalculateMD5Hash(cpath)
            outname = outname.Replace("-", "")
            If serNum <> outname Then
                Dim RegBox As New Global.NiftyFTP.Register
                ' On a mismatch the registration form is shown modally, and any result other than
                ' OK cancels startup before the main form opens.
                RegBox.ShowDialog()
                If RegBox.DialogResult <> Windows.Forms.DialogResult.OK Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function CalculateMD5Hash(ByVal input As String) As String
        ' step 1, calculate MD5 hash from input
        Dim md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
        ' ASCII encoding turns each non-ASCII character into '?', so names that differ only in
        ' such characters produce the same hash.
        Dim inputBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(input)
        Dim hash As Byte() = md5.ComputeHash(inputBytes)

        ' step 2, convert byte array to hex string
        Return BitConverter.ToString(hash)

    End Function

    ''' <summary>
    ''' A later launch is redirected here, and each of its command-line arguments is added to the
    ''' main form's file list as a checked entry.
    ''' </summary>
    Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
        Dim s As String
        For Each s In e.CommandLine
            Global.NiftyFTP.NiftyFTP.clbFiles.Items.Add(s, True)
        Next
        ' When at least one entry is checked and auto-load is on, the send button's click handler
        ' is run programmatically.
        If Global.NiftyFTP.NiftyFTP.clbFiles.CheckedItems.Count <> 0 And Global.NiftyFTP.NiftyFTP.chkAutoLoad.Checked = True Then
            Global.NiftyFTP.NiftyFTP.btnSend.PerformClick()
        End If
    End Sub
End Class

End Namespace
