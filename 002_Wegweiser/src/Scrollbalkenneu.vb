' Keeps a scrollable content panel in step with a left panel that scrolls vertically alongside it
' and a top panel that scrolls horizontally alongside it. It does this either through separate
' VScrollBar/HScrollBar controls or through the panels' own built-in scroll properties. The
' Compute methods size each scroll range from the content extent and the SelectionKind step. The
' Apply methods wrap them: they save the current positions, reset every position to 1, recompute
' the ranges, then restore the saved positions clamped to Maximum minus LargeChange. The four
' remaining methods are Scroll event handlers that turn a ScrollEventArgs into a new position and
' copy it to the partner panels, and every method hands exceptions to clsJvErr.jvErr.
#Region "Imports"

Imports System.Windows.Forms
Imports lorreVel

#End Region

Public Class Scrollbalkenneu

  ''' <summary>
  ''' Recomputes the ranges of the two scroll bars while keeping the current view. The GoTo chain
  ''' runs Anfang, Setzenwichtigerwerte, Horizontalwertsetzen, Neuanfang, Tabellescrollen,
  ''' tabellenpositionsetzen, Ende, Zurück, so both bar values are read before anything is reset.
  ''' Whatever the caller passes in Vertikalscrollwerneu is overwritten, first with 0 and then with
  ''' the vertical bar's current value. On return it holds the restored, clamped vertical position.
  ''' </summary>
  Friend Shared Sub ApplyScrollBarPositions(ByRef Panelrechts As Panel, ByRef Panellinks As Panel _
                       , ByRef Paneloben As Panel, ByRef Scrollbalkenvertikal As VScrollBar _
                       , ByVal Scrollbalkenhorizontal As HScrollBar _
                       , ByVal Schrittveränderung As DatabaseUpdater.SelectionKind, ByRef Vertikalscrollwerneu As Integer)
    Try

      Dim Beginn As Integer = 0
      GoTo Anfang


Setzenwichtigerwerte:
      Dim horizontalwert As Integer = Scrollbalkenhorizontal.Value
      GoTo Horizontalwertsetzen

Neuanfang:

      Dim vertikalwert As Integer = Scrollbalkenvertikal.Value
      GoTo Tabellescrollen

tabellenpositionsetzen:
      ' Resetting to 1 first means ComputeScrollBarRanges, which adds the panel's scroll offset
      ' (-DisplayRectangle.X/Y) into its extents, measures the content from an almost unscrolled
      ' state. The saved values are put back afterwards.
      If Scrollbalkenhorizontal.Maximum > 0 Then
        Scrollbalkenhorizontal.Value = 1
        Panelrechts.HorizontalScroll.Value = 1
        Paneloben.HorizontalScroll.Value = 1
      End If
      If Scrollbalkenvertikal.Maximum > 0 Then
        Scrollbalkenvertikal.Value = 1
        Panelrechts.VerticalScroll.Value = 1
        Panellinks.VerticalScroll.Value = 1
      End If
      Call ComputeScrollBarRanges(Panelrechts, Panellinks, Paneloben, Scrollbalkenvertikal, Scrollbalkenhorizontal, Schrittveränderung)
      Dim Horizontalscrollwerneu As Integer
      ' The saved horizontal position may not exceed Maximum - LargeChange. With Maximum 350 and
      ' LargeChange 50, a saved 330 becomes 300.
      If Horizontalscrollwerneu > Scrollbalkenhorizontal.Maximum - Scrollbalkenhorizontal.LargeChange Then
        Horizontalscrollwerneu = Scrollbalkenhorizontal.Maximum - Scrollbalkenhorizontal.LargeChange
      End If
      ' Maximum > 0 marks an axis that has a range; otherwise its positions are left untouched.
      If Scrollbalkenhorizontal.Maximum > 0 Then
        Scrollbalkenhorizontal.Value = Horizontalscrollwerneu
        Panelrechts.HorizontalScroll.Value = Scrollbalkenhorizontal.Value
        Paneloben.HorizontalScroll.Value = Scrollbalkenhorizontal.Value
      End If
      If Scrollbalkenvertikal.Maximum > 0 Then
        ' Same clamp vertically: with Maximum 867 and LargeChange 267, a saved 700 becomes 600.
        If Vertikalscrollwerneu > Scrollbalkenvertikal.Maximum - Scrollbalkenvertikal.LargeChange Then
          Vertikalscrollwerneu = Scrollbalkenvertikal.Maximum - Scrollbalkenvertikal.LargeChange
        End If
        Scrollbalkenvertikal.Value = Vertikalscrollwerneu
        Panellinks.VerticalScroll.Value = Vertikalscrollwerneu
        Panelrechts.VerticalScroll.Value = Vertikalscrollwerneu
      End If
      GoTo Ende
Tabellescrollen:

      Vertikalscrollwerneu = vertikalwert
      GoTo tabellenpositionsetzen

Ende:
      GoTo Zurück
Horizontalwertsetzen:
      Horizontalscrollwerneu = horizontalwert
      GoTo Neuanfang
Anfang:
      Vertikalscrollwerneu = Beginn
      GoTo Setzenwichtigerwerte

    Catch ex As Exception

      ' An exception anywhere in the chain skips the restore and is passed to clsJvErr.jvErr with
      ' a resource text; control then reaches Zurück.
      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

    End Try
Zurück:
  End Sub

  ''' <summary>
  ''' Sets Maximum, SmallChange and LargeChange of both scroll bars from the content size and
  ''' mirrors the Maximum values onto the panels' own scroll properties. ApplyScrollBarPositions
  ''' calls it after resetting positions, because the measurements include the panel's current
  ''' scroll offset.
  ''' </summary>
  Friend Shared Sub ComputeScrollBarRanges(ByRef Panelrechts As Panel, ByRef Panellinks As Panel, ByRef Paneloben As Panel, ByRef Scrollbalkenvertikal As VScrollBar, ByVal Scrollbalkenhorizontal As HScrollBar, Schrittveränderung As DatabaseUpdater.SelectionKind)

    Dim allgemeinesprungempfindlichkeit As Integer
    Try
    NeuSetzenAnfang:
      ' Horizontal SmallChange is 14 for Mikro and Rabatte_oder_Steuern and 22 for Standart; any
      ' other SelectionKind leaves it 0.
      Select Case Schrittveränderung
        Case DatabaseUpdater.SelectionKind.Mikro
          allgemeinesprungempfindlichkeit = 14
        Case DatabaseUpdater.SelectionKind.Rabatte_oder_Steuern
          allgemeinesprungempfindlichkeit = 14
        Case DatabaseUpdater.SelectionKind.Standart
          allgemeinesprungempfindlichkeit = 22
      End Select






      Dim breite As Panel
      Dim größtebreite As Integer
      Dim aktuellebreite As Integer

      ' Width is measured on whichever of the top and right panels prefers the wider layout, so
      ' the horizontal range covers the wider of the two.
      If Paneloben.PreferredSize.Width > Panelrechts.PreferredSize.Width Then
        breite = Paneloben
      Else
        breite = Panelrechts
      End If

      ' Scroll offset plus visible width; the larger of this and PreferredSize.Width is taken as
      ' the content width.
      größtebreite = -1 * breite.DisplayRectangle.X + breite.DisplayRectangle.Width
      If größtebreite > breite.PreferredSize.Width Then
        aktuellebreite = größtebreite
      Else
        aktuellebreite = breite.PreferredSize.Width
      End If


      ' Only content wider than the client area gets a range. Standart example: width 1100 and
      ' client 800 give Maximum 300 + 1100/22 = 350 and LargeChange 50, so Maximum - LargeChange
      ' lands exactly on the 300-pixel overflow. With 14 the "/" yields the Double 78.57, which
      ' the Integer assignment rounds to 79.
      If aktuellebreite > breite.ClientSize.Width Then
        Dim errechneteweite As Integer = (aktuellebreite - breite.ClientSize.Width) + Scrollbalkenhorizontal.LargeChange + 2 * Scrollbalkenhorizontal.SmallChange
        Scrollbalkenhorizontal.Maximum = aktuellebreite - breite.ClientSize.Width
        If Schrittveränderung = DatabaseUpdater.SelectionKind.Standart Then
          Scrollbalkenhorizontal.Maximum = Scrollbalkenhorizontal.Maximum + (aktuellebreite / 22)
        Else
          Scrollbalkenhorizontal.Maximum = Scrollbalkenhorizontal.Maximum + (aktuellebreite / 14)
        End If
        Panelrechts.HorizontalScroll.Maximum = Scrollbalkenhorizontal.Maximum
        Paneloben.HorizontalScroll.Maximum = Scrollbalkenhorizontal.Maximum
        Scrollbalkenhorizontal.SmallChange = allgemeinesprungempfindlichkeit
        If Schrittveränderung = DatabaseUpdater.SelectionKind.Standart Then
          Scrollbalkenhorizontal.LargeChange = aktuellebreite / 22
        Else
          Scrollbalkenhorizontal.LargeChange = aktuellebreite / 14
        End If
      Else
        ' No overflow: Maximum collapses onto Minimum, and the callers' Maximum > 0 tests then
        ' skip this axis.
        Scrollbalkenhorizontal.Maximum = Scrollbalkenhorizontal.Minimum
      End If

      ' The top panel's own scroll bars are hidden; its horizontal position is set from outside.
      Paneloben.HorizontalScroll.Visible = False
      Paneloben.VerticalScroll.Visible = False

      Dim hoehe As Integer
      Dim größtehoehe As Integer
      Dim aktuellehoehe As Integer
      Dim Laufradvertikalschrittlänge As Integer

      hoehe = Panellinks.PreferredSize.Height
      ' Content height is the right panel's preferred height plus its vertical scroll offset, and
      ' never less than the preferred height itself.
      größtehoehe = -1 * Panelrechts.DisplayRectangle.Y + Panelrechts.PreferredSize.Height
      If größtehoehe > Panelrechts.PreferredSize.Height Then
        aktuellehoehe = größtehoehe
      Else
        aktuellehoehe = Panelrechts.PreferredSize.Height
      End If

      ' The page step is two thirds of the visible height, but no more than the content still
      ' below the current view. Example: display height 400, preferred height 1000 and offset 0
      ' give 267 (266.67 rounded), under the cap of 600.
      Laufradvertikalschrittlänge = 2 * Panelrechts.DisplayRectangle.Height / 3
      If Laufradvertikalschrittlänge > Panelrechts.PreferredSize.Height + Panelrechts.DisplayRectangle.Y * -1 - Panelrechts.DisplayRectangle.Height Then
        Laufradvertikalschrittlänge = Panelrechts.PreferredSize.Height + Panelrechts.DisplayRectangle.Y * -1 - Panelrechts.DisplayRectangle.Height
      End If
      ' For content taller than the client area, the step is at least 22 and is shared as
      ' LargeChange by the bar and both panels. Maximum = overflow + step, so Maximum -
      ' LargeChange equals the overflow: 1000-high content in a 400 client gives 600 + 267 = 867.
      If aktuellehoehe > Panelrechts.ClientSize.Height Then
        If Laufradvertikalschrittlänge < 22 Then Laufradvertikalschrittlänge = 22
        Scrollbalkenvertikal.LargeChange = Laufradvertikalschrittlänge
        Panellinks.VerticalScroll.LargeChange = Laufradvertikalschrittlänge
        Panelrechts.VerticalScroll.LargeChange = Laufradvertikalschrittlänge
        Scrollbalkenvertikal.Maximum = aktuellehoehe - Panelrechts.ClientSize.Height + Laufradvertikalschrittlänge
        If Laufradvertikalschrittlänge > Scrollbalkenvertikal.Maximum Then Laufradvertikalschrittlänge = Scrollbalkenvertikal.Maximum
        ' A positive Maximum below 42 is raised to 42.
        If Scrollbalkenvertikal.Maximum > 0 And Scrollbalkenvertikal.Maximum < 42 Then Scrollbalkenvertikal.Maximum = 42
      Else
        Scrollbalkenvertikal.Maximum = Scrollbalkenvertikal.Minimum
      End If
      ' The panels get the bar's Maximum, or 1 when there is no vertical range, so their Maximum
      ' stays at least 1.
      If Scrollbalkenvertikal.Maximum > 0 Then
        Panelrechts.VerticalScroll.Maximum = Scrollbalkenvertikal.Maximum
        Panellinks.VerticalScroll.Maximum = Scrollbalkenvertikal.Maximum
      Else
        Panelrechts.VerticalScroll.Maximum = 1
        Panellinks.VerticalScroll.Maximum = 1
      End If

      ' With no real range, both panels are pinned to position 1.
      If Panellinks.VerticalScroll.Maximum <= 1 Then
        Panellinks.VerticalScroll.Value = 1
        Panelrechts.VerticalScroll.Value = 1
      End If
      GoTo Ende
Ende:
      Exit Sub

    Catch ex As Exception

      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))


    End Try

  End Sub
  ''' <summary>
  ''' Same sizing as ComputeScrollBarRanges, but Panelrechts' built-in HorizontalScroll and
  ''' VerticalScroll carry the ranges. Paneloben copies the horizontal Maximum, and Panellinks
  ''' copies the vertical Maximum and LargeChange. ApplyPanelScrollPositions calls it.
  ''' </summary>
  Friend Shared Sub ComputePanelScrollRanges(ByRef Panelrechts As Panel, ByRef Panellinks As Panel, ByRef Paneloben As Panel, Schrittveränderung As DatabaseUpdater.SelectionKind)

    Dim allgemeinesprungempfindlichkeit As Integer
    Try
    NeuSetzenAnfang:
      Select Case Schrittveränderung
        Case DatabaseUpdater.SelectionKind.Mikro
          allgemeinesprungempfindlichkeit = 14
        Case DatabaseUpdater.SelectionKind.Rabatte_oder_Steuern
          allgemeinesprungempfindlichkeit = 14
        Case DatabaseUpdater.SelectionKind.Standart
          allgemeinesprungempfindlichkeit = 22
      End Select


      Dim breite As Panel
      Dim größtebreite As Integer
      Dim aktuellebreite As Integer

      If Paneloben.PreferredSize.Width > Panelrechts.PreferredSize.Width Then
        breite = Paneloben
      Else
        breite = Panelrechts
      End If

      ' Offset plus visible width, taken as content width when larger than PreferredSize.Width.
      größtebreite = -1 * breite.DisplayRectangle.X + breite.DisplayRectangle.Width
      If größtebreite > breite.PreferredSize.Width Then
        aktuellebreite = größtebreite
      Else
        aktuellebreite = breite.PreferredSize.Width
      End If


      ' Worked numbers match ComputeScrollBarRanges: 1100 wide in an 800 client with Standart
      ' gives Maximum 350 and LargeChange 50.
      If aktuellebreite > breite.ClientSize.Width Then
        Dim errechneteweite As Integer = (aktuellebreite - breite.ClientSize.Width) + Panelrechts.HorizontalScroll.LargeChange + 2 * Panelrechts.HorizontalScroll.SmallChange
        Panelrechts.HorizontalScroll.Maximum = aktuellebreite - breite.ClientSize.Width
        If Schrittveränderung = DatabaseUpdater.SelectionKind.Standart Then
          Panelrechts.HorizontalScroll.Maximum = Panelrechts.HorizontalScroll.Maximum + (aktuellebreite / 22)
        Else
          Panelrechts.HorizontalScroll.Maximum = Panelrechts.HorizontalScroll.Maximum + (aktuellebreite / 14)
        End If

        Paneloben.HorizontalScroll.Maximum = Panelrechts.HorizontalScroll.Maximum
        Panelrechts.HorizontalScroll.SmallChange = allgemeinesprungempfindlichkeit
        If Schrittveränderung = DatabaseUpdater.SelectionKind.Standart Then
          Panelrechts.HorizontalScroll.LargeChange = aktuellebreite / 22
        Else
          Panelrechts.HorizontalScroll.LargeChange = aktuellebreite / 14
        End If
      Else

        Panelrechts.HorizontalScroll.Maximum = Panelrechts.HorizontalScroll.Minimum
      End If

      Dim hoehe As Integer
      Dim größtehoehe As Integer
      Dim aktuellehoehe As Integer
      Dim Laufradvertikalschrittlänge As Integer

      hoehe = Panellinks.PreferredSize.Height
      größtehoehe = -1 * Panelrechts.DisplayRectangle.Y + Panelrechts.PreferredSize.Height
      ' Content height is the larger of preferred height plus scroll offset and the preferred
      ' height alone.
      If größtehoehe > Panelrechts.PreferredSize.Height Then
        aktuellehoehe = größtehoehe
      Else
        aktuellehoehe = Panelrechts.PreferredSize.Height
      End If

      ' Step is two thirds of the visible height, capped at the content left below the view.
      Laufradvertikalschrittlänge = 2 * Panelrechts.DisplayRectangle.Height / 3
      If Laufradvertikalschrittlänge > Panelrechts.PreferredSize.Height + Panelrechts.DisplayRectangle.Y * -1 - Panelrechts.DisplayRectangle.Height Then
        Laufradvertikalschrittlänge = Panelrechts.PreferredSize.Height + Panelrechts.DisplayRectangle.Y * -1 - Panelrechts.DisplayRectangle.Height
      End If
      If aktuellehoehe > Panelrechts.ClientSize.Height Then
        ' Step is at least 22, shared by both panels as LargeChange, and Maximum = overflow +
        ' step; a positive Maximum under 42 becomes 42.
        If Laufradvertikalschrittlänge < 22 Then Laufradvertikalschrittlänge = 22
        Panellinks.VerticalScroll.LargeChange = Laufradvertikalschrittlänge
        Panelrechts.VerticalScroll.LargeChange = Laufradvertikalschrittlänge
        Panelrechts.VerticalScroll.Maximum = aktuellehoehe - Panelrechts.ClientSize.Height + Laufradvertikalschrittlänge
        If Laufradvertikalschrittlänge > Panelrechts.VerticalScroll.Maximum Then Laufradvertikalschrittlänge = Panelrechts.VerticalScroll.Maximum
        If Panelrechts.VerticalScroll.Maximum > 0 And Panelrechts.VerticalScroll.Maximum < 42 Then Panelrechts.VerticalScroll.Maximum = 42
      Else
        ' Both panels collapse onto Panelrechts' Minimum; the block below lifts them to 1 when
        ' that is not positive.
        Panelrechts.VerticalScroll.Maximum = Panelrechts.VerticalScroll.Minimum
        Panellinks.VerticalScroll.Maximum = Panelrechts.VerticalScroll.Minimum
      End If
      If Panelrechts.VerticalScroll.Maximum > 0 Then
        Panellinks.VerticalScroll.Maximum = Panelrechts.VerticalScroll.Maximum
      Else
        Panelrechts.VerticalScroll.Maximum = 1
        Panellinks.VerticalScroll.Maximum = 1
      End If
      ' No real range leaves both panels pinned at position 1.
      If Panellinks.VerticalScroll.Maximum <= 1 Then
        Panellinks.VerticalScroll.Value = 1
        Panelrechts.VerticalScroll.Value = 1
      Else
      End If

      GoTo Ende
