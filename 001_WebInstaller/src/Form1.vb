' Activates a web-authentication install. On load, the form records the MAC address of an
' IP-enabled adapter and fills a table of ten cipher keys. On click, it validates the login,
' password and 10-character serial, encrypts them with a randomly chosen key and posts them to the
' configured URL. The first character of the reply decides the outcome: only a leading "0" writes
' the install date and serial under the current user's registry key, starts a batch file and ends
' the process. Each server outcome and send error is appended to a Shift-JIS log beside the
' executable through MakeLog.
Imports System.IO '<- 追加
Imports System.Security.Cryptography '<- 追加
Imports System.Text '<- 追加
Imports Microsoft.Win32
Imports System
Imports System.Collections
Imports System.Net
Imports System.Net.Sockets
Imports System.Math
Imports System.Management
Imports System.Security.AccessControl

Public Class Form1

    'Adoレコードセット
    Dim mdbcn
    Dim sqlcn_WEB
    Dim g_MasterRs
    ''' <summary>
    ''' Filled by T_MasterGet from the 会員番号 field of the first row it reads.
    ''' </summary>
    Dim g_TenCode As String
    ''' <summary>
    ''' Set by MacAddressGet at load and sent encrypted as the last post field; it stays unset if no
    ''' IP-enabled adapter is found.
    ''' </summary>
    Dim MacAddr As String
    Dim sSQLFlg As String
    ''' <summary>
    ''' Slot 0 is never filled; slots 1 to 10 are filled on load and picked by the random index in
    ''' the click handler.
    ''' </summary>
    Dim p_StrCryKey(10) As String
    ''' <summary>
    ''' Full hive-qualified path, as Registry.SetValue needs; CreateSubKey is given the same key
    ''' relative to CurrentUser.
    ''' </summary>
    Dim sRegKey As String = "HKEY_CURRENT_USER\Software\WebNinsho"


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs before any click can happen, so MacAddr is already set when the post is built.
        Call MacAddressGet()

        p_StrCryKey(1) = "<CRYPT_KEY_1>"
        p_StrCryKey(2) = "<CRYPT_KEY_2>"
        p_StrCryKey(3) = "<CRYPT_KEY_3>"
        p_StrCryKey(4) = "<CRYPT_KEY_4>"
        p_StrCryKey(5) = "<CRYPT_KEY_5>"
        p_StrCryKey(6) = "<CRYPT_KEY_6>"
        p_StrCryKey(7) = "<CRYPT_KEY_7>"
        p_StrCryKey(8) = "<CRYPT_KEY_8>"
        p_StrCryKey(9) = "<CRYPT_KEY_9>"
        p_StrCryKey(10) = "<CRYPT_KEY_10>"

        Me.cmd_実行.Text = "WEB認証ｲﾝｽﾄｰﾙ"

    End Sub

    Private Sub cmd_実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_実行.Click

        Dim client As New Net.Sockets.TcpClient
        Command()

        'チェック
        If txt_ログイン.Text = "" Then
            MsgBox("ログイン名を入力して下さい。", MsgBoxStyle.Exclamation, "WEB認証")
            txt_ログイン.Focus()
            Exit Sub
        End If
        If txt_パスワード.Text = "" Then
            MsgBox("パスワードを入力して下さい。", MsgBoxStyle.Exclamation, "WEB認証")
            txt_パスワード.Focus()
            Exit Sub
        End If
        If txt_シリアル.Text = "" Then
            MsgBox("シリアルを入力して下さい。", MsgBoxStyle.Exclamation, "WEB認証")
            txt_シリアル.Focus()
            Exit Sub
        End If
        ' Together with the empty check above, this requires exactly 10 characters.
        If Len(txt_シリアル.Text) <> 10 Then
            MsgBox("シリアルの指定の誤りです。", MsgBoxStyle.Exclamation, "WEB認証")
            txt_シリアル.Focus()
            Exit Sub
        End If

        ' The same single-quote rejection is applied to all three fields before anything is sent.
        If InStr(txt_ログイン.Text, "'") > 0 Then
            MsgBox("シングルクオーテーションの入力はできません。", MsgBoxStyle.Exclamation, "WEB認証")
            txt_ログイン.Focus()
            Exit Sub
        End If

        If InStr(txt_パスワード.Text, "'") > 0 Then
            MsgBox("シングルクオーテーションの入力はできません。", MsgBoxStyle.Exclamation, "WEB認証")
            txt_パスワード.Focus()
            Exit Sub
        End If

        If InStr(txt_シリアル.Text, "'") > 0 Then
            MsgBox("シングルクオーテーションの入力はできません。", MsgBoxStyle.Exclamation, "WEB認証")
            txt_シリアル.Focus()
            Exit Sub
        End If

        Randomize()
        Dim intKey As Integer
        ' Rnd returns a value in [0,1), so this yields 1 to 10, matching the filled key slots;
        ' e.g. Rnd=0.37 gives Int(3.7)+1 = 4.
        intKey = Int(10 * Rnd() + 1)

        Dim objB
        objB = CreateObject("CryptLight.Blowfish")
        ' The key chosen here encrypts all four values below, and its index is sent unencrypted as
        ' the first field.
        objB.SetKey(p_StrCryKey(intKey))

        '送信文字列
        Dim PostData As String

        Dim wc As System.Net.WebClient = Nothing
        Dim NVC As System.Collections.Specialized.NameValueCollection
        Dim resData As Byte()
        Dim txtData As String ' 応答した文字列
        Dim strURL As String

        'インストール可否
        Dim blnInstall As Boolean = False

        Try

            'パラメータ設定
            strURL = My.Settings.NinshoInstallURL

            ' Str adds a leading space for positive numbers, so index 4 starts the post as " 4,";
            ' four encrypted values follow, comma-separated, with no trailing comma after the MAC.
            PostData = Str(intKey) & ","
            PostData = PostData & objB.EncryptText(txt_ログイン.Text) & ","
            PostData = PostData & objB.EncryptText(txt_パスワード.Text) & ","
            PostData = PostData & objB.EncryptText(txt_シリアル.Text) & ","
            PostData = PostData & objB.EncryptText(MacAddr)

            wc = New System.Net.WebClient()
            NVC = New System.Collections.Specialized.NameValueCollection()

            ' The whole comma-joined payload travels in the single form field xml1, which
            ' UploadValues sends as a form POST.
            NVC.Add("xml1", PostData)
            'データ送信と応答データの受信
            resData = wc.UploadValues(strURL, NVC)

            ' 応答文字列を取得(UTF-8で文字列に変換する)
            txtData = System.Text.Encoding.UTF8.GetString(resData)


            ' Only the first character of the trimmed reply is tested, so "0" followed by any text
            ' still counts as success, and " 4" plus a line break maps to case 4.
            If Mid(Trim(txtData), 1, 1) = "0" Then
                MakeLog("NinshoInstallVB.log", "接続成功:0")
                blnInstall = True

            ElseIf Mid(Trim(txtData), 1, 1) = "1" Then
                'ID,パスワードの誤り
                MakeLog("NinshoInstallVB.log", "認証失敗:1")
                MsgBox("ID・パスワードの誤り。", MsgBoxStyle.Critical, "WEB認証1")

            ElseIf Mid(Trim(txtData), 1, 1) = "2" Then
                MakeLog("NinshoInstallVB.log", "認証失敗:2")
                MsgBox("データタイプエラー。", MsgBoxStyle.Critical, "WEB認証2")

            ElseIf Mid(Trim(txtData), 1, 1) = "3" Then
                MakeLog("NinshoInstallVB.log", "認証失敗:3")
                MsgBox("シリアル番号なし。", MsgBoxStyle.Critical, "WEB認証3")

            ElseIf Mid(Trim(txtData), 1, 1) = "4" Then
                MakeLog("NinshoInstallVB.log", "認証失敗:4")
                MsgBox("シリアル番号が既に登録済み。", MsgBoxStyle.Critical, "WEB認証4")

            ElseIf Mid(Trim(txtData), 1, 1) = "5" Then
                MakeLog("NinshoInstallVB.log", "認証失敗:5")
                MsgBox("サーバID設定確認。", MsgBoxStyle.Critical, "WEB認証5")

            ElseIf Mid(Trim(txtData), 1, 1) = "6" Then
                MakeLog("NinshoInstallVB.log", "認証失敗:6")
                MsgBox("このIDは既にMACアドレスが登録されています。", MsgBoxStyle.Critical, "WEB認証6")

            ElseIf Mid(Trim(txtData), 1, 1) = "7" Then
                MakeLog("NinshoInstallVB.log", "認証失敗:7")
                MsgBox("このIDは別のパソコンでMACアドレスが登録されています。", MsgBoxStyle.Critical, "WEB認証7")

            ElseIf Mid(Trim(txtData), 1, 1) = "8" Then
                MakeLog("NinshoInstallVB.log", "認証失敗:8")
                MsgBox("PCのMACアドレスが取得できません。", MsgBoxStyle.Critical, "WEB認証8")

            Else
                ' Reached for an empty reply or any leading character other than 0 to 8.
                MakeLog("NinshoInstallVB.log", "認証失敗:なし")
                MsgBox("認証に失敗しました。", MsgBoxStyle.Critical, "WEB認証9")

            End If


        Catch ex As Exception

            ' A name-resolution failure exits at once; any other exception is logged generically,
            ' leaves blnInstall False and so ends the handler after Finally.
            If TypeOf ex Is WebException AndAlso CType(ex, WebException).Status = WebExceptionStatus.NameResolutionFailure Then
                '「サーバーがみつかりません」
                MakeLog("NinshoInstallVB.log", "認証失敗:サーバーがみつかりません。")
                MsgBox("サーバーがみつかりませんでした。", MsgBoxStyle.Critical, "WEB認証")
                Exit Sub
            End If

            ' Err.Number is read from the VB Err object, which the Catch fills from the caught
            ' exception.
            MakeLog("NinshoInstallVB.log", "ASP送信: " & Err.Number & "")
            MakeLog("NinshoInstallVB.log", "認証失敗:ASP起動Error")
            MsgBox("ASP起動エラー", MsgBoxStyle.OkOnly)

        Finally
            ' Runs on every path, including the early Exit Sub for name-resolution failure.
            If Not wc Is Nothing Then wc.Dispose()
        End Try

        If blnInstall = False Then
            Exit Sub
        End If

        'レジストリに登録
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\WebNinsho")
        My.Computer.Registry.SetValue(sRegKey, "Install", Date.Today)
        My.Computer.Registry.SetValue(sRegKey, "Serial", txt_シリアル.Text)

        MsgBox("ｲﾝｽﾄｰﾙが完了しました。", MsgBoxStyle.Information, "WebInstaller")

        MakeLog("NinshoInstallVB.log", "ｲﾝｽﾄｰﾙ日: " & Date.Today & " シリアル番号: " & txt_シリアル.Text & "")

        '設定ファイルをスタートアップへコピー
        Shell("C:\Program Files\Web認証2\WebInstall.bat", AppWinStyle.NormalFocus)

        End

    End Sub

    '******************************************************************************
    '*　関数名　：MdbConnect()
    '*　機能　　：Msaccessをオープン
    '*　戻り値　：True:成功 False:失敗 
    '******************************************************************************
    Private Function MdbConnect() As Boolean

        Try
            mdbcn = CreateObject("ADODB.Connection")

            'データベースを開く
            mdbcn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & "c:\front\Astaff.mdb" & ";")
            ' 3 is adUseClient, giving client-side cursors on this connection.
            mdbcn.CursorLocation = 3

            Return True

        Catch ex As Exception
            MakeLog("WebInstallerVB.log", "MdbConnect: " & ex.Message & "")
            Return False
        End Try

    End Function

    Public Function T_MasterGet() As Boolean

        ' Errors jump to the handler, which can retry the failing statement.
        On Error GoTo Err_Handler

        Dim strSQL As String
        Dim intRetry As Integer

        '管理マスター取得
        strSQL = ""
        strSQL = strSQL & " SELECT "
        strSQL = strSQL & " *"
        strSQL = strSQL & " FROM 管理テーブル"
        strSQL = strSQL & " ;"

        g_MasterRs = mdbcn.Execute(strSQL)

        ' Reads only the current, first row; an empty table makes this raise, so the handler logs
        ' it and returns False.
        g_TenCode = g_MasterRs.Fields("会員番号").Value

        T_MasterGet = True

        '終了
        Exit Function

Err_Handler:

        ' Resume re-runs the statement that failed, at most three extra times, and only when the
        ' error text matches this timeout message; intRetry is local, so the count restarts on
        ' each call.
        If Err.Description = "時間切れになりました。" And intRetry < 3 Then
            intRetry = intRetry + 1
            Resume
        End If

        MakeLog("WebInstallerVB.log", "T_MasterGet: " & Err.Description & "")

        T_MasterGet = False
        Exit Function

    End Function

    '******************************************************************************
    '*　関数名　：MakeLog()
    '*　機能　　：操作ログを出力する
    '*　戻り値　：True:成功 False:失敗 
    '******************************************************************************
    Private Function MakeLog(ByVal strFileName As String, ByVal strLog As String) As Boolean
        Try
            Dim str通常パス = Application.StartupPath
            str通常パス = str通常パス & "\" & strFileName
            ' Opened in append mode with Shift-JIS, so each call adds a separator line, a
            ' timestamp and the message to the end of the file.
            Dim sw As New System.IO.StreamWriter(str通常パス, True, _
            System.Text.Encoding.GetEncoding("Shift-JIS"))

            sw.WriteLine("==================================================================")
            sw.WriteLine(Date.Now)
            sw.WriteLine(strLog)

            sw.Close()

            Return True

        Catch
            ' Any failure, such as an unwritable folder, is swallowed and reported only through
            ' the False result.
            Return False
        End Try

    End Function

    '******************************************************************************
    '*　関数名　：WebSqlConnect()
    '*　機能　　：SQLServerをオープン
    '*　戻り値　：0:成功 -1:失敗 
    '******************************************************************************
    Public Function WEBSqlConnect(ByVal IpAddr As String, ByVal LoginID As String, ByVal LoginPassword As String, ByVal TblName As String)
        ' The return type is undeclared, so the 0 or -1 result comes back as Object.
        On Error GoTo Err_Handler

        sqlcn_WEB = CreateObject("ADODB.Connection")

        'データベースを開く
        sqlcn_WEB.Open("Provider=SQLOLEDB;Initial Catalog=" & TblName & ";User ID=" & LoginID & ";Password=" & LoginPassword & ";Network Address=" & IpAddr & ";")

        ' Same client-side cursor setting as the Access connection.
        sqlcn_WEB.CursorLocation = 3

        WEBSqlConnect = 0

        '終了
        On Error GoTo 0
        Exit Function

Err_Handler:

        ' Any open failure is reduced to -1; the error details are not logged.
        WEBSqlConnect = -1

        On Error GoTo 0
        Exit Function

    End Function

    Private Sub MacAddressGet()

        Dim moc As ManagementObjectCollection
        Dim mo As ManagementObject

        Dim searcher As New System.Management.ManagementObjectSearcher( _
        "SELECT * FROM Win32_NetworkAdapterConfiguration " & _
        "WHERE MACAddress is not null")


        'クエリの実行
        moc = searcher.Get()

        'ItemName、ItemValueの値を列挙する
        For Each mo In moc

            ' The loop does not stop at a match, so the last IP-enabled adapter's MAC is the one
            ' kept.
            If CBool(mo("IPEnabled")) Then

                MacAddr = CStr(mo("MacAddress"))

                Dim strIPAddr() As String
                Dim str As String

                'IPアドレス
                strIPAddr = mo("IPAddress")
                ' Leaves at the first address without storing it.
                For Each str In strIPAddr
                    ' IPアドレス=str
                    Exit For
                Next

            End If

        Next

    End Sub

    Private Sub cmd_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_End.Click
        ' Disabling the form first blocks further input before End terminates the process.
        Me.Enabled = False
        End
    End Sub
End Class
