' The product maintenance screen and its tools, on syouhin.csv.
<TestFixture>
Public Class SyouhinTests
    ''' <summary>
    ''' Eight period fields as a CSV row stores them after the rate: start year, month, day, hour,
    ''' then end year, month, day, hour. The grid shows this value as "2027/01/02/03～2027/01/05/04".
    ''' </summary>
    Private Const Period As String = "2027,01,02,03,2027,01,05,04"
    ''' <summary>
    ''' Set by Open and read by Row and SelectRows; it must be set again whenever a new frmSyouhin
    ''' is shown.
    ''' </summary>
    Private grid As DataGridView

    <SetUp>
    Public Sub SetUp()
        UI.Reset()
        ' Every test here runs with a shop ID set.
        pubShop_bid = "123456"
    End Sub

    ''' <summary>
    ''' The CSV is written before Show because showing the form is what loads it into dgvMain.
    ''' </summary>
    Private Function Open(ParamArray lines() As String) As frmSyouhin
        File.WriteAllLines(UI.ProgramFile(pubSyouhinFileName), lines)
        Dim f = Program.Forms.frmSyouhin
        f.Show()
        grid = f.dgvMain
        Return f
    End Function

    ''' <summary>
    ''' Returns the first seven cells as text, in column order: row number, apply check, manage
    ''' number, name, price, rate and period.
    ''' </summary>
    Private Function Row(i As Integer) As String()
        Dim r = grid.Rows(i)
        Return {CStr(r.Cells(0).Value), CStr(r.Cells(1).Value), CStr(r.Cells(2).Value), CStr(r.Cells(3).Value),
                CStr(r.Cells(4).Value), CStr(r.Cells(5).Value), CStr(r.Cells(6).Value)}
    End Function

    ''' <summary>
    ''' The selection is cleared first so only the given rows are selected, since the tools act only
    ''' on selected rows.
    ''' </summary>
    Private Sub SelectRows(ParamArray rows() As Integer)
        grid.ClearSelection()
        For Each i In rows
            grid.Rows(i).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' The rows cover the load cases: a-001 checked with rate 0 and a dashed period, b-002 with
    ''' only five fields, c-003 with rate 3 and a full period, and d-004 with rate "?". Any extra
    ''' lines are appended after them.
    ''' </summary>
    Private Function Sample(ParamArray more() As String) As frmSyouhin
        Return Open({"a-001,赤いりんご,12345,1,0,-,-,-,-,-,-,-,-",
                     "b-002,青いバナナ,800,0,5",
                     "c-003,黄色いレモン,1500,0,3," & Period,
                     "d-004,緑のメロン,9800,1,?,-,-,-,-,-,-,-,-"}.Concat(more).ToArray())
    End Function

    <Test>
    Public Sub LoadShowsTheCsvInTheGrid()
        Sample()
        Assert.AreEqual(4, grid.Rows.Count)
        ' The check field "1" loads as True, price 12345 shows with a group separator as "12,345",
        ' rate 0 shows as 指定なし, and eight dashes show as "-/-/-/-～-/-/-/-".
        Assert.AreEqual({"1", "True", "a-001", "赤いりんご", "12,345", "指定なし", "-/-/-/-～-/-/-/-"}, Row(0))
        ' b-002 has rate 5 but no period fields, and it still shows 指定なし with a dashed period.
        Assert.AreEqual({"2", "False", "b-002", "青いバナナ", "800", "指定なし", "-/-/-/-～-/-/-/-"}, Row(1))
        ' Rate 3 shows as "3倍", and the eight period fields are joined as year/month/day/hour for
        ' each end.
        Assert.AreEqual({"3", "False", "c-003", "黄色いレモン", "1,500", "3倍", "2027/01/02/03～2027/01/05/04"}, Row(2))
        ' The rate "?" shows as 変倍済み.
        Assert.AreEqual("変倍済み", Row(3)(5))
    End Sub

    <Test>
    Public Sub WithoutCsvDecliningTheFetchDisablesTheEditButtons()
        ' Reset removed syouhin.csv, so opening asks whether to fetch product data; the queued No
        ' declines it.
        UI.Answer(DialogResult.No)
        Dim f = Program.Forms.frmSyouhin
        f.Show()
        StringAssert.Contains("商品情報を取得しますか", UI.LastMessage())
        ' With no data, the check, keyword, save and apply buttons are disabled, and only the
        ' fetch button stays usable.
        Assert.AreEqual({False, False, False, False}, {f.btnCK.Enabled, f.btnWord.Enabled, f.btnHozon.Enabled, f.btnJikkou.Enabled})
        Assert.IsTrue(f.btnKaiseki.Enabled)
    End Sub

    <Test>
    Public Sub SaveWritesTheGridBackSoThatItLoadsTheSame()
        ' the last row's period is filled in part only
        Dim f = Sample("e-005,白い桃,700,0,2,2027,01,02,03,-,-,-,-")
        ' The grid is captured before saving so it can be compared with the grid loaded from the
        ' saved file.
        Dim before = Enumerable.Range(0, 5).Select(Function(i) Row(i)).ToList()
        f.btnHozon.PerformClick()
        StringAssert.Contains("保存しました", UI.LastMessage())
        ' b-002's five-field row comes back in full as rate 0 with eight dashes, while e-005 keeps
        ' its part-filled period field for field; the other rows are unchanged.
        Assert.AreEqual({"a-001,赤いりんご,12345,1,0,-,-,-,-,-,-,-,-",
                         "b-002,青いバナナ,800,0,0,-,-,-,-,-,-,-,-",
                         "c-003,黄色いレモン,1500,0,3," & Period,
                         "d-004,緑のメロン,9800,1,?,-,-,-,-,-,-,-,-",
                         "e-005,白い桃,700,0,2,2027,01,02,03,-,-,-,-"}, File.ReadAllLines(UI.ProgramFile(pubSyouhinFileName)))
        ' A fresh frmSyouhin reloads from the file. grid is pointed at its dgvMain because Row
        ' reads that field.
        f.Close()
        Program.Forms.frmSyouhin.Show()
        grid = Program.Forms.frmSyouhin.dgvMain
        Assert.AreEqual(before, Enumerable.Range(0, 5).Select(Function(i) Row(i)).ToList())
    End Sub

    <Test>
    Public Sub ApplyCheckToggleChecksAllWhenAnyIsUncheckedElseClears()
        Dim f = Sample()
        ' Row 0 is checked and row 1 is not, so the first click checks both selected rows. The
        ' second click finds both checked and clears them, while unselected rows 2 and 3 keep
        ' False and True.
        SelectRows(0, 1)
        f.btnCK.PerformClick()
        Assert.AreEqual({True, True, False, True}, Enumerable.Range(0, 4).Select(Function(i) CBool(grid.Rows(i).Cells(1).Value)).ToArray())
        f.btnCK.PerformClick()
        Assert.AreEqual({False, False, False, True}, Enumerable.Range(0, 4).Select(Function(i) CBool(grid.Rows(i).Cells(1).Value)).ToArray())
    End Sub

    <Test>
    Public Sub KeywordToolAddsBeforeOrAfterAndRemoves()
        Dim f = Sample()
        ' Two rows are selected, so the tool's count label reads "2".
        SelectRows(0, 2)
        Dim count As String = Nothing
        ' Both 決定 clicks happen in one visit to the dialog: the first puts the word in front of
        ' each selected name (rdoMae), the second puts ★ after it (rdoUshiro).
        UI.OnForm(Of frmWordFuyo)(Sub(w)
                                      count = w.lblKen.Text
                                      w.txtWord.Text = "【送料無料】"
                                      w.rdoMae.Checked = True
                                      w.btnKettei.PerformClick()
                                      w.txtWord.Text = "★"
                                      w.rdoUshiro.Checked = True
                                      w.btnKettei.PerformClick()
                                      w.btnModoru.PerformClick()
                                  End Sub)
        f.btnWord.PerformClick()
        Assert.AreEqual("2", count)
        Assert.AreEqual({"【送料無料】赤いりんご★", "青いバナナ", "【送料無料】黄色いレモン★"}, {Row(0)(3), Row(1)(3), Row(2)(3)})
        ' A changed name cell turns OrangeRed; unselected row 1 keeps its colour.
        Assert.AreEqual(Color.OrangeRed, grid.Rows(0).Cells(3).Style.ForeColor)
        Assert.AreNotEqual(Color.OrangeRed, grid.Rows(1).Cells(3).Style.ForeColor)

        ' Rows 0 and 2 are still selected; 除去 takes the word off their names, and the ★ added at
        ' the end stays.
        UI.OnForm(Of frmWordFuyo)(Sub(w)
                                      w.txtWord.Text = "【送料無料】"
                                      w.btnJyokyo.PerformClick()
                                      w.btnModoru.PerformClick()
                                  End Sub)
        f.btnWord.PerformClick()
        Assert.AreEqual({"赤いりんご★", "黄色いレモン★"}, {Row(0)(3), Row(2)(3)})
    End Sub

    ' Sets a start or end date on frmPoint's drop-downs, as a user picks them.
    Private Shared Sub Pick(p As frmPoint, start As Boolean, y As String, m As String, d As String, h As String)
        ' start chooses the four start boxes, otherwise the four end boxes, always in year, month,
        ' day, hour order.
        Dim boxes = If(start, {p.cboSY, p.cboSM, p.cboSD, p.cboSH}, {p.cboEY, p.cboEM, p.cboED, p.cboEH})
        Dim values = {y, m, d, h}
        For i = 0 To 3
            ' FindStringExact returns -1 for text the list lacks, which leaves that box with no
            ' selection.
            boxes(i).SelectedIndex = boxes(i).FindStringExact(values(i))
        Next
    End Sub

    Private Shared Sub Pick(p As frmPoint, start As Boolean, t As DateTime)
        ' Formats the time as the four-digit year and two-digit month, day and hour the boxes
        ' list, e.g. 10:00 gives "10".
        Pick(p, start, t.ToString("yyyy"), t.ToString("MM"), t.ToString("dd"), t.ToString("HH"))
    End Sub

    ' Runs 決定 on frmPoint with the given inputs and returns the message it gave ("" when none).
    Private Function Kettei(rate As Integer, s As DateTime?, e As DateTime?, Optional change As Action(Of frmPoint) = Nothing) As String
        ' Clearing first means LastMessage reflects only this run, so "" means 決定 gave no message.
        UI.Messages.Clear()
        UI.OnForm(Of frmPoint)(Sub(p)
                                   ' rate is the list index; -1 leaves no rate chosen.
                                   p.lstPoint.SelectedIndex = rate
                                   If s.HasValue Then Pick(p, True, s.Value)
                                   If e.HasValue Then Pick(p, False, e.Value)
                                   ' change runs after the dates are picked, so it can override
                                   ' one of them.
                                   If change IsNot Nothing Then change(p)
                                   p.btnKettei.PerformClick()
                                   p.btnModoru.PerformClick()
                               End Sub)
        ' This click shows frmPoint, and the action queued above fills it in.
        Program.Forms.frmSyouhin.btnPoint.PerformClick()
        Return UI.LastMessage()
    End Function

    <Test>
    Public Sub PointToolRefusesEachBadEntry()
        Sample()
        SelectRows(1)
        ' s is two days ahead at 10:00 and e three days after it, a pair the tool accepts; each
        ' check below breaks one rule.
        Dim s = DateTime.Now.Date.AddDays(2).AddHours(10)
        Dim e = s.AddDays(3)
        StringAssert.Contains("ポイント倍率が未入力", Kettei(-1, s, e))
        ' Box names in the same order as the boxes array below, matching the message text
        ' 期間<name>が未入力.
        Dim names = {"開始年", "開始月", "開始日", "開始時間", "終了年", "終了月", "終了日", "終了時間"}
        For i = 0 To 7
            ' k gives the lambda its own copy of the loop index.
            Dim k = i
            Dim unset As Action(Of frmPoint) = Sub(p)
                                                   Dim boxes = {p.cboSY, p.cboSM, p.cboSD, p.cboSH, p.cboEY, p.cboEM, p.cboED, p.cboEH}
                                                   ' Per the expected message, index 0 of any box
                                                   ' counts as not entered.
                                                   boxes(k).SelectedIndex = 0
                                               End Sub
            StringAssert.Contains("期間" & names(i) & "が未入力", Kettei(2, s, e, unset))
        Next
        ' February 31 next year is a future date that does not exist, so each end is refused as an
        ' invalid date.
        Dim nextYear = (DateTime.Now.Year + 1).ToString()
        StringAssert.Contains("開始期間が不正な日付", Kettei(2, s, e, Sub(p) Pick(p, True, nextYear, "02", "31", "10")))
        StringAssert.Contains("終了期間が不正な日付", Kettei(2, s, e, Sub(p) Pick(p, False, nextYear, "02", "31", "10")))
        StringAssert.Contains("同じになっています", Kettei(2, s, s))
        StringAssert.Contains("終了期間より古い", Kettei(2, e, s))
        ' One hour ago is earlier than now and is refused.
        StringAssert.Contains("現在日時より古い", Kettei(2, DateTime.Now.AddHours(-1), e))
        ' One hour from now is refused; the start must be at least two hours ahead.
        StringAssert.Contains("２時間以降", Kettei(2, DateTime.Now.AddHours(1), e))
        ' A 22-hour period is too short; the period must be at least 24 hours.
        StringAssert.Contains("２４時間以降", Kettei(2, s, s.AddHours(22)))
        ' 1440 hours is exactly 60 days and is refused, while 1439 hours is accepted in the next
        ' test.
        StringAssert.Contains("６０日以内", Kettei(2, s, s.AddHours(1440)))
        ' After every refusal, row 1's rate and period are unchanged.
        Assert.AreEqual({"指定なし", "-/-/-/-～-/-/-/-"}, {Row(1)(5), Row(1)(6)})
    End Sub

    <Test>
    Public Sub PointToolSetsSelectedRowsButLeavesChangedOnesAndNoneClears()
        Sample()
        ' Row 3 has rate "?" and keeps 変倍済み and its dashed period even though it is selected.
        SelectRows(0, 1, 3)
        Dim s = DateTime.Now.Date.AddDays(2).AddHours(10)
        ' Index 3 with a 1439-hour period is accepted and sets 4倍.
        Assert.AreEqual("", Kettei(3, s, s.AddHours(1439)))
        Dim text = s.ToString("yyyy/MM/dd/HH") & "～" & s.AddHours(1439).ToString("yyyy/MM/dd/HH")
        Assert.AreEqual({"4倍", text}, {Row(0)(5), Row(0)(6)})
        Assert.AreEqual({"4倍", text}, {Row(1)(5), Row(1)(6)})
        Assert.AreEqual({"変倍済み", "-/-/-/-～-/-/-/-"}, {Row(3)(5), Row(3)(6)})
        Assert.AreEqual(Color.OrangeRed, grid.Rows(0).Cells(5).Style.ForeColor)

        SelectRows(0)
        ' Index 0 clears both rate and period, even when a valid period is picked.
        Assert.AreEqual("", Kettei(0, s, s.AddDays(1)))
        Assert.AreEqual({"指定なし", "-/-/-/-～-/-/-/-"}, {Row(0)(5), Row(0)(6)})
    End Sub

    <Test>
    Public Sub ShortestAndLongestButtonsFillAnAcceptedPeriod()
        Sample()
        SelectRows(2)
        ' No dates are picked; 最短 and 最長 fill the boxes. The expected result is a start at the
        ' current hour plus three and an end 1439 hours later.
        Assert.AreEqual("", Kettei(5, Nothing, Nothing, Sub(p)
                                                            p.btnSaitan.PerformClick()
                                                            p.btnSaicyou.PerformClick()
                                                        End Sub))
        Dim s = DateTime.Now.AddHours(3)
        ' List index 5 gives 6倍.
        Assert.AreEqual("6倍", Row(2)(5))
        Assert.AreEqual(s.ToString("yyyy/MM/dd/HH") & "～" & s.AddHours(1439).ToString("yyyy/MM/dd/HH"), Row(2)(6))
    End Sub

    ' Types text into a name cell as a user does, and leaves the cell.
    Private Sub EditName(i As Integer, text As String)
        ' This imitates typing: the name cell becomes current, its editor opens, the text is set
        ' and marked dirty. Moving to column 0 then ends the edit, which runs the program's check
        ' on the value.
        grid.CurrentCell = grid.Rows(i).Cells(3)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.NotifyCurrentCellDirty(True)
        grid.CurrentCell = grid.Rows(i).Cells(0)
    End Sub

    <Test>
    Public Sub NameEditsAreCheckedAndMarked()
        Dim f = Sample()
        ' An empty name is refused with a message and the old name is kept.
        EditName(0, "")
        StringAssert.Contains("商品名が未入力", UI.LastMessage())
        Assert.AreEqual("赤いりんご", Row(0)(3))
        ' 128 characters is one over the 127-character limit.
        EditName(0, New String("あ"c, 128))
        StringAssert.Contains("127文字", UI.LastMessage())
        ' This drops the refused edit that is still open before the next one starts.
        grid.CancelEdit()
        ' A comma is refused; commas separate the fields of syouhin.csv.
        EditName(0, "赤い,りんご")
        StringAssert.Contains("使用できない文字", UI.LastMessage())
        Assert.AreEqual("赤いりんご", Row(0)(3))
        UI.Messages.Clear()
        ' Exactly 127 characters passes without a message, and the cell turns OrangeRed as
        ' changed.
        EditName(1, New String("い"c, 127))
        Assert.IsEmpty(UI.Messages)
        Assert.AreEqual(New String("い"c, 127), Row(1)(3))
        Assert.AreEqual(Color.OrangeRed, grid.Rows(1).Cells(3).Style.ForeColor)

        ' closing with unsaved edits asks; No keeps the screen open, Yes closes it
        UI.Answer(DialogResult.No)
        ' The first close finds unsaved edits and asks; the queued No keeps the form open.
        f.btnModoru.PerformClick()
        StringAssert.Contains("保存せずに終了", UI.LastMessage())
        Assert.IsTrue(f.Visible)
        ' No answer is queued now, so the timer answers Yes and the form closes.
        f.btnModoru.PerformClick()
        Assert.IsTrue(f.IsDisposed OrElse Not f.Visible)
    End Sub
End Class