Ende:
      Exit Sub

    Catch ex As Exception

      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))


    End Try

  End Sub
  ''' <summary>
  ''' Panel-only counterpart of ApplyScrollBarPositions. The same label chain reads Panelrechts'
  ''' current scroll values, resets them to 1, recomputes through ComputePanelScrollRanges and
  ''' restores the clamped values. Vertikalscrollwerneu is overwritten the same way and returns the
  ''' clamped vertical position.
  ''' </summary>
  Friend Shared Sub ApplyPanelScrollPositions(ByRef Panelrechts As Panel, ByRef Panellinks As Panel, ByRef Paneloben As Panel, Schrittveränderung As DatabaseUpdater.SelectionKind, ByRef Vertikalscrollwerneu As Integer)
    Try

      Dim Beginn As Integer = 0

      GoTo Anfang


Setzenwichtigerwerte:
      Dim horizontalwert As Integer = Panelrechts.HorizontalScroll.Value
      GoTo Horizontalwertsetzen

Neuanfang:

      Dim vertikalwert As Integer = Panelrechts.VerticalScroll.Value
      GoTo Tabellescrollen

tabellenpositionsetzen:
      If Panelrechts.HorizontalScroll.Maximum > 0 Then
        Panelrechts.HorizontalScroll.Value = 1
        Paneloben.HorizontalScroll.Value = 1
      End If
      If Panelrechts.VerticalScroll.Maximum > 0 Then
        Panelrechts.VerticalScroll.Value = 1
        Panellinks.VerticalScroll.Value = 1
      End If
      Call ComputePanelScrollRanges(Panelrechts, Panellinks, Paneloben, Schrittveränderung)
      Dim Horizontalscrollwerneu As Integer
      ' The restored horizontal value is clamped to Maximum - LargeChange of Panelrechts'
      ' HorizontalScroll.
      If Horizontalscrollwerneu > Panelrechts.HorizontalScroll.Maximum - Panelrechts.HorizontalScroll.LargeChange Then
        Horizontalscrollwerneu = Panelrechts.HorizontalScroll.Maximum - Panelrechts.HorizontalScroll.LargeChange
      End If
      If Panelrechts.HorizontalScroll.Maximum > 0 Then
        Panelrechts.HorizontalScroll.Value = Horizontalscrollwerneu
        Paneloben.HorizontalScroll.Value = Panelrechts.HorizontalScroll.Value
      End If
      If Panelrechts.VerticalScroll.Maximum > 0 Then
        If Vertikalscrollwerneu > Panelrechts.VerticalScroll.Maximum - Panelrechts.VerticalScroll.LargeChange Then
          Vertikalscrollwerneu = Panelrechts.VerticalScroll.Maximum - Panelrechts.VerticalScroll.LargeChange
        End If
        ' A restored vertical value of 0 or 1 is not written back, leaving both panels at the
        ' reset position 1.
        If Vertikalscrollwerneu > 1 Then
          Panellinks.VerticalScroll.Value = Vertikalscrollwerneu
          Panelrechts.VerticalScroll.Value = Vertikalscrollwerneu
        End If
      End If
      GoTo Ende
