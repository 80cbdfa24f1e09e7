''' <summary>
''' A user control that shows hierarchical database records as a TreeView and lets the user cut,
''' copy, paste and reorder nodes, writing each change back through a HierarchischeDatenbankDaten
''' object. Init stores the data source, the text and icon column names and the relation name, and
''' must run before any loading. WurzelknotenSetzen supplies the root that LeseStruktur and the
''' first TeilbaumHinzufügen hang records under, and KinderHinzufügen then recurses through child
''' rows. Every node's Tag holds its record's primary key, which the search, paste and move methods
''' use to reach the matching DataRow. The cut and copy handlers store the source node in fields
''' that the paste handler reads and then clears.
''' </summary>
Public Class Baum
  Inherits System.Windows.Forms.UserControl
  ''' <summary>
  ''' Raised for each record copied by a paste: once for the pasted top node and once for every
  ''' descendant that BaumknotenKopieren copies, passing the source node and the node created for
  ''' the copy.
  ''' </summary>
  Public Event KnotenWurdeKopiert(ZuKopierenderKnoten As TreeNode, NeuerKnoten As TreeNode)
  '===================================================================================
#Region " Definitionen "
  '===================================================================================
  ' Datensatz der in 'Daten' eingelesenen Tabellen
  Protected WithEvents _BaumDaten As HierarchischeDatenbankDaten
  ''' <summary>
  ''' Column whose value becomes each node's Text.
  ''' </summary>
  Protected _Bezeichnung As String
  ''' <summary>
  ''' Column whose value becomes both ImageKey and SelectedImageKey of each node.
  ''' </summary>
  Protected _IconSpalte As String
  ''' <summary>
  ''' Node marked by cut; while it is set and _ZuKopierenderKnoten is Nothing, paste moves the
  ''' record instead of copying it.
  ''' </summary>
  Protected _ZuVerschiebenderKnoten As TreeNode
  ''' <summary>
  ''' Node marked by copy; cut and copy each clear the other's field, so at most one source is
  ''' active.
  ''' </summary>
  Protected _ZuKopierenderKnoten As TreeNode
  ''' <summary>
  ''' Top node created by the last copy-paste.
  ''' </summary>
  Protected _EingefügterKnoten As TreeNode
  ''' <summary>
  ''' When not empty, replaces the text column of the pasted top copy only; descendants copied by
  ''' BaumknotenKopieren keep their own text.
  ''' </summary>
  Protected _NeuerKnotenText As String
  ''' <summary>
  ''' Paste is enabled only after a cut or copy and is disabled again after the next paste attempt.
  ''' </summary>
  Public WithEvents btnEinfügen As TsButton
  Protected WithEvents btnKopieren As TsButton
  Protected WithEvents btnAusschneiden As TsButton
#End Region ' "Definitionen"
  '===================================================================================
#Region " Properties "
  '===================================================================================
  Public ReadOnly Property GewählterKnoten As TreeNode
    Get
      ' The selected node is the paste target and the node moved by the up/down methods; it is
      ' Nothing when nothing is selected.
      Return tvBaum.SelectedNode
    End Get
  End Property
#End Region ' "Properties"
  '===================================================================================
#Region " Methoden "
  '===================================================================================
  Protected _MitNachLaden As Boolean = False
  ''' <summary>
  ''' DataRelation name passed to GetChildRows; Init sets it, with "VaterV" as default.
  ''' </summary>
  Private _RelationName As String
  '=================================================================================
  Public Sub New()
    InitializeComponent()
    btnEinfügen = New TsButton("Einfügen", "Element in Baum an der markierten Position einfügen", Fußleiste, 5)
    btnKopieren = New TsButton("Kopieren", "Markierte Organisationseinheit kopieren", Fußleiste, 5)
    btnAusschneiden = New TsButton("Ausschneiden", "Markierte Organisationseinheit ausschneiden", Fußleiste, 5)
    ' Nothing has been cut or copied yet, so paste starts disabled.
    btnEinfügen.Enabled = False
    btnKopieren.Enabled = True
    btnAusschneiden.Enabled = True
    btnEinfügen.Font = New Font("Tahoma", 8.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
    btnKopieren.Font = New Font("Tahoma", 8.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
    btnAusschneiden.Font = New Font("Tahoma", 8.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
    btnEinfügen.Width = 90
    btnKopieren.Width = 90
    btnAusschneiden.Width = 90
    btnEinfügen.Height = 25
    btnKopieren.Height = 25
    btnAusschneiden.Height = 25
    Fußleiste.Height = 33
  End Sub
  '=================================================================================
  Public Sub Init(TextDBSpaltenName As String,
                  ImageIconDBSpaltenName As String,
                  BaumDaten As HierarchischeDatenbankDaten,
                  Optional RelationsName As String = "VaterV")
    ' Only stores references; no nodes are built until LeseStruktur or TeilbaumHinzufügen runs.
    Try
      _BaumDaten = BaumDaten
      _Bezeichnung = TextDBSpaltenName
      _IconSpalte = ImageIconDBSpaltenName
      _RelationName = RelationsName
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "Init")
    End Try
  End Sub
  '=================================================================================
  Public Sub AlleKnotenLöschen()
    Try
      tvBaum.Nodes.Clear()
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "AlleKnotenLöschen")
    End Try
  End Sub
  ' ''=================================================================================
  Public Sub WurzelknotenSetzen(Wurzelknoten As TreeNode)
    ' LeseStruktur and the first TeilbaumHinzufügen attach records under tvBaum.Nodes(0), so a
    ' root has to be added after AlleKnotenLöschen and before loading.
    tvBaum.Nodes.Add(Wurzelknoten)
  End Sub
  ' ''=================================================================================
  Public Function LeseStruktur(Optional WhereBedingung As DatenbankSpalte = Nothing, Optional Ebenen As Int16 = 999) As Boolean
    Dim neueingefügterKnoten As TreeNode
    Dim Ok As Boolean
    ' A depth limit below the default 999 sets the flag; nothing in this class resets it.
    If Ebenen < 999 Then
      _MitNachLaden = True
    End If
    Try
      ' With no records the function exits returning the default False and adds no nodes.
      If _BaumDaten.AnzahlDatensätze = 0 Then Exit Function
      ' Only records with a null reference column become top-level nodes; with a WhereBedingung,
      ' the named column's string must also equal Wert. And evaluates both sides, so that column
      ' must exist in every row.
      For Each dr As DataRow In _BaumDaten.DatenViewZeilen
        If Not IsNothing(WhereBedingung) Then
          If IsDBNull(dr(_BaumDaten.VerweisSpaltenName)) And dr(WhereBedingung.Name).ToString = WhereBedingung.Wert Then
            neueingefügterKnoten = KnotenHinzufügen(tvBaum.Nodes(0), dr)
            Ok = KinderHinzufügen(dr, neueingefügterKnoten, Ebenen)
          End If
        Else
          If IsDBNull(dr(_BaumDaten.VerweisSpaltenName)) Then
            neueingefügterKnoten = KnotenHinzufügen(tvBaum.Nodes(0), dr)
            Ok = KinderHinzufügen(dr, neueingefügterKnoten, Ebenen)
          End If
        End If
      Next
      ' True once the loop finishes, even if a subtree reported a failure.
      Return True
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "LeseStruktur")
    End Try
  End Function
  '=================================================================================
  Public Function TeilbaumHinzufügen(Tabzeile As DataRow) As TreeNode
    Try
      ' Inserted at position 0 of the root, so the new subtree appears first.
      Dim neueingefügterKnoten As TreeNode = KnotenHinzufügen(tvBaum.Nodes(0), Tabzeile, 0)
      ' Returns Nothing when KinderHinzufügen reports failure, although the new node stays in the
      ' tree.
      If KinderHinzufügen(Tabzeile, neueingefügterKnoten, 999) Then
        Return neueingefügterKnoten
      End If
      Return Nothing
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "LeseStruktur")
      Return Nothing
    End Try
  End Function
  '=================================================================================
  Public Function TeilbaumHinzufügen(Tabzeile As DataRow, Vater As TreeNode, Optional Position As Integer = 0) As TreeNode
    Try
      Dim neueingefügterKnoten As TreeNode = KnotenHinzufügen(Vater, Tabzeile, Position)
      If KinderHinzufügen(Tabzeile, neueingefügterKnoten, 999) Then
        Return neueingefügterKnoten
      End If
      Return Nothing
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "LeseStruktur")
      Return Nothing
    End Try
  End Function
  '=================================================================================
  Protected Function KinderHinzufügen(Kind As DataRow, nVater As TreeNode, Ebenen As Int16) As Boolean
    Dim rowsKinder As DataRow()
    Dim drVerweisZeile As DataRow
    Dim neueingefügterKnoten As TreeNode
    Try
      ' The root has Level 0 and top-level records Level 1. With Ebenen = 2, a top node (Level 1)
      ' loads its children (Level 2); at those children 2 >= 2 stops, so the tree reaches Level 2.
      ' The default 999 effectively loads everything.
      If nVater.Level >= Ebenen Then Return True
      ' Children come from the DataRelation named _RelationName, which must exist in the row's
      ' DataSet.
      rowsKinder = Kind.GetChildRows(_RelationName)

      For Each drVerweisZeile In rowsKinder
        'Verweis-Tabelle ganz normal einlesen
        neueingefügterKnoten = KnotenHinzufügen(nVater, drVerweisZeile)
        ' Each child recurses with the same limit; a failure below is logged there and the loop
        ' carries on.
        KinderHinzufügen(drVerweisZeile, neueingefügterKnoten, Ebenen)
      Next
      Return True
    Catch ex As Exception
      ' Returns the default False after logging the parent's text.
      Fehlermeldung(ex, "Baum", "EbeneHinzufügen", "Vater-Ebene: ", nVater.Text)
    End Try
  End Function
  '=================================================================================
  Private Function BaumknotenKopieren(ZuKopierenderKnoten As TreeNode, VaterDesHinzuzufügendenKnoten As TreeNode) As Boolean
    Dim neueId As String
    Dim dr As DataRow
    Dim ok As Boolean
    Dim neueingefügterKnoten As TreeNode
    Try
      ' A copy of the source row gets the new parent's key as its reference and is inserted as a
      ' new record. LetzteEingefügteId then locates the new row in the view.
      dr = ZeileKopieren(_BaumDaten.DatenZeile(ZuKopierenderKnoten.Tag.ToString))
      ' The copy is re-parented by writing the target parent's key (its Tag) into the reference
      ' column.
      dr(_BaumDaten.VerweisSpaltenName) = VaterDesHinzuzufügendenKnoten.Tag.ToString
      ok = _BaumDaten.DatensatzEinfügen(dr)

      ' Kopierten Knoten untergeordneten Knoten zuordnen
      If ok Then
        ' The key of the record just inserted is used to fetch its view row for the new node.
        neueId = _BaumDaten.LetzteEingefügteId
        neueingefügterKnoten = KnotenHinzufügen(VaterDesHinzuzufügendenKnoten, _BaumDaten.DatenViewZeile(neueId))
        neueId = _BaumDaten.LetzteEingefügteId
        RaiseEvent KnotenWurdeKopiert(ZuKopierenderKnoten, neueingefügterKnoten)
        ' Recurses over the source node's children as they exist in the TreeView, so only loaded
        ' children are copied, each under the new node.
        For Each TN As TreeNode In ZuKopierenderKnoten.Nodes
          BaumknotenKopieren = BaumknotenKopieren(TN, neueingefügterKnoten)
        Next
      End If
      ' True unless an exception occurred, including when DatensatzEinfügen returned False.
      Return True
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "BaumknotenKopieren")
    End Try
  End Function
  '=================================================================================
  Private Function ZeileKopieren(Zeile As DataRow) As DataRow
    ' NewRow from the same table gives a detached row with the same schema; ItemArray then copies
    ' every value, including the primary key column.
    Dim Kopie As DataRow = Zeile.Table.NewRow()
    Kopie.ItemArray = Zeile.ItemArray
    Return Kopie
  End Function
  '=================================================================================
  Protected Overridable Function KnotenHinzufügen(Vater As TreeNode, TabZeile As DataRow) As TreeNode
    ' Appends the node at the end of the parent's children; derived classes may override how nodes
    ' are built.
    Dim neueingefügterKnoten As TreeNode = Nothing
    Try
      ' The node is created empty first, so it exists and is returned even if reading the text or
      ' icon fails.
      neueingefügterKnoten = Vater.Nodes.Add("")
      neueingefügterKnoten.Tag = TabZeile(_BaumDaten.Primärschlüssel(0))
      Try
        ' A failing text read is reported but the node is kept with empty text.
        neueingefügterKnoten.Text = CStr(TabZeile(_Bezeichnung))
      Catch ex As Exception
        Fehlermeldung(ex, "Baum", "KnotenHinzufügen", "Text/Bezeichnung", "ist leer")
      End Try
      Try
        ' Icon failures are ignored; for example, a DBNull icon value makes CStr throw and the
        ' node keeps no image.
        neueingefügterKnoten.ImageKey = CStr(TabZeile(_IconSpalte))
        neueingefügterKnoten.SelectedImageKey = CStr(TabZeile(_IconSpalte))
      Catch ex As Exception
        ' Funktion wird aktuell nicht unterstüzt
      End Try
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "KnotenHinzufügen")
    Finally
      ' Returns Nothing only when Nodes.Add itself failed.
      KnotenHinzufügen = neueingefügterKnoten
    End Try
  End Function
  '=================================================================================
  Private Function KnotenHinzufügen(Vater As TreeNode, TabZeile As DataRow, Position As Integer) As TreeNode
    Dim neueingefügterKnoten As TreeNode = Nothing
    Try
      ' Inserts at Position instead of appending; 0 puts the node first among its siblings.
      neueingefügterKnoten = Vater.Nodes.Insert(Position, "")
      ' Text is set before Tag here, so if reading the text throws, the outer Catch runs and the
      ' node stays in the tree with no Tag.
      neueingefügterKnoten.Text = CStr(TabZeile(_Bezeichnung))
      neueingefügterKnoten.Tag = TabZeile(_BaumDaten.Primärschlüssel(0))
      Try
        neueingefügterKnoten.ImageKey = CStr(TabZeile(_IconSpalte))
        neueingefügterKnoten.SelectedImageKey = CStr(TabZeile(_IconSpalte))
      Catch ex As Exception
        ' Funktion wird aktuell nicht unterstüzt
      End Try

    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "KnotenHinzufügen")
    Finally
      KnotenHinzufügen = neueingefügterKnoten
    End Try
  End Function
  '=================================================================================
  Public Function KnotenLöschen(Knoten As TreeNode) As Boolean
    Try
      ' Selection moves to the parent first; for a node without a parent, selection is cleared.
      ' Only the view changes, not the database.
      tvBaum.SelectedNode = Knoten.Parent
      Knoten.Remove()
      Return True
    Catch ex As Exception
      Fehlermeldung(ex, Name, "KnotenLöschen")
    End Try
  End Function
  '=================================================================================
  Public Function KnotenSuchen(OrgId As String, Optional Knotenliste As TreeNodeCollection = Nothing) As TreeNode
    Dim gefTN, TN As TreeNode
    ' An empty key is rejected with a parameter error message.
    If OrgId = "" Then
      FehlermeldungFalscheÜbergabeParameter("Baum", "KnotenSuchen")
      Return Nothing
    End If
    If IsNothing(Knotenliste) Then Knotenliste = tvBaum.Nodes
    Try
      For Each TN In Knotenliste
        ' Depth-first pre-order search; the first node whose Tag equals OrgId is returned, and Tag
        ' is compared late-bound against the string.
        If OrgId = TN.Tag Then
          Return TN
        Else
          If TN.Nodes.Count > 0 Then
            gefTN = KnotenSuchen(OrgId, TN.Nodes)
            If Not IsNothing(gefTN) Then Return gefTN
          End If
        End If
      Next
      Return Nothing
    Catch ex As Exception
      Fehlermeldung(ex, Name, "KnotenSuchen")
      Return Nothing
    End Try
  End Function
  '=================================================================================
  Public Function KnotenTextSuchen(Text As String, Optional Knotenliste As TreeNodeCollection = Nothing) As TreeNode
    Dim gefTN, TN As TreeNode
    If Text = "" Then
      FehlermeldungFalscheÜbergabeParameter("Baum", "KnotenTextSuchen")
      Return Nothing
    End If
    If IsNothing(Knotenliste) Then Knotenliste = tvBaum.Nodes
    Try
      For Each TN In Knotenliste
        ' Case-sensitive prefix match in pre-order; searching "Ver" returns "Vertrieb" rather than
        ' "Verwaltung" if "Vertrieb" comes first.
        If TN.Text.StartsWith(Text) Then
          Return TN
        Else
          If TN.Nodes.Count > 0 Then
            gefTN = KnotenTextSuchen(Text, TN.Nodes)
            If Not IsNothing(gefTN) Then Return gefTN
          End If
        End If
      Next
      Return Nothing
    Catch ex As Exception
      Fehlermeldung(ex, Name, "KnotenTextSuchen")
      Return Nothing
    End Try
  End Function
  '=================================================================================
  Public Function AlleTagsDerUntergeordneteKnoten(Knoten As TreeNode) As String
    ' Builds a comma-separated list of all descendant Tags in pre-order, without Knoten itself.
    ' For A with children B (child C) and D: B gives "B", recursion adds "C" to make "B, C", then
    ' D gives "B, C, D".
    Dim Tags As String = ""
    Dim T As String
    Try
      For Each Kind As TreeNode In Knoten.Nodes
        If Tags = "" Then
          Tags = Kind.Tag
        Else
          Tags = Tags & ", " & Kind.Tag
        End If
        T = AlleTagsDerUntergeordneteKnoten(Kind)
        If T <> "" Then Tags = Tags & ", " & T
      Next
    Catch ex As Exception
      Fehlermeldung(ex, Name, "AlleTagsDerUntergeordneteKnoten")
      Return ""
    End Try
    Return Tags
  End Function
  '=================================================================================
  Public Function AlleIdsDerUntergeordneteKnoten(Knoten As TreeNode) As List(Of String)
    ' Same pre-order as AlleTagsDerUntergeordneteKnoten; on an exception the ids collected so far
    ' are returned.
    Dim Ids As New List(Of String)
    Dim Kids As List(Of String)
    Try
      For Each Kind As TreeNode In Knoten.Nodes
        Ids.Add(Kind.Tag)
        Kids = AlleIdsDerUntergeordneteKnoten(Kind)
        For Each id As String In Kids
          Ids.Add(id)
        Next
      Next
    Catch ex As Exception
      Fehlermeldung(ex, Name, "AlleTagsDerUntergeordneteKnoten")
      Return Ids
    End Try
    Return Ids
  End Function
  '=================================================================================
  Public Function AlleÜbergeordneteKnoten(Knoten As TreeNode) As TreeNode()
    ' Starts as an empty array, so Level 0 (the root) or any Level above 4 returns no elements.
    Dim Knoten1(-1) As TreeNode
    Try
      Select Case Knoten.Level
        ' Each case returns the node first and then its ancestors down to Level 1, excluding the
        ' root; Level 3 gives {Knoten, parent, grandparent}.
        Case 1 : ReDim Knoten1(0) : Knoten1(0) = Knoten
        Case 2 : ReDim Knoten1(1) : Knoten1(0) = Knoten : Knoten1(1) = Knoten.Parent
        Case 3 : ReDim Knoten1(2) : Knoten1(0) = Knoten : Knoten1(1) = Knoten.Parent : Knoten1(2) = Knoten1(1).Parent
        Case 4 : ReDim Knoten1(3) : Knoten1(0) = Knoten : Knoten1(1) = Knoten.Parent : Knoten1(2) = Knoten1(1).Parent : Knoten1(3) = Knoten1(2).Parent
      End Select
      Return Knoten1
    Catch ex As Exception
      Fehlermeldung(ex, Name, "AlleÜbergeordneteKnoten")
      Return Knoten1
    End Try
  End Function
  '=================================================================================
  Private Sub btnAusschneiden_Click(sender As Object, e As System.EventArgs) Handles btnAusschneiden.Click
    Try
      ' Cut clears any copy source and disables itself until a paste attempt re-enables it.
      _ZuVerschiebenderKnoten = GewählterKnoten
      _ZuKopierenderKnoten = Nothing
      btnAusschneiden.Enabled = False
      _btnEinfügen.Enabled = True
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "btnAusschneiden_Click")
    End Try
  End Sub
  '=================================================================================
  Private Sub btnKopieren_Click(sender As Object, e As System.EventArgs) Handles btnKopieren.Click
    Try
      _ZuVerschiebenderKnoten = Nothing
      _ZuKopierenderKnoten = GewählterKnoten
      _btnEinfügen.Enabled = True
      btnAusschneiden.Enabled = True
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "btnKopieren_Click")
    End Try
  End Sub
  '=================================================================================
  Private Sub btnEinfügen_Click(sender As Object, e As System.EventArgs) Handles btnEinfügen.Click
    Dim TN As TreeNode
    Dim ok As Boolean
    Dim tabRow, tabVaterZeile As DataRow
    Dim neueId As String
    Try
      ' With no copy source the record itself is moved; otherwise a detached copy of its row is
      ' prepared.
      If IsNothing(_ZuKopierenderKnoten) Then
        tabRow = _BaumDaten.DatenZeile(_ZuVerschiebenderKnoten.Tag.ToString)
      Else
        tabRow = ZeileKopieren(_BaumDaten.DatenZeile(_ZuKopierenderKnoten.Tag.ToString))
      End If
      ' Pasting onto the root (Level 0) makes the record top-level with a DBNull reference.
      If GewählterKnoten.Level <> 0 Then
        ' Pasting onto the source node itself or one of its descendants is refused.
        Dim Vorfahr As TreeNode = GewählterKnoten
        Do While Not IsNothing(Vorfahr)
          If Vorfahr Is _ZuVerschiebenderKnoten OrElse Vorfahr Is _ZuKopierenderKnoten Then
            Fehlermeldung("Element kann an dieser Stelle nicht eingügt werden. Einfügen abgebrochen.")
            Exit Sub
          End If
          Vorfahr = Vorfahr.Parent
        Loop
        ' The selected node becomes the new parent, so its row supplies the key written below.
        tabVaterZeile = _BaumDaten.DatenZeile(GewählterKnoten.Tag.ToString)

        ' Refuses the paste when source and target share the same parent reference, for example
        ' both pointing to 7; when both references are DBNull (both top-level), ToString gives
        ' equal values, but the paste is still allowed.
        If tabRow(_BaumDaten.VerweisSpaltenName).ToString = tabVaterZeile(_BaumDaten.VerweisSpaltenName).ToString _
           And Not (IsDBNull(tabRow(_BaumDaten.VerweisSpaltenName)) And IsDBNull(tabVaterZeile(_BaumDaten.VerweisSpaltenName))) Then
          Fehlermeldung("Element kann an dieser Stelle nicht eingügt werden. Einfügen abgebrochen.")
          Exit Sub
        End If

        ' The reference column gets the target's primary key as a string.
        tabRow(_BaumDaten.VerweisSpaltenName) = tabVaterZeile(_BaumDaten.Primärschlüssel(0)).ToString
      Else
        tabRow(_BaumDaten.VerweisSpaltenName) = System.DBNull.Value
      End If
      If IsNothing(_ZuKopierenderKnoten) Then
        ' Move: after the record is updated, the node is detached and re-added at the end of the
        ' target's children, carrying its whole subtree along.
        ok = _BaumDaten.DatensatzAktualisieren(tabRow)
        If ok Then
          _ZuVerschiebenderKnoten.Remove()
          System.Windows.Forms.Application.DoEvents()
          GewählterKnoten.Nodes.Add(_ZuVerschiebenderKnoten)
          _ZuVerschiebenderKnoten = Nothing
          btnEinfügen.Enabled = False
        End If
      Else
        ' Copy: the optional new text goes into the top copy before insertion.
        If _NeuerKnotenText <> "" Then
          tabRow(_Bezeichnung) = _NeuerKnotenText
        End If
        ok = _BaumDaten.DatensatzEinfügen(tabRow)
        If ok Then
          neueId = _BaumDaten.LetzteEingefügteId
          ' The new node is built from the view row found by the inserted record's key, so its Tag
          ' is the new key.
          _EingefügterKnoten = KnotenHinzufügen(GewählterKnoten, _BaumDaten.DatenViewZeile(neueId))
          RaiseEvent KnotenWurdeKopiert(_ZuKopierenderKnoten, _EingefügterKnoten)
          ' Descendants of the source are copied one by one under the new node.
          For Each TN In _ZuKopierenderKnoten.Nodes
            ok = BaumknotenKopieren(TN, _EingefügterKnoten)
          Next
          _ZuKopierenderKnoten = Nothing
          btnEinfügen.Enabled = False
        End If
      End If
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "Einfügen")
    End Try
    ' Paste is disabled after every attempt, except a refusal at the descendant or sibling check,
    ' which leaves through Exit Sub and keeps paste enabled.
    _btnEinfügen.Enabled = False
    ' Cut is available again after every completed attempt.
    btnAusschneiden.Enabled = True
  End Sub
  '=================================================================================
  Private Sub btnAktualisieren_Click(sender As Object, e As System.EventArgs) Handles btnAktualisieren.VisibleChanged
    ' Whenever the refresh button becomes visible it is brought to the front and given its
    ' tooltip.
    Try
      If btnAktualisieren.Visible Then
        btnAktualisieren.BringToFront()
        ToolTip1.SetToolTip(btnAktualisieren, "Organisationsstruktur und Benutzerberechtigungen aktualisieren")
      End If
    Catch ex As Exception
      Fehlermeldung(ex, "", "")
    End Try
  End Sub
  '=================================================================================
  Public Sub NachObenVerschieben()
    ' Swaps PositionInEbene with the previous sibling, first in the database and the cached rows,
    ' then in the tree.
    Try
      Dim PosKnoten, PosGewählterKnoten As DatenbankSpalte
      ' For the first child PrevNode is Nothing, so reading its Tag throws and ends in the Catch.
      Dim KnotenTopName As TreeNode = GewählterKnoten.PrevNode
      Dim neueingefügterKnoten As TreeNode
      Dim EbeneGewählt, EbeneTop As String
      EbeneGewählt = CStr(GewählterKnoten.Tag)
      EbeneTop = CStr(KnotenTopName.Tag)
      PosKnoten = New DatenbankSpalte("PositionInEbene", _BaumDaten.DatenZeile(EbeneTop).Item("PositionInEbene"), DbType.VarNumeric)
      PosGewählterKnoten = New DatenbankSpalte("PositionInEbene", _BaumDaten.DatenZeile(EbeneGewählt).Item("PositionInEbene"), DbType.VarNumeric)
      ' Equal positions only produce a warning; the swap still runs.
      If PosKnoten.Wert = PosGewählterKnoten.Wert Then
        MsgBox("EbenenPositionKnotenObendran = EbenenPositionGewählterKnotenKnoten !!!  = " & PosKnoten.Wert, MsgBoxStyle.Exclamation)
      End If
      ' Each record is updated through a condition "<primary key> = <id>", and the cached row is
      ' changed only if its update succeeded.
      Dim ok As Boolean = _BaumDaten.DatensatzAktualisieren(PosKnoten, _BaumDaten.Primärschlüssel(0) & " = " & EbeneGewählt)
      If ok Then _BaumDaten.DatenZeile(EbeneGewählt).Item("PositionInEbene") = PosKnoten.Wert
      Dim ok2 As Boolean = _BaumDaten.DatensatzAktualisieren(PosGewählterKnoten, _BaumDaten.Primärschlüssel(0) & " = " & EbeneTop)
      If ok2 Then _BaumDaten.DatenZeile(EbeneTop).Item("PositionInEbene") = PosGewählterKnoten.Wert
      ' The tree is rearranged only when both updates succeeded.
      If Not (ok And ok2) Then Exit Sub

      ' Clone copies the node with its subtree. For a node at index 2, the clone goes to 1, the
      ' original shifts to 3 and is removed, leaving the clone just before its old predecessor.
      neueingefügterKnoten = GewählterKnoten.Clone
      GewählterKnoten.Parent.Nodes.Insert(GewählterKnoten.Index - 1, neueingefügterKnoten)
      GewählterKnoten.Remove()
      tvBaum.SelectedNode = neueingefügterKnoten

    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "ElementNachObenVerschieben")
    End Try
  End Sub
  '=================================================================================
  Public Sub NachUntenVerschieben()
    Try
      Dim PosKnoten, PosGewählterKnoten As DatenbankSpalte
      ' For the last child NextNode is Nothing, so reading its Tag throws and ends in the Catch.
      Dim KnotenTopName As TreeNode = GewählterKnoten.NextNode
      Dim neueingefügterKnoten As TreeNode
      Dim EbeneGewählt, EbeneTop As String
      EbeneGewählt = CStr(GewählterKnoten.Tag)
      EbeneTop = CStr(KnotenTopName.Tag)
      PosKnoten = New DatenbankSpalte("PositionInEbene", _BaumDaten.DatenZeile(EbeneTop).Item("PositionInEbene"), DbType.VarNumeric)
      PosGewählterKnoten = New DatenbankSpalte("PositionInEbene", _BaumDaten.DatenZeile(EbeneGewählt).Item("PositionInEbene"), DbType.VarNumeric)
      If PosKnoten.Wert = PosGewählterKnoten.Wert Then
        MsgBox("NachUntenVerschieben: EbenenPositionKnotenObendran = EbenenPositionGewählterKnotenKnoten !!!  = " & PosKnoten.Wert, MsgBoxStyle.Exclamation)
      End If
      Dim ok As Boolean = _BaumDaten.DatensatzAktualisieren(PosKnoten, _BaumDaten.Primärschlüssel(0) & " = " & EbeneGewählt)
      If ok Then _BaumDaten.DatenZeile(EbeneGewählt).Item("PositionInEbene") = PosKnoten.Wert
      ' The second result overwrites ok; the tree below is rearranged after both updates whatever
      ' they return.
      ok = _BaumDaten.DatensatzAktualisieren(PosGewählterKnoten, _BaumDaten.Primärschlüssel(0) & " = " & EbeneTop)
      If ok Then _BaumDaten.DatenZeile(EbeneTop).Item("PositionInEbene") = PosGewählterKnoten.Wert

      neueingefügterKnoten = GewählterKnoten.Clone
      ' For a node at index 1 whose next sibling is at 2, the clone goes to 3; removing the
      ' original shifts that sibling to 1 and the clone to 2.
      GewählterKnoten.Parent.Nodes.Insert(KnotenTopName.Index + 1, neueingefügterKnoten)
      GewählterKnoten.Remove()
      tvBaum.SelectedNode = neueingefügterKnoten
    Catch ex As Exception
      Fehlermeldung(ex, "Baum", "ElementNachUntenVerschieben")
    End Try
  End Sub
  '=================================================================================
  Private Sub Baum_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    ' Load disables paste again, regardless of the state set in the constructor.
    btnEinfügen.Enabled = False
  End Sub
#End Region ' "Methoden"
End Class
