' Drives one embedded browser through a two-stage login to a shop-management site, then offers
' shortcut buttons to its sections. Credentials and skip flags are read from an ini file at
' start-up. The authentication button fills the first form. DocumentCompleted then moves
' intJyoutai from 1 to 5 as each expected page title arrives: it fills the second form, may
' auto-submit the notice and warning pages, and finally enables the section buttons. NewWindow and
' Navigating send selected URLs to frmSub or frmGazou instead of the main browser, and Option
' Compare Text makes every string = comparison here case-insensitive.
Option Compare Text

Public Class frmMain
    ''' <summary>
    ''' Login progress: 1 = at the login page, 2 = first ID and password submitted, 3 = second
    ''' credentials submitted, 4 = past the notice or password pages, 5 = waiting for the main menu.
    ''' DocumentCompleted acts on a title only when this holds the expected value, so the same title
    ''' can mean different steps.
    ''' </summary>
    Dim intJyoutai As Integer

    Private Sub btnNinsyou_Click(sender As Object, e As EventArgs) Handles btnNinsyou.Click
        ' Disabled first so a second click cannot resubmit while the page loads; DocumentCompleted
        ' re-enables it only on the login page in state 1 or after a failed second step.
        btnNinsyou.Enabled = False
        ' Fills the first login form by input name with the ID and decrypted password loaded in
        ' frmMain_Load, then clicks the first element named submit.
        webMain.Document.GetElementsByTagName("input")("login_id").SetAttribute("value", pubRID)
        webMain.Document.GetElementsByTagName("input")("passwd").SetAttribute("value", pubRPS)
        webMain.Document.All.GetElementsByName("submit")(0).InvokeMember("click")
        ' Setting 2 tells DocumentCompleted that the next login-titled page is the second
        ' credential form.
        intJyoutai = 2

    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' An enabled logout button stands for a live session; it is turned on once the second
        ' credentials are submitted and off on logout.
        If btnLogOut.Enabled = True Then
            Dim retval As DialogResult
            retval = MessageBox.Show("ログアウトしていませんがそのまま終了しますか？", "楽々ナビ終了確認", MessageBoxButtons.YesNo)
            If retval = System.Windows.Forms.DialogResult.No Then
                ' Answering No cancels the close so the user can log out first.
                e.Cancel = True
            End If
        End If

    End Sub


    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps the browser filling the form below its top edge, with a 50-pixel margin.
        webMain.Height = Me.Height - webMain.Top - 50
        webMain.Width = Me.Width + webMain.Left - 50
        ' Centres the busy label horizontally and puts it at half the form height.
        lblSyoriCYuu.Top = Me.Height / 2
        lblSyoriCYuu.Left = Me.Width / 2 - lblSyoriCYuu.Width / 2

    End Sub

    Private Sub webMain_CanGoBackChanged(sender As Object, e As EventArgs) Handles webMain.CanGoBackChanged
        btnBack.Enabled = webMain.CanGoBack
    End Sub

    Private Sub webMain_CanGoForwardChanged(sender As Object, e As EventArgs) Handles webMain.CanGoForwardChanged
        btnNext.Enabled = webMain.CanGoForward
    End Sub


    Private Sub webMain_StatusTextChanged(sender As Object, e As EventArgs) Handles webMain.StatusTextChanged
        tssLabel.Text = webMain.StatusText
        ' Hides the busy label as soon as the browser reports its completion status, without
        ' waiting for DocumentCompleted.
        If webMain.StatusText = "完了" Then
            lblSyoriCYuu.Visible = False
        End If
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Every setting comes from the RAKU section of the ini file beside the executable, with an
        ' empty default; the two passwords pass through Decrypt.
        pubRID = IniFileRead("RAKU", "RID", "", Application.StartupPath & "\" & pubIniFileName)
        pubRPS = Decrypt(IniFileRead("RAKU", "RPS", "", Application.StartupPath & "\" & pubIniFileName))
        pubUID = IniFileRead("RAKU", "UID", "", Application.StartupPath & "\" & pubIniFileName)
        pubUPS = Decrypt(IniFileRead("RAKU", "UPS", "", Application.StartupPath & "\" & pubIniFileName))
        pubSkip1 = IniFileRead("RAKU", "S1", "", Application.StartupPath & "\" & pubIniFileName)
        pubSkip2 = IniFileRead("RAKU", "S2", "", Application.StartupPath & "\" & pubIniFileName)

        ' Pins the form to the top-left corner at full primary-screen height, then copies that
        ' geometry as the starting size and position for the sub and image forms.
        Me.Top = 0
        Me.Left = 0
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        pubSubFormTop = Me.Top
        pubSubFormLeft = Me.Left
        pubSubFormHeight = Me.Height
        pubSubFormWidth = Me.Width

        pubGazouFormTop = Me.Top
        pubGazouFormLeft = Me.Left
        pubGazouFormHeight = Me.Height
        pubGazouFormWidth = Me.Width

        ' Opens the login page in state 1; the section buttons stay disabled until
        ' DocumentCompleted sees the main menu in state 5.
        webMain.Navigate("https://glogin.rms.rakuten.co.jp/?sp_id=1")
        intJyoutai = 1
        btnBack.Enabled = False
        btnNext.Enabled = False
        btnMain.Enabled = False
        btnSyouhinIchiran.Enabled = False
        btnCyuumonIchiran.Enabled = False
        btnKokyakuIchiran.Enabled = False
        btnRC.Enabled = False
        btnSyouhin.Enabled = False
        btnLogOut.Enabled = False
        ' A missing ini file means no credentials are saved yet, so the user is pointed to the
        ' login settings dialog.
        If System.IO.File.Exists(Application.StartupPath & "\" & pubIniFileName) = False Then
            MsgBox("フリーソフト「楽々ナビ」をご利用頂きありがとうございます。" & vbCrLf &
             "最初にログイン情報の設定を行ってください。" & vbCrLf &
             "[設定]→[ログイン設定]をクリックしてください。", , "楽々ナビ")
        End If

    End Sub

    Private Sub btnLogOut_Click(sender As Object, e As EventArgs) Handles btnLogOut.Click
        ' Resets to state 1; DocumentCompleted then follows the logout page back to the login page
        ' and re-enables authentication.
        webMain.Navigate("https://mainmenu.rms.rakuten.co.jp/?act=logout")
        intJyoutai = 1
        btnLogOut.Enabled = False
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click

        webMain.GoBack()
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click

        webMain.GoForward()
    End Sub

    Private Sub webMain_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles webMain.DocumentCompleted
        ' The caption mirrors the page title, which decides every branch below.
        Me.Text = webMain.DocumentTitle
        lblSyoriCYuu.Visible = False
        ' Logout page: return to state 1 and reload the login page so the user can sign in again.
        If webMain.DocumentTitle = "【楽天】R-Login ログアウト" Then
            intJyoutai = 1
            webMain.Navigate("https://glogin.rms.rakuten.co.jp/?sp_id=1")
        End If
        ' The login page in state 1 is the only case that enables the authentication button. Any
        ' other page or state disables it, including state 2, whose failure path below re-enables
        ' it.
        If webMain.DocumentTitle = "【楽天】 R-Login RMS ログイン" And intJyoutai = 1 Then
            btnNinsyou.Enabled = True
            btnLogOut.Enabled = False
            btnMain.Enabled = False
            btnSyouhinIchiran.Enabled = False
            btnCyuumonIchiran.Enabled = False
            btnKokyakuIchiran.Enabled = False
            btnRC.Enabled = False
            btnSyouhin.Enabled = False
        Else
            btnNinsyou.Enabled = False
        End If

        ' The same login title again, but in state 2 it is the second credential form, filled with
        ' pubUID and pubUPS.
        If webMain.DocumentTitle = "【楽天】 R-Login RMS ログイン" And intJyoutai = 2 Then    'ID/PW入力済み
            Try
                ' Advanced before the form is touched, so the notice-page branch expects 3. If a
                ' field lookup throws, the catch drops back to 2 and lets the user retry with the
                ' button.
                intJyoutai = 3
                webMain.Document.GetElementsByTagName("input")("user_id").SetAttribute("value", pubUID)
                webMain.Document.GetElementsByTagName("input")("user_passwd").SetAttribute("value", pubUPS)
                webMain.Document.All.GetElementsByName("submit")(0).InvokeMember("click")
                btnLogOut.Enabled = True



            Catch ex As Exception
                intJyoutai = 2
                btnLogOut.Enabled = False
                btnNinsyou.Enabled = True
            End Try
        ElseIf (webMain.DocumentTitle = "【楽天】 R-Login 楽天からのお知らせ") And intJyoutai = 3 Then
            ' Notice page after the second step; when the S1 flag is "1" the first submit button
            ' is clicked automatically.
            intJyoutai = 4
            If pubSkip1 = "1" Then
                'お知らせスキップ設定されている場合
                webMain.Document.All.GetElementsByName("submit")(0).InvokeMember("click")
            End If
        ElseIf webMain.DocumentTitle = "【楽天】R-Loginパスワードの変更 / 完了" Then
            ' Password change finished: the new password captured in webMain_Navigating is
            ' encrypted and written back to the ini file, or an empty value is written if none was
            ' captured.
            intJyoutai = 4
            IniFileWrite("RAKU", "RPS", IIf(pubRPS = "", "", Encrypt(pubRPS)), Application.StartupPath & "\" & pubIniFileName)
            btnLogOut.Enabled = True


        ElseIf webMain.DocumentTitle = "【楽天】R-Loginパスワードの変更" Then
            intJyoutai = 4

            ' Pre-fills the current password with the stored one; webMain_Navigating reads the new
            ' one back when the user submits.
            webMain.Document.GetElementsByTagName("input")("current_passwd").SetAttribute("value", pubRPS)
            btnLogOut.Enabled = True

        ElseIf webMain.DocumentTitle = "【楽天市場】RMS" And intJyoutai = 4 Then
            ' Intermediate page in state 4; when the S2 flag is "1" its first form is submitted to
            ' move on.
            intJyoutai = 5
            If pubSkip2 = "1" Then
                'パスワード警告スキップ設定されている場合
                webMain.Document.Forms(0).InvokeMember("submit")
            End If
        ElseIf webMain.DocumentTitle = "【楽天市場】RMS メインメニュー" And intJyoutai = 5 Then
            Dim pos As Integer
            ' Pulls the shop ID out of the page source. InStr returns a 1-based position but
            ' Substring takes a 0-based index. So with the 20-character marker at pos 100 (index
            ' 99, covering 99 to 118), the call reads six characters at indexes 120 to 125. If the
            ' marker is absent, pubShop_bid keeps its previous value.
            pos = InStr(webMain.DocumentText, "trackingParam.prop1=", CompareMethod.Text)
            If pos > 0 Then
                pubShop_bid = webMain.DocumentText.Substring(pos + 20, 6)
            End If
            ' Only the main menu reached in state 5 enables the section buttons.
            btnMain.Enabled = True
            btnSyouhinIchiran.Enabled = True
            btnCyuumonIchiran.Enabled = True
            btnKokyakuIchiran.Enabled = True
            btnRC.Enabled = True
            btnSyouhin.Enabled = True

        End If

    End Sub

    Private Sub tsmSyuuryou_Click(sender As Object, e As EventArgs) Handles tsmSyuuryou.Click
        Me.Close()
    End Sub

    Private Sub tsmMenu1_Click(sender As Object, e As EventArgs) Handles tsmMenu1.Click
    End Sub

    Private Sub tsmSet_Click(sender As Object, e As EventArgs) Handles tsmSet.Click
        'frmログイン設定へ遷移
        frmSet.ShowDialog()


    End Sub


    Private Sub tsmAbout_Click(sender As Object, e As EventArgs) Handles tsmAbout.Click
        frmAbout.ShowDialog()

    End Sub

    Private Sub btnMain_Click(sender As Object, e As EventArgs) Handles btnMain.Click
        webMain.Navigate("https://mainmenu.rms.rakuten.co.jp/")
    End Sub

    Private Sub btnSyouhinIchiran_Click(sender As Object, e As EventArgs) Handles btnSyouhinIchiran.Click
        ' The product list URL depends on pubShop_bid, which stays empty until the main menu has
        ' been parsed.
        webMain.Navigate("https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?__event=RI00_001_005&shop_bid=" + pubShop_bid)
    End Sub

    Private Sub btnCyuumonIchiran_Click(sender As Object, e As EventArgs) Handles btnCyuumonIchiran.Click
        webMain.Navigate("https://order.rms.rakuten.co.jp/rms/mall/order/rb/vc?__event=BO01_001_001&status_id=1")
    End Sub

    Private Sub btnKokyakuIchiran_Click(sender As Object, e As EventArgs) Handles btnKokyakuIchiran.Click
        webMain.Navigate("https://rdatatool.rms.rakuten.co.jp/rdreport/?app=customer_list")
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        webMain.Refresh()
    End Sub

    Private Sub btnRC_Click(sender As Object, e As EventArgs) Handles btnRC.Click
        ' The image window is shown before its own browser navigates, then brought to the front.
        frmGazou.Show()
        frmGazou.webMain.Navigate("https://cabinet.rms.rakuten.co.jp/")
        frmGazou.Activate()
    End Sub

    Private Sub webMain_NewWindow(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles webMain.NewWindow
        Try

            ' The status text holds the URL of the link under the pointer, taken here as the
            ' target of the requested window.
            Dim URLKensaku = webMain.StatusText
            Dim drSub As Boolean
            drSub = False
            ' With no URL the popup is left to open normally.
            If URLKensaku = "" Then
                Exit Sub
            End If
            ' Https targets never open as popups: the listed prefixes go to frmSub, and anything
            ' else replaces the current page in the main browser.
            If URLKensaku.Substring(0, 5) = "https" Then
                If InStr(URLKensaku, "https://mainmenu.rms.rakuten.co.jp/?act=display_shopinfo", CompareMethod.Text) <> 0 Then
                    'shop情報画面の場合
                    drSub = True
                End If
                'ブログ投稿画面(n3/ブログ接続の場合
                If InStr(URLKensaku, "https://www.rakuten.co.jp/cgi-bin/s054/RRS?MIval=v3document_reader&staff=", CompareMethod.Text) <> 0 Then
                    'ブログ投稿画面
                    drSub = True
                End If
                If InStr(URLKensaku, "https://cabinet.rms.rakuten.co.jp/", CompareMethod.Text) <> 0 Then
                    'リアルキャビネット
                    drSub = True
                End If
                If InStr(URLKensaku, "https://order.rms.rakuten.co.jp/rms/mall/order/rb/vc?__event=BO02_001_013", CompareMethod.Text) <> 0 Then
                    '注文詳細
                    drSub = True
                End If


                e.Cancel = True
                If drSub = True Then
                    frmSub.Show()
                    frmSub.webMain.Navigate(URLKensaku)
                    frmSub.Activate()
                Else


                    webMain.Navigate(URLKensaku)
                End If

            End If
            ' Links with this script target get a not-supported message instead of a window; other
            ' non-https targets open as ordinary popups.
            If URLKensaku = "javascript:void(0)" Then
                MsgBox("こちらの画面の表示は楽々ナビでは現在対応しておりません。", MsgBoxStyle.Information, "未対応のお知らせ")
                e.Cancel = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally

        End Try

    End Sub

    Private Sub webMain_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles webMain.Navigating
        ' The busy label shows on every navigation and is hidden when the page completes or when
        ' the navigation is sent to another form.
        lblSyoriCYuu.Visible = True
        Try

            ' Leaving the password change page: the new password typed there is kept in pubRPS so
            ' the completion page can save it.
            If webMain.DocumentTitle = "【楽天】R-Loginパスワードの変更" Then
                intJyoutai = 4
                pubRPS = webMain.Document.GetElementsByTagName("input")("new_passwd").GetAttribute("value")
                btnLogOut.Enabled = True
            End If

            ' As in webMain_NewWindow, the status text, not e.Url, is taken as the navigation
            ' target.
            Dim URLKensaku = webMain.StatusText

            If URLKensaku <> "" Then
                If InStr(URLKensaku, "https", CompareMethod.Text) > 0 Then

                    Dim drSub As Boolean
                    drSub = False
                    If InStr(URLKensaku, "https://mainmenu.rms.rakuten.co.jp/?act=supportnews", CompareMethod.Text) <> 0 Then
                        '楽天のお知らせ一覧画面
                        drSub = True
                    End If

                    If InStr(URLKensaku, "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc?__event=RI03_001", CompareMethod.Text) <> 0 Then
                        '商品編集(SPECIAL大)&プレビュー
                        drSub = True
                    End If

                    ' Cancelling keeps the main browser on its current page while frmSub loads the
                    ' URL.
                    If drSub = True Then
                        'サブウィンドウへ表示する場合
                        e.Cancel = True
                        frmSub.Show()
                        frmSub.webMain.Navigate(URLKensaku)
                        frmSub.Activate()
                        lblSyoriCYuu.Visible = False
                    End If

                    ' Reset so the image check is independent of the result above; matching URLs
                    ' go to frmGazou.
                    drSub = False
                    If InStr(URLKensaku, "https://cabinet.rms.rakuten.co.jp/", CompareMethod.Text) <> 0 Then
                        'リアルキャビネット
                        drSub = True
                    End If

                    If drSub = True Then
                        'サブウィンドウへ表示する場合
                        e.Cancel = True
                        frmGazou.Show()
                        frmGazou.webMain.Navigate(URLKensaku)
                        frmGazou.Activate()
                        lblSyoriCYuu.Visible = False
                    End If



                End If


            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally

        End Try
    End Sub

    Private Sub btnSyouhin_Click(sender As Object, e As EventArgs) Handles btnSyouhin.Click
        ' pubShop_bid is set only when the main menu is parsed, so the product form is refused
        ' until then.
        If pubShop_bid = "" Then
            MsgBox("RMSメインメニューの読み込みが完了していません。読み込み完了をお待ち頂くかRMSメインメニューを再読み込みしてください。", MsgBoxStyle.OkOnly, "読み込みが完了していません")
        Else
            frmSyouhin.Show()
            frmSyouhin.Activate()
        End If


    End Sub
End Class
