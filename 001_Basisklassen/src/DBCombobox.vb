' Combo box bound to a LookupTable: it shows the DBSpaltenName column and carries the table's
' first primary-key column as the hidden value. Assigning LookupTabelle sorts the table, binds it
' and clears the selection. Every selection change then copies the shown text into Wert. Other
' members select an item by key, by shown text, by the table's current record or by a placeholder
' text. KeySpalte reads the key column name from the bound DataTable, so a table must be assigned
' before any key-based member is used.
Partial Public Class DBCombobox
  Inherits Basisklassen.DBComboboxOhneLookup

#Region "Properties"
  Protected WithEvents _LookupTabelle As LookupTable

  ' Der Key zur Tabellenzeile einer Lookup-Tabelle
  Protected _KeySpalte As String
  ' Der Wert, der für einen bestimmten Key steht
  Protected _KeyWert As String

  Public Property LookupTabelle() As LookupTable
    Get
      Return _LookupTabelle
    End Get
    Set(ByVal value As LookupTable)
      Try
        _LookupTabelle = value
        If Not IsNothing(_LookupTabelle) Then
          ' A table flagged for handing to a data window is not bound on this assignment; the flag
          ' is cleared, so the next assignment of the same table binds it normally.
          If value.WirdAnDatenFensterÜbergeben = True Then
            value.WirdAnDatenFensterÜbergeben = False
            Exit Property
          End If
          'DBCombobox soll mit jener Spalte sortiert werden, deren Namen gezeigt wird.
          If (_DbRealerSpaltenName <> "") AndAlso (DbRealerSpaltenName <> _DBSpaltenName) Then
            _LookupTabelle.Sortieren(_DbRealerSpaltenName, "")
          Else
            _LookupTabelle.Sortieren(_DBSpaltenName, "")
            ' Only this branch renames the DataTable, to the table's join name.
            _LookupTabelle.DataTable.TableName = _LookupTabelle.TabellennameInJoins
          End If
          ' The DataSource is set before DisplayMember and ValueMember, so that both members name
          ' columns of the bound table.
          ComboBox.DataSource = _LookupTabelle.DataTable
          If IsNothing(_DBSpaltenName) Then
            Fehlermeldung("Interner Fehler: Der DBSpaltenName muss zugewiesen werden, bevor die Lookup-Table erstellt wird.", "DBCombobox", "Set LookupTabelle")
          Else
            ComboBox.DisplayMember = _DBSpaltenName  ' Die Spalte, die als Text angezeigt wird.
            ComboBox.ValueMember = _LookupTabelle.Primärschlüssel(0)   ' Diese Spalte wird unsichtbar als Actiwert mitgeführt
          End If
        End If
        ' Clearing the selection also runs through the SelectedIndexChanged handler, which sets
        ' Wert to "".
        ComboBox.SelectedIndex = -1
      Catch ex As Exception
        Fehlermeldung(ex, Me.ToString, "LookupTable")
      End Try
    End Set
  End Property

  Public ReadOnly Property KeySpalte() As String
    Get
      ' Re-read on each call from the first primary-key column, so the value follows the currently
      ' bound table.
      _KeySpalte = _LookupTabelle.DataTable.PrimaryKey(0).ColumnName.ToString
      Return _KeySpalte
    End Get
  End Property

  ' Liefert den Fremdschlüsselwert des markierten Eintrags der Combobox
  Public ReadOnly Property KeyWert() As String
    Get
      Try
        If ComboBox.SelectedIndex <> -1 Then
          Dim i As Int32 = ComboBox.SelectedIndex
          Dim drv As DataRowView = DirectCast(ComboBox.SelectedItem, DataRowView)
          _KeyWert = CStr(drv(KeySpalte))
        Else
          ' With no selection the key is reported as "-1". If reading the key throws, the value
          ' cached by the previous call is returned unchanged.
          _KeyWert = CStr(-1)
        End If
      Catch ex As Exception
      End Try
      Return _KeyWert
    End Get
  End Property
