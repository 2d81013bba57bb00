' Stand-in for the COM encryption component CryptLight.Blowfish, which is not here.
' The cipher is BouncyCastle's Blowfish (ECB, PKCS7 padding); text is UTF-8, cipher text Base64.
Imports System.Runtime.InteropServices
Imports System.Text
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Paddings
Imports Org.BouncyCastle.Crypto.Parameters

Namespace CryptLight

    <ProgId("CryptLight.Blowfish")>
    Public Class Blowfish

        Private cipherKey As KeyParameter

        Public Sub SetKey(ByVal Key As String)
            cipherKey = New KeyParameter(Encoding.UTF8.GetBytes(Key))
        End Sub

        Public Function EncryptText(ByVal Text As String) As String
            Return Convert.ToBase64String(Crypt(True, Encoding.UTF8.GetBytes(If(Text, ""))))
        End Function

        Public Function DecryptText(ByVal Text As String) As String
            Return Encoding.UTF8.GetString(Crypt(False, Convert.FromBase64String(Text)))
        End Function

        Private Function Crypt(ByVal forEncryption As Boolean, ByVal data As Byte()) As Byte()
            Dim cipher As New PaddedBufferedBlockCipher(New BlowfishEngine(), New Pkcs7Padding())
            cipher.Init(forEncryption, cipherKey)
            Return cipher.DoFinal(data)
        End Function
    End Class
End Namespace
