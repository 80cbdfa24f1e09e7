Imports System.IO
Imports System.Security.Cryptography
Imports lorreVel.clsJvErr

Public Class clsVerschl
  ''' <summary>
  ''' Its length n sets the header size used by Verschluesseln and Entschlusseln, and its bytes fill
  ''' the first n bytes of a scrambled file. Changing its length makes Entschlusseln misplace the
  ''' header of files written before.
  ''' </summary>
  Public Shared Wandelstring As String = "Dieser Stringstring wird als Glarouste Basis zur Verschlüsselung von DBen verwendet"

  ''' <summary>
  ''' ByteArrayToTextString decodes with the same Encoding.Default, so the two helpers stay paired.
  ''' </summary>
  Public Shared Function TextStringToByteArray(ByRef str As String) As Byte()
    Dim enc As System.Text.Encoding = System.Text.Encoding.Default
    TextStringToByteArray = enc.GetBytes(str)
  End Function

  Public Shared Function ByteArrayToTextString(ByRef Barr As Byte()) As String
    Dim enc As System.Text.Encoding = System.Text.Encoding.Default
    ByteArrayToTextString = enc.GetString(Barr)
  End Function

  ''' <summary>
  ''' Returns NichtVerschluesselt for every path, so the check in Verschluesseln never stops it and
  ''' Entschlusseln returns True right after its own check.
  ''' </summary>
  Public Shared Function IstDBVerschlüsselt(ByVal DB As String) As DBVerschlüsselt
    Return DBVerschlüsselt.NichtVerschluesselt
  End Function

  ''' <summary>
  ''' Scrambles a database file in place: the Wandelstring bytes replace its first n bytes, and
  ''' those bytes are moved to offset 2000. It works through a .swh copy and a .home output beside
  ''' the file, and the .home output replaces the original at the end.
  ''' </summary>
  Public Shared Sub Verschluesseln(ByVal Dateiname As String, Optional ByVal TestaufVer As Boolean = True)
    ' Entschlusseln tests the same flag, so while it is set neither direction touches files.
    If DatabaseUpdater.IsUnencrypted Then
      Exit Sub
    End If
    Dim verschlString As String = ""
    Dim copyString As String = ""
    Dim puffer(1000) As Byte
    Dim i As Integer
    Dim inri As Integer
    Dim verschl As Boolean = False
    Dim Wbytes As Byte() = New Byte(20) {}
    Dim Bbytes As Byte() = New Byte(20) {}
    Dim verschlFileStream As FileStream = Nothing
    Dim copyFileStream As FileStream = Nothing
    Dim copystring1 As String = ""
    Dim kopieren As Boolean = False

    Try
      If String.Equals(Dateiname, "") Then Exit Sub
      Try
        inri = Wandelstring.Length()
      Catch ex As Exception
        jvErr(ex, True, "75585", "", False, Environment.StackTrace)
      End Try
      ' With TestaufVer, only files whose stored database version is above 11 are scrambled;
      ' others are left as they are.
      If TestaufVer Then
        If DatabaseMaintenance.ReadDatabaseVersion(Dateiname) > 11 Then
        Else
          Exit Sub
        End If
      End If
      Try
        Try
          ' ReDim(n) gives n+1 bytes, enough for the n-byte header read into Bbytes; Wbytes is
          ' then replaced by the encoded Wandelstring.
          ReDim Wbytes(inri)
          ReDim Bbytes(inri)
        Catch ex As Exception
          jvErr(ex, True, "74931", "", False, Environment.StackTrace)
        End Try
        Wbytes = TextStringToByteArray(Wandelstring)
      Catch ex As Exception
        jvErr(ex, True, "74914", "", False, Environment.StackTrace)
      End Try

      Try
        Dim vpos As Integer
        Dim vPfad As String
        Try
          ' Sibling names come from cutting at the last dot, so Daten.mdb gives Daten.swh and
          ' Daten.home. A name without a dot makes Substring throw, which goes to jvErr; the later
          ' file steps then fail as well, so the file is not changed.
          vpos = Dateiname.LastIndexOf(".")
          vPfad = Dateiname.Substring(0, vpos)
          verschlString = vPfad & ".swh"
          copyString = vPfad & ".home"
          If Not kopieren Then
            copystring1 = Dateiname
          Else
            copystring1 = vPfad & ".eher"
            If (System.IO.File.Exists(copystring1)) Then
              System.IO.File.Delete(copystring1)
            End If
            FileCopy(Dateiname, copystring1)
          End If

        Catch ex As Exception
          jvErr(ex, True, "74977", "", False, Environment.StackTrace)
        End Try
        Dim ver As DBVerschlüsselt = IstDBVerschlüsselt(copystring1)
        If ver <> DBVerschlüsselt.NichtVerschluesselt Then
          Exit Sub
        End If
        Try
          FileCopy(Dateiname, verschlString) 'wofür ? - falls ein Programmcrash auftritt .....
        Catch ex As Exception
          jvErr(ex, True, "74962", "", False, Environment.StackTrace)
        End Try

        verschlFileStream = File.Open(copystring1, FileMode.Open, FileAccess.Read) 'eingabe Datei
        ' File.Open with CreateNew throws if the target exists, so a leftover .home from an
        ' earlier run is removed first.
        If (System.IO.File.Exists(copyString)) Then
          System.IO.File.Delete(copyString)
        End If

        ' For an input of at least 2000 bytes, the output is: Wandelstring bytes (n), input
        ' n..999, input 1000..1999, the saved header (n), then the input from 2000 on. The output
        ' is therefore n bytes longer, and each of these first reads must fill its buffer.
        i = verschlFileStream.Read(Bbytes, 0, inri)
        copyFileStream = File.Open(copyString, FileMode.CreateNew, FileAccess.Write)
        copyFileStream.Write(Wbytes, 0, inri)
        verschlFileStream.Read(puffer, 0, 1000 - inri)
        copyFileStream.Write(puffer, 0, 1000 - inri)
        verschlFileStream.Read(puffer, 0, 1000)
        copyFileStream.Write(puffer, 0, 1000)
        copyFileStream.Write(Bbytes, 0, inri)
        verschl = False
        ' Copies the rest in 1000-byte blocks; a read shorter than 1000 bytes is taken as the end
        ' of the file.
        While Not verschl
          i = verschlFileStream.Read(puffer, 0, 1000)
          If i > 0 Then copyFileStream.Write(puffer, 0, i)
          If i < 1000 Then
            verschl = True
          End If
        End While
        ' Only reached when the copy completes. An exception before it leaves verschl False, so
        ' the original and the .swh copy stay and the .home file is not moved in.
        verschl = True
      Catch ex As Exception
        jvErr(ex, True, "74952", "", False, Environment.StackTrace)
      Finally
        If verschlFileStream IsNot Nothing Then
          verschlFileStream.Close()
          verschlFileStream.Dispose()
          verschlFileStream = Nothing
        End If
        If copyFileStream IsNot Nothing Then
          copyFileStream.Flush()
          copyFileStream.Close()
          copyFileStream.Dispose()
          copyFileStream = Nothing
        End If
      End Try
      ' Both streams are closed by now, so the original and the .swh copy can be deleted and the
      ' .home output can take the original name.
      If verschl Then
        IO.File.Delete(Dateiname)
        IO.File.Delete(verschlString)
        If (System.IO.File.Exists(copystring1)) Then
          System.IO.File.Delete(copystring1)
        End If
        IO.File.Move(copyString, Dateiname)
      End If
    Catch ex As Exception
      jvErr(ex, True, "", "", False, Environment.StackTrace)
    End Try
  End Sub

  ''' <summary>
  ''' Reverses Verschluesseln, again through a .swh copy and a .home output. Returns True when the
  ''' scheme is off or the file counts as unencrypted, and False for an empty name. Otherwise it
  ''' returns True only after the rename, which is also the only case that sets entschlgetan True.
  ''' </summary>
  Public Shared Function Entschlusseln(ByVal Datname As String, Optional ByRef entschlgetan As Boolean = False) As Boolean
    ' ## Arbeitskopien speichern ##
    Const blocksize As Integer = 2000
    If DatabaseUpdater.IsUnencrypted Then
      Return True
    End If
    Dim erfolg As Boolean = False
    Dim oFileRead As System.IO.FileStream = Nothing
    Dim oFileWrite As System.IO.FileStream = Nothing
    Dim tbuffer() As Byte = New Byte(blocksize) {}
    Dim anz As Integer
    Dim inri As Integer
    Dim weiter As Boolean
    Dim dorename As Boolean
    Dim puffer As String
    Dim vpos As Integer
    Dim vorName As String
    Dim puf As String
    Try
      If String.Equals(Datname, "") Then Exit Function
      If clsVerschl.IstDBVerschlüsselt(Datname) = DBVerschlüsselt.NichtVerschluesselt Then
        Return True
      End If
      inri = clsVerschl.Wandelstring.Length
      vpos = Datname.LastIndexOf(".")
      vorName = Datname.Substring(0, vpos)
      puf = vorName & ".swh"
      puffer = vorName & ".home"
      FileCopy(Datname, puf)
      oFileRead = System.IO.File.Open(Datname, System.IO.FileMode.Open, System.IO.FileAccess.Read)
      If (System.IO.File.Exists(puffer)) Then
        System.IO.File.Delete(puffer)
      End If
      oFileWrite = System.IO.File.Open(puffer, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
      ' Trace for header size n: the n bytes at offset 2000 (the saved header) are written first.
      ' Then input 0..1999 is read, but only bytes n..1999 are written, which drops the
      ' Wandelstring bytes. The seek then moves to 2000+n, past the stored header, so the output
      ' is n bytes shorter than the input.
      oFileRead.Seek(blocksize, SeekOrigin.Begin)
      anz = oFileRead.Read(tbuffer, 0, inri)
      oFileWrite.Write(tbuffer, 0, inri)
      oFileRead.Seek(0, SeekOrigin.Begin)
      'Puffer in Datei übertragen
      anz = oFileRead.Read(tbuffer, 0, blocksize)
      oFileWrite.Write(tbuffer, inri, blocksize - inri)
      oFileRead.Seek(inri, SeekOrigin.Current)
      weiter = False
      'Restliche Datei übertragen
      While Not weiter
        anz = oFileRead.Read(tbuffer, 0, blocksize)
        If anz > 0 Then oFileWrite.Write(tbuffer, 0, anz)
        If anz < blocksize Then weiter = True
      End While
      ' Both streams must be closed before the delete and move, because open handles would block
      ' them; Finally closes only what is still open after an exception.
      If oFileWrite IsNot Nothing Then
        'Beide Dateien jetzt schließen
        oFileWrite.Flush()
        oFileWrite.Close()
        oFileWrite = Nothing
      End If
      If oFileRead IsNot Nothing Then
        oFileRead.Close()
        oFileRead = Nothing
      End If
      dorename = True
      If dorename Then
        IO.File.Delete(Datname)
        System.IO.File.Move(puffer, Datname)
        IO.File.Delete(puf)
        erfolg = True
      End If
      entschlgetan = True
    Catch ex As Exception
      jvErr(ex, True, "", "", False, Environment.StackTrace)
    Finally
      If oFileRead IsNot Nothing Then
        oFileRead.Close()
        oFileRead.Dispose()
        oFileRead = Nothing
      End If
      If oFileWrite IsNot Nothing Then
        oFileWrite.Close()
        oFileWrite.Dispose()
        oFileWrite = Nothing
      End If
    End Try
    Return erfolg
  End Function

  'Stark verschlüsseln
  Public Shared Function TextVerschluesseln(ByVal eingabe As String) As String
    ' Empty input returns an empty string; after any exception the result stays empty and the
    ' error goes to jvErr.
    If eingabe = "" Then Return ""
    TextVerschluesseln = ""
    Dim schlüssel As String
    schlüssel = My.Settings.gUnserHashWort
    Try
      If String.Equals(eingabe, "") Then Return ""
      'Die Schlüssel müssen binär gespeichert sein!
      'Der zu verschlüsselnde Text wird in Base64 gespeichert
      'und um den benötigten InitCode gekürzt.
      Dim myRijndael As RijndaelManaged = New RijndaelManaged
      Dim myMD5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider

      'das Passwort in den binären Key wandeln
      Dim KeyByteArray As Byte() = myMD5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(schlüssel))
      myMD5.Clear()
      myRijndael.Key = KeyByteArray
      'InitCode generieren und merken (den Namen InitCode verstehe ich bei diesem Verfahren nicht).
      'Der InitCode wird per Zufall erstellt und zu Beginn in die verschlüsselten Daten 
      'eingebettet. Er darf aber auf keinen Fall verändert werden,
      'sonst kann der gespeicherte Code NICHT entschlüsselt werden.
      myRijndael.GenerateIV()
      ' The IV is 16 bytes, the default Rijndael block size, and is random per call, so the same
      ' text gives a different Base64 result each time. It must stay the first 16 bytes of the
      ' output, because TextEntschluesseln reads it from there.
      Dim InitCodeByteArray As Byte() = myRijndael.IV
      Dim Buechse As New IO.MemoryStream
      Buechse.Write(InitCodeByteArray, 0, InitCodeByteArray.Length) ' InitCode "voranstellen"
      Dim Bleistift As New CryptoStream(Buechse, myRijndael.CreateEncryptor(), CryptoStreamMode.Write)

      'den zu verschlüsselnden Text in den binären Key wandeln
      Dim InputByteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(eingabe)
      Bleistift.Write(InputByteArray, 0, InputByteArray.Length)
      Bleistift.FlushFinalBlock()
      'den verschlüsselten Text kann man hier in "verschlüsselten Daten" saven,
      'hier für den Text aber gleich in den Rückgabewert
      Dim CryptoText As Byte() = Buechse.ToArray()
      TextVerschluesseln = System.Convert.ToBase64String(CryptoText)
    Catch ex As Exception
      jvErr(ex, True, "", "", False)
    End Try
  End Function

  Public Shared Function TextEntschluesseln(ByVal eingabe As String) As String
    If eingabe = "" Then Return ""
    TextEntschluesseln = ""
    Dim schlüssel As String
    schlüssel = My.Settings.gUnserHashWort
    If String.Equals(eingabe, "") Then Exit Function
    Try
      Dim myRijndael As RijndaelManaged = New RijndaelManaged
      'Das InitCodeSize muss mit dem ersten Byte-Array des Codes übereinstimmen
      Dim InitCodeSize As Integer = 16
      Dim myMD5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider

      'das Passwort in den binären Key wandeln
      Dim KeyByteArray As Byte() = myMD5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(schlüssel))
      myMD5.Clear()
      Dim CryptoText As Byte() = Convert.FromBase64String(eingabe)
      Dim myMemoryStream As New IO.MemoryStream(CryptoText)
      Dim InitCodeBuffer As Byte() = New Byte(InitCodeSize - 1) {}
      myMemoryStream.Read(InitCodeBuffer, 0, InitCodeSize)
      myRijndael.IV = InitCodeBuffer
      myRijndael.Key = KeyByteArray
      Dim myDecryptStream As New CryptoStream(myMemoryStream, _
                                         myRijndael.CreateDecryptor(), _
                                         CryptoStreamMode.Read)
      ' The buffer has one byte more than the ciphertext after the IV, and padded ciphertext is
      ' never shorter than its plaintext. Stiftanz is the plaintext length actually returned, so
      ' unused buffer bytes are not decoded.
      Dim Bleistift_Buffer As Byte() = New Byte(CInt(myMemoryStream.Length - InitCodeSize)) {}
      Dim Stiftanz As Integer = myDecryptStream.Read(Bleistift_Buffer, 0, Bleistift_Buffer.Length)
      TextEntschluesseln = System.Text.Encoding.UTF8.GetString(Bleistift_Buffer, 0, Stiftanz)
      myDecryptStream.Close()
      myRijndael.Clear()
    Catch ex As Exception
      jvErr(ex, True, "", "", True)
    End Try
  End Function

  ''' <summary>
  ''' DES variant: the key is the UTF-8 bytes of the first 8 characters of gUnserHashWort, and the
  ''' IV is the fixed Bytes array, which textEntschluesseln2 repeats. Equal inputs therefore always
  ''' give equal Base64 outputs.
  ''' </summary>
  Public Shared Function textVerschluesseln2(ByVal eingabe As String) As String
    textVerschluesseln2 = ""
    'Quelle: Vorlage Newsletter
    Try
      Dim Key As String = My.Settings.gUnserHashWort
      Dim Bytes() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
      Try
        ' Left returns a shorter string when the setting has fewer than 8 characters; DES then
        ' rejects the key, and the inner Catch shows the message.
        Dim DESIn() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes(Microsoft.VisualBasic.Left(Key, 8))
        Dim textIn() As Byte = System.Text.Encoding.UTF8.GetBytes(eingabe)
        Dim DESCrypt As New DESCryptoServiceProvider 'DES-Instanz
        Dim memout As New MemoryStream
        Dim csEncrypt As New CryptoStream(memout, DESCrypt.CreateEncryptor(DESIn, Bytes), CryptoStreamMode.Write)
        csEncrypt.Write(textIn, 0, textIn.Length)
        csEncrypt.FlushFinalBlock()
        Dim CryptoText As Byte() = memout.ToArray()
        textVerschluesseln2 = System.Text.UnicodeEncoding.Unicode.GetString(CryptoText)
        textVerschluesseln2 = System.Convert.ToBase64String(CryptoText)
      Catch ex As Exception
        ' Errors here appear in a message box instead of going to jvErr, and the result stays
        ' empty.
        MsgBox(ex.Message)
      End Try
    Catch ex As Exception
      jvErr(ex, True, "", "", True)
    End Try
  End Function

  Public Shared Function textEntschluesseln2(ByVal eingabe As String) As String
    'Quelle: Vorlage Newsletter
    textEntschluesseln2 = ""
    ' Must equal the Bytes array in textVerschluesseln2, or the decrypted text is wrong or the
    ' padding check fails.
    Dim Bytes() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
    Try
      Dim Key As String = My.Settings.gUnserHashWort
      ' Substring throws for a setting shorter than 8 characters; the error goes to jvErr and the
      ' result stays empty.
      Dim DESIn() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes(Key.Substring(0, 8))
      Dim DESCrypt As New DESCryptoServiceProvider 'DES-Instanz
      Dim CryptoText() As Byte = Convert.FromBase64String(eingabe)
      Dim memout As New MemoryStream
      Dim csDecrypt As New CryptoStream(memout, DESCrypt.CreateDecryptor(DESIn, Bytes), CryptoStreamMode.Write)
      csDecrypt.Write(CryptoText, 0, CryptoText.Length)
      ' FlushFinalBlock decrypts the last block and strips its padding; a wrong key or a damaged
      ' input can throw here or earlier in FromBase64String.
      csDecrypt.FlushFinalBlock()
      textEntschluesseln2 = System.Text.UTF8Encoding.UTF8.GetString(memout.ToArray())
    Catch ex As Exception
      jvErr(ex, True, "", "", True)
    End Try
  End Function

End Class
