Imports System.IO
Imports System.Reflection
Imports System.Xml

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: their own settings folder, the main form, its message loop and the boxes it opens.
Module Helpers

    Public ReadOnly SettingsFolder As String = MakeSettingsFolder()

    Private Function MakeSettingsFolder() As String
        Dim config As String = Path.Combine(Path.GetTempPath(), "niftyftp-tests-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config)
        Directory.CreateDirectory(Path.Combine(config, "NiftyFTP"))
        Return Path.Combine(config, "NiftyFTP")
    End Function

    ' sites: {sitename, address, port, username, password (plain), autoload, uploadAscii}, ids from 1
    Public Sub WriteSettings(ByVal defaultSite As Integer, ByVal ParamArray sites As String()())
        File.WriteAllText(Path.Combine(SettingsFolder, "AppSettings.xml"),
            "<settings><setting id=""1""><name></name><serial></serial><defaultsite>" & defaultSite &
            "</defaultsite><ascii>.txt,.htm,.html,.css</ascii></setting></settings>")
        Dim doc As New XmlDocument
        doc.LoadXml("<ftpsites/>")
        For i As Integer = 0 To sites.Length - 1
            Dim site As XmlElement = doc.CreateElement("site")
            site.SetAttribute("id", (i + 1).ToString())
            Dim names As String() = {"sitename", "address", "port", "username", "password", "autoload", "uploadAscii"}
            For j As Integer = 0 To names.Length - 1
                site.AppendChild(doc.CreateElement(names(j))).InnerText = If(j = 4, Shift(sites(i)(j)), sites(i)(j))
            Next
            doc.DocumentElement.AppendChild(site)
        Next
        doc.Save(Path.Combine(SettingsFolder, "SiteInfo.xml"))
    End Sub

    ' the password as SiteInfo.xml stores it: each character shifted by 128
    Public Function Shift(ByVal text As String) As String
        Return New String(text.Select(Function(c) ChrW(AscW(c) + 128)).ToArray())
    End Function

    Public Function ReadSettings(ByVal file As String) As XmlDocument
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(SettingsFolder, file))
        Return doc
    End Function

    ' the main form as the program makes it, shown, with the list of files emptied of the test host's own arguments
    Public Function OpenMainForm() As Global.NiftyFTP.NiftyFTP
        Dim form As New Global.NiftyFTP.NiftyFTP
        form.clbFiles.Items.Clear()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Function StatusText(ByVal form As Global.NiftyFTP.NiftyFTP) As String
        Return form.StatusStrip1.Items("lblPercent").Text
    End Function

    ' calls a control's protected On... method, as a key or a click of the user's would
    Public Sub Raise(ByVal control As Control, ByVal onMethod As String, ByVal e As EventArgs)
        control.GetType().GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    ' runs the message loop until the condition holds
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition()
            If Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

End Module

' While it lives, answers each modal box that opens (a message box or a dialog) on the box's own thread.
Public Class BoxAnswerer
    Implements IDisposable

    Private ReadOnly timer As New Timer With {.Interval = 100}
    Public ReadOnly Seen As New List(Of Form)

    Public Sub New(ByVal answer As Action(Of Form))
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If box.Modal AndAlso Not Seen.Contains(box) Then
                        Seen.Add(box)
                        box.BeginInvoke(answer, box)
                    End If
                Next
            End Sub
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
