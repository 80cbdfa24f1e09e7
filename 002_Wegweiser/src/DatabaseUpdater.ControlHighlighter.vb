Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1List
Imports System.Math
Imports lorreVel


Partial Module DatabaseUpdater

    Partial Public Class ControlHighlighter

        ''' <summary>
        ''' Walks a form's controls and wires focus colours. Calling it again on the same controls
        ''' attaches every handler a second time.
        ''' </summary>
        Overloads Shared Sub InitializeControlHandlers(ByVal controls As Control.ControlCollection, Optional ByVal selectGrid As Boolean = True)

            For Each Ctl As Control In controls
                Select Case True
                    ' Only these container types are descended into; controls inside any other
                    ' container are left unwired.
                    Case TypeOf Ctl Is Panel, TypeOf Ctl Is TabControl, TypeOf Ctl Is TabPage, TypeOf Ctl Is GroupBox
                        InitializeControlHandlers(Ctl.Controls, selectGrid)
                    Case Else
                        If TypeOf Ctl Is DataGridView Then
                            ' Start with no selected row, so nothing looks highlighted before the
                            ' grid is entered.
                            DirectCast(Ctl, DataGridView).ClearSelection()
                            AddHandler Ctl.Enter, AddressOf HandleGridEnter
                            AddHandler Ctl.Leave, AddressOf HandleGridLeave
                        ElseIf TypeOf Ctl Is C1FlexGrid Then

                            ' True gives the grid focus; False only moves the row selection to row
                            ' 0.
                            If selectGrid Then
                                CType(Ctl, C1FlexGrid).Select()
                            Else
                                CType(Ctl, C1FlexGrid).RowSel = 0
                            End If
                            AddHandler Ctl.Enter, AddressOf HandleGridEnter
                            AddHandler Ctl.Leave, AddressOf HandleGridLeave
                        ElseIf TypeOf Ctl Is ListBox Then
                            ' Without DrawMode you can only change fore and backcolor but no font.
                            CType(Ctl, ListBox).DrawMode = DrawMode.OwnerDrawFixed

                            ' Create the handler.
                            AddHandler CType(Ctl, ListBox).DrawItem, AddressOf DrawListItem

                            ' Add the event handler.
                            AddHandler CType(Ctl, ListBox).SelectedIndexChanged, AddressOf RefreshListOnSelectionChange

                            AddHandler CType(Ctl, ListBox).Enter, AddressOf HandleGridEnter
                            AddHandler CType(Ctl, ListBox).Leave, AddressOf HandleGridLeave

                        End If
                End Select
            Next

        End Sub

        Protected Shared Sub HandleGridEnter(ByVal sender As Object, ByVal e As EventArgs)
            Select Case True
                Case TypeOf sender Is DataGridView
                    DirectCast(sender, DataGridView).DefaultCellStyle.SelectionForeColor = Color.White
                    DirectCast(sender, DataGridView).DefaultCellStyle.SelectionBackColor = dgvColHlgt
                Case TypeOf sender Is C1FlexGrid
                    DirectCast(sender, C1FlexGrid).Styles.Highlight.ForeColor = Color.White
                    DirectCast(sender, C1FlexGrid).Styles.Highlight.BackColor = dgvColHlgt
                Case TypeOf sender Is ListBox
                    ' List boxes keep no selection colour of their own; repainting makes
                    ' DrawListItem check Focused again and switch between the strong and the muted
                    ' colour.
                    DirectCast(sender, ListBox).Invalidate()
            End Select
        End Sub
        Protected Shared Sub HandleGridLeave(ByVal sender As Object, ByVal e As EventArgs)
            Select Case True
                Case TypeOf sender Is DataGridView
                    DirectCast(sender, DataGridView).DefaultCellStyle.SelectionForeColor = Color.Black
                    DirectCast(sender, DataGridView).DefaultCellStyle.SelectionBackColor = dgvCol2ndHlgt
                Case TypeOf sender Is C1FlexGrid
                    DirectCast(sender, C1FlexGrid).Styles.Highlight.ForeColor = Color.Black
                    DirectCast(sender, C1FlexGrid).Styles.Highlight.BackColor = dgvCol2ndHlgt
                Case TypeOf sender Is ListBox
                    DirectCast(sender, ListBox).Invalidate()
            End Select
        End Sub

        Protected Shared Sub DrawListItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
            Dim gr As Graphics = e.Graphics
            Dim MyRow As Integer = e.Index

            ' Unselected rows keep the list's own fore colour and font.
            Dim textColor As Color = CType(sender, ListBox).ForeColor
            Dim itemFont As Font = CType(sender, ListBox).Font
            CType(sender, ListBox).SuspendLayout()


            ' An empty list can still raise DrawItem with Index -1, so this return keeps
            ' Items.Item(-1) from being read below.
            If CType(sender, ListBox).Items.Count = 0 Then
                Exit Sub
            End If

            Try
                ' CHECK IF CURRENT LINE IS SELECTED LINE
                ' SETS BACKCOLOR TO HIGHLIGHT COLOR BUT APPLIES ALSO TO OTHER UNFOCUSED LISTBOX
                For Each MyItem As Object In CType(sender, ListBox).SelectedIndices
                    ' SelectedIndices holds every selected row in a multi-select list, so any
                    ' selected row gets the highlight, not just the current one.
                    If MyRow = CInt(MyItem) Then
                        ' CLEAR Background of current row
                        e.DrawBackground()

                        ' HANDLE BACKCOLOR EFFECT ----------------------------
                        If CType(sender, ListBox).Focused Then
                            Using backBrush As New SolidBrush(dgvColHlgt)
                                gr.FillRectangle(backBrush, e.Bounds)
                            End Using
                            textColor = Color.White
                        Else
                            Using backBrush As New SolidBrush(dgvCol2ndHlgt)
                                gr.FillRectangle(backBrush, e.Bounds)
                            End Using
                            textColor = Color.Black

                        End If
                    End If

                Next

                ' HANDLE SELECTED LINE FOCUS EFFECT -------------------------
                Dim itemText As String = CType(sender, ListBox).Items.Item(MyRow).ToString
                Using textBrush As New SolidBrush(textColor)
                    gr.DrawString(itemText, itemFont, textBrush, e.Bounds.X, e.Bounds.Y)
                End Using
            Catch ex As Exception
                Debug.Print("Error in dw colors:" & MyRow & ":" & CType(sender, ListBox).Items.Item(MyRow).ToString)
                clsJvErr.jvErr(ex, True, , , False, "dHighlightListBoxInFocus")
            End Try

            CType(sender, ListBox).ResumeLayout()

        End Sub
        Protected Shared Sub RefreshListOnSelectionChange(ByVal sender As Object, ByVal e As EventArgs)
            ' Repaint the whole list so the previously selected row also loses its highlight, not
            ' only the new row.
            DirectCast(sender, ListBox).Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' Values are set explicitly, so reordering members does not change their numbers.
    ''' frmAmvUntersuchung's status list holds neu, geplant, aktuell, archiv at the indexes 0 to 3 and
    ''' compares its SelectedIndex with them; an employee's state (frmMitarbeiter_II) is 1 kreiert,
    ''' 2 OEZugeordnet, 3 freigegeben, as its load reads the column and ranks them, and the window
    ''' writes and reads it by its three option buttons under more names: 1 erinnert, 2 Ausgabe or
    ''' Geaendert, 3 gelöscht, geschlossen or Ausgetreten (neu stays the list's 0).
    ''' </summary>
    Public Enum Zustand
        Initial = 0
        Loaded = 1
        Edited = 2
        Closed = 3
        Abgelaufene = 4
        Abgeschlossen = 5
        Aktiv = 6
        aktuell = 2
        Alle = 8
        Arbeitgeber = 9
        Arbeitnehmervertretung = 10
        archiv = 3
        archiviert = 12
        Ausgabe = 2
        Ausgeschrieben = 14
        Ausgetreten = 3
        Aussortiert = 16
        Bearbeiten = 17
        Betriebsarzt = 18
        [Edit] = 19
        Editier = 20
        Eingeteilt = 21
        erinnert = 1
        FormInBearbeitung = 23
        freigegeben = 3
        ge = 25
        Geaendert = 2
        gel = 27
        geplant = 1
        geschlossen = 3
        Gesperrt = 30
        hole = 31
        Inaktiv = 32
        Inaktiv_Historisiert = 33
        Inaktiv_In_Arbeit = 34
        InBearbeitung = 35
        Keine = 36
        kreiert = 1
        Modu_Standard = 38
        Neu = 0
        nutzbar = 40
        OEZugeordnet = 2
        Offen = 42
        Ohne = 43
        Vorhandene = 44
        zstDeaktiviert = 45
        zstInArbeit = 46
        zstOK = 47
        Zugriff = 48
        gelöscht = 3
    End Enum

    Public Enum HighlightKind
        Option1 = 0
        Option2 = 1
        Option3 = 2
        Option4 = 3
        Auffangbegehung = 3
        Bearbeitung = 5
        Crossed = 3
        [Edit] = 1
        Gef = 8
        Gefaehrdungsbeschreibung = 9
        H = 10
        iActiv = 2
        iBegehung = 1
        iMangel = 3
        iPruefliste = 0
        jvADB = 15
        Kanal = 16
        M1 = 17
        M2 = 18
        M3 = 19
        M4 = 20
        Messe = 21
        Metho = 22
        millnbau = 23
        mlx = 24
        mstandard = 25
        mvz = 26
        Neu = 0
        Spalt = 28
        Standard = 29
        T = 30
        Veranstalterauswahl = 31
        Vorlage = 32
        Vs = 33
        VsETPL = 34
        VsEx = 35
        VsExI = 36
        Wartung = 2
        Tätigkeit = 1
        [ReadOnly] = 2
        Gefährdungbeurteilung = 0
    End Enum
    Public Enum SelectionKind
        Mode1 = 0
        Mode2 = 1
        Mode3 = 2
        Mode4 = 3
        Coarse = 4
        Fine = 5
        Halbjahr = 6
        K = 7
        kw = 8
        M = 9
        Medium = 10
        Mikro = 11
        Monat = 12
        ' The construction schedule (frmSgpClsSeldarioAblaufPlan) sets its scale under Tage, Wochen,
        ' Stunden (settings 1, 2, 3) and Stufe1 to Stufe3 and reads it under Tag, Woche, Monat, under
        ' Tage, Wochen, Monate and under x1Woche, x2Wochen, x1Monat: day, week and month scale.
        Monate = Monat
        Month = 14
        Quartal = 15
        Rabatte_oder_Steuern = 16
        Standart = 17
        Stufe1 = Tag
        Stufe2 = Woche
        Stufe3 = Monat
        Stunden = Monat
        T = 22
        Tag = 23
        Tage = Tag
        Terminal = 25
        W = 26
        Week = 27
        Woche = 28
        Wochen = Woche
        x1Monat = Monat
        x1Woche = Tag
        x2Wochen = Woche
        Year = 33
        Zwei_Monate = 34
    End Enum

    Public Enum GridColumnKind
        Column0 = 0
        Column1 = 1
        Column2 = 2
        Column3 = 3
        Column4 = 4
        Column5 = 5
        Column6 = 6
        Column7 = 7
        Column8 = 8
        ' The grid frmMitarbeiter_II focuses when it opens (AppGlobals.Theme): its callers (frmMain's tabs,
        ' frmBedarf, frmAmvUntersuchung) name the topic, the window reads the grid: TabQf qualifications,
        ' TabHeader instruction proofs, TabTheke trainings, tabnav instructions, tabdok PSA, tabnotiz
        ' check-ups (the Vorsorge grid), Tabvorsorge suitability, tabtag the one left (Arbeitsmittel2).
        AMVUntersuchung = tabnotiz
        Arbeitsmittel2 = tabtag
        DossKeyLeer = idle
        Eignung = Tabvorsorge
        Eignungsuntersuchung = Tabvorsorge
        idle = 14
        MatKlau = Tabvorsorge
        Mitarbeiter = TabQf
        PSA = tabdok
        Qualifikation = TabQf
        Schulungen = TabTheke
        tabdok = 20
        TabHeader = 21
        tabnav = 22
        tabnotiz = 23
        TabQf = 24
        tabtag = 25
        TabTheke = 26
        Tabvorsorge = 27
        Unternehmen = TabHeader
        Unterweisung = tabnav
        UnterwNachweis = TabHeader
        Vorsorge = tabnotiz
        WeisOrange = tabnotiz
    End Enum
End Module
