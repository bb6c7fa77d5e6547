' Stand-in for the Rakuten RMS web site, which can't be had here: a small HTTP server on 127.0.0.1
' that the mono-webkit engine stand-in reaches as an HTTP proxy (absolute URLs in the request line).
' It serves only the pages that the program reads, with their titles and element names as the code
' compares them, and works on its own data file (logins, shop ID, items); changes are kept in memory
' for the run and each is printed as one line on standard output.
' Start: mono rms.exe <port> <data file> [page size]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Web

Module Program
    Private Class Item
        Public Code, Name, Price As String
        Public Rate As Integer
        Public Starts, Ends As DateTime?
    End Class

    Private Class Session
        Public Stage As Integer          ' 1: R-Login passed, 2: logged in
        Public Hits As New List(Of Item)
    End Class

    Private ReadOnly Settings As New Dictionary(Of String, String)
    Private ReadOnly Items As New List(Of Item)
    Private ReadOnly Sessions As New Dictionary(Of String, Session)
    Private PageSize As Integer = 30
    Private Const ItemVc As String = "https://item.rms.rakuten.co.jp/rms/mall/rsf/item/vc"

    Sub Main(args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: rms.exe <port> <data file> [page size]")
            Environment.Exit(2)
        End If
        If args.Length > 2 Then PageSize = CInt(args(2))
        For Each line In File.ReadAllLines(args(1), Encoding.UTF8)
            If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
            Dim eq = line.IndexOf("="c)
            Dim key = line.Substring(0, eq), value = line.Substring(eq + 1)
            If key = "item" Then
                Dim f = value.Split("|"c)
                Items.Add(New Item With {.Code = f(0), .Name = f(1), .Price = f(2), .Rate = CInt(f(3)),
                                         .Starts = If(f(4) = "", Nothing, CType(DateTime.Parse(f(4)), DateTime?)),
                                         .Ends = If(f(5) = "", Nothing, CType(DateTime.Parse(f(5)), DateTime?))})
            Else
                Settings(key) = value
            End If
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("RMS stand-in listening on 127.0.0.1:" & args(0))
        Do
            ' Connections are accepted and answered one at a time, and each is closed after a
            ' single HTTP/1.0 reply, whereas the real site's servers handle many clients at once
            ' and can keep a connection open for further requests.
            Using client = listener.AcceptTcpClient()
                Try
                    Serve(client.GetStream())
                Catch ex As IOException
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(stream As NetworkStream)
        Dim head As New List(Of String)
        Dim line As New StringBuilder()
        Do
            Dim b = stream.ReadByte()
            If b < 0 Then Return
            If b = 10 Then
                Dim l = line.ToString().TrimEnd(ChrW(13))
                line.Clear()
                If l = "" Then Exit Do
                head.Add(l)
            Else
                line.Append(ChrW(b))
            End If
        Loop
        Dim parts = head(0).Split(" "c)
        Dim headers = head.Skip(1).Where(Function(h) h.Contains(":")).ToDictionary(
            Function(h) h.Substring(0, h.IndexOf(":"c)).Trim().ToLowerInvariant(), Function(h) h.Substring(h.IndexOf(":"c) + 1).Trim())
        Dim form As New Specialized.NameValueCollection()
        ' Only a body announced by Content-Length is read here, so a chunked request body is left
        ' unread and the form stays empty, whereas HTTP/1.1 servers such as the real site's must
        ' accept chunked bodies.
        If headers.ContainsKey("content-length") Then
            Dim body(CInt(headers("content-length")) - 1) As Byte
            Dim read = 0
            While read < body.Length
                Dim n = stream.Read(body, read, body.Length - read)
                If n <= 0 Then Exit While
                read += n
            End While
            form = HttpUtility.ParseQueryString(Encoding.UTF8.GetString(body), Encoding.UTF8)
        End If
        Dim sid As String = Nothing
        If headers.ContainsKey("cookie") Then
            For Each c In headers("cookie").Split(";"c)
                If c.Trim().StartsWith("rms_session=") Then sid = c.Trim().Substring(12)
            Next
        End If
        Dim reply = Route(parts(0), New Uri(parts(1)), form, sid)
        Dim bytes = Encoding.UTF8.GetBytes(reply.Html)
        Dim answer As New StringBuilder()
        answer.Append(If(reply.Location Is Nothing, "HTTP/1.0 200 OK", "HTTP/1.0 303 See Other") & vbCrLf)
        If reply.Location IsNot Nothing Then answer.Append("Location: " & reply.Location & vbCrLf)
        If reply.Cookie IsNot Nothing Then answer.Append("Set-Cookie: rms_session=" & reply.Cookie & "; Domain=.rakuten.co.jp; Path=/" & vbCrLf)
        answer.Append("Content-Type: text/html; charset=utf-8" & vbCrLf & "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        Dim start = Encoding.ASCII.GetBytes(answer.ToString())
        stream.Write(start, 0, start.Length)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Class Reply
        Public Html As String = ""
        Public Location, Cookie As String
    End Class

    Private Function Page(title As String, body As String) As Reply
        Return New Reply With {.Html = "<!DOCTYPE html>" & vbLf & "<html><head><meta charset=""utf-8""><title>" & HttpUtility.HtmlEncode(title) &
                                       "</title></head><body>" & vbLf & body & vbLf & "</body></html>"}
    End Function

    Private Function Enc(s As String) As String
        Return HttpUtility.HtmlEncode(s)
    End Function

    Private Function Input(name As String, Optional type As String = "text", Optional value As String = "") As String
        Return "<input type=""" & type & """ name=""" & name & """ id=""" & name & """ value=""" & Enc(value) & """>"
    End Function

    Private Function Submit(label As String) As String
        Return "<input type=""submit"" name=""submit"" id=""submit"" value=""" & label & """>"
    End Function

    Private Function Link(href As String, text As String, Optional blank As Boolean = False) As String
        Return "<p><a" & If(blank, " target=""_blank""", "") & " href=""" & href & """>" & text & "</a></p>"
    End Function

    Private Function LoginPage(second As Boolean, errorLine As String) As Reply
        Dim fields = If(second, "楽天会員ユーザID " & Input("user_id") & " パスワード " & Input("user_passwd", "password"),
                                "R-Login ID " & Input("login_id") & " パスワード " & Input("passwd", "password"))
        Return Page("【楽天】 R-Login RMS ログイン", If(errorLine = "", "", "<p class=""error"">" & errorLine & "</p>") &
                    "<form method=""post"" action=""https://glogin.rms.rakuten.co.jp/?sp_id=1"">" & fields & Submit("ログイン") & "</form>")
    End Function

    Private Function Route(method As String, url As Uri, form As Specialized.NameValueCollection, sid As String) As Reply
        Dim query = HttpUtility.ParseQueryString(url.Query, Encoding.UTF8)
        Dim act = If(query("act"), "")
        Dim session As Session = Nothing
        If sid IsNot Nothing Then Sessions.TryGetValue(sid, session)
        Dim loggedIn = session IsNot Nothing AndAlso session.Stage = 2

        ' The two login pages; every other page needs the session they start.
        If url.Host = "glogin.rms.rakuten.co.jp" AndAlso act = "" Then
            If method <> "POST" Then Return LoginPage(False, "")
            If form("login_id") IsNot Nothing Then
                If form("login_id") <> Settings("rlogin_id") OrElse form("passwd") <> Settings("rlogin_passwd") Then
                    Return LoginPage(False, "R-Login IDまたはパスワードが正しくありません。")
                End If
                Dim reply = LoginPage(True, "")
                reply.Cookie = Guid.NewGuid().ToString("N")
                Sessions(reply.Cookie) = New Session With {.Stage = 1}
                Return reply
            End If
            If session Is Nothing OrElse form("user_id") <> Settings("user_id") OrElse form("user_passwd") <> Settings("user_passwd") Then
                Return LoginPage(True, "ユーザIDまたはパスワードが正しくありません。")
            End If
            session.Stage = 2
            Console.WriteLine("LOGIN " & Settings("user_id"))
            Return Page("【楽天】 R-Login 楽天からのお知らせ", "<p>楽天からのお知らせ：年末年始の出荷についてご確認ください。</p>" &
                        "<form method=""post"" action=""https://glogin.rms.rakuten.co.jp/?act=notice_ok"">" & Submit("次へ") & "</form>" &
                        Link("https://glogin.rms.rakuten.co.jp/?act=caution", "注意ページへ"))
        End If
        If Not loggedIn Then Return LoginPage(False, "")

        Dim shop = Settings("shop_bid")
        Select Case url.Host & url.AbsolutePath
            Case "glogin.rms.rakuten.co.jp/"
                Select Case act
                    Case "notice_ok"
                        Return New Reply With {.Location = "https://glogin.rms.rakuten.co.jp/?act=caution"}
                    Case "caution"
                        Return Page("【楽天市場】RMS", "<p>注意：パスワードは定期的に変更してください。</p>" &
                                    "<form method=""post"" action=""https://glogin.rms.rakuten.co.jp/?act=caution_ok"">" & Submit("RMSメインメニューへ") & "</form>" &
                                    Link("https://mainmenu.rms.rakuten.co.jp/", "RMSメインメニューへ"))
                    Case "caution_ok"
                        Return New Reply With {.Location = "https://mainmenu.rms.rakuten.co.jp/"}
                    Case "passwd"
                        If method = "POST" AndAlso form("current_passwd") = Settings("rlogin_passwd") AndAlso If(form("new_passwd"), "") <> "" Then
                            Settings("rlogin_passwd") = form("new_passwd")
                            Console.WriteLine("PASSWORD R-Login password changed")
                            Return Page("【楽天】R-Loginパスワードの変更 / 完了", "<p>R-Loginパスワードを変更しました。</p>" & Link("https://mainmenu.rms.rakuten.co.jp/", "RMSメインメニューへ"))
                        End If
                        Return Page("【楽天】R-Loginパスワードの変更", If(method = "POST", "<p class=""error"">現在のパスワードが正しくありません。</p>", "") &
                                    "<form method=""post"" action=""https://glogin.rms.rakuten.co.jp/?act=passwd"">現在のパスワード " & Input("current_passwd", "password") &
                                    " 新しいパスワード " & Input("new_passwd", "password") & Submit("変更する") & "</form>")
                End Select
            Case "mainmenu.rms.rakuten.co.jp/"
                Select Case act
                    Case "logout"
                        Sessions.Remove(sid)
                        Console.WriteLine("LOGOUT")
                        Return Page("【楽天】R-Login ログアウト", "<p>ログアウトしました。</p>" & Link("https://glogin.rms.rakuten.co.jp/?sp_id=1", "ログインページへ"))
                    Case "display_shopinfo"
                        Return Page("【楽天市場】RMS 店舗情報", "<p>ショップID " & shop & "</p>")
                    Case "supportnews"
                        Return Page("【楽天市場】RMS 楽天からのお知らせ一覧", "<p>お知らせはありません。</p>")
                End Select
                Dim first = Items(0).Code
                Return Page("【楽天市場】RMS メインメニュー",
                    "<script>var trackingParam = {}; trackingParam.prop1=""" & shop & """;</script>" &
                    "<p>RMSメインメニュー ショップID " & shop & "</p>" &
                    Link("https://mainmenu.rms.rakuten.co.jp/?act=display_shopinfo", "店舗情報", True) &
                    Link("https://mainmenu.rms.rakuten.co.jp/?act=supportnews", "楽天からのお知らせ") &
                    Link("https://cabinet.rms.rakuten.co.jp/", "R-Cabinet 画像管理", True) &
                    Link("https://order.rms.rakuten.co.jp/rms/mall/order/rb/vc?__event=BO02_001_013&amp;order_number=" & shop & "-20261216-0001", "注文詳細", True) &
                    Link("https://www.rakuten.co.jp/cgi-bin/s054/RRS?MIval=v3document_reader&amp;staff=" & shop, "店長ブログ", True) &
                    Link("javascript:void(0)", "ヘルプ(別ウィンドウ)", True) &
                    Link(ItemVc & "?__event=RI03_001_002&amp;shop_bid=" & shop & "&amp;mng_number=" & first, "商品編集 " & first) &
                    Link("https://glogin.rms.rakuten.co.jp/?act=passwd", "R-Loginパスワードの変更") &
                    Link("https://mainmenu.rms.rakuten.co.jp/?act=logout", "ログアウト"))
            Case "cabinet.rms.rakuten.co.jp/"
                Return Page("R-Cabinet 画像一覧", "<p>画像フォルダ：基本フォルダ（" & Items.Count & "枚）</p>")
            Case "order.rms.rakuten.co.jp/rms/mall/order/rb/vc"
                If query("__event") = "BO02_001_013" Then Return Page("【楽天市場】RMS 注文詳細", "<p>注文番号 " & Enc(query("order_number")) & "</p>")
                Return Page("【楽天市場】RMS 注文一覧", "<p>新規受付の注文はありません。</p>")
            Case "rdatatool.rms.rakuten.co.jp/rdreport/"
                Return Page("【楽天市場】RMS 顧客一覧", "<p>顧客はいません。</p>")
            Case "www.rakuten.co.jp/cgi-bin/s054/RRS"
                Return Page("楽天ブログ 記事を書く", "<p>店長ブログ " & Enc(query("staff")) & "</p>")
            Case "item.rms.rakuten.co.jp/rms/mall/rsf/item/vc"
                Return ItemPages(method, query, form, session, shop)
        End Select
        Return Page("【楽天市場】RMS ページが見つかりません", "<p>" & Enc(url.AbsoluteUri) & "</p>")
    End Function

    Private Function InForce(i As Item) As Boolean
        Return i.Rate > 1 AndAlso i.Ends.HasValue AndAlso i.Ends.Value > DateTime.Now
    End Function

    Private Function ItemPages(method As String, query As Specialized.NameValueCollection, form As Specialized.NameValueCollection, session As Session, shop As String) As Reply
        Select Case query("__event")
            Case "RI00_001_005"
                If method <> "POST" Then
                    Return Page("【楽天市場】RMS 商品一覧・検索", "<form method=""post"" action=""" & ItemVc & "?__event=RI00_001_005&amp;shop_bid=" & shop & """>" &
                                "検索文字 " & Input("search_item_text") & " 検索種別(1:商品名/キャッチコピー 0:商品管理番号) " & Input("search_item_kind", "text", "1") &
                                Submit("検索") & "</form>")
                End If
                Dim text = If(form("search_item_text"), "")
                session.Hits = Items.Where(Function(i) If(form("search_item_kind") = "0", i.Code, i.Name).IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0).ToList()
                Return ResultPage(session, 1, shop)
            Case "RI33_001_001"
                session.Hits = Items.ToList()
                Return ResultPage(session, 1, shop)
            Case "RI33_001_006"
                Return ResultPage(session, CInt(query("p")), shop)
            Case "RI03_001_002"
                Dim item = Items.FirstOrDefault(Function(i) i.Code = query("mng_number"))
                If item Is Nothing Then Return Page("【楽天市場】RMS 商品が見つかりません", "<p>" & Enc(query("mng_number")) & "</p>")
                If method = "POST" Then
                    item.Name = form("item_name")
                    Dim change = "CHANGE " & item.Code & " name=" & item.Name
                    If form("point_rate") IsNot Nothing Then
                        item.Rate = CInt(form("point_rate"))
                        If If(form("point_stime_year"), "") <> "" AndAlso If(form("point_etime_year"), "") <> "" Then
                            item.Starts = New DateTime(CInt(form("point_stime_year")), CInt(form("point_stime_month")), CInt(form("point_stime_day")), CInt(form("point_stime_hour")), 0, 0)
                            item.Ends = New DateTime(CInt(form("point_etime_year")), CInt(form("point_etime_month")), CInt(form("point_etime_day")), CInt(form("point_etime_hour")), 59, 59)
                        End If
                        change &= " rate=" & item.Rate & " period=" & Format(item.Starts) & "～" & Format(item.Ends)
                    End If
                    Console.WriteLine(change)
                    Return Page("【楽天市場】RMS 商品更新完了", "<p>商品管理番号 " & Enc(item.Code) & " を更新しました。</p>")
                End If
                Return EditPage(item, shop)
        End Select
        Return Page("【楽天市場】RMS ページが見つかりません", "")
    End Function

    Private Function Format(d As DateTime?) As String
        Return If(d.HasValue, d.Value.ToString("yyyy/MM/dd HH:mm:ss"), "-")
    End Function

    Private Function ResultPage(session As Session, p As Integer, shop As String) As Reply
        Dim pages = Math.Max(1, CInt(Math.Ceiling(session.Hits.Count / PageSize)))
        Dim body As New StringBuilder("<p>検索結果 " & session.Hits.Count & "件</p>")
        For Each i In session.Hits.Skip((p - 1) * PageSize).Take(PageSize)
            body.Append("<p>" & Enc(i.Name) & " <a href=""" & ItemVc & "?__event=RI03_001_002&amp;shop_bid=" & shop & "&amp;mng_number=" & i.Code & """>" & i.Code & "</a></p>")
        Next
        ' Pages 2 to the last, with a raw "&" after the page number.
        For n = 2 To pages
            body.Append("<a href=""" & ItemVc & "?p=" & n & "&__event=RI33_001_006&shop_bid=" & shop & "&proc_type=page"">" & n & "</a> ")
        Next
        Return Page("【楽天市場】RMS 商品一覧 " & p & "/" & pages & "ページ", body.ToString())
    End Function

    Private Function Options(values As IEnumerable(Of String), chosen As String) As String
        Return String.Concat(values.Select(Function(v) "<option value=""" & v & """" & If(v = chosen, " selected", "") & ">" & If(v = "", "-", v) & "</option>"))
    End Function

    Private Function Selects(prefix As String) As String
        Dim y = DateTime.Now.Year
        Return {"year", "month", "day", "hour"}.Select(Function(part)
                   Dim values = {""}.Concat(If(part = "year", {y.ToString(), (y + 1).ToString()},
                                             Enumerable.Range(If(part = "hour", 0, 1), If(part = "month", 12, If(part = "day", 31, 24))).Select(Function(n) n.ToString("00"))))
                   Return "<select name=""" & prefix & part & """ id=""" & prefix & part & """>" & Options(values, "") & "</select>"
               End Function).Aggregate(Function(a, b) a & " " & b)
    End Function

    Private Function EditPage(item As Item, shop As String) As Reply
        Dim point = If(InForce(item), "<p>ポイント変倍 " & item.Rate & "倍 " & Format(item.Starts) & "～" & Format(item.Ends) & "（期間中は変更できません）</p>",
                       "<p>ポイント倍率 <select name=""point_rate"" id=""point_rate"">" & Options(Enumerable.Range(1, 10).Select(Function(n) n.ToString()), Math.Max(1, item.Rate).ToString()) & "</select></p>" &
                       "<p>開始 " & Selects("point_stime_") & "</p><p>終了 " & Selects("point_etime_") & "</p>")
        Return Page("【楽天市場】RMS 商品編集 " & item.Code,
            "<form method=""post"" action=""" & ItemVc & "?__event=RI03_001_002&amp;shop_bid=" & shop & "&amp;mng_number=" & item.Code & """>" &
            "<p>商品管理番号 " & item.Code & Input("mng_number", "hidden", item.Code) & "</p>" &
            "<p>商品名 <textarea name=""item_name"" id=""item_name"">" & Enc(item.Name) & "</textarea></p>" &
            "<p>販売価格 " & Input("price", "text", item.Price) & "</p>" & point & Submit("更新する") & "</form>")
    End Function
End Module
