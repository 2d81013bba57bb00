' Drives the installer window Form1 through its controls and checks what it shows, sends and
' writes. The refusal test starts NinshoService on a free loopback port and points the
' NinshoInstallURL setting at it. The service answers 3 to any well-formed request, so the test
' expects a message box titled WEB認証3, a 認証失敗:3 line in the Shift-JIS log beside the executable,
' and an unchanged Install registry value. The input-check test points the URL at a bare
' TcpListener.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Win32
Imports WebInstaller

Public Class InstallerTests

    Private Const RegKey As String = "HKEY_CURRENT_USER\Software\WebNinsho"

    <Fact>
    Public Sub InstallerWindowOpensWithInstallButton()
        Using form As New Form1
            form.Show()
            Assert.Equal("WEB認証ｲﾝｽﾄｰﾙ", form.cmd_実行.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ServiceRefusesSerialAndNothingIsInstalled()
        Dim port = FreePort()
        Dim service = NinshoService.Start(port)
        WebInstaller.My.MySettings.Default("NinshoInstallURL") = "http://127.0.0.1:" & port & "/hos/NinshoInstall.aspx"
        Dim log = Path.Combine(Application.StartupPath, "NinshoInstallVB.log")
        ' Deleting the log first lets the Contains check see only this run's lines.
        File.Delete(log)
        ' The key may already hold a value from earlier runs or the login tests, so the test
        ' compares before and after rather than expecting Nothing.
        Dim installedBefore = Registry.GetValue(RegKey, "Install", Nothing)
        Using form As New Form1
            form.Show()
            form.txt_ログイン.Text = "user1"
            form.txt_パスワード.Text = "secret"
            form.txt_シリアル.Text = "ABCDE12345"
            Dim box = CloseModal(Sub() form.cmd_実行.PerformClick())
            Assert.Equal("WEB認証3", box(0))
        End Using
        service.Stop()
        Assert.Contains("認証失敗:3", File.ReadAllText(log, Encoding.GetEncoding("Shift-JIS")))
        Assert.Equal(installedBefore, Registry.GetValue(RegKey, "Install", Nothing))
    End Sub

    <Fact>
    Public Sub InputChecksShowTheirMessageAndSendNothing()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        WebInstaller.My.MySettings.Default("NinshoInstallURL") = "http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port & "/hos/NinshoInstall.aspx"
        Using form As New Form1
            form.Show()
            form.txt_パスワード.Text = "secret"
            form.txt_シリアル.Text = "ABCDE12345"
            Assert.Contains("ログイン名を入力して下さい。", CloseModal(Sub() form.cmd_実行.PerformClick()))
            form.txt_ログイン.Text = "user1"
            ' ABCDE1234 has nine characters, one fewer than the serial used in the refusal test.
            form.txt_シリアル.Text = "ABCDE1234"
            Assert.Contains("シリアルの指定の誤りです。", CloseModal(Sub() form.cmd_実行.PerformClick()))
        End Using
        ' Pending stays false only if no client connected, so neither bad input made the form send
        ' a request.
        Assert.False(listener.Pending())
        listener.Stop()
    End Sub
End Class
