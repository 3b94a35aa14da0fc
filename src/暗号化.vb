Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' メニューファイルの暗号化と復号(AES)。鍵とIVは鍵の文字列から作る。
''' </summary>
Public Class 暗号化

    ''' <summary>
    ''' Reads the whole file, encrypts it in one call with make_aes's key and IV, and writes the
    ''' result; DecryptFile reverses it when given the same key string.
    ''' </summary>
    Public Shared Sub EncryptFile(ByVal moto_p As String, ByVal saki_p As String, ByVal key As String)
        Dim data() As Byte = File.ReadAllBytes(moto_p)
        Using aes As Aes = make_aes(key), enc As ICryptoTransform = aes.CreateEncryptor()
            File.WriteAllBytes(saki_p, enc.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Sub

    ''' <summary>
    ''' EncryptFile で作ったファイルを復号し、UTF-8 のテキストとして返す。
    ''' </summary>
    Public Shared Function DecryptFile(ByVal moto_p As String, ByVal key As String) As String
        ' The menu test encrypts a Shift-JIS file converted to UTF-8 and gets the same text back
        ' from here.
        Dim data() As Byte = File.ReadAllBytes(moto_p)
        Using aes As Aes = make_aes(key), dec As ICryptoTransform = aes.CreateDecryptor()
            Return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ''' <summary>
    ''' The same string always gives the same bytes: SHA-256 gives the 32-byte key (AES-256) and MD5
    ''' gives the 16-byte IV, one AES block.
    ''' </summary>
    Private Shared Function make_aes(ByVal key As String) As Aes
        Dim key_b() As Byte = Encoding.UTF8.GetBytes(key)
        Dim aes As Aes = Aes.Create()
        aes.Key = SHA256.Create().ComputeHash(key_b)
        aes.IV = MD5.Create().ComputeHash(key_b)
        Return aes
    End Function

End Class
