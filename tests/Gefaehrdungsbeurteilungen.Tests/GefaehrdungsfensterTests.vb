Imports System.Reflection
Imports Gefährdungsbeurteilungen

''' <summary>
''' Das Gefährdungsfenster so, wie 002 es anlegt und öffnet, und die Regeln hinter seinen Schritten: welche
''' Knöpfe je Ebene gehen, das Verschieben der Module und die Auswahl mehrerer Maßnahmen. Hier gibt es keine
''' Datenbank; das Laden endet dort mit der Meldung des Fensters.
''' </summary>
Public Class GefaehrdungsfensterTests

    ''' <summary>
    ''' Wie 002: beim Start Maßstab und Knopfgröße, dann das Fenster mit der Verbindung der Beurteilungen
    ''' und der der Bausteine, beide hier ohne Datenbank.
    ''' </summary>
    Private Shared Function NeuesFenster(Optional berechtigung As Integer = 2) As frmGefährdungsfenster
        GefGlobales.gScale = 1
        GefGlobales.gBtnSz = 24
        Dim frm As New frmGefährdungsfenster(New lorreVel.DatenbankVerbindung("SQLCLIENT"), New lorreVel.DatenbankVerbindung("SQLCLIENT"))
        frm.GefBerechtigung = berechtigung
        frm.ObjAction = EditMode.Edit
        frm.ObjId = 7
        Return frm
    End Function

    ''' <summary>
    ''' Zeigt das Fenster und wartet, bis sein Laden zu Ende ist.
    ''' </summary>
    Private Shared Sub Zeigen(frm As Form)
        Dim gezeigt As Boolean = False
        AddHandler frm.Shown, Sub() gezeigt = True
        frm.Show()
        Warten(Function() gezeigt)
    End Sub

    Private Shared Function Element(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function Aufruf(frm As Object, methode As String, ParamArray werte() As Object) As Object
        Return frm.GetType().GetMethod(methode, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, werte)
    End Function

    Private Shared Sub Setze(frm As Object, feld As String, wert As Object)
        frm.GetType().GetField(feld, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, wert)
    End Sub

    Private Shared Function Knoten(text As String, typ As ZeilenTyp, Optional name As String = "") As TreeNode
        Return New TreeNode(text) With {.Name = name, .Tag = New ClKnotenInhalt With {.TypNr = typ}}
    End Function

    ''' <summary>
    ''' Beurteilung mit drei Modulen und den beiden festen Knoten am Ende.
    ''' </summary>
    Private Shared Function BaumMitModulen(baum As TreeView) As TreeNode
        Dim wurzel As TreeNode = Knoten("Beurteilung", ZeilenTyp.Gefährdungsbeurteilung)
        wurzel.Nodes.Add(Knoten("A", ZeilenTyp.Kategorie, "11"))
        wurzel.Nodes.Add(Knoten("B", ZeilenTyp.Kategorie, "12"))
        wurzel.Nodes.Add(Knoten("C", ZeilenTyp.Kategorie, "13"))
        wurzel.Nodes.Add(Knoten("neu", ZeilenTyp.gewählteKategorie, "-33"))
        wurzel.Nodes.Add(Knoten("alt", ZeilenTyp.Frage, "-1"))
        baum.Nodes.Add(wurzel)
        wurzel.Expand()
        Return wurzel
    End Function

    ''' <summary>
    ''' Eine Frage mit drei Maßnahmen, dazwischen eine zweite Frage ohne Maßnahmen, alle unter einem Modul.
    ''' </summary>
    Private Shared Function BaumMitMassnahmen(baum As TreeView) As TreeNode()
        Dim wurzel As TreeNode = Knoten("Beurteilung", ZeilenTyp.Gefährdungsbeurteilung)
        Dim modul As TreeNode = wurzel.Nodes.Add("M")
        modul.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.gewählteKategorie}
        modul.Name = "11"
        Dim faktor As TreeNode = modul.Nodes.Add("F") : faktor.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.gewählterGefährdungsfaktor}
        Dim gefahr As TreeNode = faktor.Nodes.Add("G") : gefahr.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.GefährdungGering}
        Dim frage1 As TreeNode = gefahr.Nodes.Add("Q1") : frage1.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.GewählteFrage}
        Dim m1 As TreeNode = frage1.Nodes.Add("M1") : m1.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.Maßnahme}
        Dim m2 As TreeNode = frage1.Nodes.Add("M2") : m2.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.Maßnahme}
        Dim frage2 As TreeNode = gefahr.Nodes.Add("Q2") : frage2.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.Frage}
        Dim frage3 As TreeNode = gefahr.Nodes.Add("Q3") : frage3.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.GewählteFrage}
        Dim m3 As TreeNode = frage3.Nodes.Add("M3") : m3.Tag = New ClKnotenInhalt With {.TypNr = ZeilenTyp.Maßnahme}
        baum.Nodes.Add(wurzel)
        wurzel.ExpandAll()
        Return {m1, m2, frage2, m3}
    End Function

    <Fact>
    Public Sub OeffnetWie002MitBaumUndMassnahmenfeldernUndMeldetDasEndeDesLadens()
        Using meldungen As New Meldungen, frm As frmGefährdungsfenster = NeuesFenster()
            Dim freigegeben As Integer = 0
            AddHandler frm.WirdGeschlossen, Sub(nr) freigegeben = nr

            Zeigen(frm)

            Assert.False(frm.IsDisposed)
            Assert.True(Element(Of TreeView)(frm, "HazardTree").Visible)
            Assert.True(Element(Of GroupBox)(frm, "MeasureGroup").Visible)
            Assert.NotEmpty(meldungen.Texte)

            frm.Close()
            Assert.Equal(7, freigegeben)
        End Using
    End Sub

    ''' <summary>
    ''' Mit Stufe 2: Hinzufügen auf Wurzel, Modul und Gefährdung, Löschen auf Modul bis Frage, bei einer
    ''' Maßnahme keiner; darunter keiner.
    ''' </summary>
    <Theory>
    <InlineData(2, 0, True, False)>
    <InlineData(2, 1, True, True)>
    <InlineData(2, 2, False, True)>
    <InlineData(2, 3, True, True)>
    <InlineData(2, 4, False, True)>
    <InlineData(2, 5, False, False)>
    <InlineData(1, 1, False, False)>
    <InlineData(1, 3, False, False)>
    Public Sub KnoepfeJeEbene(berechtigung As Integer, ebene As Integer, hinzufügen As Boolean, löschen As Boolean)
        Using frm As frmGefährdungsfenster = NeuesFenster(berechtigung)
            frm.liSelKnoten = New List(Of TreeNode)
            Aufruf(frm, "UpdateButtonsForLevel", CType(ebene, [Step]), ZeilenTyp.Kategorie)

            Assert.Equal(hinzufügen, Element(Of Button)(frm, "AddButton").Enabled)
            Assert.Equal(löschen, Element(Of Button)(frm, "DeleteButton").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Module wandern mit den Pfeilen, aber nie hinter die beiden festen Knoten und nicht vor den ersten;
    ''' an den Enden sperrt sich der Pfeil.
    ''' </summary>
    <Fact>
    Public Sub ModuleVerschiebenBleibtVorDenFestenKnoten()
        Using meldungen As New Meldungen, frm As frmGefährdungsfenster = NeuesFenster()
            Zeigen(frm)
            Dim baum As TreeView = Element(Of TreeView)(frm, "HazardTree")
            Dim tiefer As Button = Element(Of Button)(frm, "btnTiefer")
            Dim höher As Button = Element(Of Button)(frm, "btnHöher")
            frm.liSelKnoten = New List(Of TreeNode)
            baum.Nodes.Clear()
            Dim wurzel As TreeNode = BaumMitModulen(baum)
            baum.SelectedNode = wurzel.Nodes(1)
            Aufruf(frm, "UpdateMoveButtons")

            tiefer.PerformClick()
            Assert.Equal({"A", "C", "B", "neu", "alt"}, wurzel.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            Assert.False(tiefer.Enabled)
            Assert.True(höher.Enabled)

            höher.PerformClick()
            höher.PerformClick()
            Assert.Equal({"B", "A", "C", "neu", "alt"}, wurzel.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            Assert.False(höher.Enabled)
            Assert.True(tiefer.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Shift-Bereich: vom Anker bis zur gewählten Maßnahme kommen nur die Maßnahmen dazwischen in die
    ''' Auswahl, die Frage ohne Maßnahmen nicht; Anker und gewählte Maßnahme stehen am Ende.
    ''' </summary>
    <Fact>
    Public Sub BereichsauswahlNimmtNurMassnahmen()
        Using meldungen As New Meldungen, frm As frmGefährdungsfenster = NeuesFenster()
            Zeigen(frm)
            Dim baum As TreeView = Element(Of TreeView)(frm, "HazardTree")
            frm.liSelKnoten = New List(Of TreeNode)
            baum.Nodes.Clear()
            Dim k() As TreeNode = BaumMitMassnahmen(baum)
            Application.DoEvents()
            Setze(frm, "_anchorNode", k(0))
            baum.SelectedNode = k(3)

            Aufruf(frm, "SelectRangeToAnchor")

            Assert.Equal({"M2", "M1", "M3"}, frm.liSelKnoten.Select(Function(n) n.Text).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Mehrfachauswahl mit der Tastatur: Pfeil nach unten nimmt die gewählte und die nächste Maßnahme auf;
    ''' beim Loslassen von Strg fallen Knoten, die keine Maßnahmen sind, aus der Auswahl, und die
    ''' Maßnahmenfelder öffnen sich für die gewählten Maßnahmen gemeinsam.
    ''' </summary>
    <Fact>
    Public Sub MehrfachauswahlMitPfeilenUndStrg()
        Using meldungen As New Meldungen, frm As frmGefährdungsfenster = NeuesFenster()
            Zeigen(frm)
            Dim baum As TreeView = Element(Of TreeView)(frm, "HazardTree")
            frm.liSelKnoten = New List(Of TreeNode)
            baum.Nodes.Clear()
            Dim k() As TreeNode = BaumMitMassnahmen(baum)
            frm.bMehrfach = True
            baum.Select()
            baum.SelectedNode = k(0)

            Taste(baum, Keys.Down)
            Assert.Same(k(1), baum.SelectedNode)
            Assert.Equal({"M1", "M2"}, frm.liSelKnoten.Select(Function(n) n.Text).ToArray())

            ' Die Frage fällt heraus; der Fokus geht in die Maßnahmenfelder, die nach Rückfrage für beide
            ' Maßnahmen gemeinsam offen sind.
            meldungen.Bedienen = Sub(f) f.DialogResult = DialogResult.OK
            frm.liSelKnoten.Insert(0, k(2))
            Taste(baum, Keys.ControlKey)
            Assert.Equal({"M1", "M2"}, frm.liSelKnoten.Select(Function(n) n.Text).ToArray())
            Assert.True(frm.bMehrfach)
            Assert.True(Element(Of GroupBox)(frm, "MeasureGroup").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Die Liste im Tooltip eines Feldes, in dem sich mehrere Maßnahmen unterscheiden: je Wert eine Zeile
    ''' mit Aufzählungszeichen, ein leerer Wert ändert nichts.
    ''' </summary>
    <Theory>
    <InlineData("A", "", "• A")>
    <InlineData("B", "• A", "• A" & vbCrLf & "• B")>
    <InlineData("", "• A", "• A")>
    Public Sub TooltipListeUnterschiedlicherWerte(neu As String, alt As String, erwartet As String)
        Using frm As frmGefährdungsfenster = NeuesFenster()
            Assert.Equal(erwartet, CStr(Aufruf(frm, "AppendToolText", neu, alt)))
        End Using
    End Sub

    ''' <summary>
    ''' Lässt die Nachrichten laufen, bis bedingung gilt, höchstens zehn Sekunden.
    ''' </summary>
    Private Shared Sub Warten(bedingung As Func(Of Boolean))
        Dim ende As Date = Now.AddSeconds(10)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop Until bedingung() OrElse Now > ende
        Application.DoEvents()
    End Sub

    Private Shared Sub Taste(baum As TreeView, taste As Keys)
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(baum, {New KeyEventArgs(taste)})
    End Sub

End Class
