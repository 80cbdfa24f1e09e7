''' <summary>
''' A catalogue built in memory, with no store behind it: subject areas with one topic each, whose
''' learning goals each hold one "M" question (Kuerzel ending "-M") and one "F" question ("-F").
''' </summary>
Friend Module Katalog

    Friend Function NeuesSachgebiet(kuerzel As String, anzahlPruefFragen As Integer, anzahlLernziele As Integer) As Sachgebiet
        Dim objSachgebiet As New Sachgebiet With {.Kuerzel = kuerzel, .Beschreibung = "Sachgebiet " & kuerzel, .AnzahlPruefFragen = anzahlPruefFragen}
        Dim objThema As New Thema With {.Kuerzel = kuerzel & "T", .Sachgebiet = objSachgebiet}
        objSachgebiet.Themen.Add(objThema)
        For i As Integer = 1 To anzahlLernziele
            Dim objLernziel As New Lernziel With {.Kuerzel = kuerzel & i, .Thema = objThema}
            objThema.Lernziele.Add(objLernziel)
            For Each strTyp As String In {"M", "F"}
                objLernziel.Fragen.Add(NeueFrage(objLernziel.Kuerzel & "-" & strTyp, strTyp, objLernziel))
            Next
        Next
        Return objSachgebiet
    End Function

    Friend Function NeueFrage(kuerzel As String, typ As String, Optional lernziel As ILernziel = Nothing) As Frage
        Dim objFrage As New Frage With {.Kuerzel = kuerzel, .Typ = typ, .Text = "Frage " & kuerzel & ": welche Antwort stimmt?", .RichtigeAntwort = "b", .Lernziel = lernziel}
        For Each strAntwort As String In {"a", "b", "c", "d"}
            objFrage.AuswahlAntworten.Add(New Antwort With {.Kuerzel = strAntwort, .Text = "Antwort " & strAntwort & " zu " & kuerzel, .Frage = objFrage})
        Next
        Return objFrage
    End Function

    Friend Function Sachgebiete(ParamArray objSachgebiete() As Sachgebiet) As ListSachgebiete
        Dim objListe As New ListSachgebiete
        For Each objSachgebiet As Sachgebiet In objSachgebiete
            objListe.Add(objSachgebiet)
        Next
        Return objListe
    End Function

    ''' <summary>
    ''' The editor in a shown window, so its combos work as on screen.
    ''' </summary>
    Friend Function NeuerEditor(objSachgebiete As IListSachgebiete) As EditorAufgabenheft
        Dim frm As New Form
        Dim objEditor As New EditorAufgabenheft With {.Dock = DockStyle.Fill}
        frm.Controls.Add(objEditor)
        frm.Show()
        objEditor.Sachgebiete = objSachgebiete
        Return objEditor
    End Function

    Friend Function Combo(objEditor As EditorAufgabenheft, art As String, kuerzel As String, zeile As Integer) As ComboBox
        Dim objPanel As Control = objEditor.Controls("pnlContent").Controls("pnl" & art & "_" & kuerzel & "_" & zeile)
        Return CType(objPanel.Controls("cbx" & art & "_" & kuerzel & "_" & zeile), ComboBox)
    End Function

    Friend Function Liste(objFragen As IListFragen) As List(Of IFrage)
        Dim lst As New List(Of IFrage)
        For Each objFrage As IFrage In objFragen
            lst.Add(objFrage)
        Next
        Return lst
    End Function

End Module
