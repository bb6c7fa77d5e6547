' Settings form that fills its controls from shared login IDs, passwords and two skip flags when
' it opens. On save it writes the edited values back to those shared variables and to the RAKU
' section of the ini file next to the executable, encrypting non-empty passwords; cancel closes
' without saving.
Option Compare Text
Public Class frmSet
    Private Sub btnHozon_Click(sender As Object, e As EventArgs) Handles btnHozon.Click
        pubRID = txtRLoginID.Text
        pubRPS = txtRLoginPass.Text
        pubUID = txtUserID.Text
        pubUPS = txtUserPass.Text
        ' Flags are stored as "1" or "0" strings, and the load handler checks only for "1", so any
        ' other stored value shows as unchecked.
        pubSkip1 = IIf(chkSkip1.Checked, "1", "0")
        pubSkip2 = IIf(chkSkip2.Checked, "1", "0")
        IniFileWrite("RAKU", "RID", pubRID, Application.StartupPath & "\" & pubIniFileName)
        ' An empty password is written as an empty string rather than passed to Encrypt.
        IniFileWrite("RAKU", "RPS", IIf(pubRPS = "", "", Encrypt(pubRPS)), Application.StartupPath & "\" & pubIniFileName)
        IniFileWrite("RAKU", "UID", pubUID, Application.StartupPath & "\" & pubIniFileName)
        IniFileWrite("RAKU", "UPS", IIf(pubUPS = "", "", Encrypt(pubUPS)), Application.StartupPath & "\" & pubIniFileName)
        IniFileWrite("RAKU", "S1", pubSkip1, Application.StartupPath & "\" & pubIniFileName)
        IniFileWrite("RAKU", "S2", pubSkip2, Application.StartupPath & "\" & pubIniFileName)
        Me.Close()
    End Sub

    Private Sub frmSet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblShopbid.Text = IIf(pubShop_bid = "", "ショップIDはRMSログイン後に表示されます", pubShop_bid)
        txtRLoginID.Text = pubRID
        txtRLoginPass.Text = pubRPS
        txtUserID.Text = pubUID
        txtUserPass.Text = pubUPS
        chkSkip1.Checked = IIf(pubSkip1 = "1", True, False)
        chkSkip2.Checked = IIf(pubSkip2 = "1", True, False)


    End Sub

    Private Sub btnCan_Click(sender As Object, e As EventArgs) Handles btnCan.Click
        Me.Close()
    End Sub

    Private Sub chkMas_CheckedChanged(sender As Object, e As EventArgs) Handles chkMas.CheckedChanged
        If chkMas.Checked Then
            ' ChrW(0) turns masking off, so both passwords show as typed.
            txtRLoginPass.PasswordChar = ChrW(0)
            txtUserPass.PasswordChar = ChrW(0)
        Else
            txtRLoginPass.PasswordChar = "*"
            txtUserPass.PasswordChar = "*"
        End If

    End Sub
End Class
