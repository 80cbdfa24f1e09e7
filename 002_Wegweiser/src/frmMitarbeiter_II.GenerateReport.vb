' Collects the values for a report of the current record when QuestionnaireButton is clicked, and
' hands them to clsBerichteKreieren.SchreibeBericht. The handler first makes sure the record has
' been saved, then walks the entries from LoadEntries and stores each one under keys in a
' Hashtable, taking most values straight from the form's text boxes, combo box, radio buttons and
' check boxes. Seven list sections share seven numbered question slots: active sections take slots
' from the front and inactive ones from the back, and CreateIndexedTable is called for each with
' the slot number held in _intValue13. Topic columns of a per-record query become two 16-column
' picture tables, and the form's grids are copied row by row into the section tables. Everything
' is then packed into one DataSet, and any exception along the way goes to clsJvErr.jvErr.
Imports C1.Win.C1FlexGrid
Imports Gefährdungsbeurteilungen.clsDifString
Imports Gefährdungsbeurteilungen.clsWordSerienBrief

Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on each click of QuestionnaireButton. An unsaved record (ObjID Is Nothing) must be
    ''' saved first: the user is asked, and a No answer or a SaveEntry that returns False ends the
    ''' handler before anything is built.
    ''' </summary>
    Private Sub GenerateReport(sender As Object, e As EventArgs) Handles QuestionnaireButton.Click     ' Fragebogen erzeugen
        If ObjID Is Nothing Then          ' Datensatz ist noch nicht gespeichert
            Dim answer As MsgBoxResult = MsgBox(ResourceStrings.LookupString(341924), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
            If answer = MsgBoxResult.No Then Exit Sub
            If SaveEntry() = False Then Exit Sub
        End If

        ' Everything below runs inside one Try. A failed lookup, parse or conversion, or a
        ' duplicate Hashtable key, stops the whole build and goes to the Catch at the end. Because
        ' SchreibeBericht is the last statement, no report is written in that case.
        Try
            ' debugMode is set to False here. When it is True, each checkpoint below shows a
            ' message box with the running debugStep number, which shows how far the build got.
            Dim debugMode As Boolean = False
            Dim debugStep As Integer = 1

            If debugMode = True Then
                MsgBox(ResourceStrings.LookupString(341954) & debugStep & ResourceStrings.LookupString(22237))
                debugStep += 1
            End If

            ' Dictionary für den Fragebogen
            ' Spalte 1 = Suchbegriff oder Befehl
            ' Spalte 2 = Benutzereingabe oder Textbaustein

            Dim fields As New Hashtable

            ' Holds one slot per topic picture column, indices 0 to 31. A value of 0 means no
            ' mark, and 1 and 2 select one of two pictures. The array is reused for every record
            ' row in the loop further down.
            Dim columnResults(32) As Integer          ' Ergebnis je Thema
            ' Holds the topic IDs that are true in any row of the per-record topic query. No ID is
            ' stored twice, and the order follows the columns of that query.
            Dim selectedTopics As New List(Of Integer)

            Dim remarkData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim remark As String = "" ' Kommentar

            ' Only the first row's value is used. With no row the remark stays an empty string,
            ' which also skips the remark check below.
            remarkData.HoleDaten(ResourceStrings.LookupString(341962) & ObjID, True, False)
            If remarkData.Tabelle.Rows.Count > 0 Then remark = remarkData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(341142)).ToString

            Dim imagePath As String = System.Windows.Forms.Application.StartupPath & AppGlobals.PictureFolder

            ' Seven question slots are shared by seven list sections. Active sections are numbered
            ' upward from nextQuestion and inactive ones downward from lastQuestion, so the active
            ' ones come first. Example: with three active sections they get 1, 2 and 3, and the
            ' four inactive ones get 7, 6, 5 and 4 in the order they are met.
            Dim nextQuestion As Integer = 1 ' nächste freie Frage von vorne
            Dim lastQuestion As Integer = 7 ' nächste freie Frage von hinten
            ' Counts the active entries among the single-value cases of the loop. It is written to
            ' the field table once the loop ends.
            Dim yesCount As Integer = 0

            ' Receives the names chosen in five check boxes for the off-the-job section. Their
            ' count also feeds a remaining-places field after the loop.
            Dim offJobNames As New List(Of String) ' Hier kommen die Zusatznamen rein.

            ' These seven section tables start as Nothing and are passed to CreateIndexedTable
            ' when their section entry is met. The fill blocks further down test each one for
            ' Nothing and skip a section whose table is still Nothing.
            Dim qualificationTable As DataTable = Nothing
            Dim detailTable As DataTable = Nothing
            Dim trainingTable As DataTable = Nothing
            Dim rosterTable As DataTable = Nothing
            Dim summaryTable As DataTable = Nothing
            Dim archiveTable As DataTable = Nothing
            Dim historyTable As DataTable = Nothing

            ' Keyed by position. The loop below reads keys 1 to Count, so LoadEntries must fill
            ' consecutive keys starting at 1, otherwise the lookup throws KeyNotFoundException.
            Dim entries As New Dictionary(Of Integer, ReportItem) ' Suchbegriff, Originalbegriff, Antwort.

            ' A non-empty remark that fails clsBerichteKreieren.isBtmpRsoltnInt only produces a
            ' warning. The build continues, and the remark is still written to the fields later.
            If remark <> "" AndAlso clsBerichteKreieren.isBtmpRsoltnInt(remark) = False Then MsgBox(ResourceStrings.LookupString(341150), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))

            ' Trainings
            If debugMode = True Then
                MsgBox(ResourceStrings.LookupString(340995) & debugStep & ResourceStrings.LookupString(22237))
                debugStep += 1
            End If
            ' LoadEntries fills the dictionary passed in. Everything in the loop below depends on
            ' the FilterText, Titel and IsActive values it provides.
            LoadEntries(entries)

            ' Auswertung
            Dim code As String

            Dim entryCount As Integer = entries.Count
            Dim entryIndex As Integer

            ' Each entry's FilterText is compared with lookup strings. The first matching Case
            ' runs, and an entry whose code matches none adds nothing to the field table.
            For entryIndex = 1 To entryCount
                code = entries(entryIndex).FilterText

                Select Case code
                    Case ResourceStrings.LookupString(341004)
                        ' This is the typical single-value case. Title, form value and active flag
                        ' go under three prefixes followed by the entry index, so index 3 gives
                        ' three keys ending in 3. Hashtable.Add throws ArgumentException on an
                        ' existing key, and the index suffix is what keeps repeated codes from
                        ' colliding.
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, FirstTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1                            ' Anzahl der Ja-Antworten
                    Case ResourceStrings.LookupString(341105)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, SecondTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(34756)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, SixthTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(34621)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, FifthTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(34615)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, FourthTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(341095)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, ThirdTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(341099)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        ' The date controls contribute the text shown in their Datum part, not a
                        ' converted date.
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, FirstDatum.Datum.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(347999)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        ' Maps the combo box text to one of four values. Empty text gives one
                        ' placeholder, and three specific texts each give their own lookup string.
                        ' Any other text adds no value key for this index, so only the title and
                        ' active flag exist for it.
                        If ItemComboBox.Text.Length = 0 Then fields.Add(ResourceStrings.LookupString(341468) & entryIndex, ResourceStrings.LookupString(29325)) Else If String.Equals(ItemComboBox.Text, ResourceStrings.LookupString(108893)) Then fields.Add(ResourceStrings.LookupString(341468) & entryIndex, ResourceStrings.LookupString(341302)) Else If String.Equals(ItemComboBox.Text, ResourceStrings.LookupString(347764)) Then fields.Add(ResourceStrings.LookupString(341468) & entryIndex, ResourceStrings.LookupString(341307)) Else If String.Equals(ItemComboBox.Text, ResourceStrings.LookupString(29327)) Then fields.Add(ResourceStrings.LookupString(341468) & entryIndex, ResourceStrings.LookupString(341281))
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1

                    ' Unlike the other single-value cases, this one does not add to yesCount even
                    ' when the entry is active.
                    Case ResourceStrings.LookupString(341072)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, TenthTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                    Case ResourceStrings.LookupString(273676)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, SeventhTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(273692)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, MainTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(341062)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, SecondDatum.Datum.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(49623)
                        ' The date is written only when the entry is active; otherwise the value
                        ' is an empty string. These two keys have no index suffix, so a second
                        ' entry with this code would make Add throw.
                        If entries(entryIndex).IsActive = True Then fields.Add(ResourceStrings.LookupString(341289), DatumControl.Datum.Value.ToShortDateString) Else fields.Add(ResourceStrings.LookupString(341289), (""))
                        fields.Add(ResourceStrings.LookupString(341275), entries(entryIndex).IsActive)
                    Case ResourceStrings.LookupString(12469)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, EighthTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(341067)
                        ' Here the title is a fixed lookup string rather than the entry's Titel.
                        ' The text box value also has one lookup substring replaced by another
                        ' before it is stored.
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, (ResourceStrings.LookupString(13638)))
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, KeyNavigationTextBox.Text.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598)))
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    Case ResourceStrings.LookupString(49628)
                        ' The radio buttons are tested in the order third, second, first, and the
                        ' first checked one decides title and value. If none is checked, only the
                        ' active-flag key is added for this index. The first option stores the
                        ' short date followed by BuildLocationText().
                        If ThirdOptionRadioButton.Checked = True Then
                            fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                            fields.Add(ResourceStrings.LookupString(341468) & entryIndex, ResourceStrings.LookupString(101314))
                        ElseIf SecondOptionRadioButton.Checked = True Then
                            fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                            fields.Add(ResourceStrings.LookupString(341468) & entryIndex, ResourceStrings.LookupString(101324))
                        ElseIf FirstOptionRadioButton.Checked = True Then
                            fields.Add(ResourceStrings.LookupString(341462) & entryIndex, ResourceStrings.LookupString(341258))
                            fields.Add(ResourceStrings.LookupString(341468) & entryIndex, DatumControl.Datum.Value.ToShortDateString & BuildLocationText())
                        End If
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1

                    Case ResourceStrings.LookupString(341439)
                        fields.Add(ResourceStrings.LookupString(341462) & entryIndex, entries(entryIndex).Titel)
                        fields.Add(ResourceStrings.LookupString(341468) & entryIndex, NinthTextBox.Text)
                        fields.Add(ResourceStrings.LookupString(341441) & entryIndex, entries(entryIndex).IsActive)
                        If entries(entryIndex).IsActive = True Then yesCount += 1
                    ' First of the seven list sections that share the question slots. An active
                    ' section writes five keys built as prefix, slot number and suffix, then moves
                    ' nextQuestion up by one. An inactive section writes no keys here; it takes
                    ' its slot from the back and moves lastQuestion down. The blank fill after the
                    ' loop covers every slot from nextQuestion to 7.
                    Case ResourceStrings.LookupString(341432)
                        If entries(entryIndex).IsActive = True Then
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341368), entries(entryIndex).Titel)           ' Suchbegriff
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341358), "")
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341332), ResourceStrings.LookupString(341338))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341326), ResourceStrings.LookupString(14151))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(32980), entries(entryIndex).IsActive)
                            ' The slot number is stored in the form field _intValue13 before
                            ' CreateIndexedTable is called, and nextQuestion is advanced only
                            ' afterwards. This way the field and the keys above carry the same
                            ' number.
                            _intValue13 = nextQuestion
                            CreateIndexedTable(qualificationTable)
                            nextQuestion = nextQuestion + 1
                        Else
                            ' The inactive branch copies lastQuestion into _intValue13 first and
                            ' only then decrements it, so the first inactive section gets 7, the
                            ' next one 6, and so on.
                            _intValue13 = lastQuestion
                            lastQuestion = lastQuestion - 1
                            CreateIndexedTable(qualificationTable)
                        End If
                    ' Same slot scheme as the previous section, writing the identical key texts
                    ' and using detailTable.
                    Case ResourceStrings.LookupString(49603)
                        If entries(entryIndex).IsActive = True Then
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341368), entries(entryIndex).Titel)           ' Suchbegriff
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341358), "")
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341332), ResourceStrings.LookupString(341338))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341326), ResourceStrings.LookupString(14151))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(32980), entries(entryIndex).IsActive)
                            _intValue13 = nextQuestion
                            CreateIndexedTable(detailTable)
                            nextQuestion = nextQuestion + 1
                        Else
                            _intValue13 = lastQuestion
                            lastQuestion = lastQuestion - 1
                            CreateIndexedTable(detailTable)
                        End If
                    ' Same slot scheme with summaryTable. Here the active branch fills the second
                    ' key with a lookup string instead of an empty one and uses different texts
                    ' for the next two keys.
                    Case ResourceStrings.LookupString(341423)
                        If entries(entryIndex).IsActive = True Then
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341368), entries(entryIndex).Titel)           ' Suchbegriff
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341358), ResourceStrings.LookupString(46883))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341332), ResourceStrings.LookupString(16143))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341326), ResourceStrings.LookupString(150109))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(32980), entries(entryIndex).IsActive)
                            _intValue13 = nextQuestion
                            CreateIndexedTable(summaryTable)
                            nextQuestion = nextQuestion + 1
                        Else
                            _intValue13 = lastQuestion
                            lastQuestion = lastQuestion - 1
                            CreateIndexedTable(summaryTable)
                        End If
                    ' Same slot scheme with rosterTable, with its own texts for the third and
                    ' fourth keys.
                    Case ResourceStrings.LookupString(341380)
                        If entries(entryIndex).IsActive = True Then
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341368), entries(entryIndex).Titel)           ' Suchbegriff
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341358), "")
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341332), ResourceStrings.LookupString(342708))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341326), ResourceStrings.LookupString(342695))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(32980), entries(entryIndex).IsActive)
                            _intValue13 = nextQuestion
                            CreateIndexedTable(rosterTable)
                            nextQuestion = nextQuestion + 1
                        Else
                            _intValue13 = lastQuestion
                            lastQuestion = lastQuestion - 1
                            CreateIndexedTable(rosterTable)
                        End If
                    ' Same slot scheme with archiveTable.
                    Case ResourceStrings.LookupString(341492)
                        If entries(entryIndex).IsActive = True Then
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341368), entries(entryIndex).Titel)           ' Suchbegriff
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341358), "")
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341332), ResourceStrings.LookupString(34072))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341326), ResourceStrings.LookupString(349915))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(32980), entries(entryIndex).IsActive)
                            _intValue13 = nextQuestion
                            CreateIndexedTable(archiveTable)
                            nextQuestion = nextQuestion + 1
                        Else
                            _intValue13 = lastQuestion
                            lastQuestion = lastQuestion - 1
                            CreateIndexedTable(archiveTable)
                        End If
                    ' Same slot scheme with historyTable. Its third key is left empty.
                    Case ResourceStrings.LookupString(341496)
                        If entries(entryIndex).IsActive = True Then
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341368), entries(entryIndex).Titel)           ' Suchbegriff
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341358), "")
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341332), "")
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341326), ResourceStrings.LookupString(349915))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(32980), entries(entryIndex).IsActive)
                            _intValue13 = nextQuestion
                            CreateIndexedTable(historyTable)
                            nextQuestion = nextQuestion + 1
                        Else
                            _intValue13 = lastQuestion
                            lastQuestion = lastQuestion - 1
                            CreateIndexedTable(historyTable)
                        End If
                    ' Same slot scheme with trainingTable, using the same texts as the roster
                    ' section.
                    Case ResourceStrings.LookupString(341484)
                        If entries(entryIndex).IsActive = True Then
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341368), entries(entryIndex).Titel)           ' Suchbegriff
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341358), "")
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341332), ResourceStrings.LookupString(342708))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(341326), ResourceStrings.LookupString(342695))
                            fields.Add(ResourceStrings.LookupString(152891) & nextQuestion & ResourceStrings.LookupString(32980), entries(entryIndex).IsActive)
                            _intValue13 = nextQuestion
                            CreateIndexedTable(trainingTable)
                            nextQuestion = nextQuestion + 1
                        Else
                            _intValue13 = lastQuestion
                            lastQuestion = lastQuestion - 1
                            CreateIndexedTable(trainingTable)
                        End If
                    Case ResourceStrings.LookupString(341613)
                        ' These are single keys without an index suffix, so a second entry with
                        ' this code would make Add throw.
                        fields.Add(ResourceStrings.LookupString(342702), entries(entryIndex).IsActive)
                        fields.Add(ResourceStrings.LookupString(16294), ResourceStrings.LookupString(153028))
                    Case ResourceStrings.LookupString(341584)                  ' Bemerkung
                        ' The remark read at the start is written only here. If no entry carries
                        ' this code, the remark never reaches the field table.
                        fields.Add(ResourceStrings.LookupString(32817), remark)
                        fields.Add(ResourceStrings.LookupString(342686), entries(entryIndex).IsActive)

                    Case ResourceStrings.LookupString(341593)                  ' Trainings off the Job
                        ' Both branches write exactly five numbered keys. Checked names come
                        ' first, in the fixed order second, first, third, fourth and fifth check
                        ' box, followed by blanks. Example: with FirstCheckBox and FourthCheckBox
                        ' checked, slot 1 gets FirstCheckBox's name, slot 2 gets FourthCheckBox's
                        ' name, and slots 3 to 5 are empty.
                        If entries(entryIndex).IsActive Then
                            If SecondCheckBox.Checked = True Then offJobNames.Add(ResourceStrings.LookupString(342656))
                            If FirstCheckBox.Checked = True Then offJobNames.Add(ResourceStrings.LookupString(153028))
                            If ThirdCheckBox.Checked = True Then offJobNames.Add(ResourceStrings.LookupString(342759))
                            If FourthCheckBox.Checked = True Then offJobNames.Add(ResourceStrings.LookupString(342762))
                            If FifthCheckBox.Checked = True Then offJobNames.Add(ResourceStrings.LookupString(342746))

                            For slot = 1 To offJobNames.Count
                                fields.Add(ResourceStrings.LookupString(342734) & slot, offJobNames(slot - 1))
                            Next

                            For slot = offJobNames.Count + 1 To 5
                                fields.Add(ResourceStrings.LookupString(342734) & slot, "")
                            Next
                        Else
                            ' An inactive entry still writes five blank keys, so every place
                            ' exists in the field table.
                            For slot = 1 To 5
                                fields.Add(ResourceStrings.LookupString(342734) & slot, "")
                            Next
                        End If
                    Case ResourceStrings.LookupString(341577)                  ' Fragebogen Bemerkung
                        ' Uses the entry's own FilterText as the key, and FilterText plus a suffix
                        ' for the active flag, so these keys follow whatever code LoadEntries
                        ' returned.
                        fields.Add(entries(entryIndex).FilterText, entries(entryIndex).Titel)
                        fields.Add(entries(entryIndex).FilterText & ResourceStrings.LookupString(32980), entries(entryIndex).IsActive)

                End Select
            Next


            ' nochmal die restlichen Formularplätze ins Dictionary packen
            If debugMode = True Then
                MsgBox(ResourceStrings.LookupString(340995) & debugStep & ResourceStrings.LookupString(22237))
                debugStep += 1
            End If

            ' Fills the question slots not taken by active sections, from nextQuestion up to 7,
            ' with blank texts and a fixed placeholder in the active-flag key. Example: with three
            ' active sections this writes slots 4 to 7, which are exactly the ones the inactive
            ' sections reserved without writing keys. If all seven sections are active, the loop
            ' does not run.
            For slot = nextQuestion To 7
                fields.Add(ResourceStrings.LookupString(152891) & slot & ResourceStrings.LookupString(341368), "")           ' Suchbegriff
                fields.Add(ResourceStrings.LookupString(152891) & slot & ResourceStrings.LookupString(341358), "")
                fields.Add(ResourceStrings.LookupString(152891) & slot & ResourceStrings.LookupString(341332), "")
                fields.Add(ResourceStrings.LookupString(152891) & slot & ResourceStrings.LookupString(341326), "")
                fields.Add(ResourceStrings.LookupString(152891) & slot & ResourceStrings.LookupString(32980), ResourceStrings.LookupString(135467))
            Next

            ' Writes the totals after the loop: yesCount, and 4 minus the number of chosen
            ' off-the-job names. Two checked boxes give 2, none gives 4, and five would give -1.
            fields.Add(ResourceStrings.LookupString(32975), yesCount)
            fields.Add(ResourceStrings.LookupString(32976), 4 - offJobNames.Count)
            fields.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(342579))
            ' The value comes from DatabaseMaintenance.ReadSettingValue.
            fields.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            ' Today's date in the short format of the current culture.
            Dim result As String = Now.ToShortDateString
            fields.Add(ResourceStrings.LookupString(16319), result) ' Datum
            Dim objectId As Integer
            ' In VB, = Nothing on a string is also true for an empty string, so both cases give -1
            ' for the topic query below. Otherwise ObjID must parse as an integer, or the Catch
            ' takes over.
            If ObjID = Nothing Then objectId = -1 Else objectId = Integer.Parse(ObjID)
            ' Joins the second and first text box values with a lookup separator string between
            ' them.
            fields.Add(ResourceStrings.LookupString(15608), SecondTextBox.Text & ResourceStrings.LookupString(29325) & FirstTextBox.Text)


            Dim topicData As New lorreVel.DBDaten(AppGlobals.FDB)

            ' Runs the topic query for this record, with objectId appended to the query text.
            topicData.HoleDaten(ResourceStrings.LookupString(342572) & objectId, True, False)

            Dim columnIndex As Integer
            Dim levelIndex As Integer
            ' Columns from index 4 on are treated as topics, and each such column's name is the
            ' topic ID. Any row with a true value in such a column marks that topic. Example: if
            ' rows hold True in columns named 12 and 7, selectedTopics becomes 12, 7 in column
            ' order. A non-numeric column name makes CInt throw.
            For Each dr As DataRow In topicData.Tabelle.Rows
                For columnIndex = 4 To topicData.Tabelle.Columns.Count - 1
                    ' DBNull cells are skipped before CBool, which would throw on them.
                    If dr(columnIndex) IsNot DBNull.Value Then
                        If CBool(dr(columnIndex)) = True Then
                            If selectedTopics.Contains(CInt(topicData.Tabelle.Columns(columnIndex).ColumnName)) = False Then selectedTopics.Add(CInt(topicData.Tabelle.Columns(columnIndex).ColumnName))
                        End If
                    End If
                Next

            Next

            If debugMode = True Then
                MsgBox(ResourceStrings.LookupString(340995) & debugStep & ResourceStrings.LookupString(22237))
                debugStep += 1
            End If

            ' More than 32 topics only triggers a warning with the count. The row loop below
            ' places only the first 32 in the picture columns.
            If selectedTopics.Count > 32 Then
                MsgBox(ResourceStrings.LookupString(342645) & selectedTopics.Count & ResourceStrings.LookupString(342639), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            End If
            Dim mainTable As New DataTable
            ' The picture marks are split across two tables: columns 1 to 16 go into mainTable and
            ' 17 to 32 into secondTable. Their layout comes from CreateMainTable and
            ' CreateSecondTable.
            CreateMainTable(mainTable)
            Dim secondTable As New DataTable
            CreateSecondTable(secondTable)

            If debugMode = True Then
                MsgBox(ResourceStrings.LookupString(340995) & debugStep & ResourceStrings.LookupString(22237))
                debugStep += 1
            End If
            Dim groupCount As Integer = 0 ' Zähler, wie viele Gruppen
            Dim topicsTable As New lorreVel.DBDaten(AppGlobals.FDB)
            ' Loads all topics in the query's own order. That order numbers the group labels here
            ' and also the picture columns in the row loop below, so label k and column k refer to
            ' the same topic.
            topicsTable.HoleDaten(ResourceStrings.LookupString(342921), True, False)
            If topicsTable.AnzahlZeilen > 0 Then
                For topicRow = 0 To topicsTable.Tabelle.Rows.Count - 1
                    If selectedTopics.Contains(CInt(topicsTable.Tabelle.Rows(topicRow).Item(ResourceStrings.LookupString(227)).ToString)) = True Then
                        ' Indexer assignment overwrites an existing key instead of throwing,
                        ' unlike Add. Only selected topics take a number, so the numbering has no
                        ' gaps: if the 2nd and 5th topic rows are selected, they become groups 1
                        ' and 2.
                        fields(ResourceStrings.LookupString(343001) & (groupCount + 1).ToString) = topicsTable.Tabelle.Rows(topicRow).Item(ResourceStrings.LookupString(14417)).ToString
                        fields(ResourceStrings.LookupString(342976) & (groupCount + 1).ToString) = topicsTable.Tabelle.Rows(topicRow).Item(ResourceStrings.LookupString(12793)).ToString

                        groupCount += 1
                    End If
                Next
            End If
            ' restliche Plätze auffüllen
            For slot = groupCount + 1 To 32
                ' Sets the remaining group places up to 32 to empty strings, so 32 pairs exist
                ' whatever the selection. With 32 or more groups this loop does not run.
                fields(ResourceStrings.LookupString(343001) & slot.ToString) = ""
                fields(ResourceStrings.LookupString(342976) & slot.ToString) = ""
            Next

            ' A record without topic rows gets flag 0 and a placeholder, and no rows are added to
            ' the two picture tables. Otherwise the flag is 1 and one row is added per topic row.
            If topicData.AnzahlZeilen = 0 Then
                fields.Add(ResourceStrings.LookupString(49495), 0)
                fields(ResourceStrings.LookupString(342839)) = ResourceStrings.LookupString(135467)
            Else
                fields.Add(ResourceStrings.LookupString(49495), 1)

                ' Adds one row to each picture table per topic row, so both tables end with the
                ' same row count and share name and picture path.
                For dataRowIndex = 0 To topicData.AnzahlZeilen - 1
                    Dim mainRow As DataRow = mainTable.NewRow
                    ' Every mark column starts with a placeholder lookup string. Only topics
                    ' marked 1 or 2 below replace it with a picture path.
                    For i = 1 To 16
                        mainRow(ResourceStrings.LookupString(7952) & i.ToString) = ResourceStrings.LookupString(29325)
                    Next
                    Dim secondRow As DataRow = secondTable.NewRow
                    For i = 17 To 32
                        secondRow(ResourceStrings.LookupString(7952) & i.ToString) = ResourceStrings.LookupString(29325)
                    Next

                    Dim row As DataRow = topicData.Tabelle.Rows(dataRowIndex)
                    ' imagePath is cleared before DatabaseMaintenance.GetNameWithOutputs, so an
                    ' empty value after the call can be recognised and replaced by a default
                    ' picture chosen from levelIndex.
                    imagePath = ""
                    Dim displayName As String = DatabaseMaintenance.GetNameWithOutputs(Integer.Parse(row.Item(ResourceStrings.LookupString(81310)).ToString), imagePath, levelIndex)
                    mainRow(ResourceStrings.LookupString(342831)) = displayName ' Bezeichnung
                    secondRow(ResourceStrings.LookupString(342831)) = displayName ' Bezeichnung

                    ' Maps the level to a default picture: 0 uses SettingsFileName, 1
                    ' LicenseFileName, 2 LogFileName, 3 ReportFileName, 4 ExportFileName, 5 and 8
                    ' TemplateFileName, and 6, 7, 9 and 10 ImportFileName from AppGlobals. Any
                    ' other level leaves only the picture folder.
                    If imagePath = "" Then
                        imagePath = System.Windows.Forms.Application.StartupPath & AppGlobals.PictureFolder
                        Select Case levelIndex
                            Case 0 : imagePath = imagePath & AppGlobals.SettingsFileName
                            Case 1 : imagePath = imagePath & AppGlobals.LicenseFileName
                            Case 2 : imagePath = imagePath & AppGlobals.LogFileName
                            Case 3 : imagePath = imagePath & AppGlobals.ReportFileName
                            Case 4 : imagePath = imagePath & AppGlobals.ExportFileName
                            Case 5, 8 : imagePath = imagePath & AppGlobals.TemplateFileName
                            Case 6, 7, 9, 10 : imagePath = imagePath & AppGlobals.ImportFileName
                        End Select
                    End If
                    mainRow(ResourceStrings.LookupString(235460)) = imagePath ' Bildpfad
                    secondRow(ResourceStrings.LookupString(235460)) = imagePath ' Bildpfad


                    ' The array is cleared for each row; otherwise marks from the previous row
                    ' would carry over to positions this row does not reach.
                    For i = 0 To 31     ' Array wird gelöscht.
                        columnResults(i) = 0
                    Next i

                    Dim position As Integer = 0
                    Dim topicId As String = ""
                    Dim columnPosition As Integer = -1

                    ' Jetzt bei allen Themen schauen, ob sie eine Übereinstimmung unter den Bereichen haben.
                    For topicIndex = 0 To topicsTable.Tabelle.Rows.Count - 1

                        ' value stays 0 for a DBNull cell, which counts as no mark.
                        Dim value As Integer = 0

                        topicId = topicsTable.Tabelle.Rows(topicIndex).Item(ResourceStrings.LookupString(227)).ToString

                        ' die Spalte des Themas suchen.
                        columnPosition = -1
                        ' Searches the topic column by name, one column at a time. columnPosition
                        ' stays -1 if the record query has no column for this topic, and such a
                        ' topic takes no position.
                        For searchIndex = 0 To topicData.Tabelle.Columns.Count - 1
                            If topicData.Tabelle.Columns(searchIndex).ColumnName = topicId Then
                                columnPosition = searchIndex
                                Exit For
                            End If
                        Next

                        ' Wert übernehmen, wenn die Position gefunden wird und die Spalte freigegeben wurde.
                        If (columnPosition > -1 And selectedTopics.Contains(CInt(topicId))) Then
                            ' Only a cell value of 1 marks the topic; any other number gives 0.
                            ' The cell text must parse as an integer, otherwise Integer.Parse
                            ' throws into the Catch.
                            If row.Item(columnPosition) IsNot DBNull.Value Then value = Integer.Parse(row.Item(columnPosition).ToString)
                            If value = 1 Then

                                Dim objectNumber As Integer = CInt(ObjID)
                                Dim topicNumber As Integer = CInt(topicId)

                                Dim inactive As Boolean = False
                                ' DatabaseMaintenance.AreAllStatusTablesValid decides between the
                                ' two marks: True stores 1 and False stores 2.
                                Dim isValid As Boolean = DatabaseMaintenance.AreAllStatusTablesValid(objectNumber, topicNumber, inactive)
                                If isValid = True Then
                                    columnResults(position) = 1
                                Else
                                    columnResults(position) = 2
                                End If
                            Else
                                columnResults(position) = 0
                            End If

                            ' position advances for every selected topic that has a column,
                            ' whether it is marked or not, so position k lines up with group label
                            ' k+1 above. Example: with selected topics A, B and C, where only B is
                            ' 1 and valid, columnResults becomes 0, 1, 0.
                            position += 1
                        End If
                        If position > 31 Then Exit For ' Da eine feste Anzahl an Stellen vorhanden ist.

                    Next

                    ' Eintrag 1 = aktiv, Eintrag 2 = inaktiv, alles andere bleibt leer.

                    For resultIndex = 0 To 15
                        ' Positions 0 to 15 go to mainTable columns 1 to 16. A 1 becomes the
                        ' picture folder plus _attestPath, a 2 becomes the folder plus
                        ' _letterPath, and a 0 keeps the placeholder.
                        If columnResults(resultIndex) = 1 Then
                            mainRow(ResourceStrings.LookupString(7952) & (resultIndex + 1).ToString) = System.Windows.Forms.Application.StartupPath & AppGlobals.PictureFolder & _attestPath

                        ElseIf columnResults(resultIndex) = 2 Then
                            mainRow(ResourceStrings.LookupString(7952) & (resultIndex + 1).ToString) = System.Windows.Forms.Application.StartupPath & AppGlobals.PictureFolder & _letterPath

                        End If
                    Next
                    ' Positions 16 to 31 go to secondTable columns 17 to 32 with the same mapping.
                    For resultIndex = 16 To 31
                        If columnResults(resultIndex) = 1 Then
                            secondRow(ResourceStrings.LookupString(7952) & (resultIndex + 1).ToString) = System.Windows.Forms.Application.StartupPath & AppGlobals.PictureFolder & _attestPath

                        ElseIf columnResults(resultIndex) = 2 Then
                            secondRow(ResourceStrings.LookupString(7952) & (resultIndex + 1).ToString) = System.Windows.Forms.Application.StartupPath & AppGlobals.PictureFolder & _letterPath
                        End If

                    Next

                    mainTable.Rows.Add(mainRow)  ' Zeile
                    secondTable.Rows.Add(secondRow)  ' Zeile
                Next
            End If
            ' Each grid's row count is written whether or not its section table exists, so the
            ' count is present even for a section whose table is still Nothing.
            fields.Add(ResourceStrings.LookupString(342810), dgvQuali.Rows.Count)

            If debugMode = True Then
                MsgBox(ResourceStrings.LookupString(340995) & debugStep & ResourceStrings.LookupString(22237))
                debugStep += 1
            End If

            ' Resets imagePath because the row loop above overwrote it with per-row picture paths,
            ' while the grid copies below need the plain folder.
            imagePath = System.Windows.Forms.Application.StartupPath & AppGlobals.PictureFolder

            ' Qualifikationen
            If qualificationTable Is Nothing = False Then
                ' Each grid row becomes one section row with name, an empty second column, start
                ' date, expiry and a picture path chosen from the row's ReportSection value. A
                ' value outside the four handled cases leaves the picture column unset.
                For rowIndex = 0 To dgvQuali.Rows.Count - 1

                    Dim newRow As DataRow = qualificationTable.NewRow
                    ' Value.ToString throws on a cell holding Nothing, which ends the build
                    ' through the Catch. A DBNull cell gives an empty string.
                    newRow(ResourceStrings.LookupString(152957)) = dgvQuali.Rows(rowIndex).Cells(ResourceStrings.LookupString(12567)).Value.ToString
                    newRow(ResourceStrings.LookupString(152926)) = ""
                    ' A DBNull start cell gives an empty string. Otherwise CDate converts the
                    ' cell, and it is written in the short date format.
                    If dgvQuali.Rows(rowIndex).Cells(ResourceStrings.LookupString(295282)).Value Is DBNull.Value = False Then newRow(ResourceStrings.LookupString(152902)) = CDate(dgvQuali.Rows(rowIndex).Cells(ResourceStrings.LookupString(295282)).Value).ToShortDateString Else newRow(ResourceStrings.LookupString(152902)) = ("") ' Beginn
                    ' An expiry cell equal to a specific lookup string is written as empty; any
                    ' other text is copied unchanged.
                    If dgvQuali.Rows(rowIndex).Cells(ResourceStrings.LookupString(152195)).Value.ToString = ResourceStrings.LookupString(79436) Then newRow(ResourceStrings.LookupString(152910)) = "" Else newRow(ResourceStrings.LookupString(152910)) = dgvQuali.Rows(rowIndex).Cells(ResourceStrings.LookupString(152195)).Value.ToString  ' Ablaufdatum
                    Select Case CType(dgvQuali.Rows(rowIndex).Cells(ResourceStrings.LookupString(152219)).Value, DatabaseMaintenance.ReportSection)
                        Case DatabaseMaintenance.ReportSection.Attest : newRow(ResourceStrings.LookupString(102165)) = imagePath & _attestPath

                        Case DatabaseMaintenance.ReportSection.Letter : newRow(ResourceStrings.LookupString(102165)) = imagePath & _letterPath

                        Case DatabaseMaintenance.ReportSection.KindTwo : newRow(ResourceStrings.LookupString(102165)) = imagePath & _pathForKindTwo

                        Case DatabaseMaintenance.ReportSection.Form : newRow(ResourceStrings.LookupString(102165)) = imagePath & _formPath

                    End Select
                    qualificationTable.Rows.Add(newRow)
                Next
            End If

            ' Copies DetailGrid into detailTable with the same pattern, using its own column names
            ' for name and start date.
            fields.Add(ResourceStrings.LookupString(342798), DetailGrid.Rows.Count)

            ' Unterweisungen
            If detailTable Is Nothing = False Then
                For rowIndex = 0 To DetailGrid.Rows.Count - 1

                    Dim newRow As DataRow = detailTable.NewRow
                    newRow(ResourceStrings.LookupString(152957)) = DetailGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(12669)).Value.ToString
                    newRow(ResourceStrings.LookupString(152926)) = ""
                    If DetailGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(81206)).Value Is DBNull.Value = False Then newRow(ResourceStrings.LookupString(152902)) = CDate(DetailGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(81206)).Value).ToShortDateString Else newRow(ResourceStrings.LookupString(152902)) = ("") ' Beginn
                    If DetailGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(152195)).Value.ToString.Equals(ResourceStrings.LookupString(79436)) Then newRow(ResourceStrings.LookupString(152910)) = "" Else newRow(ResourceStrings.LookupString(152910)) = DetailGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(152195)).Value.ToString  ' Ablaufdatum

                    Select Case CType(DetailGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(152219)).Value, DatabaseMaintenance.ReportSection)
                        Case DatabaseMaintenance.ReportSection.Attest : newRow(ResourceStrings.LookupString(102165)) = imagePath & _attestPath
                        Case DatabaseMaintenance.ReportSection.Letter : newRow(ResourceStrings.LookupString(102165)) = imagePath & _letterPath
                        Case DatabaseMaintenance.ReportSection.KindTwo : newRow(ResourceStrings.LookupString(102165)) = imagePath & _pathForKindTwo
                        Case DatabaseMaintenance.ReportSection.Form : newRow(ResourceStrings.LookupString(102165)) = imagePath & _formPath
                    End Select

                    detailTable.Rows.Add(newRow)
                Next
            End If

            ' ArchiveGrid rows copy date and expiry as plain text without any date conversion. The
            ' section cell is turned into text before it is converted to ReportSection.
            fields.Add(ResourceStrings.LookupString(342897), ArchiveGrid.Rows.Count)
            If archiveTable Is Nothing = False Then
                For rowIndex = 0 To ArchiveGrid.Rows.Count - 1

                    Dim newRow As DataRow = archiveTable.NewRow
                    newRow(ResourceStrings.LookupString(152957)) = ArchiveGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(12633)).Value.ToString ' Bezeichnung
                    newRow(ResourceStrings.LookupString(152926)) = ""
                    newRow(ResourceStrings.LookupString(152902)) = ArchiveGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(34072)).Value.ToString ' Datum
                    newRow(ResourceStrings.LookupString(152910)) = ArchiveGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(15951)).Value.ToString

                    ' CType from the cell text to the enum needs a numeric text, so a non-numeric
                    ' value throws into the Catch.
                    Select Case CType(ArchiveGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(152219)).Value.ToString, DatabaseMaintenance.ReportSection)
                        Case DatabaseMaintenance.ReportSection.KindTwo : newRow(ResourceStrings.LookupString(102165)) = imagePath & _pathForKindTwo
                        Case DatabaseMaintenance.ReportSection.Attest : newRow(ResourceStrings.LookupString(102165)) = imagePath & _attestPath
                        Case DatabaseMaintenance.ReportSection.Letter : newRow(ResourceStrings.LookupString(102165)) = imagePath & _letterPath
                        Case DatabaseMaintenance.ReportSection.Form : newRow(ResourceStrings.LookupString(102165)) = imagePath & _formPath
                    End Select

                    archiveTable.Rows.Add(newRow)
                Next
            End If
            ' This key is always set to an empty string, whatever the grids contain.
            fields.Add(ResourceStrings.LookupString(16351), "")

            ' HistoryGrid rows have no date, so their date column is always empty.
            fields.Add(ResourceStrings.LookupString(342882), HistoryGrid.Rows.Count)
            If historyTable Is Nothing = False Then
                For rowIndex = 0 To HistoryGrid.Rows.Count - 1

                    Dim newRow As DataRow = historyTable.NewRow
                    newRow(ResourceStrings.LookupString(152957)) = HistoryGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(12633)).Value.ToString ' Bezeichnung
                    newRow(ResourceStrings.LookupString(152926)) = ""
                    newRow(ResourceStrings.LookupString(152902)) = "" ' Datum
                    newRow(ResourceStrings.LookupString(152910)) = HistoryGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(15951)).Value.ToString

                    Select Case CType(HistoryGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(152219)).Value.ToString, DatabaseMaintenance.ReportSection)
                        Case DatabaseMaintenance.ReportSection.KindTwo : newRow(ResourceStrings.LookupString(102165)) = imagePath & _pathForKindTwo
                        Case DatabaseMaintenance.ReportSection.Attest : newRow(ResourceStrings.LookupString(102165)) = imagePath & _attestPath
                        Case DatabaseMaintenance.ReportSection.Letter : newRow(ResourceStrings.LookupString(102165)) = imagePath & _letterPath
                        Case DatabaseMaintenance.ReportSection.Form : newRow(ResourceStrings.LookupString(102165)) = imagePath & _formPath
                    End Select
                    historyTable.Rows.Add(newRow)
                Next
            End If

            ' The count is the sum of both grids because SummaryGrid and ReviewGrid rows both go
            ' into summaryTable. The two kinds are told apart by a different marker string in the
            ' second column.
            fields.Add(ResourceStrings.LookupString(342868), SummaryGrid.Rows.Count + ReviewGrid.Rows.Count)
            If summaryTable Is Nothing = False Then

                For rowIndex = 0 To SummaryGrid.Rows.Count - 1

                    Dim newRow As DataRow = summaryTable.NewRow
                    newRow(ResourceStrings.LookupString(152957)) = SummaryGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(53036)).Value.ToString ' Bezeichnung
                    newRow(ResourceStrings.LookupString(152926)) = ResourceStrings.LookupString(80083)
                    newRow(ResourceStrings.LookupString(152902)) = SummaryGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(340614)).Value.ToString ' Datum
                    ' The cell is converted through its text to a date and reformatted. DBNull
                    ' gives a placeholder lookup string instead.
                    If SummaryGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(340688)).Value Is DBNull.Value = False Then newRow(ResourceStrings.LookupString(152910)) = CDate(SummaryGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(340688)).Value.ToString).ToShortDateString Else newRow(ResourceStrings.LookupString(152910)) = ResourceStrings.LookupString(29325)

                    ' Summary rows get an empty picture path, while the Review rows below leave
                    ' this column unset.
                    newRow(ResourceStrings.LookupString(102165)) = ""
                    summaryTable.Rows.Add(newRow)
                Next

                For rowIndex = 0 To ReviewGrid.Rows.Count - 1

                    Dim newRow As DataRow = summaryTable.NewRow
                    newRow(ResourceStrings.LookupString(152957)) = ReviewGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(53036)).Value.ToString ' Bezeichnung
                    newRow(ResourceStrings.LookupString(152926)) = ResourceStrings.LookupString(342872)
                    newRow(ResourceStrings.LookupString(152902)) = ReviewGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(340614)).Value.ToString ' Datum
                    If ReviewGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(340688)).Value Is DBNull.Value = False Then newRow(ResourceStrings.LookupString(152910)) = CDate(ReviewGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(340688)).Value.ToString).ToShortDateString Else newRow(ResourceStrings.LookupString(152910)) = ResourceStrings.LookupString(29325)

                    summaryTable.Rows.Add(newRow)
                Next
            End If

            ' DeploymentStatusGrid rows fill trainingTable, with name, begin and end copied as
            ' text.
            fields.Add(ResourceStrings.LookupString(342848), DeploymentStatusGrid.Rows.Count) ' Training off the Job
            If trainingTable Is Nothing = False Then
                For rowIndex = 0 To DeploymentStatusGrid.Rows.Count - 1

                    Dim newRow As DataRow = trainingTable.NewRow
                    newRow(ResourceStrings.LookupString(152957)) = DeploymentStatusGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(342198)).Value.ToString
                    newRow(ResourceStrings.LookupString(152926)) = ""
                    newRow(ResourceStrings.LookupString(152902)) = DeploymentStatusGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(342207)).Value.ToString ' Beginn
                    newRow(ResourceStrings.LookupString(152910)) = DeploymentStatusGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(15960)).Value.ToString
                    Select Case CType(DeploymentStatusGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(152219)).Value.ToString, DatabaseMaintenance.ReportSection)
                        Case DatabaseMaintenance.ReportSection.KindTwo : newRow(ResourceStrings.LookupString(102165)) = imagePath & _pathForKindTwo
                        Case DatabaseMaintenance.ReportSection.Attest : newRow(ResourceStrings.LookupString(102165)) = imagePath & _attestPath
                        Case DatabaseMaintenance.ReportSection.Letter : newRow(ResourceStrings.LookupString(102165)) = imagePath & _letterPath
                        Case DatabaseMaintenance.ReportSection.Form : newRow(ResourceStrings.LookupString(102165)) = imagePath & _formPath
                    End Select

                    trainingTable.Rows.Add(newRow)
                Next
            End If

            ' RosterGrid rows fill rosterTable in the same way, with the picture chosen from the
            ' section cell.
            fields.Add(ResourceStrings.LookupString(342177), RosterGrid.Rows.Count)
            If rosterTable Is Nothing = False Then
                For rowIndex = 0 To RosterGrid.Rows.Count - 1

                    Dim newRow As DataRow = rosterTable.NewRow
                    newRow(ResourceStrings.LookupString(152957)) = RosterGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(325753)).Value.ToString
                    newRow(ResourceStrings.LookupString(152926)) = ""
                    newRow(ResourceStrings.LookupString(152902)) = RosterGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(342161)).Value.ToString ' Beginn
                    newRow(ResourceStrings.LookupString(152910)) = RosterGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(15960)).Value.ToString

                    Select Case CType(RosterGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(152219)).Value.ToString, DatabaseMaintenance.ReportSection)
                        Case DatabaseMaintenance.ReportSection.KindTwo : newRow(ResourceStrings.LookupString(102165)) = imagePath & _pathForKindTwo
                        Case DatabaseMaintenance.ReportSection.Attest : newRow(ResourceStrings.LookupString(102165)) = imagePath & _attestPath
                        Case DatabaseMaintenance.ReportSection.Letter : newRow(ResourceStrings.LookupString(102165)) = imagePath & _letterPath
                        Case DatabaseMaintenance.ReportSection.Form : newRow(ResourceStrings.LookupString(102165)) = imagePath & _formPath
                    End Select

                    rosterTable.Rows.Add(newRow)
                Next
            End If

            ' Sets the table order in the DataSet: the two picture tables first, then the seven
            ' section tables.
            Dim reportWriter As New clsBerichteKreieren
            Dim ds As New DataSet
            ds.Tables.Add(mainTable)
            ds.Tables.Add(secondTable)
            If debugMode = True Then
                MsgBox(ResourceStrings.LookupString(340995) & debugStep & ResourceStrings.LookupString(22237))
                debugStep += 1
            End If
            ' DataTableCollection.Add rejects Nothing with ArgumentNullException, so a section
            ' table that is still Nothing here ends the build in the Catch. Add also throws if two
            ' tables share a name.
            ds.Tables.Add(qualificationTable)
            ds.Tables.Add(detailTable)
            ds.Tables.Add(trainingTable)
            ds.Tables.Add(summaryTable)
            ds.Tables.Add(archiveTable)
            ds.Tables.Add(historyTable)
            ds.Tables.Add(rosterTable)
            If debugMode = True Then
                MsgBox(ResourceStrings.LookupString(340995) & debugStep & ResourceStrings.LookupString(22237))
                debugStep += 1
            End If

            ' SchreibeBericht receives the DataSet, a template name from the lookup, the field
            ' table and further flags and strings. It is the only step that produces output, so
            ' every key and table must be complete before this call.
            reportWriter.SchreibeBericht(ds, ResourceStrings.LookupString(342148), fields, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
        Catch ex As Exception
            ' Any exception from the steps above is passed to clsJvErr.jvErr together with a
            ' lookup string, and the handler then ends without a report.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
