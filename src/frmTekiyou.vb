' Drives a WebBrowser through the Rakuten RMS item edit page once for each grid row in frmSyouhin
' whose apply checkbox is ticked, filling in the name, point rate and point period, then
' submitting. intJyoutai is a small state machine advanced by DocumentCompleted: state 1 fills and
' submits the edit page, state 2 handles the submit response and moves to the next ticked row, and
' state 3 ends the run. Load starts the chain by navigating to the first ticked row. Option
' Compare Text makes the string comparisons on the point column case-insensitive text comparisons.
Option Compare Text

''' <summary>
''' 楽天市場商品情報適用クラス
''' </summary>
Public Class frmTekiyou
    ''' <summary>
    ''' Values used: 1 means the next page load is an edit page, 2 means it is the submit response,
    ''' 3 means finished. Any load in state 3 falls through the Select and is ignored.
    ''' </summary>
    Dim intJyoutai As Integer '実行状態 
    Dim strUrl As String
    ''' <summary>
    ''' Index into dgvMain.Rows, not a count of ticked rows.
    ''' </summary>
    Dim intRowIndex As Integer '内部的なRowIndex
    ''' <summary>
    ''' 1-based ordinal of the item being processed, so it counts the current item before it is
    ''' submitted.
    ''' </summary>
    Dim intKoushinKensuu As Integer '進捗件数
    ''' <summary>
    ''' The stop button only sets this flag. It is read at the next edit-page load, so a submit
    ''' already under way still completes.
    ''' </summary>
    Dim blnStopFlag As Boolean
    Dim intRowCount As Integer '要素数 

    ''' <summary>
    ''' 引数なしのコンストラクタ
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォームデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub


    ''' <summary>
    ''' 適用中の状態表示
    ''' </summary>
    Private Function funDispInfo() As Boolean
        ' Example: the third of five ticked rows shows 3/5, followed by that row's management ID
        ' and name.
        lblInfo.Text = "適用実行中　" & intKoushinKensuu & "/" & intRowCount & "件目　処理中の商品→" & frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_KANRI_ID).Value & "　" & frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_MEI).Value
        Return True
    End Function

    Private Sub frmTekiyou_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '中止フラグを初期化
        blnStopFlag = False

        '適用対象のIndex
        intRowIndex = 0

        '要素数の取得 
        For i As Integer = 0 To frmSyouhin.dgvMain.Rows.Count - 1
            ' This count is the denominator in the progress text.
            If frmSyouhin.dgvMain.Rows(i).Cells(conSYOUHIN_TEKIYOU).Value = True Then '適用チェックボックスにチェックが入っている行を加算
                ' Accumulates onto the field's current value.
                intRowCount = intRowCount + 1
            End If
        Next

        '最初の適用対象のIndexを算出
        For i As Integer = 0 To frmSyouhin.dgvMain.Rows.Count - 1
            If frmSyouhin.dgvMain.Rows(i).Cells(conSYOUHIN_TEKIYOU).Value = True Then '適用チェックボックスにチェックが入っていたら
                ' Only the first ticked row is taken here. Later rows are found in
                ' DocumentCompleted.
                intRowIndex = i
                Exit For
            End If
        Next
        ' Set before navigating so the first DocumentCompleted fills the edit page.
        intJyoutai = 1 '実行状態
        'URL作成
        strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?__event=RI03_001_002&shop_bid=" & pubShop_bid & "&mng_number=" & frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_KANRI_ID).Value
        'URL
        webMain.Navigate(strUrl)
        intKoushinKensuu = 1
        '状態表示
        funDispInfo()

    End Sub

    Private Sub frmTekiyou_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        webMain.Height = Me.Height - webMain.Top - 50
        webMain.Width = Me.Width - webMain.Left - 30
    End Sub


    Private Sub webMain_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles webMain.DocumentCompleted

        Dim intR As Integer

        Select Case intJyoutai
            Case 1 '初期状態
                If blnStopFlag Then '中止ボタンが押されていたら
                    blnStopFlag = False '中止フラグ解除
                    ' Subtracts one because the shown item was counted but not submitted. For
                    ' example, intKoushinKensuu = 3 means two items were applied. Answering No
                    ' clears the flag and continues with this item.
                    intR = MsgBox("適用を中断しますか？" & vbCrLf & (intKoushinKensuu - 1) & "/" & intRowCount & "件適用しました。(この画面で表示されている商品は更新されていません)", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "楽天市場へ適用")
                    If intR = vbYes Then
                        Me.Close()
                        Exit Sub
                    End If
                End If

                ' Switched before submitting so that the response page's DocumentCompleted runs
                ' case 2.
                intJyoutai = 2 '取得実行中へ
                'バリューセット
                webMain.Document.GetElementsByTagName("textarea")("item_name").SetAttribute("value", frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_MEI).Value)
                '変倍コントロール
                If frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_POINT).Value <> conSYOUHIN_POINT_SHITEINASHI_NAME And frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_POINT).Value <> conSYOUHIN_POINT_HENKOUZUMI_NAME Then
                    ' Rows whose point cell holds the "not specified" or "already changed" names
                    ' skip the rate and the period entirely.
                    Dim timeperiodText As String
                    ' Maps "N倍" to the select value "N" for 2 to 10. Any other text leaves the
                    ' rate select unchanged, but the period is still written.
                    Select Case (frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_POINT).Value)
                        Case "2倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "2")
                        Case "3倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "3")
                        Case "4倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "4")
                        Case "5倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "5")
                        Case "6倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "6")
                        Case "7倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "7")
                        Case "8倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "8")
                        Case "9倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "9")
                        Case "10倍"
                            webMain.Document.GetElementsByTagName("select")("point_rate").SetAttribute("value", "10")
                    End Select
                    '変倍期間取得
                    timeperiodText = frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_POINT_KIKAN).Value
                    ' The period text holds four parts per side split by "/", and "～" between the
                    ' sides: start year, month, day, hour, then the end's. A missing part is Nothing.
                    Dim strKikan() As String = timeperiodText.Split("/"c, "～"c)
                    ' Also drops any parts past the eighth. For example, text with ten parts keeps
                    ' only indices 0 to 7.
                    ReDim Preserve strKikan(7)
                    webMain.Document.GetElementsByTagName("select")("point_stime_year").SetAttribute("value", strKikan(0))
                    webMain.Document.GetElementsByTagName("select")("point_stime_month").SetAttribute("value", strKikan(1))
                    webMain.Document.GetElementsByTagName("select")("point_stime_day").SetAttribute("value", strKikan(2))
                    webMain.Document.GetElementsByTagName("select")("point_stime_hour").SetAttribute("value", strKikan(3))
                    webMain.Document.GetElementsByTagName("select")("point_etime_year").SetAttribute("value", strKikan(4))
                    webMain.Document.GetElementsByTagName("select")("point_etime_month").SetAttribute("value", strKikan(5))
                    webMain.Document.GetElementsByTagName("select")("point_etime_day").SetAttribute("value", strKikan(6))
                    webMain.Document.GetElementsByTagName("select")("point_etime_hour").SetAttribute("value", strKikan(7))

                End If

                ' Submits the first form on the page. The response triggers DocumentCompleted
                ' again, this time in state 2.
                webMain.Document.Forms(0).InvokeMember("submit")
            Case 2 '実行中
                intJyoutai = 1 '実行状態
                ' Starts the search one past the row just submitted so it is not applied again.
                intRowIndex = intRowIndex + 1
                '適用IndexのRowIndexの再設定
                Dim blnFind As Boolean
                blnFind = False
                For i = intRowIndex To frmSyouhin.dgvMain.Rows.Count - 1
                    If frmSyouhin.dgvMain.Rows(i).Cells(conSYOUHIN_TEKIYOU).Value = True Then '適用チェックボックスにチェックが入っていたら
                        intRowIndex = i
                        blnFind = True
                        Exit For
                    End If
                Next

                If blnFind = False Then '適用対象がなくなった場合
                    ' From here on, any further page loads do nothing.
                    intJyoutai = 3 '適用完了
                    ' No increment happens on this path, so the count equals the number of items
                    ' submitted.
                    lblInfo.Text = "適用完了　" & intKoushinKensuu & "件適用しました。"
                    MsgBox("適用が完了しました。適用処理画面を閉じます。", MsgBoxStyle.OkOnly, "楽天市場へ適用")
                    Me.Close()
                Else
                    ' Only incremented when another ticked row exists. The progress text and the
                    ' stop message rely on this.
                    intKoushinKensuu = intKoushinKensuu + 1
                    '状態表示
                    funDispInfo()
                    'URL作成
                    strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?__event=RI03_001_002&shop_bid=" & pubShop_bid & "&mng_number=" & frmSyouhin.dgvMain.Rows(intRowIndex).Cells(conSYOUHIN_KANRI_ID).Value
                    'URL
                    webMain.Navigate(strUrl)
                End If
        End Select
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        ' Pressing stop again before the check only sets the flag again. One prompt appears per
        ' check.
        blnStopFlag = True
    End Sub

End Class
