' Opens the login window after writing the Install and Serial values that the installer leaves in
' the registry, then checks its status bar, its version menu and the sign-in exchange. Private
' members are reached by reflection. The posting test runs NinshoService, whose Ninsho_Kenje
' answer names /hos/Top.aspx on the same port; that page prints each posted field as name=value on
' the console, which the test captures and parses. The failure test points at a port nothing
' listens on.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports WEB認証

Public Class LoginTests

    Private Const RegKey As String = "HKEY_CURRENT_USER\Software\WebNinsho"

    ' Records an install as the installer leaves it, and opens the login window.
    Private Function OpenLogin() As Login
        Registry.SetValue(RegKey, "Install", Date.Today)
        Registry.SetValue(RegKey, "Serial", "ABCDE12345")
        OpenLogin = New Login
        OpenLogin.Show()
    End Function

    Private Function CallPrivate(ByVal form As Login, ByVal name As String) As Object
        ' Passing Nothing to Invoke supplies no arguments, so name must be a parameterless
        ' instance method; an exception inside it surfaces wrapped in TargetInvocationException.
        Return GetType(Login).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing)
    End Function

    <Fact>
    Public Sub LoginWindowShowsInstallDate()
        Using form = OpenLogin()
            Assert.Equal("ｲﾝｽﾄｰﾙ日: " & Format(Date.Today, "yyyy/MM/dd"), form.Tool2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub VersionMenuShowsAboutBox()
        Using form = OpenLogin()
            Dim about = CloseModal(Sub() form.バージョン情報ToolStripMenuItem.PerformClick())
            Assert.Contains("WEB認証", about)
        End Using
    End Sub

    <Fact>
    Public Sub LoginPostsCredentialsToThePageTheServiceNames()
        Dim port = FreePort()
        Dim service = NinshoService.Start(port)
        WEB認証.My.MySettings.Default("NinshoKenjeURL") = "http://127.0.0.1:" & port & "/hos/Ninsho_Kenje.aspx"
        Dim printed As New StringWriter
        Dim console = System.Console.Out
        System.Console.SetOut(printed)
        Using form = OpenLogin()
            form.txt_ログイン.Text = "user1"
            form.txt_パスワード.Text = "secret"
            CallPrivate(form, "MacAddressGet")
            Assert.True(CallPrivate(form, "TcpConnect"))
            ' Console output is restored before Stop, so only the lines printed while TcpConnect
            ' ran are parsed.
            System.Console.SetOut(console)
            service.Stop()
            ' The printed values are raw, and a Base64 plus would parse as a space, so it is
            ' escaped as %2B before each CRLF becomes an ampersand and the text is read as a query
            ' string.
            Dim posted = Web.HttpUtility.ParseQueryString(printed.ToString().Replace("+", "%2B").Replace(vbCrLf, "&"))
            Dim keys As String() = GetType(Login).GetField("p_StrCryKey", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
            Dim crypt As New CryptLight.Blowfish
            ' ANO indexes the key array from zero, so ANO 0 selects the first key.
            crypt.SetKey(keys(CInt(posted("ANO"))))
            Assert.Equal("user1", crypt.DecryptText(posted("id")))
            Assert.Equal("secret", crypt.DecryptText(posted("password")))
            Assert.Equal("1", posted("WEBNINFLG"))
            Assert.Equal("新規", posted("LOGINCHK"))
        End Using
    End Sub

    <Fact>
    Public Sub LoginFailureShowsErrorAndEnablesButtons()
        ' FreePort releases its port before returning, so nothing listens there and the request
        ' fails, which the form reports as ASP起動エラー.
        WEB認証.My.MySettings.Default("NinshoKenjeURL") = "http://127.0.0.1:" & FreePort() & "/hos/Ninsho_Kenje.aspx"
        Using form = OpenLogin()
            form.txt_ログイン.Text = "user1"
            form.txt_パスワード.Text = "secret"
            Assert.Contains("ASP起動エラー", CloseModal(Sub() form.btm_ログイン.PerformClick()))
            Assert.True(form.btm_ログイン.Enabled AndAlso form.cmd_終了.Enabled)
        End Using
    End Sub
End Class
