' The start, the login settings and the about dialog.
<TestFixture>
Public Class StartTests
    ''' <summary>
    ''' Each test begins with UI.Reset, so no ini file exists, the login globals are empty and no
    ''' form is open; a test that needs an ini writes it itself before showing a form.
    ''' </summary>
    <SetUp>
    Public Sub SetUp()
        UI.Reset()
    End Sub

    ''' <summary>
    ''' Reads one key from the [RAKU] section of the program's ini file. The fallback "(none)" lets
    ''' a missing key be told apart from a key stored with an empty value, such as UPS.
    ''' </summary>
    Private Shared Function Ini(key As String) As String
        Return IniFileRead("RAKU", key, "(none)", UI.ProgramFile(pubIniFileName))
    End Function

    <Test>
    Public Sub StartReadsTheIniWrittenBeforehand()
        ' The ini must exist before the main form is shown, because showing it is what reads the
        ' file. RPS holds an encrypted password in the same form the settings screen writes, and
        ' UPS is left empty.
        File.WriteAllText(UI.ProgramFile(pubIniFileName),
            "[RAKU]" & vbCrLf & "RID=rlogin" & vbCrLf & "RPS=" & Encrypt("secret") & vbCrLf &
            "UID=user" & vbCrLf & "UPS=" & vbCrLf & "S1=1" & vbCrLf & "S2=0" & vbCrLf)
        Program.Forms.frmMain.Show()
        ' The condition is never true, so this only runs the message loop for half a second to let
        ' the load finish; the False it returns is ignored.
        UI.Pump(Function() False, 0.5)
        ' Each key lands in its global: RPS arrives decrypted as "secret", the empty UPS stays "",
        ' and S1/S2 stay the strings "1" and "0".
        Assert.AreEqual({"rlogin", "secret", "user", "", "1", "0"}, {pubRID, pubRPS, pubUID, pubUPS, pubSkip1, pubSkip2})
        ' With an ini present no message box appears at start, and logout stays disabled because
        ' no login has happened.
        Assert.IsEmpty(UI.Messages)
        Assert.IsFalse(Program.Forms.frmMain.btnLogOut.Enabled)
    End Sub

    <Test>
    Public Sub FirstStartWithoutIniShowsTheFirstRunMessage()
        ' Reset deleted the ini, so a message box is expected at start; the UI timer answers it
        ' with OK and records its text.
        Program.Forms.frmMain.Show()
        Assert.IsTrue(UI.Pump(Function() UI.Messages.Count > 0, 5))
        StringAssert.Contains("最初にログイン情報の設定", UI.Messages(0))
        ' With nothing read, the R-Login password global keeps the empty value Reset gave it.
        Assert.AreEqual("", pubRPS)
    End Sub

    <Test>
    Public Sub LoginSettingsSaveCancelAndReopen()
        Dim main = Program.Forms.frmMain
        main.Show()
        ' The action must be queued before the menu click that shows frmSet, since the timer only
        ' acts on a form once it is visible.
        UI.OnForm(Of frmSet)(Sub(f)
                                 ' pubShop_bid is empty after Reset, so the label shows the text
                                 ' saying the shop ID appears after an RMS login.
                                 Assert.AreEqual("ショップIDはRMSログイン後に表示されます", f.lblShopbid.Text)
                                 f.txtRLoginID.Text = "rlogin"
                                 f.txtRLoginPass.Text = "pass1"
                                 f.txtUserID.Text = "user"
                                 f.txtUserPass.Text = ""
                                 f.chkSkip1.Checked = True
                                 f.btnHozon.PerformClick()
                             End Sub)
        main.tsmSet.PerformClick()
        Assert.AreEqual("rlogin", Ini("RID"))
        ' The stored password must differ from the typed one yet decrypt back to it.
        Assert.AreNotEqual("pass1", Ini("RPS"))
        Assert.AreEqual("pass1", Decrypt(Ini("RPS")))
        ' An empty user password is stored as an empty value.
        Assert.AreEqual("", Ini("UPS"))
        ' chkSkip1 checked gives S1 = "1"; chkSkip2 untouched gives S2 = "0".
        Assert.AreEqual({"1", "0"}, {Ini("S1"), Ini("S2")})

        ' キャンセル writes nothing
        UI.OnForm(Of frmSet)(Sub(f)
                                 ' Both edits would change RID and S2 if saved, so finding the old
                                 ' values afterwards shows キャンセル discarded them.
                                 f.txtRLoginID.Text = "other"
                                 f.chkSkip2.Checked = True
                                 f.btnCan.PerformClick()
                             End Sub)
        main.tsmSet.PerformClick()
        Assert.AreEqual({"rlogin", "0"}, {Ini("RID"), Ini("S2")})

        ' reopening shows the saved values; the checkbox unmasks the passwords
        Dim shown As String() = Nothing
        ' With a shop ID known, the label shows that ID instead of the placeholder text.
        pubShop_bid = "123456"
        UI.OnForm(Of frmSet)(Sub(f)
                                 ' Checking chkMas unmasks the password boxes; the PasswordChar
                                 ' read below is then character code 0.
                                 f.chkMas.Checked = True
                                 shown = {f.txtRLoginID.Text, f.txtRLoginPass.Text, f.txtUserID.Text, f.txtUserPass.Text,
                                          CStr(f.chkSkip1.Checked), CStr(f.chkSkip2.Checked), f.lblShopbid.Text, CStr(AscW(f.txtRLoginPass.PasswordChar))}
                                 f.btnCan.PerformClick()
                             End Sub)
        main.tsmSet.PerformClick()
        ' Expected: the saved ID, the decrypted password, the user ID, the empty user password,
        ' the two flags as Boolean text, the shop ID and a PasswordChar code of 0.
        Assert.AreEqual({"rlogin", "pass1", "user", "", "True", "False", "123456", "0"}, shown)
    End Sub

    <Test>
    Public Sub AboutShowsNameAndVersionAndCloses()
        Dim main = Program.Forms.frmMain
        main.Show()
        Dim text As String = Nothing
        UI.OnForm(Of frmAbout)(Sub(f)
                                   text = f.lblName.Text & " " & f.lblVersion.Text
                                   f.btnOK.PerformClick()
                               End Sub)
        main.tsmAbout.PerformClick()
        StringAssert.Contains("楽々ナビ", text)
        ' The version label must carry the assembly version from Application.Info.
        StringAssert.Contains(Program.Application.Info.Version.ToString, text)
        Assert.IsFalse(Program.Forms.frmAbout.Visible)
    End Sub

    <Test>
    Public Sub QuitMenuClosesTheMainWindow()
        Dim main = Program.Forms.frmMain
        main.Show()
        main.tsmSyuuryou.PerformClick()
        ' Either outcome passes, whether closing disposes the main form or only hides it.
        Assert.IsTrue(main.IsDisposed OrElse Not main.Visible)
    End Sub
End Class
