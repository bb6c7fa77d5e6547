Option Compare Text
''' <summary>
''' Image library (R-Cabinet) browser window opened by frmMain.
''' </summary>
Public Class frmGazou
    Private Sub frmGazou_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' frmMain_Load sets the defaults; closing keeps the user's geometry for the next opening.
        Me.Top = pubGazouFormTop
        Me.Left = pubGazouFormLeft
        Me.Height = pubGazouFormHeight
        Me.Width = pubGazouFormWidth
    End Sub

    Private Sub frmGazou_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            pubGazouFormTop = Me.Top
            pubGazouFormLeft = Me.Left
            pubGazouFormHeight = Me.Height
            pubGazouFormWidth = Me.Width
        End If
    End Sub

    Private Sub frmGazou_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        webMain.Height = Me.Height - webMain.Top - 50
        webMain.Width = Me.Width - webMain.Left - 30
    End Sub

    Private Sub webMain_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles webMain.DocumentCompleted
        Me.Text = webMain.DocumentTitle
    End Sub
End Class
