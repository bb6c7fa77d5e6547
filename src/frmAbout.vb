Option Compare Text
Public Class frmAbout
    ''' <summary>
    ''' No comment is needed on this line.
    ''' </summary>
    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Shows the application's assembly version, read through My.Application.Info, after a
        ' fixed Japanese label.
        lblVersion.Text = "バージョン " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
