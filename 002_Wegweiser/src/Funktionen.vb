' Shared helper routines: building date and time literals for Access SQL, trimming seconds from
' time text, splitting paths and file names, Base64 conversion and checking, cutting field values
' to column lengths, and measuring text width. Image handling runs as one chain. getLogo reads
' Base64 text from the Logo table and decodes it with Convert_StringToByteArray_Base64. It then
' turns the bytes into an Image and, when asked, rescales it through AutoSizeImage. Several
' helpers catch their own exceptions and return Nothing, an empty string, 0 or an empty array
' instead of throwing.
Imports System.Runtime.CompilerServices
Imports System.Drawing.Drawing2D
Imports System.Drawing

Module Funktionen

    ''' <summary>
    ''' Groups a version number (major, minor, build) with a version date kept as text.
    ''' </summary>
    Public Structure strucWADInfo
        Dim intMajor As Integer
        Dim Versionsdatum As String
        Dim intMinor As Integer
        Dim intBuild As Integer
    End Structure


    ''' <summary>
    ''' Only shows a message box naming the search text; no search is carried out.
    ''' </summary>
    Public Sub SearchFor(ByVal Text As String)
        MsgBox("In der Hilfe nach """ & Text & """ suchen...")
    End Sub

    ''' <summary>
    ''' Builds a date literal in the #month/day/year# form used in Access SQL, independent of the
    ''' current culture; month and day are not zero-padded and any time part is dropped.
    ''' </summary>
    Public Function wandleDatInStrFuerAccess(ByVal einDatum As Date) As String

        Dim datString As String

        datString = "#"
        datString = datString & einDatum.Month.ToString & "/"
        datString = datString & einDatum.Day.ToString & "/"
        datString = datString & einDatum.Year.ToString & "#"

        wandleDatInStrFuerAccess = datString


    End Function

    ''' <summary>
    ''' Builds the same literal as wandleDatInStrFuerAccess and adds a 24-hour time, padding hour,
    ''' minute and second to two digits each, so 9:05:07 in the afternoon becomes "21:05:07" before
    ''' the closing #.
    ''' </summary>
    Public Function wandleDatInStrFuerAccessMitZeit(ByVal einDatum As Date) As String

        Dim datString As String

        datString = "#"
        datString = datString & einDatum.Month.ToString & "/"
        datString = datString & einDatum.Day.ToString & "/"
        datString = datString & einDatum.Year.ToString & " "

        ' A one-digit value gets a leading zero so the time always has the hh:mm:ss shape.
        If einDatum.Hour.ToString.Length = 1 Then
            datString = datString & "0" & einDatum.Hour.ToString
        Else
            datString = datString & einDatum.Hour.ToString
        End If

        If einDatum.Minute.ToString.Length = 1 Then
            datString = datString & ":0" & einDatum.Minute.ToString
        Else
            datString = datString & ":" & einDatum.Minute.ToString
        End If

        If einDatum.Second.ToString.Length = 1 Then
            datString = datString & ":0" & einDatum.Second.ToString & "#"
        Else
            datString = datString & ":" & einDatum.Second.ToString & "#"
        End If

        wandleDatInStrFuerAccessMitZeit = datString


    End Function

    ''' <summary>
    ''' Cuts the seconds off a time text by splitting on colons: "12:30:45" gives three parts, the
    ''' last is dropped and "12:30" is rejoined. Any text with fewer or more than two colons comes
    ''' back unchanged.
    ''' </summary>
    Public Function entferneSekunden(ByVal datum As String) As String

        Dim tempSplit() As String

        tempSplit = Split(datum, ":")
        If UBound(tempSplit) = 2 Then
            ' Shrinking the array to two elements keeps hours and minutes and discards the seconds
            ' part.
            ReDim Preserve tempSplit(1)
            entferneSekunden = Join(tempSplit, ":")
        Else
            entferneSekunden = datum
        End If

    End Function
    ''' <summary>
    ''' Scales an image into a box of maxWidth by maxHeight, keeps its aspect ratio and always
    ''' returns a new Bitmap, leaving the source for the caller to dispose. Images that already fit
    ''' are only copied, unless bStretch is set, which also enlarges small images up to the box.
    ''' </summary>
    Public Function AutoSizeImage(ByVal oBitmap As Image, _
                                    ByVal maxWidth As Integer, _
                                    ByVal maxHeight As Integer, _
                                    Optional ByVal bStretch As Boolean = False) As Image

        If oBitmap Is Nothing Then
            Return Nothing
        End If

        Dim newWidth As Integer
        Dim newHeight As Integer
        Dim ratioTarget As Double = maxWidth / maxHeight

        newWidth = oBitmap.Width
        newHeight = oBitmap.Height

        Dim ratioImage As Double = newWidth / newHeight

        If newWidth > maxWidth Or newHeight > maxHeight Or bStretch Then 'resize needed
            ' Comparing the aspect ratios decides which side limits. Example: 800x600 into 400x400
            ' gives ratioImage 1.33, above ratioTarget 1.0, so width becomes 400 and height 600 /
            ' (800 / 400) = 300. A 300x600 image instead gets height 400 and width 200.
            If ratioImage <= ratioTarget Then
                ' Assigning the Double result to an Integer rounds it to the nearest whole pixel.
                newWidth = newWidth / (newHeight / maxHeight)
                newHeight = maxHeight
            Else
                newHeight = newHeight / (newWidth / maxWidth)
                newWidth = maxWidth
            End If
        End If

        Dim newImage As New Bitmap(newWidth, newHeight)
        ' Drawing into the full target rectangle with high-quality bicubic interpolation produces
        ' the scaled copy.
        Using g As Graphics = Graphics.FromImage(newImage)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(oBitmap, New Rectangle(0, 0, newWidth, newHeight))
        End Using

        Return newImage
    End Function
    ''' <summary>
    ''' holt das Wegweiserlogo und gibt es als Image-Objekt zurück
    ''' </summary>
    ''' <param name="hgt">gewünschte Höhe</param>
    ''' <param name="wdt">gewünschte Breite</param>
    ''' <param name="setSize">bei fAlse wird das Ursprungsbild zurückgegeben</param>
    ''' <returns>Image incl. Fehlern</returns>
    Public Function getLogo(ByVal hgt As Integer, ByVal wdt As Integer, Optional ByVal setSize As Boolean = True) As System.Drawing.Image

        ' The logo is stored as Base64 text in the UntLogoMemo column, and only the first row of
        ' the Logo table is read.
        Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim imgBytes As Byte() = Nothing
        Dim r As DataRow
        Dim ex As Exception
        Dim img As Image
        Dim checkFieldLength As Boolean

        ' checkFieldLength turns True only once the Base64 text has been decoded. A missing row, a
        ' null field or invalid Base64 therefore all end in returning Nothing, without an error
        ' report.
        checkFieldLength = False

        img = Nothing
        Try
            DB.HoleDaten("Select * from Logo", True, False)
            r = DB.Tabelle.Rows(0)
            If Not r("UntLogoMemo") Is DBNull.Value Then
                Try
                    imgBytes = Convert_StringToByteArray_Base64(r("UntLogoMemo").ToString)
                    checkFieldLength = True
                Catch ex
                    checkFieldLength = False
                End Try
            End If
        Catch ex
            checkFieldLength = False
        End Try


        If Not checkFieldLength Then
            Return Nothing
        End If


        Try
            Dim imgConverter As New ImageConverter
            ' ImageConverter builds the Image from the raw bytes. Errors from here on are reported
            ' through the error routine and yield Nothing.
            img = imgConverter.ConvertFrom(imgBytes)
            imgConverter = Nothing

            If setSize Then
                Dim imgOrig As Image = img
                ' AutoSizeImage takes width before height, so the arguments are swapped here on
                ' purpose. Stretch is on, so the logo fills the requested box as far as its aspect
                ' ratio allows. The decoded original is disposed because the scaled result is a
                ' separate bitmap.
                img = AutoSizeImage(img, wdt, hgt, True)
                If imgOrig IsNot Nothing Then imgOrig.Dispose()
            End If

        Catch ex
            img = Nothing
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try


        Return img

    End Function

    ''' <summary>
    ''' Konvertiert einen Base64-String in ein Byte-Array
    ''' </summary>
    ''' <param name="str">zu konvertierender String</param>
    ''' <returns>konvertiertes Byte-Array</returns>
    Public Function Convert_StringToByteArray_Base64(ByRef str As String) As Byte()

        Dim strBytes As Byte()

        ' Convert.FromBase64String throws a FormatException for text that is not valid Base64;
        ' getLogo catches this in its inner Try.
        strBytes = Convert.FromBase64String(str)

        Return strBytes

    End Function


    ''' <summary>
    ''' Konvertiert ein Byte-Array in einen Base64-String
    ''' </summary>
    ''' <param name="Barr">zu konvertierendes Byte-Array</param>
    ''' <returns>konvertierter String</returns>
    Public Function Convert_ByteArrayToString_Base64(ByRef Barr() As Byte) As String

        Dim str As String

        str = Convert.ToBase64String(Barr)
        Return str

    End Function

    ''' <summary>
    ''' Returns the directory part including the trailing backslash, so "C:\Daten\x.mdb" gives
    ''' "C:\Daten\". Text without a backslash is returned as is, and a Nothing argument is reported
    ''' and yields an empty string.
    ''' </summary>
    Public Function pfcPfadOhneDatei(ByVal PfadMitDatei As String) As String

        Dim tempLastPartPos As Integer

        Try
            tempLastPartPos = PfadMitDatei.LastIndexOf("\")

            If tempLastPartPos <> -1 Then
                pfcPfadOhneDatei = PfadMitDatei.Substring(0, tempLastPartPos + 1)
            Else
                pfcPfadOhneDatei = PfadMitDatei
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            pfcPfadOhneDatei = ""
        End Try


    End Function

    ''' <summary>
    ''' Returns the part after the last backslash. With mitExt the whole file name is kept. Without
    ''' it the last four characters, such as a dot and a three-letter extension, are cut off, so
    ''' "C:\Daten\x.mdb" gives "x". Text without a backslash is returned unchanged, extension
    ''' included.
    ''' </summary>
    Public Function pfcDateiOhnePfad(ByVal PfadMitDatei As String, Optional ByVal mitExt As Boolean = False) As String

        Dim tempLastPartPos As Integer

        Try
            tempLastPartPos = PfadMitDatei.LastIndexOf("\")

            If tempLastPartPos <> -1 Then
                If mitExt Then
                    pfcDateiOhnePfad = PfadMitDatei.Substring(tempLastPartPos + 1, Len(PfadMitDatei) - (tempLastPartPos + 1))
                Else
                    ' Length minus (position + 5) leaves out the separator and the four trailing
                    ' characters. A name shorter than four characters gives a negative length,
                    ' which throws and ends in an empty result.
                    pfcDateiOhnePfad = PfadMitDatei.Substring(tempLastPartPos + 1, Len(PfadMitDatei) - (tempLastPartPos + 5))
                End If
            Else
                pfcDateiOhnePfad = PfadMitDatei
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            pfcDateiOhnePfad = ""
        End Try


    End Function


    ''' <summary>
    ''' Shows the demo-version notice and returns True once the user has closed it; the result stays
    ''' False only if showing the message fails.
    ''' </summary>
    Public Function pfcChkTstVrs() As Boolean
        Try
            pfcChkTstVrs = False
            MsgBox("Sehr geehrte Anwenderin, sehr geehrter Anwender, " & vbNewLine & vbNewLine & _
                    "Wir freuen uns, Ihnen mit der Demoversion alle Funktionen " & vbNewLine & _
                    "des GaldeTro-Wegweisers zum Testen zur Verfügung stellen zu können." & vbNewLine & vbNewLine & _
                    "ACHTUNG: Das Speichern von Änderungen, das Laden anderer Datenbanken" & vbNewLine & _
                    "und das Einspielen von Servicepacks ist in der Demoversion deaktiviert." & vbNewLine & vbNewLine & _
                    "Bei Interesse an einer nicht eingeschränkten Vollversion wenden Sie sich bitte direkt an die Beispiel-Medien AG. " & vbNewLine & vbNewLine & _
                    "http://shop.example/demo" & vbNewLine & _
                    "oder" & vbNewLine & _
                    "vertrieb@shop.example" & vbNewLine & vbNewLine & _
                    "Nähere Informationen finden Sie im Handbuch unter dem Stichwort 'Demoversion'")

            pfcChkTstVrs = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    ''' <summary>
    ''' prüft, ob der übergebene String ein gültiger Base64-Code ist
    ''' </summary>
    ''' <param name="stringToCheck">zu prüfender String</param>
    ''' <returns>bool</returns>
    ''' <remarks>siehe Base64 Wikipedia</remarks>
    Public Function isValidBase64Code(ByVal stringToCheck As String) As Boolean
        Dim curPos As Integer
        Dim curVal As Integer

        For curPos = 1 To stringToCheck.Length
            curVal = Asc(Mid(stringToCheck, curPos, 1))

            Select Case curVal
                Case 43, 47 To 57
                Case 61
                Case 65 To 90
                Case 97 To 122
                Case Else
                    Return False
            End Select
        Next

        Return True
    End Function

    ''' <summary>
    ''' Maps each character to one byte using its Asc code, so "AB" becomes {65, 66}. An empty
    ''' string sets the upper bound to -1, which yields an empty array.
    ''' </summary>
    Public Function Convert_StringToByteArray(ByVal stringToConvert As String) As Byte()

        Dim tempBytes() As Byte
        Dim i As Integer

        ReDim tempBytes(Len(stringToConvert) - 1)

        For i = 0 To Len(stringToConvert) - 1
            tempBytes(i) = Asc(Mid(stringToConvert, i + 1, 1))
        Next

        Convert_StringToByteArray = tempBytes

    End Function
    ''' <summary>
    ''' Prüft die Länge von DB-Tabellenfeldinhalten
    ''' </summary>
    ''' <param name="lengths">Int-Array mit Längen</param>
    ''' <param name="values">Array der zu prüfenden Strings</param>
    ''' <returns>die auf die Längen gekürzten Strings, bei Fehler ein leeres Array</returns>
    Public Function checkDataFieldLengths(ByVal lengths() As Integer, ByVal values() As String, ByRef exCheck As Exception) As String()

        Dim i As Integer
        Dim ex As Exception

        Try
            exCheck = Nothing

            ' The loop runs over values, so lengths needs at least as many entries. Otherwise the
            ' index error is caught and handed back in exCheck, and an empty array is returned,
            ' with earlier entries already truncated.
            For i = 0 To values.Count - 1
                If lengths(i) > 0 AndAlso Len(values(i)) > lengths(i) Then
                    values(i) = values(i).Substring(0, lengths(i))
                End If
            Next

            Return values

        Catch ex
            exCheck = ex
            Return New String() {}
        End Try

    End Function


    ''' <summary>
    ''' Measures the pixel width of text on the main form's graphics surface. The font is always
    ''' italic, with bold added when bFett is set. The float width is rounded by CInt, and any
    ''' failure is reported and leaves the result at 0.
    ''' </summary>
    Public Function TextBreite(ByVal strText As String, _
                             ByVal iGroesse As Integer, _
                           ByVal StrFontName As String, _
                                 ByVal bFett As Boolean) As Integer
        Try
            ' Assigning Nothing to an Integer result sets it to 0, which callers get if measuring
            ' fails.
            TextBreite = Nothing
            Using grfx As Graphics = frmMain.CreateGraphics
            Dim size As SizeF
            Dim fntStyle As FontStyle
            If bFett = True Then
                fntStyle = FontStyle.Bold Or FontStyle.Italic
            Else
                fntStyle = FontStyle.Italic
            End If
            Using fntImpact As New Font(StrFontName, iGroesse, fntStyle)
            With grfx
                .TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                size = .MeasureString(strText, fntImpact)
            End With
            TextBreite = CInt(size.Width)
            End Using
            End Using
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function

End Module
