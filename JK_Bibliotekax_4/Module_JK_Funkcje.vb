Imports System.Security.Cryptography
Imports System.Text

Public Module Module_JK_Funkcje
    ''' <summary>
    ''' The cipher of stored passwords: True encrypts Tekst (AES, given as Base64), False gives the
    ''' plain text back. The key comes from Klucz, or from a fixed default when it is empty.
    ''' </summary>
    Public Function JK_Kr(ByVal Tekst As String, ByVal Szyfruj As Boolean, ByVal Klucz As String) As String
        If Klucz = "" Then Klucz = "JK_Bibliotekax_4"
        Dim Haslo As New Rfc2898DeriveBytes(Klucz, Encoding.UTF8.GetBytes("JK_Bibliotekax_4"), 1000)
        Using Szyfr As Aes = Aes.Create()
            Szyfr.Key = Haslo.GetBytes(32)
            Szyfr.IV = Haslo.GetBytes(16)
            If Szyfruj Then
                Dim Jawne As Byte() = Encoding.UTF8.GetBytes(Tekst)
                Return Convert.ToBase64String(Szyfr.CreateEncryptor().TransformFinalBlock(Jawne, 0, Jawne.Length))
            End If
            Dim Zaszyfrowane As Byte() = Convert.FromBase64String(Tekst)
            Return Encoding.UTF8.GetString(Szyfr.CreateDecryptor().TransformFinalBlock(Zaszyfrowane, 0, Zaszyfrowane.Length))
        End Using
    End Function
End Module
