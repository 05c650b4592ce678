Imports System.IO
Imports System.Xml

Public Class AsciiList
    ''' <summary>
    ''' Per-user settings folder under roaming application data; the constructor and Save both read
    ''' and write AppSettings.xml here.
    ''' </summary>
    Dim applicationPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NiftyFTP\"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim asciiExtensions As String
        Dim CXMLFile As New XmlDocument
        ' Load throws if the file is missing or malformed, and that exception escapes the
        ' constructor, so the form is never created.
        CXMLFile.Load(applicationPath & "AppSettings.xml")
        ' Add any initialization after the InitializeComponent() call.
        asciiExtensions = CXMLFile.SelectSingleNode("settings/setting[@id='1']/ascii").InnerText
        RichTextBox1.Text = asciiExtensions
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim CXMLFile As New XmlDocument
        ' The file is reloaded rather than kept from construction, so only the ascii node is
        ' replaced and other settings written since the form opened survive.
        CXMLFile.Load(applicationPath & "AppSettings.xml")
        'Change Values
        CXMLFile.SelectSingleNode("settings/setting[@id='1']/ascii").InnerText = RichTextBox1.Text
        'Save File
        CXMLFile.Save(applicationPath & "AppSettings.xml")
        ' Setting DialogResult closes a modally shown form and reports the save, while Cancel
        ' closes it without OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
