' Written for this build: the program's three text ciphers (Encryption, Encryption2, Encryption3),
' which its files call but did not contain. They follow the DES pattern of RegKey's private helpers.
' The key values are this build's own; the vendor's are not known, so text enciphered by the
' original program does not decipher here.
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' First scheme: enciphers the licence key, the disk serial and the computer details one by one
''' before they go to the licence service (LicenseValidator) or into a hardware key
''' (ManualActivationEditor).
''' </summary>
Public Class Encryption
    Private Const encryptionKey As String = "TPENC1KY"
    Private Const encryptionIV As String = "TPENC1IV"

    Public Shared Function EncryptData(ByVal dataToEncrypt As String) As String
        Return DesText.Encrypt(dataToEncrypt, encryptionKey, encryptionIV)
    End Function
End Class

''' <summary>
''' Second scheme: wraps the joined parts of a hardware key once more, so the whole block the user
''' mails for manual activation reads as one opaque string.
''' </summary>
Public Class Encryption2
    Private Const encryptionKey As String = "TPENC2KY"
    Private Const encryptionIV As String = "TPENC2IV"

    Public Shared Function EncryptData(ByVal dataToEncrypt As String) As String
        Return DesText.Encrypt(dataToEncrypt, encryptionKey, encryptionIV)
    End Function
End Class

''' <summary>
''' Third scheme: the unlock code that comes back for manual activation. It deciphers to
''' "$"-separated parts, the licence key and the disk serial (ManualActivationEditor.cmdActivate_Click).
''' </summary>
Public Class Encryption3
    Private Const encryptionKey As String = "TPENC3KY"
    Private Const encryptionIV As String = "TPENC3IV"

    Public Shared Function DecryptData(ByVal dataToDecrypt As String) As String
        Return DesText.Decrypt(dataToDecrypt, encryptionKey, encryptionIV)
    End Function
End Class

''' <summary>
''' The DES round trip the three schemes share: UTF-8 text in, Base64 out, and back. As in RegKey,
''' a failure (text that is no Base64, or was enciphered with another key) gives Nothing rather than
''' an exception, so callers test the result.
''' </summary>
Friend NotInheritable Class DesText

#Region " Encrypt "
    Public Shared Function Encrypt(ByVal dataToEncrypt As String, ByVal key As String, ByVal iv As String) As String
        Dim output As New MemoryStream()

        Try
            Dim encoding As New UTF8Encoding
            Dim inputBytes As Byte() = encoding.GetBytes(dataToEncrypt)

            ' DES takes an 8-byte key and an 8-byte initialisation vector: the two 8-character
            ' ASCII strings give exactly that.
            Dim dES As New DESCryptoServiceProvider()
            Dim encStream As New CryptoStream(output, dES.CreateEncryptor(encoding.GetBytes(key), encoding.GetBytes(iv)), CryptoStreamMode.Write)
            encStream.Write(inputBytes, 0, inputBytes.Length)
            encStream.FlushFinalBlock()
            encStream.Close()

            ' The cipher bytes are not text, so they travel as Base64.
            Return Convert.ToBase64String(output.ToArray)
        Catch ex As Exception
            Return Nothing
        Finally
            output.Close()
        End Try
    End Function
#End Region

#Region " Decrypt "
    Public Shared Function Decrypt(ByVal dataToDecrypt As String, ByVal key As String, ByVal iv As String) As String
        Dim output As New MemoryStream()

        Try
            Dim encoding As New UTF8Encoding
            Dim inputBytes As Byte() = Convert.FromBase64String(dataToDecrypt)

            Dim dES As New DESCryptoServiceProvider()
            Dim decStream As New CryptoStream(output, dES.CreateDecryptor(encoding.GetBytes(key), encoding.GetBytes(iv)), CryptoStreamMode.Write)
            decStream.Write(inputBytes, 0, inputBytes.Length)
            ' A wrong key or damaged text fails here on the padding check.
            decStream.FlushFinalBlock()
            decStream.Close()

            Return encoding.GetString(output.ToArray)
        Catch ex As Exception
            Return Nothing
        Finally
            output.Close()
        End Try
    End Function
#End Region

End Class
