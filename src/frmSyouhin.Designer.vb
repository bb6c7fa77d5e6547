<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSyouhin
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSyouhin))
        Me.dgvMain = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnHozon = New System.Windows.Forms.Button()
        Me.btnJikkou = New System.Windows.Forms.Button()
        Me.btnKaiseki = New System.Windows.Forms.Button()
        Me.btnCK = New System.Windows.Forms.Button()
        Me.btnWord = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPoint = New System.Windows.Forms.Button()
        Me.btnModoru = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvMain
        '
        Me.dgvMain.AllowUserToAddRows = False
        Me.dgvMain.AllowUserToDeleteRows = False
        Me.dgvMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column5, Me.Column2, Me.Column3, Me.Column4, Me.Column6, Me.Column7})
        Me.dgvMain.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.dgvMain.Location = New System.Drawing.Point(0, 88)
        Me.dgvMain.Name = "dgvMain"
        Me.dgvMain.RowHeadersVisible = False
        Me.dgvMain.RowTemplate.Height = 21
        Me.dgvMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMain.Size = New System.Drawing.Size(1080, 577)
        Me.dgvMain.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "NO"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.ToolTipText = "NO：読み込み順の通し番号"
        Me.Column1.Width = 46
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Column5.HeaderText = "適用"
        Me.Column5.Name = "Column5"
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column5.ToolTipText = "適用：楽天市場RMSへ適用する対象はチェック"
        Me.Column5.Width = 54
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column2.HeaderText = "管理番号"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column2.ToolTipText = "管理番号：ボタンをクリックすると商品編集画面を表示します"
        Me.Column2.Width = 78
        '
        'Column3
        '
        Me.Column3.HeaderText = "商品名"
        Me.Column3.Name = "Column3"
        Me.Column3.ToolTipText = "商品名：商品名を編集できます（キーワードツールでも編集可能）"
        Me.Column3.Width = 600
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column4.HeaderText = "販売価格"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.ToolTipText = "販売価格：編集できません"
        Me.Column4.Width = 78
        '
        'Column6
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column6.HeaderText = "ポイント"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column6.ToolTipText = "ポイント：ポイントツールから個別にポイントを編集できます"
        Me.Column6.Width = 70
        '
        'Column7
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column7.HeaderText = "変倍期間"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.ToolTipText = "変倍期間：ポイントツールから個別にポイント変倍期間を編集できます"
        Me.Column7.Width = 200
        '
        'btnHozon
        '
        Me.btnHozon.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHozon.Location = New System.Drawing.Point(260, 4)
        Me.btnHozon.Name = "btnHozon"
        Me.btnHozon.Size = New System.Drawing.Size(211, 36)
        Me.btnHozon.TabIndex = 9
        Me.btnHozon.Text = "②　編集内容の一時保存"
        Me.ToolTip1.SetToolTip(Me.btnHozon, "この画面の編集内容をパソコンに保存します")
        Me.btnHozon.UseVisualStyleBackColor = False
        '
        'btnJikkou
        '
        Me.btnJikkou.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnJikkou.Location = New System.Drawing.Point(508, 4)
        Me.btnJikkou.Name = "btnJikkou"
        Me.btnJikkou.Size = New System.Drawing.Size(211, 37)
        Me.btnJikkou.TabIndex = 10
        Me.btnJikkou.Text = "③　楽天市場RMSへ適用"
        Me.ToolTip1.SetToolTip(Me.btnJikkou, "適用欄にチェックが付いている商品のみ楽天市場RMSへ適用します")
        Me.btnJikkou.UseVisualStyleBackColor = False
        '
        'btnKaiseki
        '
        Me.btnKaiseki.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnKaiseki.Location = New System.Drawing.Point(12, 4)
        Me.btnKaiseki.Name = "btnKaiseki"
        Me.btnKaiseki.Size = New System.Drawing.Size(211, 37)
        Me.btnKaiseki.TabIndex = 11
        Me.btnKaiseki.Text = "①　楽天市場RMSから商品取得"
        Me.ToolTip1.SetToolTip(Me.btnKaiseki, "楽天市場RMSから最新の商品情報を自動ブラウジングで取得します")
        Me.btnKaiseki.UseVisualStyleBackColor = False
        '
        'btnCK
        '
        Me.btnCK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCK.Location = New System.Drawing.Point(12, 48)
        Me.btnCK.Name = "btnCK"
        Me.btnCK.Size = New System.Drawing.Size(113, 37)
        Me.btnCK.TabIndex = 12
        Me.btnCK.Text = "適用チェック反転"
        Me.ToolTip1.SetToolTip(Me.btnCK, "下記一覧で青色選択した商品の適用欄を一括反転させます")
        Me.btnCK.UseVisualStyleBackColor = False
        '
        'btnWord
        '
        Me.btnWord.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnWord.Location = New System.Drawing.Point(224, 48)
        Me.btnWord.Name = "btnWord"
        Me.btnWord.Size = New System.Drawing.Size(97, 37)
        Me.btnWord.TabIndex = 13
        Me.btnWord.Text = "キーワードツール"
        Me.ToolTip1.SetToolTip(Me.btnWord, "下記一覧で青色選択している商品にキーワードを一括付与または一括除去できます")
        Me.btnWord.UseVisualStyleBackColor = False
        '
        'btnPoint
        '
        Me.btnPoint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPoint.Location = New System.Drawing.Point(336, 48)
        Me.btnPoint.Name = "btnPoint"
        Me.btnPoint.Size = New System.Drawing.Size(97, 37)
        Me.btnPoint.TabIndex = 15
        Me.btnPoint.Text = "ポイントツール"
        Me.ToolTip1.SetToolTip(Me.btnPoint, "下記一覧で青色選択した商品のポイントを一括変更できます")
        Me.btnPoint.UseVisualStyleBackColor = False
        '
        'btnModoru
        '
        Me.btnModoru.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnModoru.Location = New System.Drawing.Point(856, 4)
        Me.btnModoru.Name = "btnModoru"
        Me.btnModoru.Size = New System.Drawing.Size(112, 36)
        Me.btnModoru.TabIndex = 14
        Me.btnModoru.Text = "戻る"
        Me.btnModoru.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(229, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 16)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "→"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(477, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "→"
        '
        'frmSyouhin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnModoru
        Me.ClientSize = New System.Drawing.Size(1080, 759)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnPoint)
        Me.Controls.Add(Me.btnModoru)
        Me.Controls.Add(Me.btnWord)
        Me.Controls.Add(Me.btnCK)
        Me.Controls.Add(Me.btnKaiseki)
        Me.Controls.Add(Me.btnJikkou)
        Me.Controls.Add(Me.btnHozon)
        Me.Controls.Add(Me.dgvMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSyouhin"
        Me.Text = "楽々商品メンテ"
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvMain As System.Windows.Forms.DataGridView
    Friend WithEvents btnHozon As System.Windows.Forms.Button
    Friend WithEvents btnJikkou As System.Windows.Forms.Button
    Friend WithEvents btnKaiseki As System.Windows.Forms.Button
    Friend WithEvents btnCK As System.Windows.Forms.Button
    Friend WithEvents btnWord As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnModoru As System.Windows.Forms.Button
    Friend WithEvents btnPoint As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
