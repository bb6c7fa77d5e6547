<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPoint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPoint))
        Me.btnKettei = New System.Windows.Forms.Button()
        Me.btnModoru = New System.Windows.Forms.Button()
        Me.lstPoint = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblKen = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboSY = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSM = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboSD = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboSH = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboEH = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboED = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboEM = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboEY = New System.Windows.Forms.ComboBox()
        Me.btnSaitan = New System.Windows.Forms.Button()
        Me.btnSaicyou = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnKettei
        '
        Me.btnKettei.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnKettei.Location = New System.Drawing.Point(227, 360)
        Me.btnKettei.Name = "btnKettei"
        Me.btnKettei.Size = New System.Drawing.Size(112, 41)
        Me.btnKettei.TabIndex = 4
        Me.btnKettei.Text = "決定"
        Me.btnKettei.UseVisualStyleBackColor = False
        '
        'btnModoru
        '
        Me.btnModoru.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnModoru.Location = New System.Drawing.Point(355, 360)
        Me.btnModoru.Name = "btnModoru"
        Me.btnModoru.Size = New System.Drawing.Size(112, 41)
        Me.btnModoru.TabIndex = 7
        Me.btnModoru.Text = "戻る"
        Me.btnModoru.UseVisualStyleBackColor = True
        '
        'lstPoint
        '
        Me.lstPoint.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstPoint.FormattingEnabled = True
        Me.lstPoint.Items.AddRange(New Object() {"指定なし", "2倍", "3倍", "4倍", "5倍", "6倍", "7倍", "8倍", "9倍", "10倍"})
        Me.lstPoint.Location = New System.Drawing.Point(16, 64)
        Me.lstPoint.Name = "lstPoint"
        Me.lstPoint.Size = New System.Drawing.Size(153, 147)
        Me.lstPoint.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(448, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "件"
        '
        'lblKen
        '
        Me.lblKen.AutoSize = True
        Me.lblKen.Location = New System.Drawing.Point(419, 9)
        Me.lblKen.Name = "lblKen"
        Me.lblKen.Size = New System.Drawing.Size(23, 12)
        Me.lblKen.TabIndex = 11
        Me.lblKen.Text = "999"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(278, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "青色選択された商品"
        '
        'cboSY
        '
        Me.cboSY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSY.FormattingEnabled = True
        Me.cboSY.Location = New System.Drawing.Point(20, 238)
        Me.cboSY.Name = "cboSY"
        Me.cboSY.Size = New System.Drawing.Size(55, 20)
        Me.cboSY.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 223)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 12)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "開始日時"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 279)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 12)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "終了日時"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(81, 242)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "年"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(148, 242)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "月"
        '
        'cboSM
        '
        Me.cboSM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSM.FormattingEnabled = True
        Me.cboSM.Location = New System.Drawing.Point(104, 238)
        Me.cboSM.Name = "cboSM"
        Me.cboSM.Size = New System.Drawing.Size(38, 20)
        Me.cboSM.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(212, 242)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "日"
        '
        'cboSD
        '
        Me.cboSD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSD.FormattingEnabled = True
        Me.cboSD.Location = New System.Drawing.Point(168, 238)
        Me.cboSD.Name = "cboSD"
        Me.cboSD.Size = New System.Drawing.Size(38, 20)
        Me.cboSD.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(279, 242)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "時00分00秒"
        '
        'cboSH
        '
        Me.cboSH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSH.FormattingEnabled = True
        Me.cboSH.Location = New System.Drawing.Point(235, 238)
        Me.cboSH.Name = "cboSH"
        Me.cboSH.Size = New System.Drawing.Size(38, 20)
        Me.cboSH.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 12)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "ポイント倍率"
        '
        'cboEH
        '
        Me.cboEH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEH.FormattingEnabled = True
        Me.cboEH.Location = New System.Drawing.Point(235, 294)
        Me.cboEH.Name = "cboEH"
        Me.cboEH.Size = New System.Drawing.Size(38, 20)
        Me.cboEH.TabIndex = 31
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(279, 298)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "時59分59秒"
        '
        'cboED
        '
        Me.cboED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboED.FormattingEnabled = True
        Me.cboED.Location = New System.Drawing.Point(168, 294)
        Me.cboED.Name = "cboED"
        Me.cboED.Size = New System.Drawing.Size(38, 20)
        Me.cboED.TabIndex = 29
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(212, 298)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(17, 12)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "日"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(148, 298)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(17, 12)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "月"
        '
        'cboEM
        '
        Me.cboEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEM.FormattingEnabled = True
        Me.cboEM.Location = New System.Drawing.Point(104, 294)
        Me.cboEM.Name = "cboEM"
        Me.cboEM.Size = New System.Drawing.Size(38, 20)
        Me.cboEM.TabIndex = 26
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(81, 298)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 12)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "年"
        '
        'cboEY
        '
        Me.cboEY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEY.FormattingEnabled = True
        Me.cboEY.Location = New System.Drawing.Point(20, 294)
        Me.cboEY.Name = "cboEY"
        Me.cboEY.Size = New System.Drawing.Size(55, 20)
        Me.cboEY.TabIndex = 24
        '
        'btnSaitan
        '
        Me.btnSaitan.Location = New System.Drawing.Point(363, 234)
        Me.btnSaitan.Name = "btnSaitan"
        Me.btnSaitan.Size = New System.Drawing.Size(104, 28)
        Me.btnSaitan.TabIndex = 32
        Me.btnSaitan.Text = "最短日時セット"
        Me.btnSaitan.UseVisualStyleBackColor = True
        '
        'btnSaicyou
        '
        Me.btnSaicyou.Location = New System.Drawing.Point(363, 290)
        Me.btnSaicyou.Name = "btnSaicyou"
        Me.btnSaicyou.Size = New System.Drawing.Size(104, 28)
        Me.btnSaicyou.TabIndex = 33
        Me.btnSaicyou.Text = "最長日時セット"
        Me.btnSaicyou.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 336)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(457, 12)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "※ポイント変倍は適用すると終了期間を過ぎなければ修正できなくなりますので注意してください。"
        '
        'frmPoint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnModoru
        Me.ClientSize = New System.Drawing.Size(480, 406)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.btnSaicyou)
        Me.Controls.Add(Me.btnSaitan)
        Me.Controls.Add(Me.cboEH)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboED)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboEM)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cboEY)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cboSH)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cboSD)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboSM)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboSY)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblKen)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstPoint)
        Me.Controls.Add(Me.btnModoru)
        Me.Controls.Add(Me.btnKettei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPoint"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "楽々ポイントツール"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnKettei As System.Windows.Forms.Button
    Friend WithEvents btnModoru As System.Windows.Forms.Button
    Friend WithEvents lstPoint As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblKen As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboSY As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboSM As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboSD As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboSH As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboEH As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboED As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboEM As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboEY As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaitan As System.Windows.Forms.Button
    Friend WithEvents btnSaicyou As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
