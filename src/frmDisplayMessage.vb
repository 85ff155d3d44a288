''' <summary>
''' The program's message dialog: the title as caption, a bold heading, the text and an OK button.
''' </summary>
Public Class frmDisplayMessage

    Public Sub New(ByVal txtMessage As String, ByVal txtHeading As String, ByVal txtTitle As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = txtTitle
        lblHeading.Text = txtHeading
        lblMessageText.Text = txtMessage
    End Sub

    'OK
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
