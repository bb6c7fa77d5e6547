<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.webMain = New System.Windows.Forms.WebBrowser()
        Me.btnNinsyou = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnLogOut = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSyuuryou = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMenu99 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnMain = New System.Windows.Forms.Button()
        Me.btnSyouhinIchiran = New System.Windows.Forms.Button()
        Me.btnCyuumonIchiran = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnKokyakuIchiran = New System.Windows.Forms.Button()
        Me.btnRC = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnSyouhin = New System.Windows.Forms.Button()
        Me.lblSyoriCYuu = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'webMain
        '
        Me.webMain.Location = New System.Drawing.Point(12, 69)
        Me.webMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webMain.Name = "webMain"
        Me.webMain.Size = New System.Drawing.Size(1132, 588)
        Me.webMain.TabIndex = 1
        '
        'btnNinsyou
        '
        Me.btnNinsyou.BackColor = System.Drawing.Color.LightBlue
        Me.btnNinsyou.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNinsyou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNinsyou.Location = New System.Drawing.Point(12, 25)
        Me.btnNinsyou.Name = "btnNinsyou"
        Me.btnNinsyou.Size = New System.Drawing.Size(92, 36)
        Me.btnNinsyou.TabIndex = 6
        Me.btnNinsyou.Text = "ログイン"
        Me.ToolTip1.SetToolTip(Me.btnNinsyou, "RMSメインメニューまで自動遷移します")
        Me.btnNinsyou.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 647)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1156, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssLabel
        '
        Me.tssLabel.ForeColor = System.Drawing.Color.Blue
        Me.tssLabel.Name = "tssLabel"
        Me.tssLabel.Size = New System.Drawing.Size(53, 17)
        Me.tssLabel.Text = "こんにちは"
        '
        'btnLogOut
        '
        Me.btnLogOut.BackColor = System.Drawing.Color.LightBlue
        Me.btnLogOut.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLogOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLogOut.Location = New System.Drawing.Point(1051, 25)
        Me.btnLogOut.Name = "btnLogOut"
        Me.btnLogOut.Size = New System.Drawing.Size(93, 36)
        Me.btnLogOut.TabIndex = 10
        Me.btnLogOut.Text = "ログアウト"
        Me.ToolTip1.SetToolTip(Me.btnLogOut, "RMSからログアウトします")
        Me.btnLogOut.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMenu1, Me.tsmMenu2, Me.tsmMenu99})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1156, 24)
        Me.MenuStrip1.TabIndex = 18
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsmMenu1
        '
        Me.tsmMenu1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSyuuryou})
        Me.tsmMenu1.Name = "tsmMenu1"
        Me.tsmMenu1.Size = New System.Drawing.Size(43, 20)
        Me.tsmMenu1.Text = "操作"
        '
        'tsmSyuuryou
        '
        Me.tsmSyuuryou.Name = "tsmSyuuryou"
        Me.tsmSyuuryou.Size = New System.Drawing.Size(98, 22)
        Me.tsmSyuuryou.Text = "終了"
        '
        'tsmMenu2
        '
        Me.tsmMenu2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSet})
        Me.tsmMenu2.Name = "tsmMenu2"
        Me.tsmMenu2.Size = New System.Drawing.Size(43, 20)
        Me.tsmMenu2.Text = "設定"
        '
        'tsmSet
        '
        Me.tsmSet.Name = "tsmSet"
        Me.tsmSet.Size = New System.Drawing.Size(146, 22)
        Me.tsmSet.Text = "ログイン設定..."
        '
        'tsmMenu99
        '
        Me.tsmMenu99.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAbout})
        Me.tsmMenu99.Name = "tsmMenu99"
        Me.tsmMenu99.Size = New System.Drawing.Size(48, 20)
        Me.tsmMenu99.Text = "ヘルプ"
        '
        'tsmAbout
        '
        Me.tsmAbout.Name = "tsmAbout"
        Me.tsmAbout.Size = New System.Drawing.Size(165, 22)
        Me.tsmAbout.Text = "楽々ナビについて..."
        '
        'btnMain
        '
        Me.btnMain.BackColor = System.Drawing.Color.LightSalmon
        Me.btnMain.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMain.Location = New System.Drawing.Point(273, 25)
        Me.btnMain.Name = "btnMain"
        Me.btnMain.Size = New System.Drawing.Size(125, 36)
        Me.btnMain.TabIndex = 19
        Me.btnMain.Text = "RMSメインメニュー"
        Me.ToolTip1.SetToolTip(Me.btnMain, "RMSメインメニューに戻ります")
        Me.btnMain.UseVisualStyleBackColor = False
        '
        'btnSyouhinIchiran
        '
        Me.btnSyouhinIchiran.BackColor = System.Drawing.Color.LightSalmon
        Me.btnSyouhinIchiran.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSyouhinIchiran.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSyouhinIchiran.Location = New System.Drawing.Point(404, 25)
        Me.btnSyouhinIchiran.Name = "btnSyouhinIchiran"
        Me.btnSyouhinIchiran.Size = New System.Drawing.Size(125, 36)
        Me.btnSyouhinIchiran.TabIndex = 20
        Me.btnSyouhinIchiran.Text = "商品一覧"
        Me.ToolTip1.SetToolTip(Me.btnSyouhinIchiran, "商品一覧検索画面へ進みます")
        Me.btnSyouhinIchiran.UseVisualStyleBackColor = False
        '
        'btnCyuumonIchiran
        '
        Me.btnCyuumonIchiran.BackColor = System.Drawing.Color.LightSalmon
        Me.btnCyuumonIchiran.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCyuumonIchiran.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCyuumonIchiran.Location = New System.Drawing.Point(535, 25)
        Me.btnCyuumonIchiran.Name = "btnCyuumonIchiran"
        Me.btnCyuumonIchiran.Size = New System.Drawing.Size(125, 36)
        Me.btnCyuumonIchiran.TabIndex = 21
        Me.btnCyuumonIchiran.Text = "注文一覧"
        Me.ToolTip1.SetToolTip(Me.btnCyuumonIchiran, "注文検索画面へ進みます")
        Me.btnCyuumonIchiran.UseVisualStyleBackColor = False
        '
        'btnKokyakuIchiran
        '
        Me.btnKokyakuIchiran.BackColor = System.Drawing.Color.LightSalmon
        Me.btnKokyakuIchiran.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKokyakuIchiran.Location = New System.Drawing.Point(666, 25)
        Me.btnKokyakuIchiran.Name = "btnKokyakuIchiran"
        Me.btnKokyakuIchiran.Size = New System.Drawing.Size(125, 36)
        Me.btnKokyakuIchiran.TabIndex = 22
        Me.btnKokyakuIchiran.Text = "顧客一覧"
        Me.ToolTip1.SetToolTip(Me.btnKokyakuIchiran, "顧客一覧画面へ進みます")
        Me.btnKokyakuIchiran.UseVisualStyleBackColor = False
        '
        'btnRC
        '
        Me.btnRC.BackColor = System.Drawing.Color.LightSalmon
        Me.btnRC.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRC.Location = New System.Drawing.Point(797, 25)
        Me.btnRC.Name = "btnRC"
        Me.btnRC.Size = New System.Drawing.Size(125, 36)
        Me.btnRC.TabIndex = 24
        Me.btnRC.Text = "画像一覧"
        Me.ToolTip1.SetToolTip(Me.btnRC, "画像一覧(R-Cabinet)画面へ進みます")
        Me.btnRC.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(210, 25)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(42, 36)
        Me.Button3.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.Button3, "表示しているページを再読み込みします")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Image = Global.rakuraku.My.Resources.Resources._next
        Me.btnNext.Location = New System.Drawing.Point(160, 25)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(44, 36)
        Me.btnNext.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnNext, "一つ先のページに進みます")
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Image = Global.rakuraku.My.Resources.Resources.back
        Me.btnBack.Location = New System.Drawing.Point(110, 25)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(44, 36)
        Me.btnBack.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.btnBack, "一つ前のページに戻ります")
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnSyouhin
        '
        Me.btnSyouhin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSyouhin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSyouhin.Location = New System.Drawing.Point(928, 25)
        Me.btnSyouhin.Name = "btnSyouhin"
        Me.btnSyouhin.Size = New System.Drawing.Size(106, 36)
        Me.btnSyouhin.TabIndex = 27
        Me.btnSyouhin.Text = "楽々商品メンテ"
        Me.ToolTip1.SetToolTip(Me.btnSyouhin, "商品情報の一括更新画面へ進みます")
        Me.btnSyouhin.UseVisualStyleBackColor = False
        '
        'lblSyoriCYuu
        '
        Me.lblSyoriCYuu.AutoSize = True
        Me.lblSyoriCYuu.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSyoriCYuu.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriCYuu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSyoriCYuu.Location = New System.Drawing.Point(27, 87)
        Me.lblSyoriCYuu.Name = "lblSyoriCYuu"
        Me.lblSyoriCYuu.Size = New System.Drawing.Size(346, 21)
        Me.lblSyoriCYuu.TabIndex = 25
        Me.lblSyoriCYuu.Text = "ページ読み込み中  しばらくお待ちください"
        Me.lblSyoriCYuu.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1156, 669)
        Me.Controls.Add(Me.btnSyouhin)
        Me.Controls.Add(Me.lblSyoriCYuu)
        Me.Controls.Add(Me.btnRC)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.btnKokyakuIchiran)
        Me.Controls.Add(Me.btnCyuumonIchiran)
        Me.Controls.Add(Me.btnSyouhinIchiran)
        Me.Controls.Add(Me.btnMain)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnLogOut)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.btnNinsyou)
        Me.Controls.Add(Me.webMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnNinsyou As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnLogOut As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSyuuryou As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMenu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMenu99 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMain As System.Windows.Forms.Button
    Friend WithEvents btnSyouhinIchiran As System.Windows.Forms.Button
    Friend WithEvents btnCyuumonIchiran As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnKokyakuIchiran As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btnRC As System.Windows.Forms.Button
    Friend WithEvents lblSyoriCYuu As System.Windows.Forms.Label
    Friend WithEvents btnSyouhin As System.Windows.Forms.Button
    Friend WithEvents webMain As System.Windows.Forms.WebBrowser

End Class
