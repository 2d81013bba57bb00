' Stand-in for the install service (NinshoInstall.aspx, the serial-number activation: a licence
' server, so it always refuses) and the sign-in service (Ninsho_Kenje.aspx), which are not here.
' Usage: NinshoService.exe PORT  (listens on 127.0.0.1)
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web

Public Module NinshoService

    ' Each caller's key list, as its code holds it (WebInstaller's Form1, WEB認証's Login).
    Private ReadOnly InstallerKeys As String() = {"<CRYPT_KEY_1>", "<CRYPT_KEY_2>", "<CRYPT_KEY_3>", "<CRYPT_KEY_4>", "<CRYPT_KEY_5>", "<CRYPT_KEY_6>", "<CRYPT_KEY_7>", "<CRYPT_KEY_8>", "<CRYPT_KEY_9>", "<CRYPT_KEY_10>"}
    Private ReadOnly LoginKeys As String() = {"CRYPT_KEY_1", "CRYPT_KEY_2", "CRYPT_KEY_3", "CRYPT_KEY_4", "CRYPT_KEY_5", "CRYPT_KEY_6", "CRYPT_KEY_7", "CRYPT_KEY_8", "CRYPT_KEY_9", "CRYPT_KEY_10"}

    Private Const PagePath As String = "/hos/Top.aspx"

    Public Sub Main(ByVal args As String())
        Start(CInt(args(0)))
        Console.WriteLine("NinshoService (stand-in) listening on http://127.0.0.1:" & args(0) & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Function Start(ByVal port As Integer) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim worker As New Thread(Sub() Serve(listener))
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As HttpListener)
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As HttpListenerException
                Exit While
            End Try
            Dim fields As NameValueCollection
            Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                fields = HttpUtility.ParseQueryString(reader.ReadToEnd(), Encoding.UTF8)
            End Using
            Dim answer As String = ""
            Select Case context.Request.Url.AbsolutePath.ToLowerInvariant()
                Case "/hos/ninshoinstall.aspx"
                    ' No serial passes the activation: a well-formed request gets 3, no such serial number.
                    answer = If(Decrypt(fields("xml1"), InstallerKeys) Is Nothing, "2", "3")
                Case "/hos/ninsho_kenje.aspx"
                    Dim crypt = Decrypt(fields("xml1"), LoginKeys)
                    answer = If(crypt Is Nothing, "2", "0," & crypt.EncryptText(New Uri(context.Request.Url, PagePath).ToString()))
                Case PagePath.ToLowerInvariant()
                    For Each name As String In fields
                        answer &= name & "=" & fields(name) & vbCrLf
                    Next
                    Console.Write(answer)
                Case Else
                    context.Response.StatusCode = 404
            End Select
            Dim bytes = Encoding.UTF8.GetBytes(answer)
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        End While
    End Sub

    ' xml1 is "n,E(id),E(password),E(serial),E(mac)", n the key index 1-10 into the caller's list.
    ' Returns the cipher under that key, or Nothing when the request is malformed or does not decrypt.
    Private Function Decrypt(ByVal xml1 As String, ByVal keys As String()) As CryptLight.Blowfish
        Try
            Dim parts = xml1.Split(","c)
            If parts.Length <> 5 Then Return Nothing
            Dim crypt As New CryptLight.Blowfish
            crypt.SetKey(keys(CInt(parts(0)) - 1))
            For i = 1 To 4
                crypt.DecryptText(parts(i))
            Next
            Return crypt
        Catch
            Return Nothing
        End Try
    End Function
End Module
