Imports System.Net

Module DocumentTools

    ''' <summary>
    ''' Zeigt eine Meldungsbox mit der übergebenen Meldung an
    ''' </summary>
    ''' <param name="Meldung">Anzuzeigende Meldung</param>
    Public Sub ShowMessage(ByVal Meldung As String)
        '####################################################################################
        ' Zeigt eine Meldungsbox mit der übergebenen Meldung an
        '
        ' Meldung: Anzuzeigende Meldung
        '
        ' Stand: 27.08.2011
        '####################################################################################
        MsgBox(ResourceStrings.LookupString(583992) & Meldung & ResourceStrings.LookupString(583956))
    End Sub 'ShowMessage()

    ''' <summary>
    ''' Prüft ob zu dem Datensatz Daten in der Datenbank vorhanden sind, falls JA wird vom Benutzer abgefragt ob er damit fortfahren will
    ''' </summary>
    ''' <param name="TabName">Name der Tabelle</param>
    ''' <param name="IDname">Name des Primary-Key-Feldes in der Tabelle</param>
    ''' <param name="ID">ID des Datensatz</param>
    ''' <param name="LString">Löschstring, der in der Meldungsbox angezeigt werden soll</param>
    ''' <param name="ExtraBed">Sollen zusätzliche Bedingungen geprüft werden, dann können diese hier mitgegeben werden</param>
    ''' <returns>Boolean</returns>
    Public Function ConfirmExistingRecord(ByVal TabName As String, ByVal IDname As String, ByVal ID As String, ByVal LString As String, Optional ByVal ExtraBed As String = "") As Boolean
        '###################################################################################
        ' Prüft ob zu dem Datensatz Daten in der Datenbank vorhanden sind,
        ' falls JA wird vom Benutzer abgefragt ob er damit fortfahren will
        '
        ' TabName:  Name der Tabelle
        ' IDname:   Name des Primary-Key-Feldes in der Tabelle
        ' ID:       ID des Datensatz
        ' LString:  Löschstring, der in der Meldungsbox angezeigt werden soll
        ' ExtraBed: Sollen zusätzliche Bedingungen geprüft werden,
        '           dann können diese hier mitgegeben werden
        '
        ' Stand: 27.08.2011
        '####################################################################################
        Dim erg As Boolean = True
        Try
            Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim SQL As String

            'Gesamten Datensatz selektieren 
            SQL = ResourceStrings.LookupString(2933) & TabName & ResourceStrings.LookupString(2922) & IDname & ResourceStrings.LookupString(165353) & ID & ResourceStrings.LookupString(22239) & ExtraBed
            DB.HoleDaten(SQL, True, False)
            If DB.AnzahlZeilen > 0 Then
                If MsgBox(ResourceStrings.LookupString(583960) & LString & ResourceStrings.LookupString(584050) & ID & ResourceStrings.LookupString(584043), vbYesNo, ResourceStrings.LookupString(15481)) = vbNo Then
                    erg = False
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            erg = True

        End Try

        Return erg

    End Function 'ConfirmExistingRecord()

    ''' <summary>
    ''' Gibt ein Datum als amerikanischen String zurück
    ''' </summary>
    ''' <param name="Datum">Datum was in den amerikanischen String konvertiert werden soll</param>
    ''' <returns>String</returns>
    Public Function FormatDate(ByVal Datum As Date) As String
        '###################################################################################
        ' Gibt ein Datum als amerikanischen String zurück
        '
        ' Datum: Datum was in den amerikanischen String konvertiert werden soll
        '
        ' Stand: 27.05.2011
        '###################################################################################
        Dim erg As String = ResourceStrings.LookupString(42250)
        erg = erg & Datum.Month.ToString & ResourceStrings.LookupString(58318) & Datum.Day.ToString & ResourceStrings.LookupString(58318) & Datum.Year.ToString & ResourceStrings.LookupString(42250)

        Return erg

    End Function
    ''' <summary>
    ''' Gibt ein Datum als amerikanischen String mit Uhrzeit zurück
    ''' </summary>
    ''' <param name="Datum">Datum</param>
    ''' <returns>String</returns>
    Public Function FormatDateTime(ByVal Datum As Date) As String
        '###################################################################################
        ' Gibt ein Datum als amerikanischen String mit Uhrzeit zurück
        '
        ' Datum: Datum was in den amerikanischen String konvertiert werden soll
        '
        ' Stand: 27.05.2011
        '###################################################################################

        Dim erg As String = ResourceStrings.LookupString(42250)

        erg = erg & Datum.Month.ToString & ResourceStrings.LookupString(58318) & Datum.Day.ToString & ResourceStrings.LookupString(58318) & Datum.Year.ToString & ResourceStrings.LookupString(29325)

        If Datum.Hour.ToString.Length = 1 Then
            erg = erg & ResourceStrings.LookupString(29313) & Datum.Hour.ToString
        Else
            erg = erg & Datum.Hour.ToString
        End If
        If Datum.Minute.ToString.Length = 1 Then
            erg = erg & ResourceStrings.LookupString(170572) & Datum.Minute.ToString
        Else
            erg = erg & ResourceStrings.LookupString(44738) & Datum.Minute.ToString
        End If
        If Datum.Second.ToString.Length = 1 Then
            erg = erg & ResourceStrings.LookupString(170572) & Datum.Second.ToString & ResourceStrings.LookupString(42250)
        Else
            erg = erg & ResourceStrings.LookupString(44738) & Datum.Second.ToString & ResourceStrings.LookupString(42250)
        End If

        Return erg

    End Function
    ''' <summary>
    ''' Kürzt einen Pfad mit genau drei Abschnitten auf die ersten beiden
    ''' </summary>
    ''' <param name="Pfad">Pfad der gekürzt werden soll</param>
    ''' <returns>String</returns>
    Public Function KeepFirstTwoSegments(ByVal Pfad As String) As String
        '#################################################################################
        ' Kürzt einen Pfad mit genau drei Abschnitten auf die ersten beiden
        '
        ' Pfad: Pfad der gekürzt werden soll
        '
        ' Stand: 19.02.2014
        '#################################################################################
        Dim PT As String()
        PT = Split(Pfad, ResourceStrings.LookupString(44738))
        If UBound(PT) = 2 Then
            ReDim Preserve PT(1)
            Return Join(PT, ResourceStrings.LookupString(44738))
        Else
            Return Pfad
        End If
    End Function

    ''' <summary>
    ''' Ändert die Größe eines Bildes unter Beibehaltung des Seitenverhältnisses
    ''' </summary>
    ''' <param name="srcImg">Das zu bearbeitende Originalbild</param>
    ''' <param name="w">zum Herunterrechnen der Breite</param>
    ''' <param name="h">zum Herunterrechnen der Höhe</param>
    ''' <param name="bForceResize">TRUE->Größe wird in jedem Fall angepasst</param>
    ''' <returns>Image</returns>
    Public Function ResizeImage(ByVal srcImg As Image, ByVal w As Integer, ByVal h As Integer,
        Optional ByVal bForceResize As Boolean = False) As Image
        '#################################################################################
        ' Ändert die Größe eines Bildes unter Beibehaltung des Seitenverhältnisses
        '
        ' srcImg: Das zu bearbeitende Originalbild
        ' w: zum Herunterrechnen der Breite
        ' h: zum Herunterrechnen der Höhe
        '
        ' Stand: 19.02.2014
        '#################################################################################

        If srcImg Is Nothing Then
            Return Nothing
        End If
        Dim d As Double = CDbl(w) / CDbl(h) 'gibt das Seitenverhältnis an
        Dim modWidth As Integer = srcImg.Width
        Dim modHeight As Integer = srcImg.Height
        Dim od As Double = CDbl(modWidth) / CDbl(modHeight)  'gibt das Seitenverhältnis an

        If modWidth > w Or modHeight > h Or bForceResize Then
            If od <= d Then
                modWidth = CInt(modWidth / (modHeight / h))
                modHeight = h
            Else
                modHeight = CInt(modHeight / (modWidth / w))
                modWidth = w
            End If
        End If

        ' Destination-Bitmap generieren
        Dim newBmp As New Bitmap(modWidth, modHeight)
        ' Bitmap über das Graphics-Objekt ausgeben
        Using g As Graphics = Graphics.FromImage(newBmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(srcImg, New Rectangle(0, 0, modWidth, modHeight))
        End Using
        Return newBmp
    End Function

    ''' <summary>
    '''  Lädt das Bild aus der Datenbank und skaliert es auf Wunsch
    ''' </summary>
    ''' <param name="gr">Höhe auf die das Bild verkleinert werden soll</param>
    ''' <param name="lg">Breite auf die das Bild verkleinert werden soll</param>
    ''' <param name="Skalieren">Soll das Bild verkleinert werden</param>
    ''' <returns>Bild oder Nothing, wenn keins gefunden oder Fehler</returns>
    Public Function LoadImageFromDatabase(ByVal gr As Integer, ByVal lg As Integer, Optional ByVal Skalieren As Boolean = True) As Image
        '#################################################################################
        ' Lädt ein Bild aus den Einstellungen und konvertiert es in ein Graphics-Format
        '
        ' gr,lg: Hoehen und Breitenangabe auf die skaliert werden soll
        ' Skalieren: Über boolean ob Bild skaliert werden soll, default ist True
        '
        ' Stand: 19.02.2014
        '#################################################################################
        Dim LogoByteArr As Byte() = Nothing
        Dim LogoBitmap As Image
        Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim Erfolgreich As Boolean = False

        LogoBitmap = Nothing
        Try
            DB.HoleDaten(ResourceStrings.LookupString(37723), True, False)

            With DB.Tabelle.Rows(0)
                If .Item(ResourceStrings.LookupString(37704)) IsNot DBNull.Value Then
                    'ConvertImage
                    Try
                        LogoByteArr = DecodeBase64(.Item(ResourceStrings.LookupString(37704)).ToString)
                        Erfolgreich = True
                    Catch ex As Exception
                        Erfolgreich = False
                    End Try
                End If
            End With
        Catch ex As Exception
            Erfolgreich = False
        End Try

        If Not Erfolgreich Then Return LogoBitmap

        Try
            Dim imgConv As New ImageConverter()
            LogoBitmap = imgConv.ConvertFrom(LogoByteArr)
            imgConv = Nothing

            If Skalieren Then LogoBitmap = ResizeImage(LogoBitmap, lg, gr, True)

        Catch ex As Exception
            LogoBitmap = Nothing
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return LogoBitmap

    End Function

    ''' <summary>
    ''' Wandelt einen Base64-String in einen Bytestream um
    ''' </summary>
    ''' <param name="ByteString">Zu wandelnder String</param>
    ''' <returns>Byte-Array</returns>
    Public Function DecodeBase64(ByRef ByteString As String) As Byte()
        '################################################################################
        ' Wandelt einen Base64-String in einen Bytestream um.
        '
        ' ByteString: Zu wandelnder String
        '
        ' Stand: 27.08.2011
        '################################################################################
        Return Convert.FromBase64String(ByteString)
    End Function

    ''' <summary>
    ''' Wandelt einen Bytestream in einen Base64-String um
    ''' </summary>
    ''' <param name="ByteArr">Ein Byte-Array was in einen String umgewandelt werden soll</param>
    ''' <returns>String</returns>
    Public Function EncodeBase64(ByRef ByteArr As Byte()) As String
        '################################################################################
        ' Wandelt einen Bytestream in einen Base64-String um 
        '
        ' ByteArr: Das entsprechende Byte-Array was umgewandelt werden soll
        '
        ' Stand: 27.08.2011
        '################################################################################
        Return Convert.ToBase64String(ByteArr)
    End Function

    ''' <summary>
    ''' Gibt den Teil eines Pfades bis einschließlich des letzten Trennzeichens zurück
    ''' </summary>
    ''' <param name="DName">Vollständiger Dateiname</param>
    ''' <returns>Verzeichnisteil des Dateinamens</returns>
    Public Function GetDirectoryPart(ByVal DName As String) As String
        '###################################################################################
        ' Gibt den Teil eines Pfades bis einschließlich des letzten Trennzeichens zurück
        '
        ' DName: Vollständiger Dateiname
        '
        ' Stand: 27.08.2011
        '###################################################################################
        Try
            Dim Posi As Integer = DName.LastIndexOf(ResourceStrings.LookupString(22235))
            If Not Posi = -1 Then
                Return DName.Substring(0, Posi + 1)
            Else
                Return DName
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Gibt den Dateinamen nach dem letzten Trennzeichen zurück
    ''' </summary>
    ''' <param name="DName">Vollständiger Dateiname</param>
    ''' <param name="DateiOhneEndung">TRUE->Dateiname vollständig, sonst ohne die vierstellige Endung</param>
    ''' <returns>Dateiname ohne Verzeichnis</returns>
    Public Function GetFileNamePart(ByVal DName As String, Optional ByVal DateiOhneEndung As Boolean = False) As String
        '###################################################################################
        ' Gibt den Dateinamen nach dem letzten Trennzeichen zurück
        '
        ' DName: Vollständiger Dateiname
        ' DateiOhneEndung: TRUE->Dateiname vollständig, sonst ohne die vierstellige Endung
        '
        ' Stand: 27.08.2011
        '###################################################################################
        Try
            Dim Posi As Integer = DName.LastIndexOf(ResourceStrings.LookupString(22235))
            If Not Posi = -1 Then
                If DateiOhneEndung = True Then
                    Return DName.Substring((Posi + 1), Len(DName) - (Posi + 1))
                Else
                    Return DName.Substring((Posi + 1), Len(DName) - (Posi + 5))
                End If
            Else
                Return DName
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Zeigt einen Hinweis an
    ''' </summary>
    ''' <returns>boolean</returns>
    Public Function ShowCompletionNotice() As Boolean
        '###################################################################################
        ' Zeigt einen Hinweis an
        '
        ' Stand: 03.10.2012
        '###################################################################################
        Dim res As Boolean

        Try
            res = False
            MsgBox(ResourceStrings.LookupString(276810))
            res = True

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return res

    End Function 'ShowCompletionNotice()

    ''' <summary>
    ''' Prüft ob Text nur aus Base64-Zeichen besteht
    ''' </summary>
    ''' <param name="Wort">Wort was geprüft werden soll</param>
    ''' <returns>Boolean</returns>
    Public Function IsBase64String(ByVal Wort As String) As Boolean
        '####################################################################################
        ' Prüft ob Text nur aus Base64-Zeichen besteht
        '
        ' Wort: Zu überprüfendes Wort
        '
        ' Stand: 26.04.2014
        '####################################################################################
        Dim i As Integer
        Dim C As Integer
        For i = 1 To Wort.Length '1 weil Indexstart=1 
            C = Asc(Mid(Wort, i, 1))
            If Not (C = 43 OrElse     'Plus
                    C >= 47 AndAlso C <= 57 OrElse    'Schrägstrich und Zahlen
                    C = 61 OrElse     'IstGleich
                    C >= 65 AndAlso C <= 90 OrElse    'A-Z
                    C >= 97 AndAlso C <= 122) Then    'a-z
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Wandelt einen String in ein Byte-Array um
    ''' </summary>
    ''' <param name="s">String der in ein Byte-Array umgewandelt werden soll</param>
    ''' <returns>Byte-Array</returns>
    Public Function GetAsciiBytes(ByVal s As String) As Byte()
        '####################################################################################
        ' Wandelt einen String in ein Byte-Array um
        '
        ' s: String der in ein Byte-Array umgewandelt werden soll
        '
        ' Stand: 26.04.2014
        '####################################################################################
        Dim by(Len(s) - 1) As Byte
        Dim i As Integer

        For i = 0 To Len(s) - 1
            by(i) = Asc(Mid$(s, i + 1, 1))
        Next

        Return by
    End Function

    ''' <summary>
    ''' Ermittelt die Breite eines Textes in der angegebenen Schrift (z.B. Mainmenubutton)
    ''' </summary>
    ''' <param name="sText">Text, dessen Breite ermittelt werden soll</param>
    ''' <param name="iHeight">Schriftgröße</param>
    ''' <param name="sFont">Name des zu verwendenden Fonts</param>
    ''' <param name="bMitBold">TRUE->Schrift ist Bold</param>
    ''' <returns>Breite des Textes</returns>
    Public Function MeasureTextWidth(ByVal sText As String, ByVal iHeight As Integer, ByVal sFont As String, ByVal bMitBold As Boolean) As Integer
        '####################################################################################
        ' Ermittelt die Breite eines Textes in der angegebenen Schrift (z.B. Mainmenubutton)
        '
        ' sText: Text, dessen Breite ermittelt werden soll
        ' iHeight: Schriftgröße
        ' sFont: Name des zu verwendenden Fonts
        ' bMitBold: True (= Schrift ist Bold)
        '
        ' Stand: 21.04.2014
        '####################################################################################
        Dim MaxImageSize As Integer
        Try
            MaxImageSize = 0
            Dim gr As Graphics = My.Forms.frmMain.CreateGraphics()
            Dim f As Drawing.Font
            Dim dstrength As SizeF
            Dim fStyle As FontStyle

            If bMitBold Then
                fStyle = FontStyle.Bold Or FontStyle.Italic
            Else
                fStyle = FontStyle.Italic
            End If

            f = New Drawing.Font(sFont, CType(iHeight, Single), fStyle)

            gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            dstrength = gr.MeasureString(sText, f)
            MaxImageSize = CInt(dstrength.Width)
            MaxImageSize = MaxImageSize - 2

            f.Dispose()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return MaxImageSize
    End Function

    ''' <summary>
    ''' Löscht Zeilen, deren übergeordneter Pfad dem Vergleichsfeld entspricht, und speichert die Änderung
    ''' </summary>
    ''' <param name="DB">DB-Objekt (wird als ByRef übergeben)</param>
    Public Sub RemoveStaleRows(ByRef DB As lorreVel.DBDaten)
        '###################################################################################
        ' Löscht Zeilen, deren übergeordneter Pfad dem Vergleichsfeld entspricht
        '
        ' DB: DB-Objekt (wird als ByRef übergeben)
        ' 
        ' Stand: 09.06.2011
        '###################################################################################

        Try
            If DB.Tabelle.Rows.Count > 0 Then
                Dim irow As DataRow
                Dim LetztesElternteil As String
                Dim ObjPath As String
                For Each irow In DB.Tabelle.Rows
                    ObjPath = irow.Item(ResourceStrings.LookupString(80282)).ToString
                    LetztesElternteil = ObjPath
                    If Not LetztesElternteil = "" Then
                        LetztesElternteil = LetztesElternteil.Substring(0, LetztesElternteil.LastIndexOf(ResourceStrings.LookupString(22237)))
                        If LetztesElternteil = irow.Item(ResourceStrings.LookupString(114739)).ToString Then
                            irow.Delete()
                            DB.Speichern("", Nothing)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            If Not DB.Tabelle Is Nothing AndAlso DB.Tabelle.Rows.Count <> 0 Then DB.Tabelle.Clear()
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Öffnet das Frmdokumente-Fenster für das entsprechend übergebene Dokument
    ''' </summary>
    ''' <param name="fileName">Vollständiger Pfad des Dokumentes</param>
    ''' <param name="Tabelle">Tabelle für die Doku</param>
    ''' <param name="ExtNr">Ext_Nr für die Doku</param>
    Public Sub OpenDocumentForm(ByVal fileName As String, ByVal Tabelle As String, ByVal ExtNr As String)
        '################################################################################
        'Öffnet das Frmdokumente-Fenster für das entsprechend übergebene Dokument
        '
        'fileName:  Vollständiger Pfad des Dokumentes
        'Tabelle:   Tabelle für die Doku
        'ExtNr :    ext_Nr für die Doku
        '
        'Stand: 16.02.2017
        '################################################################################

        Try
            Dim tmpDocu As Integer
            If fileName.Length > 0 Then
                tmpDocu = GetPathKind(fileName)
                Dim FormDokumente As New Wegweiser.frmDokumente

                If tmpDocu = 0 Or tmpDocu = 3 Then
                    Exit Sub
                End If
                If PrintHelpers.ShowDetailedMessages Then
                    Dim vk As String()
                    Dim entf As String 'Entfernte Verbotene Keys
                    If AppGlobals.ConfigEntries(ResourceStrings.LookupString(51874)).IndexOf(AppGlobals.GetLastSubSegment(fileName), StringComparison.OrdinalIgnoreCase) = -1 Then
                        vk = AppGlobals.ConfigEntries(ResourceStrings.LookupString(51874)).ToString.Split(ResourceStrings.LookupString(58150))
                        For Each i As String In vk
                            entf = entf & ResourceStrings.LookupString(217063) & i
                        Next
                        MsgBox(ResourceStrings.LookupString(217058) & entf, MsgBoxStyle.Information, ResourceStrings.LookupString(217034))
                        Exit Sub
                    End If
                End If
                'Normales Dokumentationsfenster für Datei muss aufgerufen werden
                With FormDokumente
                    If tmpDocu = 1 Then
                        'ist das Profil zur Bildverwaltung? - dann bei Bildverwaltung anmelden
                        If AppGlobals.ConfigEntries(ResourceStrings.LookupString(51874)).IndexOf(AppGlobals.GetLastSubSegment(fileName), StringComparison.OrdinalIgnoreCase) = -1 Then
                            'Reine Dokumentation soweit möglich anbieten
                            .BildVerwaltung = False
                            .docTypeLabel.Text = ResourceStrings.LookupString(228729)
                        Else
                            .BildVerwaltung = True
                            .docTypeLabel.Text = ResourceStrings.LookupString(102165)
                        End If
                        .titleTextBox.Text = AppGlobals.DropLastSubSegment(fileName)
                        .FolderTextBox.Text = AppGlobals.DropLastSegment(fileName) & ResourceStrings.LookupString(22235)
                        .FileNameTextBox.Text = AppGlobals.DropLastSubSegment(fileName) & ResourceStrings.LookupString(22237) & AppGlobals.GetLastSubSegment(fileName)
                    Else
                        .FileNameTextBox.Text = ResourceStrings.LookupString(52133)
                        .docTypeLabel.Text = ResourceStrings.LookupString(52106)
                        .titleTextBox.Text = fileName
                        .FolderTextBox.Text = fileName
                        'Wenn letztes Zeichen kein Trennzeichen dann anhängen.
                        If Not fileName.ToString.EndsWith(ResourceStrings.LookupString(22235)) Then
                            .FolderTextBox.Text &= ResourceStrings.LookupString(22235)
                        End If
                        .BildVerwaltung = False
                    End If
                    .HostBox.Text = Dns.GetHostName
                    .frmDkmntDtChgd = True
                    .bOpndByDD = True
                    .ObjAction = 1
                    .ObjID = Nothing
                    .Tabelle = Tabelle
                    .ExtNr = ExtNr

                    .ShowDialog()
                End With
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Funktion prüft ob es sich um einen Ordner oder Datei handelt
    ''' </summary>
    ''' <param name="Pfad">Pfad zu prüfen</param>
    ''' <returns>Integer: 0 = Fehler, 1 = Datei, 2 = Verzeichnis, 3 = nicht vorhanden</returns>
    Public Function GetPathKind(ByVal Pfad As String) As Integer
        '################################################################################
        'Funktion prüft ob es sich um einen Ordner oder Datei handelt
        '
        'Pfad: Pfad zu prüfen
        '
        'Rückgabe (integer)
        '0 = Fehler
        '1 = ist Datei
        '2 = ist Verzeichnis
        '3 = weder Datei noch Verzeichnis
        '
        'Stand: 07.09.2021
        '################################################################################

        Dim iret As Integer = 3

        Try
            Dim fi As IO.FileInfo
            Dim di As IO.DirectoryInfo

            Try
                fi = New IO.FileInfo(Pfad)

                If fi.Exists = True Then iret = 1

            Catch ex As Exception
            End Try

            If iret = 3 Then
                'nochmal mit Ordnerabfrage
                Try
                    di = New IO.DirectoryInfo(Pfad)

                    If di.Exists = True Then iret = 2

                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            iret = 0
        End Try

        Return iret

    End Function

    ''' <summary>
    ''' Funktion lädt die Einträge eines Zeitraumes
    ''' </summary>
    ''' <param name="Tabelle">Art der Einträge, die auf die ID eingeschränkt werden</param>
    ''' <param name="ID">ID 1...n</param>
    ''' <param name="von">Beginn des Zeitraumes</param>
    ''' <param name="bis">Ende des Zeitraumes</param>
    ''' <returns>Liste der Einträge</returns>
    Public Function LoadDocumentEntries(ByVal Tabelle As String, ByVal ID As Integer, ByVal von As Date, ByVal bis As Date) As List(Of DocumentEntry)
        '################################################################################
        'Funktion lädt die Einträge eines Zeitraumes
        '
        '    Tabelle: Art der Einträge, die auf die ID eingeschränkt werden
        '    ID:      ID 1...n
        '    von:     Beginn des Zeitraumes
        '    bis:     Ende des Zeitraumes
        '
        'Rückgabe: List(DocumentEntry) mit den Einträgen
        '
        'Stand: 22.02.2018

        Dim Liste As New List(Of DocumentEntry)

        Dim strSQL As String = ""
        Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)

        Try
            Dim LitListGR As New List(Of DocumentEntry)

            strSQL = ResourceStrings.LookupString(585346) & FormatDateTime(von) & ResourceStrings.LookupString(585439) & FormatDateTime(bis) & ResourceStrings.LookupString(585418) & FormatDateTime(von) & ResourceStrings.LookupString(585254) & FormatDateTime(bis) & ResourceStrings.LookupString(585235) & FormatDateTime(von) & ResourceStrings.LookupString(585229) & FormatDateTime(bis) & ResourceStrings.LookupString(550723)
            If Tabelle = ResourceStrings.LookupString(80151) Then strSQL = strSQL & ResourceStrings.LookupString(585338) & CStr(ID)
            strSQL &= ResourceStrings.LookupString(585297)

            DB.HoleDaten(strSQL, True, False)
            For Each ROW As DataRow In DB.Tabelle.Rows
                Dim myD As New DocumentEntry
                myD.Kind = ResourceStrings.LookupString(80151)
                myD.Number = CInt(ROW(ResourceStrings.LookupString(81071)))
                myD.Title = ROW(ResourceStrings.LookupString(53036)).ToString()
                myD.StartDate = CDate(ROW(ResourceStrings.LookupString(81760))).ToShortDateString()
                myD.EndDate = CDate(ROW(ResourceStrings.LookupString(81748))).ToShortDateString()
                LitListGR.Add(myD)
            Next

            For Each Eintrag As DocumentEntry In LitListGR
                strSQL = ResourceStrings.LookupString(585294) & CStr(Eintrag.Number)
                DB.HoleDaten(strSQL, True, False)
                For Each ROW As DataRow In DB.Tabelle.Rows
                    Dim myD As New DocumentEntry
                    myD.Number = Eintrag.Number
                    myD.Title = Eintrag.Title
                    myD.Kind = Eintrag.Kind
                    myD.CategoryId = CInt(ROW(ResourceStrings.LookupString(14053)))
                    myD.ReferenceName = DatabaseMaintenance.FormatPersonName(CInt(ROW(ResourceStrings.LookupString(14053))), True)
                    myD.StartDate = Eintrag.StartDate
                    myD.EndDate = Eintrag.EndDate
                    Liste.Add(myD)
                Next
            Next

            LitListGR.Clear()

            strSQL = ResourceStrings.LookupString(585602) & FormatDateTime(von) & ResourceStrings.LookupString(585685) & FormatDateTime(bis) & ResourceStrings.LookupString(585666) & FormatDateTime(von) & ResourceStrings.LookupString(585520) & FormatDateTime(bis) & ResourceStrings.LookupString(585519) & FormatDateTime(von) & ResourceStrings.LookupString(585499) & FormatDateTime(bis) & ResourceStrings.LookupString(550723)
            If Tabelle = ResourceStrings.LookupString(80083) Then strSQL = strSQL & ResourceStrings.LookupString(585482) & CStr(ID)
            strSQL &= ResourceStrings.LookupString(585297)

            DB.HoleDaten(strSQL, True, False)
            For Each ROW As DataRow In DB.Tabelle.Rows
                Dim myD As New DocumentEntry
                myD.Kind = ResourceStrings.LookupString(80083)
                myD.Number = CInt(ROW(ResourceStrings.LookupString(79908)))
                myD.Title = ROW(ResourceStrings.LookupString(53036)).ToString()
                myD.StartDate = CDate(ROW(ResourceStrings.LookupString(80109))).ToShortDateString()
                If ROW(ResourceStrings.LookupString(80090)).ToString <> "" Then myD.EndDate = CDate(ROW(ResourceStrings.LookupString(80090))).ToShortDateString()

                LitListGR.Add(myD)
            Next

            For Eintrag2Idx As Integer = 0 To 0
            Next

            For Each Eintrag As DocumentEntry In LitListGR
                strSQL = ResourceStrings.LookupString(585574) & CStr(Eintrag.Number)
                DB.HoleDaten(strSQL, True, False)
                For Each ROW As DataRow In DB.Tabelle.Rows
                    Dim myD As New DocumentEntry
                    myD.Number = Eintrag.Number
                    myD.Title = Eintrag.Title
                    myD.Kind = Eintrag.Kind
                    myD.CategoryId = CInt(ROW(ResourceStrings.LookupString(14053)))
                    myD.ReferenceName = DatabaseMaintenance.FormatPersonName(CInt(ROW(ResourceStrings.LookupString(14053))), True)
                    myD.StartDate = Eintrag.StartDate
                    myD.EndDate = Eintrag.EndDate
                    Liste.Add(myD)
                Next
            Next

            LitListGR.Clear()

            strSQL = ResourceStrings.LookupString(585546) & FormatDateTime(von) & ResourceStrings.LookupString(585187) & FormatDateTime(bis)
            strSQL = strSQL & ResourceStrings.LookupString(585172) & CStr(ID) & ResourceStrings.LookupString(22790)

            DB.HoleDaten(strSQL, True, False)
            For Each ROW As DataRow In DB.Tabelle.Rows
                Dim myD As New DocumentEntry
                myD.Number = CInt(ROW(ResourceStrings.LookupString(14062)))
                myD.Title = ROW(ResourceStrings.LookupString(12633)).ToString()
                myD.Kind = ResourceStrings.LookupString(12610)
                If ROW(ResourceStrings.LookupString(41104)).ToString = ResourceStrings.LookupString(29313) Then myD.Kind = ResourceStrings.LookupString(12617)
                myD.CategoryId = CInt(ROW(ResourceStrings.LookupString(14053)))
                myD.ReferenceName = DatabaseMaintenance.FormatPersonName(CInt(ROW(ResourceStrings.LookupString(14053))), True)
                myD.StartDate = CDate(ROW(ResourceStrings.LookupString(74297))).ToShortDateString()
                Liste.Add(myD)
            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try


        Return Liste

    End Function

    ''' <summary>
    ''' Funktion liefert die Einträge für eine ID ab einem Datum als Text
    ''' </summary>
    ''' <param name="DTID">ID, nach der gefiltert wird</param>
    ''' <param name="konfliste">Liste mit Einträgen</param>
    ''' <param name="von">Anfangsdatum des Zeitraumes</param>
    ''' <returns>String mit den Einträgen</returns>
    Public Function BuildEntryListText(ByVal DTID As Integer, ByVal konfliste As List(Of DocumentEntry), ByVal von As Date) As String
        '################################################################################
        'Funktion liefert die Einträge für eine ID ab einem Datum als Text
        '
        '    DTID:       ID, nach der gefiltert wird
        '    konfliste:  Liste mit Einträgen
        '    von:        Anfangsdatum des Zeitraumes
        '
        'Rückgabe: String mit den Einträgen
        '
        'Stand: 22.02.2018
        Dim strReturn As String = ""
        Try
            Dim tas As New DocumentEntry

            For Each tas In konfliste
                If tas.CategoryId = DTID Then
                    If strReturn = "" Then
                        strReturn = DatabaseMaintenance.FormatPersonName(DTID, True) & ResourceStrings.LookupString(585158) & CStr(von) & ResourceStrings.LookupString(585163)
                    End If
                    strReturn = strReturn & ResourceStrings.LookupString(584999) & tas.Kind & ResourceStrings.LookupString(203170) & tas.Title & ResourceStrings.LookupString(29612)
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


        Return strReturn
    End Function

    ''' <summary>
    ''' Funktion liefert die Einträge für eine ID zwischen zwei Daten als Text
    ''' </summary>
    ''' <param name="DTID">ID, nach der gefiltert wird</param>
    ''' <param name="konfliste">Liste mit Einträgen</param>
    ''' <param name="von">Anfangsdatum des Zeitraumes</param>
    ''' <param name="bis">Enddatum des Zeitraumes</param>
    ''' <returns>String mit den Einträgen innerhalb des Zeitraumes</returns>
    Public Function BuildEntryListWithPeriod(ByVal DTID As Integer, ByVal konfliste As List(Of DocumentEntry), ByVal von As Date, ByVal bis As Date) As String
        '################################################################################
        'Funktion liefert die Einträge für eine ID zwischen zwei Daten als Text
        '
        '    DTID:        ID, nach der gefiltert wird
        '    konfliste:   Liste mit Einträgen
        '    von:         Anfangsdatum des Zeitraumes
        '    bis:         Enddatum des Zeitraumes
        '
        'Rückgabe: String mit den Einträgen innerhalb des Zeitraumes
        '
        'Stand: 22.02.2018
        Dim strReturn As String = ""
        Try
            Dim tas As New DocumentEntry

            For Each tas In konfliste
                If tas.CategoryId = DTID Then
                    If strReturn = "" Then
                        strReturn = DatabaseMaintenance.FormatPersonName(DTID, True) & ResourceStrings.LookupString(491724) & CStr(von) & ResourceStrings.LookupString(491559) & CStr(bis) & ResourceStrings.LookupString(585163)
                    End If
                    strReturn = strReturn & ResourceStrings.LookupString(584999) & tas.Kind & ResourceStrings.LookupString(203170) & tas.Title & ResourceStrings.LookupString(29612)
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


        Return strReturn
    End Function


    ''' <summary>
    ''' Funktion liefert die Einträge für eine ID ohne Wiederholungen als Text
    ''' </summary>
    ''' <param name="DTID">ID, nach der gefiltert wird</param>
    ''' <param name="konfliste">Liste mit Einträgen</param>
    ''' <param name="von">Anfangsdatum des Zeitraumes</param>
    ''' <param name="bis">Enddatum des Zeitraumes</param>
    ''' <returns>String mit den Einträgen</returns>
    Public Function BuildUniqueEntryText(ByVal DTID As Integer, ByVal konfliste As List(Of DocumentEntry), ByVal von As Date, ByVal bis As Date) As String
        '################################################################################
        'Funktion liefert die Einträge für eine ID ohne Wiederholungen als Text
        '
        '    DTID:        ID, nach der gefiltert wird
        '    konfliste:   Liste mit Einträgen
        '    von:         Anfangsdatum des Zeitraumes
        '    bis:         Enddatum des Zeitraumes
        '
        'Rückgabe: String mit den Einträgen
        '
        'Stand: 22.02.2018
        Dim strReturn As String = ""
        Try
            Dim tas As New DocumentEntry

            For Each tas In konfliste
                If tas.CategoryId = DTID Then
                    If strReturn = "" Then
                        strReturn = DatabaseMaintenance.FormatPersonName(DTID, True) & ResourceStrings.LookupString(584996)
                    End If
                    If Not strReturn.Contains(tas.Title) Then
                        strReturn = strReturn & ResourceStrings.LookupString(584999) & tas.Kind & ResourceStrings.LookupString(203170) & tas.Title & ResourceStrings.LookupString(29612)
                    End If

                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


        Return strReturn
    End Function

    ''' <summary>
    ''' Funktion prüft Konflikte der übergebenen ID-Liste
    ''' </summary>
    ''' <param name="Liste">IDs durch Trennzeichen getrennt</param>
    ''' <param name="konfliste">Liste mit Einträgen</param>
    ''' <param name="von">Anfangsdatum des Zeitraumes</param>
    ''' <param name="bis">Enddatum des Zeitraumes</param>
    ''' <returns>angepasste Liste</returns>
    Public Function ResolveMatchingIds(ByVal Liste As String, ByVal konfliste As List(Of DocumentEntry), ByVal von As Date, ByVal bis As Date) As String
        '################################################################################
        'Funktion prüft Konflikte der übergebenen ID-Liste
        '
        'Rückgabe: String

        Dim strReturn As String = ""
        Dim MSG As String = ""
        Dim Lall As String = ""
        Try
            Dim Liste1() As String = Liste.Split(CChar("|"))

            If konfliste IsNot Nothing AndAlso konfliste.Count > 0 Then

                For i As Integer = 0 To Liste1.Count - 1

                    Lall = ""

                    For Each K As DocumentEntry In konfliste
                        Dim Konflikt As String = ""

                        'Prüfen ob Konflikt bei vorgegebener Auswahl
                        Konflikt = BuildUniqueEntryText(CInt(Liste1(i)), konfliste, von, bis)

                        If Konflikt <> "" Then
                            Lall &= Konflikt & ResourceStrings.LookupString(29612)

                            Exit For
                        End If

                    Next

                    'Bei Konflikten werden nur noch verfügbare angeboten
                    If Lall = "" Then strReturn &= Liste1(i) & ResourceStrings.LookupString(58150)

                    MSG &= Lall

                Next


                If strReturn <> "" Then
                    strReturn = strReturn.Substring(0, strReturn.Length - 1)
                End If

                If MSG <> "" Then
                    MSG = ResourceStrings.LookupString(584986) & CStr(von) & ResourceStrings.LookupString(491559) & CStr(bis) & ResourceStrings.LookupString(585033) & MSG & ResourceStrings.LookupString(578211)
                    If MsgBox(MSG, vbYesNo, ResourceStrings.LookupString(163474)) = MsgBoxResult.Yes Then
                        strReturn = Liste
                    End If
                End If
            Else
                strReturn = Liste
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return strReturn

    End Function


    Public Function ParseSelectedIds(ByVal konfliste As List(Of DocumentEntry), ByVal IDs As List(Of Integer), ByVal von As Date, ByVal bis As Date) As List(Of Integer)
        '################################################################################
        'Funktion prüft Konflikte der übergebenen ID-Liste
        '
        'Rückgabe: Liste mit den IDs, die nach der Prüfung übrig bleiben

        Dim Listr As New List(Of Integer)

        Try
            Dim DIDS As String = "" 'Liste der zu prüfenden IDs als String

            If IDs.Count <> 0 Then

                For Each I As Integer In IDs
                    DIDS = DIDS & I.ToString & ResourceStrings.LookupString(58150)
                Next

                DIDS = DIDS.Substring(0, DIDS.Length - 1)

                DIDS = ResolveMatchingIds(DIDS, konfliste, von, bis)

                Dim Liste2() As String = DIDS.Split(CChar("|"))

                For Each ii As String In Liste2
                    If ii <> "" Then Listr.Add(CInt(ii))
                Next
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


        Return Listr

    End Function

    ''' <summary>
    ''' Liefert den Standardwert 0
    ''' </summary>
    ''' <returns>0</returns>
    Public Function GetDefaultValue() As Integer
        '################################################################################
        'Liefert den Standardwert 0
        '
        ' Stand: 20.03.2019
        '################################################################################

        Return 0

    End Function

    Public Class DocumentEntry
        Public Kind As String
        Public Number As Integer
        Public Title As String
        Public StartDate As String
        Public EndDate As String
        Public CategoryId As Integer
        Public ReferenceName As String
    End Class

    Public Structure PageRecord
        Public Id As Integer
        Public Caption As String
        Public Width As Integer
        Public Height As Integer
    End Structure

    Public Structure GridCell
        Public Row As Integer
        Public Column As Integer
        Public Page As Integer
    End Structure

End Module
