' Opens the ListLabel designer on given data or none, and prints or designs a report from a
' template file. The three Design methods register the caller's variable names with empty values
' plus a fixed set of layout variables, call Design and dispose the instance. SchreibeBericht
' creates a fresh Ll1 per call, copies the caller's Hashtable into report variables, scales up to
' two logos into a centimetre box with Bildberechnen, then prints or designs. During that call
' report_DefinePrintOptions reads strRepDef, strExportPfad and strPDFDocPath, and
' didHPageNumberingHandler records the page count returned through the ByRef Seitenzahl.
Imports System.Data
Imports combit.Reporting
Imports System.Drawing
Imports System.IO
Imports System.Globalization
Imports System.Windows.Forms

Public Class clsBerichteKreieren
    ''' <summary>
    ''' WithEvents lets the Handles clause of didHPageNumberingHandler follow whichever instance is
    ''' assigned here, including the new one each SchreibeBericht call creates.
    ''' </summary>
    Private WithEvents Ll1 As ListLabel
    ''' <summary>
    ''' Built by SchreibeBericht from the last editor's value and passed to the export options in
    ''' report_DefinePrintOptions.
    ''' </summary>
    Private strPDFDocPath As String
    ''' <summary>
    ''' The constructor's value is replaced in SchreibeBericht before printing;
    ''' report_DefinePrintOptions falls back to a fixed value only if it is empty.
    ''' </summary>
    Private strRepDef As String
    Private strExportPfad As String
    Private MaxHoehe As Integer = 15000
    Private MaxBreite As Integer = 12000
    Private AMSMaxHoehe As Integer = 8500
    Private AMSMaxBreite As Integer = 26000
    Private RMaxHoehe As Integer = 15000
    Private RMaxBreite As Integer = 8000
    Private RAMSMaxHoehe As Integer = 28000
    ''' <summary>
    ''' Shared between SchreibeBericht and its DrawPage handler, so it holds the count of the latest
    ''' run on this instance.
    ''' </summary>
    Private didHPages As Integer = 0
    Private LogoAbstandX As Double = 2
    Private MaxHoeheCM As Double = 0
    Private MaxBreiteCM As Double = 0
    Private AMSMaxHoeheCM As Double = 0
    Private AMSMaxBreiteCM As Double = 0

    Sub New(RepDef As String, DocPath As String)
        strRepDef = RepDef
        strExportPfad = DocPath
    End Sub
    Public Sub DesignMitGrid(ByVal dgvGegebenesGrid As DataGridView, ByVal strTabName As String,
                             ByVal strVariablen As List(Of String),
                             ByVal strMisc As String)
    End Sub
    ''' <summary>
    ''' Wraps the given tables in a new DataSet as data source and opens the designer; any exception
    ''' ends in a message box, not in the caller.
    ''' </summary>
    Public Sub DesignMitTable(ByVal tabellen As List(Of DataTable),
                             ByVal strVariablen As List(Of String),
                             ByVal strMisc As String)
        Dim Menge As DataSet
        Dim Report As ListLabel = New ListLabel
        Try
            Menge = New DataSet
            If tabellen IsNot Nothing Then
                ' A table already in another DataSet makes Add throw, which lands in the Catch; a
                ' Nothing list gives an empty DataSet.
                For Each dt As DataTable In tabellen
                    Menge.Tables.Add(dt)
                Next
            End If
            Report.DataSource = Menge
            For i As Integer = 0 To strVariablen.Count - 1
                Dim strCol As String = strVariablen(i)
                Report.Variables.Add(strVariablen(i), "")
            Next
            ' The same keys SchreibeBericht fills, apart from u.me(16105), get placeholders here,
            ' numbers as 0 and text as empty, so they exist while designing.
            Report.Variables.Add(u.me(16146), 0)
            Report.Variables.Add(u.me(16153), 0)
            Report.Variables.Add(u.me(16246), 0)
            Report.Variables.Add(u.me(16198), 0)
            Report.Variables.Add(u.me(16222), 0)
            Report.Variables.Add(u.me(16042), 0)
            Report.Variables.Add(u.me(16057), 0)
            Report.Variables.Add(u.me(16028), "")
            Report.Variables.Add(u.me(16101), "")
            Report.Variables.Add(u.me(16105), "")
            Report.Variables.Add(u.me(16127), "")
            Report.Variables.Add(u.me(16069), "")
            Report.Variables.Add(u.me(16072), strMisc & u.me(16085))

            Report.Design()
            Report.Dispose()
            ' The tables are released so they can join another DataSet, also if designing
            ' throws.
            Menge.Tables.Clear()
        Catch ex As Exception
            MsgBox(u.me(16083) & ex.Message)
            Report.Dispose()
            If Menge IsNot Nothing Then Menge.Tables.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as DesignMitTable on the caller's DataSet; its tables are removed after a
    ''' successful design and kept if an exception occurs.
    ''' </summary>
    Public Sub DesignMitDataset(ByVal Menge As DataSet,
                             ByVal strVariablen As List(Of String),
                             ByVal strMisc As String)
        Dim Report As ListLabel = New ListLabel
        Try
            Report.DataSource = Menge
            For i As Integer = 0 To strVariablen.Count - 1
                Dim strCol As String = strVariablen(i)
                Report.Variables.Add(strVariablen(i), "")
            Next
            Report.Variables.Add(u.me(16146), 0)
            Report.Variables.Add(u.me(16153), 0)
            Report.Variables.Add(u.me(16246), 0)
            Report.Variables.Add(u.me(16198), 0)
            Report.Variables.Add(u.me(16222), 0)
            Report.Variables.Add(u.me(16042), 0)
            Report.Variables.Add(u.me(16057), 0)
            Report.Variables.Add(u.me(16028), "")
            Report.Variables.Add(u.me(16101), "")
            Report.Variables.Add(u.me(16105), "")
            Report.Variables.Add(u.me(16127), "")
            Report.Variables.Add(u.me(16069), "")
            Report.Variables.Add(u.me(16072), strMisc & u.me(16085))

            Report.Design()
            Report.Dispose()
            Menge.Tables.Clear()
        Catch ex As Exception
            MsgBox(u.me(16083) & ex.Message)
            Report.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the two methods above it has no data source, no variable for u.me(16101), and strMisc
    ''' is used without u.me(16085) appended.
    ''' </summary>
    Public Sub DesignOhneTable(ByVal strVariablen As List(Of String),
                             ByVal strMisc As String)
        Dim Report As ListLabel = New ListLabel
        Try

            Report.DataSource = Nothing
            For i As Integer = 0 To strVariablen.Count - 1
                Report.Variables.Add(strVariablen(i), "")
            Next
            Report.Variables.Add(u.me(16146), 0)
            Report.Variables.Add(u.me(16153), 0)
            Report.Variables.Add(u.me(16246), 0)
            Report.Variables.Add(u.me(16198), 0)
            Report.Variables.Add(u.me(16222), 0)
            Report.Variables.Add(u.me(16042), 0)
            Report.Variables.Add(u.me(16057), 0)
            Report.Variables.Add(u.me(16028), "")
            Report.Variables.Add(u.me(16105), "")
            Report.Variables.Add(u.me(16127), "")
            Report.Variables.Add(u.me(16069), "")
            Report.Variables.Add(u.me(16072), strMisc)
            Report.Design()
            Report.Dispose()
        Catch ex As Exception
            MsgBox(u.me(16083) & ex.Message)
            Report.Dispose()
        End Try
    End Sub
    Private Function vergleiche(ByVal d1 As Double, d2 As Double) As Double
        Return Math.Abs(d1 - d2)
    End Function

    ' Das Bild wird berechnet und die Variablen dafür gesetzt
    Private Sub Bildberechnen(ByRef Breite As Double, ByRef Höhe As Double, ByVal maxBreite As Double, ByVal maxHöhe As Double)
        ' Breite and Höhe are changed in place. If both are under their limits, the side nearer
        ' its limit is set to that limit. Otherwise the side further from its limit is. Example:
        ' 10 x 5 in a 20 x 30 box: width is nearer, so Breite = 20 and Höhe = 5 / 10 * 20 = 10.
        If Breite < maxBreite AndAlso Höhe < maxHöhe Then
            'Skalierung höchste Übereinstimmung zur Box
            If vergleiche(Breite, maxBreite) < vergleiche(Höhe, maxHöhe) Then
                ' A zero Breite or Höhe makes these Double divisions give Infinity or NaN instead
                ' of throwing.
                Höhe = Höhe / Breite * maxBreite
                Breite = maxBreite
            Else
                ' When both distances are equal this else branch runs, so height is the side
                ' fitted, in the outer else as well.
                Breite = Breite / Höhe * maxHöhe
                Höhe = maxHöhe
            End If
        Else
            'Skalierung höchste Übereinstimmung zur Box
            If vergleiche(Breite, maxBreite) > vergleiche(Höhe, maxHöhe) Then
                ' Example: 40 x 35 in a 20 x 30 box differs by 20 in width and 5 in height, so
                ' Breite = 20 and Höhe = 35 / 40 * 20 = 17.5.
                Höhe = Höhe / Breite * maxBreite
                Breite = maxBreite
            Else
                Breite = Breite / Höhe * maxHöhe
                Höhe = maxHöhe
            End If

        End If
    End Sub
    ''' <summary>
    ''' Errors inside the Try are handled, not rethrown; on an exception or a missing template
    ''' Seitenzahl keeps the value passed in.
    ''' </summary>
    Public Sub SchreibeBericht(ByVal daten As DataSet,
                               ByVal strBericht As String,
                               ByVal strVarWerte As Hashtable,
                               ByVal StrMisc As String,
                               ByVal StrLlPfad As String,
                               ByVal Neudatenbank As DatenbankVerbindung,
                               ByVal Bild As Byte(),
                               Optional ByVal bHoch As Boolean = True,
                               Optional ByVal LetzterBearbeiter As String = "",
                               Optional ByVal AMSIstscharf As Boolean = False,
                               Optional ByVal AMSLogo As String = "",
                               Optional ByVal NameErfasser As String = "",
                               Optional ByRef Seitenzahl As Integer = 0,
                               Optional ByVal isDebug As Boolean = False)

        Dim strBerichtNeu As String = strBericht
        ' The isDebug argument is replaced by LLDebugModeOn, so that setting alone decides between
        ' Design and Print further down.
        Dim isDebugMode As Boolean = LLDebugModeOn
        isDebug = isDebugMode
        Dim strLetzterBearbeiter As String = ""
        didHPages = 0
        ' A new instance per call, disposed in the Finally; AddHandler below therefore never
        ' attaches twice to the same object.
        Ll1 = New ListLabel
        Ll1.LicensingInfo = u.me(15915)

        'Zweispaltigen Endbericht bauen: Wenn bHoch True, dann Hochformat
        If bHoch Then
            MaxHoeheCM = 31.5 'Zentimeter statt "twips" (Höhe)
            MaxBreiteCM = 20.175 'Zentimeter statt "twips"(Breite)
            AMSMaxHoeheCM = 31.5
            AMSMaxBreiteCM = 20.175
        Else
            MaxHoeheCM = 31.5 'Zentimeter statt "twips" (Höhe)
            MaxBreiteCM = 20.175 'Zentimeter statt "twips"(Breite)
            AMSMaxHoeheCM = 31.5
            AMSMaxBreiteCM = 20.175
        End If
        Ll1.Variables(u.me(16153)) = MaxHoeheCM
        Ll1.Variables(u.me(16246)) = MaxBreiteCM
        Ll1.Variables(u.me(16222)) = AMSMaxHoeheCM
        Ll1.Variables(u.me(16042)) = AMSMaxBreiteCM


        Try


            'Map mit Inhalt füllen
            Ll1.DataSource = daten


            ' These Adds change the caller's Hashtable; if either key is already present, for
            ' example when the same table is passed twice, Add throws and the Catch reports it.
            strVarWerte.Add(u.me(15925), My.Application.Info.Version.Major)
            strVarWerte.Add(u.me(16069), Seitenzahl)

            ' Every entry becomes a string variable, so a Nothing value throws here; the entry
            ' matching u.me(15933) also supplies the name used for strPDFDocPath.
            For Each ce As DictionaryEntry In strVarWerte
                If String.Equals(ce.Key.ToString, u.me(15933)) Then
                    strLetzterBearbeiter = ce.Value.ToString
                End If
                Ll1.Variables(ce.Key.ToString) = ce.Value.ToString
            Next
            ' Upper-cased DBType decides whether the connection's DataSource or its Database fills
            ' the same variable.
            If String.Equals(Neudatenbank.DBType.ToUpper, u.me(15879)) Then
                Ll1.Variables(u.me(16127)) = Neudatenbank.Verbindung.DataSource
            Else
                Ll1.Variables(u.me(16127)) = Neudatenbank.Verbindung.Database
            End If

            strPDFDocPath = u.me(15875) & strLetzterBearbeiter
            Ll1.Variables(u.me(15880)) = NameErfasser
            Ll1.Variables(u.me(16072)) = StrMisc & u.me(16085)

            'Bild behandeln
            Dim BildVorhanden As Boolean = False
            Dim strPic As String = ""
            ' Given image bytes are written to a file at StrMisc plus a fixed suffix, overwriting
            ' any earlier one, and that path becomes the logo variable.
            If Not Bild Is Nothing Then
                strPic = StrMisc & u.me(15903)
                File.WriteAllBytes(strPic, Bild)
                Ll1.Variables(u.me(16028)) = strPic
                BildVorhanden = True
            Else
                ' After AMSLogo is cleared the path survives in the variable, which the AMS branch
                ' below reads back.
                If Not AMSLogo Is Nothing AndAlso AMSLogo.Length > 0 Then
                    Ll1.Variables(u.me(16028)) = AMSLogo
                    AMSLogo = ""
                Else
                    Ll1.Variables(u.me(16028)) = ""
                End If

            End If
            If BildVorhanden Then
                Dim BildBreite As Double
                Dim BildHöhe As Double
                Using ImageToDisplay As FileStream = New FileStream(strPic, FileMode.Open), InputImage As Bitmap = New Bitmap(ImageToDisplay)
                    BildBreite = Convert.ToDouble(InputImage.Width, CultureInfo.InvariantCulture)
                    BildHöhe = Convert.ToDouble(InputImage.Height, CultureInfo.InvariantCulture)
                End Using
                Bildberechnen(BildBreite, BildHöhe, MaxBreiteCM, MaxHoeheCM)

                ' Example: a 300 x 600 pixel image in the 20.175 x 31.5 box fits to height, giving
                ' Breite 15.75, so this variable becomes 15.75 + 2 = 17.75; the scaled height is
                ' not used.
                Ll1.Variables(u.me(16146)) = Math.Round(BildBreite + LogoAbstandX, 2)
                Ll1.Variables(u.me(16198)) = Math.Round(MaxHoeheCM, 2)
                Ll1.Variables(u.me(16057)) = 0
                Ll1.Variables(u.me(16101)) = ""
                ' A second logo starts after the first: if it scales to width 10, u.me(16057) gets
                ' 17.75 + 2 = 19.75 and u.me(16146) becomes 17.75 + 2 + 10 = 29.75.
                If AMSIstscharf Then
                    Dim ImageXOffset As Double = 0
                    ImageXOffset = Convert.ToDouble(Ll1.Variables(u.me(16146)), CultureInfo.InvariantCulture)
                    Ll1.Variables(u.me(16101)) = AMSLogo
                    ' AMSLogo must name a readable image file; an empty or missing path throws and
                    ' the outer Catch ends the run before printing.
                    Using AMSImageToDisplay As FileStream = New FileStream(AMSLogo, FileMode.Open), AMSInputImage As Bitmap = New Bitmap(AMSImageToDisplay)
                        BildBreite = Convert.ToDouble(AMSInputImage.Width, CultureInfo.InvariantCulture)
                        BildHöhe = Convert.ToDouble(AMSInputImage.Height, CultureInfo.InvariantCulture)
                    End Using
                    Bildberechnen(BildBreite, BildHöhe, AMSMaxBreiteCM, AMSMaxHoeheCM)

                    Ll1.Variables(u.me(16146)) = Math.Round(Convert.ToDouble(Ll1.Variables(u.me(16146)), CultureInfo.InvariantCulture) + LogoAbstandX + BildBreite, 2)
                    Ll1.Variables(u.me(16057)) = Math.Round(ImageXOffset + LogoAbstandX, 2)
                End If
            Else
                Ll1.Variables(u.me(16057)) = 0
                Ll1.Variables(u.me(16101)) = ""
                If AMSIstscharf Then
                    Dim BildBreite As Double
                    Dim BildHöhe As Double
                    ' The path comes back from u.me(16028), so with AMSIstscharf set and no
                    ' AMSLogo the empty path throws and nothing is printed.
                    Using AMSImageToDisplay As FileStream = New FileStream(Ll1.Variables(u.me(16028)).ToString, FileMode.Open), AMSInputImage As Bitmap = New Bitmap(AMSImageToDisplay)
                        BildBreite = Convert.ToDouble(AMSInputImage.Width, CultureInfo.InvariantCulture)
                        BildHöhe = Convert.ToDouble(AMSInputImage.Height, CultureInfo.InvariantCulture)
                    End Using
                    Bildberechnen(BildBreite, BildHöhe, AMSMaxBreiteCM, AMSMaxHoeheCM)
                    Ll1.Variables(u.me(16198)) = Math.Round(AMSMaxHoeheCM, 2)
                    Ll1.Variables(u.me(16146)) = Math.Round(BildBreite + LogoAbstandX, 2)
                    Ll1.Variables(u.me(16057)) = 0
                Else
                    Ll1.Variables(u.me(16198)) = 0
                    Ll1.Variables(u.me(16057)) = 0
                    Ll1.Variables(u.me(16146)) = 0
                    Ll1.Variables(u.me(16028)) = ""
                    Ll1.Variables(u.me(16101)) = ""
                End If
            End If
            'Neue Version mit Select Auswahlmenü
            Dim Vorlage As String = System.Windows.Forms.Application.StartupPath & u.me(15973) & strBericht
            ' Exit Sub inside the Try still runs the Finally, so Ll1 is disposed on this path too.
            If Not File.Exists(Vorlage) Then
                MsgBox(u.me(15985) & Vorlage & u.me(14773), MsgBoxStyle.Information, u.me(14732))
                Exit Sub
            End If
            Ll1.AutoProjectFile = Vorlage
            Ll1.AutoShowSelectFile = False
            Ll1.AutoShowPrintOptions = True
            If bHoch Then
                strRepDef = u.me(14740)
            Else
                strRepDef = u.me(14749)
            End If
            strRepDef = System.Windows.Forms.Application.StartupPath & u.me(15973) & strRepDef
            ' The handler is attached only around Design or Print; if they throw, RemoveHandler is
            ' skipped, but the instance is disposed and replaced next call.
            AddHandler Ll1.DefinePrintOptions, AddressOf report_DefinePrintOptions
            If isDebug Then
                Ll1.Design()
            Else
                Ll1.Print()
            End If
            RemoveHandler Ll1.DefinePrintOptions, AddressOf report_DefinePrintOptions
            ' didHPages is set by the DrawPage handler and reset at the start of each run. If no
            ' page is drawn, Seitenzahl gets 0.
            Seitenzahl = didHPages

        Catch ex As Exception
            ' Exceptions whose message contains a fixed text are dropped silently; all others go
            ' to clsJvErr.jvErr.
            If Not ex.Message.Contains(u.me(14831)) Then
                clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
            End If
        Finally
            If Not Ll1 Is Nothing Then
                'Dateien löschen aus Kompatibilitätsgründen!!!
                Dim StrLlOrg As String = StrLlPfad & u.me(16085) & strBericht.Substring(0, strBericht.Length - 4) & u.me(14833)
                If File.Exists(StrLlOrg) Then
                    File.Delete(StrLlOrg)
                End If
                Ll1.Dispose()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Each drawn page overwrites didHPages with the print option of value 1, so the last page's
    ''' reading is what Seitenzahl receives.
    ''' </summary>
    Private Sub didHPageNumberingHandler(ByVal sender As Object, ByVal e As DrawPageEventArgs) Handles Ll1.DrawPage
        didHPages = Ll1.Core.LlPrintGetOption(CType(1, LlPrintOption))
    End Sub
    Private Sub report_DefinePrintOptions(ByVal sender As Object, ByVal e As System.EventArgs)
        If strRepDef = "" Then
            strRepDef = u.me(14845)
        End If
        Ll1.Core.LlSetOptionString(CType(18, LlOptionString), u.me(14841))
        Ll1.Core.LlPrintSetOptionString(CType(2, LlPrintOptionString), strRepDef)
        ' A missing export folder only raises a message; the path is still added below.
        If Not Directory.Exists(strExportPfad) Then
            MsgBox(u.me(14801), MsgBoxStyle.Information, u.me(14732))
        End If
        Ll1.ExportOptions.Add(CType(2, LlExportOption), strExportPfad)
        Ll1.ExportOptions.Add(CType(1, LlExportOption), strPDFDocPath)
        Ll1.Core.LlSetOptionString(CType(47, LlOptionString), u.me(14666))

    End Sub
    Private Function Base64ToString(ByVal str As String) As Byte()


        ' Each character becomes one byte from its Asc code, so the array has Len(str) entries and
        ' Nothing gives an empty array; a code outside 0 to 255 makes CByte throw.
        Dim oByte(0 To Len(str) - 1) As Byte
        For position As Integer = 0 To Len(str) - 1
            oByte(position) = CByte(Asc(Mid(str, position + 1, 1)))
        Next
        Return oByte

    End Function
    ''' <summary>
    ''' Decodes Base64 text into bytes; text that is not valid Base64 throws FormatException.
    ''' </summary>
    Private Function StringToBase64(ByRef input As String) As Byte()
        Return Convert.FromBase64String((input))
    End Function

End Class
