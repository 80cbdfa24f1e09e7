' Copies the tables of a separate Access source database into the application's current database,
' then runs a chain of follow-up steps on the result. The function connects to the source with a
' password and builds one TabellenMapping per table. It hands all of them, followed by the
' mappings Datenimport adds, to the module-level LegacyData object, which checks the columns and
' runs the copy in one call. Each follow-up step runs only if every earlier one returned True. The
' source is disconnected and its pooled OLE DB resources released whether the import succeeds or
' fails. LegacyData, CurrentDataset, _isUpdating and AppGlobals.MainConnection are shared state
' that each call replaces or resets.
Imports System.Data.Common
Imports System.Data.OleDb
Imports lorreVel.clsJvErr
Imports Gefährdungsbeurteilungen

Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Returns True only when the source opens, the copy succeeds and every follow-up step through
    ''' SyncLinkedRecords returns True. It returns False when any step returns False or an exception
    ''' is caught. QuellPasswort is used twice: to open the source connection and again, with
    ''' Quelle, for UpgradeDatabase. If the source connection cannot be opened, the whole connected
    ''' branch is skipped, so no failure message box appears and the result is simply False.
    ''' </summary>
    Private Function ImportLegacyDatabase _
        (ByVal Ziel As String,
         ByVal Quelle As String,
         ByVal QuellPasswort As String) As Boolean

        ' dg is the running success flag. It starts False, so every path that never reaches the
        ' import, including a refused source connection or an exception before the copy, returns
        ' False.
        Dim dg As Boolean = False

        ' Everything, from building LegacyData and the main connection to the final message, sits
        ' inside the Try. Any exception is therefore reported through jvErr and turned into a
        ' False result instead of reaching the caller.
        Try
            ' Konvertierungsflag löschen
            _isUpdating = False

            'geändert 1.8.2013 Falls neue Altdatenstruktur
            LegacyData = New Basisklassen.Altdaten(ResourceStrings.LookupString(576231), True, False)
            ' AppGlobals.MainConnection is replaced by a new Access connection whose path is the
            ' application's startup folder concatenated with a looked-up string. The
            ' DatenbankDaten instance created below receives this connection, so this assignment
            ' must stay ahead of it.
            AppGlobals.MainConnection = New Basisklassen.DBVerbindung(Basisklassen.DatenbankTyp.Access, System.Windows.Forms.Application.StartupPath & ResourceStrings.LookupString(576198), True, False)

            ' zu konvertierende Datei öffnen
            If LegacyData.QuellDatenbankVerbinden(QuellPasswort) Then

                ' Datenbankdaten-Instanz anlegen
                CurrentDataset = New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(576061), AppGlobals.MainConnection, False)

                ' Definitionen der Tabellen
                Dim zr_vorher As Date = Date.Now
                ' This call on LegacyData comes before any TabellenMapping is built or added. New
                ' mappings belong after it and must also be added in the TabelleHinzufügen block
                ' further down, or LegacyData never sees them.
                LegacyData.TabellenDefinierenBeginnt(72)
                ' Every mapping is built the same way: the constructor gets the table name, each
                ' SpalteZuordnen call adds one pair of column names, and BulkCopy is assigned
                ' last. tab01 has three pairs, and each passes the same lookup key twice, so both
                ' names in the pair are the same string.
                Dim tab01 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576044), False)
                ' All table and column names come from ResourceStrings lookups, and many keys are
                ' reused across mappings. For example, key 78626 appears in tab01, tab05, tab12,
                ' tab28, tab30, tabOut and tabIn, so changing that one resource entry renames the
                ' column in all seven mappings at once.
                tab01.SpalteZuordnen(ResourceStrings.LookupString(576016), ResourceStrings.LookupString(576016), False)
                tab01.SpalteZuordnen(ResourceStrings.LookupString(78626), ResourceStrings.LookupString(78626), False)
                tab01.SpalteZuordnen(ResourceStrings.LookupString(93970), ResourceStrings.LookupString(93970), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab01.BulkCopy = True

                ' Five same-name pairs. Key 36908 also appears in tab11 and tab12, and the three
                ' are added together further down in the order tab12, tab02, tab11.
                Dim tab02 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576003), False)
                tab02.SpalteZuordnen(ResourceStrings.LookupString(36977), ResourceStrings.LookupString(36977), False)
                tab02.SpalteZuordnen(ResourceStrings.LookupString(36908), ResourceStrings.LookupString(36908), False)
                tab02.SpalteZuordnen(ResourceStrings.LookupString(36882), ResourceStrings.LookupString(36882), False)
                tab02.SpalteZuordnen(ResourceStrings.LookupString(36870), ResourceStrings.LookupString(36870), False)
                tab02.SpalteZuordnen(ResourceStrings.LookupString(36876), ResourceStrings.LookupString(36876), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab02.BulkCopy = True

                ' The looked-up string for key 92523 is used both as this mapping's table name and
                ' as one of its column names. Key 92355 here is shared with tab04 and tab05.
                Dim tab03 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(92523), False)
                tab03.SpalteZuordnen(ResourceStrings.LookupString(456187), ResourceStrings.LookupString(456187), False)
                tab03.SpalteZuordnen(ResourceStrings.LookupString(92355), ResourceStrings.LookupString(92355), False)
                tab03.SpalteZuordnen(ResourceStrings.LookupString(92523), ResourceStrings.LookupString(92523), False)
                tab03.SpalteZuordnen(ResourceStrings.LookupString(92482), ResourceStrings.LookupString(92482), False)
                tab03.SpalteZuordnen(ResourceStrings.LookupString(93873), ResourceStrings.LookupString(93873), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab03.BulkCopy = True

                ' As in tab03, key 92180 serves both as the table name and as a column name. The
                ' remaining keys include 92355 again, and 88858 appears only in this mapping.
                Dim tab04 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(92180), False)
                tab04.SpalteZuordnen(ResourceStrings.LookupString(448497), ResourceStrings.LookupString(448497), False)
                tab04.SpalteZuordnen(ResourceStrings.LookupString(92355), ResourceStrings.LookupString(92355), False)
                tab04.SpalteZuordnen(ResourceStrings.LookupString(88858), ResourceStrings.LookupString(88858), False)
                tab04.SpalteZuordnen(ResourceStrings.LookupString(92180), ResourceStrings.LookupString(92180), False)
                tab04.SpalteZuordnen(ResourceStrings.LookupString(92189), ResourceStrings.LookupString(92189), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab04.BulkCopy = True

                ' Ten pairs. This is the only mapping from tab01 to tab30 in which a pair joins
                ' two different keys. Accordingly, there is no same-name remark above its BulkCopy
                ' line.
                Dim tab05 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576119), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(92355), ResourceStrings.LookupString(92355), False)
                ' Worked case of a renamed pair: the first name comes from key 78626 and the
                ' second from key 93992. The two strings differ, so a change to either key moves
                ' this pair to a different column on that side only.
                tab05.SpalteZuordnen(ResourceStrings.LookupString(78626), ResourceStrings.LookupString(93992), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(37844), ResourceStrings.LookupString(37844), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(37827), ResourceStrings.LookupString(37827), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(37369), ResourceStrings.LookupString(37369), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(93970), ResourceStrings.LookupString(93970), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(37862), ResourceStrings.LookupString(37862), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(37334), ResourceStrings.LookupString(37334), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(394299), ResourceStrings.LookupString(394299), False)
                tab05.SpalteZuordnen(ResourceStrings.LookupString(394344), ResourceStrings.LookupString(394344), False)

                ' BulkCopy is still True here despite the renamed pair. tabIn, tab35 and tab39
                ' follow the same pattern, so in this code a renamed pair and BulkCopy = True
                ' occur together.
                tab05.BulkCopy = True

                ' tab06, tab07 and tab08 share their first two pairs (keys 85257 and 91357) and
                ' differ only in the third column. They are added as tab07, tab08, tab06, not in
                ' construction order.
                Dim tab06 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576123), False)
                tab06.SpalteZuordnen(ResourceStrings.LookupString(85257), ResourceStrings.LookupString(85257), False)
                tab06.SpalteZuordnen(ResourceStrings.LookupString(91357), ResourceStrings.LookupString(91357), False)
                tab06.SpalteZuordnen(ResourceStrings.LookupString(92839), ResourceStrings.LookupString(92839), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab06.BulkCopy = True

                ' Same first two pairs as tab06. The third key, 576104, is used by no other
                ' mapping here.
                Dim tab07 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576097), False)
                tab07.SpalteZuordnen(ResourceStrings.LookupString(85257), ResourceStrings.LookupString(85257), False)
                tab07.SpalteZuordnen(ResourceStrings.LookupString(91357), ResourceStrings.LookupString(91357), False)
                tab07.SpalteZuordnen(ResourceStrings.LookupString(576104), ResourceStrings.LookupString(576104), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab07.BulkCopy = True

                ' Same first two pairs as tab06 and tab07. The third key, 92878, is specific to
                ' this mapping.
                Dim tab08 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576094), False)
                tab08.SpalteZuordnen(ResourceStrings.LookupString(85257), ResourceStrings.LookupString(85257), False)
                tab08.SpalteZuordnen(ResourceStrings.LookupString(91357), ResourceStrings.LookupString(91357), False)
                tab08.SpalteZuordnen(ResourceStrings.LookupString(92878), ResourceStrings.LookupString(92878), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab08.BulkCopy = True

                ' Five same-name pairs. Key 91357 links this mapping to tab06–tab08, key 92025 to
                ' tab10, and key 37965 to tab28. It is added directly after tab10 and before
                ' tab07.
                Dim tab09 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(407312), False)
                tab09.SpalteZuordnen(ResourceStrings.LookupString(91357), ResourceStrings.LookupString(91357), False)
                tab09.SpalteZuordnen(ResourceStrings.LookupString(92025), ResourceStrings.LookupString(92025), False)
                tab09.SpalteZuordnen(ResourceStrings.LookupString(91305), ResourceStrings.LookupString(91305), False)
                tab09.SpalteZuordnen(ResourceStrings.LookupString(91293), ResourceStrings.LookupString(91293), False)
                tab09.SpalteZuordnen(ResourceStrings.LookupString(37965), ResourceStrings.LookupString(37965), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab09.BulkCopy = True

                ' Four pairs, three of them shared: 92025 with tab09, 92148 with tab11, and 57578
                ' with tab28. A change to any of those resource entries affects those mappings
                ' too.
                Dim tab10 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(407328), False)
                tab10.SpalteZuordnen(ResourceStrings.LookupString(92025), ResourceStrings.LookupString(92025), False)
                tab10.SpalteZuordnen(ResourceStrings.LookupString(92148), ResourceStrings.LookupString(92148), False)
                tab10.SpalteZuordnen(ResourceStrings.LookupString(91939), ResourceStrings.LookupString(91939), False)
                tab10.SpalteZuordnen(ResourceStrings.LookupString(57578), ResourceStrings.LookupString(57578), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab10.BulkCopy = True

                ' Five pairs. Key 92148 is shared with tab10, 36908 with tab02 and tab12, and
                ' 40747 with tab28 and tab29.
                Dim tab11 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(407353), False)
                tab11.SpalteZuordnen(ResourceStrings.LookupString(92148), ResourceStrings.LookupString(92148), False)
                tab11.SpalteZuordnen(ResourceStrings.LookupString(36908), ResourceStrings.LookupString(36908), False)
                tab11.SpalteZuordnen(ResourceStrings.LookupString(92085), ResourceStrings.LookupString(92085), False)
                tab11.SpalteZuordnen(ResourceStrings.LookupString(92091), ResourceStrings.LookupString(92091), False)
                tab11.SpalteZuordnen(ResourceStrings.LookupString(40747), ResourceStrings.LookupString(40747), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab11.BulkCopy = True

                ' Nine pairs. Six of its keys (78626, 45162, 53149, 91868, 576069, 576073) also
                ' appear in tab30, including the last four in the same order, so the two mappings
                ' share most of their columns.
                Dim tab12 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(402732), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(36908), ResourceStrings.LookupString(36908), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(78626), ResourceStrings.LookupString(78626), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(37072), ResourceStrings.LookupString(37072), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(91862), ResourceStrings.LookupString(91862), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(45162), ResourceStrings.LookupString(45162), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(53149), ResourceStrings.LookupString(53149), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(91868), ResourceStrings.LookupString(91868), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(576069), ResourceStrings.LookupString(576069), False)
                tab12.SpalteZuordnen(ResourceStrings.LookupString(576073), ResourceStrings.LookupString(576073), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab12.BulkCopy = True

                ' Only two same-name pairs. It is added fourth, right after tabOut, tabIn and
                ' tabSet and ahead of tab01.
                Dim tab13 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576445), False)
                tab13.SpalteZuordnen(ResourceStrings.LookupString(1733), ResourceStrings.LookupString(1733), False)
                tab13.SpalteZuordnen(ResourceStrings.LookupString(297812), ResourceStrings.LookupString(297812), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab13.BulkCopy = True

                ' Four same-name pairs with keys used by no other mapping here. It is added after
                ' tab15, although it is built before it.
                Dim tab14 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576419), False)
                tab14.SpalteZuordnen(ResourceStrings.LookupString(37623), ResourceStrings.LookupString(37623), False)
                tab14.SpalteZuordnen(ResourceStrings.LookupString(94298), ResourceStrings.LookupString(94298), False)
                tab14.SpalteZuordnen(ResourceStrings.LookupString(94282), ResourceStrings.LookupString(94282), False)
                tab14.SpalteZuordnen(ResourceStrings.LookupString(37628), ResourceStrings.LookupString(37628), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab14.BulkCopy = True

                ' Five pairs. Key 44659 is shared with tab28, tab29 and tab30, and the other four
                ' keys appear only here.
                Dim tab15 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(186345), False)
                tab15.SpalteZuordnen(ResourceStrings.LookupString(44974), ResourceStrings.LookupString(44974), False)
                tab15.SpalteZuordnen(ResourceStrings.LookupString(44659), ResourceStrings.LookupString(44659), False)
                tab15.SpalteZuordnen(ResourceStrings.LookupString(44623), ResourceStrings.LookupString(44623), False)
                tab15.SpalteZuordnen(ResourceStrings.LookupString(44981), ResourceStrings.LookupString(44981), False)
                tab15.SpalteZuordnen(ResourceStrings.LookupString(44967), ResourceStrings.LookupString(44967), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab15.BulkCopy = True

                ' tab16 to tab19 all begin with key 85257, as do tab06–tab08. tab16 continues with
                ' 95363, which is shared with tab21 and tab22, while tab17 to tab19 continue with
                ' 59192.
                Dim tab16 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(437468), False)
                tab16.SpalteZuordnen(ResourceStrings.LookupString(85257), ResourceStrings.LookupString(85257), False)
                tab16.SpalteZuordnen(ResourceStrings.LookupString(95363), ResourceStrings.LookupString(95363), False)
                tab16.SpalteZuordnen(ResourceStrings.LookupString(95280), ResourceStrings.LookupString(95280), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab16.BulkCopy = True

                ' Three pairs: 85257, then 59192 (shared with tab18 to tab21), then 576407, which
                ' belongs only to this mapping.
                Dim tab17 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(437448), False)
                tab17.SpalteZuordnen(ResourceStrings.LookupString(85257), ResourceStrings.LookupString(85257), False)
                tab17.SpalteZuordnen(ResourceStrings.LookupString(59192), ResourceStrings.LookupString(59192), False)
                tab17.SpalteZuordnen(ResourceStrings.LookupString(576407), ResourceStrings.LookupString(576407), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab17.BulkCopy = True

                ' Same first two pairs as tab17. Only the third key, 179957, differs.
                Dim tab18 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576413), False)
                tab18.SpalteZuordnen(ResourceStrings.LookupString(85257), ResourceStrings.LookupString(85257), False)
                tab18.SpalteZuordnen(ResourceStrings.LookupString(59192), ResourceStrings.LookupString(59192), False)
                tab18.SpalteZuordnen(ResourceStrings.LookupString(179957), ResourceStrings.LookupString(179957), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab18.BulkCopy = True

                ' Same first two pairs as tab17 and tab18, with 576395 as the third. It is added
                ' just before tab20.
                Dim tab19 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576388), False)
                tab19.SpalteZuordnen(ResourceStrings.LookupString(85257), ResourceStrings.LookupString(85257), False)
                tab19.SpalteZuordnen(ResourceStrings.LookupString(59192), ResourceStrings.LookupString(59192), False)
                tab19.SpalteZuordnen(ResourceStrings.LookupString(576395), ResourceStrings.LookupString(576395), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab19.BulkCopy = True

                'geändert 9.7.2013 neue Tabellen
                Dim tab20 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576497), False)

                ' tab20 opens with key 59192, shared with tab17–tab19 and tab21. Its other three
                ' keys appear nowhere else, and it is the last mapping added before tab51.
                tab20.SpalteZuordnen(ResourceStrings.LookupString(59192), ResourceStrings.LookupString(59192), False)
                tab20.SpalteZuordnen(ResourceStrings.LookupString(95727), ResourceStrings.LookupString(95727), False)
                tab20.SpalteZuordnen(ResourceStrings.LookupString(179780), ResourceStrings.LookupString(179780), False)
                tab20.SpalteZuordnen(ResourceStrings.LookupString(179785), ResourceStrings.LookupString(179785), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab20.BulkCopy = True

                ' Six pairs that mix keys from neighbouring mappings: 59192 from tab17–tab20 and
                ' 95363 from tab16 and tab22. The blank line between the two groups of three has
                ' no effect on the mapping.
                Dim tab21 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(444636), False)

                tab21.SpalteZuordnen(ResourceStrings.LookupString(59192), ResourceStrings.LookupString(59192), False)
                tab21.SpalteZuordnen(ResourceStrings.LookupString(95363), ResourceStrings.LookupString(95363), False)
                tab21.SpalteZuordnen(ResourceStrings.LookupString(95288), ResourceStrings.LookupString(95288), False)

                tab21.SpalteZuordnen(ResourceStrings.LookupString(58912), ResourceStrings.LookupString(58912), False)
                tab21.SpalteZuordnen(ResourceStrings.LookupString(97781), ResourceStrings.LookupString(97781), False)
                tab21.SpalteZuordnen(ResourceStrings.LookupString(97785), ResourceStrings.LookupString(97785), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab21.BulkCopy = True

                ' Four same-name pairs. Key 95363 is shared with tab16 and tab21, and 47103 with
                ' tab23. It is added after tab23 and before tab16.
                Dim tab22 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(444652), False)
                tab22.SpalteZuordnen(ResourceStrings.LookupString(95363), ResourceStrings.LookupString(95363), False)
                tab22.SpalteZuordnen(ResourceStrings.LookupString(47103), ResourceStrings.LookupString(47103), False)

                tab22.SpalteZuordnen(ResourceStrings.LookupString(58316), ResourceStrings.LookupString(58316), False)
                tab22.SpalteZuordnen(ResourceStrings.LookupString(98227), ResourceStrings.LookupString(98227), False)
                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab22.BulkCopy = True

                ' Four pairs. Key 47103 is shared with tab22, and the rest appear only here. It is
                ' added right after tab27.
                Dim tab23 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(444645), False)

                tab23.SpalteZuordnen(ResourceStrings.LookupString(47103), ResourceStrings.LookupString(47103), False)
                tab23.SpalteZuordnen(ResourceStrings.LookupString(57376), ResourceStrings.LookupString(57376), False)
                tab23.SpalteZuordnen(ResourceStrings.LookupString(58310), ResourceStrings.LookupString(58310), False)

                tab23.SpalteZuordnen(ResourceStrings.LookupString(177429), ResourceStrings.LookupString(177429), False)

                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab23.BulkCopy = True

                ' tab24, tab25 and tab26 share their first two pairs (576491 and 37955) and differ
                ' only in the third. Key 37955 also appears in tab27 and tab28.
                Dim tab24 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576486), False)
                tab24.SpalteZuordnen(ResourceStrings.LookupString(576491), ResourceStrings.LookupString(576491), False)
                tab24.SpalteZuordnen(ResourceStrings.LookupString(37955), ResourceStrings.LookupString(37955), False)
                tab24.SpalteZuordnen(ResourceStrings.LookupString(195993), ResourceStrings.LookupString(195993), False)
                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab24.BulkCopy = True

                ' Same leading pairs as tab24. The third key, 33449, is specific to this mapping.
                Dim tab25 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576471), False)
                tab25.SpalteZuordnen(ResourceStrings.LookupString(576491), ResourceStrings.LookupString(576491), False)
                tab25.SpalteZuordnen(ResourceStrings.LookupString(37955), ResourceStrings.LookupString(37955), False)
                tab25.SpalteZuordnen(ResourceStrings.LookupString(33449), ResourceStrings.LookupString(33449), False)
                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab25.BulkCopy = True

                ' Same leading pairs as tab24 and tab25, with 412201 as the third. The three are
                ' added consecutively as tab24, tab25, tab26.
                Dim tab26 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(437311), False)
                tab26.SpalteZuordnen(ResourceStrings.LookupString(576491), ResourceStrings.LookupString(576491), False)
                tab26.SpalteZuordnen(ResourceStrings.LookupString(37955), ResourceStrings.LookupString(37955), False)
                tab26.SpalteZuordnen(ResourceStrings.LookupString(412201), ResourceStrings.LookupString(412201), False)
                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab26.BulkCopy = True

                ' Five pairs. Only 37955 is shared, with tab24–tab26 and tab28. The keys 70016,
                ' 40437, 40442 and 40417 appear nowhere else.
                Dim tab27 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(187201), False)
                tab27.SpalteZuordnen(ResourceStrings.LookupString(70016), ResourceStrings.LookupString(70016), False)
                tab27.SpalteZuordnen(ResourceStrings.LookupString(37955), ResourceStrings.LookupString(37955), False)
                tab27.SpalteZuordnen(ResourceStrings.LookupString(40437), ResourceStrings.LookupString(40437), False)
                tab27.SpalteZuordnen(ResourceStrings.LookupString(40442), ResourceStrings.LookupString(40442), False)
                tab27.SpalteZuordnen(ResourceStrings.LookupString(40417), ResourceStrings.LookupString(40417), False)
                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab27.BulkCopy = True

                ' Eleven pairs, nearly all shared: 37955 with tab24–tab27, 36576 with tab29, 44659
                ' with tab15, tab29 and tab30, and 78626 and 45162 with tab12 and tab30. In
                ' addition, 40747 is shared with tab11 and tab29, 57578 with tab10, and 37965 with
                ' tab09.
                Dim tab28 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(42053), False)

                tab28.SpalteZuordnen(ResourceStrings.LookupString(37955), ResourceStrings.LookupString(37955), False)
                tab28.SpalteZuordnen(ResourceStrings.LookupString(36576), ResourceStrings.LookupString(36576), False)
                tab28.SpalteZuordnen(ResourceStrings.LookupString(44659), ResourceStrings.LookupString(44659), False)

                tab28.SpalteZuordnen(ResourceStrings.LookupString(78626), ResourceStrings.LookupString(78626), False)
                tab28.SpalteZuordnen(ResourceStrings.LookupString(45162), ResourceStrings.LookupString(45162), False)
                tab28.SpalteZuordnen(ResourceStrings.LookupString(40747), ResourceStrings.LookupString(40747), False)

                tab28.SpalteZuordnen(ResourceStrings.LookupString(57578), ResourceStrings.LookupString(57578), False)
                tab28.SpalteZuordnen(ResourceStrings.LookupString(37965), ResourceStrings.LookupString(37965), False)
                tab28.SpalteZuordnen(ResourceStrings.LookupString(37999), ResourceStrings.LookupString(37999), False)
                tab28.SpalteZuordnen(ResourceStrings.LookupString(37973), ResourceStrings.LookupString(37973), False)
                tab28.SpalteZuordnen(ResourceStrings.LookupString(37978), ResourceStrings.LookupString(37978), False)

                ' BulkCopy is set without the same-name remark, but every pair in tab28 still
                ' passes one key for both names.
                tab28.BulkCopy = True

                ' Five pairs. Key 36576 is shared with tab28, 44659 with tab15, tab28 and tab30,
                ' and 40747 with tab11 and tab28. It is added before tab28, which was built
                ' earlier.
                Dim tab29 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576477), False)

                tab29.SpalteZuordnen(ResourceStrings.LookupString(36576), ResourceStrings.LookupString(36576), False)
                tab29.SpalteZuordnen(ResourceStrings.LookupString(44659), ResourceStrings.LookupString(44659), False)
                tab29.SpalteZuordnen(ResourceStrings.LookupString(40747), ResourceStrings.LookupString(40747), False)

                tab29.SpalteZuordnen(ResourceStrings.LookupString(46883), ResourceStrings.LookupString(46883), False)
                tab29.SpalteZuordnen(ResourceStrings.LookupString(40857), ResourceStrings.LookupString(40857), False)
                ' die Spaltennamen sind in beiden Datenbanken gleich
                tab29.BulkCopy = True

                ' Nine pairs, six of which repeat tab12's keys, while 9775 and 82369 are new. It
                ' is added right after tab04 and before tab15, well ahead of its construction
                ' position.
                Dim tab30 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576453), False)
                tab30.SpalteZuordnen(ResourceStrings.LookupString(44659), ResourceStrings.LookupString(44659), False)
                tab30.SpalteZuordnen(ResourceStrings.LookupString(78626), ResourceStrings.LookupString(78626), False)
                tab30.SpalteZuordnen(ResourceStrings.LookupString(45162), ResourceStrings.LookupString(45162), False)

                tab30.SpalteZuordnen(ResourceStrings.LookupString(9775), ResourceStrings.LookupString(9775), False)
                tab30.SpalteZuordnen(ResourceStrings.LookupString(82369), ResourceStrings.LookupString(82369), False)

                tab30.SpalteZuordnen(ResourceStrings.LookupString(53149), ResourceStrings.LookupString(53149), False)
                tab30.SpalteZuordnen(ResourceStrings.LookupString(91868), ResourceStrings.LookupString(91868), False)
                tab30.SpalteZuordnen(ResourceStrings.LookupString(576069), ResourceStrings.LookupString(576069), False)
                tab30.SpalteZuordnen(ResourceStrings.LookupString(576073), ResourceStrings.LookupString(576073), False)
                tab30.BulkCopy = True

                ' Thirteen same-name pairs plus one NeueSpalten entry. This is the first mapping
                ' handed to LegacyData.
                Dim tabOut As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(78720), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(78626), ResourceStrings.LookupString(78626), False)

                tabOut.SpalteZuordnen(ResourceStrings.LookupString(43860), ResourceStrings.LookupString(43860), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(200393), ResourceStrings.LookupString(200393), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(43866), ResourceStrings.LookupString(43866), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(43855), ResourceStrings.LookupString(43855), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(43848), ResourceStrings.LookupString(43848), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(43173), ResourceStrings.LookupString(43173), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(43177), ResourceStrings.LookupString(43177), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(43162), ResourceStrings.LookupString(43162), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(43151), ResourceStrings.LookupString(43151), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(33870), ResourceStrings.LookupString(33870), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(33897), ResourceStrings.LookupString(33897), False)
                tabOut.SpalteZuordnen(ResourceStrings.LookupString(33862), ResourceStrings.LookupString(33862), False)
                ' NeueSpalten is a list kept apart from the column pairs. Key 34072 is added here
                ' and again to tabIn, so both mappings carry the same extra name.
                tabOut.NeueSpalten.Add(ResourceStrings.LookupString(34072))
                tabOut.BulkCopy = True

                ' Four pairs, of which only the first joins two different keys. The single
                ' NeueSpalten entry matches tabOut's.
                Dim tabIn As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(573993), False)

                ' The first name comes from key 576311 and the second from key 573977. This is the
                ' only pair in tabIn whose two names differ.
                tabIn.SpalteZuordnen(ResourceStrings.LookupString(576311), ResourceStrings.LookupString(573977), False)
                tabIn.SpalteZuordnen(ResourceStrings.LookupString(78626), ResourceStrings.LookupString(78626), False)
                tabIn.SpalteZuordnen(ResourceStrings.LookupString(240447), ResourceStrings.LookupString(240447), False)
                tabIn.SpalteZuordnen(ResourceStrings.LookupString(576305), ResourceStrings.LookupString(576305), False)
                tabIn.NeueSpalten.Add(ResourceStrings.LookupString(34072))
                tabIn.BulkCopy = True

                ' There are no column pairs at all, only the table name and BulkCopy. tab52 is
                ' built the same way, so both rely on whatever LegacyData does with an empty pair
                ' list.
                Dim tabSet As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576289), False)
                tabSet.BulkCopy = True

                ' Twelve same-name pairs and one NeueSpalten entry, key 268270, which tab49 adds
                ' as well. Key 79908 is shared with tabBestimmung, 369892 with str, 135745 with
                ' detstpt, and 54450 with tab31 and tab32.
                Dim stp As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(80083), False)

                stp.SpalteZuordnen(ResourceStrings.LookupString(79908), ResourceStrings.LookupString(79908), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(369892), ResourceStrings.LookupString(369892), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(135745), ResourceStrings.LookupString(135745), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(53036), ResourceStrings.LookupString(53036), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(80109), ResourceStrings.LookupString(80109), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(136112), ResourceStrings.LookupString(136112), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(80090), ResourceStrings.LookupString(80090), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(136101), ResourceStrings.LookupString(136101), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(54450), ResourceStrings.LookupString(54450), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(576298), ResourceStrings.LookupString(576298), False)
                stp.SpalteZuordnen(ResourceStrings.LookupString(53), ResourceStrings.LookupString(53), False)

                stp.SpalteZuordnen(ResourceStrings.LookupString(79913), ResourceStrings.LookupString(79913), False)
                stp.NeueSpalten.Add(ResourceStrings.LookupString(268270))
                stp.BulkCopy = True

                ' Eight same-name pairs. Key 369892 is shared with stp. str is added before
                ' detstpt and stp, the reverse of the order in which these three are built.
                Dim str As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(81594), False)
                str.SpalteZuordnen(ResourceStrings.LookupString(369892), ResourceStrings.LookupString(369892), False)
                str.SpalteZuordnen(ResourceStrings.LookupString(369722), ResourceStrings.LookupString(369722), False)
                str.SpalteZuordnen(ResourceStrings.LookupString(365945), ResourceStrings.LookupString(365945), False)
                str.SpalteZuordnen(ResourceStrings.LookupString(368624), ResourceStrings.LookupString(368624), False)
                str.SpalteZuordnen(ResourceStrings.LookupString(365694), ResourceStrings.LookupString(365694), False)
                str.SpalteZuordnen(ResourceStrings.LookupString(365687), ResourceStrings.LookupString(365687), False)
                str.SpalteZuordnen(ResourceStrings.LookupString(369711), ResourceStrings.LookupString(369711), False)
                str.SpalteZuordnen(ResourceStrings.LookupString(576272), ResourceStrings.LookupString(576272), False)

                str.BulkCopy = True

                ' Three pairs. Key 135745 is shared with stp. It is added between str and stp.
                Dim detstpt As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(135770), False)
                detstpt.SpalteZuordnen(ResourceStrings.LookupString(135745), ResourceStrings.LookupString(135745), False)
                detstpt.SpalteZuordnen(ResourceStrings.LookupString(576262), ResourceStrings.LookupString(576262), False)
                detstpt.SpalteZuordnen(ResourceStrings.LookupString(576266), ResourceStrings.LookupString(576266), False)

                detstpt.BulkCopy = True

                ' Four pairs. Key 79908 is shared with stp, and 81017 with tab32, tab33 and tab34.
                ' It is added right after stp and before tab35.
                Dim tabBestimmung As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(576383), False)

                tabBestimmung.SpalteZuordnen(ResourceStrings.LookupString(369979), ResourceStrings.LookupString(369979), False)
                tabBestimmung.SpalteZuordnen(ResourceStrings.LookupString(81017), ResourceStrings.LookupString(81017), False)
                tabBestimmung.SpalteZuordnen(ResourceStrings.LookupString(79908), ResourceStrings.LookupString(79908), False)

                tabBestimmung.SpalteZuordnen(ResourceStrings.LookupString(369973), ResourceStrings.LookupString(369973), False)
                tabBestimmung.BulkCopy = True

                ' Seven same-name pairs. Key 54450 is shared with stp and tab32. It is added after
                ' tab33 and tab34, which are built later.
                Dim tab31 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(12573), False)
                tab31.SpalteZuordnen(ResourceStrings.LookupString(54450), ResourceStrings.LookupString(54450), False)
                tab31.SpalteZuordnen(ResourceStrings.LookupString(12567), ResourceStrings.LookupString(12567), False)
                tab31.SpalteZuordnen(ResourceStrings.LookupString(16272), ResourceStrings.LookupString(16272), False)
                tab31.SpalteZuordnen(ResourceStrings.LookupString(81372), ResourceStrings.LookupString(81372), False)
                tab31.SpalteZuordnen(ResourceStrings.LookupString(16382), ResourceStrings.LookupString(16382), False)
                tab31.SpalteZuordnen(ResourceStrings.LookupString(16367), ResourceStrings.LookupString(16367), False)
                tab31.SpalteZuordnen(ResourceStrings.LookupString(576357), ResourceStrings.LookupString(576357), False)
                tab31.BulkCopy = True

                ' Five pairs. Key 81017 is shared with tabBestimmung, tab33 and tab34, and 54450
                ' with stp and tab31. It is added directly before str.
                Dim tab32 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(295181), False)
                tab32.SpalteZuordnen(ResourceStrings.LookupString(81014), ResourceStrings.LookupString(81014), False)
                tab32.SpalteZuordnen(ResourceStrings.LookupString(81017), ResourceStrings.LookupString(81017), False)
                tab32.SpalteZuordnen(ResourceStrings.LookupString(54450), ResourceStrings.LookupString(54450), False)
                tab32.SpalteZuordnen(ResourceStrings.LookupString(81126), ResourceStrings.LookupString(81126), False)
                tab32.SpalteZuordnen(ResourceStrings.LookupString(81025), ResourceStrings.LookupString(81025), False)
                tab32.BulkCopy = True

                'geändert 24.1.12 
                Dim tab33 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(80338), False)
                ' tab33 has eleven same-name pairs and three NeueSpalten entries. Seven of its
                ' keys (12576, 12600, 34615, 34621, 34756, 34599, 49656) recur in tab37, so those
                ' columns share names across both mappings.
                tab33.SpalteZuordnen(ResourceStrings.LookupString(81017), ResourceStrings.LookupString(81017), False)
                tab33.SpalteZuordnen(ResourceStrings.LookupString(12576), ResourceStrings.LookupString(12576), False)
                tab33.SpalteZuordnen(ResourceStrings.LookupString(12600), ResourceStrings.LookupString(12600), False)

                tab33.SpalteZuordnen(ResourceStrings.LookupString(34615), ResourceStrings.LookupString(34615), False)
                tab33.SpalteZuordnen(ResourceStrings.LookupString(34621), ResourceStrings.LookupString(34621), False)

                tab33.SpalteZuordnen(ResourceStrings.LookupString(34756), ResourceStrings.LookupString(34756), False)
                tab33.SpalteZuordnen(ResourceStrings.LookupString(34599), ResourceStrings.LookupString(34599), False)
                tab33.SpalteZuordnen(ResourceStrings.LookupString(49656), ResourceStrings.LookupString(49656), False)

                'geändert 18.05.2016
                tab33.SpalteZuordnen(ResourceStrings.LookupString(341067), ResourceStrings.LookupString(341067), False)

                tab33.SpalteZuordnen(ResourceStrings.LookupString(16294), ResourceStrings.LookupString(16294), False)
                tab33.SpalteZuordnen(ResourceStrings.LookupString(49471), ResourceStrings.LookupString(49471), False)

                ' Three names go into NeueSpalten here, the most of any mapping except tab35,
                ' which also has three. None of them is also paired through SpalteZuordnen in
                ' tab33.
                tab33.NeueSpalten.Add(ResourceStrings.LookupString(273676))
                tab33.NeueSpalten.Add(ResourceStrings.LookupString(12469))
                tab33.NeueSpalten.Add(ResourceStrings.LookupString(49632))

                tab33.BulkCopy = True

                ' Twelve same-name pairs. Key 1777 is shared with tab42, tab45, tab50 and tab51,
                ' key 81017 with tab32 and tab33, and 148777, 148331 and 148774 with tab39.
                Dim tab34 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(321396), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(326212), ResourceStrings.LookupString(326212), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(1777), ResourceStrings.LookupString(1777), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(81017), ResourceStrings.LookupString(81017), False)

                tab34.SpalteZuordnen(ResourceStrings.LookupString(574251), ResourceStrings.LookupString(574251), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(148777), ResourceStrings.LookupString(148777), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(148331), ResourceStrings.LookupString(148331), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(574227), ResourceStrings.LookupString(574227), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(148774), ResourceStrings.LookupString(148774), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(574236), ResourceStrings.LookupString(574236), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(276611), ResourceStrings.LookupString(276611), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(576363), ResourceStrings.LookupString(576363), False)
                tab34.SpalteZuordnen(ResourceStrings.LookupString(574208), ResourceStrings.LookupString(574208), False)
                tab34.BulkCopy = True

                ' tab35 is the only mapping whose constructor gets two looked-up names instead of
                ' one. All seven of its pairs join two different keys, and its second keys 43215,
                ' 43063 and 59804 reappear as same-name pairs in tab36.
                Dim tab35 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(506216), ResourceStrings.LookupString(80182), False)

                ' Worked case: the first name comes from key 576351, and the second from key
                ' 85257, the same key that opens tab06–tab08 and tab16–tab19. A column reached
                ' under one name in those mappings is therefore reached here from a differently
                ' named one.
                tab35.SpalteZuordnen(ResourceStrings.LookupString(576351), ResourceStrings.LookupString(85257), False)
                tab35.SpalteZuordnen(ResourceStrings.LookupString(576345), ResourceStrings.LookupString(13887), False)

                tab35.SpalteZuordnen(ResourceStrings.LookupString(576321), ResourceStrings.LookupString(43215), False)
                tab35.SpalteZuordnen(ResourceStrings.LookupString(575670), ResourceStrings.LookupString(43063), False)
                tab35.SpalteZuordnen(ResourceStrings.LookupString(575679), ResourceStrings.LookupString(59804), False)
                tab35.SpalteZuordnen(ResourceStrings.LookupString(575672), ResourceStrings.LookupString(147930), False)
                tab35.SpalteZuordnen(ResourceStrings.LookupString(575661), ResourceStrings.LookupString(44764), False)

                ' Three NeueSpalten entries, split across two groups by a blank line. The grouping
                ' has no effect on the list.
                tab35.NeueSpalten.Add(ResourceStrings.LookupString(330498))
                tab35.NeueSpalten.Add(ResourceStrings.LookupString(229393))

                tab35.NeueSpalten.Add(ResourceStrings.LookupString(575634))

                tab35.BulkCopy = True

                ' Nine same-name pairs. Keys 43215, 43063 and 59804 match the second names of
                ' three tab35 pairs, and the two mappings are added one after the other.
                Dim tab36 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(581041), False)
                tab36.SpalteZuordnen(ResourceStrings.LookupString(575641), ResourceStrings.LookupString(575641), False)
                tab36.SpalteZuordnen(ResourceStrings.LookupString(16309), ResourceStrings.LookupString(16309), False)
                tab36.SpalteZuordnen(ResourceStrings.LookupString(34212), ResourceStrings.LookupString(34212), False)

                tab36.SpalteZuordnen(ResourceStrings.LookupString(34288), ResourceStrings.LookupString(34288), False)
                tab36.SpalteZuordnen(ResourceStrings.LookupString(43215), ResourceStrings.LookupString(43215), False)
                tab36.SpalteZuordnen(ResourceStrings.LookupString(43063), ResourceStrings.LookupString(43063), False)
                tab36.SpalteZuordnen(ResourceStrings.LookupString(59804), ResourceStrings.LookupString(59804), False)

                tab36.SpalteZuordnen(ResourceStrings.LookupString(34668), ResourceStrings.LookupString(34668), False)
                tab36.SpalteZuordnen(ResourceStrings.LookupString(314517), ResourceStrings.LookupString(314517), False)

                tab36.BulkCopy = True

                ' Seventeen same-name pairs. The last seven keys are exactly those shared with
                ' tab33, and 12576 and 12600 also appear in both.
                Dim tab37 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(80167), False)

                tab37.SpalteZuordnen(ResourceStrings.LookupString(325323), ResourceStrings.LookupString(325323), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(12576), ResourceStrings.LookupString(12576), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(12600), ResourceStrings.LookupString(12600), False)

                tab37.SpalteZuordnen(ResourceStrings.LookupString(262604), ResourceStrings.LookupString(262604), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(262436), ResourceStrings.LookupString(262436), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(262419), ResourceStrings.LookupString(262419), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(475290), ResourceStrings.LookupString(475290), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(153521), ResourceStrings.LookupString(153521), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(475278), ResourceStrings.LookupString(475278), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(475380), ResourceStrings.LookupString(475380), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(228906), ResourceStrings.LookupString(228906), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(475897), ResourceStrings.LookupString(475897), False)

                tab37.SpalteZuordnen(ResourceStrings.LookupString(34615), ResourceStrings.LookupString(34615), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(34621), ResourceStrings.LookupString(34621), False)

                tab37.SpalteZuordnen(ResourceStrings.LookupString(34756), ResourceStrings.LookupString(34756), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(34599), ResourceStrings.LookupString(34599), False)
                tab37.SpalteZuordnen(ResourceStrings.LookupString(49656), ResourceStrings.LookupString(49656), False)

                tab37.BulkCopy = True

                ' Five same-name pairs whose keys appear in no other mapping here. It is added
                ' between tab37 and tab39.
                Dim tab38 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(486697), False)
                tab38.SpalteZuordnen(ResourceStrings.LookupString(487012), ResourceStrings.LookupString(487012), False)
                tab38.SpalteZuordnen(ResourceStrings.LookupString(137751), ResourceStrings.LookupString(137751), False)
                tab38.SpalteZuordnen(ResourceStrings.LookupString(487021), ResourceStrings.LookupString(487021), False)
                tab38.SpalteZuordnen(ResourceStrings.LookupString(486988), ResourceStrings.LookupString(486988), False)

                tab38.SpalteZuordnen(ResourceStrings.LookupString(280727), ResourceStrings.LookupString(280727), False)

                tab38.BulkCopy = True

                ' tab39 is the widest mapping, with 59 pairs. Every pair uses one key for both
                ' names except the one below. Keys 148331, 148774 and 148777 are shared with
                ' tab34.
                Dim tab39 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(149073), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(149081), ResourceStrings.LookupString(149081), False)

                tab39.SpalteZuordnen(ResourceStrings.LookupString(148694), ResourceStrings.LookupString(148694), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148703), ResourceStrings.LookupString(148703), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148331), ResourceStrings.LookupString(148331), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148677), ResourceStrings.LookupString(148677), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148535), ResourceStrings.LookupString(148535), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148530), ResourceStrings.LookupString(148530), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148538), ResourceStrings.LookupString(148538), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148519), ResourceStrings.LookupString(148519), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(147464), ResourceStrings.LookupString(147464), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148513), ResourceStrings.LookupString(148513), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148500), ResourceStrings.LookupString(148500), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148496), ResourceStrings.LookupString(148496), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148493), ResourceStrings.LookupString(148493), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148597), ResourceStrings.LookupString(148597), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148590), ResourceStrings.LookupString(148590), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148566), ResourceStrings.LookupString(148566), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(147611), ResourceStrings.LookupString(147611), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148571), ResourceStrings.LookupString(148571), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148548), ResourceStrings.LookupString(148548), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148558), ResourceStrings.LookupString(148558), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(147621), ResourceStrings.LookupString(147621), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148917), ResourceStrings.LookupString(148917), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(147646), ResourceStrings.LookupString(147646), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148923), ResourceStrings.LookupString(148923), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148911), ResourceStrings.LookupString(148911), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148887), ResourceStrings.LookupString(148887), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148892), ResourceStrings.LookupString(148892), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148871), ResourceStrings.LookupString(148871), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(147557), ResourceStrings.LookupString(147557), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148879), ResourceStrings.LookupString(148879), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(147936), ResourceStrings.LookupString(147936), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148979), ResourceStrings.LookupString(148979), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148973), ResourceStrings.LookupString(148973), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148948), ResourceStrings.LookupString(148948), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148939), ResourceStrings.LookupString(148939), False)

                ' The only renamed pair in tab39: the first name comes from key 575620 and the
                ' second from key 148786. Neither key appears in any other pair.
                tab39.SpalteZuordnen(ResourceStrings.LookupString(575620), ResourceStrings.LookupString(148786), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148774), ResourceStrings.LookupString(148774), False)

                tab39.SpalteZuordnen(ResourceStrings.LookupString(148769), ResourceStrings.LookupString(148769), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148777), ResourceStrings.LookupString(148777), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148756), ResourceStrings.LookupString(148756), False)

                tab39.SpalteZuordnen(ResourceStrings.LookupString(148764), ResourceStrings.LookupString(148764), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148760), ResourceStrings.LookupString(148760), False)

                tab39.SpalteZuordnen(ResourceStrings.LookupString(148737), ResourceStrings.LookupString(148737), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148749), ResourceStrings.LookupString(148749), False)

                tab39.SpalteZuordnen(ResourceStrings.LookupString(148854), ResourceStrings.LookupString(148854), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148848), ResourceStrings.LookupString(148848), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148839), ResourceStrings.LookupString(148839), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148847), ResourceStrings.LookupString(148847), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148824), ResourceStrings.LookupString(148824), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148800), ResourceStrings.LookupString(148800), False)

                tab39.SpalteZuordnen(ResourceStrings.LookupString(150201), ResourceStrings.LookupString(150201), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(150177), ResourceStrings.LookupString(150177), False)

                tab39.SpalteZuordnen(ResourceStrings.LookupString(148505), ResourceStrings.LookupString(148505), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148602), ResourceStrings.LookupString(148602), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148986), ResourceStrings.LookupString(148986), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148952), ResourceStrings.LookupString(148952), False)
                tab39.SpalteZuordnen(ResourceStrings.LookupString(148820), ResourceStrings.LookupString(148820), False)

                tab39.SpalteZuordnen(ResourceStrings.LookupString(150197), ResourceStrings.LookupString(150197), False)

                tab39.BulkCopy = True

                ' Two same-name pairs, and BulkCopy is never assigned, so this mapping keeps
                ' whatever value TabellenMapping starts with. tab44 is the only other mapping left
                ' this way, and both are still added below.
                Dim tab40 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(575735), False)
                tab40.SpalteZuordnen(ResourceStrings.LookupString(575740), ResourceStrings.LookupString(575740), False)
                tab40.SpalteZuordnen(ResourceStrings.LookupString(231468), ResourceStrings.LookupString(231468), False)

                ' Nine same-name pairs and one NeueSpalten entry. Key 241406 is shared with tab42
                ' and tab46, and this mapping is added right before tab42.
                Dim tab41 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(80335), False)

                tab41.SpalteZuordnen(ResourceStrings.LookupString(241406), ResourceStrings.LookupString(241406), False)

                tab41.SpalteZuordnen(ResourceStrings.LookupString(240820), ResourceStrings.LookupString(240820), False)
                tab41.SpalteZuordnen(ResourceStrings.LookupString(575716), ResourceStrings.LookupString(575716), False)

                tab41.SpalteZuordnen(ResourceStrings.LookupString(157308), ResourceStrings.LookupString(157308), False)
                tab41.SpalteZuordnen(ResourceStrings.LookupString(575702), ResourceStrings.LookupString(575702), False)
                tab41.SpalteZuordnen(ResourceStrings.LookupString(240067), ResourceStrings.LookupString(240067), False)
                tab41.SpalteZuordnen(ResourceStrings.LookupString(575706), ResourceStrings.LookupString(575706), False)
                tab41.SpalteZuordnen(ResourceStrings.LookupString(575690), ResourceStrings.LookupString(575690), False)
                tab41.SpalteZuordnen(ResourceStrings.LookupString(575550), ResourceStrings.LookupString(575550), False)

                ' Key 50451 is added to NeueSpalten here only. No other mapping lists it, either
                ' as a pair or as an extra name.
                tab41.NeueSpalten.Add(ResourceStrings.LookupString(50451))
                tab41.BulkCopy = True

                ' Fifteen same-name pairs and two NeueSpalten entries. Key 1777 is shared with
                ' tab34, tab45, tab50 and tab51, and 241406 with tab41 and tab46.
                Dim tab42 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(321369), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(321346), ResourceStrings.LookupString(321346), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(1777), ResourceStrings.LookupString(1777), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(241406), ResourceStrings.LookupString(241406), False)

                tab42.SpalteZuordnen(ResourceStrings.LookupString(574323), ResourceStrings.LookupString(574323), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(573623), ResourceStrings.LookupString(573623), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(577637), ResourceStrings.LookupString(577637), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(240895), ResourceStrings.LookupString(240895), False)

                'geändert 27.6
                tab42.SpalteZuordnen(ResourceStrings.LookupString(235303), ResourceStrings.LookupString(235303), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(577620), ResourceStrings.LookupString(577620), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(240863), ResourceStrings.LookupString(240863), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(577602), ResourceStrings.LookupString(577602), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(2688), ResourceStrings.LookupString(2688), False)

                tab42.SpalteZuordnen(ResourceStrings.LookupString(577972), ResourceStrings.LookupString(577972), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(577978), ResourceStrings.LookupString(577978), False)
                tab42.SpalteZuordnen(ResourceStrings.LookupString(577955), ResourceStrings.LookupString(577955), False)

                ' The two extra names added here, keys 240885 and 240875, are not among tab42's
                ' paired columns.
                tab42.NeueSpalten.Add(ResourceStrings.LookupString(240885))
                tab42.NeueSpalten.Add(ResourceStrings.LookupString(240875))

                tab42.BulkCopy = True

                ' Six same-name pairs. Key 52189 is shared with tab45 and tab46. It is added right
                ' after tab42, followed by tab46, tab44 and tab45.
                Dim tab43 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(213376), False)

                tab43.SpalteZuordnen(ResourceStrings.LookupString(52189), ResourceStrings.LookupString(52189), False)
                tab43.SpalteZuordnen(ResourceStrings.LookupString(114739), ResourceStrings.LookupString(114739), False)
                tab43.SpalteZuordnen(ResourceStrings.LookupString(80282), ResourceStrings.LookupString(80282), False)
                tab43.SpalteZuordnen(ResourceStrings.LookupString(59683), ResourceStrings.LookupString(59683), False)
                tab43.SpalteZuordnen(ResourceStrings.LookupString(166185), ResourceStrings.LookupString(166185), False)
                tab43.SpalteZuordnen(ResourceStrings.LookupString(575521), ResourceStrings.LookupString(575521), False)
                tab43.BulkCopy = True

                ' Four same-name pairs, and like tab40 no BulkCopy assignment follows. It is added
                ' between tab46 and tab45.
                Dim tab44 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(575506), False)
                tab44.SpalteZuordnen(ResourceStrings.LookupString(575513), ResourceStrings.LookupString(575513), False)

                tab44.SpalteZuordnen(ResourceStrings.LookupString(575501), ResourceStrings.LookupString(575501), False)
                tab44.SpalteZuordnen(ResourceStrings.LookupString(575615), ResourceStrings.LookupString(575615), False)
                tab44.SpalteZuordnen(ResourceStrings.LookupString(575585), ResourceStrings.LookupString(575585), False)

                ' Four pairs. Key 1777 is shared with tab34, tab42, tab50 and tab51, and 52189
                ' with tab43 and tab46.
                Dim tab45 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(573586), False)
                tab45.SpalteZuordnen(ResourceStrings.LookupString(575573), ResourceStrings.LookupString(575573), False)
                tab45.SpalteZuordnen(ResourceStrings.LookupString(1777), ResourceStrings.LookupString(1777), False)
                tab45.SpalteZuordnen(ResourceStrings.LookupString(52189), ResourceStrings.LookupString(52189), False)
                tab45.SpalteZuordnen(ResourceStrings.LookupString(575579), ResourceStrings.LookupString(575579), False)
                tab45.BulkCopy = True

                ' Four pairs. Key 241406 is shared with tab41 and tab42, and 52189 with tab43 and
                ' tab45.
                Dim tab46 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(573683), False)
                tab46.SpalteZuordnen(ResourceStrings.LookupString(575555), ResourceStrings.LookupString(575555), False)
                tab46.SpalteZuordnen(ResourceStrings.LookupString(241406), ResourceStrings.LookupString(241406), False)
                tab46.SpalteZuordnen(ResourceStrings.LookupString(52189), ResourceStrings.LookupString(52189), False)
                tab46.SpalteZuordnen(ResourceStrings.LookupString(34775), ResourceStrings.LookupString(34775), False)
                tab46.BulkCopy = True

                ' Seven same-name pairs. Key 49221 is shared with tab48, tab49 and tab50. It is
                ' added after tab49 and before tab48.
                Dim tab47 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(152346), False)
                tab47.SpalteZuordnen(ResourceStrings.LookupString(1092), ResourceStrings.LookupString(1092), False)
                tab47.SpalteZuordnen(ResourceStrings.LookupString(49221), ResourceStrings.LookupString(49221), False)
                tab47.SpalteZuordnen(ResourceStrings.LookupString(77992), ResourceStrings.LookupString(77992), False)
                tab47.SpalteZuordnen(ResourceStrings.LookupString(79364), ResourceStrings.LookupString(79364), False)
                tab47.SpalteZuordnen(ResourceStrings.LookupString(79443), ResourceStrings.LookupString(79443), False)
                tab47.SpalteZuordnen(ResourceStrings.LookupString(79486), ResourceStrings.LookupString(79486), False)
                tab47.SpalteZuordnen(ResourceStrings.LookupString(152433), ResourceStrings.LookupString(152433), False)
                tab47.BulkCopy = True

                ' Five pairs. Key 49221 is shared with tab47, tab49 and tab50, and the other keys
                ' are specific to this mapping.
                Dim tab48 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(152416), False)
                tab48.SpalteZuordnen(ResourceStrings.LookupString(151775), ResourceStrings.LookupString(151775), False)
                tab48.SpalteZuordnen(ResourceStrings.LookupString(49221), ResourceStrings.LookupString(49221), False)

                tab48.SpalteZuordnen(ResourceStrings.LookupString(151745), ResourceStrings.LookupString(151745), False)
                tab48.SpalteZuordnen(ResourceStrings.LookupString(151600), ResourceStrings.LookupString(151600), False)
                tab48.SpalteZuordnen(ResourceStrings.LookupString(151589), ResourceStrings.LookupString(151589), False)
                tab48.BulkCopy = True

                ' Nine same-name pairs plus one NeueSpalten entry. Key 49221 ties it to tab47,
                ' tab48 and tab50, and it is added second, right after tab51.
                Dim tab49 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(80345), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(49221), ResourceStrings.LookupString(49221), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(77981), ResourceStrings.LookupString(77981), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(268272), ResourceStrings.LookupString(268272), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(151831), ResourceStrings.LookupString(151831), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(151808), ResourceStrings.LookupString(151808), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(151923), ResourceStrings.LookupString(151923), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(151869), ResourceStrings.LookupString(151869), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(151843), ResourceStrings.LookupString(151843), False)
                tab49.SpalteZuordnen(ResourceStrings.LookupString(49446), ResourceStrings.LookupString(49446), False)
                ' This is the same extra name, key 268270, that stp adds. Both mappings therefore
                ' list the same name in NeueSpalten.
                tab49.NeueSpalten.Add(ResourceStrings.LookupString(268270))
                tab49.BulkCopy = True

                ' Four pairs. Key 1777 is shared with tab34, tab42, tab45 and tab51, and 49221
                ' with tab47–tab49. It is added after tab48 and before tab41.
                Dim tab50 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(321403), False)

                'geändert 27.6
                tab50.SpalteZuordnen(ResourceStrings.LookupString(321380), ResourceStrings.LookupString(321380), False)
                tab50.SpalteZuordnen(ResourceStrings.LookupString(1777), ResourceStrings.LookupString(1777), False)
                tab50.SpalteZuordnen(ResourceStrings.LookupString(49221), ResourceStrings.LookupString(49221), False)
                tab50.SpalteZuordnen(ResourceStrings.LookupString(574242), ResourceStrings.LookupString(574242), False)
                tab50.BulkCopy = True

                ' Eight same-name pairs. It is the first mapping added after tab20, ahead of every
                ' mapping from tab41 onward.
                Dim tab51 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(81541), False)

                tab51.SpalteZuordnen(ResourceStrings.LookupString(1777), ResourceStrings.LookupString(1777), False)
                tab51.SpalteZuordnen(ResourceStrings.LookupString(1786), ResourceStrings.LookupString(1786), False)
                tab51.SpalteZuordnen(ResourceStrings.LookupString(1695), ResourceStrings.LookupString(1695), False)
                tab51.SpalteZuordnen(ResourceStrings.LookupString(1783), ResourceStrings.LookupString(1783), False)
                tab51.SpalteZuordnen(ResourceStrings.LookupString(1760), ResourceStrings.LookupString(1760), False)
                tab51.SpalteZuordnen(ResourceStrings.LookupString(1669), ResourceStrings.LookupString(1669), False)
                tab51.SpalteZuordnen(ResourceStrings.LookupString(1747), ResourceStrings.LookupString(1747), False)
                tab51.SpalteZuordnen(ResourceStrings.LookupString(1756), ResourceStrings.LookupString(1756), False)
                tab51.BulkCopy = True

                'geändert 27.6
                Dim tab52 As New Basisklassen.TabellenMapping(ResourceStrings.LookupString(575563), False)
                ' tab52 has no column pairs, like tabSet, and is the last mapping this function
                ' adds.
                tab52.BulkCopy = True

                ' Tabellen hinzufügen
                LegacyData.TabelleHinzufügen(tabOut)
                ' The order of these calls differs from construction order throughout: tabOut,
                ' tabIn and tabSet come first, then tab13 and tab01. This sequence, not the order
                ' of the Dim statements, is what LegacyData receives, and each of the 59 mappings
                ' built above is added exactly once.
                LegacyData.TabelleHinzufügen(tabIn)
                LegacyData.TabelleHinzufügen(tabSet)
                LegacyData.TabelleHinzufügen(tab13)
                LegacyData.TabelleHinzufügen(tab01)
                LegacyData.TabelleHinzufügen(tab12)
                LegacyData.TabelleHinzufügen(tab02)
                LegacyData.TabelleHinzufügen(tab11)
                LegacyData.TabelleHinzufügen(tab10)
                LegacyData.TabelleHinzufügen(tab09)
                LegacyData.TabelleHinzufügen(tab07)
                LegacyData.TabelleHinzufügen(tab08)
                LegacyData.TabelleHinzufügen(tab06)
                LegacyData.TabelleHinzufügen(tab05)
                LegacyData.TabelleHinzufügen(tab03)
                LegacyData.TabelleHinzufügen(tab04)
                ' tab30 is added here, between tab04 and tab15, although it is built after tab15,
                ' tab14, tab29 and tab28.
                LegacyData.TabelleHinzufügen(tab30)
                LegacyData.TabelleHinzufügen(tab15)
                LegacyData.TabelleHinzufügen(tab14)
                LegacyData.TabelleHinzufügen(tab29)
                LegacyData.TabelleHinzufügen(tab28)
                LegacyData.TabelleHinzufügen(tab24)
                LegacyData.TabelleHinzufügen(tab25)
                LegacyData.TabelleHinzufügen(tab26)
                LegacyData.TabelleHinzufügen(tab27)
                LegacyData.TabelleHinzufügen(tab23)
                LegacyData.TabelleHinzufügen(tab22)
                LegacyData.TabelleHinzufügen(tab16)
                LegacyData.TabelleHinzufügen(tab21)
                LegacyData.TabelleHinzufügen(tab17)
                LegacyData.TabelleHinzufügen(tab18)
                LegacyData.TabelleHinzufügen(tab19)
                LegacyData.TabelleHinzufügen(tab20)

                ' From here on come the mappings built after tab30, again in their own order:
                ' tab51, tab49, tab47, tab48, tab50, then tab41 to tab46.
                LegacyData.TabelleHinzufügen(tab51)
                LegacyData.TabelleHinzufügen(tab49)
                LegacyData.TabelleHinzufügen(tab47)
                LegacyData.TabelleHinzufügen(tab48)

                LegacyData.TabelleHinzufügen(tab50)

                LegacyData.TabelleHinzufügen(tab41)
                LegacyData.TabelleHinzufügen(tab42)
                LegacyData.TabelleHinzufügen(tab43)

                LegacyData.TabelleHinzufügen(tab46)

                LegacyData.TabelleHinzufügen(tab44)
                LegacyData.TabelleHinzufügen(tab45)

                ' tab33 and tab34 are added before tab31 and tab32, although they are built after
                ' them.
                LegacyData.TabelleHinzufügen(tab33)
                LegacyData.TabelleHinzufügen(tab34)

                LegacyData.TabelleHinzufügen(tab31)

                LegacyData.TabelleHinzufügen(tab32)

                ' str, detstpt and stp are added in the reverse of their construction order.
                LegacyData.TabelleHinzufügen(str)
                LegacyData.TabelleHinzufügen(detstpt)
                LegacyData.TabelleHinzufügen(stp)

                LegacyData.TabelleHinzufügen(tabBestimmung)
                LegacyData.TabelleHinzufügen(tab35)
                LegacyData.TabelleHinzufügen(tab36)
                LegacyData.TabelleHinzufügen(tab37)
                LegacyData.TabelleHinzufügen(tab38)
                LegacyData.TabelleHinzufügen(tab39)
                ' tab40 is added even though its BulkCopy is never assigned.
                LegacyData.TabelleHinzufügen(tab40)

                ' tab52 is the final local mapping. The mappings added by Datenimport come after
                ' it.
                LegacyData.TabelleHinzufügen(tab52)
                ' Datenimport adds its own mappings to the same LegacyData object once every local
                ' mapping is in place. LegacyData thus receives both sets before the import runs.
                Datenimport.TabellenMappingsHinzufügen(LegacyData)

                ' One call checks the columns and runs the import over every registered mapping.
                ' Its Boolean result decides whether any of the follow-up steps below run.
                dg = LegacyData.SpaltenPrüfenUndImportDurchführen(True)

                ' Zusätzliche Arbeiten ausführen
                If dg = True Then
                    ' This step runs only after a successful copy and overwrites dg, so a False
                    ' here skips every later step.
                    dg = Datenimport.ZusätzlicheArbeitenDurchführen()
                    Dim dgNeu As Date

                    dgNeu = Date.Now
                    Dim dgAlt As Date = Date.Now

                    If dg = True Then
                        ' StoreImageBlob works on the source's open connection, so it must run
                        ' before the source is disconnected further down. Each following call in
                        ' this block runs only if the previous one returned True.
                        dg = StoreImageBlob(LegacyData.QuellDatenbank.Connection)
                        ' UpgradeDatabase receives the source path and password exactly as they
                        ' were passed to this function.
                        If dg = True Then dg = UpgradeDatabase(Quelle, QuellPasswort)
                        ' SyncRecordNames gets the source database object, which is still
                        ' connected at this point.
                        If dg = True Then dg = SyncRecordNames(LegacyData.QuellDatenbank)
                        If dg = True Then
                            ' The SQL statement runs on the connection from
                            ' Basisklassen.Globales.Datenbank, not on the source connection used
                            ' just above. Its text comes from a lookup, and its Boolean result
                            ' continues the chain.
                            Dim verbindung As DbConnection = Basisklassen.Globales.Datenbank.Connection
                            dg = DatabaseGateway.pfcSqlCmd(verbindung, ResourceStrings.LookupString(575933))
                        End If
                    End If

                    ' dg stays False once any earlier step fails. So UpdateRecordStates,
                    ' CheckAndRepairRecords and SyncLinkedRecords run only when every step before
                    ' them succeeded, even though they sit outside the inner If.
                    If dg = True Then dg = UpdateRecordStates(LegacyData.QuellDatenbank)

                    ' CheckAndRepairRecords takes no arguments, unlike the steps around it, which
                    ' all receive the source database object.
                    If dg = True Then dg = CheckAndRepairRecords()

                    ' SyncLinkedRecords is the last step in the chain. Its result is the
                    ' function's result unless an exception occurs later.
                    If dg = True Then dg = SyncLinkedRecords(LegacyData.QuellDatenbank)

                End If

                ' Datenbanken trennen
                LegacyData.QuellDatenbank.Trennen()

                ' ReleaseObjectPool lets the OLE DB provider free its pooled resources once the
                ' last connection using them is released. Calling it right after Trennen includes
                ' the connection just closed.
                OleDbConnection.ReleaseObjectPool()

                ' The forced collection makes objects that are no longer referenced eligible for
                ' finalization now, rather than at some later collection, before the connection
                ' state is checked again.
                GC.Collect()

                ' DoEvents processes pending window messages, so the interface stays responsive
                ' between the disconnect and the final state check.
                System.Windows.Forms.Application.DoEvents()

                ' If the source still reports itself connected after Trennen, DatenbankenTrennen
                ' makes a second attempt. This check runs on both the success and the failure
                ' path.
                If LegacyData.QuellDatenbank.IstVerbunden = True Then
                    LegacyData.DatenbankenTrennen()
                End If
                ' zrEnde is read after both disconnect attempts, so it reflects the time after the
                ' source has been released.
                Dim zrEnde As Date = Date.Now
                ' Abschlussmeldung
                If dg = True Then
                    ' ZusätzlicheArbeitenAbschließen is reached only when every step succeeded, so
                    ' the dg it receives is always True here.
                    LegacyData.ZusätzlicheArbeitenAbschließen(dg, True)
                End If

                ' The empty Then branch means the message box appears only on failure. A success
                ' shows nothing here beyond what ZusätzlicheArbeitenAbschließen does.
                If dg = True Then
                Else
                    ' Reached for any False result after the source opened, whether the copy or a
                    ' follow-up step failed. The message does not say which step stopped the
                    ' chain.
                    MsgBox(ResourceStrings.LookupString(575985), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, ResourceStrings.LookupString(575773))
                End If

            End If

        Catch ex As Exception
            ' jvErr receives the exception together with a looked-up text. Afterwards dg is forced
            ' to False, so the caller sees a failed import even if the copy had already succeeded.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            dg = False
        Finally
            ' CurrentDataset is cleared on every exit path, so it exists only while this function
            ' runs and is Nothing once it returns.
            CurrentDataset = Nothing
            ' A source that is still connected here (after an exception) is disconnected and its
            ' pooled provider resources are released.
            If LegacyData IsNot Nothing AndAlso LegacyData.QuellDatenbank IsNot Nothing AndAlso LegacyData.QuellDatenbank.IstVerbunden = True Then
                LegacyData.QuellDatenbank.Trennen()
                OleDbConnection.ReleaseObjectPool()
            End If
        End Try

        ' dg is the single result: True only if the source opened, the copy succeeded and every
        ' follow-up step returned True with no exception.
        Return dg
    End Function

End Module
