Imports System
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Web.Mail


Public Class RegKey

    Private Shared encryptionKey As String = "CHANGEME"
    Private Shared encryptionIV As String = "software"

    Public Shared Function IsKeyValid(ByVal key As String, ByVal email As String) As Boolean
        Dim result As String = EncryptData(email & [Global].appInfo.Title & [Global].appInfo.VersionMajor.ToString)
        Dim strResult As String = result.Replace("-", "").Replace("=", "").Replace("/", "").Replace("\", "").Replace("l", "").Replace("i", "").Replace("I", "").Replace("L", "").Replace("1", "").Replace("(", "").Replace(")", "").Replace("|", "")
        If strResult.Length >= 16 Then
            Dim strFinalResult As String = ""
            For i As Integer = 0 To 15 Step 4
                If strFinalResult.Length > 0 Then strFinalResult = strFinalResult & "-"
                strFinalResult = strFinalResult & strResult.Substring(i, 4)
            Next

            If strFinalResult.ToUpper.Equals(key) Then Return True
        End If
        Return False

    End Function


    Private Shared Function EncryptData(ByVal dataToEncrypt As String) As String
        Dim output As New System.IO.MemoryStream()

        Try
            'First we must create an input stream, this can be any stream but
            'we'll just use the one we have already.  Remember to encode the name
            Dim encoding As UTF8Encoding = New UTF8Encoding
            Dim inputBytes As Byte() = encoding.GetBytes(dataToEncrypt)
            Dim passphraseBytes As Byte() = encoding.GetBytes(encryptionKey)
            Dim initVectorBytes As Byte() = encoding.GetBytes(encryptionIV)

            Dim cryptofeedLength As Integer = inputBytes.Length

            'Create a new DES service provider
            Dim dES As System.Security.Cryptography.DESCryptoServiceProvider = New System.Security.Cryptography.DESCryptoServiceProvider()

            'Setup a cryptostream.  A cryptostream has both an input and output, the input
            'is another stream (such as a memory or file stream) and the output
            'can be either accessed as a stream or be linked to a second
            'stream.
            Dim encStream As CryptoStream

            'Now let'ks create an output stream where the encrypted data will
            'be stored.  Note that it gets passed the encryptor used
            'for encryption.
            encStream = New CryptoStream(output, dES.CreateEncryptor(passphraseBytes, initVectorBytes), CryptoStreamMode.Write)

            'Encrypt the data, in our case here we're encrypting to a memory
            'stream but you can encrypt directly to a file by simply using
            'a filestream
            encStream.Write(inputBytes, 0, cryptofeedLength)
            encStream.FlushFinalBlock()

            'Close up the crypto stream.
            encStream.Close()
            output.Close()

            'The output is singled byte so there is no deterministic buffer length
            'Let's encode the data as a Base64 string
            Return Convert.ToBase64String(output.ToArray)
        Catch ex As Exception

        Finally
            output.Close()
        End Try
    End Function

    Private Shared Function DecryptData(ByVal dataToEncrypt As String) As String
        Dim output As New System.IO.MemoryStream()

        Try
            Dim encoding As UTF8Encoding = New UTF8Encoding
            Dim inputBytes As Byte() = Convert.FromBase64String(dataToEncrypt)
            Dim passphraseBytes As Byte() = encoding.GetBytes(encryptionKey)
            Dim initVectorBytes As Byte() = encoding.GetBytes(encryptionIV)

            Dim cryptofeedLength As Integer = inputBytes.Length

            'Create a new DES service provider
            Dim dES As System.Security.Cryptography.DESCryptoServiceProvider = New System.Security.Cryptography.DESCryptoServiceProvider()

            'Setup a cryptostream.  A cryptostream has both an input and output, the input
            'is another stream (such as a memory or file stream) and the output
            'can be either accessed as a stream or be linked to a second
            'stream.
            Dim decStream As CryptoStream

            'Now let's create an output stream where the decrypted data will
            'be stored.  Note that it gets passed the decryptor used
            'for decryption.
            decStream = New CryptoStream(output, dES.CreateDecryptor(passphraseBytes, initVectorBytes), CryptoStreamMode.Write)

            'Decrypt the data, in our case here we're decrypting to a memory
            'stream
            decStream.Write(inputBytes, 0, cryptofeedLength)
            decStream.FlushFinalBlock()

            'Close up the crypto stream.
            decStream.Close()
            output.Close()

            'Let's decode the data as a UTF8 string
            Return encoding.GetString(output.ToArray)
        Catch ex As Exception

        Finally
            output.Close()
        End Try
    End Function
End Class
