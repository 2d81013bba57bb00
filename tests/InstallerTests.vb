Imports WebInstaller

Public Class InstallerTests

    <Fact>
    Public Sub InstallerWindowOpensWithInstallButton()
        Using form As New Form1
            form.Show()
            Assert.Equal("WEB認証ｲﾝｽﾄｰﾙ", form.cmd_実行.Text)
            Dim o = CreateObject("CryptLight.Blowfish")
            Assert.NotNull(o)
        End Using
    End Sub
End Class
