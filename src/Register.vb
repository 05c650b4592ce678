Imports System.Xml

''' <summary>
''' A registration dialog: the serial must equal the name's hash from
''' My.Application.CalculateMD5Hash with its dashes removed. Only then are both the name and the
''' serial written into the first setting of AppSettings.xml, in the per-user NiftyFTP data folder,
''' and the dialog closes with OK.
''' </summary>
Public Class Register

    Dim applicationPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NiftyFTP\"

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        'the serial must be the one the start checks for this name
        If txtSerial.Text <> My.Application.CalculateMD5Hash(txtName.Text).Replace("-", "") Then
            MessageBox.Show("The serial is not valid for this name", "Register", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A mismatch leaves the file untouched and the dialog open.
            Exit Sub
        End If

        Dim CXMLFile As New XmlDocument
        CXMLFile.Load(applicationPath & "AppSettings.xml")
        CXMLFile.SelectSingleNode("settings/setting[@id='1']/name").InnerText = txtName.Text
        CXMLFile.SelectSingleNode("settings/setting[@id='1']/serial").InnerText = txtSerial.Text
        CXMLFile.Save(applicationPath & "AppSettings.xml")
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
