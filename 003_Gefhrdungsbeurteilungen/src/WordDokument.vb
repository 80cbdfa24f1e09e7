' Wraps a Word application and an open document so report code can write into them. Every
' WordDokument method works on the public fields _Word and _WordDokument, which the caller must
' assign first. Selection-based methods (TypeText, NeueSeite, SymbolEinfügen) write wherever the
' application's current selection is, and SetSeekView moves that selection between header, footer
' and body. Saving and closing come last. Most methods catch errors, report them through
' Fehlermeldung and return False, 0 or Nothing instead of throwing. WordAusgabe adds a helper that
' picks the regulation reference text from a data row.
Imports Word = Microsoft.Office.Interop.Word
Public Class WordAusgabe
    ''' <summary>
    ''' Uses the RegelwerkElement1 column when it holds a value, otherwise the RegelwerkParagraph
    ''' column; a DBNull there yields an empty string through ToString. A missing column is reported
    ''' and also gives an empty string.
    ''' </summary>
    Protected Shared Function RegelwerkVerweis(Zeile As DataRow) As String
        Dim _result As String
        Try
            If Not IsDBNull(Zeile(GefBUFeld.RegelwerkElement1.Feldname)) Then
                _result = Zeile(GefBUFeld.RegelwerkElement1.Feldname).ToString
            Else
                _result = Zeile(GefBUFeld.RegelwerkParagraph.Feldname).ToString
            End If
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return ""
        End Try
        Return _result
    End Function
    Private _MitRisikoMatrix As Boolean
    Private _Offen As Boolean = False
    Private _AktAbschnitt As Word.Section
    ''' <summary>
    ''' Write-only, so code outside the class cannot read the flag back.
    ''' </summary>
    Public WriteOnly Property MitRisikoMatrix As Boolean
        Set(value As Boolean)
            _MitRisikoMatrix = value
        End Set
    End Property
