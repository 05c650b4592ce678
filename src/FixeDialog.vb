''' <summary>
''' Asks the user to confirm an action on a name that already exists on the server. The name comes
''' through the constructor and is shown on load, and only Button1 returns OK.
''' </summary>
Public Class FixeDialog

    Dim param As String

    Sub New(ByVal newParameter As String)
        InitializeComponent()
        param = newParameter
    End Sub

    Private Sub FixeDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Enter and Esc are mapped to the two buttons.
        Me.AcceptButton = Button1
        Me.CancelButton = Button2

        Me.Label1.Text = param & " exists on server"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

End Class
