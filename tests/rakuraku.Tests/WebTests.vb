Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets

' What the program does on RMS, through the browser engine stand-in (stubs/mono-webkit)
' and the RMS stand-in (stubs/rms), started on a free loopback port for each test.
<TestFixture>
Public Class WebTests
    ''' <summary>
    ''' The shop ID the server's data reports; after login pubShop_bid must equal it.
    ''' </summary>
    Private Const Shop As String = "208765"
    Private server As Process
    ''' <summary>
    ''' Filled from the server's standard output on another thread, so every read and write holds
    ''' its lock.
    ''' </summary>
    Private ReadOnly output As New List(Of String)
    Private main As frmMain

    <SetUp>
    Public Sub SetUp()
        UI.Reset()
        ' Port 0 lets the system pick a free port; the listener is stopped at once and the number
        ' is handed to the server.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        ' Goes five folders up from the test output folder to the folder holding stubs/rms.
        Dim root = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../../.."))
        output.Clear()
        ' Runs rms.exe under mono with the port, the data file and the value 10. Output is
        ' redirected so its lines arrive through OutputDataReceived.
        server = New Process With {.StartInfo = New ProcessStartInfo("mono",
            $"""{root}/stubs/rms/bin/Release/net48/rms.exe"" {port} ""{root}/stubs/rms/rms-data.txt"" 10") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}}
        ' e.Data is Nothing at the end of the stream, and that is not stored.
        AddHandler server.OutputDataReceived, Sub(s, e)
                                                   SyncLock output
                                                       If e.Data IsNot Nothing Then output.Add(e.Data)
                                                   End SyncLock
                                               End Sub
        server.Start()
        server.BeginOutputReadLine()
        ' Waits up to 10 seconds for the server's first status line, so no request goes out before
        ' it listens.
        Assert.IsTrue(UI.Pump(Function() Changes("RMS stand-in").Count > 0, 10), "RMS stand-in did not start")
        ' Routes the browser's requests through the local server on the chosen port.
        Environment.SetEnvironmentVariable("WEBBROWSER_PROXY", "http://127.0.0.1:" & port)
        ' The default ini has the password the server accepts and both skip flags set to "1".
        WriteIni("rpass-1234", "1", "1")
    End Sub

    <TearDown>
    Public Sub TearDown()
        UI.Reset()
        ' The process is killed and waited for, so it is gone before the next test starts its own
        ' server.
        server.Kill()
        server.WaitForExit()
    End Sub

    ''' <summary>
    ''' Returns a copy made under the lock, so callers can go through it while new lines keep
    ''' arriving.
    ''' </summary>
    Private Function Changes(prefix As String) As List(Of String)
        SyncLock output
            Return output.Where(Function(l) l.StartsWith(prefix)).ToList()
        End SyncLock
    End Function

    ''' <summary>
    ''' RID and UID are fixed and both passwords are stored encrypted; only the R-Login password and
    ''' the skip flags vary per test.
    ''' </summary>
    Private Shared Sub WriteIni(rps As String, s1 As String, s2 As String)
        File.WriteAllText(UI.ProgramFile(pubIniFileName),
            "[RAKU]" & vbCrLf & "RID=rakurakushop" & vbCrLf & "RPS=" & Encrypt(rps) & vbCrLf &
            "UID=tencho@example.jp" & vbCrLf & "UPS=" & Encrypt("upass-5678") & vbCrLf & "S1=" & s1 & vbCrLf & "S2=" & s2 & vbCrLf)
    End Sub

    Private Shared Function Title(web As WebBrowser) As String
        Return web.DocumentTitle
    End Function

    Private Function Start() As frmMain
        main = Program.Forms.frmMain
        main.Show()
        ' The main form loads the login page on showing; the test waits until its title appears.
        Assert.IsTrue(WaitTitle(main.webMain, "R-Login RMS ログイン"), "the login page did not load")
        Return main
    End Function

    Private Sub Login()
        Start()
        main.btnNinsyou.PerformClick()
        ' An enabled btnSyouhin is taken as reaching the main menu; on failure the message carries
        ' the page title reached.
        Assert.IsTrue(UI.Pump(Function() main.btnSyouhin.Enabled), "login did not reach the main menu: " & Title(main.webMain))
    End Sub

    ' Clicks the page's link whose href contains the text, as a user clicks it.
    Private Shared Sub ClickLink(web As WebBrowser, href As String)
        ' Only the first link whose href contains the text is clicked; the test fails if no link
        ' matches.
        For Each a As HtmlElement In web.Document.Links
            If a.GetAttribute("href").Contains(href) Then
                a.InvokeMember("click")
                Return
            End If
        Next
        Assert.Fail("no link " & href)
    End Sub

    Private Shared Function WaitTitle(web As WebBrowser, text As String) As Boolean
        ' Uses Pump's 15-second default; IsDisposed is checked first so a closed window yields
        ' False instead of a read from a disposed control.
        Return UI.Pump(Function() Not web.IsDisposed AndAlso web.DocumentTitle.Contains(text))
    End Function

    <Test>
    Public Sub LoginWithBothSkipsReachesTheMainMenuAndReadsTheShopId()
        Login()
        Assert.AreEqual("【楽天市場】RMS メインメニュー", main.Text)
        Assert.AreEqual(Shop, pubShop_bid)
        Assert.IsTrue(main.btnLogOut.Enabled AndAlso main.btnMain.Enabled AndAlso main.btnRC.Enabled)
        Assert.IsFalse(main.btnNinsyou.Enabled)
        ' The status text 完了 and the hidden progress label mark the end of page work.
        Assert.AreEqual("完了", main.tssLabel.Text)
        Assert.IsFalse(main.lblSyoriCYuu.Visible)
    End Sub

    <Test>
    Public Sub LoginWithoutSkipsWaitsOnTheNoticePage()
        ' With both skip flags "0", login stops on the notice page instead of going on to the main
        ' menu.
        WriteIni("rpass-1234", "0", "0")
        Start().btnNinsyou.PerformClick()
        Assert.IsTrue(WaitTitle(main.webMain, "楽天からのお知らせ"))
        ' One second more shows it stays there: the title is unchanged and the menu buttons remain
        ' disabled.
        UI.Pump(Function() False, 1)
        Assert.AreEqual("【楽天】 R-Login 楽天からのお知らせ", Title(main.webMain))
        Assert.IsFalse(main.btnSyouhin.Enabled)
    End Sub

    <Test>
    Public Sub WrongRLoginPasswordReenablesTheLoginButton()
        WriteIni("wrong", "1", "1")
        Start().btnNinsyou.PerformClick()
        ' The login button is disabled while the attempt runs and comes back once the page reports
        ' the wrong password.
        Assert.IsFalse(main.btnNinsyou.Enabled)
        Assert.IsTrue(UI.Pump(Function() main.btnNinsyou.Enabled))
        Assert.IsFalse(main.btnLogOut.Enabled)
        StringAssert.Contains("正しくありません", main.webMain.DocumentText)
        ' The server recorded no LOGIN line.
        Assert.IsEmpty(Changes("LOGIN"))
    End Sub

    <Test>
    Public Sub MenuButtonsReachTheirPagesAndHistoryButtonsFollow()
        Login()
        ' Right after login there is no forward history, so 次へ is disabled.
        Assert.IsFalse(main.btnNext.Enabled)
        ' Each menu button is paired with part of the title it should reach; after each, the
        ' window caption must equal the page title.
        Dim pages = {(main.btnSyouhinIchiran, "商品一覧・検索"), (main.btnCyuumonIchiran, "注文一覧"), (main.btnKokyakuIchiran, "顧客一覧"), (main.btnMain, "メインメニュー")}
        For Each p In pages
            p.Item1.PerformClick()
            Assert.IsTrue(WaitTitle(main.webMain, p.Item2), p.Item2)
            Assert.AreEqual(main.webMain.DocumentTitle, main.Text)
        Next
        Assert.IsTrue(main.btnBack.Enabled)
        ' Back returns to 顧客一覧 and enables 次へ; 次へ goes to the main menu again and disables itself,
        ' since no forward history is left.
        main.btnBack.PerformClick()
        Assert.IsTrue(WaitTitle(main.webMain, "顧客一覧"))
        Assert.IsTrue(UI.Pump(Function() main.btnNext.Enabled))
        main.btnNext.PerformClick()
        Assert.IsTrue(WaitTitle(main.webMain, "メインメニュー"))
        Assert.IsTrue(UI.Pump(Function() Not main.btnNext.Enabled))
        ' Button3 is expected to reach the メインメニュー page.
        main.Button3.PerformClick()
        Assert.IsTrue(WaitTitle(main.webMain, "メインメニュー"))
    End Sub

    <Test>
    Public Sub ImageListOpensRCabinetInItsWindow()
        Login()
        ' btnRC shows frmGazou with R-Cabinet, at the position and size held in the pubGazouForm
        ' globals.
        main.btnRC.PerformClick()
        Dim gazou = Program.Forms.frmGazou
        Assert.IsTrue(WaitTitle(gazou.webMain, "R-Cabinet"))
        Assert.IsTrue(gazou.Visible)
        Assert.AreEqual("R-Cabinet 画像一覧", gazou.Text)
        Assert.AreEqual({pubGazouFormTop, pubGazouFormLeft, pubGazouFormHeight, pubGazouFormWidth}, {gazou.Top, gazou.Left, gazou.Height, gazou.Width})
    End Sub

    <Test>
    Public Sub PopupsAndRoutedLinksOpenWhereTheyBelong()
        Login()
        ' This link opens in frmSub, while the main browser stays on the main menu.
        ClickLink(main.webMain, "act=display_shopinfo")
        Dim subForm = Program.Forms.frmSub
        Assert.IsTrue(WaitTitle(subForm.webMain, "店舗情報"))
        Assert.AreEqual("【楽天市場】RMS メインメニュー", main.webMain.DocumentTitle)

        ' A javascript:void(0) link is not followed; a message box says it is not supported.
        ClickLink(main.webMain, "javascript:void(0)")
        StringAssert.Contains("対応しておりません", UI.LastMessage())

        ClickLink(main.webMain, "act=supportnews")
        Assert.IsTrue(WaitTitle(Program.Forms.frmSub.webMain, "お知らせ一覧"))
        ' The extra second shows the main browser does not move afterwards and its progress label
        ' is hidden.
        UI.Pump(Function() False, 1)
        Assert.AreEqual("【楽天市場】RMS メインメニュー", main.webMain.DocumentTitle)
        Assert.IsFalse(main.lblSyoriCYuu.Visible)
    End Sub

    <Test>
    Public Sub PasswordChangeStoresTheNewPasswordEncrypted()
        Login()
        ClickLink(main.webMain, "act=passwd")
        Assert.IsTrue(WaitTitle(main.webMain, "R-Loginパスワードの変更"))
        ' The password page's current-password field is filled with the stored password.
        Assert.AreEqual("rpass-1234", main.webMain.Document.GetElementById("current_passwd").GetAttribute("value"))
        main.webMain.Document.GetElementById("new_passwd").SetAttribute("value", "rpass-9999")
        ' The submit button is found by its name attribute.
        main.webMain.Document.All.GetElementsByName("submit")(0).InvokeMember("click")
        Assert.IsTrue(WaitTitle(main.webMain, "完了"))
        ' The new password is stored encrypted in RPS, and the server records exactly one PASSWORD
        ' line.
        Dim stored = IniFileRead("RAKU", "RPS", "", UI.ProgramFile(pubIniFileName))
        Assert.AreNotEqual("rpass-9999", stored)
        Assert.AreEqual("rpass-9999", Decrypt(stored))
        Assert.AreEqual(1, Changes("PASSWORD").Count)
    End Sub

    <Test>
    Public Sub LogoutReturnsToLoginAndClosingWhileLoggedInAsks()
        Login()
        ' Closing while logged in asks first; the queued No cancels the close, so the form is not
        ' disposed.
        UI.Answer(DialogResult.No)
        main.Close()
        StringAssert.Contains("ログアウトしていません", UI.LastMessage())
        Assert.IsFalse(main.IsDisposed)
        ' Logout returns to the login page, re-enables the login button and is recorded once by
        ' the server.
        main.btnLogOut.PerformClick()
        Assert.IsTrue(UI.Pump(Function() main.btnNinsyou.Enabled))
        Assert.AreEqual("【楽天】 R-Login RMS ログイン", main.webMain.DocumentTitle)
        Assert.IsFalse(main.btnSyouhin.Enabled)
        Assert.AreEqual(1, Changes("LOGOUT").Count)
        UI.Messages.Clear()
        ' Once logged out, closing asks nothing and disposes the form.
        main.Close()
        Assert.IsEmpty(UI.Messages)
        Assert.IsTrue(main.IsDisposed)
    End Sub

    ' Runs ① 商品取得 on frmSyouhin with the given condition (0 all, 1 name, 2 manage number).
    Private Function Fetch(kind As Integer, text As String) As frmSyouhin
        ' Picks the condition radio by kind, fills in the text and presses 決定 in the dialog that
        ' 取得 opens.
        Dim f = Program.Forms.frmSyouhin
        UI.OnForm(Of frmKaisekiJ)(Sub(j)
                                      Dim choices = {j.rdoJhouken0, j.rdoJhouken1, j.rdoJhouken2}
                                      choices(kind).Checked = True
                                      j.txtString.Text = text
                                      j.btnKettei.PerformClick()
                                  End Sub)
        f.btnKaiseki.PerformClick()
        Return f
    End Function

    Private Shared Function Csv() As String()
        Return File.ReadAllLines(UI.ProgramFile(pubSyouhinFileName))
    End Function

    <Test>
    Public Sub FetchWritesSyouhinCsvForEachCondition()
        ' funGetStrings cuts the result pages: each text between a start and an end marker, once.
        Dim found = {""}
        ' Text with no end marker after the start marker gives False.
        Assert.IsFalse(funGetStrings("x [a", "[", "]", found))
        ' With the same mark as start and end the call must still return; it runs on a task so an
        ' endless loop fails the test after 5 seconds instead of hanging it.
        Assert.IsTrue(Threading.Tasks.Task.Run(Sub() funGetStrings("say 'hi' ok", "'", "'", found)).Wait(5000), "funGetStrings did not end")
        Assert.AreEqual({"hi"}, found)
        found = {""}
        ' "[a] [b] [c" gives True and fills found with a and b; the unclosed [c is dropped.
        Assert.IsTrue(funGetStrings("[a] [b] [c", "[", "]", found))
        Assert.AreEqual({"a", "b"}, found)

        Login()
        ' An old CSV is written first, so its replacement by the fetch can be seen.
        File.WriteAllText(UI.ProgramFile(pubSyouhinFileName), "old,古い,1,0,0,-,-,-,-,-,-,-,-" & vbCrLf)
        main.btnSyouhin.PerformClick()
        Dim f = Fetch(0, "")
        ' Fetching with no condition gets 36 products. The sixth row has rate "?" and shows as
        ' 変倍済み.
        StringAssert.Contains("取得した商品は36件", UI.LastMessage())
        Dim all = Csv()
        Assert.AreEqual(36, all.Length)
        Assert.AreEqual("sk-001,国産りんご 5kg 家庭用,1980,0,1,-,-,-,-,-,-,-,-", all(0))
        Assert.AreEqual("sk-006,博多明太子 300g,3980,0,?,-,-,-,-,-,-,-,-", all(5))
        Assert.AreEqual("sk-036", all(35).Split(","c)(0))
        Assert.AreEqual(36, f.dgvMain.Rows.Count)
        Assert.AreEqual("変倍済み", f.dgvMain.Rows(5).Cells(5).Value)

        ' The name condition 北海道 keeps two products; the manage-number condition sk-01 keeps
        ' sk-010 to sk-019.
        Fetch(1, "北海道")
        Assert.AreEqual({"sk-004", "sk-033"}, Csv().Select(Function(l) l.Split(","c)(0)).ToArray())
        Fetch(2, "sk-01")
        Assert.AreEqual(Enumerable.Range(10, 10).Select(Function(n) "sk-0" & n).ToArray(), Csv().Select(Function(l) l.Split(","c)(0)).ToArray())

        ' With no match a message is shown, and the CSV keeps the 10 rows from the previous fetch.
        Fetch(1, "存在しない商品")
        StringAssert.Contains("対象となる商品はありませんでした", UI.LastMessage())
        Assert.AreEqual(10, Csv().Length)
    End Sub

    <Test>
    Public Sub FetchConditionRefusesBlankAndOneCharacterText()
        Login()
        main.btnSyouhin.PerformClick()
        Dim shown = New List(Of Boolean)
        ' A blank text and a one-character text are both refused, and the dialog stays visible
        ' after 決定 until 戻る closes it. t gives each lambda its own copy.
        For Each input As String In {" ", "茶"}
            Dim t = input
            UI.OnForm(Of frmKaisekiJ)(Sub(j)
                                          j.rdoJhouken1.Checked = True
                                          j.txtString.Text = t
                                          j.btnKettei.PerformClick()
                                          shown.Add(j.Visible)
                                          j.btnModoru.PerformClick()
                                      End Sub)
            Program.Forms.frmSyouhin.btnKaiseki.PerformClick()
        Next
        ' The blank-text message is second to last because the one-character message follows it.
        StringAssert.Contains("抽出文字が入力されていせん", UI.Messages(UI.Messages.Count - 2))
        StringAssert.Contains("抽出文字が１文字です", UI.LastMessage())
        Assert.AreEqual({True, True}, shown.ToArray())
        ' blnRFlag stays False after both refusals.
        Assert.IsFalse(Program.Forms.frmKaisekiJ.blnRFlag)
    End Sub

    Private Function OpenForApply() As frmSyouhin
        ' Same valid period as the point tool tests. Rows: sk-001 checked with rate 3 and a full
        ' period, sk-002 unchecked, sk-003 and sk-004 checked with rate 0, and sk-005 checked with
        ' rate 2 and only a start.
        Dim s = DateTime.Now.Date.AddDays(2).AddHours(10)
        Dim e = s.AddDays(3)
        File.WriteAllLines(UI.ProgramFile(pubSyouhinFileName), {
            "sk-001,国産りんご 5kg 家庭用【送料無料】,1980,1,3," & s.ToString("yyyy,MM,dd,HH") & "," & e.ToString("yyyy,MM,dd,HH"),
            "sk-002,有機バナナ 1房,580,0,0,-,-,-,-,-,-,-,-",
            "sk-003,静岡県産 深蒸し緑茶 100g ★,1080,1,0,-,-,-,-,-,-,-,-",
            "sk-004,北海道産 じゃがいも 10kg,3280,1,0,-,-,-,-,-,-,-,-",
            "sk-005,讃岐うどん 6人前,1200,1,2," & s.ToString("yyyy,MM,dd,HH") & ",-,-,-,-"})
        main.btnSyouhin.PerformClick()
        Return Program.Forms.frmSyouhin
    End Function

    <Test>
    Public Sub ApplySendsCheckedRowsToRms()
        Login()
        Dim f = OpenForApply()
        Dim s = DateTime.Now.Date.AddDays(2).AddHours(10)
        f.btnJikkou.PerformClick()
        ' Waits up to 30 seconds for the completion message; a failure prints the messages, the
        ' server output and frmTekiyou's state.
        Assert.IsTrue(UI.Pump(Function() UI.LastMessage().Contains("適用が完了しました"), 30), String.Join(" | ", UI.Messages) & " / " & String.Join(" | ", output) & " / " & Program.Forms.frmTekiyou.webMain.DocumentTitle & Program.Forms.frmTekiyou.lblInfo.Text & Program.Forms.frmTekiyou.Visible)
        Dim lines = Changes("CHANGE")
        Assert.AreEqual(4, lines.Count, String.Join(vbLf, lines))
        ' The start hour is sent as HH:00:00 and the end hour as HH:59:59, e.g. a 10:00 start
        ' three days before a 10:00 end gives "… 10:00:00～… 10:59:59".
        Assert.AreEqual("CHANGE sk-001 name=国産りんご 5kg 家庭用【送料無料】 rate=3 period=" & s.ToString("yyyy/MM/dd HH:00:00") & "～" &
                        s.AddDays(3).ToString("yyyy/MM/dd HH:59:59"), lines(0))
        ' A row with rate 0 goes out with rate=1.
        StringAssert.StartsWith("CHANGE sk-003 name=静岡県産 深蒸し緑茶 100g ★ rate=1", lines(1))
        StringAssert.StartsWith("CHANGE sk-004 ", lines(2))
        ' a period filled in part is sent as it stands
        StringAssert.StartsWith("CHANGE sk-005 name=讃岐うどん 6人前 rate=2 ", lines(3))
    End Sub

    <Test>
    Public Sub ApplyRefusesWithoutCheckedRowsAndStops()
        Login()
        Dim f = OpenForApply()
        ' With every check cleared, apply is refused and frmTekiyou is not shown.
        For Each r As DataGridViewRow In f.dgvMain.Rows
            r.Cells(1).Value = False
        Next
        f.btnJikkou.PerformClick()
        StringAssert.Contains("適用にチェックがありません", UI.LastMessage())
        Assert.IsFalse(Program.Forms.frmTekiyou.Visible)

        f.dgvMain.Rows(1).Cells(1).Value = True
        f.dgvMain.Rows(2).Cells(1).Value = True
        f.btnJikkou.PerformClick()
        ' Stop asks whether to interrupt; the timer answers Yes, frmTekiyou closes and the server
        ' receives no CHANGE line.
        Program.Forms.frmTekiyou.btnStop.PerformClick()
        Assert.IsTrue(UI.Pump(Function() UI.LastMessage().Contains("適用を中断しますか")))
        Assert.IsTrue(UI.Pump(Function() Program.Forms.frmTekiyou.IsDisposed OrElse Not Program.Forms.frmTekiyou.Visible))
        Assert.IsEmpty(Changes("CHANGE"))
    End Sub

    <Test>
    Public Sub ManageNumberButtonOpensTheItemEditPage()
        Login()
        Dim f = OpenForApply()
        ' OnCellContentClick is protected, so it is raised through reflection. Column 2 of row 2
        ' is sk-003's manage number, which opens that item's edit page in frmSub.
        Dim raise = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        raise.Invoke(f.dgvMain, {New DataGridViewCellEventArgs(2, 2)})
        Assert.IsTrue(WaitTitle(Program.Forms.frmSub.webMain, "商品編集 sk-003"))
        ' The page's item_name is expected without the " ★" that ends the name in the CSV row.
        Assert.AreEqual("静岡県産 深蒸し緑茶 100g", Program.Forms.frmSub.webMain.Document.GetElementById("item_name").GetAttribute("value"))
    End Sub
End Class
