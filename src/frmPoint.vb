' Sets a point multiplier and an hour-precise start/end period on the rows selected in
' frmSyouhin.dgvMain. Load fills eight combo boxes (start and end year, month, day and hour) and
' puts a "-" placeholder at index 0 of each, which the code treats as "not entered". The
' lost-focus handlers copy start choices into end combos that are still unset, and the two
' shortcut buttons fill in the earliest start and the latest end. The decision button checks the
' multiplier and period, then writes them into the grid. With Option Compare Text, the string
' comparisons in the period checks use text comparison.
Option Compare Text

Public Class frmPoint
    Private Sub frmPoint_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The integer count of selected rows is converted implicitly into the label text.
        lblKen.Text = frmSyouhin.dgvMain.SelectedRows.Count
        Me.cboSY.Items.Clear()
        Me.cboEY.Items.Clear()
        Me.cboSM.Items.Clear()
        Me.cboEM.Items.Clear()
        Me.cboSD.Items.Clear()
        Me.cboED.Items.Clear()
        Me.cboSH.Items.Clear()
        Me.cboEH.Items.Clear()

        ' The year list holds "-", the current year and the next year, so a period can run over
        ' into the next year.
        Me.cboSY.Items.Add("-")
        Me.cboSY.Items.Add(Now.ToString("yyyy"))
        Me.cboSY.Items.Add(CDbl(Now.ToString("yyyy")) + 1)
        Me.cboSY.SelectedIndex = 0
        Me.cboEY.Items.Add("-")
        Me.cboEY.Items.Add(Now.ToString("yyyy"))
        Me.cboEY.Items.Add(CDbl(Now.ToString("yyyy")) + 1)
        Me.cboEY.SelectedIndex = 0
        Me.cboSM.Items.Add("-")
        Me.cboEM.Items.Add("-")
        ' The month and day lists are the same for start and end, so copying an index from a start
        ' combo to its end combo picks the same value.
        For i As Integer = 1 To 12
            Me.cboSM.Items.Add(i.ToString("00"))
            Me.cboEM.Items.Add(i.ToString("00"))
        Next
        Me.cboSM.SelectedIndex = 0
        Me.cboEM.SelectedIndex = 0
        Me.cboSD.Items.Add("-")
        Me.cboED.Items.Add("-")
        ' Every month gets days 01 to 31, so an impossible date such as 02/30 can be chosen here
        ' and is rejected only later, by TryParse.
        For i As Integer = 1 To 31
            Me.cboSD.Items.Add(i.ToString("00"))
            Me.cboED.Items.Add(i.ToString("00"))
        Next
        Me.cboSD.SelectedIndex = 0
        Me.cboED.SelectedIndex = 0
        Me.cboSH.Items.Add("-")
        Me.cboEH.Items.Add("-")
        For i As Integer = 0 To 23
            Me.cboSH.Items.Add(i.ToString("00"))
            Me.cboEH.Items.Add(i.ToString("00"))
        Next
        Me.cboSH.SelectedIndex = 0
        Me.cboEH.SelectedIndex = 0

    End Sub

    Private Sub btnKettei_Click(sender As Object, e As EventArgs) Handles btnKettei.Click
        Dim strBuf As String
        Dim dt As DateTime

        ' A multiplier must be chosen before anything else is checked.
        If lstPoint.SelectedIndex = -1 Then
            MsgBox("ポイント倍率が未入力です。" + vbCrLf + _
                   "ポイント倍率を入力してください。", _
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                   "ポイントツール")
            lstPoint.Focus()
            Exit Sub
        End If

        ' Index 0 of lstPoint skips all period checks and resets every combo to "-", so the period
        ' cell becomes "-/-/-/-～-/-/-/-".
        If lstPoint.SelectedIndex = 0 Then
            cboSY.SelectedIndex = 0
            cboSM.SelectedIndex = 0
            cboSD.SelectedIndex = 0
            cboSH.SelectedIndex = 0
            cboEY.SelectedIndex = 0
            cboEM.SelectedIndex = 0
            cboED.SelectedIndex = 0
            cboEH.SelectedIndex = 0
        Else

            ' The eight "-" checks run in a fixed order: start year, month, day, hour, then end
            ' year, month, day, hour. The first empty combo gets the message and the focus.
            If cboSY.SelectedIndex = 0 Then
                MsgBox("期間開始年が未入力です。" + vbCrLf + _
                       "期間開始年を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSY.Focus()
                Exit Sub
            End If
            If cboSM.SelectedIndex = 0 Then
                MsgBox("期間開始月が未入力です。" + vbCrLf + _
                       "期間開始月を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSM.Focus()
                Exit Sub
            End If
            If cboSD.SelectedIndex = 0 Then
                MsgBox("期間開始日が未入力です。" + vbCrLf + _
                       "期間開始日を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSD.Focus()
                Exit Sub
            End If
            If cboSH.SelectedIndex = 0 Then
                MsgBox("期間開始時間が未入力です。" + vbCrLf + _
                       "期間開始時間を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSH.Focus()
                Exit Sub
            End If
            If cboEY.SelectedIndex = 0 Then
                MsgBox("期間終了年が未入力です。" + vbCrLf + _
                       "期間終了年を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboEY.Focus()
                Exit Sub
            End If
            If cboEM.SelectedIndex = 0 Then
                MsgBox("期間終了月が未入力です。" + vbCrLf + _
                       "期間終了月を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboEM.Focus()
                Exit Sub
            End If
            If cboED.SelectedIndex = 0 Then
                MsgBox("期間終了日が未入力です。" + vbCrLf + _
                       "期間終了日を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboED.Focus()
                Exit Sub
            End If
            If cboEH.SelectedIndex = 0 Then
                MsgBox("期間終了時間が未入力です。" + vbCrLf + _
                       "期間終了時間を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboEH.Focus()
                Exit Sub
            End If

            ' The parts are rebuilt as "yyyy/MM/dd HH:00:00" and parsed with the current culture;
            ' this rejects combinations such as day 31 in a 30-day month.
            strBuf = cboSY.Text + "/" + cboSM.Text + "/" + cboSD.Text + " " + cboSH.Text + ":00:00"
            If Date.TryParse(strBuf, dt) = False Then
                MsgBox("開始期間が不正な日付です。" + vbCrLf + _
                       "開始期間に正しい日時を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSY.Focus()
                Exit Sub
            End If

            strBuf = cboEY.Text + "/" + cboEM.Text + "/" + cboED.Text + " " + cboEH.Text + ":00:00"
            If Date.TryParse(strBuf, dt) = False Then
                MsgBox("終了期間が不正な日付です。" + vbCrLf + _
                       "開始期間に正しい日時を入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboEY.Focus()
                Exit Sub
            End If

            ' Each part is fixed-width digits (4+2+2+2), so the joined yyyyMMddHH strings compare
            ' in the same order as the times they stand for.
            If cboSY.Text + cboSM.Text + cboSD.Text + cboSH.Text = cboEY.Text + cboEM.Text + cboED.Text + cboEH.Text Then
                MsgBox("開始期間と終了期間が同じになっています。" + vbCrLf + _
                       "終了期間は開始期間より未来の日時で入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSY.Focus()
                Exit Sub
            End If

            If cboSY.Text + cboSM.Text + cboSD.Text + cboSH.Text > cboEY.Text + cboEM.Text + cboED.Text + cboEH.Text Then
                MsgBox("開始期間が終了期間より古い日時となっています。" + vbCrLf + _
                       "開始期間は終了期間より過去の日時で入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSY.Focus()
                Exit Sub
            End If

            ' The start hour must not be earlier than the current hour.
            If cboSY.Text + cboSM.Text + cboSD.Text + cboSH.Text < Now.ToString("yyyyMMddHH") Then
                MsgBox("開始期間が現在日時より古い日時となっています。" + vbCrLf + _
                       "開始期間は現在日時より未来の日時で入力してください。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSY.Focus()
                Exit Sub
            End If

            ' The start is compared with now plus 3 hours, cut to the hour. For example, at 10:30
            ' the limit is "…13", so a start hour of 13 passes and 12 fails.
            dt = Now
            dt = dt.AddHours(3)
            If cboSY.Text + cboSM.Text + cboSD.Text + cboSH.Text < dt.ToString("yyyyMMddHH") Then
                MsgBox("開始期間は現在より２時間以降でなければなりません。" + vbCrLf + _
                       dt.ToString("yyyy年MM月dd日HH時") + "以降の日時を指定する必要があります。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboSH.Focus()
                Exit Sub
            End If

            ' The start plus 23 hours is the earliest accepted end. A start at 10:00 therefore
            ' needs an end of 09:00 the next day or later.
            dt = Date.Parse(cboSY.Text + "/" + cboSM.Text + "/" + cboSD.Text + " " + cboSH.Text + ":00:00")
            dt = dt.AddHours(23)
            If cboEY.Text + cboEM.Text + cboED.Text + cboEH.Text < dt.ToString("yyyyMMddHH") Then
                MsgBox("終了期間は開始期間から２４時間以降でなければなりません。" + vbCrLf + _
                       dt.ToString("yyyy年MM月dd日HH時") + "以降の日時を指定する必要があります。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboEH.Focus()
                Exit Sub
            End If

            ' The start plus 1439 hours (59 days 23 hours) is the latest accepted end. A start on
            ' day 1 at 10:00 allows an end up to 09:00 on the 60th day after it.
            dt = Date.Parse(cboSY.Text + "/" + cboSM.Text + "/" + cboSD.Text + " " + cboSH.Text + ":00:00")
            dt = dt.AddHours(1439)
            If cboEY.Text + cboEM.Text + cboED.Text + cboEH.Text > dt.ToString("yyyyMMddHH") Then
                MsgBox("終了期間は開始期間から６０日以内でなければなりません。" + vbCrLf + _
                       dt.ToString("yyyy年MM月dd日HH時") + "以前の日時を指定する必要があります。", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                       Me.Text)
                cboEH.Focus()
                Exit Sub
            End If


        End If

        ' Only the selected rows are changed, and rows whose point cell already holds
        ' conSYOUHIN_POINT_HENKOUZUMI_NAME are left as they are.
        Dim r As DataGridViewRow
        For Each r In frmSyouhin.dgvMain.SelectedRows
            If frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_POINT).Value <> conSYOUHIN_POINT_HENKOUZUMI_NAME Then
                frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_POINT).Value = lstPoint.SelectedItem
                ' The period is stored as "Y/M/D/H～Y/M/D/H", with a slash also between day and
                ' hour, unlike the "yyyy/MM/dd HH" strings parsed above.
                frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_POINT_KIKAN).Value = cboSY.Text + "/" + cboSM.Text + "/" + cboSD.Text + "/" + cboSH.Text + _
                                                                  "～" + _
                                                                  cboEY.Text + "/" + cboEM.Text + "/" + cboED.Text + "/" + cboEH.Text
                ' Changed cells are coloured OrangeRed, which marks them apart from rows that were
                ' skipped.
                frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_POINT).Style.ForeColor = Color.OrangeRed
                frmSyouhin.dgvMain.Rows(r.Index).Cells(conSYOUHIN_POINT_KIKAN).Style.ForeColor = Color.OrangeRed
            End If
        Next

    End Sub

    Private Sub cboSY_LostFocus(sender As Object, e As EventArgs) Handles cboSY.LostFocus
        ' The start year is copied to the end only while the end is still "-", so an end value the
        ' user chose is never overwritten. The two year lists match, so the same index gives the
        ' same year.
        If cboEY.SelectedIndex = 0 Then
            cboEY.SelectedIndex = cboSY.SelectedIndex
        End If
    End Sub

    Private Sub cboSM_LostFocus(sender As Object, e As EventArgs) Handles cboSM.LostFocus
        ' The month is mirrored the same way, by index, only into an unset end month.
        If cboEM.SelectedIndex = 0 Then
            cboEM.SelectedIndex = cboSM.SelectedIndex
        End If
    End Sub

    Private Sub cboSD_LostFocus(sender As Object, e As EventArgs) Handles cboSD.LostFocus
        ' The day is mirrored the same way; the end can then equal the start, which the decision
        ' button rejects until it is changed.
        If cboED.SelectedIndex = 0 Then
            cboED.SelectedIndex = cboSD.SelectedIndex
        End If
    End Sub

    Private Sub cboSH_LostFocus(sender As Object, e As EventArgs) Handles cboSH.LostFocus
        ' The hour is mirrored the same way, by index, only into an unset end hour.
        If cboEH.SelectedIndex = 0 Then
            cboEH.SelectedIndex = cboSH.SelectedIndex
        End If
    End Sub

    Private Sub btnSaitan_Click(sender As Object, e As EventArgs) Handles btnSaitan.Click
        ' The earliest start is filled in as now plus 3 hours, the same offset the decision button
        ' checks against, so these values pass that minimum-start check.
        Dim dt As DateTime
        dt = Now
        dt = dt.AddHours(3)
        ' Setting Text rather than SelectedIndex relies on the combo matching the formatted string
        ' to an existing item.
        cboSY.Text = dt.ToString("yyyy")
        cboSM.Text = dt.ToString("MM")
        cboSD.Text = dt.ToString("dd")
        cboSH.Text = dt.ToString("HH")
    End Sub

    Private Sub btnSaicyou_Click(sender As Object, e As EventArgs) Handles btnSaicyou.Click
        Dim strBuf As String
        Dim dt As DateTime

        ' The start must parse before an end can be derived from it; if it does not, the message
        ' is shown and focus goes to the end-hour combo.
        strBuf = cboSY.Text + "/" + cboSM.Text + "/" + cboSD.Text + " " + cboSH.Text + ":00:00"
        If Date.TryParse(strBuf, dt) = False Then
            MsgBox("開始期間が不正な日付です。" + vbCrLf + _
                   "開始期間に正しい日時を入力してください。", _
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                   Me.Text)
            cboEH.Focus()
            Exit Sub
        End If

        dt = Date.Parse(cboSY.Text + "/" + cboSM.Text + "/" + cboSD.Text + " " + cboSH.Text + ":00:00")
        ' The end is set to the start plus 1439 hours, the longest period the decision button
        ' accepts.
        dt = dt.AddHours(1439)
        cboEY.Text = dt.ToString("yyyy")
        cboEM.Text = dt.ToString("MM")
        cboED.Text = dt.ToString("dd")
        cboEH.Text = dt.ToString("HH")

    End Sub
End Class
