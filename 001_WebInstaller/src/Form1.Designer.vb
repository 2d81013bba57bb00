<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmd_実行 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_パスワード = New System.Windows.Forms.TextBox()
        Me.txt_ログイン = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmd_End = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_シリアル = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmd_実行
        '
        Me.cmd_実行.Location = New System.Drawing.Point(21, 98)
        Me.cmd_実行.Name = "cmd_実行"
        Me.cmd_実行.Size = New System.Drawing.Size(102, 39)
        Me.cmd_実行.TabIndex = 3
        Me.cmd_実行.Text = "Button1"
        Me.cmd_実行.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 12)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "PASSWORD"
        '
        'txt_パスワード
        '
        Me.txt_パスワード.Location = New System.Drawing.Point(78, 37)
        Me.txt_パスワード.MaxLength = 15
        Me.txt_パスワード.Name = "txt_パスワード"
        Me.txt_パスワード.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_パスワード.Size = New System.Drawing.Size(136, 19)
        Me.txt_パスワード.TabIndex = 1
        '
        'txt_ログイン
        '
        Me.txt_ログイン.Location = New System.Drawing.Point(78, 12)
        Me.txt_ログイン.MaxLength = 15
        Me.txt_ログイン.Name = "txt_ログイン"
        Me.txt_ログイン.Size = New System.Drawing.Size(136, 19)
        Me.txt_ログイン.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 12)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "ID"
        '
        'cmd_End
        '
        Me.cmd_End.Location = New System.Drawing.Point(127, 98)
        Me.cmd_End.Name = "cmd_End"
        Me.cmd_End.Size = New System.Drawing.Size(102, 39)
        Me.cmd_End.TabIndex = 4
        Me.cmd_End.Text = "終了"
        Me.cmd_End.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "シリアルNo"
        '
        'txt_シリアル
        '
        Me.txt_シリアル.Location = New System.Drawing.Point(78, 62)
        Me.txt_シリアル.MaxLength = 10
        Me.txt_シリアル.Name = "txt_シリアル"
        Me.txt_シリアル.Size = New System.Drawing.Size(136, 19)
        Me.txt_シリアル.TabIndex = 2
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(241, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_シリアル)
        Me.Controls.Add(Me.cmd_End)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_パスワード)
        Me.Controls.Add(Me.txt_ログイン)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmd_実行)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WEB認証 インストール"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmd_実行 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_パスワード As System.Windows.Forms.TextBox
    Friend WithEvents txt_ログイン As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmd_End As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_シリアル As System.Windows.Forms.TextBox

End Class
