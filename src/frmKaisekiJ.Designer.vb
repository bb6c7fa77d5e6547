<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKaisekiJ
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKaisekiJ))
        Me.btnKettei = New System.Windows.Forms.Button
        Me.btnModoru = New System.Windows.Forms.Button
        Me.rdoJhouken1 = New System.Windows.Forms.RadioButton
        Me.rdoJhouken2 = New System.Windows.Forms.RadioButton
        Me.txtString = New System.Windows.Forms.TextBox
        Me.rdoJhouken0 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnKettei
        '
        Me.btnKettei.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnKettei.Location = New System.Drawing.Point(311, 193)
        Me.btnKettei.Name = "btnKettei"
        Me.btnKettei.Size = New System.Drawing.Size(112, 41)
        Me.btnKettei.TabIndex = 5
        Me.btnKettei.Text = "決定"
        Me.btnKettei.UseVisualStyleBackColor = False
        '
        'btnModoru
        '
        Me.btnModoru.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnModoru.Location = New System.Drawing.Point(439, 193)
        Me.btnModoru.Name = "btnModoru"
        Me.btnModoru.Size = New System.Drawing.Size(112, 41)
        Me.btnModoru.TabIndex = 8
        Me.btnModoru.Text = "戻る"
        Me.btnModoru.UseVisualStyleBackColor = True
        '
        'rdoJhouken1
        '
        Me.rdoJhouken1.AutoSize = True
        Me.rdoJhouken1.Checked = True
        Me.rdoJhouken1.Location = New System.Drawing.Point(26, 136)
        Me.rdoJhouken1.Name = "rdoJhouken1"
        Me.rdoJhouken1.Size = New System.Drawing.Size(132, 16)
        Me.rdoJhouken1.TabIndex = 9
        Me.rdoJhouken1.TabStop = True
        Me.rdoJhouken1.Text = "商品名／キャッチコピー"
        Me.rdoJhouken1.UseVisualStyleBackColor = True
        '
        'rdoJhouken2
        '
        Me.rdoJhouken2.AutoSize = True
        Me.rdoJhouken2.Location = New System.Drawing.Point(174, 136)
        Me.rdoJhouken2.Name = "rdoJhouken2"
        Me.rdoJhouken2.Size = New System.Drawing.Size(95, 16)
        Me.rdoJhouken2.TabIndex = 10
        Me.rdoJhouken2.Text = "商品管理番号"
        Me.rdoJhouken2.UseVisualStyleBackColor = True
        '
        'txtString
        '
        Me.txtString.Location = New System.Drawing.Point(38, 158)
        Me.txtString.Name = "txtString"
        Me.txtString.Size = New System.Drawing.Size(153, 19)
        Me.txtString.TabIndex = 11
        '
        'rdoJhouken0
        '
        Me.rdoJhouken0.AutoSize = True
        Me.rdoJhouken0.Location = New System.Drawing.Point(26, 105)
        Me.rdoJhouken0.Name = "rdoJhouken0"
        Me.rdoJhouken0.Size = New System.Drawing.Size(251, 16)
        Me.rdoJhouken0.TabIndex = 12
        Me.rdoJhouken0.Text = "全て取得（件数が多い場合は時間がかかります）"
        Me.rdoJhouken0.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(517, 12)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "楽々商品メンテの編集内容は全て破棄され、楽天市場RMSから新たに取得した商品情報と入れ替わります。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(215, 12)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "※取得処理中に中断（キャンセル）できます。"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 12)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "取得条件"
        '
        'frmKaisekiJ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnModoru
        Me.ClientSize = New System.Drawing.Size(565, 250)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rdoJhouken0)
        Me.Controls.Add(Me.txtString)
        Me.Controls.Add(Me.rdoJhouken2)
        Me.Controls.Add(Me.rdoJhouken1)
        Me.Controls.Add(Me.btnModoru)
        Me.Controls.Add(Me.btnKettei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKaisekiJ"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "最新商品情報の取得　条件入力"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnKettei As System.Windows.Forms.Button
    Friend WithEvents btnModoru As System.Windows.Forms.Button
    Friend WithEvents rdoJhouken1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoJhouken2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtString As System.Windows.Forms.TextBox
    Friend WithEvents rdoJhouken0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