#End Region

  Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.SelectedIndexChanged
    Try
      If ComboBox.SelectedIndex <> -1 Then
        Dim datarowv As DataRowView = DirectCast(ComboBox.SelectedItem, DataRowView)

        ' bei einer nachträglich eingebundene Spalte ist die Lookuptabelle nicht mit den NW-DBTblCombobox
        ' in Verbindung gebracht worden!! Diese Zeilen deshalb abfangen
        Try
          ' Rows without a DBSpaltenName column are skipped silently, leaving Wert at its previous
          ' value.
          Wert = CStr(datarowv(DBSpaltenName))
        Catch
        End Try
      Else
        Wert = ""
      End If
    Catch ex As Exception
      Fehlermeldung(ex, Me.ToString, "SelectedIndexChanged")
    End Try
  End Sub

  ' Soll nach sehr großen Änderungen (z.B. Umbenennung der Spalte) 
  ' Lookuptabelle neu festgelegt werden.
  Public Function DatenquelleNeuZuordnen() As DialogResult
    Try
      ' Detaching the source first, then running the LookupTabelle setter with the same table,
      ' repeats the sorting and binding. Afterwards the current record is selected again. On an
      ' exception the function returns the default DialogResult, None.
      ComboBox.DataSource = Nothing
      LookupTabelle = _LookupTabelle
      Return DatensatzAnzeigen()
    Catch ex As Exception
      Fehlermeldung(ex, "DBCombobox", "DatenquelleNeuZuordnen")
    End Try
  End Function

  ' Sucht in der aktuellen Combobox den der letzten Änderung
  ' in der Datenbank entsprechenden Eintrag und zeigt
  ' zu ihm an.
  Private Function DatensatzAnzeigen() As DialogResult
    Try
      ' A missing current record, or one that is detached or deleted, skips both searches and goes
      ' straight to the single-entry fallback.
      If Not IsNothing(_LookupTabelle.AktuellerDatensatz) _
        AndAlso (_LookupTabelle.AktuellerDatensatz.RowState <> DataRowState.Detached) _
        AndAlso (_LookupTabelle.AktuellerDatensatz.RowState <> DataRowState.Deleted) Then
        If _LookupTabelle.AktuellerDatensatz.RowState = DataRowState.Added Then
          For Each zeile As DataRowView In ComboBox.Items
            ' For an added record, the item chosen is the one whose key equals the table's maximum
            ' key value, rather than the record's own key.
            If zeile.Row.Item(KeySpalte) = _LookupTabelle.Maximum(KeySpalte, Nothing, False) Then
              ComboBox.SelectedItem = zeile
              Try
                ' The detail notification only works inside a DatenfensterMitDetail; on any other
                ' parent form the failed cast is ignored and the selection still stands.
                Dim fenster As DatenfensterMitDetail = DirectCast(ParentForm, DatenfensterMitDetail)
                fenster.Detail.WerteWurdenGeändert(Me)
              Catch ex As Exception
              End Try
              Return System.Windows.Forms.DialogResult.Yes
            End If
          Next
        Else
          For Each zeile As DataRowView In ComboBox.Items
            If zeile.Row.Item(KeySpalte) = _LookupTabelle.AktuellerDatensatz.Item(KeySpalte) Then
              ComboBox.SelectedItem = zeile
              Try
                Dim fenster As DatenfensterMitDetail = DirectCast(ParentForm, DatenfensterMitDetail)
                fenster.Detail.WerteWurdenGeändert(Me)
              Catch ex As Exception
              End Try
              Return System.Windows.Forms.DialogResult.Yes
            End If
          Next
        End If
      End If
      ' Der Lookup-Wert wurde nicht gefunden.
      ' Daher wird, wenn es der einzige Eintrag ist, dieser ausgewählt
      If _LookupTabelle.AnzahlDatensätze = 1 Then
        Try
          ComboBox.SelectedItem = ComboBox.Items.Item(0)
        Catch ex As Exception
        End Try
      End If

      ' No is returned even when the single-entry fallback has just selected the only item.
      Return System.Windows.Forms.DialogResult.No
    Catch ex As Exception
      Fehlermeldung(ex, "DBComboBox", "AktuellenDatensatzAnzeigen")
      Return System.Windows.Forms.DialogResult.No
    End Try
  End Function

  Public Sub BisherigenWertAnzeigen(ByVal AlterWert As String)
    Dim zeile As DataRowView
    For Each zeile In ComboBox.Items
      ' Matches on the shown text, not the key; the first match wins, and if nothing matches the
      ' selection is left as it was.
      If zeile.Row.Item(DBSpaltenName).ToString = AlterWert Then
        ComboBox.SelectedItem = zeile
        Exit Sub
      End If
    Next
  End Sub

  Public Sub ErstenDatensatzAnzeigen()
    ' The guard avoids setting index 0 on an empty list.
    If _LookupTabelle.AnzahlDatensätze > 0 Then
      ComboBox.SelectedIndex = 0
    End If
  End Sub

  Public Overrides Sub Reset()
    Try
      Me.SuspendLayout()
      Dim typName As String = Me.GetType.ToString
      For Each zeile As Object In ComboBox.Items
        ' Items are late-bound here. The first one whose shown text is one of the placeholder
        ' texts or "-1" becomes the selection and the Wert. If none matches, both stay unchanged.
        If zeile(DBSpaltenName) = "Nicht zugeordnet" _
         Or zeile(DBSpaltenName) = "<nicht zugeordnet>" _
         Or zeile(DBSpaltenName) = "<keine Zuordnung>" _
         Or zeile(DBSpaltenName) = "<nicht vorhanden>" _
         Or zeile(DBSpaltenName) = "-1" Then
          ComboBox.SelectedItem = zeile
          Wert = zeile(DBSpaltenName)
          Exit Sub
        End If
      Next
    Catch ex As Exception
      Fehlermeldung(ex, "DBCombobox", "Reset")
    Finally
      ' Runs on the early Exit Sub as well, so layout is always resumed.
      Me.ResumeLayout()
    End Try
  End Sub

  Public Sub WertSetzen(ByVal KeyWert As String)
    Try
      Dim zeile As DataRowView
      For Each zeile In ComboBox.Items
        ' Keys are compared as strings: WertSetzen("7") selects the row whose key is the number 7.
        ' When no key matches, the current selection stays.
        If zeile(KeySpalte).ToString = KeyWert Then
          ComboBox.SelectedItem = zeile
          Exit Sub
        End If
      Next
    Catch ex As Exception
      Fehlermeldung(ex, "DBCombobox", "WertSetzen")
    End Try
  End Sub
End Class
