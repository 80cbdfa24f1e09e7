' Draws the coordination view of a plan and lays out its timeline. AddTechEntry adds one
' SiTechHori item per matching database row to _planState.HoriItems, with Level -1 and no
' controls. Koordinationmalen later groups those items by SiTechnEinNr into levels, then draws a
' marker, a coloured bar and a vertical connector for every number that occurs more than once.
' LayoutTimeline sizes the drawing panel around DrawTimeScale, which sets the date range and
' reuses the line and label slots held in _planState. Slot counts are reset and refilled on each
' pass, and leftover slots are hidden or finalized afterwards.
Partial Public Class frmSiGePlanClassic2
  Inherits Form

  ''' <summary>
  ''' Slot limit checked before each scale, label or day line counter is advanced in DrawTimeScale;
  ''' reaching it triggers ExpandBuffers so the next index exists.
  ''' </summary>
  Private _arrayCapacity As Integer

  ''' <summary>
  ''' Rebuilds every marker and bar from _planState.HoriItems on ButtonPanel, so it must run after
  ''' the items and Cells rows exist; any exception stops the drawing part way and is reported
  ''' through jvErr.
  ''' </summary>
  Public Sub Koordinationmalen()
    Try

      'Zuweisung Level der SiTechn
      Dim listtechn As New List(Of Integer)
      Dim levelcounter As Integer = -1
      Dim z2 As Integer = 0
      Dim hoechsterlevel As Integer = 0
      Dim listlevel As New List(Of Integer)
      Dim zz As String = ""
      Dim anbr As Integer
      Dim maxlevel As Integer
      Dim listtechn2 As New List(Of Integer)

      ClearGraphics(False, False)

      Dim levelcounterind As Integer
      Dim ar() As Integer
      Dim arunten() As Integer 'fuer die jeweilige Zeilennummer im KU
      Dim artp() As Color
      Dim arst() As String 'fuer jeweilige Balkenbeschriftung Kurztext im KU
      Dim arl() As Integer
      Dim zeilennr As Integer

      ' Assigns each distinct SiTechnEinNr a level equal to its index in listtechn, in order of
      ' first appearance; a repeated number gets that same index, and the index is also recorded
      ' in listlevel once per repeat, so listlevel holds only levels of numbers seen at least
      ' twice.
      For Each sit As SiTechHori In _planState.HoriItems
        'wenn das akuelle SiTech nicht in der liste vorhanden ist
        'dann anfügen und neuer level zu weisen
        If listtechn.Contains(sit.SiTechnEinNr) = False Then
          levelcounter = levelcounter + 1
          listtechn.Add(sit.SiTechnEinNr)
          sit.Level = levelcounter
          If sit.Level > hoechsterlevel Then
            hoechsterlevel = sit.Level
          End If
          'wenn das aktuelle SiTech schon in der Liste vorhanden ist, die levelnummer zwischenspeichern
        Else
          sit.Level = listtechn.IndexOf(sit.SiTechnEinNr)
          listlevel.Add(sit.Level)
        End If
      Next

      'Ein TechLevel kann mehr als einmal vorkommen,
      'also wird hier auf eine Liste mit einzelnen eindeutigen levelNummern reduziert
      maxlevel = hoechsterlevel
      ' Example: numbers 5,7,5,9,7,7 give levels 0,1,0,2,1,1 and listlevel [0,1,1]; sorting then
      ' dropping duplicates below gives listtechn2 [0,1].
      listlevel.Sort()

      For z = 0 To listlevel.Count - 1

        If listtechn2.Contains(listlevel(z)) = False Then
          listtechn2.Add(listlevel(z))
        End If

      Next

      ' Continuing the example, 5 becomes level 1 and 7 becomes level 2, both with bars, while the
      ' single 9 gets level 0 and no bar. The first occurrence of a number is included because it
      ' shares the level its repeats recorded, so barred levels always run from 1 to
      ' listtechn2.Count.
      For Each sit As SiTechHori In _planState.HoriItems
        'alle SiTechs die mehrfach vorkommen, bekommen den level, der auf index +1 von listtechn2 steht
        'alle anderen SiTechs werden mit level 0 belegt und bekommen keinen balken
        If listlevel.Contains(sit.Level) = True Then
          sit.Mitbalken = True
          levelcounterind = sit.Level
          sit.Level = listtechn2.IndexOf(sit.Level) + 1
          levelcounterind = sit.Level
        Else
          sit.Level = 0
          sit.Mitbalken = False
        End If
      Next

      ' Arrays get maxlevel + 1 slots so they can be indexed directly by level 1..maxlevel; slot 0
      ' stays unused because barred items never have level 0.
      maxlevel = listtechn2.Count
      ReDim ar(maxlevel)
      ReDim arunten(maxlevel)
      ReDim artp(maxlevel)
      ReDim arst(maxlevel)
      ReDim arl(maxlevel)

      'in allen array alle koordinaten auf außerhalb des panels zuruecksetzen
      For i = 0 To maxlevel
        ' ar tracks the lowest-drawn row (largest ZeileNr) per level and arunten the highest
        ' (smallest ZeileNr), so they start at values any real row replaces; arl = 0 marks a level
        ' without a vertical line.
        ar(i) = -1
        arunten(i) = 100000
        arl(i) = 0
      Next

      'jetzt alle SiTechs durchlaufen: die Balken Koordinaten neu berechnen und in die arrays eintragen

      For Each sit As SiTechHori In _planState.HoriItems
        ' Palette index from level: levels 0..12 map to themselves, and above 12 the index shifts
        ' by one so 0 is skipped. Level 13 gives 14 Mod 13 = 1, level 24 gives 12 and level 25
        ' gives 0.
        If sit.Level <= 12 Then
          z2 = sit.Level Mod 13
        Else
          z2 = (sit.Level + 1) Mod 13 'nach dem 12ten level soll als erstes die Farbe Grün wiederholt werden
        End If

        sit.Kreis = New PictureBox
        ' Items without a bar always use the same image as palette index 0.
        If sit.Mitbalken = False Then
          sit.Kreis.Image = My.Resources.vxc.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        Else
          Select Case z2
            Case 0
              sit.Kreis.Image = My.Resources.vxc.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 1
              sit.Kreis.Image = My.Resources.vxn.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 2
              sit.Kreis.Image = My.Resources.vxp.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 3
              sit.Kreis.Image = My.Resources.vxq.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 4
              sit.Kreis.Image = My.Resources.vxg.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 5
              sit.Kreis.Image = My.Resources.vxd.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 6
              sit.Kreis.Image = My.Resources.vxl.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 7
              sit.Kreis.Image = My.Resources.vxk.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 8
              sit.Kreis.Image = My.Resources.vxm.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 9
              sit.Kreis.Image = My.Resources.vxo.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 10
              sit.Kreis.Image = My.Resources.vxf.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 11
              sit.Kreis.Image = My.Resources.vxj.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Case 12
              sit.Kreis.Image = My.Resources.vxe.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
          End Select
        End If

        sit.Kreis.BackColor = System.Drawing.Color.Silver
        sit.Kreis.BorderStyle = BorderStyle.None
        ' With no stored name, a positive number is resolved to a name through the database; if
        ' the query does not return exactly one row, zz keeps the value it had for the previous
        ' item. The same zz is reused for the bar tooltip below.
        If sit.SiTechname.Length = 0 Then
          If sit.SiTechnEinNr > 0 Then
            Dim DatenSiTechAdr As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            DatenSiTechAdr.HoleDaten(ResourceStrings.LookupString(427227) & sit.SiTechnEinNr, True, False)
            If DatenSiTechAdr.AnzahlZeilen = 1 Then
              zz = DatenSiTechAdr.Tabelle.Rows(0).Item(ResourceStrings.LookupString(33678)).ToString
            End If
          Else
            zz = sit.SiTechname
          End If
          HintToolTip.SetToolTip(sit.Kreis, ResourceStrings.LookupString(427051) & zz)
        Else
          HintToolTip.SetToolTip(sit.Kreis, ResourceStrings.LookupString(427051) & sit.SiTechname)
        End If

        zeilennr = sit.ZeileNr
        ' The marker sits 1 px below the top of its row's title label at x = 5, so its vertical
        ' position depends on Cells being laid out for every ZeileNr.
        sit.Kreis.Top = Cells.Item(sit.ZeileNr).TitleLabel.Top + 1
        sit.Kreis.Left = 5
        sit.Kreis.Width = 10
        sit.Kreis.Height = 10
        ButtonPanel.Controls.Add(sit.Kreis)
        sit.Kreis.BringToFront()

        If sit.Mitbalken = True Then
          sit.Techbalken = New LabelMitBorderColor
          clsSigePlanTools.CopyLabel(FooterLabel2, sit.Techbalken, AddressOf OnBarMouseDown)
          sit.Techbalken.BorderColor = PaletteColors(z2)
          sit.Techbalken.BackColor = PaletteColors(z2)
          sit.Techbalken.Cursor = System.Windows.Forms.Cursors.Default
          If sit.SiTechname.Length = 0 Then
            HintToolTip.SetToolTip(sit.Techbalken, ResourceStrings.LookupString(427051) & zz)
          Else
            HintToolTip.SetToolTip(sit.Techbalken, ResourceStrings.LookupString(427051) & sit.SiTechname)
          End If

          sit.Techbalken.BorderThickness = 1
          ' The bar starts right of the 10 px marker at x = 15, 2 px lower, and grows by 10 px per
          ' level. Level 1 is 20 px wide and level 2 is 30 px, so connectors of different levels
          ' do not overlap.
          sit.Techbalken.Top = sit.Kreis.Top + 2
          sit.Techbalken.Left = sit.Kreis.Left + 10
          sit.Techbalken.Width = 10 * (sit.Level + 1)
          sit.Techbalken.Height = 6

          ButtonPanel.Controls.Add(sit.Techbalken)
          sit.Techbalken.BringToFront()

          ' Widens the vertical span of this level to include the current row.
          If sit.ZeileNr > ar(sit.Level) Then
            ar(sit.Level) = sit.ZeileNr
          End If
          If sit.ZeileNr < arunten(sit.Level) Then
            arunten(sit.Level) = sit.ZeileNr
          End If
          artp(sit.Level) = sit.Techbalken.BackColor
          ' Connector x: for level 1, width 20 + 10 = 30, so a 6 px line covers x 30..35, matching
          ' the right end of the bar at 15 + 20 = 35.
          arl(sit.Level) = sit.Techbalken.Width + 10 'Breite, um rechts vom Balken die senkrechte Linie zu malen
          ' The connector tooltip uses the text of the last item seen at this level, falling back
          ' to Massnahme when the name is empty.
          If String.Equals(sit.SiTechname, "") Then
            arst(sit.Level) = sit.Massnahme
          Else
            arst(sit.Level) = sit.SiTechname
          End If
        End If
      Next
      anbr = 0
      For balcounter = 0 To maxlevel
        ' Levels with no barred item keep arl = 0 and get no connector.
        If arl(balcounter) <= 0 Then
          Continue For
        End If
        Dim mll As New LabelMitBorderColor
        mll.BackColor = artp(balcounter)
        mll.BorderColor = artp(balcounter)
        ' The top offset of 1 + 2 matches the bar top (marker top + 2) in the highest row of the
        ' level.
        mll.Top = Cells.Item(arunten(balcounter)).TitleLabel.Top + 1 + 2
        mll.Left = arl(balcounter)
        HintToolTip.SetToolTip(mll, ResourceStrings.LookupString(427051) & arst(balcounter))
        mll.Width = 6
        ' The connector reaches down to 9 px above the bottom of the lowest row's title label, so
        ' it ends near that row's bar.
        mll.Height = Cells.Item(ar(balcounter)).TitleLabel.Bottom - mll.Top - 7 - 2
        ButtonPanel.Controls.Add(mll)
        BorderedLabels.Add(mll)
        mll.BringToFront()
      Next
      'Die Balken sollen immer im Vordergrund gemalt sein
      For Each sit As SiTechHori In _planState.HoriItems
        ' Connectors were added after the bars and would cover them; raising the bars again keeps
        ' them visible where both overlap.
        If Not sit.Techbalken Is Nothing Then
          sit.Techbalken.BringToFront()
        End If
      Next

      Dim ab1 As Integer
      ab1 = _planState.HoriItems.Count

      ButtonPanel.Update()

    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Looks up vorgabeein in two sources and appends a SiTechHori for each lookup that yields a
  ''' non-zero number, so one call can add zero, one or two items for the same row ZeilenAry.
  ''' </summary>
  Private Sub AddTechEntry(vorgabeein As Integer, IDent As Integer, ZeilenAry As Integer, SiTechName As String)
    Try

      Dim fg As Integer = 0
      Dim sit3 As SiTechHori

      Dim Datenvi As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
      ' The first lookup builds its query from a resource string followed by vorgabeein against
      ' the secondary connection; no row means nothing is added from this source.
      Dim geladen As Boolean = Datenvi.HoleDaten(ResourceStrings.LookupString(446463) & vorgabeein, True, False)
      Dim gefunden As Boolean = Datenvi.AnzahlZeilen > 0
      If gefunden Then

        Dim vi As DataRow = Datenvi.Tabelle.Rows(0)

        ' fg is taken from the row only when the checked column is not DBNull; otherwise it is 0,
        ' which alone would suppress the item.
        If vi.Item(ResourceStrings.LookupString(412389)) IsNot DBNull.Value Then
          fg = CInt(vi.Item(ResourceStrings.LookupString(38011)).ToString)
        Else
          fg = 0
        End If
        ' A name equal to the excluded resource string always suppresses the item; an empty name
        ' keeps the database number.
        If String.Equals(SiTechName, ResourceStrings.LookupString(33324)) Then
          fg = 0
        Else
          If Not String.Equals(SiTechName, "") Then
            fg = 0
            ' A non-empty name replaces the database number with a negative index into
            ' StatusMessages, matched case-insensitively. With ["A","B"], "b" gives -2, while "C"
            ' is appended and gives -3. Items with the same name therefore share a number and end
            ' up on one level in Koordinationmalen.
            For ife = 0 To StatusMessages.Count - 1

              If String.Equals(SiTechName.ToUpper, StatusMessages(ife).ToUpper) Then
                fg = -(ife + 1)
                Exit For
              End If
            Next
            If fg = 0 Then
              StatusMessages.Add(SiTechName)
              fg = -1 * StatusMessages.Count
            End If

          End If
        End If
        ' New items carry Level -1 and no controls; Koordinationmalen assigns the real level and
        ' creates the marker and bar.
        If fg <> 0 Then

          sit3 = New SiTechHori()
          sit3.Level = -1
          sit3.SGPID = IDent
          sit3.SiTechnEinNr = fg
          sit3.SiTechname = SiTechName
          sit3.Mitbalken = False
          sit3.ZeileNr = ZeilenAry
          sit3.Techbalken = Nothing
          sit3.Kreis = Nothing
          ' Massnahme is copied from the row's title text now, so a later change to that label is
          ' not reflected.
          sit3.Massnahme = Cells(ZeilenAry).TitleLabel.Text
          _planState.HoriItems.Add(sit3)

        End If

      End If

      ' The second lookup uses FDB with another query prefix but repeats the same number-and-name
      ' rules as the first block.
      Dim DatenAnspr As New lorreVel.DBDaten(AppGlobals.FDB)
      DatenAnspr.HoleDaten(ResourceStrings.LookupString(444208) & vorgabeein, True, False)
      If DatenAnspr.AnzahlZeilen > 0 Then

        Dim A As DataRow = DatenAnspr.Tabelle.Rows(0)
        If A.Item(ResourceStrings.LookupString(95288)) IsNot DBNull.Value Then
          fg = CInt(A.Item(ResourceStrings.LookupString(427135)).ToString)
        Else
          fg = 0
        End If
        If String.Equals(SiTechName, ResourceStrings.LookupString(33324)) Then
          fg = 0
        Else
          If Not String.Equals(SiTechName, "") Then
            fg = 0
            For ife = 0 To StatusMessages.Count - 1

              If String.Equals(SiTechName.ToUpper, StatusMessages(ife).ToUpper) Then
                fg = -(ife + 1)
                Exit For
              End If
            Next
            If fg = 0 Then
              StatusMessages.Add(SiTechName)
              fg = -1 * StatusMessages.Count
            End If

          End If
        End If

        If fg <> 0 Then

          sit3 = New SiTechHori()
          sit3.Level = -1
          sit3.SGPID = IDent
          sit3.SiTechnEinNr = fg
          sit3.SiTechname = SiTechName
          sit3.Mitbalken = False
          sit3.ZeileNr = ZeilenAry
          sit3.Techbalken = Nothing
          sit3.Kreis = Nothing
          sit3.Massnahme = Cells(ZeilenAry).TitleLabel.Text
          _planState.HoriItems.Add(sit3)
        End If

      End If

    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Fills the next slot of _gridLines with a horizontal black line along the bottom of row
  ''' zeilen's title label, reaching to the right edge of RightPanel, then advances LineGroupCount.
  ''' The caller must ensure that slot already exists.
  ''' </summary>
  Private Sub DrawGridLine(zeilen As Integer, Optional oversw As Boolean = False)
    Try

      Dim haupthlinks As Integer = Cells(zeilen).TitleLabel.Left
      Dim versetzung As Boolean = oversw

      Dim verlaenge As Integer
      Dim verstart As Integer
      Dim verobREL As Integer
      If versetzung Then
        haupthlinks = haupthlinks + 2
      End If

      ' Example: label Left 100 and RightPanel.Width 500 give x = 100, length 401 and height 1.
      ' With oversw the left edge becomes 102, the length 399, x = 99 and height 2, a slightly
      ' heavier line starting 1 px further left.
      verlaenge = RightPanel.Width - haupthlinks + 1
      verstart = Cells(zeilen).TitleLabel.Bottom ' unten
      verobREL = verstart
      If oversw Then
        _gridLines.Item(LineGroupCount).Wertegeben(haupthlinks - 3, verstart, verlaenge, verobREL - verstart + 2)
      Else
        _gridLines.Item(LineGroupCount).Wertegeben(haupthlinks, verstart, verlaenge, verobREL - verstart + 1)
      End If
      _gridLines.Item(LineGroupCount).Color = Color.Black
      _gridLines.Item(LineGroupCount).BackColor = Color.Black
      _gridLines.Item(LineGroupCount).ForeColor = Color.Black
      _gridLines.Item(_rowCount).BringToFront()
      LineGroupCount = LineGroupCount + 1

    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Returns a display text for entry a, or an empty string when no row is found or the query
  ''' fails.
  ''' </summary>
  Private Function GetEntryText(a As Integer, zellenr As Integer) As String
    Dim TStr = ""
    Try
      ' Numbers above 100000 are looked up in FDB and all others in the secondary connection, each
      ' with its own query prefix and result column.
      If a > 100000 Then
        Dim DatenProdPlus As New lorreVel.DBDaten(AppGlobals.FDB)
        DatenProdPlus.HoleDaten(ResourceStrings.LookupString(444208) & a.ToString, True, False)
        If DatenProdPlus.AnzahlZeilen > 0 Then
          TStr = DatenProdPlus.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58912)).ToString
        End If
      Else
        Dim DatenProdPlus As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        DatenProdPlus.HoleDaten(ResourceStrings.LookupString(446463) & a.ToString, True, False)
        If DatenProdPlus.AnzahlZeilen > 0 Then
          TStr = DatenProdPlus.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9488)).ToString
        End If
      End If
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try

    Return TStr
  End Function

  ''' <summary>
  ''' Same source split as GetEntryText, but it returns a code column; empty on no row or error.
  ''' </summary>
  Private Function GetEntryCode(a As Integer, zellenr As Integer) As String
    Dim TStr = ""
    Try

      If a > 100000 Then
        Dim DatenProdPlus As New lorreVel.DBDaten(AppGlobals.FDB)
        DatenProdPlus.HoleDaten(ResourceStrings.LookupString(444564) & a.ToString, True, False)
        If DatenProdPlus.AnzahlZeilen > 0 Then
          TStr = DatenProdPlus.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58316)).ToString
        End If
      Else
        Dim DatenProdPlus As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        ' The secondary-connection query places a as a value in the middle, with a resource string
        ' appended after it.
        DatenProdPlus.HoleDaten(ResourceStrings.LookupString(427105) & a.ToString & ResourceStrings.LookupString(87673), True, False)
        If DatenProdPlus.AnzahlZeilen > 0 Then
          TStr = DatenProdPlus.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9679)).ToString
        End If
      End If
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try

    Return TStr
  End Function

  ''' <summary>
  ''' Prepares the scrollable drawing panel: creates it once, wires mouse selection, sets height
  ''' from the rows, then draws the time scale and fits width and bars to the resulting date range.
  ''' </summary>
  Private Sub LayoutTimeline()
    Try
      ' The three template labels are moved into FooterPanel because DrawTimeScale copies them
      ' into scale labels that are placed in footer coordinates.
      With FirstValueLabel
        .Parent = FooterPanel
      End With

      With SecondValueLabel
        .Parent = FooterPanel
      End With

      With ThirdValueLabel
        .Parent = FooterPanel
      End With

      ' Panel2 is created only once and kept in _planState, so SelectedLabel is attached to it
      ' only once and starts hidden.
      If _planState.Panel2 Is Nothing Then
        _planState.Panel2 = New LabelMitBorderColor(ScrollPanel)
        _planState.Panel2.BackColor = Color.White
        _planState.Panel2.BorderColor = Color.Gray
        _planState.Panel2.ContextMenuStrip = ItemContextMenu
        _planState.Panel2.Controls.Add(SelectedLabel)
        SelectedLabel.BackColor = Color.Transparent
        SelectedLabel.ForeColor = Color.Transparent
        SelectedLabel.BorderStyle = BorderStyle.FixedSingle
        SelectedLabel.Visible = False
      End If

      ' Removing the handlers before adding them keeps exactly one subscription each, however
      ' often this method runs.
      RemoveHandler _planState.Panel2.MouseDown, AddressOf OnCanvasMouseDown
      RemoveHandler _planState.Panel2.MouseMove, AddressOf ResizeSelection
      RemoveHandler _planState.Panel2.MouseUp, AddressOf SelectBarsInArea
      AddHandler _planState.Panel2.MouseDown, AddressOf OnCanvasMouseDown
      AddHandler _planState.Panel2.MouseMove, AddressOf ResizeSelection
      AddHandler _planState.Panel2.MouseUp, AddressOf SelectBarsInArea

      Dim haupthorlinks As Integer
      Dim haupthortop As Integer
      Dim haupthorhoehe As Integer
      Dim haupthorbreite As Integer

      haupthorlinks = 0
      haupthortop = 0
      ' Height reaches 19 px below the top of the last row's title label, or 19 px when there are
      ' no rows; the day lines in DrawTimeScale use the same bottom.
      If _rowCount = 0 Then
        haupthorhoehe = 19
      Else
        haupthorhoehe = Cells(_rowCount - 1).TitleLabel.Top + 19
      End If

      _planState.Panel2.Left = haupthorlinks
      _planState.Panel2.Top = haupthortop
      _planState.Panel2.Height = haupthorhoehe
      _planState.Panel2.BringToFront()
      ' Must come before the width calculation because DrawTimeScale sets _rangeStart and
      ' _rangeEnd.
      DrawTimeScale(False)
      ' Width covers both end days: a range whose day difference is 100 gives 101 * _pixelsPerDay.
      haupthorbreite = (clsSigePlanTools.DatumDifferenzTage(_rangeStart, _rangeEnd) + 1) * _pixelsPerDay
      _planState.Panel2.Width = haupthorbreite

      ResizeBarsForDates(_rangeStart, _rangeEnd)

    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(75131), "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Redraws the date scale for _rangeStart to _rangeEnd one day at a time, writing month, year and
  ''' tick labels and lines into reused slots. When kurzendatums is True, the full-height day lines
  ''' are left as they are.
  ''' </summary>
  Private Sub DrawTimeScale(kurzendatums As Boolean)
    Dim b1 As Integer
    Dim vonvon, bissbis As Date
    Try

      Dim a22 As Boolean = False
      Dim jahrwechsel As Boolean = False
      Dim a21 As Boolean = False
      ' ZoomFactor is reset and then raised to the right edge of the widest-reaching label placed
      ' below.
      ZoomFactor = 0
      Dim a19, a20 As Integer

      ' A ScaleLabelOne text shorter than 16 characters yields a default range of today plus 100
      ' days. Otherwise the text is parsed into a span and padded by 2, 14 or 30 days for day,
      ' week or month mode; any other Range2 leaves the previous range in place.
      If ScaleLabelOne.Text.Length < 16 Then
        _rangeStart = Now
        _rangeEnd = Now.AddDays(100)
      Else
        clsSigePlanTools.GesamtddauerinDatums(ScaleLabelOne.Text, vonvon, bissbis)
        Select Case _planState.Range2
          Case DatabaseUpdater.SelectionKind.Tag
            _rangeStart = vonvon.AddDays(-2)
            _rangeEnd = bissbis.AddDays(2)
          Case DatabaseUpdater.SelectionKind.kw
            _rangeStart = vonvon.AddDays(-14)
            _rangeEnd = bissbis.AddDays(14)
          Case DatabaseUpdater.SelectionKind.monat
            _rangeStart = vonvon.AddDays(-30)
            _rangeEnd = bissbis.AddDays(30)
        End Select
      End If

      SetZoomScale()

      Dim da As Date = _rangeStart
      Dim byy As Date = _rangeEnd

      ' Old counts are saved before counters restart at 0, so the cleanup after the loop knows
      ' which slots from the last pass are no longer used.
      If Not kurzendatums Then
        b1 = _planState.DayLineCount
        _planState.DayLineCount = 0
      End If
      a19 = _planState.ScaleLineCount
      a20 = _planState.ScaleLabelCount
      _planState.ScaleLabelCount = 0
      _planState.ScaleLineCount = 0

      Do Until da > byy

        ' a22 marks a tick: Mondays in week mode, the 1st in month mode, and every day in any
        ' other mode.
        Select Case _planState.Range2
          Case DatabaseUpdater.SelectionKind.kw

            If da.DayOfWeek = DayOfWeek.Monday Then
              a22 = True
            End If

          Case DatabaseUpdater.SelectionKind.monat

            If da.Day = 1 Then
              a22 = True
            End If

          Case Else
            a22 = True
        End Select

        ' The 1st of a month adds a month label, and 1 January also adds a year label.
        If da.Day = 1 Then
          a21 = True
          If da.Month = 1 Then
            jahrwechsel = True
          End If
        End If

        ' x in visible coordinates: days from start times pixels per day plus
        ' AutoScrollPosition.X, which is zero or negative. With 20 px per day, day 3 and a scroll
        ' of -40, x = 20.
        Dim d2 As Integer = clsSigePlanTools.DatumDifferenzTage(_rangeStart, da)
        d2 = d2 * _pixelsPerDay
        d2 = d2 + ScrollPanel.AutoScrollPosition.X
        Dim d4 As Integer = d2

        ' Month labels and their lines occupy the middle third of FooterPanel.
        If a21 Then
          a21 = False
          Dim lab1rechts As Integer = CInt(0.3333333333333333 * FooterPanel.Height)
          Dim lab1unten As Integer = CInt(0.6666666666666666 * FooterPanel.Height)

          ' d4 equals d2, so every scale line is 1 px wide.
          _planState.ScaleLines(_planState.ScaleLineCount).Wertegeben(d2, lab1rechts, d4 - d2 + 1, lab1unten - lab1rechts)

          _planState.ScaleLines(_planState.ScaleLineCount).Color = Color.Black
          _planState.ScaleLines(_planState.ScaleLineCount).BackColor = Color.Black
          _planState.ScaleLines(_planState.ScaleLineCount).ForeColor = Color.Black
          ' Growing before the increment guarantees the slot at the new count exists for the next
          ' write.
          If _planState.ScaleLineCount + 1 > _arrayCapacity - 1 Then ExpandBuffers()
          _planState.ScaleLineCount += 1

          clsSigePlanTools.CopyLabel(SecondValueLabel, _planState.ScaleLabels(_planState.ScaleLabelCount))

          _planState.ScaleLabels(_planState.ScaleLabelCount).Top = lab1rechts
          _planState.ScaleLabels(_planState.ScaleLabelCount).Left = d2
          _planState.ScaleLabels(_planState.ScaleLabelCount).Text = clsSigePlanTools.DatumMonatsname3stellig(da)
          _planState.ScaleLabels(_planState.ScaleLabelCount).AutoSize = True
          _planState.ScaleLabels(_planState.ScaleLabelCount).Visible = True

          If ZoomFactor < _planState.ScaleLabels(_planState.ScaleLabelCount).Left + _planState.ScaleLabels(_planState.ScaleLabelCount).Width Then ZoomFactor = _planState.ScaleLabels(_planState.ScaleLabelCount).Left + _planState.ScaleLabels(_planState.ScaleLabelCount).Width
          If _planState.ScaleLabelCount + 1 > _arrayCapacity - 1 Then ExpandBuffers()
          _planState.ScaleLabelCount += 1
        End If
        ' Year labels and lines occupy the top third of FooterPanel.
        If jahrwechsel Then
          jahrwechsel = False

          Dim lab1rechts As Integer = 0
          Dim lab1unten As Integer = CInt(0.3333333333333333 * FooterPanel.Height)
          _planState.ScaleLines(_planState.ScaleLineCount).Wertegeben(d2, lab1rechts, d4 - d2 + 1, lab1unten - lab1rechts)

          _planState.ScaleLines(_planState.ScaleLineCount).Color = Color.Black
          _planState.ScaleLines(_planState.ScaleLineCount).BackColor = Color.Black
          _planState.ScaleLines(_planState.ScaleLineCount).ForeColor = Color.Black
          If _planState.ScaleLineCount + 1 > _arrayCapacity - 1 Then ExpandBuffers()
          _planState.ScaleLineCount += 1

          clsSigePlanTools.CopyLabel(ThirdValueLabel, _planState.ScaleLabels(_planState.ScaleLabelCount))
          _planState.ScaleLabels(_planState.ScaleLabelCount).Top = lab1rechts
          _planState.ScaleLabels(_planState.ScaleLabelCount).Left = d2
          _planState.ScaleLabels(_planState.ScaleLabelCount).Text = da.Year.ToString
          _planState.ScaleLabels(_planState.ScaleLabelCount).AutoSize = True
          _planState.ScaleLabels(_planState.ScaleLabelCount).Visible = True

          If ZoomFactor < _planState.ScaleLabels(_planState.ScaleLabelCount).Left + _planState.ScaleLabels(_planState.ScaleLabelCount).Width Then ZoomFactor = _planState.ScaleLabels(_planState.ScaleLabelCount).Left + _planState.ScaleLabels(_planState.ScaleLabelCount).Width
          If _planState.ScaleLabelCount + 1 > _arrayCapacity - 1 Then ExpandBuffers()
          _planState.ScaleLabelCount += 1

        End If

        ' Ticks use the bottom third of the footer and, unless kurzendatums is set, a day line
        ' running the full plan height.
        If a22 Then

          a22 = False

          Dim Tline1rechts As Integer = 0
          Dim Tline1unten As Integer

          If _rowCount = 0 Then
            Tline1unten = Tline1rechts + 19
          Else
            Tline1unten = Tline1rechts + Cells(_rowCount - 1).TitleLabel.Top + 19
          End If

          If Not kurzendatums Then
            _planState.DayLines(_planState.DayLineCount).Wertegeben(d2, Tline1rechts, d4 - d2 + 1, Tline1unten - Tline1rechts)
            _planState.DayLines(_planState.DayLineCount).Color = Color.Black
            _planState.DayLines(_planState.DayLineCount).BackColor = Color.Black
            _planState.DayLines(_planState.DayLineCount).ForeColor = Color.Black
            _planState.DayLines(_planState.DayLineCount).BringToFront()
            If _planState.DayLineCount + 1 > _arrayCapacity - 1 Then ExpandBuffers()
            _planState.DayLineCount += 1

          End If

          ' The tick label and its short line start at two thirds of the footer height and stop 3
          ' px above its bottom.
          Dim lab1rechts8 As Integer = CInt(0.6666666666666666 * FooterPanel.Height)

          Dim lab1unten8 As Integer = FooterPanel.Height - 3

          clsSigePlanTools.CopyLabel(FirstValueLabel, _planState.ScaleLabels(_planState.ScaleLabelCount))

          _planState.ScaleLabels(_planState.ScaleLabelCount).Top = lab1rechts8
          _planState.ScaleLabels(_planState.ScaleLabelCount).Left = d2
          _planState.ScaleLabels(_planState.ScaleLabelCount).AutoSize = False
          _planState.ScaleLabels(_planState.ScaleLabelCount).BackColor = Color.Transparent

          If _planState.Range2 = DatabaseUpdater.SelectionKind.kw Then
            ' Week mode shows the week value from its fifth character on.
            Dim offttext As String = Mid(clsSigePlanTools.DatumInKW_DIN(da).ToString, 5)
            _planState.ScaleLabels(_planState.ScaleLabelCount).Text = offttext
          ElseIf _planState.Range2 = DatabaseUpdater.SelectionKind.Tag Then
            Dim offttext As String = da.Day.ToString

            _planState.ScaleLabels(_planState.ScaleLabelCount).Text = offttext
            ' In day mode, weekends get a red background, and Sundays show a resource text in
            ' place of the day number.
            If da.DayOfWeek = DayOfWeek.Saturday Or da.DayOfWeek = DayOfWeek.Sunday Then
              _planState.ScaleLabels(_planState.ScaleLabelCount).BackColor = Color.Red
              If da.DayOfWeek = DayOfWeek.Sunday Then
                _planState.ScaleLabels(_planState.ScaleLabelCount).Text = ResourceStrings.LookupString(427443)
              End If
            End If
          ElseIf _planState.Range2 = DatabaseUpdater.SelectionKind.monat Then
            Dim offttext As String = ""

            _planState.ScaleLabels(_planState.ScaleLabelCount).Text = offttext
          End If

          _planState.ScaleLabels(_planState.ScaleLabelCount).Visible = True

          If ZoomFactor < _planState.ScaleLabels(_planState.ScaleLabelCount).Left + _planState.ScaleLabels(_planState.ScaleLabelCount).Width Then ZoomFactor = _planState.ScaleLabels(_planState.ScaleLabelCount).Left + _planState.ScaleLabels(_planState.ScaleLabelCount).Width

          If _planState.ScaleLabelCount + 1 > _arrayCapacity - 1 Then ExpandBuffers()
          _planState.ScaleLabelCount += 1
          _planState.ScaleLines(_planState.ScaleLineCount).Wertegeben(d2, lab1rechts8, d4 - d2 + 1, lab1unten8 - lab1rechts8)
          _planState.ScaleLines(_planState.ScaleLineCount).Color = Color.Black
          _planState.ScaleLines(_planState.ScaleLineCount).BackColor = Color.Black
          _planState.ScaleLines(_planState.ScaleLineCount).ForeColor = Color.Black
          _planState.ScaleLines(_planState.ScaleLineCount).BringToFront()
          If _planState.ScaleLineCount + 1 > _arrayCapacity - 1 Then ExpandBuffers()
          _planState.ScaleLineCount += 1
        End If

        da = da.AddDays(1)
      Loop

      ' Day lines beyond the new count are finalized, counting down from the old count.
      If Not kurzendatums Then
        If _planState.DayLineCount < b1 Then
          Do While b1 > _planState.DayLineCount
            b1 = b1 - 1
            _planState.DayLines(b1).MeinFinalize()
          Loop
        End If
      End If

      'alle label unsichtbar machen, die zu viel sind
      If _planState.ScaleLabelCount < a20 Then
        ' Surplus labels are only hidden, so their slots can be reused; slots without a parent are
        ' skipped.
        Do While a20 > _planState.ScaleLabelCount
          a20 = a20 - 1
          If _planState.ScaleLabels(a20).Parent Is Nothing Then
            Continue Do
          End If
          _planState.ScaleLabels(a20).Visible = False
        Loop
      End If

      ' Surplus scale lines from the previous pass are finalized the same way as day lines.
      If _planState.ScaleLineCount < a19 Then
        Do While a19 > _planState.ScaleLineCount
          a19 = a19 - 1
          _planState.ScaleLines(a19).MeinFinalize()
        Loop
      End If

    Catch ex As Exception
      ' Errors are reported and the counters keep whatever values they reached, so cleanup of
      ' leftover slots may not have run.
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try

  End Sub

End Class
