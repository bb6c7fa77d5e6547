Option Compare Text
''' <summary>
''' Sub-window browser for the RMS screens that frmMain and frmSyouhin route here.
''' </summary>
Public Class frmSub
    Private Sub frmSub_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' frmMain_Load sets the defaults; closing keeps the user's geometry for the next opening.
        Me.Top = pubSubFormTop
        Me.Left = pubSubFormLeft
        Me.Height = pubSubFormHeight
        Me.Width = pubSubFormWidth
    End Sub

    Private Sub frmSub_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            pubSubFormTop = Me.Top
            pubSubFormLeft = Me.Left
            pubSubFormHeight = Me.Height
            pubSubFormWidth = Me.Width
        End If
    End Sub

    Private Sub frmSub_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        webMain.Height = Me.Height - webMain.Top - 50
        webMain.Width = Me.Width - webMain.Left - 30
    End Sub

    Private Sub webMain_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles webMain.DocumentCompleted
        Me.Text = webMain.DocumentTitle
    End Sub
End Class