Tabellescrollen:

      Vertikalscrollwerneu = vertikalwert
      GoTo tabellenpositionsetzen

Ende:
      GoTo Zurück
Horizontalwertsetzen:
      Horizontalscrollwerneu = horizontalwert
      GoTo Neuanfang
Anfang:
      Vertikalscrollwerneu = Beginn
      GoTo Setzenwichtigerwerte

    Catch ex As Exception

      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

    End Try
Zurück:
  End Sub

  ''' <summary>
  ''' Scroll event handler for a separate HScrollBar: turns the event into a position and writes it
  ''' to the bar, the right panel and, when given, the top panel. A click toward the left while both
  ''' event and bar are at 1 or below returns without change. So does a click toward the right once
  ''' both are at Maximum - LargeChange.
  ''' </summary>
  Public Shared Sub AltHorizontalscrollen(e As ScrollEventArgs, Scrollbalken As HScrollBar, Panelrechts As Panel, Paneloben As Panel)
    Try

      If e.Type = ScrollEventType.SmallDecrement Or e.Type = ScrollEventType.LargeDecrement Then
        GoTo StartHorizontalscrollen
      Else
        GoTo StartaltHorizontalscrollen
      End If
StartHorizontalscrollen:
      If e.NewValue <= 1 And Scrollbalken.Value <= 1 Then
        Exit Sub
      End If

