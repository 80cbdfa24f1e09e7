Imports System.Reflection
Imports Gefährdungsbeurteilungen

''' <summary>
''' The module editor as 002 creates it (New GefBUAnwenderEditor(FDB, SecondaryConnection)), shown under
''' Xvfb with two connections that reach no database. The tree selection is driven through the tree's
''' own key and mouse events on a tree the test fills.
''' </summary>
Public Class GefBUAnwenderEditorTests

    Private Shared Function NeuerEditor() As GefBUAnwenderEditor
        ' 002 sets the scale and the button size (DatabaseUpdater) before it creates the editor.
        GefGlobales.gScale = 1
        GefGlobales.gBtnSz = 24
        Return New GefBUAnwenderEditor(New lorreVel.DatenbankVerbindung("SQLCLIENT"), New lorreVel.DatenbankVerbindung("SQLCLIENT"))
    End Function

    ''' <summary>
    ''' root / module / factor / hazard / two questions with two measures each, all expanded.
    ''' </summary>
    Private Shared Function FuelleBaum(editor As GefBUAnwenderEditor) As Dictionary(Of String, TreeNode)
        Dim k As New Dictionary(Of String, TreeNode)
        Dim baum As TreeView = editor.GefBaum
        ' The tree gets its window but is not shown: the editor's DrawNode stops at the hidden marker
        ' text (String.Empty here) on every node it paints.
        Dim fenster As IntPtr = baum.Handle
        k("root") = baum.Nodes.Add("root", "Module")
        k("root").Tag = 0
        k("mod") = k("root").Nodes.Add("mod", "M001: Modul")
        k("fak") = k("mod").Nodes.Add("fak", "Faktor")
        k("gef") = k("fak").Nodes.Add("gef", "Gefährdung")
        k("Q1") = k("gef").Nodes.Add("Q1", "Frage 1")
        k("M1") = k("Q1").Nodes.Add("M1", "Maßnahme 1")
        k("M2") = k("Q1").Nodes.Add("M2", "Maßnahme 2")
        k("Q2") = k("gef").Nodes.Add("Q2", "Frage 2")
        k("M3") = k("Q2").Nodes.Add("M3", "Maßnahme 3")
        k("M4") = k("Q2").Nodes.Add("M4", "Maßnahme 4")
        Dim nr As Integer = 1
        For Each n As String In {"mod", "fak", "gef", "Q1", "M1", "M2", "Q2", "M3", "M4"}
            k(n).Tag = nr
            nr += 1
        Next
        baum.ExpandAll()
        Application.DoEvents()
        Return k
    End Function

    Private Shared Sub Taste(baum As TreeView, ereignis As String, taste As Keys)
        GetType(Control).GetMethod(ereignis, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(baum, {New KeyEventArgs(taste)})
        Application.DoEvents()
    End Sub

    Private Shared Sub Klick(baum As TreeView, knoten As TreeNode)
        Dim r As Rectangle = knoten.Bounds
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, r.Left + 3, r.Top + r.Height \ 2, 0)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(baum, {args})
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(baum, {args})
        Application.DoEvents()
    End Sub

    Private Shared Function Auswahl(editor As GefBUAnwenderEditor) As List(Of String)
        Dim feld = GetType(GefBUAnwenderEditor).GetField("_selectedNodes", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return CType(feld.GetValue(editor), List(Of TreeNode)).Select(Function(n) n.Name).OrderBy(Function(s) s).ToList()
    End Function

    <Fact>
    Public Sub Oeffnet_und_meldet_wo_das_Laden_endet()
        Using m As New Meldungen, editor As GefBUAnwenderEditor = NeuerEditor()
            editor.Show()
            Application.DoEvents()
            Assert.True(editor.Visible)
            ' Loading stops where the database would answer, and the editor says so itself.
            Assert.NotEmpty(m.Texte)
        End Using
    End Sub

    <Theory>
    <InlineData("M1", "M4", "M1,M2,M3,M4")>
    <InlineData("M4", "M1", "M1,M2,M3,M4")>
    <InlineData("M2", "M3", "M2,M3")>
    <InlineData("M1", "Q2", "Q2")>
    Public Sub Shift_waehlt_die_Massnahmen_zwischen_Anker_und_Ziel(anker As String, ziel As String, erwartet As String)
        Using m As New Meldungen, editor As GefBUAnwenderEditor = NeuerEditor()
            Dim k = FuelleBaum(editor)
            Klick(editor.GefBaum, k(anker))
            Taste(editor.GefBaum, "OnKeyDown", Keys.ShiftKey Or Keys.Shift)
            Klick(editor.GefBaum, k(ziel))
            Assert.Equal(erwartet, String.Join(",", Auswahl(editor)))
        End Using
    End Sub

    <Fact>
    Public Sub Loslassen_von_Shift_und_Strg_beendet_die_Mehrfachauswahl()
        Using m As New Meldungen, editor As GefBUAnwenderEditor = NeuerEditor()
            Dim k = FuelleBaum(editor)
            Dim baum As TreeView = editor.GefBaum

            Klick(baum, k("M1"))
            Taste(baum, "OnKeyDown", Keys.ShiftKey Or Keys.Shift)
            Taste(baum, "OnKeyUp", Keys.ShiftKey)
            Klick(baum, k("M4"))
            Assert.Equal("M4", String.Join(",", Auswahl(editor)))

            Taste(baum, "OnKeyDown", Keys.ControlKey Or Keys.Control)
            Klick(baum, k("M1"))
            Klick(baum, k("M3"))
            Assert.Equal("M1,M3,M4", String.Join(",", Auswahl(editor)))
            Klick(baum, k("M3"))
            Assert.Equal("M1,M4", String.Join(",", Auswahl(editor)))
            Taste(baum, "OnKeyUp", Keys.ControlKey)
            Klick(baum, k("M2"))
            Assert.Equal("M2", String.Join(",", Auswahl(editor)))
        End Using
    End Sub

End Class
