<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnGetEnv = New System.Windows.Forms.Button()
        Me.btnDecrypt = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnGetEnv
        '
        Me.btnGetEnv.Location = New System.Drawing.Point(26, 12)
        Me.btnGetEnv.Name = "btnGetEnv"
        Me.btnGetEnv.Size = New System.Drawing.Size(128, 23)
        Me.btnGetEnv.TabIndex = 2
        Me.btnGetEnv.Text = "処理開始"
        Me.btnGetEnv.UseVisualStyleBackColor = True
        '
        'btnDecrypt
        '
        Me.btnDecrypt.Location = New System.Drawing.Point(26, 41)
        Me.btnDecrypt.Name = "btnDecrypt"
        Me.btnDecrypt.Size = New System.Drawing.Size(128, 23)
        Me.btnDecrypt.TabIndex = 3
        Me.btnDecrypt.Text = "環境ファイル復号化"
        Me.btnDecrypt.UseVisualStyleBackColor = True
        Me.btnDecrypt.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(175, 74)
        Me.Controls.Add(Me.btnDecrypt)
        Me.Controls.Add(Me.btnGetEnv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BCPツール"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnGetEnv As System.Windows.Forms.Button
    Friend WithEvents btnDecrypt As System.Windows.Forms.Button
End Class
