' Build tool of the language files: encrypts a built language library into the
' form that FormMain.LoadLanguage decrypts (AES, key = MD5 of the UTF-8 password,
' the 16-byte IV in front of the ciphertext).
' Usage: dotnet Encryptor.dll <language library> <language file>
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Module LanguageFileEncryptor
    Sub Main(ByVal args As String())
        Dim Algorithm As Aes = Aes.Create()
        Algorithm.Key = MD5.HashData(Encoding.UTF8.GetBytes("vŬɤͭ"))
        Algorithm.GenerateIV()
        Dim PlainBytes As Byte() = File.ReadAllBytes(args(0))
        Using Output As New FileStream(args(1), FileMode.Create, FileAccess.Write)
            Output.Write(Algorithm.IV, 0, Algorithm.IV.Length)
            Using Encryptor As New CryptoStream(Output, Algorithm.CreateEncryptor(), CryptoStreamMode.Write)
                Encryptor.Write(PlainBytes, 0, PlainBytes.Length)
            End Using
        End Using
    End Sub
End Module
