' Builds the rows and columns that PagesGrid shows for four different views. Each view loads rows
' through DBDaten.HoleDaten, adds computed columns to the returned DataTable and binds it to the
' grid. It then calls HideAllColumns before making visible and sizing only the columns that view
' needs. BuildOverviewGrid builds its filter from StatusComboBox, OrgUnit and OhneListe, takes a
' date, status and remark for each row from a second query, drops excluded ids and merges rows
' that share a key. LoadStatusView, LoadProcessOverview and LoadDetailList follow the same load,
' enrich and bind order, driven by SelectionComboBox, OverViewProcess and per-row lookups. Each
' method catches its exceptions and passes them to clsJvErr.jvErr.
Imports lorreVel

Partial Public Class frmUeber
  Inherits Form

  ''' <summary>
  ''' Fills PagesGrid with one row per key of column 49557. Each row's date, numeric status and
  ''' remark come from the highest status that DatabaseMaintenance.GetRecordStatus returns over that
  ''' key's related rows.
  ''' </summary>
  Private Sub BuildOverviewGrid()
    Try
      Dim txt = ""
      Dim erst As Boolean
      Dim su As String
      Dim kuenft As New DBDaten(AppGlobals.FDB)
      Dim alt As New DBDaten(AppGlobals.FDB)
      erst = False
      su = ResourceStrings.LookupString(552421) 'setze das Criterium danach, wonach die Daten nach WHERE gefiltert werden
      ' A status value of 0 adds no status condition. erst records that su already holds a
      ' condition, so each later condition is joined with the text of key 85535 instead of the
      ' text of key 2922.
      If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 0 Then
        su &= ResourceStrings.LookupString(549971) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)
        erst = True
      End If

      ' In VB an empty OrgUnit string compares equal to Nothing. So both an unset and an empty org
      ' unit skip this filter, as does the process overview mode.
      If OverViewProcess = False AndAlso OrgUnit <> Nothing Then
        If erst Then
          su &= ResourceStrings.LookupString(85535)
        Else
          su &= ResourceStrings.LookupString(2922)
          erst = True
        End If
        su &= ResourceStrings.LookupString(545451) + OrgUnit + ResourceStrings.LookupString(54886)
      End If

      Dim nots As List(Of DataRow)
      Dim beruecksichtigen As String
      ' OhneListe.Count is used as the condition, so an empty list adds nothing and the Substring
      ' below never runs on an empty result.
      If OhneListe IsNot Nothing AndAlso OhneListe.Count Then
        beruecksichtigen = ""
        For Each Dsatz In OhneListe
          beruecksichtigen &= Dsatz & ResourceStrings.LookupString(19217)
        Next
        ' Each entry was followed by the separator text, so the last character is cut to keep the
        ' list from ending with that separator.
        beruecksichtigen = beruecksichtigen.Substring(0, beruecksichtigen.Length - 1)

        If erst Then
          su &= ResourceStrings.LookupString(85535)
        Else
          su &= ResourceStrings.LookupString(2922)
          erst = True
        End If
        beruecksichtigen = ResourceStrings.LookupString(545474) + beruecksichtigen + ResourceStrings.LookupString(54824) 'die die mit dieser Status vorhanden sind, unberücksichtigt bleiben
        su &= beruecksichtigen
      End If

      ' su now holds the base text plus zero to three conditions, added in the order status, org
      ' unit, excluded list.
      kuenft.HoleDaten(su, True, False)
      ' These five columns do not come from the query. They are filled in the loop below: the
      ' first three from the second query, 289983 from GetRecordNames and 16143 from the flag in
      ' column 14425.
      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(154698))
      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(135918))
      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(75740))
      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(289983), GetType(String))
      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(16143), GetType(String))

      nots = New List(Of DataRow)

      For Each row As DataRow In kuenft.Tabelle.Rows
        row.Item(ResourceStrings.LookupString(289983)) = AppGlobals.GetRecordNames(CInt(row.Item(ResourceStrings.LookupString(268419))))
        ' A flag of exactly 1 selects the text of key 49495. Every other value, including 0,
        ' selects the text of key 49503.
        If CInt(row.Item(ResourceStrings.LookupString(14425))) = 1 Then
          row.Item(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49495)
        Else
          row.Item(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49503)
        End If

        ' Excluded rows are only collected here and removed after the loop, because removing rows
        ' from the table while For Each enumerates it would throw.
        If row.Item(ResourceStrings.LookupString(273717)) IsNot DBNull.Value Then
          If DatabaseUpdater._excludedIds.Contains(CInt(row.Item(ResourceStrings.LookupString(273717)))) Then
            nots.Add(row)
          ElseIf DatabaseUpdater._primaryIds.Contains(CInt(row.Item(ResourceStrings.LookupString(273717)))) Then
            ' Rows whose id is in _primaryIds keep their row but get a suffix appended to column
            ' 1783. Rows in _excludedIds are checked first and never get the suffix.
            row.Item(ResourceStrings.LookupString(1783)) = row.Item(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(78636)
          End If
        End If

        ' Rows queued in nots are not deleted yet, so they still pass this check and get their
        ' columns filled before being removed.
        If row.RowState <> DataRowState.Deleted Then
          Dim statusExp = ""
          ' Nothing for a DateTime is DateTime.MinValue, so any real date read below is later, and
          ' an unchanged value means no date was found.
          Dim naechsteA As DateTime = Nothing
          Dim inVorb = ""
          Dim wid As String = ""
          Dim gv As DBDaten = New DBDaten(AppGlobals.FDB)
          Dim text2 As String = ""
          Dim maxStatus As Integer = row.Item(ResourceStrings.LookupString(49557)).ToString
          ' gv's table is passed to every GetRecordStatus call for this row, next to alt's table.
          gv.HoleDaten(ResourceStrings.LookupString(53440), True, False)

          text2 = ResourceStrings.LookupString(545316) + row.Item(ResourceStrings.LookupString(49557)).ToString
          ' alt is reused for every row. Its table is read only after this call, so the loop sees
          ' only the rows for the current key.
          alt.HoleDaten(text2, True, False)

          naechsteA = Nothing
          ' max starts at the default value of ReportSection, so the first status above that
          ' default becomes the new maximum.
          Dim max As DatabaseMaintenance.ReportSection = Nothing
          Dim [rem] As String = ""
          inVorb = ""
          Dim maxStatusUnResolved As DatabaseMaintenance.ReportSection = Nothing
          row.Item(ResourceStrings.LookupString(154698)) = ""
          If alt.Tabelle.Rows.Count > 0 Then
            For lo = 0 To alt.Tabelle.Rows.Count - 1
              If Not alt.Tabelle.Rows(lo).Item(ResourceStrings.LookupString(14864)) Is DBNull.Value Then
                Dim statB As String
                statB = alt.Tabelle.Rows(lo).Item(ResourceStrings.LookupString(14864)).ToString

                ' GetRecordStatus is called once per related row whose column 14864 is not null.
                ' Rows with a null status are skipped entirely and cannot affect max, rem or the
                ' date.
                maxStatusUnResolved = DatabaseMaintenance.GetRecordStatus(row.Item(ResourceStrings.LookupString(49557)).ToString, statB, inVorb, wid, AppGlobals.SelectedTabNames.PSA, alt.Tabelle, gv.Tabelle, Nothing, "")

                ' rem takes inVorb's value only when the status strictly rises. Example: statuses
                ' 1, 3, 3 set rem at the first and second rows, and the third row leaves it alone.
                If maxStatusUnResolved > max Then
                  max = maxStatusUnResolved
                  [rem] = inVorb
                End If

                ' The date in column 15960 is considered only for rows whose status is at least
                ' the current max. naechsteA only ever moves to a later date. Example: with
                ' statuses 1, 3, 3 all three rows are compared.
                If maxStatusUnResolved >= max Then
                  If Not alt.Tabelle.Rows(lo).Item(ResourceStrings.LookupString(15960)) Is DBNull.Value Then
                    If CDate(alt.Tabelle.Rows(lo).Item(ResourceStrings.LookupString(15960))) > naechsteA Then
                      naechsteA = alt.Tabelle.Rows(lo).Item(ResourceStrings.LookupString(15960))
                    End If
                  End If
                End If
              End If
            Next
          End If

          ' If no usable date was found, column 154698 keeps the empty string set above instead of
          ' showing DateTime.MinValue.
          If naechsteA <> Nothing Then
            row.Item(ResourceStrings.LookupString(154698)) = naechsteA.ToShortDateString
          End If

          ' The ReportSection is stored as its integer value, so a row with no related statuses
          ' shows the default value converted to an integer.
          row.Item(ResourceStrings.LookupString(135918)) = CInt(max)
          row.Item(ResourceStrings.LookupString(75740)) = [rem]
        End If

      Next

      ' Removing rows here, after enumeration has finished, is allowed. AcceptChanges then commits
      ' the removals and all filled columns as unchanged rows.
      For Each Dr As DataRow In nots
        kuenft.Tabelle.Rows.Remove(Dr)
      Next
      kuenft.Tabelle.AcceptChanges()

      kuenft.Speichern("", Nothing)

      '================== sammle richtige Status in einer aktuellen Liste ===============

      Dim neueTab = kuenft.Tabelle.Clone
      ' Clone copies only the schema. neueTab gets one row per distinct value of column 49557: the
      ' first occurrence is copied whole, and later ones only contribute text to column 1783.
      For x As Integer = 0 To kuenft.Tabelle.Rows.Count - 1
        If kuenft.Tabelle.Rows(x).RowState <> DataRowState.Deleted Then
          Dim suchen = kuenft.Tabelle.Rows(x).Item(ResourceStrings.LookupString(49557)).ToString
          Dim suchString As String = ResourceStrings.LookupString(268429) & suchen
          ' The filter is the text of key 268429 followed directly by the key value, so the key is
          ' inserted into the filter expression as it stands.
          Dim gefundeneDS = neueTab.Select(suchString)
          If gefundeneDS.Count = 0 Then
            Dim newrow As DataRow = neueTab.NewRow
            For y As Integer = 0 To kuenft.Tabelle.Columns.Count - 1
              newrow(y) = kuenft.Tabelle.Rows(x).Item(y)
            Next
            neueTab.Rows.Add(newrow)
          Else
            ' A later duplicate puts its own text in front. Rows with texts A, B, C for one key
            ' end as C + separator + B + separator + A, where the separator is the text of key
            ' 10201.
            gefundeneDS(0).Item(ResourceStrings.LookupString(1783)) = kuenft.Tabelle.Rows(x).Item(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(10201) & gefundeneDS(0).Item(ResourceStrings.LookupString(1783)).ToString
          End If
        End If
      Next

      With PagesGrid
        ' Clearing DataSource first makes the grid drop the columns from the previous binding
        ' before generating columns for neueTab.
        .DataSource = Nothing
        .DataSource = neueTab

        ' After HideAllColumns only the columns set Visible below are shown. DisplayIndex 2 to 7
        ' leave 0 and 1 free, and the image column takes 1.
        HideAllColumns()

        .Columns(ResourceStrings.LookupString(78865)).Visible = True
        .Columns(ResourceStrings.LookupString(78865)).HeaderText = ResourceStrings.LookupString(13887)
        .Columns(ResourceStrings.LookupString(78865)).FillWeight = 50
        .Columns(ResourceStrings.LookupString(78865)).DisplayIndex = &H2
        .Columns(ResourceStrings.LookupString(268532)).Visible = True
        .Columns(ResourceStrings.LookupString(268532)).HeaderText = ResourceStrings.LookupString(545583)
        .Columns(ResourceStrings.LookupString(268532)).FillWeight = 20
        .Columns(ResourceStrings.LookupString(268532)).DisplayIndex = &H3
        .Columns(ResourceStrings.LookupString(289983)).Visible = True
        .Columns(ResourceStrings.LookupString(289983)).HeaderText = ResourceStrings.LookupString(289983)
        .Columns(ResourceStrings.LookupString(289983)).FillWeight = 70.0!
        .Columns(ResourceStrings.LookupString(289983)).DisplayIndex = &H4
        .Columns(ResourceStrings.LookupString(1783)).Visible = True
        .Columns(ResourceStrings.LookupString(1783)).HeaderText = ResourceStrings.LookupString(53167)
        .Columns(ResourceStrings.LookupString(1783)).FillWeight = 70.0!
        .Columns(ResourceStrings.LookupString(1783)).DisplayIndex = &H5

        ' Status 0 shows the text column 16143 and narrows two other columns to make room. Status
        ' 3 instead shows columns 14400 and 14774 with tooltips. Other values add neither.
        If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
          .Columns(ResourceStrings.LookupString(16143)).Visible = True
          .Columns(ResourceStrings.LookupString(16143)).HeaderText = ResourceStrings.LookupString(16143)
          .Columns(ResourceStrings.LookupString(16143)).FillWeight = 20
          .Columns(ResourceStrings.LookupString(16143)).DisplayIndex = &H6
          .Columns(ResourceStrings.LookupString(78865)).FillWeight = 45
          .Columns(ResourceStrings.LookupString(289983)).FillWeight = 50

        ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
          .Columns(ResourceStrings.LookupString(14400)).Visible = True
          .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
          .Columns(ResourceStrings.LookupString(14400)).FillWeight = 32
          .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)
          .Columns(ResourceStrings.LookupString(14400)).DisplayIndex = &H6

          .Columns(ResourceStrings.LookupString(14774)).Visible = True
          .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
          .Columns(ResourceStrings.LookupString(14774)).FillWeight = 27
          .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
          .Columns(ResourceStrings.LookupString(14774)).DisplayIndex = &H7
        End If

        ' The image column is not bound data, so it is removed and added again on each call to
        ' avoid a second copy after rebinding.
        If .Columns.Contains(ResourceStrings.LookupString(102165)) Then .Columns.Remove(ResourceStrings.LookupString(102165))

        Dim boo = New DataGridViewImageColumn()
        .Columns.Add(boo)
        boo.Name = ResourceStrings.LookupString(102165)
        boo.ImageLayout = DataGridViewImageCellLayout.Normal
        ' Setting NullValue to Nothing makes cells without an image stay blank instead of showing
        ' the default missing-image icon.
        boo.DefaultCellStyle.NullValue = Nothing
        ' Programmatic sort mode stops header clicks from sorting this column automatically. The
        ' ascending glyph is only set for display.
        boo.SortMode = DataGridViewColumnSortMode.Programmatic
        boo.HeaderCell.SortGlyphDirection = SortOrder.Ascending
        boo.HeaderText = ResourceStrings.LookupString(29325)
        boo.DisplayIndex = 1
        boo.FillWeight = 7
        .Columns(ResourceStrings.LookupString(102165)).Visible = True
      End With

    Catch ex As Exception
      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Lists the rows of a query picked by SelectionComboBox, adding a status text from
  ''' clsWeb.getMblStatusText and a day count since the date in column 150579.
  ''' </summary>
  Private Sub LoadStatusView()
    Try
      Dim txt As String
      txt = ""
      Dim DS As String
      DS = ""
      Dim kn As String
      ' Indexes 0 to 2 each pick a query fragment. Any other index, including -1 with nothing
      ' selected, leaves DS empty before the closing text is appended.
      Select Case SelectionComboBox.SelectedIndex
        Case 0
          DS = ResourceStrings.LookupString(545557)

        Case 1
          DS = ResourceStrings.LookupString(545550)

        Case 2
          DS = ResourceStrings.LookupString(545639)
      End Select

      Dim dbO As New DBDaten(AppGlobals.FDB)
      dbO.HoleDaten(ResourceStrings.LookupString(145862), True, False)
      ' The value from column 227 is inserted only when the lookup returns exactly one row. With
      ' zero or several rows, only the closing text of key 22790 is appended.
      If dbO.Tabelle.Rows.Count = 1 Then
        DS &= ResourceStrings.LookupString(545616) & dbO.Tabelle.Rows(0).Item(ResourceStrings.LookupString(227)).ToString & ResourceStrings.LookupString(22790)
      Else
        DS &= ResourceStrings.LookupString(22790)
      End If

      Dim kuenft As New DBDaten(AppGlobals.FDB)
      ' Columns 16143 and 545074 are added after loading and filled for each row in the loop.
      Dim text2 As String = ResourceStrings.LookupString(544959) + DS
      kuenft.HoleDaten(text2, True, False)
      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(16143))
      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(545074))

      For Each Row As DataRow In kuenft.Tabelle.Rows
        If Debugger.IsAttached Then
          Row.Item(ResourceStrings.LookupString(16143)) = clsWeb.getMblStatusText(AppGlobals.FDB, CInt(Row.Item(ResourceStrings.LookupString(150739))), CInt(Row.Item(ResourceStrings.LookupString(144203))), True)
        Else
          Row.Item(ResourceStrings.LookupString(16143)) = clsWeb.getMblStatusText(AppGlobals.FDB, CInt(Row.Item(ResourceStrings.LookupString(150739))), CInt(Row.Item(ResourceStrings.LookupString(144203))), True)

        End If

        ' DateDiff in days ignores the week arguments. A date three days before today gives "3",
        ' and a future date gives a negative number.
        kn = CInt(DateDiff(DateInterval.Day, CDate(Row.Item(ResourceStrings.LookupString(150579))), Date.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)).ToString
        ' With a debugger attached, the day count is prefixed with the value of column 545062 and
        ' a separator, so the grid also shows that id.
        If Debugger.IsAttached Then kn = ResourceStrings.LookupString(545083) & CInt(Row.Item(ResourceStrings.LookupString(545062)).ToString) & ResourceStrings.LookupString(29325) & kn
        Row.Item(ResourceStrings.LookupString(545074)) = kn.ToString

      Next
      ' The grid is bound before CopyColumnToRowTags and HideAllColumns run, because both work on
      ' the grid's rows and columns.
      PagesGrid.DataSource = kuenft.Tabelle
      CopyColumnToRowTags(0)

      HideAllColumns()
      With PagesGrid
        .Columns(ResourceStrings.LookupString(227)).Visible = True
        .Columns(ResourceStrings.LookupString(227)).HeaderText = ResourceStrings.LookupString(43099)
        .Columns(ResourceStrings.LookupString(227)).FillWeight = 7
        .Columns(ResourceStrings.LookupString(222945)).Visible = True
        .Columns(ResourceStrings.LookupString(222945)).HeaderText = ResourceStrings.LookupString(545056)
        .Columns(ResourceStrings.LookupString(222945)).FillWeight = 35
        .Columns(ResourceStrings.LookupString(144257)).Visible = True
        .Columns(ResourceStrings.LookupString(144257)).HeaderText = ResourceStrings.LookupString(545046)
        .Columns(ResourceStrings.LookupString(144257)).FillWeight = 20

        ' With a debugger attached, the computed day-count column is shown. Otherwise the raw date
        ' column 150579 is shown.
        If Debugger.IsAttached Then
          .Columns(ResourceStrings.LookupString(545074)).Visible = True
          .Columns(ResourceStrings.LookupString(545074)).HeaderText = ResourceStrings.LookupString(545051)
          .Columns(ResourceStrings.LookupString(545074)).FillWeight = 10
        Else
          .Columns(ResourceStrings.LookupString(150579)).Visible = True
          .Columns(ResourceStrings.LookupString(150579)).HeaderText = ResourceStrings.LookupString(545026)
          .Columns(ResourceStrings.LookupString(150579)).FillWeight = 20
        End If

        .Columns(ResourceStrings.LookupString(16143)).Visible = True
        .Columns(ResourceStrings.LookupString(16143)).HeaderText = ResourceStrings.LookupString(16143)
        .Columns(ResourceStrings.LookupString(16143)).FillWeight = 35

      End With

    Catch ex As Exception
      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Loads the rows for the process overview and sets columns 16143 and 135918 for each row: a
  ''' status text and the matching code 0, 1 or 2.
  ''' </summary>
  Private Sub LoadProcessOverview()
    Try
      Dim txt As String = ""

      Dim kuenft As New DBDaten(AppGlobals.FDB)

      Dim alt As New DBDaten(AppGlobals.FDB)
      Dim dn1 As String = ""
      ' dn1 is built from the first row only and stays empty when the query returns no rows. It is
      ' used only when OverViewProcess is False.
      Dim angabe As Boolean = alt.HoleDaten(ResourceStrings.LookupString(545033), True, False)

      If alt.Tabelle.Rows.Count > 0 Then
        dn1 = alt.Tabelle.Rows(0).Item(ResourceStrings.LookupString(144265)).ToString & ResourceStrings.LookupString(145397)
      End If

      Dim fhr As String = ""
      ' True uses a fixed query. False embeds dn1 between two fragments, so an empty dn1 still
      ' yields a query.
      Select Case OverViewProcess
        Case True
          fhr = ResourceStrings.LookupString(545135)

        Case False
          fhr = ResourceStrings.LookupString(546335) + dn1 + ResourceStrings.LookupString(144001)

      End Select

      kuenft.HoleDaten(fhr, True, False)

      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(16143))
      kuenft.Tabelle.Columns.Add(ResourceStrings.LookupString(135918))
      For Each Dsatz As DataRow In kuenft.Tabelle.Rows
        ' If column 49628 matches the text of key 23764, the row gets code 0 when column 546586
        ' equals its own 144265 value plus the same suffix used for dn1, and code 2 otherwise.
        ' Every other row gets code 1.
        If Dsatz.Item(ResourceStrings.LookupString(49628)).ToString = ResourceStrings.LookupString(23764) Then
          If Dsatz.Item(ResourceStrings.LookupString(546586)).ToString = (Dsatz.Item(ResourceStrings.LookupString(144265)).ToString + ResourceStrings.LookupString(145397)) Then
            Dsatz.Item(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(546563)
            Dsatz.Item(ResourceStrings.LookupString(135918)) = 0
          Else
            Dsatz.Item(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(546673)
            Dsatz.Item(ResourceStrings.LookupString(135918)) = 2
          End If
        Else
          Dsatz.Item(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(546659)
          Dsatz.Item(ResourceStrings.LookupString(135918)) = 1
        End If

      Next
      ' Binding happens only after the codes and texts are filled, so the grid shows the final
      ' values.
      PagesGrid.DataSource = kuenft.Tabelle

      Dim newKuenft As New DBDaten(AppGlobals.FDB)

      CopyColumnToRowTags(0)

      HideAllColumns()

      With PagesGrid
        .Columns(ResourceStrings.LookupString(144257)).Visible = True
        .Columns(ResourceStrings.LookupString(144257)).HeaderText = ResourceStrings.LookupString(546643)
        .Columns(ResourceStrings.LookupString(145348)).Visible = True
        .Columns(ResourceStrings.LookupString(145348)).HeaderText = ResourceStrings.LookupString(546624)
        .Columns(ResourceStrings.LookupString(16143)).Visible = True
        .Columns(ResourceStrings.LookupString(16143)).HeaderText = ResourceStrings.LookupString(16143)
        .Columns(ResourceStrings.LookupString(144257)).FillWeight = 25.0
        .Columns(ResourceStrings.LookupString(145348)).FillWeight = 45.0
        .Columns(ResourceStrings.LookupString(16143)).FillWeight = 15.0

        ' The image column is removed if present and added again so repeated calls keep a single
        ' copy. It is placed at DisplayIndex 1 with a small weight.
        If .Columns.Contains(ResourceStrings.LookupString(102165)) Then .Columns.Remove(ResourceStrings.LookupString(102165))

        Dim boo = New DataGridViewImageColumn()
        .Columns.Add(boo)
        boo.Name = ResourceStrings.LookupString(102165)
        boo.ImageLayout = DataGridViewImageCellLayout.Normal
        boo.DefaultCellStyle.NullValue = Nothing
        boo.SortMode = DataGridViewColumnSortMode.Programmatic
        boo.HeaderCell.SortGlyphDirection = SortOrder.Ascending
        boo.HeaderText = ResourceStrings.LookupString(29325)
        boo.DisplayIndex = 1
        boo.FillWeight = 5.0
        .Columns(ResourceStrings.LookupString(102165)).Visible = True
      End With

    Catch ex As Exception
      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Lists the rows of query 46420 and adds column 280226. For each row it holds the values from
  ''' three related queries, joined by a separator.
  ''' </summary>
  Private Sub LoadDetailList()
    Try
      Dim alt As New DBDaten(AppGlobals.FDB)
      Dim angabe As Boolean = alt.HoleDaten(ResourceStrings.LookupString(46420), True, False)

      Dim gehrer As DataColumn
      ' The new column is added before the loop so each row can receive its joined text.
      gehrer = alt.Tabelle.Columns.Add(ResourceStrings.LookupString(280226))

      Dim txt = ""
      Dim lastUL As New DBDaten(AppGlobals.FDB)
      ' txt is reset for each row, and lastUL is reused for all three lookups. Each loop reads
      ' lastUL's table right after its own HoleDaten call.
      For Each Dsatz As DataRow In alt.Tabelle.Rows
        txt = ""
        Dim text2 As String
        text2 = ResourceStrings.LookupString(545982)
        text2 &= ResourceStrings.LookupString(546044)
        text2 = text2 + Dsatz.Item(ResourceStrings.LookupString(227)).ToString + ResourceStrings.LookupString(46491)
        ' Each query is two fragments, the row's value from column 227 and a closing text. Each
        ' lookup reads a different result column: 545896, 546058 and 547350.
        lastUL.HoleDaten(text2, True, False)
        For Each Dsatzi As DataRow In lastUL.Tabelle.Rows
          txt &= Dsatzi.Item(ResourceStrings.LookupString(545896)).ToString & ResourceStrings.LookupString(65247)
        Next

        text2 = ResourceStrings.LookupString(545886)
        text2 &= ResourceStrings.LookupString(546201)
        text2 = text2 + Dsatz.Item(ResourceStrings.LookupString(227)).ToString + ResourceStrings.LookupString(47752)


        lastUL.HoleDaten(text2, True, False)

        For Each Dsatzi As DataRow In lastUL.Tabelle.Rows
          txt &= Dsatzi.Item(ResourceStrings.LookupString(546058)).ToString & ResourceStrings.LookupString(65247)
        Next

        text2 = ResourceStrings.LookupString(546163)
        text2 &= ResourceStrings.LookupString(547506)
        text2 = text2 + Dsatz.Item(ResourceStrings.LookupString(227)).ToString + ResourceStrings.LookupString(547367)
        lastUL.HoleDaten(text2, True, False)
        For Each Dsatzi As DataRow In lastUL.Tabelle.Rows
          txt &= Dsatzi.Item(ResourceStrings.LookupString(547350)).ToString & ResourceStrings.LookupString(65247)
        Next

        ' Each value was followed by the separator, so the last two characters are cut. Values a
        ' and b give a, separator, b, separator, and the final two characters are removed. A txt
        ' of length 0 or 1 is left unchanged.
        If txt.Length > 1 Then txt = txt.Substring(0, txt.Length - 2)

        Dsatz.Item(ResourceStrings.LookupString(280226)) = txt
      Next

      PagesGrid.DataSource = alt.Tabelle
      CopyColumnToRowTags(0)
      HideAllColumns()
      ' Only columns 12793, 14417 and 280226 are made visible, in that display order. Their fill
      ' weights are 36, 11 and 38.
      PagesGrid.Columns(ResourceStrings.LookupString(12793)).Visible = True
      PagesGrid.Columns(ResourceStrings.LookupString(280226)).Visible = True
      PagesGrid.Columns(ResourceStrings.LookupString(280226)).HeaderText = ResourceStrings.LookupString(547358)

      PagesGrid.Columns(ResourceStrings.LookupString(14417)).Visible = True
      PagesGrid.Columns(ResourceStrings.LookupString(14417)).HeaderText = ResourceStrings.LookupString(547444)

      PagesGrid.Columns(ResourceStrings.LookupString(12793)).DisplayIndex = 0
      PagesGrid.Columns(ResourceStrings.LookupString(14417)).DisplayIndex = 1
      PagesGrid.Columns(ResourceStrings.LookupString(280226)).DisplayIndex = 2

      PagesGrid.Columns(ResourceStrings.LookupString(12793)).FillWeight = 36.0
      PagesGrid.Columns(ResourceStrings.LookupString(280226)).FillWeight = 38.0

      PagesGrid.Columns(ResourceStrings.LookupString(14417)).FillWeight = 11.0
    Catch ex As Exception
      clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

End Class
