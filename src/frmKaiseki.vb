' Drives an embedded browser through the shop's item management web pages to collect every
' matching product and write the results to a CSV file. Each page load raises DocumentCompleted,
' which reads intJyoutai to decide what the loaded page is and where to navigate next. The run is
' therefore a state machine that advances one page at a time: search, list pages, one detail page
' per product, then save. The list phase fills strGet_mng_number, the detail phase fills the
' parallel arrays at the same index, and funSaveCsv writes them row by row. Option Compare Text
' makes string comparisons in this file case-insensitive.
Option Compare Text

Public Class frmKaiseki
    'ステータスの確認
    '   1  ログイン
    '   2  商品検索
    '   3  商品取得
    '   4  取得した商品の合計件数分実行
    '   5  ファイル保存
    Dim intJyoutai As Integer
    Dim strUrl As String
    ''' <summary>
    ''' Holds the product management numbers gathered from every list page. Its upper bound sets the
    ''' size of all the strGet_ arrays below and the number of detail pages visited.
    ''' </summary>
    Dim strGet_mng_number() As String
    Dim strGet_item_name() As String
    Dim strGet_price() As String
    Dim strGet_point() As String
    Dim strGet_point_SY() As String
    Dim strGet_point_SM() As String
    Dim strGet_point_SD() As String
    Dim strGet_point_SH() As String
    Dim strGet_point_EY() As String
    Dim strGet_point_EM() As String
    Dim strGet_point_ED() As String
    Dim strGet_point_EH() As String
    Dim strGetPage() As String
    ''' <summary>
    ''' Total number of list pages, read from the last page link on the first result page.
    ''' </summary>
    Dim intPage As Integer
    ''' <summary>
    ''' A counter reused across phases: it is the list page number while paging (states 2 and 3),
    ''' then the zero-based product index while reading detail pages (state 4).
    ''' </summary>
    Dim intPageWork As Integer
    ''' <summary>
    ''' Set by the stop button and checked only on the next page load, so a stop request waits until
    ''' the current navigation finishes.
    ''' </summary>
    Dim blnStopFlag As Boolean

    Private Sub frmKaiseki_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps the browser filling the form, with fixed margins of 50 pixels below and 30 to the
        ' right.
        webMain.Height = Me.Height - webMain.Top - 50
        webMain.Width = Me.Width - webMain.Left - 30
    End Sub

    Private Sub webMain_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webMain.DocumentCompleted

        Dim ans As MsgBoxResult
        ' The flag is cleared before asking, so later page loads do not ask again. Answering No
        ' lets the page that just loaded be processed as usual.
        If blnStopFlag = True Then
            blnStopFlag = False
            ans = MsgBox("取得を中断しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "楽天市場RMSから取得")
            If ans = MsgBoxResult.Yes Then
                Close()
                Exit Sub
            End If
        End If

        Select Case intJyoutai
            Case 1
                intJyoutai = 2
                ' Full retrieval navigates straight to the product list. The partial searches
                ' instead fill the search form on the page just loaded and submit it, so both
                ' routes arrive at state 2 with a result list.
                If frmKaisekiJ.rdoJhouken0.Checked Then
                    lblJyouken.Text = "楽天市場RMSより全件取得"
                    strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?__event=RI33_001_001&shop_bid=" & pubShop_bid & _
                             "&proc_type=normal"
                    webMain.Navigate(strUrl)
                Else
                    webMain.Document.GetElementsByTagName("input")("search_item_text").SetAttribute("value", _
                             frmKaisekiJ.txtString.Text)
                    ' search_item_kind selects the field searched: 1 for name or catch copy, 0 for
                    ' management number.
                    If frmKaisekiJ.rdoJhouken1.Checked Then
                        lblJyouken.Text = "楽天市場RMSより商品名／キャッチコピーで部分取得(" & _
                                             frmKaisekiJ.txtString.Text & ")"
                        webMain.Document.GetElementsByTagName("input")("search_item_kind").SetAttribute("value", "1")
                    Else
                        lblJyouken.Text = "楽天市場RMSより商品管理番号で部分取得(" & _
                                             frmKaisekiJ.txtString.Text & ")"
                        webMain.Document.GetElementsByTagName("input")("search_item_kind").SetAttribute("value", "0")
                    End If
                    webMain.Document.All.GetElementsByName("submit")(0).InvokeMember("click")
                End If
                lblInfo.Text = "商品情報を検索開始しました。"
                Exit Sub
            Case 2
                intJyoutai = 3
                ' Only the first result page resets the array. State 3 passes the same array back
                ' in, so numbers from later pages are added to it.
                ReDim strGet_mng_number(0)
                ' Raw HTML escapes "&" in link targets as "&amp;", so the search pattern must use
                ' "&amp;" to match, while URLs passed to Navigate use a plain "&".
                funGetStrings(webMain.DocumentText, "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?" & _
                              "__event=RI03_001_002&amp;shop_bid=" & pubShop_bid & "&amp;mng_number=", """>", strGet_mng_number)
                ' If nothing matched on the first result page, the run ends here without writing a
                ' file.
                If strGet_mng_number(0) = "" Then
                    MsgBox("対象となる商品はありませんでした。" & vbCrLf & "検索条件を変えて再度検索してください。", _
                            MsgBoxStyle.Critical, Me.Text)
                    Close()
                    Exit Sub
                End If
                'ページ数カウント
                ReDim strGetPage(0)
                funGetStrings(webMain.DocumentText, "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?p=", "&_", strGetPage)
                ' The last page link found gives the page count, and with no link one page is
                ' assumed. Example: links to pages 2 and 3 give intPage = 3.
                If strGetPage(strGetPage.GetUpperBound(0)) = Nothing Then
                    intPage = 1
                Else
                    intPage = Int(strGetPage(strGetPage.GetUpperBound(0)))
                End If

                intPageWork = 1
                ' With more than one page, page 2 is requested here. With a single page the code
                ' falls through to the counter below, which moves straight to the detail phase
                ' (intPageWork 2 > intPage 1).
                If intPage >= 2 Then
                    intPageWork = intPageWork + 1
                    strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?p=2&" & _
                            "__event=RI33_001_006&shop_bid=" & pubShop_bid & "&proc_type=page"
                    webMain.Navigate(strUrl)
                    lblInfo.Text = "商品情報の一覧を取得中。" & intPageWork & "ページ目"
                    Exit Sub
                End If
            Case 3
                funGetStrings(webMain.DocumentText, "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?" & _
                              "__event=RI03_001_002&amp;shop_bid=" & pubShop_bid & "&amp;mng_number=", """>", strGet_mng_number)
            Case 4
                ' The detail phase skips the paging logic below.
                GoTo Case4
            ' Covers state 5 and any other value, so page loads after saving are ignored.
            Case Else
                Exit Sub
        End Select
        ' Trace with intPage = 3: state 2 requests page 2 with intPageWork = 2. The next load
        ' makes it 3 and requests page 3. The load after that makes it 4, which exceeds 3, so the
        ' detail phase starts.
        intPageWork = intPageWork + 1
        If intPage < intPageWork Then
            intJyoutai = 4
            ' From here intPageWork is the index of the product whose detail page is loading,
            ' starting at 0 with the navigation below.
            intPageWork = 0
            ' The detail arrays are sized to match strGet_mng_number so that one index refers to the
            ' same product in every array and in the CSV row.
            ReDim Preserve strGet_item_name(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_price(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point_SY(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point_SM(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point_SD(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point_SH(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point_EY(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point_EM(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point_ED(strGet_mng_number.GetUpperBound(0))
            ReDim Preserve strGet_point_EH(strGet_mng_number.GetUpperBound(0))
            strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?__event=RI03_001_002&" & _
                     "shop_bid=" & pubShop_bid & "&mng_number=" & strGet_mng_number(0)
            webMain.Navigate(strUrl)
            lblInfo.Text = "商品情報の一覧を取得しました。取得対象の商品は" & (strGet_mng_number.GetUpperBound(0) + 1) & "件ありました。"
        Else
            strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?p=" & intPageWork & _
                     "&__event=RI33_001_006&shop_bid=" & pubShop_bid & "&proc_type=page"
            webMain.Navigate(strUrl)
            lblInfo.Text = "商品情報の一覧を取得中。" & intPageWork & "ページ目"
        End If
        Exit Sub

Case4:
        ' Reads the loaded detail page's form fields into slot intPageWork. Commas in the name
        ' become full-width commas so they cannot split the CSV row.
        strGet_item_name(intPageWork) = webMain.Document.GetElementsByTagName("textarea")("item_name").GetAttribute("value")
        strGet_item_name(intPageWork) = strGet_item_name(intPageWork).Replace(",", "，")
        strGet_price(intPageWork) = webMain.Document.GetElementsByTagName("input")("price").GetAttribute("value")
        ' If the point rate selector is absent or unreadable, the constant
        ' conSYOUHIN_POINT_HENKOUZUMI_KUBUN is stored in its place.
        Try
            strGet_point(intPageWork) = webMain.Document.GetElementsByTagName("select")("point_rate").GetAttribute("value")
        Catch ex As Exception
            strGet_point(intPageWork) = conSYOUHIN_POINT_HENKOUZUMI_KUBUN
        End Try
        ' The eight point-period columns are not read from the page; they always hold a dash.
        strGet_point_SY(intPageWork) = "-"
        strGet_point_SM(intPageWork) = "-"
        strGet_point_SD(intPageWork) = "-"
        strGet_point_SH(intPageWork) = "-"
        strGet_point_EY(intPageWork) = "-"
        strGet_point_EM(intPageWork) = "-"
        strGet_point_ED(intPageWork) = "-"
        strGet_point_EH(intPageWork) = "-"
        intPageWork = intPageWork + 1

        ' With N products the upper bound is N-1, so after the Nth detail page intPageWork equals
        ' N and the CSV is written. The completion message reports that N.
        If strGet_mng_number.GetUpperBound(0) < intPageWork Then
            intJyoutai = 5
            lblInfo.Text = "商品詳細情報を完了。"
            funSaveCsv()
            lblInfo.Text = "商品詳細情報を保存しました。"
            MsgBox("商品情報取得が完了しました。" & vbCrLf & _
                   "取得した商品は" & intPageWork & "件でした。" & vbCrLf & _
                   "取得処理画面を閉じ楽々商品メンテ画面へ戻ります。", MsgBoxStyle.Information, Me.Text)
            Close()
        Else
            strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?" & _
                     "__event=RI03_001_002&shop_bid=" & pubShop_bid & "&mng_number=" & strGet_mng_number(intPageWork)
            webMain.Navigate(strUrl)
            lblInfo.Text = "商品詳細情報を取得中。商品は" & intPageWork & "/" & (strGet_mng_number.GetUpperBound(0) + 1) & "件目　" & _
                        "商品管理番号は" & strGet_mng_number(intPageWork)
        End If
    End Sub

    ''' <summary>
    ''' Writes one line per management number to the file named pubSyouhinFileName in the
    ''' application's startup folder, replacing any existing file. Each line has 13 comma-separated
    ''' columns: number, name, price, a fixed 0, point rate, then the eight period fields. It uses
    ''' file number 1 directly and always returns True.
    ''' </summary>
    Private Function funSaveCsv() As Boolean
        Dim strFile As String
        Dim strMsg As String
        strFile = Application.StartupPath & "\" & pubSyouhinFileName
        FileOpen(1, strFile, OpenMode.Output)
        For intCnt = 0 To strGet_mng_number.GetUpperBound(0)
            strMsg = ""
            strMsg = strMsg & strGet_mng_number(intCnt) & ","
            strMsg = strMsg & strGet_item_name(intCnt) & ","
            strMsg = strMsg & strGet_price(intCnt) & ","
            strMsg = strMsg & "0" & ","
            strMsg = strMsg & strGet_point(intCnt) & ","
            strMsg = strMsg & strGet_point_SY(intCnt) & ","
            strMsg = strMsg & strGet_point_SM(intCnt) & ","
            strMsg = strMsg & strGet_point_SD(intCnt) & ","
            strMsg = strMsg & strGet_point_SH(intCnt) & ","
            strMsg = strMsg & strGet_point_EY(intCnt) & ","
            strMsg = strMsg & strGet_point_EM(intCnt) & ","
            strMsg = strMsg & strGet_point_ED(intCnt) & ","
            strMsg = strMsg & strGet_point_EH(intCnt)

            PrintLine(1, strMsg)
        Next
        FileClose(1)
        funSaveCsv = True
    End Function

    Private Sub frmKaiseki_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        blnStopFlag = False
        ' Setting state 1 before the first navigation means that page's DocumentCompleted is
        ' handled as the start page.
        intJyoutai = 1
        strUrl = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?__event=RI00_001_005&shop_bid=" & pubShop_bid
        webMain.Navigate(strUrl)
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        blnStopFlag = True
    End Sub

End Class
