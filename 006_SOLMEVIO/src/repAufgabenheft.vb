''' <summary>
''' Prints an exam booklet from an IAufgabenheft in three phases through one PrintDocument: question
''' pages, then a two-column multiple-choice answer sheet, then a two-column solution matrix with
''' the correct circles filled. BeginPrint resets the phase flags, the page counter and the question
''' index. Each PrintPage call fills one page, resumes at m_idxDS and moves to the next phase once
''' every question of the current one has been laid out. All drawing works in millimetres against
''' the printable rectangle computed in the constructor. The helpers share the vertical cursor
''' m_CurY: each starts drawing at it and leaves it on the lower edge of what it drew, so they must
''' be called in page order.
''' </summary>
Public Class repAufgabenheft
    Private WithEvents m_PrintDoc As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Source of title, subtitle, place, date, booklet number and the Fragen list, read on every
    ''' page; it should stay unchanged while a print job runs, because the phases index into Fragen
    ''' across several PrintPage calls.
    ''' </summary>
    Private m_Aufgabenheft As IAufgabenheft
    ''' <summary>
    ''' True until the first question page has drawn the boxed report header; BeginPrint sets it
    ''' again, so each print job shows that header on its first page only.
    ''' </summary>
    Private m_flgReportHeader As Boolean
    Private Const cm_pro_inch As Single = 2.54
    Private Const mm_pro_inch As Single = 25.4
    ''' <summary>
    ''' Measured in millimetres from the top of the paper; PrintPage resets it to the printable top
    ''' for every page, and every Print helper reads it as its start and writes its own lower edge
    ''' back.
    ''' </summary>
    Private m_CurY As Single            'Sobald ein Element bedruckt wird, merkt sich diese Variable die Position der unteren Kante. Dieses Element startet also bei der Position von Curr
    ''' <summary>
    ''' Counts pages across all three phases, but only the question-page header prints it, so
    ''' answer-sheet and solution pages advance it without showing it.
    ''' </summary>
    Private m_PageNumber As Integer
    ''' <summary>
    ''' Index of the next question to lay out in the current phase; it survives between PrintPage
    ''' calls so a phase resumes where the previous page stopped, and it is reset to 0 at each phase
    ''' change.
    ''' </summary>
    Private m_idxDS As Integer
    ''' <summary>
    ''' Phase flags, checked per page in the order questions, answer sheet, solution; BeginPrint
    ''' starts with the question phase only.
    ''' </summary>
    Private m_flgFragen As Boolean
    Private m_flgMultChoice As Boolean
    Private m_flgLoesung As Boolean
    ''' <summary>
    ''' In millimetres, filled once in the constructor from DefaultPageSettings; later changes to
    ''' PrintDoc's margins or paper size do not update it.
    ''' </summary>
    Private m_DruckbereichSeite_mm As RectangleF                       'imageable area
    ''' <summary>
    ''' Pen width for every frame, circle and line, in mm because all drawing runs with PageUnit
    ''' Millimeter; circles and boxes shrink by it so the strokes of neighbouring shapes stay inside
    ''' their slots.
    ''' </summary>
    Private m_cBreiteLinieKasten_mm As Single = 0.35
    ''' <summary>
    ''' Height of one answer-sheet row and of its circles; with the 1 mm row gap below, each
    ''' question takes 6.4 mm of a column.
    ''' </summary>
    Private m_cHoeheZeileMultChoice_mm As Single = 5.4
    ''' <summary>
    ''' Circle width; the four circles, the two R/F boxes and the gaps and margin below add up to a
    ''' marking block of 3 + 2*5.4 + 1 + 3 + 4*5.4 + 3*1 = 42.4 mm, measured leftward from a
    ''' column's right edge.
    ''' </summary>
    Private m_cDurchmesserAntwort_mm As Single = 5.4
    Private m_cVertAbstZeilenMultChoice_mm As Single = 1
    Private m_cHorzAbstKreiseMultChoice_mm As Single = 1
    Private m_cMarginLeftSpalteMultChoice_mm As Single = 3
    Private m_cMarginRightSpalteMultChoice_mm As Single = 3
    Private m_cHorzAbstAntwortWertung_mm As Single = 3
    Private m_cHorzAbstWertung_mm As Single = 1
    Private m_cHorzAbstAntworten_mm As Single = 1
    ''' <summary>
    ''' Must be set before printing; PrintPage draws nothing while it is Nothing.
    ''' </summary>
    Public Property Aufgabenheft() As IAufgabenheft
        Get
            Return m_Aufgabenheft
        End Get
        Set(ByVal value As IAufgabenheft)
            m_Aufgabenheft = value
        End Set
    End Property
    ''' <summary>
    ''' Callers start the job or attach a preview through this document; its BeginPrint and
    ''' PrintPage events are handled here via WithEvents.
    ''' </summary>
    Public ReadOnly Property PrintDoc() As System.Drawing.Printing.PrintDocument
        Get
            Return m_PrintDoc
        End Get
    End Property
    ''' <summary>
    ''' Creates the document with 1 cm margins on all sides and derives the printable rectangle in
    ''' mm from the default page bounds.
    ''' </summary>
    Public Sub New()
        m_PrintDoc = New System.Drawing.Printing.PrintDocument
        ' Margins hold whole hundredths of an inch, so 1/2.54*100 = 39.37 is stored as 39 on each
        ' side.
        m_PrintDoc.DefaultPageSettings.Margins.Left = 1 / 2.54 * 100              'Ränder werden über diese Properties eingestellt (in 1/100 inch), Print.Margins bezieht sich dabei auf den Druckbereich! Print.PrinterSettings.defaultPageSettings beziehen sich auf die Seiteneinstellungen
        m_PrintDoc.DefaultPageSettings.Margins.Top = 1 / 2.54 * 100
        m_PrintDoc.DefaultPageSettings.Margins.Right = 1 / 2.54 * 100
        m_PrintDoc.DefaultPageSettings.Margins.Bottom = 1 / 2.54 * 100
        ' Converts hundredths of an inch to mm: 39/100*25.4 = 9.906 mm for both X and Y.
        m_DruckbereichSeite_mm.X = m_PrintDoc.DefaultPageSettings.Margins.Left / 100 * mm_pro_inch
        m_DruckbereichSeite_mm.Y = m_PrintDoc.DefaultPageSettings.Margins.Top / 100 * mm_pro_inch
        ' Example: a page 850 hundredths wide gives (850 - 39 - 39)/100*25.4 = 196.09 mm of
        ' printable width.
        m_DruckbereichSeite_mm.Width = (m_PrintDoc.DefaultPageSettings.Bounds.Width - m_PrintDoc.DefaultPageSettings.Margins.Left - m_PrintDoc.DefaultPageSettings.Margins.Right) / 100 * mm_pro_inch
        ' Height subtracts Margins.Top for both edges; because all four margins were set to the
        ' same 39 above, the result equals page height minus top and bottom margin.
        m_DruckbereichSeite_mm.Height = (m_PrintDoc.DefaultPageSettings.Bounds.Height - m_PrintDoc.DefaultPageSettings.Margins.Top - m_PrintDoc.DefaultPageSettings.Margins.Top) / 100 * mm_pro_inch
    End Sub
    ''' <summary>
    ''' Resets all print state so the same document can be printed or previewed again; without it a
    ''' second run would start in the solution phase, the flag state the first run ends with.
    ''' </summary>
    Private Sub m_PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles m_PrintDoc.BeginPrint
        m_flgReportHeader = True
        m_flgFragen = True
        m_flgMultChoice = False
        m_flgLoesung = False
        m_PageNumber = 0
        m_idxDS = 0
    End Sub
    ''' <summary>
    ''' Draws one page of the current phase; the printing system calls it again while e.HasMorePages
    ''' is True, and the phase flags together with m_idxDS carry the position from page to page.
    ''' </summary>
    Private Sub m_PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles m_PrintDoc.PrintPage
        ' Without a booklet the handler returns with HasMorePages left False, so the job ends
        ' after one empty page.
        If m_Aufgabenheft Is Nothing Then Return
        ' Incremented before any header is drawn, so the first page prints as page 1.
        m_PageNumber += 1

        With e.Graphics
            ' Its 0.35 width is applied in the page unit active at drawing time, which is
            ' millimetres here.
            Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)
            .PageUnit = GraphicsUnit.Millimeter
            Dim yMaxSeite_mm As Single = m_PrintDoc.DefaultPageSettings.PaperSize.Height / 100 * mm_pro_inch       'Den rechten und unteren Rand setzen wir von Default Paper Size aus, weil die Margins nicht alle Drucker kennen und ggf. 0 liefern.
            m_CurY = m_DruckbereichSeite_mm.Y     'Y-Cursor muss natürlich auch in diesem Fall wieder an den Anfang der Seite setzen
            ' On question pages the limit is the printable bottom itself; the answer and solution
            ' phases replace it to keep room for the footer.
            Dim yMaxBlock_mm As Single = m_DruckbereichSeite_mm.Bottom
            Dim stdVertAbst_mm As Single = 6
            ' 3 mm gap kept above the footer and below the header in the answer and solution
            ' phases.
            Dim vertAbstFrage_mm As Single = 3
            ' Set when the next item no longer fits; it ends the page's loop and, in the solution
            ' phase, also decides whether another page follows.
            Dim flgPageFinished As Boolean = False


            'PageHeader drucken
            If m_flgFragen Then
                ' The report header sets m_CurY to its own bottom, 19 mm below the printable top,
                ' before the 10 mm gap is added.
                If m_flgReportHeader Then
                    PrintReportHeader(e.Graphics)
                    m_flgReportHeader = False                        '1x am Anfang drucken
                    m_CurY += 10
                End If
                ' Drawn at the cursor, so on page 1 it lands below the report header and on later
                ' pages at the printable top.
                PrintPageHeaderFragen(e.Graphics)            'jede Seite zaehlt seitennummer
                m_CurY += 10

                'Seite mit Daten füllen
                While m_idxDS < m_Aufgabenheft.Fragen.Count And Not flgPageFinished
                    PrintFrage(e.Graphics, m_Aufgabenheft.Fragen(m_idxDS))
                    m_idxDS += 1
                    ' 5 mm gap between question frames, also counted in the look-ahead below.
                    m_CurY += 5
                    'Y-Overflow überprüfen
                    If m_idxDS < m_Aufgabenheft.Fragen.Count Then
                        ' Look-ahead: the next question is measured before it is drawn. Example:
                        ' with the bottom at 270 mm and a next question 20.9 mm high, a cursor at
                        ' 245 gives 265.9 and it fits, a cursor at 250 gives 270.9 and the page
                        ' closes.
                        If m_CurY + BerechneHoeheFrage_mm(e.Graphics, m_Aufgabenheft.Fragen(m_idxDS)) > yMaxBlock_mm Then
                            flgPageFinished = True  'Seite voll
                        End If
                    End If
                End While

                'Stimmt der erkannte Y-Overflow mit dem Ende der Daten zusammen ?
                If m_idxDS = m_Aufgabenheft.Fragen.Count Then
                    m_flgFragen = False
                    m_flgMultChoice = True
                    m_idxDS = 0
                End If
                ' Always True in this phase because the answer sheet and the solution matrix still
                ' follow.
                e.HasMorePages = True
            ElseIf m_flgMultChoice Then
                'PageHeader drucken
                PrintPageHeaderMultChoice(e.Graphics)
                'Seite mit Daten füllen
                Dim SpalteVertikaleMitteX_mm As Single = m_DruckbereichSeite_mm.Left + m_DruckbereichSeite_mm.Width / 2
                ' Keeps the 12 mm footer plus 3 mm free; example: a printable bottom of 270 mm
                ' gives a row limit of 255 mm.
                yMaxBlock_mm = m_DruckbereichSeite_mm.Bottom - BerechneHoeheFusszeile_mm(e.Graphics) - vertAbstFrage_mm
                ' Column divider runs from the header's lower edge down to the footer top
                ' (yMaxBlock_mm + 3).
                e.Graphics.DrawLine(myPenRahmen, SpalteVertikaleMitteX_mm, m_CurY, SpalteVertikaleMitteX_mm, yMaxBlock_mm + vertAbstFrage_mm)
                m_CurY += vertAbstFrage_mm
                ' Remembered so that column 2 starts at the same height as column 1.
                Dim CurYObereKante As Single = m_CurY
                Dim iSpalte As Integer = 1
                PrintSpalteHeaderMultChoice(e.Graphics, iSpalte)
                m_CurY += m_cVertAbstZeilenMultChoice_mm
                ' The index advances only when a row is drawn; a column switch just retries the
                ' same question in column 2.
                While m_idxDS < m_Aufgabenheft.Fragen.Count And Not flgPageFinished
                    '                    Bottom der neuen Zeile = m_CurY + 4 (kleiner header) + 1 (ein Abstand zur nächsten Zeile) + 4 (neue Zeile) 
                    If m_CurY + m_cHoeheZeileMultChoice_mm + m_cVertAbstZeilenMultChoice_mm <= yMaxBlock_mm Then
                        'vertikal passt eine Zeile noch auf die Seite
                        PrintFrageMultChoice(e.Graphics, iSpalte)
                        m_CurY += m_cVertAbstZeilenMultChoice_mm
                        m_idxDS += 1    'Daten-Zeiger auf nächste Frage vorbereiten
                    Else
                        'vertikal passt diese Zeile nicht mehr auf die Seite
                        If iSpalte = 1 Then
                            'jetzt ist die zweite Spalte dran
                            iSpalte = 2
                            ' Column 2 starts again at the remembered top and repeats the a–d/R/F
                            ' column heads.
                            m_CurY = CurYObereKante
                            PrintSpalteHeaderMultChoice(e.Graphics, iSpalte)
                            m_CurY += m_cVertAbstZeilenMultChoice_mm
                        Else
                            'Ende der Seite
                            iSpalte = 1
                            ' Column 2 is full as well: the page ends with the current question
                            ' still unprinted, so the next page resumes with it.
                            flgPageFinished = True 'Seite voll
                            If m_idxDS < m_Aufgabenheft.Fragen.Count - 1 Then
                                'es ist nicht der letzte Fragenblock übrig, der komplett auf die Seite passt (dann entfällt die horizontale Linie
                                'horizontale Linie "unter der Seitennummer) zeichnen
                                e.Graphics.DrawLine(myPenRahmen, m_DruckbereichSeite_mm.Left, yMaxBlock_mm, m_DruckbereichSeite_mm.Right, yMaxBlock_mm)
                            End If
                        End If
                    End If
                End While

                'Stimmt der erkannte Y-Overflow mit dem Ende der Daten zusammen ?
                If m_idxDS = m_Aufgabenheft.Fragen.Count Then
                    ' The footer fills the 12 mm reserved below the row limit and above the
                    ' printable bottom.
                    PrintPageFooterMultChoice(e.Graphics)       'Nur der letzte Block wird mit einem Pageheader versehen
                    m_flgMultChoice = False
                    m_flgLoesung = True
                    m_idxDS = 0
                End If
                ' Always True because the solution matrix follows the answer sheet.
                e.HasMorePages = True

            ElseIf m_flgLoesung Then

                ' Same page layout as the answer sheet; rows come from PrintFrageLoesung, which
                ' fills the circle of the correct answer.
                PrintPageHeaderLoesung(e.Graphics)
                'Seite mit Daten füllen
                Dim SpalteVertikaleMitteX_mm As Single = m_DruckbereichSeite_mm.Left + m_DruckbereichSeite_mm.Width / 2
                yMaxBlock_mm = m_DruckbereichSeite_mm.Bottom - BerechneHoeheFusszeile_mm(e.Graphics) - vertAbstFrage_mm
                e.Graphics.DrawLine(myPenRahmen, SpalteVertikaleMitteX_mm, m_CurY, SpalteVertikaleMitteX_mm, yMaxBlock_mm + vertAbstFrage_mm)
                m_CurY += vertAbstFrage_mm
                Dim CurYObereKante As Single = m_CurY
                Dim iSpalte As Integer = 1
                PrintSpalteHeaderMultChoice(e.Graphics, iSpalte)
                m_CurY += m_cVertAbstZeilenMultChoice_mm
                ' Column switching and page-full handling work exactly as in the answer-sheet
                ' phase above.
                While m_idxDS < m_Aufgabenheft.Fragen.Count And Not flgPageFinished
                    '                    Bottom der neuen Zeile = m_CurY + 4 (kleiner header) + 1 (ein Abstand zur nächsten Zeile) + 4 (neue Zeile) 
                    If m_CurY + m_cHoeheZeileMultChoice_mm + m_cVertAbstZeilenMultChoice_mm <= yMaxBlock_mm Then
                        'vertikal passt eine Zeile noch auf die Seite
                        PrintFrageLoesung(e.Graphics, iSpalte)
                        m_CurY += m_cVertAbstZeilenMultChoice_mm
                        m_idxDS += 1    'Daten-Zeiger auf nächste Frage vorbereiten
                    Else
                        'vertikal passt diese Zeile nicht mehr auf die Seite
                        If iSpalte = 1 Then
                            'jetzt ist die zweite Spalte dran
                            iSpalte = 2
                            m_CurY = CurYObereKante
                            PrintSpalteHeaderMultChoice(e.Graphics, iSpalte)
                            m_CurY += m_cVertAbstZeilenMultChoice_mm
                        Else
                            'Ende der Seite
                            iSpalte = 1
                            flgPageFinished = True 'Seite voll
                            If m_idxDS < m_Aufgabenheft.Fragen.Count - 1 Then
                                'es ist nicht der letzte Fragenblock übrig, der komplett auf die Seite passt (dann entfällt die horizontale Linie
                                'horizontale Linie "unter der Seitennummer) zeichnen
                                e.Graphics.DrawLine(myPenRahmen, m_DruckbereichSeite_mm.Left, yMaxBlock_mm, m_DruckbereichSeite_mm.Right, yMaxBlock_mm)
                            End If
                        End If
                    End If
                End While

                'Stimmt der erkannte Y-Overflow mit dem Ende der Daten zusammen ?
                If m_idxDS = m_Aufgabenheft.Fragen.Count Then
                    PrintPageFooterLoesung(e.Graphics)       'Nur der letzte Block wird mit einem Pageheader versehen
                    ' The flags keep the solution phase selected; the job still ends, because
                    ' HasMorePages below is False whenever the loop ran out of questions.
                    m_flgMultChoice = False
                    m_flgLoesung = True
                    m_idxDS = 0
                End If
                ' Unlike the other phases, this one decides the end of the job: True only when the
                ' page filled up before the last question.
                e.HasMorePages = flgPageFinished
            End If
            ' Only the pen created here is disposed; the Graphics object belongs to the printing
            ' system.
            myPenRahmen.Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Draws the 125 × 19 mm title box at the printable top-left with title and subtitle centred
    ''' inside, prints booklet number, place and date as three lines to its right, and sets m_CurY
    ''' to the box's bottom.
    ''' </summary>
    Private Sub PrintReportHeader(ByVal g As System.Drawing.Graphics)
        g.PageUnit = GraphicsUnit.Millimeter
        Dim Headerbreite_mm As Single = 125
        Dim Headerhoehe_mm As Single = 19

        Dim FontZeile1 As Font
        Dim FontZeile1NotBold As Font
        Dim FontKleingedrucktFett As Font
        Dim FontKleingedruckt As Font

        Dim hoeheZeile1_mm As Single = 6.3
        Dim hoeheZeile2_mm As Single = 10
        Dim breiteZeile2_mm As Single = 70

        Dim rOffsetVeranstaltungsname_mm As Single = 1                  'rechts Platz lassen
        Dim dOffsetVeranstaltungsname_mm As Single = 1                  'oben Platz lassen

        FontZeile1 = New Font("Arial", 12, FontStyle.Bold)
        FontZeile1NotBold = New Font("Arial", 12, FontStyle.Regular)
        FontKleingedrucktFett = New Font("Arial", 10, FontStyle.Bold)
        FontKleingedruckt = New Font("Arial", 10, FontStyle.Regular)

        Dim myPen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)

        Dim recHeader As RectangleF
        recHeader.X = m_DruckbereichSeite_mm.X
        recHeader.Y = m_DruckbereichSeite_mm.Y
        recHeader.Width = Headerbreite_mm
        recHeader.Height = Headerhoehe_mm
        ' Set before drawing so PrintPage can add its gap right after this call.
        m_CurY = recHeader.Bottom          'Y-Cursor auf Startposition nach dem Header "buchen"

        g.DrawRectangle(myPen, recHeader.X, recHeader.Y, recHeader.Width, recHeader.Height)
        g.FillRectangle(Brushes.Cornsilk, recHeader)
        'Text in einer Zelle des Grids ausgeben, Text horizontal zentriert
        Dim sfmt As StringFormat = New StringFormat
        sfmt.Alignment = StringAlignment.Center
        'Zelle oben
        Dim recZelle As RectangleF
        ' 1 mm inset on each side keeps the centred title off the frame: the cell is 125 - 2 = 123
        ' mm wide and 6.3 mm high.
        recZelle.X = recHeader.X + rOffsetVeranstaltungsname_mm
        recZelle.Y = recHeader.Y + dOffsetVeranstaltungsname_mm
        recZelle.Width = recHeader.Width - (2 * rOffsetVeranstaltungsname_mm)
        recZelle.Height = hoeheZeile1_mm
        g.DrawString(m_Aufgabenheft.Titel, FontZeile1, Brushes.Black, recZelle, sfmt)
        'Zelle in der Mitte
        recZelle.X = recZelle.X + CInt((recZelle.Width - breiteZeile2_mm) / 2)
        recZelle.Width = breiteZeile2_mm
        recZelle.Y = recZelle.Y + recZelle.Height
        recZelle.Height = hoeheZeile2_mm
        g.DrawString(m_Aufgabenheft.Untertitel, FontZeile1NotBold, Brushes.Black, recZelle, sfmt)
        'Feldbezeichnung (kleingedruckt, fett)
        Dim sSpaltenlabel As String = "Aufgabenheft-Nr: " & m_Aufgabenheft.HeftNr
        Dim sizeLabel As SizeF = g.MeasureString(sSpaltenlabel, FontKleingedrucktFett)
        Dim zeilenhoeheKleingedruckt As Single = sizeLabel.Height
        ' Placed 5 mm right of the box; the cell is exactly as wide as the measured text, so
        ' nothing wraps.
        recZelle.X = recHeader.Right + 5           'Nummer rechts vom Header drucken
        ' Centres the three label lines on the 19 mm box: with a 4.5 mm line height the first line
        ' starts (19 - 13.5)/2 = 2.75 mm below the box top.
        recZelle.Y = recHeader.Top + (recHeader.Height - 3 * sizeLabel.Height) / 2  'vertikal ausrichten
        recZelle.Height = sizeLabel.Height
        recZelle.Width = sizeLabel.Width
        g.DrawString(sSpaltenlabel, FontKleingedrucktFett, Brushes.Black, recZelle)

        ' Each following line moves down by the height measured for the bold label; the
        ' regular-font lines reuse it.
        recZelle.Y = recZelle.Y + zeilenhoeheKleingedruckt
        sSpaltenlabel = "Ort: " & m_Aufgabenheft.Ort
        sizeLabel = g.MeasureString(sSpaltenlabel, FontKleingedruckt)
        recZelle.Width = sizeLabel.Width
        g.DrawString(sSpaltenlabel, FontKleingedruckt, Brushes.Black, recZelle)

        recZelle.Y = recZelle.Y + zeilenhoeheKleingedruckt
        sSpaltenlabel = "Datum: " & m_Aufgabenheft.Datum
        sizeLabel = g.MeasureString(sSpaltenlabel, FontKleingedruckt)
        recZelle.Width = sizeLabel.Width
        g.DrawString(sSpaltenlabel, FontKleingedruckt, Brushes.Black, recZelle)
        FontZeile1.Dispose()
        FontZeile1NotBold.Dispose()
        FontKleingedrucktFett.Dispose()
        FontKleingedruckt.Dispose()
        myPen.Dispose()
        sfmt.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the framed two-line page header at m_CurY across the printable width, with fixed text
    ''' on the left and booklet number, page number, place and date on the right, then moves m_CurY
    ''' to the frame's lower edge.
    ''' </summary>
    Private Sub PrintPageHeaderFragen(ByVal g As System.Drawing.Graphics)
        ' Reduced by the pen width so the right stroke stays inside the printable area.
        Dim Zeile1Breite_mm As Single = m_DruckbereichSeite_mm.Width - m_cBreiteLinieKasten_mm
        Dim Zeile1lOffset_mm As Single = 1              'kleiner rand rechts und links
        Dim Zeile1rOffsetRight_mm As Single = 1          ' rechter Minirand
        Dim FontZeile1 As Font = New Font("Arial", 10, FontStyle.Regular)
        'Zeile2 ist identisch
        Dim sfmt As New StringFormat()
        sfmt.Alignment = StringAlignment.Far        'rechtsbündig ausrichten

        g.PageUnit = GraphicsUnit.Millimeter        'Alle Ausgaben erfolgen in mm

        'Zeile1HeaderHoehe_mm errechnen
        Dim sZeile1 As String = "Aufgabenheft zur SOLMEVIO-Prüfung von Führungskräften der operativen Ebene"
        Dim sizeZeile1 As SizeF = g.MeasureString(sZeile1, FontZeile1)
        Dim zeile1zeile2Abstand_mm As Single = 1
        ' Two text lines with 1 mm padding above and below: with a 4 mm line height the frame is
        ' 2*4 + 2*1 = 10 mm high.
        Dim Zeile1Zeile2Hoehe_mm As Single = (2 * sizeZeile1.Height) + (2 * zeile1zeile2Abstand_mm)

        'Rechteck Zeile1Zeile2 zeichnen
        Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)
        Dim recZeile1Zeile2 As RectangleF
        recZeile1Zeile2.X = m_DruckbereichSeite_mm.X
        recZeile1Zeile2.Y = m_CurY
        recZeile1Zeile2.Height = Zeile1Zeile2Hoehe_mm
        recZeile1Zeile2.Width = Zeile1Breite_mm
        m_CurY = recZeile1Zeile2.Bottom          'Y-Cursor auf Startposition nach dem Header "buchen"
        g.DrawRectangle(myPenRahmen, recZeile1Zeile2.X, recZeile1Zeile2.Y, recZeile1Zeile2.Width, recZeile1Zeile2.Height)

        'Text in Rechteck ausgeben, links oben
        Dim rZeile1 As RectangleF
        rZeile1.X = recZeile1Zeile2.X + Zeile1lOffset_mm
        rZeile1.Y = recZeile1Zeile2.Y + zeile1zeile2Abstand_mm
        rZeile1.Width = sizeZeile1.Width
        rZeile1.Height = sizeZeile1.Height
        g.DrawString(sZeile1, FontZeile1, Brushes.Black, rZeile1)

        'Text in Rechteck ausgeben, rechts oben
        sZeile1 = "Nr. " & m_Aufgabenheft.HeftNr & " - Seite " & m_PageNumber.ToString
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile1)
        ' Right-aligned by placing a cell exactly as wide as the text, 1 mm inside the frame's
        ' right edge.
        rZeile1.X = recZeile1Zeile2.Right - Zeile1rOffsetRight_mm - sizeZeile1.Width
        rZeile1.Width = sizeZeile1.Width
        g.DrawString(sZeile1, FontZeile1, Brushes.Black, rZeile1, sfmt)

        'Text in Rechteck ausgeben, links unten
        sZeile1 = "Bearbeitungsstand: 01/2015"
        rZeile1.X = recZeile1Zeile2.X + Zeile1lOffset_mm
        ' The second row starts one line height below the first; the height still comes from the
        ' previous measurement, which used the same font.
        rZeile1.Y = recZeile1Zeile2.Y + zeile1zeile2Abstand_mm + sizeZeile1.Height
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile1)
        rZeile1.Width = sizeZeile1.Width
        g.DrawString(sZeile1, FontZeile1, Brushes.Black, rZeile1, sfmt)

        'Text in Rechteck ausgeben, rechts unten
        sZeile1 = m_Aufgabenheft.Ort & ", " & m_Aufgabenheft.Datum
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile1)
        rZeile1.X = recZeile1Zeile2.Right - Zeile1rOffsetRight_mm - sizeZeile1.Width
        rZeile1.Width = sizeZeile1.Width
        g.DrawString(sZeile1, FontZeile1, Brushes.Black, rZeile1)
        FontZeile1.Dispose()
        myPenRahmen.Dispose()
        sfmt.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the answer-sheet header from the printable top: a bold title, a row with place, date
    ''' and booklet number in three equal thirds, and a framed block with fields for name, birth
    ''' date and signature; m_CurY ends at the frame's lower edge.
    ''' </summary>
    Private Sub PrintPageHeaderMultChoice(ByVal g As System.Drawing.Graphics)
        Dim sfmt As New StringFormat()
        sfmt.Alignment = StringAlignment.Far        'rechtsbündig ausrichten

        g.PageUnit = GraphicsUnit.Millimeter        'Alle Ausgaben erfolgen in mm

        ' Starts at the printable top regardless of m_CurY.
        Dim yStart_mm As Single = m_DruckbereichSeite_mm.Y
        Dim breiteZeile_mm As Single = m_DruckbereichSeite_mm.Width - m_cBreiteLinieKasten_mm
        'kompletten Header-Klotz mit einen Rahmen versehen
        Dim recRahmen As RectangleF
        recRahmen.X = m_DruckbereichSeite_mm.X
        recRahmen.Width = breiteZeile_mm
        Dim Zeile1lOffset_mm As Single = 1              'kleiner rand rechts und links
        ' horizontale Abstände sollen klein sein
        Dim yabstand_mm As Single = 1
        Dim FontZeile1 As Font = New Font("Arial", 14, FontStyle.Bold)
        Dim FontZeile2 As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim FontZeile3 As Font = New Font("Arial", 10, FontStyle.Regular)

        'Zeile 1
        Dim sZeile1 As String = "SOLMEVIO-Prüfung von Führungskräften"
        Dim sizeZeile1 As SizeF = g.MeasureString(sZeile1, FontZeile1)
        Dim rZeile1 As RectangleF
        rZeile1.X = m_DruckbereichSeite_mm.X
        rZeile1.Y = yStart_mm
        rZeile1.Width = sizeZeile1.Width
        rZeile1.Height = sizeZeile1.Height
        g.DrawString(sZeile1, FontZeile1, Brushes.Black, rZeile1)

        'Zeile 2
        Dim yNextBlock_mm As Single = rZeile1.Bottom + yabstand_mm
        sZeile1 = "Ort: " & m_Aufgabenheft.Ort
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile3)
        rZeile1.X = m_DruckbereichSeite_mm.X
        rZeile1.Y = yNextBlock_mm
        ' Each third is 1 mm narrower than its step so neighbouring texts do not touch; Offset
        ' then moves the same cell right by one third, e.g. 195.74/3 = 65.25 mm.
        rZeile1.Width = breiteZeile_mm / 3 - Zeile1lOffset_mm
        rZeile1.Height = sizeZeile1.Height
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)
        rZeile1.Offset(breiteZeile_mm / 3, 0)
        sZeile1 = "Datum: " & m_Aufgabenheft.Datum
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)
        rZeile1.Offset(breiteZeile_mm / 3, 0)
        sZeile1 = "Aufgabenheft-Nr: " & m_Aufgabenheft.HeftNr
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)

        'Rahmen beginnt unter Zeile 2
        yNextBlock_mm = rZeile1.Bottom + yabstand_mm
        ' The frame encloses only the participant block, not the title and the place/date row.
        recRahmen.Y = yNextBlock_mm
        'Zeile 3
        yNextBlock_mm = yNextBlock_mm + yabstand_mm
        sZeile1 = "Prüfungsteilnehmer"
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile2)
        rZeile1.X = m_DruckbereichSeite_mm.X + Zeile1lOffset_mm
        rZeile1.Y = yNextBlock_mm
        rZeile1.Width = sizeZeile1.Width
        rZeile1.Height = sizeZeile1.Height
        g.DrawString(sZeile1, FontZeile2, Brushes.Black, rZeile1)

        'Zeile 4
        yNextBlock_mm = rZeile1.Bottom + yabstand_mm
        sZeile1 = "Name, Vorname: "
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile2)
        rZeile1.X = m_DruckbereichSeite_mm.X + Zeile1lOffset_mm
        rZeile1.Y = yNextBlock_mm
        ' Three equal fields inside a 1 mm inset, each (width - 2)/3 wide minus 1 mm; the text is
        ' drawn in the regular font, while the cell height comes from the bold measurement.
        rZeile1.Width = (breiteZeile_mm - 2 * Zeile1lOffset_mm) / 3 - Zeile1lOffset_mm
        rZeile1.Height = sizeZeile1.Height
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)
        rZeile1.Offset((breiteZeile_mm - 2 * Zeile1lOffset_mm) / 3, 0)
        sZeile1 = "Geburtsdatum: "
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)
        rZeile1.Offset((breiteZeile_mm - 2 * Zeile1lOffset_mm) / 3, 0)
        sZeile1 = "Unterschrift: "
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)

        yNextBlock_mm = rZeile1.Bottom + yabstand_mm
        ' Frame height follows the rows actually drawn plus 1 mm below the last one.
        Dim HeaderHoehe_mm As Single = yNextBlock_mm - recRahmen.Y
        recRahmen.Height = HeaderHoehe_mm
        Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)
        g.DrawRectangle(myPenRahmen, recRahmen.X, recRahmen.Y, recRahmen.Width, recRahmen.Height)

        m_CurY = recRahmen.Bottom          'Y-Cursor auf Startposition nach dem Header "buchen"
        FontZeile1.Dispose()
        FontZeile2.Dispose()
        FontZeile3.Dispose()
        myPenRahmen.Dispose()
        sfmt.Dispose()
    End Sub
    ''' <summary>
    ''' Draws one question in a full-width frame starting at m_CurY: its one-based number, the
    ''' wrapped question text and each lettered answer below it, then sets m_CurY to the frame's
    ''' bottom. The content is read from Fragen(m_idxDS), the same item PrintPage passes in.
    ''' </summary>
    Private Sub PrintFrage(ByVal g As System.Drawing.Graphics, ByVal objFrage As IFrage)
        Dim yStart_mm As Single = m_CurY
        Dim yEnd_mm As Single = m_CurY

        Dim sfmt As New StringFormat()
        sfmt.Alignment = StringAlignment.Far        'rechtsbündig ausrichten

        g.PageUnit = GraphicsUnit.Millimeter        'Alle Ausgaben erfolgen in mm. Am Ende immer den Standard wiederherstellen!

        Dim gesamtBreiteSeite_mm As Single = m_DruckbereichSeite_mm.Width - m_cBreiteLinieKasten_mm                 'Breite der Seite
        Dim spalte1Breite_mm As Single = 7.5
        Dim spalte2Breite_mm As Single = 5
        Dim spalte3Breite_mm As Single = 20
        Dim spalte4Breite_mm As Single = 10
        Dim vertAbstand_mm As Single = 1
        Dim horzAbstand_mm As Single = 1

        Dim Font31 As Font = New Font("Arial", 10, FontStyle.Regular)
        Dim Font32 As Font = New Font("Arial", 10, FontStyle.Bold)

        Dim sText As String
        Dim sizeText As SizeF
        Dim recSpalte1 As RectangleF
        Dim recSpalte2 As RectangleF
        Dim recSpalte4 As RectangleF

        'linke Spalte, nur sehr rechts bündig ausrichten
        sText = (m_idxDS + 1).ToString
        sizeText = g.MeasureString(sText, Font32)
        recSpalte1.X = m_DruckbereichSeite_mm.X + horzAbstand_mm
        recSpalte1.Y = yStart_mm + vertAbstand_mm
        recSpalte1.Width = spalte1Breite_mm
        recSpalte1.Height = sizeText.Height
        g.DrawString(sText, Font32, Brushes.Black, recSpalte1, sfmt)

        ' Question text starts 10 mm in; measuring with a fixed width and zero height makes
        ' MeasureString return the wrapped height, which becomes the cell height.
        recSpalte4.X = m_DruckbereichSeite_mm.X + spalte4Breite_mm
        recSpalte4.Y = yStart_mm + vertAbstand_mm
        recSpalte4.Width = gesamtBreiteSeite_mm - spalte4Breite_mm - horzAbstand_mm
        Dim size As SizeF
        size.Width = recSpalte4.Width
        size.Height = 0
        'rechte Spalte, Text rechtsbündig ausrichten
        sText = m_Aufgabenheft.Fragen(m_idxDS).Text.ToString
        sizeText = g.MeasureString(sText, Font32, size)
        recSpalte4.Height = sizeText.Height
        g.DrawString(sText, Font32, Brushes.Black, recSpalte4)
        ' Answers start 1 mm below the question text.
        Dim yStartAntwort As Single = recSpalte4.Bottom + vertAbstand_mm
        Dim ObjAntwort As IAntwort
        For Each ObjAntwort In m_Aufgabenheft.Fragen(m_idxDS).AuswahlAntworten
            'linker Spalte, nur sehr rechts bündig ausrichten, ohne Ellipsen!
            sText = ObjAntwort.Kuerzel.ToString & ")"
            ' Letter plus ")" is right-aligned in a 5 mm cell from 10 to 15 mm, ending before the
            ' answer text that starts at 20 mm.
            recSpalte2.X = m_DruckbereichSeite_mm.X + spalte4Breite_mm
            recSpalte2.Y = yStartAntwort
            recSpalte2.Width = spalte2Breite_mm
            sizeText = g.MeasureString(sText, Font31)
            recSpalte2.Height = sizeText.Height
            g.DrawString(sText, Font31, Brushes.Black, recSpalte2, sfmt)


            sText = ObjAntwort.Text.ToString
            recSpalte4.X = m_DruckbereichSeite_mm.X + spalte3Breite_mm
            recSpalte4.Y = yStartAntwort
            ' Answer text gets the width to the right of 20 mm minus 1 mm; its wrapped height
            ' again comes from MeasureString.
            recSpalte4.Width = gesamtBreiteSeite_mm - spalte3Breite_mm - horzAbstand_mm
            size.Width = recSpalte4.Width
            size.Height = 0
            'rechte Spalte, Text rechtsbündig ausrichten
            sizeText = g.MeasureString(sText, Font31, size)
            recSpalte4.Width = sizeText.Width
            recSpalte4.Height = sizeText.Height
            g.DrawString(sText, Font31, Brushes.Black, recSpalte4)
            ' Each answer adds its height plus 1 mm; BerechneHoeheFrage_mm repeats exactly this
            ' sum, so PrintPage's look-ahead matches the frame drawn here.
            yStartAntwort = recSpalte4.Bottom + vertAbstand_mm
        Next

        'Rechteck zeichnen
        Dim FrageHoehe_mm As Single = yStartAntwort - yEnd_mm
        Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)
        Dim recFrage As RectangleF
        recFrage.X = m_DruckbereichSeite_mm.X
        recFrage.Y = yStart_mm
        recFrage.Height = FrageHoehe_mm
        recFrage.Width = gesamtBreiteSeite_mm
        g.DrawRectangle(myPenRahmen, recFrage.X, recFrage.Y, recFrage.Width, recFrage.Height)
        m_CurY = recFrage.Bottom          'Y-Cursor auf Startposition nach dem letzten Element "buchen"

        ' Switches to display units; the next helper sets Millimeter again before it draws.
        g.PageUnit = GraphicsUnit.Display                          'nach den mm-Ausgaben wieder auf Seiteneinheiten zurückstellen
        Font31.Dispose()
        Font32.Dispose()
        myPenRahmen.Dispose()
        sfmt.Dispose()

    End Sub
    ''' <summary>
    ''' Returns the frame height PrintFrage would draw for the question at m_idxDS, without drawing:
    ''' 1 mm, the question text height and 1 mm, plus each answer's height and 1 mm, measured at the
    ''' same wrap widths. Example: text 8.5 mm and two answers of 4.2 mm give 1 + 8.5 + 1 + 4.2 + 1
    ''' + 4.2 + 1 = 20.9 mm.
    ''' </summary>
    Private Function BerechneHoeheFrage_mm(ByVal g As System.Drawing.Graphics, ByVal objFrage As IFrage) As Single


        Dim yStart_mm As Single = m_CurY

        ' Millimetres are needed so MeasureString reports values comparable with m_CurY.
        g.PageUnit = GraphicsUnit.Millimeter        'Alle Ausgaben erfolgen in mm. Am Ende immer den Standard wiederherstellen!

        Dim gesamtBreiteSeite_mm As Single = m_DruckbereichSeite_mm.Width - m_cBreiteLinieKasten_mm                 'Breite der Seite
        Dim spalte1Breite_mm As Single = 5
        Dim spalte2Breite_mm As Single = 5
        Dim spalte3Breite_mm As Single = 20
        Dim spalte4Breite_mm As Single = 10
        Dim vertAbstand_mm As Single = 1
        Dim horzAbstand_mm As Single = 1

        Dim Font31 As Font = New Font("Arial", 10, FontStyle.Regular)
        Dim Font32 As Font = New Font("Arial", 10, FontStyle.Bold)

        Dim sText As String
        Dim sizeText As SizeF
        Dim recSpalte4 As RectangleF

        Dim yEndHeader_mm As Single = yStart_mm + vertAbstand_mm

        Dim size As SizeF
        size.Width = gesamtBreiteSeite_mm - spalte4Breite_mm - horzAbstand_mm
        size.Height = 0
        ' PrintPage calls this after advancing the index, so it measures the question to be
        ' printed next.
        sText = m_Aufgabenheft.Fragen(m_idxDS).Text.ToString
        sizeText = g.MeasureString(sText, Font32, size)
        yEndHeader_mm = yEndHeader_mm + sizeText.Height + vertAbstand_mm
        Dim ObjAntwort As IAntwort
        For Each ObjAntwort In m_Aufgabenheft.Fragen(m_idxDS).AuswahlAntworten
            sText = ObjAntwort.Text.ToString
            size.Width = gesamtBreiteSeite_mm - spalte3Breite_mm - horzAbstand_mm
            size.Height = 0
            'rechte Spalte, Text rechtsbündig ausrichten
            sizeText = g.MeasureString(sText, Font31, size)
            recSpalte4.Width = sizeText.Width
            recSpalte4.Height = sizeText.Height
            yEndHeader_mm = yEndHeader_mm + sizeText.Height + vertAbstand_mm
        Next
        ' Restores display units; PrintFrage sets Millimeter again before drawing.
        g.PageUnit = GraphicsUnit.Display                          'nach den mm-Ausgaben wieder auf Seiteneinheiten zurückstellen
        Font31.Dispose()
        Font32.Dispose()
        Return yEndHeader_mm - yStart_mm

    End Function
    ''' <summary>
    ''' Draws the column heads a, b, c, d, R and F above the circle and box positions of one answer
    ''' column and moves m_CurY down one row height; it relies on the caller having set PageUnit to
    ''' Millimeter.
    ''' </summary>
    Private Sub PrintSpalteHeaderMultChoice(ByVal g As System.Drawing.Graphics, ByVal iSpalte As Integer)
        Dim FontHeadline As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim sfmt As New StringFormat()
        sfmt.Alignment = StringAlignment.Center

        Dim SpaltenBreite_mm As Single = m_DruckbereichSeite_mm.Width / 2

        Dim rec As RectangleF
        Dim s As String
        Dim xIstStartSpalte_mm As Single            'Hier soll um die Seite herum zentriert werden

        Dim yIstStart_mm As Single = m_CurY

        ' Column 1 ends at the page middle and column 2 at the printable right edge; the marking
        ' block is laid out leftward from there.
        If iSpalte = 1 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left + SpaltenBreite_mm Else xIstStartSpalte_mm = m_DruckbereichSeite_mm.Right

        'rechten Rand DruckbereichSeite einhalten!
        xIstStartSpalte_mm -= m_cMarginRightSpalteMultChoice_mm
        xIstStartSpalte_mm -= 2 * m_cDurchmesserAntwort_mm
        xIstStartSpalte_mm -= m_cHorzAbstWertung_mm
        xIstStartSpalte_mm -= m_cHorzAbstAntwortWertung_mm
        ' After all subtractions the first letter sits 42.4 mm left of the column edge, the same X
        ' as the first circle in PrintFrageMultChoice and PrintFrageLoesung.
        xIstStartSpalte_mm = xIstStartSpalte_mm - 4 * m_cDurchmesserAntwort_mm - 3 * m_cHorzAbstAntworten_mm

        'AnkreuzSpaltenHeader1: a
        s = "a"
        rec.X = xIstStartSpalte_mm
        ' Bottom-aligns the letter in the 5.4 mm row so it sits directly above its circle.
        rec.Y = yIstStart_mm + m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontHeadline).Height
        rec.Width = m_cDurchmesserAntwort_mm
        rec.Height = m_cHoeheZeileMultChoice_mm
        g.DrawString(s, FontHeadline, Brushes.Black, rec, sfmt)
        s = "b"
        ' Letters step by circle width plus 1 mm, i.e. 6.4 mm, matching the circles.
        rec.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstAntworten_mm, 0)
        rec.Y = yIstStart_mm + m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontHeadline).Height
        g.DrawString(s, FontHeadline, Brushes.Black, rec, sfmt)
        s = "c"
        rec.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstAntworten_mm, 0)
        rec.Y = yIstStart_mm + m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontHeadline).Height
        g.DrawString(s, FontHeadline, Brushes.Black, rec, sfmt)
        s = "d"
        rec.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstAntworten_mm, 0)
        rec.Y = yIstStart_mm + m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontHeadline).Height
        g.DrawString(s, FontHeadline, Brushes.Black, rec, sfmt)

        'Wertungsspalte: richtig / falsch
        s = "R"
        ' The larger 3 mm gap separates the answer circles from the scoring boxes; F then follows
        ' after 1 mm.
        rec.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstAntwortWertung_mm, 0)
        rec.Y = yIstStart_mm + m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontHeadline).Height
        g.DrawString(s, FontHeadline, Brushes.Black, rec, sfmt)
        s = "F"
        rec.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstWertung_mm, 0)
        rec.Y = yIstStart_mm + m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontHeadline).Height
        g.DrawString(s, FontHeadline, Brushes.Black, rec, sfmt)

        ' The header takes exactly one row height; PrintPage adds the 1 mm row gap after it.
        m_CurY += m_cHoeheZeileMultChoice_mm
        FontHeadline.Dispose()
        sfmt.Dispose()

    End Sub
    ''' <summary>
    ''' Draws one blank answer-sheet row for question m_idxDS in the given column: the label with
    ''' the one-based number, four empty circles and two empty scoring boxes, then moves m_CurY down
    ''' one row.
    ''' </summary>
    Private Sub PrintFrageMultChoice(ByVal g As System.Drawing.Graphics, ByVal iSpalte As Integer)
        Dim FontAntwort As Font = New Font("Arial", 10, FontStyle.Bold)
        Dim i As Integer
        Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)

        Dim SpaltenBreite_mm As Single = m_DruckbereichSeite_mm.Width / 2

        Dim recLeft As RectangleF
        Dim s As String
        Dim xIstStartSpalte_mm As Single            'Hier soll um die Seite herum zentriert werden
        Dim yIstStart_mm As Single = m_CurY

        ' Column 1 starts at the printable left edge, column 2 at the page middle.
        If iSpalte = 1 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left Else xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left + SpaltenBreite_mm

        s = "Frage " + (m_idxDS + 1).ToString
        recLeft.X = xIstStartSpalte_mm + m_cMarginLeftSpalteMultChoice_mm
        ' Centres the label vertically in the 5.4 mm row.
        recLeft.Y = yIstStart_mm + (m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontAntwort).Height) / 2
        recLeft.Width = g.MeasureString(s, FontAntwort).Width
        g.DrawString(s, FontAntwort, Brushes.Black, recLeft)

        'rechten Rand DruckbereichSeite einhalten!
        If iSpalte = 1 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left + SpaltenBreite_mm Else xIstStartSpalte_mm = m_DruckbereichSeite_mm.Right
        xIstStartSpalte_mm -= m_cMarginRightSpalteMultChoice_mm
        xIstStartSpalte_mm -= 2 * m_cDurchmesserAntwort_mm
        xIstStartSpalte_mm -= m_cHorzAbstWertung_mm
        xIstStartSpalte_mm -= m_cHorzAbstAntwortWertung_mm
        xIstStartSpalte_mm = xIstStartSpalte_mm - 4 * m_cDurchmesserAntwort_mm - 3 * m_cHorzAbstAntworten_mm

        recLeft.X = xIstStartSpalte_mm
        recLeft.Y = yIstStart_mm
        ' Shrinks the slot by the pen width so each stroke stays inside its 5.4 mm slot.
        recLeft.Width = m_cDurchmesserAntwort_mm - m_cBreiteLinieKasten_mm
        recLeft.Height = m_cHoeheZeileMultChoice_mm - m_cBreiteLinieKasten_mm
        g.DrawEllipse(myPenRahmen, recLeft)
        ' Three more circles after the first, each 6.4 mm further right.
        For i = 1 To 3
            recLeft.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstAntworten_mm, 0)
            g.DrawEllipse(myPenRahmen, recLeft)
        Next
        'Punkte für die Wertung richtig und falsch
        recLeft.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstAntwortWertung_mm, 0)
        g.DrawRectangle(myPenRahmen, recLeft.X, recLeft.Y, recLeft.Width, recLeft.Height)
        recLeft.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstWertung_mm, 0)
        g.DrawRectangle(myPenRahmen, recLeft.X, recLeft.Y, recLeft.Width, recLeft.Height)


        m_CurY += m_cHoeheZeileMultChoice_mm
        ' True for index 9, 19, … (the 10th, 20th question) unless it is the last one; the extra 1
        ' mm and the line then count against the space of the following rows.
        If m_idxDS Mod 10 = 9 And m_idxDS < m_Aufgabenheft.Fragen.Count - 1 Then
            'alle 10 Fragen eine horizontale Linie einziehen, ausser am Ende und die Berechnungsspalte frei lassen
            m_CurY += m_cVertAbstZeilenMultChoice_mm
            'Linie links der Antworten beginnen
            If iSpalte = 1 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left Else xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left + SpaltenBreite_mm
            ' The separator spans the full column width from the column's left edge.
            g.DrawLine(myPenRahmen, xIstStartSpalte_mm, m_CurY, xIstStartSpalte_mm + SpaltenBreite_mm, m_CurY)
        End If
        FontAntwort.Dispose()
        myPenRahmen.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the framed scoring footer in the bottom 12 mm of the printable area: counts of right,
    ''' wrong and invalid answers above a horizontal midline, and date, pass/fail circles and
    ''' examiner signature below it.
    ''' </summary>
    Private Sub PrintPageFooterMultChoice(ByVal g As System.Drawing.Graphics)
        Dim rec As RectangleF = New RectangleF
        Dim FontZeile1 As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim FontText As Font = New Font("Arial", 10, FontStyle.Regular)
        Dim lOffset_mm As Single = 1
        Dim abstandZwischenZeilen_mm As Single = 10
        Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)

        rec.X = m_DruckbereichSeite_mm.Left
        ' Height comes from BerechneHoeheFusszeile_mm, the same value PrintPage reserves, so the
        ' footer fills exactly the space kept free.
        rec.Y = m_DruckbereichSeite_mm.Bottom - BerechneHoeheFusszeile_mm(g)
        rec.Width = m_DruckbereichSeite_mm.Width - m_cBreiteLinieKasten_mm
        rec.Height = BerechneHoeheFusszeile_mm(g) - m_cBreiteLinieKasten_mm
        g.DrawRectangle(myPenRahmen, rec.X, rec.Y, rec.Width, rec.Height)

        ' spalte 1 ist schmal 
        Dim Spalte1Breite_mm As Single = 32

        'Horzontale Linie zwischen erster und 2. Zeile zeichnen
        Dim yMitteSpalte1 As Single = rec.Y + rec.Height / 2
        ' The midline starts 32 mm in, leaving the first column undivided for its two labels.
        g.DrawLine(myPenRahmen, rec.X + Spalte1Breite_mm, yMitteSpalte1, rec.Right, yMitteSpalte1)

        'Spalte1, 1st line
        Dim s As String = "Auswertung"
        Dim recSpalte1Zeile1 As RectangleF
        recSpalte1Zeile1.X = rec.X + lOffset_mm
        recSpalte1Zeile1.Width = Spalte1Breite_mm - (2 * lOffset_mm)
        recSpalte1Zeile1.Height = g.MeasureString(s, FontZeile1).Height
        ' Labels in the upper half are bottom-aligned on the midline.
        recSpalte1Zeile1.Y = yMitteSpalte1 - recSpalte1Zeile1.Height
        g.DrawString(s, FontZeile1, Brushes.Black, recSpalte1Zeile1)

        'Spalte 2 
        s = "Richtige Antworten: "
        recSpalte1Zeile1.Offset(Spalte1Breite_mm + lOffset_mm, 0)
        recSpalte1Zeile1.Width = g.MeasureString(s, FontText).Width
        recSpalte1Zeile1.Height = g.MeasureString(s, FontText).Height
        recSpalte1Zeile1.Y = yMitteSpalte1 - recSpalte1Zeile1.Height
        g.DrawString(s, FontText, Brushes.Black, recSpalte1Zeile1)

        'Spalte 3 
        s = "Falsche Antworten: "
        ' Moves right by a third of the frame width left over after the previous label's width,
        ' measured from that label's left edge.
        recSpalte1Zeile1.Offset((rec.Width - recSpalte1Zeile1.Width) / 3, 0)
        recSpalte1Zeile1.Width = g.MeasureString(s, FontText).Width
        recSpalte1Zeile1.Height = g.MeasureString(s, FontText).Height
        recSpalte1Zeile1.Y = yMitteSpalte1 - recSpalte1Zeile1.Height
        g.DrawString(s, FontText, Brushes.Black, recSpalte1Zeile1)

        'Spalte 4 
        s = "Ungültige Antworten: "
        recSpalte1Zeile1.Offset((rec.Width - recSpalte1Zeile1.Width) / 3, 0)
        recSpalte1Zeile1.Width = g.MeasureString(s, FontText).Width
        recSpalte1Zeile1.Height = g.MeasureString(s, FontText).Height
        recSpalte1Zeile1.Y = yMitteSpalte1 - recSpalte1Zeile1.Height
        g.DrawString(s, FontText, Brushes.Black, recSpalte1Zeile1)

        '2. Zeile, links der am-Block
        s = "am: "
        recSpalte1Zeile1.X = rec.X + lOffset_mm
        recSpalte1Zeile1.Width = Spalte1Breite_mm - (2 * lOffset_mm)
        recSpalte1Zeile1.Height = g.MeasureString(s, FontText).Height
        recSpalte1Zeile1.Y = yMitteSpalte1 + lOffset_mm
        g.DrawString(s, FontText, Brushes.Black, recSpalte1Zeile1)

        'Spalte 2, 2. Zeile; Text Bestanden
        s = "Bestanden: "
        recSpalte1Zeile1.Offset(Spalte1Breite_mm + lOffset_mm, 0)
        recSpalte1Zeile1.Width = g.MeasureString(s, FontText).Width
        recSpalte1Zeile1.Height = g.MeasureString(s, FontText).Height
        g.DrawString(s, FontText, Brushes.Black, recSpalte1Zeile1)

        'Spalte 2, 2. Zeile; Kreis Bestanden
        Dim recEllipseBestanden As RectangleF
        recEllipseBestanden.X = recSpalte1Zeile1.Right + lOffset_mm
        recEllipseBestanden.Y = recSpalte1Zeile1.Y
        ' Circle diameter derived from the footer: (12 - 0.35)/2 - 2 = 3.825 mm, so it fits the
        ' lower half.
        recEllipseBestanden.Height = rec.Height / 2 - 2 * lOffset_mm
        recEllipseBestanden.Width = recEllipseBestanden.Height
        g.DrawEllipse(myPenRahmen, recEllipseBestanden)

        'Spalte 3, 2. Zeile; Text nicht Bestanden
        s = "Nicht bestanden: "
        ' The next label starts 10 mm after the previous label's text; the 1 mm offset plus 3.825
        ' mm circle lie inside that gap.
        recSpalte1Zeile1.Offset(abstandZwischenZeilen_mm + recSpalte1Zeile1.Width, 0)
        recSpalte1Zeile1.Width = g.MeasureString(s, FontText).Width
        recSpalte1Zeile1.Height = g.MeasureString(s, FontText).Height
        g.DrawString(s, FontText, Brushes.Black, recSpalte1Zeile1)

        'Spalte 3, 2. Zeile; Kreis nicht Bestanden
        recEllipseBestanden.X = recSpalte1Zeile1.Right + lOffset_mm
        g.DrawEllipse(myPenRahmen, recEllipseBestanden)

        'Spalte 4, 2. Zeile, Unterschrift Prüfer
        s = "Unterschrift Prüfer: "
        recSpalte1Zeile1.Offset(abstandZwischenZeilen_mm + recSpalte1Zeile1.Width, 0)
        recSpalte1Zeile1.Width = g.MeasureString(s, FontText).Width
        recSpalte1Zeile1.Height = g.MeasureString(s, FontText).Height
        g.DrawString(s, FontText, Brushes.Black, recSpalte1Zeile1)
        FontZeile1.Dispose()
        FontText.Dispose()
        myPenRahmen.Dispose()

    End Sub
    ''' <summary>
    ''' Fixed footer height of 12 mm; PrintPage subtracts it plus 3 mm from the printable bottom in
    ''' the answer and solution phases. The Graphics argument is not used.
    ''' </summary>
    Private Function BerechneHoeheFusszeile_mm(ByVal g As System.Drawing.Graphics) As Single
        Dim Hoehe_mm As Single = 12
        Return Hoehe_mm
    End Function
    ''' <summary>
    ''' Draws the solution-matrix header from the printable top like the answer-sheet header, but
    ''' the framed block holds fields for the number of candidates and of certificates handed out;
    ''' m_CurY ends at the frame's lower edge.
    ''' </summary>
    Private Sub PrintPageHeaderLoesung(ByVal g As System.Drawing.Graphics)
        Dim sfmt As New StringFormat()
        sfmt.Alignment = StringAlignment.Far        'rechtsbündig ausrichten

        g.PageUnit = GraphicsUnit.Millimeter        'Alle Ausgaben erfolgen in mm

        Dim yStart_mm As Single = m_DruckbereichSeite_mm.Y
        Dim breiteZeile_mm As Single = m_DruckbereichSeite_mm.Width - m_cBreiteLinieKasten_mm
        'kompletten Header-Klotz mit einen Rahmen versehen
        Dim recRahmen As RectangleF
        recRahmen.X = m_DruckbereichSeite_mm.X
        recRahmen.Width = breiteZeile_mm
        Dim Zeile1lOffset_mm As Single = 1              'kleiner rand rechts und links
        Dim yabstand_mm As Single = 1
        Dim FontZeile1 As Font = New Font("Arial", 14, FontStyle.Bold)
        Dim FontZeile2 As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim FontZeile3 As Font = New Font("Arial", 10, FontStyle.Regular)

        'Zeile 1
        Dim sZeile1 As String = "Lösungsmatrix zur SOLMEVIO-Prüfung von Führungskräften"
        Dim sizeZeile1 As SizeF = g.MeasureString(sZeile1, FontZeile1)
        Dim rZeile1 As RectangleF
        rZeile1.X = m_DruckbereichSeite_mm.X
        rZeile1.Y = yStart_mm
        rZeile1.Width = sizeZeile1.Width
        rZeile1.Height = sizeZeile1.Height
        g.DrawString(sZeile1, FontZeile1, Brushes.Black, rZeile1)

        'Zeile 2
        Dim yNextBlock_mm As Single = rZeile1.Bottom + yabstand_mm
        sZeile1 = "Ort: " & m_Aufgabenheft.Ort
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile3)
        rZeile1.X = m_DruckbereichSeite_mm.X
        rZeile1.Y = yNextBlock_mm
        rZeile1.Width = breiteZeile_mm / 3 - Zeile1lOffset_mm
        rZeile1.Height = sizeZeile1.Height
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)

        rZeile1.Offset(breiteZeile_mm / 3, 0)
        sZeile1 = "Datum: " & m_Aufgabenheft.Datum
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)

        rZeile1.Offset(breiteZeile_mm / 3, 0)
        sZeile1 = "Aufgabenheft-Nr: " & m_Aufgabenheft.HeftNr
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)

        'Rahmen beginnt unter Zeile 2
        yNextBlock_mm = rZeile1.Bottom + yabstand_mm
        recRahmen.Y = yNextBlock_mm
        'Zeile 3
        yNextBlock_mm = yNextBlock_mm + yabstand_mm
        sZeile1 = "Prüfungsteilnehmer"
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile2)
        rZeile1.X = m_DruckbereichSeite_mm.X + Zeile1lOffset_mm
        rZeile1.Y = yNextBlock_mm
        rZeile1.Width = sizeZeile1.Width
        rZeile1.Height = sizeZeile1.Height

        'Zeile 4
        yNextBlock_mm = rZeile1.Bottom + yabstand_mm
        sZeile1 = "Anzahl der Kandidaten: "
        sizeZeile1 = g.MeasureString(sZeile1, FontZeile2)
        rZeile1.X = m_DruckbereichSeite_mm.X + Zeile1lOffset_mm
        rZeile1.Y = yNextBlock_mm
        rZeile1.Width = (breiteZeile_mm - 2 * Zeile1lOffset_mm) / 3 - Zeile1lOffset_mm
        rZeile1.Height = sizeZeile1.Height
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)

        rZeile1.Offset((breiteZeile_mm - 2 * Zeile1lOffset_mm) / 3, 0)
        sZeile1 = "Anzahl der überreichten SOLMEVIO-Personalzertifikate: "
        ' Widened to the measured text width so the long label stays on one line.
        rZeile1.Width = g.MeasureString(sZeile1, FontZeile3).Width
        g.DrawString(sZeile1, FontZeile3, Brushes.Black, rZeile1)

        yNextBlock_mm = rZeile1.Bottom + yabstand_mm
        Dim HeaderHoehe_mm As Single = yNextBlock_mm - recRahmen.Y
        recRahmen.Height = HeaderHoehe_mm
        Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)
        g.DrawRectangle(myPenRahmen, recRahmen.X, recRahmen.Y, recRahmen.Width, recRahmen.Height)

        m_CurY = recRahmen.Bottom          'Y-Cursor auf Startposition nach dem Header "buchen"
        FontZeile1.Dispose()
        FontZeile2.Dispose()
        FontZeile3.Dispose()
        myPenRahmen.Dispose()
        sfmt.Dispose()
    End Sub
    ''' <summary>
    ''' Draws one solution row for question m_idxDS: the label, the question's Kuerzel in
    ''' parentheses 23 mm into the column, and the four circles with the one matching
    ''' RichtigeAntwort filled; the scoring boxes stay empty.
    ''' </summary>
    Private Sub PrintFrageLoesung(ByVal g As System.Drawing.Graphics, ByVal iSpalte As Integer)
        Dim RichtigeAntwortEinzugX_mm As Single = 23
        Dim RichtigeAntwortEinzugY_mm As Single = 10

        Dim ObjFrage As IFrage = m_Aufgabenheft.Fragen(m_idxDS)
        Dim FontAntwort As Font = New Font("Arial", 10, FontStyle.Bold)
        Dim FontRichtig As Font = New Font("Arial", 8, FontStyle.Regular)
        Dim i As Integer
        Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)

        Dim SpaltenBreite_mm As Single = m_DruckbereichSeite_mm.Width / 2

        Dim recLeft As RectangleF
        Dim s As String
        Dim xIstStartSpalte_mm As Single            'Hier soll um die Seite herum zentriert werden
        Dim yIstStart_mm As Single = m_CurY

        ' Only the values 1 and 2 set a start; any other value leaves it at 0.
        If iSpalte = 1 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left
        If iSpalte = 2 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left + SpaltenBreite_mm

        'Fragen-Nummer
        s = "Frage " + (m_idxDS + 1).ToString
        recLeft.X = xIstStartSpalte_mm + m_cMarginLeftSpalteMultChoice_mm
        recLeft.Y = yIstStart_mm + (m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontAntwort).Height) / 2
        recLeft.Width = g.MeasureString(s, FontAntwort).Width
        g.DrawString(s, FontAntwort, Brushes.Black, recLeft)

        'Antwort (a-d)
        recLeft.X = xIstStartSpalte_mm + RichtigeAntwortEinzugX_mm
        s = "(" & ObjFrage.Kuerzel.ToString & ")"
        recLeft.Y = yIstStart_mm + (m_cHoeheZeileMultChoice_mm - g.MeasureString(s, FontRichtig).Height) / 2
        recLeft.Width = g.MeasureString(s, FontRichtig).Width
        g.DrawString(s, FontRichtig, Brushes.Black, recLeft)


        'rechten Rand DruckbereichSeite einhalten!
        If iSpalte = 1 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left + SpaltenBreite_mm
        If iSpalte = 2 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Right
        xIstStartSpalte_mm -= m_cMarginRightSpalteMultChoice_mm
        xIstStartSpalte_mm -= 2 * m_cDurchmesserAntwort_mm
        xIstStartSpalte_mm -= m_cHorzAbstWertung_mm
        xIstStartSpalte_mm -= m_cHorzAbstAntwortWertung_mm
        xIstStartSpalte_mm = xIstStartSpalte_mm - 4 * m_cDurchmesserAntwort_mm - 3 * m_cHorzAbstAntworten_mm

        recLeft.X = xIstStartSpalte_mm
        recLeft.Y = yIstStart_mm
        recLeft.Width = m_cDurchmesserAntwort_mm - m_cBreiteLinieKasten_mm
        recLeft.Height = m_cHoeheZeileMultChoice_mm - m_cBreiteLinieKasten_mm
        g.DrawEllipse(myPenRahmen, recLeft)
        ' Compared as text: "a" fills the first circle, and "b", "c", "d" fill the loop's 1st, 2nd
        ' and 3rd further circle; any other value fills none.
        If ObjFrage.RichtigeAntwort.ToString = "a" Then
            g.FillEllipse(Brushes.Black, recLeft)
        End If
        For i = 1 To 3
            recLeft.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstAntworten_mm, 0)
            g.DrawEllipse(myPenRahmen, recLeft)
            Select Case ObjFrage.RichtigeAntwort.ToString
                Case "b"
                    If i = 1 Then g.FillEllipse(Brushes.Black, recLeft)
                Case "c"
                    If i = 2 Then g.FillEllipse(Brushes.Black, recLeft)
                Case "d"
                    If i = 3 Then g.FillEllipse(Brushes.Black, recLeft)
            End Select
        Next
        recLeft.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstAntwortWertung_mm, 0)
        g.DrawRectangle(myPenRahmen, recLeft.X, recLeft.Y, recLeft.Width, recLeft.Height)
        recLeft.Offset(m_cDurchmesserAntwort_mm + m_cHorzAbstWertung_mm, 0)
        g.DrawRectangle(myPenRahmen, recLeft.X, recLeft.Y, recLeft.Width, recLeft.Height)

        m_CurY += m_cHoeheZeileMultChoice_mm
        ' Same every-ten separator as on the answer sheet, so rows of both sheets line up.
        If m_idxDS Mod 10 = 9 And m_idxDS < m_Aufgabenheft.Fragen.Count - 1 Then
            'alle 10 Fragen eine horizontale Linie einziehen, ausser am Ende und die Berechnungsspalte frei lassen
            m_CurY += m_cVertAbstZeilenMultChoice_mm
            'Linie links der Antworten beginnen
            If iSpalte = 1 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left
            If iSpalte = 2 Then xIstStartSpalte_mm = m_DruckbereichSeite_mm.Left + SpaltenBreite_mm
            g.DrawLine(myPenRahmen, xIstStartSpalte_mm, m_CurY, xIstStartSpalte_mm + SpaltenBreite_mm, m_CurY)
        End If
        FontAntwort.Dispose()
        FontRichtig.Dispose()
        myPenRahmen.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the framed 12 mm footer of the solution matrix with a two-line label at the left and a
    ''' vertical divider right after the lower label, leaving the rest of the frame free for stamp
    ''' and signature.
    ''' </summary>
    Private Sub PrintPageFooterLoesung(ByVal g As System.Drawing.Graphics)
        Dim rec As RectangleF = New RectangleF
        Dim FontHeadline As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim FontText As Font = New Font("Arial", 10, FontStyle.Regular)
        Dim lOffset_mm As Single = 1
        Dim myPenRahmen As Pen = New Pen(Color.Black, m_cBreiteLinieKasten_mm)

        rec.X = m_DruckbereichSeite_mm.Left
        rec.Y = m_DruckbereichSeite_mm.Bottom - BerechneHoeheFusszeile_mm(g)
        rec.Width = m_DruckbereichSeite_mm.Width - m_cBreiteLinieKasten_mm
        rec.Height = BerechneHoeheFusszeile_mm(g) - m_cBreiteLinieKasten_mm

        Dim yMitteSpalte1 As Single = rec.Y + rec.Height / 2
        g.DrawRectangle(myPenRahmen, rec.X, rec.Y, rec.Width, rec.Height)

        'Spalte1, 1st line
        Dim s As String = "Prüfung durch"
        Dim recSpalte1Zeile1 As RectangleF
        recSpalte1Zeile1.X = rec.X + lOffset_mm
        recSpalte1Zeile1.Width = g.MeasureString(s, FontHeadline).Width
        recSpalte1Zeile1.Height = g.MeasureString(s, FontHeadline).Height
        recSpalte1Zeile1.Y = yMitteSpalte1 - recSpalte1Zeile1.Height
        g.DrawString(s, FontHeadline, Brushes.Black, recSpalte1Zeile1)
        'Spalte1, 2nd line
        s = "(Stempel/Unterschrift) "
        recSpalte1Zeile1.X = rec.X + lOffset_mm
        recSpalte1Zeile1.Width = g.MeasureString(s, FontText).Width
        recSpalte1Zeile1.Height = g.MeasureString(s, FontText).Height
        recSpalte1Zeile1.Y = yMitteSpalte1 + lOffset_mm
        g.DrawString(s, FontText, Brushes.Black, recSpalte1Zeile1)
        ' The divider's X is the right edge of the lower label text, so it moves with the measured
        ' width.
        g.DrawLine(myPenRahmen, recSpalte1Zeile1.Right, rec.Top, recSpalte1Zeile1.Right, rec.Bottom)
        FontHeadline.Dispose()
        FontText.Dispose()
        myPenRahmen.Dispose()

    End Sub


End Class
