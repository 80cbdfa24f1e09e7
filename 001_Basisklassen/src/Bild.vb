''' <summary>
''' Shows image files from disk in three ways: drawn onto a Graphics surface, put into a PictureBox,
''' or loaded into an Image variable, optionally scaled. Every Anzeigen overload first passes the
''' name through Ermitteln, which builds the full path and checks that the file exists, and treats
''' an empty result as "nothing to show". Errors outside the inner drawing block go to
''' Globales.Fehlermeldung, tagged with an overload number so the report shows which variant failed.
''' </summary>
Public Class Bild
    Public Shared Sub Anzeigen(ByVal Grafik As System.Drawing.Graphics,
                               ByVal X As Integer,
                               ByVal y As Integer,
                               ByVal DateiName As String,
                               Optional ByVal DateiAngabeIstMitPfad As Boolean = False)
        Try
            Dim Datei As String

            Datei = Ermitteln(DateiName, DateiAngabeIstMitPfad)
            If Datei <> "" Then
                ' Load and draw failures are ignored here, so an unreadable image just draws
                ' nothing and no error is reported.
                Try
                    Using geladenesBild As System.Drawing.Image = System.Drawing.Image.FromFile(Datei)
                        Grafik.DrawImage(geladenesBild, X, y)
                    End Using
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "Bild", "Anzeigen-1", "Dateiname", DateiName)
        End Try
    End Sub

    Public Shared Sub Anzeigen(ByRef PicBox As System.Windows.Forms.PictureBox,
                               ByVal DateiName As String,
                               Optional ByVal DateiAngabeIstMitPfad As Boolean = False)
        Try
            Dim Datei As String

            Datei = Ermitteln(DateiName, DateiAngabeIstMitPfad)
            ' The old image is cleared before the lookup result is checked, so a missing file
            ' leaves the box empty rather than showing the previous picture.
            PicBox.Image = Nothing
            If Datei <> "" Then
                PicBox.Image = System.Drawing.Image.FromFile(Datei)
                PicBox.Visible = True
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "Bild", "Anzeigen-2", "Dateiname", DateiName)
        End Try
    End Sub
    Public Shared Sub Anzeigen(ByRef Image As System.Drawing.Image,
                               ByVal DateiName As String,
                               Optional ByVal DateiAngabeIstMitPfad As Boolean = False,
                               Optional ByVal ZoomFaktor As Single = 1)
        Try
            Dim Datei As String
            Dim callBack As System.Drawing.Image.GetThumbnailImageAbort
            Dim imageTemp As System.Drawing.Image

            Datei = Ermitteln(DateiName, DateiAngabeIstMitPfad)
            ' The caller's variable is reset first, so on a missing file or an error it comes back
            ' as Nothing.
            Image = Nothing
            If Datei <> "" Then
                If ZoomFaktor <> 1 Then
                    callBack = Nothing
                    imageTemp = System.Drawing.Image.FromFile(Datei)
                    Try
                        ' Each side is scaled and rounded by CInt, e.g. a 200x100 image with
                        ' ZoomFaktor 0.5 gives a 100x50 thumbnail; the abort callback is passed as
                        ' Nothing.
                        Image = imageTemp.GetThumbnailImage(CInt(imageTemp.Width * ZoomFaktor), CInt(imageTemp.Height * ZoomFaktor), callBack, IntPtr.Zero)
                    Finally
                        ' The full-size source is only needed to build the thumbnail and is
                        ' disposed whether or not scaling succeeds.
                        imageTemp.Dispose()
                    End Try
                Else
                    Image = System.Drawing.Image.FromFile(Datei)
                End If
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "Bild", "Anzeigen-3", "Dateiname", DateiName)
        End Try
    End Sub

    ''' <summary>
    ''' Only the caller's reference is cleared through ByRef; the image itself is not disposed here.
    ''' </summary>
    Public Shared Sub Löschen(ByRef Image As System.Drawing.Image)
        Image = Nothing
    End Sub

    Private Shared Function Ermitteln(ByVal DateiName As String,
                                      Optional ByVal DateiAngabeIstMitPfad As Boolean = False) As String
        Try
            Dim Datei As String

            If DateiName = "" Then Return ""
            If DateiAngabeIstMitPfad = False Then
                ' The trimmed name is appended straight onto the directory setting, so that
                ' setting must already end with a path separator.
                Datei = Einstellungen.BitmapsAndIconsVerzeichnis & DateiName.Trim
            Else
                Datei = DateiName.Trim
            End If
            If My.Computer.FileSystem.FileExists(Datei) = False Then
                ' A missing file is reported to the user right here, so callers get "" and do
                ' nothing further.
                MsgBox("Die Datei " & Datei & vbNewLine & "kann nicht gefunden werden.", MsgBoxStyle.Exclamation, "Bild anzeigen")
                Return ""
            End If
            Return Datei
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "Globales", "BildAnzeigen")
            Return ""
        End Try

    End Function
End Class
