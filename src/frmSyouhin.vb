' Shows a product list in a grid, read from a comma-separated file beside the executable, and lets
' the user edit names, prices, an apply flag, a point multiplier and a point period before writing
' the grid back to the same file. funGetCsv turns each line into a row, and btnHozon_Click
' reverses each conversion so a saved file loads back as the same rows. blnKoushinFlag is set by
' any cell value change and cleared after a load or save; it drives the discard prompt on closing.
' The remaining handlers open other forms, and Option Compare Text makes the string comparisons
' here case-insensitive.
Option Compare Text
Public Class frmSyouhin

    ''' <summary>
    ''' Built on each management-number click and passed to frmSub's browser.
    ''' </summary>
    Dim strUrl As String
    ''' <summary>
    ''' True once a cell value has changed since the last load or save.
    ''' </summary>
    Dim blnKoushinFlag As Boolean

    ''' <summary>
    ''' Clears the grid and refills it from the file, numbering rows from 1. Returns True only after
    ''' reading to the end. An error while opening the file is not caught here. It uses file number
    ''' 1, the same number btnHozon_Click uses.
    ''' </summary>
    Private Function funGetCsv() As Boolean

        Dim strPath As String
        Dim strLine As String
        funGetCsv = False

        dgvMain.Rows.Clear()
        strPath = Application.StartupPath & "\" & pubSyouhinFileName

        FileOpen(1, strPath, OpenMode.Input)

        Dim i As Integer = 0
        While Not EOF(1)

            i = i + 1
            strLine = LineInput(1)
            Dim r As New DataGridViewRow()
            r.CreateCells(dgvMain)

            With r
                Dim s() As String = strLine.Split(","c)
                ' A line with five or fewer fields is padded to 13. The multiplier is set to "0"
                ' and every period part to "-". A fifth field that was already present is
                ' overwritten.
                If s.GetUpperBound(0) <= 4 Then
                    'no data..
                    ReDim Preserve s(0 To 13 - 1)
                    s(4) = "0"
                    s(5) = "-"
                    s(6) = "-"
                    s(7) = "-"
                    s(8) = "-"
                    s(9) = "-"
                    s(10) = "-"
                    s(11) = "-"
                    s(12) = "-"
                End If
                .Cells(conSYOUHIN_NO).Value = i
                .Cells(conSYOUHIN_KANRI_ID).Value = s(0)
                .Cells(conSYOUHIN_MEI).Value = s(1)
                ' Adds thousands separators, so "1500" shows as "1,500". The final 0 placeholder
                ' makes a price of 0 show as "0" and not blank.
                .Cells(conSYOUHIN_HANBAIKAKAKU).Value = String.Format("{0:###,###,##0}", CInt(s(2)))
                ' Only "1" checks the box. Any other value leaves it unchecked.
                .Cells(conSYOUHIN_TEKIYOU).Value = IIf(s(3) = "1", True, False)

                ' Maps codes "2" through "10" to their "n倍" labels and the changed code to its
                ' name. Everything else falls to the no-designation name, and btnHozon_Click saves
                ' that name back as "0".
                Select Case s(4)
                    Case "2"
                        .Cells(conSYOUHIN_POINT).Value = "2倍"
                    Case "3"
                        .Cells(conSYOUHIN_POINT).Value = "3倍"
                    Case "4"
                        .Cells(conSYOUHIN_POINT).Value = "4倍"
                    Case "5"
                        .Cells(conSYOUHIN_POINT).Value = "5倍"
                    Case "6"
                        .Cells(conSYOUHIN_POINT).Value = "6倍"
                    Case "7"
                        .Cells(conSYOUHIN_POINT).Value = "7倍"
                    Case "8"
                        .Cells(conSYOUHIN_POINT).Value = "8倍"
                    Case "9"
                        .Cells(conSYOUHIN_POINT).Value = "9倍"
                    Case "10"
                        .Cells(conSYOUHIN_POINT).Value = "10倍"
                    Case conSYOUHIN_POINT_HENKOUZUMI_KUBUN
                        .Cells(conSYOUHIN_POINT).Value = conSYOUHIN_POINT_HENKOUZUMI_NAME
                    Case Else
                        .Cells(conSYOUHIN_POINT).Value = conSYOUHIN_POINT_SHITEINASHI_NAME
                End Select
                ' Joins fields 5 to 12 as four "/"-separated parts on each side of "～". Eight "-"
                ' fields give "-/-/-/-～-/-/-/-", the exact text btnHozon_Click looks for.
                .Cells(conSYOUHIN_POINT_KIKAN).Value = s(5) & "/" & s(6) & "/" & s(7) & "/" & s(8) & "～" & s(9) & "/" & s(10) & "/" & s(11) & "/" & s(12)


            End With

            dgvMain.Rows.Add(r)

        End While

        FileClose(1)
        funGetCsv = True
        ' Cleared last, so changes made while the rows were filled do not count as user edits.
        blnKoushinFlag = False
    End Function

    ''' <summary>
    ''' Asks only when there are unsaved edits. Answering No cancels the close; Yes closes and
    ''' discards the edits.
    ''' </summary>
    Private Sub frmSyouhin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If blnKoushinFlag = True Then
            Dim btn As MsgBoxResult = MsgBox("編集内容に変更がありますが保存せずに終了してもよいですか？" & vbCrLf & "この画面の編集内容は破棄されます。", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "編集内容の破棄確認")
            If btn = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub frmSyouhin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' With a file present it loads directly. Otherwise the user may fetch data through
        ' frmKaiseki and then load.
        If System.IO.File.Exists(Application.StartupPath & "\" & pubSyouhinFileName) Then
            funGetCsv()
        Else

            Dim btn As MsgBoxResult = MsgBox("楽天市場RMSから商品情報を取得しますか？" & vbCrLf & "件数が多い場合処理に時間がかかります。" & vbCrLf & "また、回線状況によっても処理時間が異なります。", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "楽天市場RMSから最新商品情報の取得")
            If btn = MsgBoxResult.Yes Then
                frmKaiseki.ShowDialog()
                funGetCsv()
            Else
                ' These four buttons stay disabled until btnKaiseki_Click fetches data and enables
                ' them.
                btnCK.Enabled = False
                btnWord.Enabled = False
                btnHozon.Enabled = False
                btnJikkou.Enabled = False
            End If
            blnKoushinFlag = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps the grid filling the form with fixed margins and keeps btnModoru pinned to the right
    ''' edge.
    ''' </summary>
    Private Sub frmSyouhin_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        dgvMain.Height = Me.Height - dgvMain.Top - 50
        dgvMain.Width = Me.Width - dgvMain.Left - 20
        btnModoru.Left = Me.Width - btnModoru.Width - 30
    End Sub

    ''' <summary>
    ''' Overwrites the file with one 13-field line per grid row. The Finally releases file number 1
    ''' even if a row throws. In that case the message and the flag reset are skipped, so the edits
    ''' still count as unsaved.
    ''' </summary>
    Private Sub btnHozon_Click(sender As Object, e As EventArgs) Handles btnHozon.Click

        Dim strPath As String
        Dim strLine As String

        strPath = Application.StartupPath & "\" & pubSyouhinFileName
        FileOpen(1, strPath, OpenMode.Output)

        Dim intI As Integer
        Try
            For intI = 0 To dgvMain.Rows.Count - 1
                strLine = ""

                strLine = strLine & dgvMain.Rows(intI).Cells(conSYOUHIN_KANRI_ID).Value & ","
                strLine = strLine & dgvMain.Rows(intI).Cells(conSYOUHIN_MEI).Value & ","
                ' Strips the separators that the load added, so "1,500" is written as 1500 and
                ' does not split into two fields.
                strLine = strLine & Replace(CStr(dgvMain.Rows(intI).Cells(conSYOUHIN_HANBAIKAKAKU).Value), ",", "") & ","
                ' An unchecked or empty cell writes "0", matching the load rule that only "1"
                ' means checked.
                strLine = strLine & IIf(dgvMain.Rows(intI).Cells(conSYOUHIN_TEKIYOU).Value = True, "1", "0") & ","

                Select Case dgvMain.Rows(intI).Cells(conSYOUHIN_POINT).Value
                    Case "2倍"
                        strLine = strLine & "2,"
                    Case "3倍"
                        strLine = strLine & "3,"
                    Case "4倍"
                        strLine = strLine & "4,"
                    Case "5倍"
                        strLine = strLine & "5,"
                    Case "6倍"
                        strLine = strLine & "6,"
                    Case "7倍"
                        strLine = strLine & "7,"
                    Case "8倍"
                        strLine = strLine & "8,"
                    Case "9倍"
                        strLine = strLine & "9,"
                    Case "10倍"
                        strLine = strLine & "10,"
                    Case conSYOUHIN_POINT_HENKOUZUMI_NAME
                        strLine = strLine & conSYOUHIN_POINT_HENKOUZUMI_KUBUN & ","
                    Case Else
                        strLine = strLine & "0,"
                End Select

                Dim strKikanText As String = CStr(dgvMain.Rows(intI).Cells(conSYOUHIN_POINT_KIKAN).Value)
                ' The placeholder period from a padded line is written back as eight "-" fields.
                If strKikanText = "-/-/-/-～-/-/-/-" Then
                    strLine = strLine & "-,"
                    strLine = strLine & "-,"
                    strLine = strLine & "-,"
                    strLine = strLine & "-,"
                    strLine = strLine & "-,"
                    strLine = strLine & "-,"
                    strLine = strLine & "-,"
                    strLine = strLine & "-"
                Else
                    ' The text built at load: four parts per side split by "/", and "～" between the
                    ' sides. Each part is written as it stands, whatever its width; a missing part is
                    ' written empty, so the line keeps its 13 fields.
                    Dim strKikan() As String = strKikanText.Split("/"c, "～"c)
                    ReDim Preserve strKikan(7)
                    strLine = strLine & strKikan(0) & ","
                    strLine = strLine & strKikan(1) & ","
                    strLine = strLine & strKikan(2) & ","
                    strLine = strLine & strKikan(3) & ","
                    strLine = strLine & strKikan(4) & ","
                    strLine = strLine & strKikan(5) & ","
                    strLine = strLine & strKikan(6) & ","
                    strLine = strLine & strKikan(7)
                End If

                ' PrintLine ends each record with a newline, so every grid row becomes one line
                ' that funGetCsv reads back.
                PrintLine(1, strLine)

            Next
        Finally
            FileClose(1)
        End Try

        MsgBox("編集内容を保存しました。", MsgBoxStyle.Information, Me.Text)
        blnKoushinFlag = False

    End Sub

    ''' <summary>
    ''' Counts the checked rows first. With none it stops with an error; otherwise it confirms the
    ''' count and opens frmTekiyou without blocking this form.
    ''' </summary>
    Private Sub btnJikkou_Click(sender As Object, e As EventArgs) Handles btnJikkou.Click
        Dim intI As Integer

        Dim cnt As Integer
        For intI = 0 To dgvMain.Rows.Count - 1
            If dgvMain.Rows(intI).Cells(conSYOUHIN_TEKIYOU).Value = True Then
                cnt = cnt + 1
            End If
        Next

        If cnt <= 0 Then
            MsgBox("適用にチェックがありません。" & vbCrLf & "対象となる商品の適用欄をチェックしてください。", MsgBoxStyle.Critical, "楽天市場RMSへ適用")
            Exit Sub
        End If

        Dim btn As MsgBoxResult = MsgBox("チェックされた対象" & cnt & "件を楽天市場RMSへ適用しますか？" & vbCrLf & "件数が多い場合処理に時間がかかります。", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "楽天市場RMSへ適用")
        If btn = MsgBoxResult.Yes Then
            frmTekiyou.Show()
        End If
    End Sub

    ''' <summary>
    ''' The fetch runs only when frmKaisekiJ leaves blnRFlag True. After that the grid reloads and
    ''' the four edit buttons are enabled.
    ''' </summary>
    Private Sub btnKaiseki_Click(sender As Object, e As EventArgs) Handles btnKaiseki.Click
        frmKaisekiJ.ShowDialog()

        If frmKaisekiJ.blnRFlag = True Then
            frmKaiseki.ShowDialog()
            funGetCsv()
            btnCK.Enabled = True
            btnWord.Enabled = True
            btnHozon.Enabled = True
            btnJikkou.Enabled = True

        End If
    End Sub

    Private Sub dgvMain_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMain.CellContentClick

        ' Header clicks arrive with RowIndex -1 and are ignored.
        If e.RowIndex >= 0 Then
            Dim senderGrid = DirectCast(sender, DataGridView)

            'manage number click
            If senderGrid.Columns(e.ColumnIndex).Name = "Column2" Then
                frmSub.Show()
                ' The URL uses pubShop_bid and the clicked row's management ID. frmSub is shown
                ' before it navigates.
                strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?__event=RI03_001_002&shop_bid=" & pubShop_bid & "&mng_number=" & dgvMain.Rows(e.RowIndex).Cells(conSYOUHIN_KANRI_ID).Value
                frmSub.webMain.Navigate(strUrl)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Works as a toggle over the selected rows. If any selected row is unchecked, all selected
    ''' rows become checked; if all are checked, all become unchecked. With three rows selected and
    ''' one unchecked, all three end checked. With no selection, nothing happens.
    ''' </summary>
    Private Sub btnCK_Click(sender As Object, e As EventArgs) Handles btnCK.Click
        Dim blnCk As Boolean = False
        For Each r As DataGridViewRow In dgvMain.SelectedRows
            If dgvMain.Rows(r.Index).Cells(conSYOUHIN_TEKIYOU).Value = False Then
                blnCk = True
                Exit For
            End If
        Next
        For Each r As DataGridViewRow In dgvMain.SelectedRows
            dgvMain.Rows(r.Index).Cells(conSYOUHIN_TEKIYOU).Value = blnCk
        Next
    End Sub

    Private Sub btnWord_Click(sender As Object, e As EventArgs) Handles btnWord.Click

        ' The check is on the row count only. An empty grid stops here, while a filled grid with
        ' no selection still opens frmWordFuyo.
        If dgvMain.Rows.Count <= 0 Then
            MsgBox("商品が選択されていません。" & vbCrLf & "対象となる商品を青色選択してください。", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        frmWordFuyo.ShowDialog()

    End Sub

    Private Sub btnModoru_Click(sender As Object, e As EventArgs) Handles btnModoru.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fires for every value change, including checkbox toggles from btnCK_Click, so those also
    ''' trigger the close prompt.
    ''' </summary>
    Private Sub dgvMain_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMain.CellValueChanged

        blnKoushinFlag = True

    End Sub

    Private Sub btnPoint_Click(sender As Object, e As EventArgs) Handles btnPoint.Click
        ' As in btnWord_Click, only an empty grid stops here.
        If dgvMain.Rows.Count <= 0 Then
            MsgBox("商品が選択されていません。" & vbCrLf & "対象となる商品を青色選択してください。", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        frmPoint.ShowDialog()

    End Sub
    ''' <summary>
    ''' Colors edited cells and checks the name column: the name must not be empty, must fit in 255
    ''' Shift-JIS bytes and must contain no comma. A comma would shift every later field when the
    ''' saved line is split on load.
    ''' </summary>
    Private Sub dgvMain_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvMain.CellValidating
        Dim senderGrid = DirectCast(sender, DataGridView)
        If e.RowIndex = senderGrid.NewRowIndex Then Return
        ' Unchanged cells are skipped, so only real edits are colored and checked. Mono never sets
        ' IsCurrentCellDirty, so the edited text is compared with the cell's value as well.
        If senderGrid.IsCurrentCellDirty = False And e.FormattedValue.ToString = CStr(senderGrid(e.ColumnIndex, e.RowIndex).FormattedValue) Then Return '//高速化策
        ' The color stays after the edit is committed. Only a reload rebuilds the rows with their
        ' default style.
        senderGrid(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.OrangeRed

        If senderGrid.Columns(e.ColumnIndex).Name = "Column3" Then
            If e.FormattedValue.ToString = "" Then
                MsgBox("商品名が未入力です。商品名に文字を入力してください。" & vbCrLf & "入力内容をキャンセルします。", MsgBoxStyle.Critical, "商品名の入力エラー")
                'これがないと例外に引っかかってしまいます
                senderGrid.CancelEdit()
                e.Cancel = True
            End If
            ' Full-width characters count as two bytes, so 128 full-width characters make 256
            ' bytes and are rejected. The edit is not cancelled here, so the typed text stays in
            ' the cell for shortening.
            If System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(e.FormattedValue.ToString) > 255 Then
                MsgBox("商品名が127文字(半角255文字)以上となっています。商品名を短くしてください。" & vbCrLf & "入力文字数" & System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(e.FormattedValue.ToString) & "文字(半角換算値)", MsgBoxStyle.Critical, "商品名の入力エラー")
                e.Cancel = True
            End If
            ' An explicit binary compare, whatever Option Compare Text says.
            If InStr(e.FormattedValue.ToString, ",", CompareMethod.Binary) > 0 Then
                MsgBox("商品名に使用できない文字「,」が入力されています。" & vbCrLf & "入力内容をキャンセルします。", MsgBoxStyle.Critical, "商品名の入力エラー")
                senderGrid.CancelEdit()
                e.Cancel = True

            End If

        End If
    End Sub

    ''' <summary>
    ''' Once a cell passes validation, clears any error text on its row.
    ''' </summary>
    Private Sub dgvMain_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMain.CellValidated
        Dim senderGrid = DirectCast(sender, DataGridView)
        senderGrid.Rows(e.RowIndex).ErrorText = Nothing
    End Sub
End Class
