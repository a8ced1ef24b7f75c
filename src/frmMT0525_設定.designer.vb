<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT0525_設定
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgv項目 = New System.Windows.Forms.DataGridView()
        Me.cmd戻る = New System.Windows.Forms.Button()
        Me.cmd登録 = New System.Windows.Forms.Button()
        CType(Me.dgv項目, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv項目
        '
        Me.dgv項目.AllowUserToAddRows = False
        Me.dgv項目.AllowUserToDeleteRows = False
        Me.dgv項目.AllowUserToResizeRows = False
        Me.dgv項目.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgv項目.Location = New System.Drawing.Point(8, 8)
        Me.dgv項目.Name = "dgv項目"
        Me.dgv項目.RowHeadersVisible = False
        Me.dgv項目.Size = New System.Drawing.Size(904, 184)
        Me.dgv項目.TabIndex = 0
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.LightCoral
        Me.cmd戻る.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd戻る.Location = New System.Drawing.Point(8, 200)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(96, 32)
        Me.cmd戻る.TabIndex = 2
        Me.cmd戻る.TabStop = False
        Me.cmd戻る.Text = "F1 戻る"
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'cmd登録
        '
        Me.cmd登録.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmd登録.ForeColor = System.Drawing.Color.DarkGreen
        Me.cmd登録.Location = New System.Drawing.Point(816, 200)
        Me.cmd登録.Name = "cmd登録"
        Me.cmd登録.Size = New System.Drawing.Size(96, 32)
        Me.cmd登録.TabIndex = 1
        Me.cmd登録.TabStop = False
        Me.cmd登録.Text = "F12 登録"
        Me.cmd登録.UseVisualStyleBackColor = False
        '
        'frmMT0525_設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmd戻る
        Me.ClientSize = New System.Drawing.Size(920, 240)
        Me.Controls.Add(Me.cmd登録)
        Me.Controls.Add(Me.cmd戻る)
        Me.Controls.Add(Me.dgv項目)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMT0525_設定"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "項目設定"
        CType(Me.dgv項目, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgv項目 As System.Windows.Forms.DataGridView
    Friend WithEvents cmd戻る As System.Windows.Forms.Button
    Friend WithEvents cmd登録 As System.Windows.Forms.Button
End Class