StartaltHorizontalscrollen:
      If e.Type = ScrollEventType.SmallIncrement Or e.Type = ScrollEventType.LargeIncrement Then
        If e.NewValue >= (Scrollbalken.Maximum - Scrollbalken.LargeChange) And Scrollbalken.Value >= (Scrollbalken.Maximum - Scrollbalken.LargeChange) Then
          Exit Sub
        End If
      End If
      ' -1 means no position: ThumbTrack, EndScroll and other event types keep it, and nothing
      ' moves.
      Dim Neuehorizontalscrollwert As Integer = -1
      If e.Type = ScrollEventType.SmallDecrement Then
        Neuehorizontalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.SmallIncrement Then
        Neuehorizontalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.ThumbPosition Then
        Neuehorizontalscrollwert = e.NewValue
      End If
      ' A page step past the end is pushed to Maximum, which the clamp below pulls back to Maximum
      ' - LargeChange.
      If e.Type = ScrollEventType.LargeIncrement Then
        Neuehorizontalscrollwert = e.NewValue
        If Neuehorizontalscrollwert > Panelrechts.HorizontalScroll.Maximum - Scrollbalken.LargeChange Then
          Neuehorizontalscrollwert = Panelrechts.HorizontalScroll.Maximum
        End If
      End If
      If e.Type = ScrollEventType.LargeDecrement Then
        Neuehorizontalscrollwert = e.NewValue
      End If
      ' The limit combines the right panel's HorizontalScroll.Maximum with the bar's LargeChange.
      If Neuehorizontalscrollwert > (Panelrechts.HorizontalScroll.Maximum - Scrollbalken.LargeChange) Then
        Neuehorizontalscrollwert = Panelrechts.HorizontalScroll.Maximum - Scrollbalken.LargeChange
      End If
      Debug.Print(ResourceStrings.LookupString(71326) & Neuehorizontalscrollwert)
      If Neuehorizontalscrollwert > -1 Then
        ' Position 0 is lifted to 1, the lowest position these methods set.
        If Neuehorizontalscrollwert = 0 Then Neuehorizontalscrollwert = 1
        Scrollbalken.Value = Neuehorizontalscrollwert
        If Neuehorizontalscrollwert > 30 Then
          Neuehorizontalscrollwert = Neuehorizontalscrollwert
        End If
        ' Each panel is hidden while its scroll value changes and shown again immediately after.
        Panelrechts.Visible = False
        Panelrechts.HorizontalScroll.Value = Neuehorizontalscrollwert
        Panelrechts.Visible = True
        If Paneloben IsNot Nothing Then
          Paneloben.Visible = False
          Paneloben.HorizontalScroll.Value = Neuehorizontalscrollwert
          Paneloben.Visible = True
        End If
      End If

      GoTo Ende

