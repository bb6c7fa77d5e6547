<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSet
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSet))
        Me.txtUserPass = New System.Windows.Forms.TextBox()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.txtRLoginPass = New System.Windows.Forms.TextBox()
        Me.txtRLoginID = New System.Windows.Forms.TextBox()
        Me.btnHozon = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSkip2 = New System.Windows.Forms.CheckBox()
        Me.chkSkip1 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCan = New System.Windows.Forms.Button()
        Me.lblShopbid = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkMas = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'txtUserPass
        '
        Me.txtUserPass.Location = New System.Drawing.Point(175, 130)
        Me.txtUserPass.Name = "txtUserPass"
        Me.txtUserPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPass.Size = New System.Drawing.Size(139, 19)
        Me.txtUserPass.TabIndex = 20
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(175, 110)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(201, 19)
        Me.txtUserID.TabIndex = 19
        '
        'txtRLoginPass
        '
        Me.txtRLoginPass.Location = New System.Drawing.Point(175, 88)
        Me.txtRLoginPass.Name = "txtRLoginPass"
        Me.txtRLoginPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtRLoginPass.Size = New System.Drawing.Size(139, 19)
        Me.txtRLoginPass.TabIndex = 18
        '
        'txtRLoginID
        '
        Me.txtRLoginID.Location = New System.Drawing.Point(175, 68)
        Me.txtRLoginID.Name = "txtRLoginID"
        Me.txtRLoginID.Size = New System.Drawing.Size(139, 19)
        Me.txtRLoginID.TabIndex = 17
        '
        'btnHozon
        '
        Me.btnHozon.Location = New System.Drawing.Point(114, 303)
        Me.btnHozon.Name = "btnHozon"
        Me.btnHozon.Size = New System.Drawing.Size(128, 37)
        Me.btnHozon.TabIndex = 22
        Me.btnHozon.Text = "保存"
        Me.btnHozon.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 164)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 12)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "【内容の確認ページの自動入力】"
        '
        'chkSkip2
        '
        Me.chkSkip2.AutoSize = True
        Me.chkSkip2.Checked = True
        Me.chkSkip2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSkip2.Location = New System.Drawing.Point(175, 213)
        Me.chkSkip2.Name = "chkSkip2"
        Me.chkSkip2.Size = New System.Drawing.Size(134, 16)
        Me.chkSkip2.TabIndex = 24
        Me.chkSkip2.Text = "「注意」ページをスキップ"
        Me.chkSkip2.UseVisualStyleBackColor = True
        '
        'chkSkip1
        '
        Me.chkSkip1.AutoSize = True
        Me.chkSkip1.Checked = True
        Me.chkSkip1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSkip1.Location = New System.Drawing.Point(175, 191)
        Me.chkSkip1.Name = "chkSkip1"
        Me.chkSkip1.Size = New System.Drawing.Size(150, 16)
        Me.chkSkip1.TabIndex = 23
        Me.chkSkip1.Text = "「お知らせ」ページをスキップ"
        Me.chkSkip1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 12)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "R-Login ID"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 12)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "R-Login パスワード"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 12)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "楽天会員ユーザ ID"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(134, 12)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "楽天会員ユーザ パスワード"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(141, 12)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "【ログインページの自動入力】"
        '
        'btnCan
        '
        Me.btnCan.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCan.Location = New System.Drawing.Point(248, 303)
        Me.btnCan.Name = "btnCan"
        Me.btnCan.Size = New System.Drawing.Size(128, 37)
        Me.btnCan.TabIndex = 31
        Me.btnCan.Text = "キャンセル"
        Me.btnCan.UseVisualStyleBackColor = True
        '
        'lblShopbid
        '
        Me.lblShopbid.AutoSize = True
        Me.lblShopbid.Location = New System.Drawing.Point(173, 13)
        Me.lblShopbid.Name = "lblShopbid"
        Me.lblShopbid.Size = New System.Drawing.Size(57, 12)
        Me.lblShopbid.TabIndex = 32
        Me.lblShopbid.Text = "lblShopbid"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 12)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "ショップID"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(33, 253)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(315, 12)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "ログイン情報はとても大切な情報ですので大切に管理してください。"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 241)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(189, 12)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "※パスワードは暗号化し保存されます。"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(33, 265)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(453, 12)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "スキップできるページには重要な事が記載さていますので定期的にお読みすることをお勧めします。"
        '
        'chkMas
        '
        Me.chkMas.AutoSize = True
        Me.chkMas.Location = New System.Drawing.Point(175, 44)
        Me.chkMas.Name = "chkMas"
        Me.chkMas.Size = New System.Drawing.Size(138, 16)
        Me.chkMas.TabIndex = 38
        Me.chkMas.Text = "パスワードのマスクを外す"
        Me.chkMas.UseVisualStyleBackColor = True
        '
        'frmSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCan
        Me.ClientSize = New System.Drawing.Size(501, 348)
        Me.Controls.Add(Me.chkMas)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblShopbid)
        Me.Controls.Add(Me.btnCan)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkSkip2)
        Me.Controls.Add(Me.chkSkip1)
        Me.Controls.Add(Me.btnHozon)
        Me.Controls.Add(Me.txtUserPass)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.txtRLoginPass)
        Me.Controls.Add(Me.txtRLoginID)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSet"
        Me.Text = "ログイン設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtUserPass As System.Windows.Forms.TextBox
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents txtRLoginPass As System.Windows.Forms.TextBox
    Friend WithEvents txtRLoginID As System.Windows.Forms.TextBox
    Friend WithEvents btnHozon As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkSkip2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkip1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCan As System.Windows.Forms.Button
    Friend WithEvents lblShopbid As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkMas As System.Windows.Forms.CheckBox
End Class
