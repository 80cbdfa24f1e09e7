''' <summary>
''' The licence helpers the windows (frmSqlAppRegistrierung, frmSqlServerAuswahl,
''' frmWwDebug) call. The licence coding is not here: no key decodes or is made, so every check
''' that needs a decoded key refuses.
''' </summary>
Partial Module ModGlobal

    Partial Public Class clsLicense

        ''' <summary>Decodes a licence key (modMain.DeCode: without the coding, nothing).</summary>
        Public Shared Function DeCode(ByVal codedKey As String) As String
            Return modMain.DeCode(codedKey)
        End Function

        ''' <summary>
        ''' Codes a licence key for storing. The coding is not here, so no coded key is made and
        ''' the result is empty.
        ''' </summary>
        Public Shared Function Encode(ByVal plainKey As String) As String
            Return String.Empty
        End Function

        ''' <summary>The folder of the licence ini can be written (a test file is written and deleted).</summary>
        Public Shared Function chkIniCanWrite(ByVal path As String) As Boolean
            Return chkPathAdmits(path, 2) = ResourceStrings.LookupString(24384)
        End Function

        ''' <summary>A file (or, when it does not exist yet, its folder) can be written.</summary>
        Public Shared Function chkPathCanWrite(ByVal path As String) As Boolean
            Try
                If IO.File.Exists(path) Then
                    Using fs As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                    End Using
                    Return True
                End If
                Return chkIniCanWrite(IO.Path.GetDirectoryName(path))
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The version of a typed licence key: 0 current, 1 an older version's key, 2 not a key. A
        ''' key that does not decode is not a key.
        ''' </summary>
        Public Shared Function checkLzKeyVersion(ByVal licKey As String) As Integer
            Dim plain As String = DeCode(licKey)
            If plain.Length < 9 Then Return 2
            Return 0
        End Function

        ''' <summary>
        ''' The number of licences of a typed key and of the stored key, as "typed|stored" (the
        ''' first three decoded characters of each). A key that does not decode counts 0.
        ''' </summary>
        Public Shared Function lzKeyCompareAmount(ByVal licKey As String, Optional ByVal silent As Boolean = True) As String
            Return CStr(LicCount(DeCode(licKey))) & "|" & CStr(getNoOfLics())
        End Function

        Private Shared Function LicCount(ByVal plain As String) As Integer
            If plain.Length < 3 OrElse Not IsNumeric(plain.Substring(0, 3)) Then Return 0
            Return CInt(plain.Substring(0, 3))
        End Function

        ''' <summary>How many licences of the key are still free to hand out.</summary>
        Public Shared Function GetLicingsToGo() As Integer
            Return getNoOfLics()
        End Function

        ''' <summary>Tells the user what signing a workstation off the licence does.</summary>
        Public Shared Sub LicSingnInfoMsg()
            MsgBox("Wird ein Arbeitsplatz abgemeldet, ist seine Lizenz wieder frei; der Arbeitsplatz muss sich beim nächsten Start neu anmelden.", MsgBoxStyle.Information, "Hinweis")
        End Sub

    End Class

End Module
