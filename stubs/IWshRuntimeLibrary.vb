' Stand-in for the Windows Script Host COM library (IWshRuntimeLibrary), which is not to be had off Windows.
' It has only the members that NiftyFTP calls; a shortcut is saved as a small text file of its fields.
Namespace Global.IWshRuntimeLibrary

    <System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Public Function FileExists(ByVal path As String) As Boolean
            Return System.IO.File.Exists(path)
        End Function
    End Class

    Public Class WshShell
        Public Function CreateShortcut(ByVal path As String) As Object
            Return New IWshShortcut With {.FullName = path}
        End Function
    End Class

    Public Class IWshShortcut
        Public Property FullName As String
        Public Property TargetPath As String
        Public Property WindowStyle As Integer
        Public Property Description As String
        Public Property WorkingDirectory As String
        Public Property IconLocation As String

        Public Sub Save()
            System.IO.File.WriteAllLines(FullName, {"TargetPath=" & TargetPath, "WindowStyle=" & WindowStyle,
                "Description=" & Description, "WorkingDirectory=" & WorkingDirectory, "IconLocation=" & IconLocation})
        End Sub
    End Class

End Namespace
