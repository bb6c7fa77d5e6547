Option Compare Text
Public Class frmWordFuyo
    '追加ボタンの処理
    Private Sub btnKettei_Click(sender As Object, e As EventArgs) Handles btnKettei.Click
        ' Each row in the grid selection of frmSyouhin is edited in place, so the change shows at
        ' once in the main form.
        Dim r As DataGridViewRow

        For Each r In frmSyouhin.dgvMain.SelectedRows
            ' The checked radio button picks the side: rdoMae puts the word in front and rdoUshiro
            ' puts it after, e.g. "SALE" with "Bag" gives "SALEBag" or "BagSALE".
            frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_MEI).Value = IIf(rdoMae.Checked = True, txtWord.Text, "") & frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_MEI).Value & IIf(rdoUshiro.Checked = True, txtWord.Text, "")
            frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_MEI).Style.ForeColor = Color.OrangeRed
        Next

    End Sub
    '除去ボタンの処理
    Private Sub btnJyokyo_Click(sender As Object, e As EventArgs) Handles btnJyokyo.Click
        Dim r As DataGridViewRow

        For Each r In frmSyouhin.dgvMain.SelectedRows
            ' Every occurrence of the word in the name is cut out, and the cell gets the same
            ' colour as an added word so that edits stand out.
            frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_MEI).Value = Replace(frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_MEI).Value, txtWord.Text, "")
            frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_MEI).Style.ForeColor = Color.OrangeRed
        Next
    End Sub
    '戻る処理
    Private Sub btnModoru_Click(sender As Object, e As EventArgs) Handles btnModoru.Click
        Me.Close()
    End Sub

    Private Sub frmWordFuyo_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The count is taken once on load, so it shows how many rows the buttons will change when
        ' the form opens.
        lblKen.Text = frmSyouhin.dgvMain.SelectedRows.Count
    End Sub
End Class
