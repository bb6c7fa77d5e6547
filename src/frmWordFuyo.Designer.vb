<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWordFuyo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWordFuyo))
        Me.btnKettei = New System.Windows.Forms.Button()
        Me.txtWord = New System.Windows.Forms.TextBox()
        Me.btnJyokyo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdoMae = New System.Windows.Forms.RadioButton()
        Me.rdoUshiro = New System.Windows.Forms.RadioButton()
        Me.btnModoru = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblKen = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnKettei
        '
        Me.btnKettei.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnKettei.Location = New System.Drawing.Point(13, 185)
        Me.btnKettei.Name = "btnKettei"
        Me.btnKettei.Size = New System.Drawing.Size(120, 41)
        Me.btnKettei.TabIndex = 3
        Me.btnKettei.Text = "キーワード付与決定"
        Me.btnKettei.UseVisualStyleBackColor = False
        '
        'txtWord
        '
        Me.txtWord.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtWord.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtWord.Location = New System.Drawing.Point(24, 68)
        Me.txtWord.Name = "txtWord"
        Me.txtWord.Size = New System.Drawing.Size(227, 28)
        Me.txtWord.TabIndex = 0
        '
        'btnJyokyo
        '
        Me.btnJyokyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnJyokyo.Location = New System.Drawing.Point(13, 233)
        Me.btnJyokyo.Name = "btnJyokyo"
        Me.btnJyokyo.Size = New System.Drawing.Size(120, 41)
        Me.btnJyokyo.TabIndex = 4
        Me.btnJyokyo.Text = "キーワード除去決定"
        Me.btnJyokyo.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "キーワード"
        '
        'rdoMae
        '
        Me.rdoMae.AutoSize = True
        Me.rdoMae.Location = New System.Drawing.Point(24, 131)
        Me.rdoMae.Name = "rdoMae"
        Me.rdoMae.Size = New System.Drawing.Size(80, 16)
        Me.rdoMae.TabIndex = 1
        Me.rdoMae.Text = "先頭に付与"
        Me.rdoMae.UseVisualStyleBackColor = True
        '
        'rdoUshiro
        '
        Me.rdoUshiro.AutoSize = True
        Me.rdoUshiro.Checked = True
        Me.rdoUshiro.Location = New System.Drawing.Point(24, 153)
        Me.rdoUshiro.Name = "rdoUshiro"
        Me.rdoUshiro.Size = New System.Drawing.Size(77, 16)
        Me.rdoUshiro.TabIndex = 2
        Me.rdoUshiro.TabStop = True
        Me.rdoUshiro.Text = "後ろに付与"
        Me.rdoUshiro.UseVisualStyleBackColor = True
        '
        'btnModoru
        '
        Me.btnModoru.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnModoru.Location = New System.Drawing.Point(169, 233)
        Me.btnModoru.Name = "btnModoru"
        Me.btnModoru.Size = New System.Drawing.Size(112, 41)
        Me.btnModoru.TabIndex = 6
        Me.btnModoru.Text = "戻る"
        Me.btnModoru.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(103, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "青色選択された商品"
        '
        'lblKen
        '
        Me.lblKen.AutoSize = True
        Me.lblKen.Location = New System.Drawing.Point(235, 9)
        Me.lblKen.Name = "lblKen"
        Me.lblKen.Size = New System.Drawing.Size(23, 12)
        Me.lblKen.TabIndex = 8
        Me.lblKen.Text = "999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(264, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "件"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(141, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "キーワードを付与する位置"
        '
        'frmWordFuyo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnModoru
        Me.ClientSize = New System.Drawing.Size(293, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblKen)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnModoru)
        Me.Controls.Add(Me.rdoUshiro)
        Me.Controls.Add(Me.rdoMae)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnJyokyo)
        Me.Controls.Add(Me.txtWord)
        Me.Controls.Add(Me.btnKettei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWordFuyo"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "楽々キーワードツール"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnKettei As System.Windows.Forms.Button
    Friend WithEvents txtWord As System.Windows.Forms.TextBox
    Friend WithEvents btnJyokyo As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoMae As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUshiro As System.Windows.Forms.RadioButton
    Friend WithEvents btnModoru As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblKen As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
