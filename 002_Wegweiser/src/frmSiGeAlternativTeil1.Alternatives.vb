' Manages, for the node picked in _structureTreeView, two sets of assignments and a free-text
' comment, writing each change to the database at once. Assignments held in ItemListBox (offered
' from SecondaryComboBox) are rows of SiGeGefaehrdungenZuBBDetail, and those in RuleListBox
' (offered from SelectionComboBox) are rows of SiGeZustaendeZuBB. TSiGeladen builds the tree from
' SiGeBB for CurrentRecordId, and the editing methods resolve their target id through
' GetSelectedNodeNumber and stop when it yields 0. Every save goes through DBDaten: HoleDaten
' loads, Tabelle is edited, Speichern writes. Exceptions are only reported through clsJvErr.jvErr,
' and changes set the shared IsDirty and bRechtsAnders flags.
Imports Basisklassen

Partial Public Class frmSiGeAlternativTeil1
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Moves the chosen SecondaryComboBox item into ItemListBox and inserts a matching
  ''' SiGeGefaehrdungenZuBBDetail row for the selected node.
  ''' </summary>
  Private Sub AssignAlternative()
    Try
      Dim vo As Integer = SecondaryComboBox.SelectedIndex
      If vo = -1 Then
        MsgBox("Sie hätten ein Element wählen müssen!", MsgBoxStyle.Exclamation, "Wegweiser")
        Exit Sub
      End If
      ' GetSelectedNodeNumber has already shown its own message when it returns 0, so this exit
      ' shows none.
      Dim e As Integer = GetSelectedNodeNumber()
      If e <= 0 Then
        Exit Sub
      End If
      Dim st As Object = SecondaryComboBox.SelectedItem
      Dim c As AppGlobals.ComboItem = CType(st, AppGlobals.ComboItem)
      Dim g As String = c.DisplayText
      Dim r As DataRow = CType(c.Value, DataRow)
      ' The RegelwerkID of the item's DataRow is what gets stored as SiGeBBDetailID.
      Dim f As Integer = CInt(r("RegelwerkID").ToString)
      ' The lists change before the insert, so an exception from Speichern is reported but leaves
      ' the item moved in the UI.
      SecondaryComboBox.Items.RemoveAt(vo)
      IsDirty = True
      ItemListBox.Items.Add(New AppGlobals.ComboItem(c.Value, g))

      Dim j As New lorreVel.DBDaten(AppGlobals.FDB)
      ' The whole table is loaded so that NewRow gets its columns; the added row is then written
      ' by Speichern.
      j.HoleDaten("Select * From SiGeGefaehrdungenZuBBDetail", True, False)
      Dim rw As DataRow = j.Tabelle.NewRow
      rw("SiGeGefaehrdungenZuBBID") = e
      rw("SiGeBBDetailID") = f
      j.Tabelle.Rows.Add(rw)
      j.Speichern("", Nothing)
      bRechtsAnders = True
    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Enables or disables every editing control together. Passing False also empties both list
  ''' boxes, both combo boxes and the comment box.
  ''' </summary>
  Private Sub SetControlsEnabled(ByVal e As Boolean)
    ' Below access level 2 nothing changes at all, including the clearing done for False.
    If AccessLevel < 2 Then Return
    SettingsGroupBox.Enabled = e
    ItemListBox.Enabled = e
    SecondaryComboBox.Enabled = e
    CancelButton.Enabled = e
    If e = False Then ItemListBox.Items.Clear() : SecondaryComboBox.Items.Clear()
    SelectionComboBox.Enabled = e
    RuleListBox.Enabled = e
    SelectionComboBox.Enabled = e
    ConfirmButton.Enabled = e
    InputTextBox.Enabled = e

    If e = False Then
      RuleListBox.Items.Clear()
      SelectionComboBox.Items.Clear()
      InputTextBox.Text = ""
    End If

  End Sub
  ''' <summary>
  ''' Returns the number encoded in the name of the selected "B" node. It returns 0 when no node is
  ''' selected, when the name has another prefix, when parsing fails, or when an exception is
  ''' caught.
  ''' </summary>
  Private Function GetSelectedNodeNumber() As Integer
    GetSelectedNodeNumber = 0
    Try

      If _structureTreeView.SelectedNode Is Nothing Then MsgBox("Sie müssen einen Knoten auswählen!", MsgBoxStyle.Exclamation, "Wegweiser") : Exit Function
      If Not String.Equals(Mid(_structureTreeView.SelectedNode.Name, 1, 1), "B") Then
        'es wurde nicht eine Baustelle ausgewählt!
        MsgBox("Sie müssen einen Knoten auswählen!", MsgBoxStyle.Exclamation, "Wegweiser")
        Exit Function
      End If
      ' IndexOf is zero-based and Mid is one-based, so for the name "B12G5" IndexOf("G") is 3 and
      ' Mid(name, 2, 2) gives "12". A name without "G" makes the length -2, and Mid then throws
      ' into the catch.
      Dim s As String = Mid(_structureTreeView.SelectedNode.Name, 2, _structureTreeView.SelectedNode.Name.IndexOf("G") - 1)

      ' On failure TryParse writes 0 into the return value.
      If Not Integer.TryParse(s, GetSelectedNodeNumber) Then Exit Function
    Catch x As Exception
      lorreVel.clsJvErr.jvErr(x, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Function
  ''' <summary>
  ''' Deletes the SiGeGefaehrdungenZuBBDetail row behind the selected ItemListBox entry, then
  ''' removes the entry.
  ''' </summary>
  Private Sub RemoveFromAlternatives()
    Try
      Dim g As String = ""

      If ItemListBox.Items.Count = 0 Then Return
      ' Without a selection the message is shown and the index check below does nothing, because
      ' the index is -1.
      If ItemListBox.SelectedIndex < 0 Then
        MsgBox("Sie hätten ein Element wählen müssen!", MsgBoxStyle.Information, "Wegweiser")

      End If

      Dim f As Integer = ItemListBox.SelectedIndex
      If f > -1 Then

        Dim v As Integer = GetSelectedNodeNumber()
        If v = 0 Then Exit Sub

        Dim e As AppGlobals.ComboItem = CType(ItemListBox.Items(f), AppGlobals.ComboItem)
        Dim r As DataRow = CType(e.Value, DataRow)
        ' Items from LoadAlternativeList carry SiGeGewerke rows, so SiGeGewerkeID is the key
        ' matched against SiGeBBDetailID.
        g = r("SiGeGewerkeID").ToString
        Dim s As New lorreVel.DBDaten(AppGlobals.FDB)
        s.HoleDaten("Select * From SiGeGefaehrdungenZuBBDetail Where SiGeGefaehrdungenZuBBID = " & v.ToString & " And SiGeBBDetailID = " & g.ToString, True, False)
        ' When no matching row exists the list is left unchanged.
        If s.AnzahlZeilen = 0 Then Exit Sub
        s.Tabelle.Rows(0).Delete()
        s.Speichern("", Nothing)
        bRechtsAnders = True
        ' The entry is removed only after the delete has been saved.
        ItemListBox.Items.RemoveAt(f)
        SelectListBoxIndex(ItemListBox, f)
      End If

    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Refills ItemListBox with one entry for each SiGeGefaehrdungenZuBBDetail row of the selected
  ''' node, and empties SecondaryComboBox.
  ''' </summary>
  Private Sub LoadAlternativeList()
    Dim ebn As Boolean
    Dim den As Boolean
    Try
      Dim b As New lorreVel.DBDaten(AppGlobals.FDB)
      Dim vv As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
      Dim tt As String = ""

      ' A return of 0 is not checked, so the query then runs with id 0.
      Dim vgl As Integer = GetSelectedNodeNumber()
      ItemListBox.Items.Clear()
      SecondaryComboBox.Items.Clear()
      b.HoleDaten("Select * From SiGeGefaehrdungenZuBBDetail Where SiGeGefaehrdungenZuBBID = " & vgl, True, False)

      For Each rw As DataRow In b.Tabelle.Rows
        ' Each assigned id is looked up in SiGeGewerke on the secondary connection. Ids with no
        ' matching row produce no entry.
        vv.HoleDaten("Select * From SiGeGewerke Where SiGeGewerkeID = " & rw("SiGeBBDetailID").ToString, False, False)
        If vv.AnzahlZeilen > 0 Then
          ' The text comes back in tt. When the fifth argument comes back True, the text gets the
          ' "not used" prefix, as in ShowDetails.
          lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(vv.Tabelle.Rows(0)("RegelwerkID").ToString), tt, den, ebn, False, False)
          If ebn Then tt = "z. Zt. nicht benutztes Regelwerk: " & tt
          ItemListBox.Items.Add(New AppGlobals.ComboItem(vv.Tabelle.Rows(0), tt))
        End If
      Next

    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Selektiert werden alle ungebrauchten Zustände, welchen noch nicht zugeordnet sind.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub LoadAvailableAlternatives()
    ' The choices are filled into SelectionComboBox in the order of a key derived from twTypText,
    ' not in query order.
    Dim zust As String = ""
    Dim l As New SortedList(Of Integer, AppGlobals.ComboItem)
    Dim f As Integer
    Dim b As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
    Dim c As New lorreVel.DBDaten(AppGlobals.FDB)
    ' IsDirty is set even when the method exits early below.
    IsDirty = True
    Try
      f = GetSelectedNodeNumber()
      If f = 0 Then Exit Sub
      SelectionComboBox.Items.Clear()
      ' These are the RegelwerkIDs already assigned to the node; they are excluded from the offer.
      c.HoleDaten("Select distinct RegelwerkID from SiGeZustaendeZuBB where SiGeBBID=" & f.ToString, True, False)
      If c.AnzahlZeilen = 0 Then
        b.HoleDaten("Select * From RGWText Where twTypText <> '' Order By twTyp", True, False)
      Else
        Dim z As Integer = c.AnzahlZeilen
        Dim sfg As String = "Select * From RGWText Where twTypText <> '' And twTyp Not In ("
        ' For three rows with ids 4, 7 and 9, the loop appends "4, 7, " and the last id closes the
        ' list, giving "Not In (4, 7, 9)". With one row the loop does not run and the result is
        ' "(4)".
        For i As Integer = 0 To z - 2
          sfg &= c.Tabelle.Rows(i)("RegelwerkID").ToString & ", "
        Next
        sfg &= c.Tabelle.Rows(z - 1)("RegelwerkID").ToString & ")"
        sfg &= " Order By twTyp"

        b.HoleDaten(sfg, True, False)
      End If

      Dim mnl As Integer
      Dim buch As String

      For Each r As DataRow In b.Tabelle.Rows
        buch = r("twTypText").ToString
        ' The first letter sets the thousands: "A" gives 1000 and "B" gives 2000.
        mnl = (Asc(buch(0)) - 64) * 1000

        ' "B-012…" adds 12, giving 2012. A text shorter than two characters, or one with "-" but
        ' fewer than five characters, throws here; the combo then stays empty, because items are
        ' added only after this loop.
        If buch.Substring(1, 1) = "-" Then mnl += CInt(buch.Substring(2, 3))
        ' A key that is already taken moves on to the next free key, so SortedList.Add does not
        ' meet a duplicate.
        Do While l.ContainsKey(mnl)
          mnl += 1
        Loop
        l.Add(mnl, New AppGlobals.ComboItem(r("RegelwerkID"), buch))
      Next
      ' SortedList enumerates in ascending key order, so for example 1001 comes before 2012.
      For Each kvp As KeyValuePair(Of Integer, AppGlobals.ComboItem) In l
        SelectionComboBox.Items.Add(kvp.Value)
      Next

    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Fills RuleListBox with the SiGeZustaendeZuBB entries of the selected node and loads its SiGeBB
  ''' comment into InputTextBox. SelectionComboBox is emptied.
  ''' </summary>
  Private Sub ShowDetails()
    Dim y As Boolean
    Dim u As Boolean
    Try
      Dim b As New lorreVel.DBDaten(AppGlobals.FDB)
      Dim c As New lorreVel.DBDaten(AppGlobals.FDB)
      Dim s As New lorreVel.DBDaten(AppGlobals.FDB)
      Dim t As String = ""

      Dim f As Integer

      f = GetSelectedNodeNumber()
      If f = 0 Then Exit Sub
      RuleListBox.Items.Clear()
      SelectionComboBox.Items.Clear()
      b.HoleDaten("Select * From SiGeZustaendeZuBB Where SiGeBBID = " & f, True, False)

      For Each rw As DataRow In b.Tabelle.Rows
        lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(rw("RegelwerkID").ToString), t, y, u, False, False)
        If u Then t = "z. Zt. nicht benutztes Regelwerk: " & t
        RuleListBox.Items.Add(New AppGlobals.ComboItem(rw("RegelwerkID"), t))
      Next

      s.HoleDaten("Select * From SiGeBB Where SiGeBBID = " & f, True, False)
      If s.AnzahlZeilen > 0 Then
        ' A DBNull comment shows as an empty box; SaveNote maps an empty box back to DBNull.
        If s.Tabelle.Rows(0)("Kommentar") Is DBNull.Value Then
          InputTextBox.Text = ""
        Else
          InputTextBox.Text = s.Tabelle.Rows(0)("Kommentar").ToString
        End If
      End If

    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the SiGeZustaendeZuBB row for the selected node and the selected RuleListBox entry,
  ''' then removes the entry.
  ''' </summary>
  Private Sub RemoveFromSelected()
    Try
      Dim a0o As String = ""
      If RuleListBox.Items.Count = 0 Then Return
      If RuleListBox.SelectedIndex < 0 Then
        MsgBox("Sie hätten ein Element wählen müssen!", MsgBoxStyle.Information, "Wegweiser")
      End If
      Dim u As Integer = RuleListBox.SelectedIndex
      If u > -1 Then
        Dim v As Integer = GetSelectedNodeNumber()
        If v = 0 Then Exit Sub
        ' Item values here are RegelwerkIDs, which are parsed back to Integer for the query.
        Dim z As Integer = CInt(CType(RuleListBox.Items(u), AppGlobals.ComboItem).Value.ToString)
        Dim w As New lorreVel.DBDaten(AppGlobals.FDB)

        w.HoleDaten("Select * From SiGeZustaendeZuBB Where SiGeBBID = " & v & " And RegelwerkID = " & z, True, False)
        If w.AnzahlZeilen = 0 Then Exit Sub
        w.Tabelle.Rows(0).Delete()
        w.Speichern("", Nothing)
        RuleListBox.Items.RemoveAt(u)
        SelectListBoxIndex(RuleListBox, u)
      End If

    Catch e As Exception
      lorreVel.clsJvErr.jvErr(e, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Works like GetSelectedNodeNumber but for "G" nodes, reading the digits up to "Z": for "G34Z2",
  ''' IndexOf("Z") is 3 and Mid(name, 2, 2) gives "34". It returns 0 in the same failure cases.
  ''' </summary>
  Private Function GetSelectedNodeKey() As Integer
    GetSelectedNodeKey = 0
    Try

      If _structureTreeView.SelectedNode Is Nothing Then
        MsgBox("Sie müssen einen Knoten auswählen!", MsgBoxStyle.Exclamation, "Wegweiser")
        Exit Function
      End If
      If Not String.Equals(Mid(_structureTreeView.SelectedNode.Name, 1, 1), "G") Then
        MsgBox("Sie müssen einen Knoten auswählen!", MsgBoxStyle.Exclamation, "Wegweiser")
        Exit Function
      End If
      Dim s As String = Mid(_structureTreeView.SelectedNode.Name, 2, _structureTreeView.SelectedNode.Name.IndexOf("Z") - 1)

      If Not Integer.TryParse(s, GetSelectedNodeKey) Then Exit Function
    Catch x As Exception
      lorreVel.clsJvErr.jvErr(x, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Function


  ''' <summary>
  ''' Moves the chosen SelectionComboBox item into RuleListBox and inserts a SiGeZustaendeZuBB row
  ''' that links it to the selected node.
  ''' </summary>
  Private Sub AddToSelectedAlternatives()
    Try
      Dim id As String = ""
      ' IsDirty is set before any check, so it is True even when nothing is added.
      Me.IsDirty = True
      If SelectionComboBox.SelectedIndex < 0 Then
        MsgBox("Sie hätten ein Element wählen müssen!", MsgBoxStyle.Exclamation, "Wegweiser")
        Exit Sub
      End If

      Dim h As Integer = GetSelectedNodeNumber()
      If h = 0 Then Exit Sub

      Dim a0v As Integer = SelectionComboBox.SelectedIndex


      Dim hg As AppGlobals.ComboItem = CType(SelectionComboBox.Items(a0v), AppGlobals.ComboItem)
      Dim aowp As DataRow
      ' As in AssignAlternative, the UI move happens before the save and is not undone if the save
      ' throws.
      SelectionComboBox.Items.RemoveAt(a0v)
      RuleListBox.Items.Add(hg)
      Dim aov As New lorreVel.DBDaten(AppGlobals.FDB)
      aov.HoleDaten("Select * From SiGeZustaendeZuBB", True, False)
      aowp = aov.Tabelle.NewRow

      aowp("SiGeBBID") = h
      ' The item's Value is the RegelwerkID placed there by LoadAvailableAlternatives.
      aowp("RegelwerkID") = hg.Value
      aov.Tabelle.Rows.Add(aowp)
      aov.Speichern("", Nothing)

      bRechtsAnders = True

    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Passes the RegelwerkID of the selected RuleListBox entry to RegelwerkAufruf; it does nothing
  ''' when no entry is selected.
  ''' </summary>
  Public Sub GMHinweisAufruf()
    Try
      If RuleListBox.SelectedItem Is Nothing Then
        Exit Sub
      End If

      Dim e As AppGlobals.ComboItem = CType(RuleListBox.SelectedItem, AppGlobals.ComboItem)
      lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(e.Value.ToString))

    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Stores InputTextBox in the Kommentar column of the selected node's SiGeBB row.
  ''' </summary>
  Private Sub SaveNote()
    Try

      ' The result is not checked for 0; with id 0 the method stops only if no SiGeBB row has that
      ' id.
      Dim f As Integer = GetSelectedNodeNumber()

      Dim r As String = InputTextBox.Text
      Dim e As New lorreVel.DBDaten(AppGlobals.FDB)

      e.HoleDaten("Select * From SiGeBB Where SiGeBBID = " & f, True, False)

      If e.AnzahlZeilen = 0 Then Exit Sub
      ' An empty box is stored as DBNull rather than as an empty string.
      If String.Equals(r, "") Then
        e.Tabelle.Rows(0)("Kommentar") = DBNull.Value
      Else
        e.Tabelle.Rows(0)("Kommentar") = r
      End If
      e.Speichern("", Nothing)

      bRechtsAnders = True

    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Rebuilds _structureTreeView from the SiGeBB rows of CurrentRecordId and resets the form's
  ''' controls. It then loads the details of the first root node.
  ''' </summary>
  Public Sub TSiGeladen()
    Try
      Dim zlc As String = ""
      _structureTreeView.Nodes.Clear()
      Dim e As TreeNode
      Dim olc As Integer
      Dim slc As Integer
      Dim tlc As Integer
      Dim ulc As New lorreVel.DBDaten(AppGlobals.FDB)
      ulc.HoleDaten("Select * From SiGeBB Where SiGeBBID = " & CurrentRecordId.ToString & " Order By Baustelle", True, False)
      If ulc.AnzahlZeilen = 0 Then
      Else
        For i As Integer = 0 To ulc.AnzahlZeilen - 1
          e = AddTreeNode("B", ulc.Tabelle.Rows(i)("Baustelle").ToString, CInt(ulc.Tabelle.Rows(i)("BauteilDetailID").ToString), Nothing, BaumBezug.Erster)
          ' Risiken is the plan id that filters the Gefaehrdungen queries below.
          tlc = CInt(ulc.Tabelle.Rows(i)("Risiken").ToString)
          Dim bri As Integer = 0
          ' A DBNull GanzAnders counts as 0 and takes the Else branch.
          If Not ulc.Tabelle.Rows(i)("GanzAnders") Is DBNull.Value Then
            bri = CInt(ulc.Tabelle.Rows(i)("GanzAnders").ToString)
          End If

          If bri = 1 Then
            ' The flag is reset only in memory; Speichern after the loop writes it, so each row
            ' takes this branch once.
            ulc.Tabelle.Rows(i)("GanzAnders") = 0
            bGanzAnders = True
            If Not ulc.Tabelle.Rows(i)("Baustelle") Is DBNull.Value Then
              ' Apostrophes become "-" so that the text cannot end the quoted SQL literal.
              zlc = ulc.Tabelle.Rows(i)("Baustelle").ToString.Replace("'", "-")
            Else
              zlc = ""
            End If
            Dim xlc As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            xlc.HoleDaten("Select * From SiGeBaustelle Where SiGeBaustelleText = '" & zlc & "'", True, False)
            If xlc.AnzahlZeilen > 0 Then
              BuildTreeBranch(e, "Gefährdungen besprochen mit:", CInt(ulc.Tabelle.Rows(i)("BauteilDetailID").ToString), CInt(xlc.Tabelle.Rows(0)("SiGeBaustelleID").ToString))
            End If
          Else
            Dim vlc As DataRow
            Dim wlc As New lorreVel.DBDaten(AppGlobals.FDB)
            If wlc.Verbindung.DBType.ToUpper = "VFP" Then
              ' The query text depends on whether the connection type is "VFP". Each row found
              ' becomes a "Z" child under the node.
              wlc.HoleDaten("Select * From Gefaehrdungen where swGewerkID = " & ulc.Tabelle.Rows(i)("BauteilDetailID").ToString & ResourceStrings.LookupString(403906) & wlc.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & " and swPlanID= " & tlc & " Order By swGefID", True, False)
            Else
              wlc.HoleDaten("Select * From Gefaehrdungen where swGewerkID = " & ulc.Tabelle.Rows(i)("BauteilDetailID").ToString & ResourceStrings.LookupString(403906) & AppGlobals.SecondaryConnection.Verbindung.DataSource & " and swPlanID=" & tlc & " Order By swGefID", True, False)
            End If
            For Each vlc In wlc.Tabelle.Rows
              olc = CInt(vlc("swRegelwerkID").ToString)
              slc = CInt(vlc("swGefID").ToString)
              AddTreeNode("Z", vlc("swGefTitel").ToString & ": " & vlc("swText").ToString, CInt(vlc("swGefID").ToString), e, BaumBezug.Kind)

            Next
            If wlc.Verbindung.DBType.ToUpper = "VFP" Then
              wlc.HoleDaten("Select * From Gefaehrdungen where swGewerkID = " & ulc.Tabelle.Rows(i)("BauteilDetailID").ToString & ResourceStrings.LookupString(405180) & wlc.Verbindung.Servername & ResourceStrings.LookupString(185656) & My.Application.Info.Version.Major & " and swPlanID= " & tlc & ResourceStrings.LookupString(405220), True, False)
            Else
              wlc.HoleDaten("Select * From Gefaehrdungen where swGewerkID = " & ulc.Tabelle.Rows(i)("BauteilDetailID").ToString & ResourceStrings.LookupString(405180) & AppGlobals.SecondaryConnection.Verbindung.DataSource & " and swPlanID=" & tlc & ResourceStrings.LookupString(405220), True, False)

            End If
            For Each vlc In wlc.Tabelle.Rows
              olc = CInt(vlc("swRegelwerkID").ToString)
              slc = CInt(vlc("swGefID").ToString)
              AddTreeNode("Z", vlc("swGefTitel").ToString & ": " & vlc("swText").ToString, CInt(vlc("swGefID").ToString), e, BaumBezug.Kind)

            Next
            ' The third query filters only by swGewerkID, so it adds every hazard of that trade as
            ' a further "Z" child.
            wlc.HoleDaten("Select * From Gefaehrdungen where swGewerkID = " & ulc.Tabelle.Rows(i)("BauteilDetailID").ToString & " ", True, False)
            For Each vlc In wlc.Tabelle.Rows
              olc = CInt(vlc("swRegelwerkID").ToString)
              slc = CInt(vlc("swGefID").ToString)
              AddTreeNode("Z", vlc("swGefTitel").ToString & ": " & vlc("swText").ToString, CInt(vlc("swGefID").ToString), e, BaumBezug.Kind)

            Next
          End If
        Next
        ' This persists the GanzAnders resets made in the loop.
        ulc.Speichern("", Nothing)
        PrintButton.Enabled = True
      End If

      ' The form always starts read-only here, unless SetControlsEnabled returns early for a low
      ' AccessLevel.
      SetControlsEnabled(False)
      ApplyButton.Enabled = False

      ' SuppressCheckEvents is False while Checked is changed and True afterwards.
      SuppressCheckEvents = False
      EnableCheckBox.Checked = False
      SuppressCheckEvents = True
      SearchTextBox.Text = ""
      SearchTextBox.Enabled = False

      HighlightStepLabel("")
      CloseButton.Enabled = False
      ContextMenuItemSix.Enabled = False
      ContextMenuItemTwo.Enabled = True
      ContextMenuItemOne.Enabled = True

      ' The tree is empty when no SiGeBB row exists, and then no details are loaded.
      If _structureTreeView.Nodes.Count > 0 Then LoadNodeDetails(_structureTreeView.Nodes(0))

    Catch z As Exception
      lorreVel.clsJvErr.jvErr(z, True, "", "", False, "Fehler beim bearbeiten des Formulars ")
    End Try
  End Sub
  ''' <summary>
  ''' Refills _tradeComboBox for CurrentRecordId through GewerkeListAlter and then clears IsDirty.
  ''' </summary>
  Private Sub RefreshTradeList()
    clsSiGePlanAlter.GewerkeListAlter(_tradeComboBox, CurrentRecordId)
    IsDirty = False
  End Sub
End Class
