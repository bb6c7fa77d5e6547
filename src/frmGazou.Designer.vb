<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGazou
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGazou))
        Me.webMain = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'webMain
        '
        Me.webMain.Location = New System.Drawing.Point(12, 12)
        Me.webMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webMain.Name = "webMain"
        Me.webMain.Size = New System.Drawing.Size(1132, 645)
        Me.webMain.TabIndex = 0
        '
        'frmGazou
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1156, 669)
        Me.Controls.Add(Me.webMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGazou"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "画像一覧"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents webMain As System.Windows.Forms.WebBrowser
End Class