Ende:
      Exit Sub

    Catch ex As Exception

      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))


    End Try
  End Sub

  ''' <summary>
  ''' Vertical counterpart for a separate VScrollBar, mirroring the position onto both panels.
  ''' Unlike the horizontal handler, it also follows ThumbTrack and EndScroll, so dragging the thumb
  ''' moves the panels as it goes. It has no early exit at the lower end.
  ''' </summary>
  Public Shared Sub AltVertikalscrollen(ByVal e As ScrollEventArgs, Scrollbalken As VScrollBar, Panelrechts As Panel, Panellinks As Panel)
    Try

      Dim Neuevertikalscrollwert As Integer = -1
      If e.Type = ScrollEventType.SmallDecrement Or e.Type = ScrollEventType.LargeDecrement Then
        GoTo neuscroll
      Else
        GoTo scrollverhalten
      End If
neuscroll:
      If e.NewValue <= 1 And Scrollbalken.Value <= 1 Then
        Exit Sub
      End If
      GoTo scrollverhalten
scrollverhalten:

      If e.Type = ScrollEventType.SmallDecrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.SmallIncrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.ThumbPosition Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.ThumbTrack Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.LargeIncrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.EndScroll Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.LargeDecrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      ' The upper limit is Maximum - 22, not LargeChange. With Maximum 867, a request for 860
      ' becomes 845. When the panel's Maximum is 1 the limit is -21, the -1 test below fails and
      ' nothing moves.
      If Neuevertikalscrollwert > Panelrechts.VerticalScroll.Maximum - 22 Then
        Neuevertikalscrollwert = Panelrechts.VerticalScroll.Maximum - 22
      End If
      If Neuevertikalscrollwert > -1 Then
        If Neuevertikalscrollwert = 0 Then Neuevertikalscrollwert = 1
        Scrollbalken.Value = Neuevertikalscrollwert
        Panelrechts.Visible = False
        Panellinks.Visible = False
        Panelrechts.VerticalScroll.Value = Neuevertikalscrollwert
        Panellinks.VerticalScroll.Value = Neuevertikalscrollwert
        Panelrechts.Visible = True
        Panellinks.Visible = True
      End If

      GoTo Ende

Ende:

      Exit Sub
    Catch ex As Exception

      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))


    End Try

  End Sub

  ''' <summary>
  ''' Handles the right panel's own horizontal scrolling with the same early exits and clamp as
  ''' AltHorizontalscrollen, measured on Panelrechts.HorizontalScroll, and copies the position to
  ''' the top panel.
  ''' </summary>
  Public Shared Sub Horizontalscrollen(ByVal e As ScrollEventArgs, Panelrechts As Panel, Paneloben As Panel)
    Try

      If e.Type = ScrollEventType.SmallDecrement Or e.Type = ScrollEventType.LargeDecrement Then
        GoTo neuscroll
      Else
        GoTo aldscroll
      End If
