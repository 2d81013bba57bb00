' Runs the login form of a web authentication client. On load it checks the WebNinsho registry key
' and exits after starting the installer if Install or Serial is empty. A timer keeps the status
' labels current and enables the login button only when the network checks pass and Install is
' set. On login the ID, password, serial and MAC address are Blowfish-encrypted with one of ten
' keys and posted to a server page. If the reply starts with "0", the rest of the reply is
' decrypted as a URL, Internet Explorer posts the encrypted credentials to it, and the application
' ends.
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.Web
Imports System.Net.Sockets
Imports SHDocVw
Imports System.IO
Imports Microsoft.Win32

Public Class Login
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by MacAddressGet just before TcpConnect encrypts it into the request.
    ''' </summary>
    Private MacAddr As String
    Private IPAddr As String
    ''' <summary>
    ''' Filled in Login_Load from the registry Serial value and sent encrypted by TcpConnect.
    ''' </summary>
    Private sSerial As String
    ''' <summary>
    ''' The array is declared with upper bound 10, so it has slots 0 to 10. Only slots 1 to 10 are
    ''' filled, and these match the 1 to 10 range of iRnd in TcpConnect.
    ''' </summary>
    Dim p_StrCryKey(10) As String
    '-------------------------------------------------------------------------------
    'インターネットに接続済みか？
    '-------------------------------------------------------------------------------
    Public Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean

    '-------------------------------------------------------------------------------
    '・ログイン画面起動時処理
    '-------------------------------------------------------------------------------

    ''' <summary>
    ''' フォームをアクティブ時にフォーカス処理を行う。
    ''' </summary>
    Private Sub Login_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Focus()

    End Sub

    ''' <summary>
    ''' Load ends the process with End if either registry value is empty, so the key table below is
    ''' filled only after both checks pass.
    ''' </summary>
    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Str As String
        Dim RegKey = "HKEY_CURRENT_USER\Software\WebNinsho"

        '-----------------------------------------------------------------------
        ' WEBニンショーのインストールＣｈｅｃｋ
        '-----------------------------------------------------------------------
        If My.Computer.Registry.GetValue(RegKey, "Install", "") = "" Then
            Tool2.Text = "WEB認証のｲﾝｽﾄｰﾙを行って下さい。1:"
            Process.Start("C:\Program Files\WEB認証2\WebInstaller.exe")
            btm_ログイン.Enabled = False
            ' The End that follows stops the whole application right after the installer is
            ' launched, so the form is never used in this case.
            NotifyIcon1.Visible = False
            End
        ElseIf My.Computer.Registry.GetValue(RegKey, "Serial", "") = "" Then
            Tool2.Text = "WEB認証のｲﾝｽﾄｰﾙを行って下さい。2:"
            Process.Start("C:\Program Files\WEB認証2\WebInstaller.exe")
            btm_ログイン.Enabled = False
            NotifyIcon1.Visible = False
            End
        Else
            ' Install holds a date as text. CDate throws here if the value cannot be parsed as a
            ' date.
            Str = My.Computer.Registry.GetValue(RegKey, "Install", "")
            sSerial = My.Computer.Registry.GetValue(RegKey, "Serial", "")
            Tool2.Text = "ｲﾝｽﾄｰﾙ日: " & Format(CDate(Str), "yyyy/MM/dd")
        End If

        ' TcpConnect picks one of these entries by a random index and sends that index in plain
        ' text, so the receiving side needs the same ordered table.
        p_StrCryKey(1) = "CRYPT_KEY_1"
        p_StrCryKey(2) = "CRYPT_KEY_2"
        p_StrCryKey(3) = "CRYPT_KEY_3"
        p_StrCryKey(4) = "CRYPT_KEY_4"
        p_StrCryKey(5) = "CRYPT_KEY_5"
        p_StrCryKey(6) = "CRYPT_KEY_6"
        p_StrCryKey(7) = "CRYPT_KEY_7"
        p_StrCryKey(8) = "CRYPT_KEY_8"
        p_StrCryKey(9) = "CRYPT_KEY_9"
        p_StrCryKey(10) = "CRYPT_KEY_10"

    End Sub

    '-------------------------------------------------------------------------------
    '・ログインボタンクリック
    '-------------------------------------------------------------------------------
    Private Sub btm_ログイン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btm_ログイン.Click
        Dim ret As Boolean

        '------------------------
        '入力値チェック
        '------------------------

        'ＩＤ空ﾁｪｯｸ
        If txt_ログイン.Text = "" Then
            ' The checks run in a fixed order: empty ID, empty password, then a single quote in
            ' either field. Only the first failing check shows a message and moves focus.
            MsgBox("ログイン名を入力して下さい。", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "WEB認証")
            txt_ログイン.Focus()
            Exit Sub
        End If

        'パスワード空ﾁｪｯｸ
        If txt_パスワード.Text = "" Then
            MsgBox("パスワードを入力して下さい。", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "WEB認証")
            txt_パスワード.Focus()
            Exit Sub
        End If

        'ログインIDに「'」シングルクオーテーションチェック
        If InStr(Me.txt_ログイン.Text, "'") > 0 Then
            MsgBox("シングルクオーテーションの入力はできません。", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "WEB認証")
            txt_ログイン.Focus()
            Exit Sub
        End If

        'パスワードに「'」シングルクオーテーションチェック
        If InStr(Me.txt_パスワード.Text, "'") > 0 Then
            MsgBox("シングルクオーテーションの入力はできません。", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "WEB認証")
            txt_パスワード.Focus()
            Exit Sub
        End If

        ' Both buttons stay disabled while the synchronous request and the browser launch run, so
        ' a second click cannot start a parallel login.
        btm_ログイン.Enabled = False
        cmd_終了.Enabled = False

        '==============================================================================
        'Macｱﾄﾞﾚｽ取得
        Call MacAddressGet()
        '--------------------------
        'TCP/IP接続
        '--------------------------
        ret = TcpConnect()

        ' True only comes back when the browser was started, and then the application terminates
        ' itself.
        If ret = True Then
            NotifyIcon1.Visible = False
            End
        Else
            ' Any failure has already shown its own message inside TcpConnect, so this branch only
            ' restores the buttons for a retry.
            btm_ログイン.Enabled = True
            cmd_終了.Enabled = True
            Exit Sub
        End If


    End Sub

    '-------------------------------------------------------------------------------
    '・TCP/IP接続
    '-------------------------------------------------------------------------------
    Private Function TcpConnect() As Boolean    'TcpConnectはbooleanを返す

        Dim oBlowfish As Object         '暗号オブジェクト
        Dim sUrl As String              '送信URL
        Dim sBuf As String              '送信バッファ
        Dim oIe As SHDocVw.InternetExplorer
        ' strCryKey and InitFlg are not read later in this function.
        Dim sRet As String, iRnd As Integer, strCryKey As Object
        Dim InitFlg As Boolean = False

        Dim HTML As String

        Command()

        Randomize()

        ' Rnd returns a value in [0,1), so the result lies in 1 to 10. For example, Rnd = 0.37
        ' gives 3.7 + 1 = 4.7, and Int gives 4, which selects p_StrCryKey(4).
        iRnd = Int((10 * Rnd()) + 1)            'ASP２０１の配列の位置

        '------------------------------
        '①Aspの呼び出し
        '   渡すデータ：iRnd & "," & ID & "," & PassWord & "," & SerialNumber & "," & MAC_Address （iRnd以外は暗号化）
        '   暗号、復号化のrndは同じでよい
        '------------------------------

        'オブジェクト生成 暗号 
        oBlowfish = CreateObject("CryptLight.Blowfish")

        ' The same key is used to encrypt both requests and to decrypt the server's reply, so it
        ' stays valid for the whole function.
        oBlowfish.SetKey(p_StrCryKey(iRnd))                     'キー設定

        Dim wc As WebClient = Nothing
        'Aspデータ作成
        Try

            sUrl = My.Settings.NinshoKenjeURL
            ' Str puts a leading space before positive numbers, so iRnd = 4 makes the buffer start
            ' with " 4,". The four encrypted fields follow, joined by commas.
            sBuf = Str(iRnd) & ","
            sBuf = sBuf & oBlowfish.EncryptText(txt_ログイン.Text) & ","
            sBuf = sBuf & oBlowfish.EncryptText(Me.txt_パスワード.Text) & ","
            sBuf = sBuf & oBlowfish.EncryptText(sSerial) & ","
            sBuf = sBuf & oBlowfish.EncryptText(MacAddr)

            Dim vResDataBAry As Byte()
            Dim vPostValues As System.Collections.Specialized.NameValueCollection

            wc = New System.Net.WebClient

            vPostValues = New System.Collections.Specialized.NameValueCollection
            vPostValues.Add("xml1", sBuf)
            ' UploadValues posts the single form field xml1 and blocks until the reply arrives.
            ' The reply bytes are then decoded as UTF-8 into HTML.
            vResDataBAry = wc.UploadValues(sUrl, vPostValues)
            HTML = System.Text.Encoding.UTF8.GetString(vResDataBAry)

            'ログ書き込み！
            Call MakeLog("WebNinshoVB.log", "ASP送信")
            Call MakeLog("WebNinshoVB.log", "ASP受信: " & HTML & "")

            strCryKey = Nothing

            ' The status is the first character of the trimmed reply. "0" lets execution continue.
            ' Any other value logs, shows a message and uses Exit Function, which returns the
            ' default False.
            Select Case Mid(Trim(HTML), 1, 1)                       'アスプの戻り値が

                ' This case does nothing more, so control leaves the Try and goes on to the
                ' browser step.
                Case "0"                                ' 0の場合　Okまるだめ！
                    Call MakeLog("WebNinshoVB.log", "接続成功:0")

                Case "1"                                ' 1の場合　接続失敗
                    Call MakeLog("WebNinshoVB.log", "認証失敗:1")
                    MsgBox("ID・パスワードの誤りです。", MsgBoxStyle.Critical, "WEB認証1")
                    Exit Function

                Case "2"                                ' 2の場合　接続失敗
                    Call MakeLog("WebNinshoVB.log", "認証失敗:2")
                    MsgBox("データタイプエラー。", MsgBoxStyle.Critical, "WEB認証2")
                    Exit Function

                Case "3"                                ' 3の場合　接続失敗
                    Call MakeLog("WebNinshoVB.log", "認証失敗:3")
                    MsgBox("シリアル番号がT_シリアル管理に存在しない。", MsgBoxStyle.Critical, "WEB認証3")
                    Exit Function

                Case "4"                                ' 4の場合　接続失敗
                    Call MakeLog("WebNinshoVB.log", "認証失敗:4")
                    MsgBox("シリアル番号がインストールされていない。", MsgBoxStyle.Critical, "WEB認証4")
                    Exit Function

                Case "5"                                ' 5の場合　接続失敗
                    Call MakeLog("WebNinshoVB.log", "認証失敗:5")
                    MsgBox("サーバIDが設定されていない【T_シリアル管理】。", MsgBoxStyle.Critical, "WEB認証5")
                    Exit Function

                Case "6"                                ' 6の場合　接続失敗
                    Call MakeLog("WebNinshoVB.log", "認証失敗:6")
                    MsgBox("サーバIDの不一致。", MsgBoxStyle.Critical, "WEB認証6")
                    Exit Function

                Case "7"                                ' 7の場合　接続失敗
                    Call MakeLog("WebNinshoVB.log", "認証失敗:7")
                    MsgBox("インストール時にMACアドレスが登録されていません。", MsgBoxStyle.Critical, "WEB認証7")
                    Exit Function

                Case "8"                                ' 8の場合　MACアドレス取得失敗
                    Call MakeLog("WebNinshoVB.log", "認証失敗:8")
                    MsgBox("PCのMACアドレスが取得できません。", MsgBoxStyle.Critical, "WEB認証8")
                    Exit Function


                Case "9"                                ' 9の場合　MACアドレス不一致
                    Call MakeLog("WebNinshoVB.log", "認証失敗:9")
                    MsgBox("MACアドレス不一致", MsgBoxStyle.Critical, "WEB認証9")
                    Exit Function

                ' This branch also covers an empty reply, since Mid then yields "".
                Case Else                               ' それ以外・・・まだ開発中で不可

                    Call MakeLog("WebNinshoVB.log", "認証失敗:なし")

                    MsgBox("認証に失敗しました。", MsgBoxStyle.Critical, "WEB認証")
                    Exit Function

            End Select

        Catch ex As Exception    '※
            ' A DNS lookup failure gets its own message. Every other exception, including the case
            ' where the Blowfish COM object cannot be created, ends up in the generic branch.
            If TypeOf ex Is WebException AndAlso CType(ex, WebException).Status = WebExceptionStatus.NameResolutionFailure Then
                Call MakeLog("WebNinshoVB.log", "認証失敗:サーバーがみつかりません。")
                MsgBox("サーバーがみつかりませんでした。", MsgBoxStyle.Critical, "WEB認証")
                Exit Function
            Else
                Call MakeLog("WebNinshoVB.log", "認証失敗:ASP起動Error")
                MsgBox("ASP起動エラー")
                Exit Function
            End If
        Finally
            ' Finally runs on the Exit Function paths inside the Try as well, so the WebClient is
            ' disposed on every outcome.
            If Not wc Is Nothing Then wc.Dispose()
        End Try

        '------------------------------
        '②IEにデータを渡しページを呼び出す。
        '   渡すデータ：id=ID & password=PassWord （暗号化） & WEBNINFLG=1 & ANO=iRnd & LOGINCHK=新規
        '------------------------------

        'HTTPヘッダー作成
        sBuf = "id=" & System.Web.HttpUtility.UrlEncode(oBlowfish.EncryptText(Me.txt_ログイン.Text)) & "&"
        ' Each encrypted value is URL-encoded so that characters such as + or = in the ciphertext
        ' survive form encoding.
        sBuf = sBuf & "password=" & System.Web.HttpUtility.UrlEncode(oBlowfish.EncryptText(Me.txt_パスワード.Text)) & "&"
        sBuf = sBuf & "WEBNINFLG=1&"

        ' Unlike the first request, Trim removes the leading space from Str, so iRnd = 4 is sent
        ' as ANO=4.
        sBuf = sBuf & "ANO=" & Trim(Str(iRnd)) & "&"
        sBuf = sBuf & "LOGINCHK=新規"

        'ログ書き込み！
        Call MakeLog("WebNinshoVB.log", "IE送信データ作成")

        Try

            ' Navigate2 needs this header to send the POST body as form data. The trailing CrLf
            ' ends the header line.
            Dim header As Object = "Content-Type: application/x-www-form-urlencoded" & vbCrLf
            Dim postdata As Object = System.Text.Encoding.UTF8.GetBytes(sBuf)

            oIe = New SHDocVw.InternetExplorer

            oIe.Visible = True

            ' Mid starting at 3 skips the status digit and the character after it. The remaining
            ' text is decrypted with the same key to get the target URL.
            sRet = oBlowfish.DecryptText(Mid(HTML, 3))

            ' Passing postdata makes the browser send a POST with the form string. The empty
            ' optional arguments leave the flags and target frame at their defaults.
            oIe.Navigate2(sRet, , , postdata, header)

            'ログ書き込み！
            Call MakeLog("WebNinshoVB.log", "IE起動に成功しました。")

            'IE起動成功した

        Catch ex As Exception

            'ログ書き込み！
            Call MakeLog("WebNinshoVB.log", "IE起動に失敗しました。")
            MsgBox("IE起動エラー")

            Exit Function

        End Try

        ' Only this line sets a true return value, and it is reached only after the server
        ' returned "0" and Navigate2 did not throw.
        TcpConnect = True       'TrueはTcpConnectが返す

    End Function

    ''' <summary>
    ''' Updates lbl_LAN, which Timer_Tick reads as one of its conditions for enabling login.
    ''' </summary>
    Private Sub Network_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs)
        If e.IsNetworkAvailable Then
            lbl_LAN.Text = "正常接続"
        Else
            lbl_LAN.Text = "未接続"
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '・MACアドレス取得処理
    '-------------------------------------------------------------------------------
    Private Sub MacAddressGet()

        ' 2005/01/04 WEB認証 追加
        Dim ObjMc As System.Management.ManagementClass

        ' The WQL filter drops adapters without a MAC address. The loop below also skips adapters
        ' whose IPEnabled is false.
        Dim sQuery As String


        ' WQLクエリの構築(Win32_NetworkAdapterConfigurationを対象)
        sQuery = "SELECT * FROM Win32_NetworkAdapterConfiguration " & _
                 "WHERE MACAddress is not null"

        '指定されたネットワークアダプタ情報をすべて取得する
        Dim objMOS As New System.Management.ManagementObjectSearcher(sQuery)
        Dim objMOC As System.Management.ManagementObjectCollection = objMOS.Get

        ' Each matching adapter overwrites MacAddr and IPAddr, so after the loop they hold the
        ' values of the last IP-enabled adapter found. If no adapter matches, both fields keep
        ' their earlier values.
        For Each objMO As System.Management.ManagementObject In objMOC
            If CBool(objMO("IPEnabled")) = True Then
                MacAddr = objMO("MacAddress")
                ' IPAddress is a string array. The inner loop keeps only its first entry and then
                ' stops.
                Dim ips() As String = CType(objMO("IPAddress"), String())
                For Each ip As String In ips
                    IPAddr = ip
                    Exit For
                Next
            End If
        Next

    End Sub

    '-------------------------------------------------------------------------------
    '・タイマータイマーEventイベントプロシージャ
    '-------------------------------------------------------------------------------
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' This value receives the connection flags from InternetGetConnectedState. Only the
        ' Boolean result is used.
        Dim status As Integer
        Dim strid As String = ""


        Dim Str As String
        Dim RegKey = "HKEY_CURRENT_USER\Software\WebNinsho"

        '-----------------------------------------------------------------------
        ' WEBニンショーのインストールＣｈｅｃｋ
        '-----------------------------------------------------------------------
        If My.Computer.Registry.GetValue(RegKey, "Install", "") = "" Then
            Tool2.Text = "WEB認証のｲﾝｽﾄｰﾙを行って下さい。"
        Else
            Str = My.Computer.Registry.GetValue(RegKey, "Install", "")
            Tool1.Text = "ｲﾝｽﾄｰﾙ日: " & Format(CDate(Str), "yyyy/MM/dd")
            ' strid = "1" is the marker that Install exists, and it is one of the four conditions
            ' checked at the end of the tick.
            strid = "1"
        End If


        'インターネットに接続済みであれば
        If InternetGetConnectedState(status, 0) Then
            lbl_IE.Text = "正常接続"
        Else
            lbl_IE.Text = "未接続"
        End If


        'サーバー
        Dim oTCP As New System.Net.Sockets.TcpClient
        Try
            ' Connect runs synchronously on the UI thread, so each tick waits until the TCP
            ' connection to port 443 succeeds or fails.
            oTCP.Connect("www.vendor-portal.example", 443)
            lbl_サーバー.Text = "正常接続"
        Catch ex As Exception
            lbl_サーバー.Text = "未接続"
        Finally
            ' Closing in Finally releases the socket whether or not the connection worked.
            oTCP.Close()
        End Try


        ' Login is enabled only when the IE, LAN and server labels all read 正常接続 and the install
        ' marker is set. Otherwise it is disabled, and a hidden button is left unchanged either
        ' way.
        If lbl_IE.Text = "正常接続" And lbl_LAN.Text = "正常接続" And lbl_サーバー.Text = "正常接続" And strid = "1" Then
            If btm_ログイン.Visible = True Then
                btm_ログイン.Enabled = True
            End If
        Else
            If btm_ログイン.Visible = True Then
                btm_ログイン.Enabled = False
            End If
        End If


    End Sub


    '-------------------------------------------------------------------------------
    '・記録
    '-------------------------------------------------------------------------------
    Private Function MakeLog(ByVal strFileName As String, ByVal strLog As String) As Boolean

        '初期処理
        Const cPathSeparator As String = "\"

        Try
            '''' set the file name and file path


            Dim strPath As String = Application.StartupPath
            strPath = strPath & cPathSeparator & strFileName

            ' True opens the file in append mode, so each call adds a block of a separator, a
            ' timestamp and the message to the log next to the executable, encoded in Shift-JIS.
            Dim sw As New StreamWriter(strPath, True, System.Text.Encoding.GetEncoding("Shift-JIS"))

            sw.WriteLine("==================================================================")
            sw.WriteLine(System.DateTime.Now)
            sw.WriteLine(strLog)

            ' close file.
            sw.Close()

            ' The callers in this class ignore the result, so a write failure is silent.
            MakeLog = True
        Catch

            '失敗したのでログ書き込みせずにFalse
            MakeLog = False
        End Try

    End Function

    '-------------------------------------------------------------------------------
    '・終了ボタンクリック
    '-------------------------------------------------------------------------------
    Private Sub cmd_終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_終了.Click

        ' The buttons and the tray icon are turned off before End terminates the process. Hiding
        ' the tray icon keeps it from lingering in the notification area.
        btm_ログイン.Enabled = False
        cmd_終了.Enabled = False
        NotifyIcon1.Visible = False

        End

    End Sub

    Private Sub バージョン情報ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報ToolStripMenuItem.Click

        ' Opens the about box modally, so the login form waits until it is closed.
        NinshoAboutBox.ShowDialog()


    End Sub

    Private Sub ダウンロードサイトToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Process.Start with a web address opens it in the system's default browser.
        Process.Start("http://www.vendor-portal.example/a2")
    End Sub

    Private Sub リモート接続ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リモート接続ToolStripMenuItem.Click
        ' Starts the remote support program from the fixed install folder. Process.Start throws if
        ' that file is missing.
        Process.Start("C:\Program Files\WEB認証2\NTRsupport.exe")
    End Sub

    Private Sub ユーザーHPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ユーザーHPToolStripMenuItem.Click
        Process.Start("http://www.user-site.example")
    End Sub

    Private Sub メニューToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メニューToolStripMenuItem.Click

    End Sub
End Class
