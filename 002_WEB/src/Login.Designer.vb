<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.btm_ログイン = New System.Windows.Forms.Button
        Me.txt_パスワード = New System.Windows.Forms.TextBox
        Me.txt_ログイン = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmd_終了 = New System.Windows.Forms.Button
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.Tool2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Tool1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.メニューToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ユーザーHPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.リモート接続ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbl_サーバー = New System.Windows.Forms.Label
        Me.Label = New System.Windows.Forms.Label
        Me.lbl_IE = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbl_LAN = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btm_ログイン
        '
        Me.btm_ログイン.Location = New System.Drawing.Point(105, 100)
        Me.btm_ログイン.Name = "btm_ログイン"
        Me.btm_ログイン.Size = New System.Drawing.Size(60, 33)
        Me.btm_ログイン.TabIndex = 2
        Me.btm_ログイン.Text = "ログイン"
        Me.btm_ログイン.UseVisualStyleBackColor = True
        '
        'txt_パスワード
        '
        Me.txt_パスワード.Location = New System.Drawing.Point(92, 62)
        Me.txt_パスワード.MaxLength = 15
        Me.txt_パスワード.Name = "txt_パスワード"
        Me.txt_パスワード.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_パスワード.Size = New System.Drawing.Size(136, 19)
        Me.txt_パスワード.TabIndex = 1
        '
        'txt_ログイン
        '
        Me.txt_ログイン.Location = New System.Drawing.Point(92, 37)
        Me.txt_ログイン.MaxLength = 15
        Me.txt_ログイン.Name = "txt_ログイン"
        Me.txt_ログイン.Size = New System.Drawing.Size(136, 19)
        Me.txt_ログイン.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "PASSWORD"
        '
        'cmd_終了
        '
        Me.cmd_終了.Location = New System.Drawing.Point(171, 100)
        Me.cmd_終了.Name = "cmd_終了"
        Me.cmd_終了.Size = New System.Drawing.Size(55, 33)
        Me.cmd_終了.TabIndex = 3
        Me.cmd_終了.Text = "終了"
        Me.cmd_終了.UseVisualStyleBackColor = True
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "WEB認証画面　起動中"
        Me.NotifyIcon1.Visible = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tool2, Me.Tool1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 173)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(233, 22)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Tool2
        '
        Me.Tool2.Name = "Tool2"
        Me.Tool2.Size = New System.Drawing.Size(117, 17)
        Me.Tool2.Text = "ToolStripStatusLabel1"
        Me.Tool2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tool1
        '
        Me.Tool1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.Tool1.Name = "Tool1"
        Me.Tool1.Size = New System.Drawing.Size(121, 16)
        Me.Tool1.Spring = True
        Me.Tool1.Text = "ToolStripStatusLabel1"
        Me.Tool1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.メニューToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(233, 24)
        Me.MenuStrip1.TabIndex = 17
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'メニューToolStripMenuItem
        '
        Me.メニューToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ユーザーHPToolStripMenuItem, Me.リモート接続ToolStripMenuItem, Me.バージョン情報ToolStripMenuItem})
        Me.メニューToolStripMenuItem.Name = "メニューToolStripMenuItem"
        Me.メニューToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.メニューToolStripMenuItem.Text = "メニュー"
        '
        'ユーザーHPToolStripMenuItem
        '
        Me.ユーザーHPToolStripMenuItem.Name = "ユーザーHPToolStripMenuItem"
        Me.ユーザーHPToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.ユーザーHPToolStripMenuItem.Text = "ユーザー HP"
        '
        'リモート接続ToolStripMenuItem
        '
        Me.リモート接続ToolStripMenuItem.Name = "リモート接続ToolStripMenuItem"
        Me.リモート接続ToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.リモート接続ToolStripMenuItem.Text = "リモート接続"
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_サーバー)
        Me.GroupBox1.Controls.Add(Me.Label)
        Me.GroupBox1.Controls.Add(Me.lbl_IE)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lbl_LAN)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(201, 79)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "環境接続状況"
        Me.GroupBox1.Visible = False
        '
        'lbl_サーバー
        '
        Me.lbl_サーバー.ForeColor = System.Drawing.Color.Red
        Me.lbl_サーバー.Location = New System.Drawing.Point(91, 51)
        Me.lbl_サーバー.Name = "lbl_サーバー"
        Me.lbl_サーバー.Size = New System.Drawing.Size(95, 18)
        Me.lbl_サーバー.TabIndex = 6
        Me.lbl_サーバー.Text = "未接続"
        Me.lbl_サーバー.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label
        '
        Me.Label.Location = New System.Drawing.Point(5, 51)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(98, 18)
        Me.Label.TabIndex = 5
        Me.Label.Text = "サーバー接続"
        Me.Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_IE
        '
        Me.lbl_IE.ForeColor = System.Drawing.Color.Red
        Me.lbl_IE.Location = New System.Drawing.Point(91, 33)
        Me.lbl_IE.Name = "lbl_IE"
        Me.lbl_IE.Size = New System.Drawing.Size(95, 18)
        Me.lbl_IE.TabIndex = 4
        Me.lbl_IE.Text = "未接続"
        Me.lbl_IE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "IE接続"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_LAN
        '
        Me.lbl_LAN.ForeColor = System.Drawing.Color.Red
        Me.lbl_LAN.Location = New System.Drawing.Point(91, 15)
        Me.lbl_LAN.Name = "lbl_LAN"
        Me.lbl_LAN.Size = New System.Drawing.Size(95, 18)
        Me.lbl_LAN.TabIndex = 2
        Me.lbl_LAN.Text = "未接続"
        Me.lbl_LAN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(5, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 18)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "LAN接続"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer
        '
        Me.Timer.Interval = 1
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(233, 195)
        Me.ControlBox = False
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.cmd_終了)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_パスワード)
        Me.Controls.Add(Me.txt_ログイン)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btm_ログイン)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WEB認証"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btm_ログイン As System.Windows.Forms.Button
    Friend WithEvents txt_パスワード As System.Windows.Forms.TextBox
    Friend WithEvents txt_ログイン As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmd_終了 As System.Windows.Forms.Button
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Tool1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents メニューToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_サーバー As System.Windows.Forms.Label
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents lbl_IE As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_LAN As System.Windows.Forms.Label
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Tool2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents リモート接続ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ユーザーHPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
