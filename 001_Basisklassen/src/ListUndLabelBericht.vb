''' <summary>
''' Wraps a List &amp; Label report engine so a list project can be bound to table data, given named
''' variables, and printed as a preview, sent to a printer or exported as PDF, optionally after
''' opening it in the designer. Callers set the properties and add variables, then must call
''' DatenBinden before Ausgeben; Ausgeben checks the bound flag, the report name and the title
''' first. Whenever the engine raises AutoDefineNewPage, the variables collected in
''' _ÜbergabeVariablen are handed to it. While printing, DrawTableLine records the current row
''' index, and DrawTableField reads that row's symbol columns from _AusgabeTable to paint line
''' bitmaps into table cells.
''' </summary>
Public Class ListUndLabelBericht
    Private WithEvents _Bericht As New combit.ListLabel16.ListLabel
    Private _ReportName As String
    Private _Vorschau As Boolean
    Private _DesignMode As Boolean
    Private _AlsPdf As Boolean
    Private _MitDruckMenu As Boolean
    Private _PdfFileName As String
    ''' <summary>
    ''' The title is kept as a variable named "ReportTitel", so once DatenBinden adds it to the
    ''' variable list it reaches the report like any other variable; the ReportTitel property reads
    ''' and writes its value.
    ''' </summary>
    Private _ReportTitel As New ÜbergabeVariable("ReportTitel")
    ''' <summary>
    ''' Source of rows for the parameterless DatenBinden, so it must be set before that call.
    ''' </summary>
    Private _Daten As DatenbankDaten
    Private _ReportDataset As DataSet
    ''' <summary>
    ''' Name/value pairs passed to the engine on every AutoDefineNewPage; filled by callers, by
    ''' DatenBinden and by FarbenHinzufügen.
    ''' </summary>
    Private _ÜbergabeVariablen As New List(Of ÜbergabeVariable)
    ''' <summary>
    ''' Only a successful DatenBinden sets this, and Ausgeben refuses to run while it is False.
    ''' </summary>
    Private _DatenSindGebunden As Boolean
    Private _AutoMasterMode As combit.ListLabel16.LlAutoMasterMode
    ''' <summary>
    ''' Used as the DataView sort expression in DatenBinden, so it must follow DataView sort syntax,
    ''' such as column names with ASC or DESC.
    ''' </summary>
    Private _Sortierung As String
    ''' <summary>
    ''' Sorted copy of the bound rows; it is both bound to the engine and read by DrawTableField
    ''' with the printed line index, so rows are looked up in the same order they were bound.
    ''' </summary>
    Private _AusgabeTable As DataTable
    ''' <summary>
    ''' Index of the table line being drawn; _Bericht_DrawTableLine writes it and
    ''' _Bericht_DrawTableField reads it.
    ''' </summary>
    Private _AusgabeZeile As Integer

    Public Property ReportName() As String
        Get
            Return _ReportName
        End Get
        Set(ByVal value As String)
            _ReportName = value
        End Set
    End Property

    Public Property Vorschau() As Boolean
        Get
            Return _Vorschau
        End Get
        Set(ByVal value As Boolean)
            _Vorschau = value
        End Set
    End Property

    Public Property DesignMode() As Boolean
        Get
            Return _DesignMode
        End Get
        Set(ByVal value As Boolean)
            _DesignMode = value
        End Set
    End Property

    Public Property AlsPdf() As Boolean
        Get
            Return _AlsPdf
        End Get
        Set(ByVal value As Boolean)
            _AlsPdf = value
        End Set
    End Property

    Public Property MitDruckMenu() As Boolean
        Get
            Return _MitDruckMenu
        End Get
        Set(ByVal value As Boolean)
            _MitDruckMenu = value
        End Set
    End Property

    Public Property PdfFileName() As String
        Get
            Return _PdfFileName
        End Get
        Set(ByVal value As String)
            _PdfFileName = value
        End Set
    End Property


    ''' <summary>
    ''' Goes through the value of the _ReportTitel variable rather than a separate field.
    ''' </summary>
    Public Property ReportTitel() As String
        Get
            Return _ReportTitel.Wert
        End Get
        Set(ByVal value As String)
            _ReportTitel.Wert = value
        End Set
    End Property

    Public Property Daten() As DatenbankDaten
        Get
            Return _Daten
        End Get
        Set(ByVal value As DatenbankDaten)
            _Daten = value
        End Set
    End Property

    Public Property ReportDataset() As DataSet
        Get
            Return _ReportDataset
        End Get
        Set(ByVal value As DataSet)
            _ReportDataset = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, so entries added through it reach the report just like those from
    ''' ÜbergabeVariableHinzufügen.
    ''' </summary>
    Public ReadOnly Property ÜbergabeVariablen() As List(Of ÜbergabeVariable)
        Get
            Return _ÜbergabeVariablen
        End Get
    End Property


    ''' <summary>
    ''' Linear search by exact name that returns the first match. If no entry has that name, an
    ''' error is reported and a new variable named "&lt;leer&gt;" with value "-1" is returned; it is
    ''' not in the list, so changing it has no effect on the report.
    ''' </summary>
    Default Public ReadOnly Property ÜbergabeVariable(ByVal Name As String) As ÜbergabeVariable
        Get
            Dim V As ÜbergabeVariable

            For Each V In _ÜbergabeVariablen
                If V.VariablenName = Name Then
                    Return V
                End If
            Next

            FehlermeldungIntern("Die ÜbergabeVariable " & Name & " existiert nicht.", "ListUndLabelBericht", "ÜbergabeVariable")

            Dim V2 As New ÜbergabeVariable("<leer>", _
                                          "-1", _
                                          DbType.String)

            Return V2
        End Get
    End Property

    ''' <summary>
    ''' Replaces the first variable with a matching name by a new one holding Wert, always typed
    ''' DbType.String whatever type the old entry had. If no name matches, an error is reported,
    ''' nothing is added and the result is False.
    ''' </summary>
    Public Function ÜbergabeWertSetzen(ByVal Variable As String, ByVal Wert As Object) As Boolean
        Dim I As Int16

        For I = 0 To _ÜbergabeVariablen.Count - 1
            If _ÜbergabeVariablen.Item(I).VariablenName = Variable Then
                _ÜbergabeVariablen.Item(I) = New ÜbergabeVariable(Variable, Wert, _
                                                                  DbType.String)
                Return True
            End If
        Next

        FehlermeldungIntern("Die ÜbergabeVariable " & Variable & " existiert nicht.", "ListUndLabelBericht", "ÜbergabeWertSetzen")

        Return False

    End Function

    Public Property AutoMasterMode() As combit.ListLabel16.LlAutoMasterMode
        Get

            Return _AutoMasterMode

        End Get
        Set(ByVal Value As combit.ListLabel16.LlAutoMasterMode)

            _AutoMasterMode = Value

        End Set
    End Property


    ''' <summary>
    ''' The getter converts the engine's LlDebug flags to Boolean, so any nonzero setting reads as
    ''' True; the setter switches between Enabled and no flags.
    ''' </summary>
    Public Property DebugModus() As Boolean
        Get
            Return _Bericht.Debug
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _Bericht.Debug = combit.ListLabel16.LlDebug.Enabled
            Else
                _Bericht.Debug = CType(0, combit.ListLabel16.LlDebug)
            End If

        End Set
    End Property

    Public Property Sortierung() As String
        Get
            Return _Sortierung
        End Get
        Set(ByVal Value As String)
            _Sortierung = Value
        End Set
    End Property


    ''' <summary>
    ''' Appends without checking for an existing name. With duplicate names, both entries are sent
    ''' to the engine, but the indexer and ÜbergabeWertSetzen only see the first.
    ''' </summary>
    Public Sub ÜbergabeVariableHinzufügen(ByVal Name As String, _
                                          ByVal VariablenWert As Object, _
                                          Optional ByVal Type As DbType = DbType.String)

        _ÜbergabeVariablen.Add(New ÜbergabeVariable(Name, _
                                                    VariablenWert, _
                                                    Type))
    End Sub

    ''' <summary>
    ''' Builds the rows from the lookup-resolved view of _Daten when it has lookup tables, and from
    ''' its raw table otherwise.
    ''' </summary>
    Public Function DatenBinden() As Boolean

        Try
            Dim VIEW As DataView

            If _Daten.HasLookupTables Then
                ' The empty filter with CurrentRows keeps all current rows and leaves out deleted
                ' ones; only the order changes.
                VIEW = New DataView(_Daten.DataTableView, "", _Sortierung, DataViewRowState.CurrentRows)
            Else
                VIEW = New DataView(_Daten.DataTable, "", _Sortierung, DataViewRowState.CurrentRows)
            End If
            ' ToTable makes a separate table named "Listenfelder", so later edits to _Daten do not
            ' change the printed rows, and DrawTableField can read the same rows by index.
            _AusgabeTable = VIEW.ToTable("Listenfelder")

            _Bericht.SetDataBinding(_AusgabeTable)

            ' The title variable joins the list only here, so the report receives it only after
            ' binding.
            _ÜbergabeVariablen.Add(_ReportTitel)

            _DatenSindGebunden = True

            Return True

        Catch ex As Exception
            ' On failure the error is reported and the bound flag keeps its previous value.
            Fehlermeldung(ex, Me.ToString(), "DatenBinden")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Binds a member of a caller-supplied DataSet directly. _AusgabeTable is not set here, so the
    ''' bitmap drawing in _Bericht_DrawTableField only runs if an earlier parameterless DatenBinden
    ''' filled it.
    ''' </summary>
    Public Function DatenBinden(ByVal Dataset As DataSet, ByVal DatenMember As String) As Boolean

        Try
            _Bericht.SetDataBinding(Dataset, DatenMember)

            _ÜbergabeVariablen.Add(_ReportTitel)

            _DatenSindGebunden = True

            Return True

        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString(), "DatenBinden")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Registers every entry of _ÜbergabeVariablen with the engine by name and value each time
    ''' AutoDefineNewPage fires; the DbType is not passed on. Errors are reported and not passed
    ''' back to the engine.
    ''' </summary>
    Private Sub VariablenÜbergeben(ByVal sender As Object, ByVal e As combit.ListLabel16.AutoDefineNewPageEventArgs) Handles _Bericht.AutoDefineNewPage

        Dim LL As combit.ListLabel16.ListLabel

        Try
            LL = sender

            For Each V As ÜbergabeVariable In _ÜbergabeVariablen
                LL.Variables.Add(V.VariablenName, V.Wert)
            Next

        Catch ex As Exception
            Fehlermeldung(ex, "ListUndLabelBericht", "VariablenÜbergeben")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the engine's designer on the list project at ReportVerzeichnis plus ReportName. Any
    ''' exception is reported and gives False.
    ''' </summary>
    Private Function DesignAufrufen() As Boolean

        Try

            _Bericht.Design("Design bearbeiten", _
                             combit.ListLabel16.LlProject.List, _
                             Einstellungen.ReportVerzeichnis & _ReportName, _
                             False)

            Return True
        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString(), "ReportDesignAufrufen")
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Checks the preconditions, prepares the engine and the variable list, optionally opens the
    ''' designer, then runs exactly one of PDF export, preview or normal print. Returns True when
    ''' output completes, and False on failure or when the user aborts.
    ''' </summary>
    Public Function Ausgeben() As Boolean

        'Vorbedingungen abfragen.

        If _DatenSindGebunden = False Then
            Fehlermeldung("Es gibt keine gebundenen Daten. Vor der Ausgabe muss die Methode 'DatenBinden' aufgerufen worden sein.", "ListUndLabelBericht", "Ausgeben")
            ' Exit Function leaves the default result False.
            Exit Function
        End If

        If IsNothing(ReportName) = True Then
            Fehlermeldung("Der Reportname wurde nicht festgelegt. (*.lst)", "ListUndLabelBericht", "Ausgeben")
            Exit Function
        End If

        ' ReportTitel returns the title variable's value, so this tests that value rather than the
        ' variable itself.
        If IsNothing(ReportTitel) = True Then
            Fehlermeldung("Der Reporttitel wurde nicht festgelegt. (*.lst)", "ListUndLabelBericht", "Ausgeben")
            Exit Function
        End If

        Try

            ' Engine settings are applied on every call, so property changes made between calls
            ' take effect on the next output.
            _Bericht.AutoMasterMode = _AutoMasterMode

            _Bericht.AddVarsToFields = True
            _Bericht.AddVarsToFields = False

            ' The program and colour variables must be in the list before printing so that
            ' AutoDefineNewPage passes them to the report.
            FarbenHinzufügen()

            If _DesignMode = True Then

                ' If the designer call fails, nothing is printed; if it succeeds, output continues
                ' in the same call.
                If DesignAufrufen() = False Then

                    Return False

                End If

            End If

            _Bericht.AutoBoxType = CType(4, combit.ListLabel16.LlBoxType)

            ' PDF export turns off the print options dialog and writes to _PdfFileName;
            ' MitDruckMenu and Vorschau are ignored in this branch.
            If _AlsPdf = True Then
                _Bericht.AutoShowPrintOptions = False

                _Bericht.ExportOptions(CType(4, combit.ListLabel16.LlExportOption)) = "False"
                _Bericht.ExportOptions(CType(3, combit.ListLabel16.LlExportOption)) = "PDF"
                _Bericht.ExportOptions(CType(1, combit.ListLabel16.LlExportOption)) = _PdfFileName
                _Bericht.ExportOptions(CType(5, combit.ListLabel16.LlExportOption)) = "1"
                _Bericht.ExportOptions(CType(70, combit.ListLabel16.LlExportOption)) = "PdfFileName"
                _Bericht.ExportOptions(CType(57, combit.ListLabel16.LlExportOption)) = "1"
                _Bericht.Print(combit.ListLabel16.LlProject.List, Einstellungen.ReportVerzeichnis & _ReportName, False, combit.ListLabel16.LlPrintMode.Export)
            Else

                ' The print options dialog appears only for direct printing with MitDruckMenu set.
                ' Example: MitDruckMenu True with Vorschau True gives a preview without the
                ' dialog.
                If _MitDruckMenu = True And _Vorschau = False Then
                    _Bericht.AutoShowPrintOptions = True
                Else
                    _Bericht.AutoShowPrintOptions = False
                End If

                If _Vorschau = True Then
                    _Bericht.Print(combit.ListLabel16.LlProject.List, Einstellungen.ReportVerzeichnis & _ReportName, False, combit.ListLabel16.LlPrintMode.Preview)
                Else
                    _Bericht.Print(combit.ListLabel16.LlProject.List, Einstellungen.ReportVerzeichnis & _ReportName, False, combit.ListLabel16.LlPrintMode.Normal)
                End If
            End If


            Return True
        Catch ex2 As combit.ListLabel16.LL_User_Aborted_Exception
            'Benutzerabbrüche werden ignoriert
            Return False
        Catch ex As Exception

            ' The error report includes the report name and the report directory along with the
            ' exception.
            Fehlermeldung(ex, "ListUndLabelBericht", "Ausgeben", "Reportname", _ReportName, "ReportVerzeichnis", Einstellungen.ReportVerzeichnis)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends the program version and name plus a fixed set of background and font colours, each
    ''' converted with Farbe.ToRGB and passed as a string. If one step fails, the entries added
    ''' before it remain. Each Ausgeben call appends this set again.
    ''' </summary>
    Private Sub FarbenHinzufügen()

        Try
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Programm.Fassung", Programm.Fassung.ToString(), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Programm.Name", Programm.Name(), DbType.String))

            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.FormularFenster", Farbe.ToRGB(Farbe.Hintergrund.FormularFenster), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.Header", Farbe.ToRGB(Farbe.Hintergrund.Header), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.Überschrift1", Farbe.ToRGB(Farbe.Hintergrund.Überschrift1), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.Überschrift2", Farbe.ToRGB(Farbe.Hintergrund.Überschrift2), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.Deckblatt", Farbe.ToRGB(Farbe.Hintergrund.Deckblatt), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.FaktorenListe.Kategorien", Farbe.ToRGB(Farbe.Hintergrund.FaktorenListe.Kategorien), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.FaktorenListe.SelektierterFaktor", Farbe.ToRGB(Farbe.Hintergrund.FaktorenListe.SelektierterFaktor), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.FaktorenListe.NichtSelektierterFaktor", Farbe.ToRGB(Farbe.Hintergrund.FaktorenListe.NichtSelektierterFaktor), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.GefährdungenUndMaßnahmen.NormaleZeilen", Farbe.ToRGB(Farbe.Hintergrund.GefährdungenUndMaßnahmen.NormaleZeilen), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.GefährdungenUndMaßnahmen.WechselZeilen", Farbe.ToRGB(Farbe.Hintergrund.GefährdungenUndMaßnahmen.WechselZeilen), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Hintergrund.GefährdungenUndMaßnahmen.Überschrift", Farbe.ToRGB(Farbe.Hintergrund.GefährdungenUndMaßnahmen.Überschrift), DbType.String))

            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Schrift.Kategorien", Farbe.ToRGB(Farbe.Schriftfarbe.FaktorenListeKategorien), DbType.String))
            _ÜbergabeVariablen.Add(New ÜbergabeVariable("Farbe.Schrift.Header", Farbe.ToRGB(Farbe.Schriftfarbe.Header), DbType.String))

        Catch ex As Exception
            Fehlermeldung(ex, "ListUndLabelBericht", "FarbenHinzufügen")
        End Try


    End Sub


    ''' <summary>
    ''' Paints line bitmaps into table cells using row data from _AusgabeTable and the row index
    ''' recorded in _Bericht_DrawTableLine. Without a table from the parameterless DatenBinden it
    ''' returns at once.
    ''' </summary>
    Private Sub _Bericht_DrawTableField(ByVal sender As Object, ByVal e As combit.ListLabel16.DrawTableFieldEventArgs) Handles _Bericht.DrawTableField

        Dim LL As combit.ListLabel16.ListLabel
        Dim OutlineBild As String

        Try

            If IsNothing(_AusgabeTable) = True Then Exit Sub

            LL = sender

            ' The table colouring mode is set again on every cell draw.
            LL.TableColoring = CType(2, combit.ListLabel16.LlTableColoring)


            ' Only fields with index 0 to 5, on lines of type 1 whose cell is taller than 500
            ' units, are handled here.
            If e.FieldIndex <= 5 And e.LineType = CType(1, combit.ListLabel16.LlTableLineType) And e.ClipRectangle.Height > 500 Then
                'Spalte, ob ein Element weitere Unterelemente hat

                OutlineBild = ""
                ' Line definition 0 uses the symbol columns as they are; other line definitions
                ' rewrite the second and third symbols so only continuing lines remain.
                If e.LineDefinition = 0 Then
                    ' The cell's X position selects the column: 1392 gives OESymbol1, rising in
                    ' steps of 500 up to 3392 for OESymbol5; any other X draws nothing.
                    Select Case e.ClipRectangle.X
                        Case 1392
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol1")
                        Case 1892
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol2")
                        Case 2392
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol3")
                        Case 2892
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol4")
                        Case 3392
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol5")
                        Case Else
                            OutlineBild = ""
                    End Select
                Else
                    Select Case e.ClipRectangle.X
                        Case 1392
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol1")
                        Case 1892
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol2")
                            ' Example: Verzweigung becomes SenkrechteLinie and Endstück becomes
                            ' Leer, while Leer and SenkrechteLinie stay as they are. Any other
                            ' value falls back to the row's HatKinder column and gives
                            ' SenkrechteLinie only when that column holds "True".
                            If OutlineBild = "Endstück.bmp" Then
                                OutlineBild = "Leer.bmp"
                            ElseIf OutlineBild = "Verzweigung.bmp" Then
                                OutlineBild = "SenkrechteLinie.bmp"
                            ElseIf OutlineBild = "Leer.bmp" Then
                                OutlineBild = "Leer.bmp"
                            ElseIf OutlineBild = "SenkrechteLinie.bmp" Then
                                OutlineBild = "SenkrechteLinie.bmp"
                            ElseIf _AusgabeTable.Rows(_AusgabeZeile).Item("HatKinder") = "True" Then
                                OutlineBild = "SenkrechteLinie.bmp"
                            Else
                                OutlineBild = "Leer.bmp"
                            End If
                        Case 2392
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol3")
                            If OutlineBild = "Endstück.bmp" Then
                                OutlineBild = "Leer.bmp"
                            ElseIf OutlineBild = "Verzweigung.bmp" Then
                                OutlineBild = "SenkrechteLinie.bmp"
                            ElseIf OutlineBild = "Leer.bmp" Then
                                OutlineBild = "Leer.bmp"
                            ElseIf OutlineBild = "SenkrechteLinie.bmp" Then
                                OutlineBild = "SenkrechteLinie.bmp"
                            ElseIf _AusgabeTable.Rows(_AusgabeZeile).Item("HatKinder") = "True" Then
                                OutlineBild = "SenkrechteLinie.bmp"
                            Else
                                OutlineBild = "Leer.bmp"
                            End If
                        Case 2892
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol4")
                        Case 3392
                            OutlineBild = _AusgabeTable.Rows(_AusgabeZeile).Item("OESymbol5")
                        Case Else
                            OutlineBild = ""
                    End Select
                End If

                ' Only the three line bitmaps are painted; Leer.bmp and empty names draw nothing.
                ' Each bitmap is loaded from BitmapsAndIconsVerzeichnis for every cell, stretched
                ' to the cell rectangle and disposed by Using.
                If OutlineBild = "SenkrechteLinie.bmp" Then
                    Using Bild As System.Drawing.Image = System.Drawing.Image.FromFile(Einstellungen.BitmapsAndIconsVerzeichnis & "SenkrechteLinie.bmp")
                        e.Graphics.DrawImage(Bild, e.ClipRectangle)
                    End Using
                End If

                If OutlineBild = "Verzweigung.bmp" Then
                    Using Bild As System.Drawing.Image = System.Drawing.Image.FromFile(Einstellungen.BitmapsAndIconsVerzeichnis & "Verzweigung.bmp")
                        e.Graphics.DrawImage(Bild, e.ClipRectangle)
                    End Using
                End If

                If OutlineBild = "Endstück.bmp" Then
                    Using Bild As System.Drawing.Image = System.Drawing.Image.FromFile(Einstellungen.BitmapsAndIconsVerzeichnis & "Endstück.bmp")
                        e.Graphics.DrawImage(Bild, e.ClipRectangle)
                    End Using
                End If

            End If


        Catch ex As Exception
            'Ignoriert, kann passieren, wenn in der Ausgabetabelle Spalten fehlen
        End Try


    End Sub

    ''' <summary>
    ''' Records the index of each line of type 1 so that the field draws for that line read the
    ''' matching row of _AusgabeTable.
    ''' </summary>
    Private Sub _Bericht_DrawTableLine(ByVal sender As Object, ByVal e As combit.ListLabel16.DrawTableLineEventArgs) Handles _Bericht.DrawTableLine

        Try
            If e.LineType = CType(1, combit.ListLabel16.LlTableLineType) Then
                _AusgabeZeile = e.LineIndex
            End If

        Catch ex As Exception
            'Ignoriert, kann passieren, wenn in der Ausgabetabelle Spalten fehlen
        End Try

    End Sub

End Class