neuscroll:
      If e.NewValue <= 1 And Panelrechts.HorizontalScroll.Value <= 1 Then
        Exit Sub
      End If

aldscroll:
      If e.Type = ScrollEventType.SmallIncrement Or e.Type = ScrollEventType.LargeIncrement Then
        If e.NewValue >= (Panelrechts.HorizontalScroll.Maximum - Panelrechts.HorizontalScroll.LargeChange) And Panelrechts.HorizontalScroll.Value >= (Panelrechts.HorizontalScroll.Maximum - Panelrechts.HorizontalScroll.LargeChange) Then
          Exit Sub
        End If
      End If

      Dim Neuevertikalscrollwert As Integer = -1

      If e.Type = ScrollEventType.SmallDecrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.SmallIncrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.ThumbPosition Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.LargeIncrement Then
        Neuevertikalscrollwert = e.NewValue
        ' A page step past the end goes to Maximum first and is then clamped back to Maximum -
        ' LargeChange below.
        If Neuevertikalscrollwert > Panelrechts.HorizontalScroll.Maximum - Panelrechts.HorizontalScroll.LargeChange Then
          Neuevertikalscrollwert = Panelrechts.HorizontalScroll.Maximum
        End If
      End If

      If e.Type = ScrollEventType.LargeDecrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If Neuevertikalscrollwert > Panelrechts.HorizontalScroll.Maximum - Panelrechts.HorizontalScroll.LargeChange Then
        Neuevertikalscrollwert = Panelrechts.HorizontalScroll.Maximum - Panelrechts.HorizontalScroll.LargeChange
      End If
      If Neuevertikalscrollwert > -1 Then
        ' Zero becomes 1, as in the other handlers.
        If Neuevertikalscrollwert = 0 Then Neuevertikalscrollwert = 1
        Panelrechts.HorizontalScroll.Value = Neuevertikalscrollwert
        If Paneloben IsNot Nothing Then

          ' The top panel's horizontal bar is shown only while its Value is set, then hidden
          ' again, matching the hidden state ComputeScrollBarRanges gives it.
          Paneloben.HorizontalScroll.Visible = True
          Paneloben.HorizontalScroll.Value = Neuevertikalscrollwert
          Paneloben.HorizontalScroll.Visible = False
        End If
      End If

      GoTo Ende