End Class
Public Class WordDokument
    ''' <summary>
    ''' Left public so callers can attach an existing application and document; every method below
    ''' dereferences these fields without a check.
    ''' </summary>
    Public _Word As Word.Application
    Public _WordDokument As Word.Document
    Public ReadOnly Property Dokument As Word.Document
        Get
            Return _WordDokument
        End Get
    End Property
    Private Const MsWordInitNotOk As String = "MS-Word konnte nicht initialisiert werden."
    ''' <summary>
    ''' SaveAs stores the document under the given path, so later calls to Speichern write to that
    ''' file rather than to the template it was opened from.
    ''' </summary>
    Public Function VorlageZuDoc(Dateipfad As String) As Boolean
        Try
            With CStr(Dateipfad)
                _WordDokument.SaveAs(.ToString)
            End With
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The break goes in at the application's selection, which may lie outside _WordDokument if
    ''' another document is active; on an error the function ends without a Return and yields False.
    ''' </summary>
    Public Function NeueSeite() As Boolean
        Try
            Dim aktselect As Word.Selection = _Word.Selection
            aktselect.InsertBreak(Word.WdBreakType.wdPageBreak)
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
        End Try
    End Function
    Public Function Speichern() As Boolean
        Try
            _WordDokument.Save()
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Discards unsaved changes, then quits Word; an error from Quit is swallowed so a closed
    ''' document still counts as success.
    ''' </summary>
    Public Function Schließen() As Boolean
        Try
            _WordDokument.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
            Try
                _Word.Quit()
            Catch ex As Exception
            End Try
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
        End Try
    End Function
    ''' <summary>
    ''' Saves while closing but leaves the Word application running, unlike Schließen.
    ''' </summary>
    Public Function SpeichernUndSchließen() As Boolean
        Try
            _WordDokument.Close(Word.WdSaveOptions.wdSaveChanges)
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
        End Try
    End Function
    ''' <summary>
    ''' Word sections are numbered from 1. An index up to Sections.Count is passed through; a larger
    ''' one is reported as internal and gives Nothing, so with 3 sections, index 4 returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Abschnitte(ByVal index As Integer) As Word.Section
        Get
            Select Case index
                Case Is <= _WordDokument.Sections.Count
                    Return _WordDokument.Sections(index)
                Case Else
                    Basisklassen.Globales.FehlermeldungIntern("Sectionindex entspricht keiner Section", "", "")
            End Select
            Return Nothing
        End Get
    End Property
    Public Function AbschnittHinzufügen() As Word.Section
        Try
            ' Takes the next-to-last paragraph (Count - 1), and the section break inserted there
            ' starts the new section on a new page; with only one paragraph the lookup fails and
            ' Nothing is returned.
            Dim aktselect As Word.Range = _WordDokument.Paragraphs(_WordDokument.Paragraphs.Count - 1).Range
            aktselect.InsertBreak(Word.WdSectionStart.wdSectionNewPage)
            Return _WordDokument.Sections(_WordDokument.Sections.Count) 'neue section ist die letzte
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return Nothing
        End Try
    End Function
    'Fügt das Logo ein und gibt dessen linke Position zurück
    Public Function LogoEinfügen(ImageDateiName As String, Position As Word.Paragraph, Optional posLeft As Object = 652, Optional posTop As Object = -50) As Integer

        Try
            Dim MaxImageHeight As Integer = 73
            Dim MaxImageWidth As Integer = 300
            Dim aktImage As Image
            Dim aktLogo As Word.Shape

            'passt in Höhe und Breite
            aktImage = Image.FromFile(ImageDateiName)
            ' Disposing releases the file handle that Image.FromFile keeps open while the image
            ' object lives.
            Using aktImage
                aktLogo = _WordDokument.Shapes.AddPicture(ImageDateiName, False, True, posLeft, posTop, aktImage.Width, aktImage.Height, Position.Range)
                aktLogo.LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoTrue
                ' Only images over about 4.1 times wider than tall get width 300; all others get
                ' height 73, e.g. 400×200 becomes 146×73.
                If aktImage.Width / aktImage.Height > MaxImageWidth / MaxImageHeight Then 'Breite passt sich an
                    aktLogo.Width = MaxImageWidth
                Else
                    aktLogo.Height = MaxImageHeight
                End If
            End Using
            ' Sets the right edge 120 points inside the page edge: page width 842 and logo width
            ' 146 give Left = 842 - 146 - 120 = 576.
            aktLogo.Left = Dokument.PageSetup.PageWidth - aktLogo.Width - 120.0! 'schiebt das Bild nach rechts
            Return aktLogo.Left
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same loading and scaling rule as LogoEinfügen, but posLeft marks where the logo's right edge
    ''' should end up instead of being overridden.
    ''' </summary>
    Public Function AmsLogoEinfügen(ImageDateiName As String, Position As Word.Paragraph, Optional posLeft As Object = 742, Optional posTop As Object = -50) As Boolean
        Try
            Dim MaxImageHeight As Integer = 73
            Dim MaxImageWidth As Integer = 300
            Dim aktImage As Image
            Dim aktLogo As Word.Shape
            'passt in Höhe und Breite
            aktImage = Image.FromFile(ImageDateiName)
            Using aktImage
                aktLogo = _WordDokument.Shapes.AddPicture(ImageDateiName, False, True, posLeft, posTop, aktImage.Width, aktImage.Height, Position.Range)
                aktLogo.LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoTrue
                If aktImage.Width / aktImage.Height > MaxImageWidth / MaxImageHeight Then 'Breite passt sich an
                    aktLogo.Width = MaxImageWidth
                Else
                    aktLogo.Height = MaxImageHeight
                End If
            End Using
            ' posLeft must convert to a number: with the default 742 and a width of 146, Left =
            ' 742 - (146 + 20) = 576.
            aktLogo.Left = CInt(posLeft) - (aktLogo.Width + 20.0!) 'schiebt das Bild nach rechts + 20 Puffer
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts an inline symbol at the current selection from SymboleVerzeichnis plus the file
    ''' name. Size strings are divided by 500 to get centimetres, so "1000" becomes 2 cm, about 56.7
    ''' points; a non-numeric string fails CSng and returns False.
    ''' </summary>
    Public Function SymbolEinfügen(ImageDateiName As String, Optional SymbolHöhe As String = "", Optional SymbolBreite As String = "") As Boolean
        Try
            Dim aktImage As Word.InlineShape
            Dim aktSymbolHöhe As Single
            Dim aktSymbolBreite As Single
            Dim SeitenVerhältnis As Single
            Dim sDateiName As String = GefGlobales.SymboleVerzeichnis & ImageDateiName

            'passt in Höhe und Breite
            aktImage = _Word.Selection.InlineShapes.AddPicture(sDateiName, False, True)
            With aktImage

                'Bildverhältnis beibehalten
                .LockAspectRatio = -1

                If SymbolHöhe <> "" Then
                    aktSymbolHöhe = CSng(SymbolHöhe) / 500
                    SeitenVerhältnis = .Height
                    .Height = _Word.CentimetersToPoints(aktSymbolHöhe)
                    ' The factor by which the height changed is then applied to the width as well,
                    ' keeping the proportions.
                    SeitenVerhältnis = SeitenVerhältnis / .Height
                    .Width = .Width / SeitenVerhältnis
                End If

                ' Runs after the height step, so when both sizes are given the width wins and the
                ' height is derived from it again.
                If SymbolBreite <> "" Then
                    aktSymbolBreite = CSng(SymbolBreite) / 500
                    SeitenVerhältnis = .Width
                    .Width = _Word.CentimetersToPoints(aktSymbolBreite)
                    SeitenVerhältnis = SeitenVerhältnis / .Width
                    .Height = .Height / SeitenVerhältnis
                End If
            End With
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Where Selection points decides whether TypeText and SymbolEinfügen write into the header,
    ''' the footer or the body; errors go to jvErr here rather than Fehlermeldung.
    ''' </summary>
    Friend Sub SetSeekView(ByVal SeekViewKonstante As Word.WdSeekView)
        Try
            'Wechsel zwischen Kopfzeile, Fußzeile und Hauptdokument
            _Word.ActiveWindow.ActivePane.View.SeekView = SeekViewKonstante
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub
    Friend Sub TypeText(Text As String)
        Try
            _Word.Selection.TypeText(Text)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try

    End Sub

    Public Class Tabelle
        Private _Tabelle As Word.Table
    End Class
End Class
