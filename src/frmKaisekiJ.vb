' Dialog that checks the extraction text and reports through the public blnRFlag whether it was
' confirmed, so a caller can read the flag after the form closes.
Option Compare Text

Public Class frmKaisekiJ
    Public blnRFlag As Boolean
 
    Private Sub frmKaisekiJ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on every load so a reused instance starts unconfirmed.
        blnRFlag = False
    End Sub

    Private Sub btnKettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKettei.Click

        ' Text is checked only when rdoJhouken0 is unselected; trimmed text needs two or more
        ' characters, so " a " becomes "a" and is rejected.
        If rdoJhouken0.Checked = False Then
            If Trim(txtString.Text) = "" Then
                MsgBox("抽出文字が入力されていせん。" & vbCrLf & _
                         "抽出に使いたい文字を入力してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End If

            If Trim(txtString.Text).Length = 1 Then
                MsgBox("抽出文字が１文字です。" & vbCrLf & _
                       "抽出に使いたい文字は２文字以上を入力してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End If
        End If
        blnRFlag = True
        Me.Close()

    End Sub

    Private Sub btnModoru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModoru.Click
        blnRFlag = False
        Me.Close()
    End Sub
End Class