Ende:
      Exit Sub

    Catch ex As Exception

      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))


    End Try

  End Sub
  ''' <summary>
  ''' Panel-only vertical handler: takes the position from the event and clamps it to
  ''' Panelrechts.VerticalScroll.Maximum - 22. It lifts 0 to 1 and applies the result to both panels
  ''' without hiding them.
  ''' </summary>
  Public Shared Sub Vertikalscrollen(ByVal e As ScrollEventArgs, Panelrechts As Panel, Panellinks As Panel)
    Try

      Dim Neuevertikalscrollwert As Integer = -1
      If e.Type = ScrollEventType.SmallDecrement Or e.Type = ScrollEventType.LargeDecrement Then
        GoTo neuscroll
      Else
        GoTo scrollverhalten
      End If
neuscroll:
      If e.NewValue <= 1 And Panelrechts.VerticalScroll.Value <= 1 Then
        Exit Sub
      End If
      GoTo scrollverhalten

scrollverhalten:

      If e.Type = ScrollEventType.SmallDecrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.SmallIncrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.ThumbPosition Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.ThumbTrack Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.LargeIncrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.EndScroll Then
        Neuevertikalscrollwert = e.NewValue
      End If
      If e.Type = ScrollEventType.LargeDecrement Then
        Neuevertikalscrollwert = e.NewValue
      End If
      ' With Maximum 867 the highest position is 845; a Maximum of 1 gives -21, so no position is
      ' applied.
      If Neuevertikalscrollwert > Panelrechts.VerticalScroll.Maximum - 22 Then
        Neuevertikalscrollwert = Panelrechts.VerticalScroll.Maximum - 22
      End If

      If Neuevertikalscrollwert > -1 Then
        If Neuevertikalscrollwert = 0 Then Neuevertikalscrollwert = 1
        Panelrechts.VerticalScroll.Value = Neuevertikalscrollwert
        Panellinks.VerticalScroll.Value = Neuevertikalscrollwert
      End If

      GoTo Ende

Ende:

      Exit Sub
    Catch ex As Exception

      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try

  End Sub
End Class
