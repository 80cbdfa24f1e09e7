Imports System.Security.Cryptography
Imports System.IO

Imports System.Text

''' <summary>
''' Encrypts text with AES (Rijndael) into Base64 and decrypts it back, keyed by the MD5 hash of the
''' UTF-8 bytes of rv.gVerlag. The encryptor puts a freshly generated IV in front of the ciphertext,
''' and the decryptor reads the first 16 bytes back as that IV. Both sides must see the same
''' rv.gVerlag value, or the keys differ. Errors go to jvErr, and the method then returns its
''' starting value.
''' </summary>
Public Class clsVerschl

    Public Shared Wandelstring As String = u.me(54)
    Public Shared Function TextStringToByteArray(ByRef str As String) As Byte()

        Return System.Text.Encoding.Default.GetBytes(str)

    End Function

    Public Shared Function ByteArrayToTextString(ByRef Barr() As Byte) As String

        ByteArrayToTextString = System.Text.Encoding.Default.GetString(Barr)

    End Function

    Public Shared Function TextVerschluesseln(ByVal eingabe As String) As String
        If eingabe = "" Then
            Return ""
        End If

        Dim ret As String = ""
        Dim verlag As String = rv.gVerlag

        Try
            If String.Equals(eingabe, "") Then
                Return ""
            End If

            Dim aes As New RijndaelManaged
            Dim md5 As New MD5CryptoServiceProvider
            ' Einen Verschlüsselungs-Key bauen, hier aus dem Verlagsnamen
            Dim key() As Byte = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(verlag))
            md5.Clear()
            ' MD5 yields 16 bytes, so this is a 128-bit AES key.
            aes.Key = key
            ' A new random IV on each call makes equal inputs encrypt to different outputs.
            aes.GenerateIV()
            Dim sav() As Byte = aes.IV
            Dim stream As New MemoryStream
            ' The IV is written before the CryptoStream is attached, so it stays unencrypted at
            ' the front.
            stream.Write(sav, 0, sav.Length)
            Dim crpt As New CryptoStream(stream, aes.CreateEncryptor, CryptoStreamMode.Write)
            ' Quelle in Byte-Array umwandeln, verschlüsseln
            Dim source() As Byte = System.Text.Encoding.UTF8.GetBytes(eingabe)
            crpt.Write(source, 0, source.Length)
            ' This pads and writes the last block. For example, 5 ASCII bytes become one 16-byte
            ' block, giving 32 bytes with the IV, or 44 Base64 characters.
            crpt.FlushFinalBlock()
            ret = Convert.ToBase64String(stream.ToArray)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, u.me(14835))
        End Try
        Return ret
    End Function

    Public Shared Function TextEntschluesseln(ByVal eingabe As String) As String
        If eingabe = "" Then
            Return ""
        End If

        Dim ret As String = u.me(3)
        Dim verlag As String = rv.gVerlag

        If String.Equals(eingabe, "") Then
            Return ret
        End If

        Try
            Dim aes As New RijndaelManaged
            ' This must match the IV size the encryptor wrote ahead of the ciphertext.
            Dim ivLength As Integer = 16
            Dim md5 As New MD5CryptoServiceProvider
            Dim key() As Byte = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(verlag))
            md5.Clear()
            Dim source() As Byte = Convert.FromBase64String(eingabe)
            Dim stream As New MemoryStream(source)
            Dim iv(15) As Byte
            stream.Read(iv, 0, ivLength)
            aes.IV = iv
            aes.Key = key
            Dim crpt As New CryptoStream(stream, aes.CreateDecryptor, CryptoStreamMode.Read)
            ' The plaintext is never longer than the ciphertext after the IV, so this size is
            ' enough, and read trims the result.
            Dim dest(CInt(stream.Length - ivLength)) As Byte
            Dim read As Integer = crpt.Read(dest, 0, dest.Length)
            ret = System.Text.Encoding.UTF8.GetString(dest, 0, read)
            crpt.Close()
            aes.Clear()
        Catch ex As Exception
            ' On failure, ret keeps the value it was given at the start.
            jvErr(ex, True, "", "", True, u.me(14835))
        End Try
        Return ret
    End Function
End Class
