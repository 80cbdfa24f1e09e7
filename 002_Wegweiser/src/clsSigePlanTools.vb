' Provides shared helpers for the planning screens: date arithmetic and ISO calendar-week strings,
' cloning the layout of WinForms controls onto new controls and removing them again, simple
' message boxes, and packing colours into integers. It also holds database routines built on
' DBDaten, with their SQL text taken from ResourceStrings. These routines share one pattern:
' HoleDaten fills Tabelle from a query, rows are read or edited there, and Speichern persists the
' edits. Sigeplanbelegen and Freigeben work on the same user column of one record. The first
' claims it with gSQLAktUserID, and the second resets it to -1 only for that same user. Most of
' the database routines catch exceptions and hand them to jvErr instead of rethrowing.
Imports System.IO
Imports System.Text.RegularExpressions
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.modShared
Imports lorreVel.JVDB

''' <summary>
''' All members are Shared and the class has no fields, so no state carries over between calls and
''' they can be made in any order.
''' </summary>
Public Class clsSigePlanTools

#Region "Datumserfassung / -rechnung"
    ''' <summary>
    ''' CInt rounds TotalDays half to even, so a span of 2.5 days gives 2 and a span of 3.5 days
    ''' gives 4. A DatumBis earlier than DatumVon gives a negative count.
    ''' </summary>
    Public Shared Function DatumDifferenzTage(DatumVon As Date, DatumBis As Date) As Integer

        Dim Differenz As System.TimeSpan = DatumBis.Subtract(DatumVon)

        Dim Tage As Integer = CInt(Differenz.TotalDays)

        Return Tage

    End Function

    ''' <summary>
    ''' The day span is divided by 7 and rounded rather than truncated, so 10 days (1.43 weeks) give
    ''' 1 and 11 days (1.57 weeks) give 2.
    ''' </summary>
    Public Shared Function DatumDifferenzWochen(DatumVon As Date, DatumBis As Date) As Integer

        Dim Differenz As System.TimeSpan = DatumBis.Subtract(DatumVon)

        Dim Wochen As Integer = CInt(Differenz.TotalDays / 7)

        Return Wochen

    End Function

    ''' <summary>
    ''' A negative AnzahlTage moves backwards. A result beyond Date.MaxValue or before Date.MinValue
    ''' raises ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function DatumAddiereTage(DatumVon As Date, AnzahlTage As Integer) As Date

        Dim Ergebnis As Date

        Ergebnis = DatumVon.AddDays(AnzahlTage)

        Return Ergebnis

    End Function

    ''' <summary>
    ''' The text follows the current culture's short date pattern, so the day-month-year order and
    ''' separators depend on that culture.
    ''' </summary>
    Public Shared Function DatumInTT_MM_JJJJ(Zeitpunkt As Date) As String

        Dim Datum8Stellen As String = Zeitpunkt.ToShortDateString
        Return Datum8Stellen

    End Function


    Public Shared Function DatumMonatsname3stellig(Zeitpunkt As Date) As String

        ' Thirteen slots are created so that Month (1 to 12) indexes the array directly, and slot
        ' 0 stays Nothing. MonatszahlinString uses the same resource keys in the same order, so
        ' both give the same name for a month.
        Dim MonatName() As String = New String(12) {}

        MonatName(1) = ResourceStrings.LookupString(82984)
        MonatName(2) = ResourceStrings.LookupString(82964)
        MonatName(3) = ResourceStrings.LookupString(82960)
        MonatName(4) = ResourceStrings.LookupString(82972)
        MonatName(5) = ResourceStrings.LookupString(82968)
        MonatName(6) = ResourceStrings.LookupString(82948)
        MonatName(7) = ResourceStrings.LookupString(82944)
        MonatName(8) = ResourceStrings.LookupString(82956)
        MonatName(9) = ResourceStrings.LookupString(82952)
        MonatName(10) = ResourceStrings.LookupString(83060)
        MonatName(11) = ResourceStrings.LookupString(83056)
        MonatName(12) = ResourceStrings.LookupString(83068)

        Return MonatName(Zeitpunkt.Month)

    End Function

    ''' <summary>
    ''' Returns the year followed by the week number. CalendarWeek finds the Monday that starts ISO
    ''' week 1 of the date's year and of the following year. If 4 January is a Monday, week 1 starts
    ''' that day; 20 January lies 16 days later, 16 \ 7 + 1 = 3, so the year is joined with 3,
    ''' formatted by the resource pattern.
    ''' </summary>
    Public Shared Function DatumInKW_DIN(dDate As Date) As String
        Dim dYearFirstCalendarWeek As Date

        ' Der Wochentag des 1. 1. des Jahres wird die ISO-8601 
        ' Norm für die Festlegung der ersten Woche nach DIN 1355-1 bestimmt, 
        ' siehe auch http://de.wikipedia.org/wiki/Woche#ISO-Normen
        ' Auf diesen Wochentag steht die Kalenderwoche
        ' Meistens ist das nicht die erste Woche, weil die 1. Woche nach Norm definiert ist
        ' und oft nur sehr wenige Tage enthält, ist der wievielte Tag des Jahres ist der 1. 1.?
        dYearFirstCalendarWeek = CalendarWeek(1, dDate.Year)

        ' Wenn das Datum vor dem festgelegten 1. Tag der Woche 1 des Jahres ist, dann
        ' ist man noch in der ersten Woche des vorigen Jahres und die Änderung auf Woche 0
        ' wird auf Woche 1 erhöht...
        If dDate >= CalendarWeek(1, dDate.Year + 1) Then
            ' The check against the next year comes first. When 4 January of the next year is a
            ' Saturday, that year's week 1 starts on 30 December, so 30 and 31 December already
            ' return the next year joined with a fixed resource suffix.
            Return dDate.Year + 1 & ResourceStrings.LookupString(83064)


        ElseIf dDate < dYearFirstCalendarWeek Then
            ' A date before this year's week-1 Monday falls in the previous year's last week. 28
            ' December always lies in that last week, so the week number is read from it. In a
            ' year whose week 1 starts on 4 January, 2 January lands here.
            Return dDate.Year - 1 & DatePart(DateInterval.WeekOfYear, New Date(dDate.Year - 1, 12, 28), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
        Else
            ' The \ operator truncates, so days 0 to 6 after the week-1 Monday give week 1 and day
            ' 7 starts week 2.
            Return dDate.Year & Format((dDate.Subtract(dYearFirstCalendarWeek).Days \ 7) + 1, ResourceStrings.LookupString(83045))

        End If

    End Function
    ''' <summary>
    ''' Splits strGesamt at the first occurrence of the resource separator. The start is everything
    ''' up to one character before it, and the end is everything from two characters after its
    ''' position, so one character is skipped on each side. CDate parses each part with the current
    ''' culture and .Date drops any time. A missing separator makes IndexOf return -1, and Substring
    ''' then raises ArgumentOutOfRangeException, which is not caught here.
    ''' </summary>
    Public Shared Sub GesamtddauerinDatums(strGesamt As String, ByRef Anfang As Date, ByRef Ende As Date)
        'anhand des Strings mit Format: d.m.y – d.m.y aus dem Sigeplan die Datumsvariablen für
        'Anfangs- und Ende belegen
        Dim Trenn As Integer = strGesamt.IndexOf(ResourceStrings.LookupString(29327))

        Dim SubStr As String = strGesamt.Substring(0, Trenn - 1)
        Anfang = CDate(SubStr).Date
        SubStr = strGesamt.Substring(Trenn + 2, strGesamt.Length - Trenn - 2)
        Ende = CDate(SubStr).Date
    End Sub

    ''' <summary>
    ''' Gives the same names as DatumMonatsname3stellig for 1 to 12. Any other number returns an
    ''' empty string instead of raising an error.
    ''' </summary>
    Public Shared Function MonatszahlinString(iMonat As Integer) As String
        Dim Result As String = ""

        Select Case iMonat
            Case 1
                Result = ResourceStrings.LookupString(82984)
            Case 2
                Result = ResourceStrings.LookupString(82964)
            Case 3
                Result = ResourceStrings.LookupString(82960)
            Case 4
                Result = ResourceStrings.LookupString(82972)
            Case 5
                Result = ResourceStrings.LookupString(82968)
            Case 6
                Result = ResourceStrings.LookupString(82948)
            Case 7
                Result = ResourceStrings.LookupString(82944)
            Case 8
                Result = ResourceStrings.LookupString(82956)
            Case 9
                Result = ResourceStrings.LookupString(82952)
            Case 10
                Result = ResourceStrings.LookupString(83060)
            Case 11
                Result = ResourceStrings.LookupString(83056)
            Case 12
                Result = ResourceStrings.LookupString(83068)
        End Select

        Return Result
    End Function

    ''' <summary>
    ''' Example: if 4 January is a Saturday (DayOfWeek 6), it is normalised to 6, and the Monday is
    ''' 4 January minus 5 days, which is 30 December of the previous year. An nWeek of 3 then adds
    ''' 14 days to that Monday.
    ''' </summary>
    Private Shared Function CalendarWeek(nWeek As Integer, nYear As Integer) As Date
        Dim oDate As Date
        Dim nDayOfWeek As Integer

        ' Bestimmung des Wochentages des 4. Januar, ist der 4. 1. der 4. Tag
        ' der Woche 1 des jeweiligen Jahres und damit auch immer aus der KW 1
        oDate = New Date(nYear, 1, 4)

        ' Der Wochentag (DayOfWeek) liefert am 4. 1. immer eine Zahl zwischen
        ' 0 = Sonntag und 6 = Samstag zurück, deshalb muss als 1. Schritt der
        ' 4. Januar auf Montag normiert werden. Da sowohl in den USA als auch
        ' in Europa nun einen ungewohnte Wochentag als Start abweichend von 
        ' ISO-8601 in DIN 1355-1 manchmal gebraucht werden, erfolgt dies normierend 
        nDayOfWeek = ((oDate.DayOfWeek() + 6) Mod 7) + 1

        ' da man jetzt für Montag = 1, Dienstag = 2, ... Sonntag = 7 hat
        ' den 4. Januar minus diesen Wochentag rechnen und man hat den 1. Tag
        ' der KW 1 des jeweiligen Jahres
        oDate = oDate.AddDays(1 - nDayOfWeek)

        ' und jetzt die Tage der Woche und je aktueller KW hinzurechnen, als
        ' Ergebnis erhält man den 1. Tag der mit Parameter nWeek übergebenen KW
        CalendarWeek = oDate.AddDays((nWeek - 1) * 7)

    End Function
#End Region

#Region "String-Generierung"
    ''' <summary>
    ''' Copies position, size, font, anchor, format and checkbox state, then assigns the source's
    ''' Parent so the new picker sits in the same container on top of the source. Checked is set
    ''' before Value, matching the order the source presents.
    ''' </summary>
    Public Shared Sub CopyDateTimePicker(ByRef dtpSource As DateTimePicker, ByRef dtpTarget As DateTimePicker)
        With dtpTarget
            .Top = dtpSource.Top
            .Left = dtpSource.Left
            .Height = dtpSource.Height
            .Width = dtpSource.Width
            .Font = dtpSource.Font
            .Anchor = dtpSource.Anchor
            .Format = dtpSource.Format
            .ShowCheckBox = dtpSource.ShowCheckBox
            .Checked = dtpSource.Checked
            .Value = dtpSource.Value
            .Parent = dtpSource.Parent
            .Parent.Controls.Add(dtpTarget)
        End With
    End Sub
    ''' <summary>
    ''' The handler is attached only after the copy has finished. The ValueChanged raised by
    ''' assigning Value during the copy therefore does not reach it; only later changes do.
    ''' </summary>
    Public Shared Sub CopyDateTimePicker(ByRef dtpSource As DateTimePicker, ByRef dtpTarget As DateTimePicker, ObjValueChangedHandler As System.EventHandler)
        CopyDateTimePicker(dtpSource, dtpTarget)
        AddHandler dtpTarget.ValueChanged, ObjValueChangedHandler
    End Sub

    ''' <summary>
    ''' Copies layout, colours, images and flat style, places the button in the source's container
    ''' and makes it visible. Text, Tag and event handlers are not copied.
    ''' </summary>
    Public Shared Sub CopyButton(ByRef btnSource As Button, ByRef btnTarget As Button)
        Try
            With btnTarget
                .Top = btnSource.Top
                .Left = btnSource.Left
                .Height = btnSource.Height
                .Width = btnSource.Width
                .Font = btnSource.Font
                .TextAlign = btnSource.TextAlign
                .BackColor = btnSource.BackColor
                .Anchor = btnSource.Anchor
                .Image = btnSource.Image
                .BackgroundImage = btnSource.BackgroundImage
                .BackgroundImageLayout = btnSource.BackgroundImageLayout
                .FlatStyle = btnSource.FlatStyle
                .ImageAlign = btnSource.ImageAlign
                .Parent = btnSource.Parent
                .Visible = True
            End With
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Copies layout, font, colours and image only. It sets neither Parent nor Visible, so the
    ''' target's container and visibility stay as they were.
    ''' </summary>
    Public Shared Sub CopyCheckbox(ByRef chkSource As CheckBox, ByRef chkTarget As CheckBox)
        Try
            With chkTarget
                .Top = chkSource.Top
                .Left = chkSource.Left
                .Height = chkSource.Height
                .Width = chkSource.Width
                .Font = chkSource.Font
                .TextAlign = chkSource.TextAlign
                .BackColor = chkSource.BackColor
                .Anchor = chkSource.Anchor
                .Image = chkSource.Image
                .ImageAlign = chkSource.ImageAlign
            End With
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The Click handler is wired only after the button is fully positioned and placed. A failure
    ''' in either step goes to jvErr.
    ''' </summary>
    Public Shared Sub CopyButton(ByRef btnSource As Button, ByRef btnTarget As Button, ObjMouseClickEventHandler As System.EventHandler)
        Try
            CopyButton(btnSource, btnTarget)
            AddHandler btnTarget.Click, ObjMouseClickEventHandler
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Shared Sub CopyComboBox(ByRef cboSource As ComboBox, ByRef cboTarget As ComboBox, Tip As ToolTip)
        Try
            Dim cboText As String

            With cboTarget
                ' Tag holds -100 during the copy and takes the source's Tag only at the end, so
                ' any event raised while Text and items change sees -100 in Tag.
                .Tag = -100
                .Top = cboSource.Top
                .Left = cboSource.Left
                .Height = cboSource.Height
                .Width = cboSource.Width
                .Font = cboSource.Font
                .Anchor = cboSource.Anchor

                cboText = cboSource.Text
                .MaxLength = 255

                ' For a DropDownList source the target keeps its own style and items, and setting
                ' Text can only select a matching item. Otherwise the style is copied. A single
                ' existing target item is overwritten with the source text, or the text is added
                ' when the target is empty and the source has exactly one item.
                If cboSource.DropDownStyle <> ComboBoxStyle.DropDownList Then
                    .DropDownStyle = cboSource.DropDownStyle
                    If .Items.Count = 1 Then
                        .Items.Item(0) = cboText
                    End If
                    If .Items.Count = 0 And cboSource.Items.Count = 1 Then
                        .Items.Add(cboText)
                    End If
                End If

                .Text = cboText
                ' The tooltip receives the same text that was just assigned to the target.
                Tip.SetToolTip(cboTarget, cboText)

                .Parent = cboSource.Parent
                .Tag = cboSource.Tag
                .Visible = True
            End With
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Height is divided by DatabaseUpdater.UiScale: a 30-pixel source at scale 1.5 gives 20, and
    ''' at scale 1 the height is unchanged. AutoSize is applied after Height and Width, so an
    ''' auto-sized label may recompute them. Parent is set last, so the label enters its container
    ''' fully configured.
    ''' </summary>
    Public Shared Sub CopyLabel(lblSource As Label, lblTarget As Label)
        With lblTarget
            .Top = lblSource.Top
            .Left = lblSource.Left
            .Height = CInt(lblSource.Height / DatabaseUpdater.UiScale)
            .Width = lblSource.Width
            .Font = lblSource.Font
            .TextAlign = lblSource.TextAlign
            .AutoEllipsis = lblSource.AutoEllipsis
            .AutoSize = lblSource.AutoSize
            .BackColor = lblSource.BackColor
            .ForeColor = lblSource.ForeColor
            .BorderStyle = lblSource.BorderStyle
            .Anchor = lblSource.Anchor
            .Cursor = lblSource.Cursor
            .Text = lblSource.Text
            .Visible = True
            .Parent = lblSource.Parent
        End With
    End Sub
    ''' <summary>
    ''' The label is copied first and the MouseDown handler is attached afterwards.
    ''' </summary>
    Public Shared Sub CopyLabel(lblSource As Label, lblTarget As Label, ObjMouseDownEventHandler As System.Windows.Forms.MouseEventHandler)
        CopyLabel(lblSource, lblTarget)
        AddHandler lblTarget.MouseDown, ObjMouseDownEventHandler
    End Sub
#End Region

#Region "Löschen"
    ''' <summary>
    ''' Removes the picker from its parent's Controls. A picker without a parent raises a
    ''' NullReferenceException that the empty Catch swallows, so a second call raises nothing.
    ''' </summary>
    Public Shared Sub DeleteControl(dtpDatumPicker As DateTimePicker)
        Try
            dtpDatumPicker.Parent.Controls.Remove(dtpDatumPicker)
            dtpDatumPicker = Nothing
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' ValueChanged is detached before removal, so the handler no longer runs for this picker.
    ''' </summary>
    Public Shared Sub DeleteControl(dtpDatumPicker As DateTimePicker, ObjEventHandler As EventHandler)
        RemoveHandler dtpDatumPicker.ValueChanged, ObjEventHandler
        DeleteControl(dtpDatumPicker)
    End Sub

    ''' <summary>
    ''' Because btnButton is ByRef, setting it to Nothing also clears the caller's variable.
    ''' </summary>
    Public Shared Sub DeleteControl(ByRef btnButton As Button)
        Try
            btnButton.Parent.Controls.Remove(btnButton)
            btnButton = Nothing
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Removes the Click handler first, then the button itself.
    ''' </summary>
    Public Shared Sub DeleteControl(btnButton As Button, ObjEventHandler As EventHandler)
        RemoveHandler btnButton.Click, ObjEventHandler
        DeleteControl(btnButton)
    End Sub

    ''' <summary>
    ''' Because cboComboBox is ByRef, the caller's variable is cleared after removal; a missing
    ''' parent is swallowed as for the other overloads.
    ''' </summary>
    Public Shared Sub DeleteControl(ByRef cboComboBox As ComboBox)
        Try
            cboComboBox.Parent.Controls.Remove(cboComboBox)
            cboComboBox = Nothing
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The handler is detached from the Click event before the box is removed.
    ''' </summary>
    Public Shared Sub DeleteControl(cboComboBox As ComboBox, ObjEventHandler As EventHandler)
        RemoveHandler cboComboBox.Click, ObjEventHandler
        DeleteControl(cboComboBox)
    End Sub

    ''' <summary>
    ''' Because lblLabel is ByRef, the caller's variable is cleared after removal.
    ''' </summary>
    Public Shared Sub DeleteControl(ByRef lblLabel As Label)
        Try
            lblLabel.Parent.Controls.Remove(lblLabel)
            lblLabel = Nothing
        Catch
        End Try
    End Sub
    Public Shared Sub DeleteControl(lblLabel As Label, ObjEventHandler As EventHandler)
        Try
            DeleteControl(lblLabel)
        Catch
        End Try
    End Sub

#End Region


#Region "MessageBoxes"
    ''' <summary>
    ''' Shows Yes and No buttons with a question icon, so the result is MsgBoxResult.Yes or
    ''' MsgBoxResult.No.
    ''' </summary>
    Public Shared Function MsgBox_JaNeinAbbrechen(Text As String) As MsgBoxResult
        Return MsgBox(Text, vbYesNo Or MsgBoxStyle.Question)
    End Function

    ''' <summary>
    ''' Shows an OK button with the critical-stop icon.
    ''' </summary>
    Public Shared Function MsgBox_Kritisch(Text As String) As MsgBoxResult
        Return MsgBox(Text, MsgBoxStyle.Critical)
    End Function

    Public Shared Function MsgBox_Hinweis(Text As String) As MsgBoxResult
        Return MsgBox(Text, vbInformation)
    End Function
#End Region

#Region "Color"
    ''' <summary>
    ''' Packs red into the low byte, green into the second byte and blue into the third, and drops
    ''' alpha. R 255, G 128, B 0 gives 255 + 128 × 256 = 33023. UIntegerToColor reverses this
    ''' layout.
    ''' </summary>
    Public Shared Function ColorToUInteger(MyColor As Color) As UInteger
        Return CUInt(MyColor.R) Or (CUInt(MyColor.G) << 8) Or (CUInt(MyColor.B) << 16)
    End Function

    Public Shared Function UIntegerToColor(Zahl As UInteger) As System.Drawing.Color
        Dim MyColor As Color
        ' Each byte is masked back out, so 33023 gives R 255, G 128, B 0, and bits above the third
        ' byte are ignored. FromArgb with three values sets alpha to 255, so transparency does not
        ' survive the round trip.
        MyColor = Color.FromArgb(CInt(Zahl And 255UL), CInt(Zahl >> 8 And 255UL), CInt(Zahl >> 16 And 255UL))
        Return MyColor
    End Function
#End Region

    'erzeugt eine ID für Gewerke, die ohne Angebot angelegt werden
    Public Shared Function FreieGewIdErmitteln() As Integer
        ' Reads the first column of the first row as an integer and adds one. A stored 41 yields
        ' 42, while an empty result or DBNull yields 1. If an exception occurs, jvErr reports it
        ' and the function ends without Return, which gives 0.
        Try
            Dim minVorgID As Integer = 0
            Dim DbVorg As New DBDaten(AppGlobals.FDB)

            DbVorg.HoleDaten(ResourceStrings.LookupString(83042), True, False)
            If DbVorg.AnzahlZeilen > 0 Then
                If DbVorg.Tabelle.Rows(0)(0) IsNot DBNull.Value Then
                    minVorgID = Integer.Parse(DbVorg.Tabelle.Rows(0)(0).ToString)
                End If
            End If
            minVorgID = minVorgID + 1
            Return minVorgID
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    Public Shared Function GmKeyzahlErmitteln(KeyWert As String) As Integer
        Dim Zaehlwert As Integer = 0
        Try
            'es gibt auch die Schreibweise ##.12.
            KeyWert = KeyWert.Replace(ResourceStrings.LookupString(40056), "")
            ' Before this check, every occurrence of one resource string is removed. A key
            ' starting with the special resource character maps to 70000 plus the rest of the key
            ' read as an integer.
            If KeyWert(0) = ResourceStrings.LookupString(83021) Then
                Zaehlwert = 70000 + CInt(KeyWert.Substring(1))
            Else
                ' Otherwise the first letter sets the base: (Asc - 64) × 10000, so A gives 10000
                ' and B gives 20000.
                Zaehlwert = (Asc(KeyWert(0)) - 64) * 10000
                If KeyWert.Substring(1) <> ResourceStrings.LookupString(83019) Then
                    ' Unless the rest equals a fixed resource value, the three characters from
                    ' index 2 add ten times their number. For 123 this adds 1230.
                    Zaehlwert += CInt(KeyWert.Substring(2, 3)) * 10
                End If
                ' When the character at index 5 is the resource separator, the digit at index 6 is
                ' added. So B, any character, 123, separator, 4 gives 20000 + 1230 + 4 = 21234.
                If KeyWert.Substring(5, 1).Contains(ResourceStrings.LookupString(29327)) Then
                    Zaehlwert += CInt(KeyWert.Substring(6, 1))
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' A key that is too short or has non-digits where digits are read is reported through
        ' jvErr. The value summed up to that point is returned.
        Return Zaehlwert
    End Function


    'Kostenermittlung - Methode der Massnahmen / EP's für eine SigeplanID ermitteln
    'übergibt den frühesten Anfang und das späteste Ende
    Public Shared Sub SigeplanGesamtdauerholen(SigeplanId As Integer, bMitMassnahmen As Boolean, ByRef ProjAnfang As Date, ByRef ProjEnde As Date)
        ' The range starts at Date.MaxValue and Date.MinValue so that the first real date always
        ' replaces both. If nothing is found, callers receive these extremes. With bMitMassnahmen,
        ' the header row supplies both dates whenever its start column is filled.
        Try
            ' ProjAnfang und ProjEnde sind in Abhängigkeit ihrer Behandlung im SigePlus zu sehen!
            ' ProjAnfang: Früheste Anfangsdaten aller EPs, 
            ' ProjEnde: spätestes Ende aller EP's, die Teilprojekt-EPs werden aber nur berücksichtigt, wenn ProjAnfang unterschritten wird
            ProjAnfang = Date.MaxValue
            ProjEnde = Date.MinValue

            ' Steht an der Wurzel Kopfdaten?
            If bMitMassnahmen Then
                Dim dbVorg As New DBDaten(AppGlobals.FDB)
                ' Zur Ermittlung der projektweiten Laufzeit gibt es Kopfdaten
                dbVorg.HoleDaten(ResourceStrings.LookupString(83378) & SigeplanId, True, False)
                Dim row As DataRow = dbVorg.Tabelle.Rows(0)
                If row(ResourceStrings.LookupString(83217)) IsNot DBNull.Value Then
                    ProjAnfang = CDate(row(ResourceStrings.LookupString(83217)))
                    ProjEnde = CDate(row(ResourceStrings.LookupString(83224)))
                End If

            End If
            ' Gibt es ein Datum zum Projektanfang, muss sich der Anfangstermin nie nach hinten bewegen
            ' Außerdem muss der Endtermin mindestens beim Kopfdaten Endtermin sein, um alles abzudecken
            ' Gibt es kein Kopfdatum, könnte eine geringerer EP-Anfangstermin größer als ein Teilprojektende sein
            ' Das darf aber nicht zur Anfangs sondern zur Endverlängerung führen.

            Dim dbMassnahmen As New DBDaten(AppGlobals.FDB)

            ' This query can only widen the range. A header range from March to June combined with
            ' measures from mid-February to May gives mid-February to June. An empty result makes
            ' Rows(0) throw; jvErr reports it, and the ByRef dates keep what was set so far.
            dbMassnahmen.HoleDaten(ResourceStrings.LookupString(83200) & SigeplanId, True, False)
            Dim row1 As DataRow = dbMassnahmen.Tabelle.Rows(0)
            If Not row1(ResourceStrings.LookupString(84687)) Is DBNull.Value Then
                If CDate(row1(ResourceStrings.LookupString(84687))) < ProjAnfang Then
                    ProjAnfang = CDate(row1(ResourceStrings.LookupString(84687)))
                End If
                If CDate(row1(ResourceStrings.LookupString(84531))) > ProjEnde Then
                    ProjEnde = CDate(row1(ResourceStrings.LookupString(84531)))
                End If
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Computes the same kind of widest start and end as SigeplanGesamtdauerholen, but draws the
    ''' first pair from two row-by-row queries instead of a header row. When a row is missing or
    ''' unreadable, jvErr reports it and the ByRef dates keep whatever had been assigned.
    ''' </summary>
    Public Shared Sub AlternativSigeGesamtDauerholen(SigeplanId As Integer, MitTS As Boolean, ByRef ProjAnfang As Date, ByRef ProjEnde As Date)
        'AnfangsEndDatum nach Sigegaunt
        Try
            Dim Anfang As Date = Date.MaxValue
            Dim Ende As Date = Date.MinValue

            ' With MitTS, tsnr is the row count from GewerkeZahlinAlterSige. Each of the two
            ' queries is scanned for its first row whose number column is at most tsnr, so the
            ' query's row order decides the pick: tsnr 3 with numbers 5, 4, 2 picks the third row.
            If MitTS Then
                Dim tsnr As Integer = GewerkeZahlinAlterSige(SigeplanId)
                Dim dbVorg As New DBDaten(AppGlobals.FDB)
                dbVorg.HoleDaten(ResourceStrings.LookupString(84536) & SigeplanId & ResourceStrings.LookupString(84912), True, False)
                For Each row1 As DataRow In dbVorg.Tabelle.Rows
                    If Not CInt(row1(ResourceStrings.LookupString(88858)).ToString) > tsnr Then
                        Anfang = CDate(row1(ResourceStrings.LookupString(37862)))
                        Exit For
                    End If
                Next

                Dim dbVorg1 As New DBDaten(AppGlobals.FDB)
                dbVorg1.HoleDaten(ResourceStrings.LookupString(84967) & SigeplanId & ResourceStrings.LookupString(84863), True, False)
                For Each row11 As DataRow In dbVorg1.Tabelle.Rows
                    If Not CInt(row11(ResourceStrings.LookupString(88858)).ToString) > tsnr Then
                        Ende = CDate(row11(ResourceStrings.LookupString(37334)))
                        Exit For
                    End If
                Next
            End If

            ' Without MitTS, or when no row qualifies, the extremes Date.MaxValue and
            ' Date.MinValue are handed on and replaced only by the measures query below.
            ProjAnfang = Anfang
            ProjEnde = Ende

            Dim dbMassnahmen As New DBDaten(AppGlobals.FDB)
            dbMassnahmen.HoleDaten(ResourceStrings.LookupString(84129) & SigeplanId & ResourceStrings.LookupString(84088), True, False)
            Dim row2 As DataRow = dbMassnahmen.Tabelle.Rows(0)
            ' The range only widens here. The end column is considered only when the start column
            ' is filled.
            If row2(ResourceStrings.LookupString(84687)) IsNot DBNull.Value Then
                If ProjAnfang > CDate(row2(ResourceStrings.LookupString(84687))) Then ProjAnfang = CDate(row2(ResourceStrings.LookupString(84687)))
                If ProjEnde < CDate(row2(ResourceStrings.LookupString(84531))) Then ProjEnde = CDate(row2(ResourceStrings.LookupString(84531)))
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Counts the rows the query returns for SigeplanID. If the query fails, jvErr reports it and 0
    ''' is returned.
    ''' </summary>
    Public Shared Function GewerkeZahlinAlterSige(SigeplanID As Integer) As Integer
        Dim TSGew As Integer = 0
        Try
            Dim dbVorg As New DBDaten(AppGlobals.FDB)

            dbVorg.HoleDaten(ResourceStrings.LookupString(37026) & SigeplanID & ResourceStrings.LookupString(84051), True, False)
            TSGew = dbVorg.AnzahlZeilen

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return TSGew
    End Function

    Public Shared Function Leerabfrage(ObjID As Integer) As Boolean
        Dim Result As Boolean = False
        Dim dialog As DialogResult
        'Abfrage vor Löschung eines LV (vorher auf ausfuehrungsort = -5 prüfen)
        dialog = MessageBox.Show(ResourceStrings.LookupString(84046), ResourceStrings.LookupString(84457), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

        ' Cancel is the default button (Button2), so pressing Enter does not delete. The first row
        ' is deleted and saved only after OK, with a positive ObjID and a found record. True is
        ' returned only in that case.
        If dialog = DialogResult.OK Then
            'Löschung per Datenbank (!kein GM-Löschrequest!)
            Dim dbLeer As New DBDaten(AppGlobals.FDB)

            If ObjID > 0 Then
                dbLeer.HoleDaten(ResourceStrings.LookupString(84433) & ObjID.ToString, True, False)
                If dbLeer.AnzahlZeilen > 0 Then
                    dbLeer.Tabelle.Rows(0).Delete()
                    dbLeer.Speichern("", Nothing)
                    Result = True
                End If
            End If
        End If

        Return Result
    End Function

    'belegt die Nutzer_ID für ein Angvorg, ermittelt u.U. vorher welcher Sigeplan zur Angvorg gehört und ob jemand schon offen hat.
    Public Shared Function Sigeplanbelegen(ID As Integer, Prmst As Integer) As Integer
        ' Returns 1 to go ahead, 2 when the user declines, and 0 when the record was claimed or
        ' not checked. A Prmst below 2 returns 1 without touching the database. Otherwise work
        ' happens only when DBType in upper case equals a resource value and exactly one row is
        ' found.
        Dim Antwort As Integer = 0
        Dim SigeID As Integer
        Dim SigeName As String
        Dim ClickBrowserZulassen As Boolean

        ClickBrowserZulassen = (Prmst < 2)
        If ClickBrowserZulassen Then
            Antwort = 1
        Else
            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then
                Dim dbVorg As New DBDaten(AppGlobals.FDB)
                dbVorg.HoleDaten(ResourceStrings.LookupString(84257) & ID, True, False)
                If dbVorg.AnzahlZeilen = 1 Then
                    Dim val As Object = dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(84338))
                    If dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) IsNot DBNull.Value Then
                        SigeID = CInt(dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)).ToString)
                        ' A positive stored value counts as taken. The display name comes from a
                        ' second query over AppGlobals.DataConnection, using one column unless it
                        ' is DBNull and another otherwise, and the user decides whether to
                        ' continue.
                        If SigeID > 0 Then
                            Dim dbSige As New DBDaten(AppGlobals.DataConnection)
                            dbSige.HoleDaten(ResourceStrings.LookupString(84325) & SigeID, True, False)
                            If dbSige.Tabelle.Rows(0)(ResourceStrings.LookupString(84290)) Is DBNull.Value Then
                                SigeName = dbSige.Tabelle.Rows(0)(ResourceStrings.LookupString(85685)).ToString
                            Else
                                SigeName = dbSige.Tabelle.Rows(0)(ResourceStrings.LookupString(84290)).ToString
                            End If
                            Dim StrSige As String = ResourceStrings.LookupString(85693) & SigeName & ResourceStrings.LookupString(85646)
                            StrSige = StrSige & ResourceStrings.LookupString(85731)
                            If MsgBox(StrSige, MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                                Antwort = 2
                            Else
                                Antwort = 1
                            End If
                        Else
                            ' A stored value of zero or below, such as the -1 written by
                            ' Freigeben, counts as free. The current user's id is saved, and 0 is
                            ' returned.
                            dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) = gSQLAktUserID
                            dbVorg.Speichern("", Nothing)
                        End If
                    Else
                        ' DBNull also counts as free and is claimed the same way.
                        dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) = gSQLAktUserID
                        dbVorg.Speichern("", Nothing)
                    End If
                End If
            End If
        End If
        Return Antwort
    End Function

    'belegt die Nutzer_ID für ein Angvorg mit -1 (= nicht belegt) 
    Public Shared Sub Freigeben(ID As Integer)
        ' IDs below 1 are ignored. The column is reset to -1 only when it holds gSQLAktUserID, so
        ' another user's claim stays in place. Sigeplanbelegen later reads -1 as free.
        If ID < 1 Then Exit Sub

        If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then
            Dim dbVorg As New DBDaten(AppGlobals.FDB)
            dbVorg.HoleDaten(ResourceStrings.LookupString(84257) & ID, True, False)
            If dbVorg.AnzahlZeilen = 1 Then
                If dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) IsNot DBNull.Value Then
                    If CInt(dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)).ToString) = gSQLAktUserID Then
                        dbVorg.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) = -1
                        dbVorg.Speichern("", Nothing)
                    End If
                End If
            End If
        End If
    End Sub

    'Nach Übernahme des Select in eine Data-Tabelle haben wir True
    Public Shared Function Hakensetzen(PruefWert1 As Integer, PruefBed2 As String, PruefWert2 As Integer, ID As Integer, Optional BstgewModNr As Integer = 0) As Boolean
        ' Builds a query from resource fragments, the two values, the raw condition text PruefBed2
        ' and ID. The extra condition is added only for a positive BstgewModNr. True means at
        ' least one row matched; a failing query is reported through jvErr and yields False.
        Dim Ergebnis As Boolean = False

        Try


            Dim DBDatenC As New DBDaten(AppGlobals.FDB)
            Dim strSQL As String = ResourceStrings.LookupString(85704) & PruefWert1 & ResourceStrings.LookupString(85535) & PruefBed2 &
                                   ResourceStrings.LookupString(11567) & PruefWert2 & ResourceStrings.LookupString(85529) & ID
            ' Erweiterung für LV möglich Where Vorgart.. = und BstgewModNR=Bstgew.Modellposnr
            If BstgewModNr > 0 Then strSQL = strSQL & ResourceStrings.LookupString(85622) & BstgewModNr


            DBDatenC.HoleDaten(strSQL, True, False)
            If DBDatenC.AnzahlZeilen = 0 Then
                Ergebnis = False
            Else
                Ergebnis = True
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return Ergebnis
    End Function

    'der SIGE wird die entscheidende Sonderzeichen (im Bauwerkfeld) entfernt
    Public Shared Sub SonderausSigeClassic(SigeID As Integer, bSige As Boolean)

        ' Removes every character of Sonderzeichen from the structure name of record SigeID and
        ' from dependent fields, logs each change to a file in the report folder and announces the
        ' log if anything changed. Regex.Match uses Sonderzeichen as a pattern only to detect
        ' whether cleaning is needed. The loops then strip its characters one at a time.
        Try

            Dim dbMassn As New DBDaten(AppGlobals.FDB)
            Dim dbTeil As New DBDaten(AppGlobals.FDB)
            Dim dbBstGew As New DBDaten(AppGlobals.FDB)
            Dim dbVorg As New DBDaten(AppGlobals.FDB)
            Dim SchreibLog As Boolean = False

            Dim BWerkname As String
            Dim Massnname As String
            Dim re As Match

            ' A resource suffix is appended to ReportFolderPath unless it already ends with a
            ' resource value, so the file name can be joined directly.
            If DatabaseUpdater.ReportFolderPath.EndsWith(ResourceStrings.LookupString(23079)) = False Then
                Massnname = DatabaseUpdater.ReportFolderPath & ResourceStrings.LookupString(22235)
            Else
                Massnname = DatabaseUpdater.ReportFolderPath
            End If

            ' The record is fetched with the same resource query that Leerabfrage uses. Rows(0)
            ' requires a match; otherwise the exception goes to jvErr.
            dbMassn.HoleDaten(ResourceStrings.LookupString(84433) & SigeID, True, False)
            BWerkname = dbMassn.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString
            Dim BWerknameOrig As String = BWerkname
            re = Regex.Match(BWerkname, Sonderzeichen)

            If re.Length > 0 Then
                For i As Integer = 0 To Sonderzeichen.Length - 1 Step 1
                    BWerkname = BWerkname.Replace(CStr(Sonderzeichen(i)), "")
                Next

                Dim dbMassnNamen As New DBDaten(AppGlobals.FDB)
                ' The part before the resource marker is taken as the prefix only when the marker
                ' sits beyond index 1. That prefix feeds a count query. A nonzero count is
                ' appended after the marker together with a suffix: a count of 2 adds the marker,
                ' 2 and the suffix.
                Dim Pos1 As Integer = BWerkname.IndexOf(ResourceStrings.LookupString(60405))
                Dim Teilname As String
                If Pos1 > 1 Then
                    Teilname = BWerkname.Substring(0, Pos1)
                Else
                    Teilname = BWerkname
                End If

                Dim SuchString As String = ResourceStrings.LookupString(85602) & Teilname & ResourceStrings.LookupString(34118)
                If bSige Then
                    SuchString = SuchString & ResourceStrings.LookupString(85948)
                Else
                    SuchString = SuchString & ResourceStrings.LookupString(85935)
                End If

                dbMassnNamen.HoleDaten(SuchString, True, False)
                If dbMassnNamen.AnzahlZeilen > 0 Then
                    BWerkname = BWerkname & ResourceStrings.LookupString(60405) & dbMassnNamen.AnzahlZeilen & ResourceStrings.LookupString(54824)
                End If
                dbMassn.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)) = BWerkname
                dbMassn.Speichern("", Nothing)
            End If

            ' The log name uses the cleaned name, so it matches what is now stored.
            ' FileMode.Append creates the file if needed and writes after any earlier content.
            Dim log As String = Massnname & BWerkname & ResourceStrings.LookupString(85906)
            Dim sw As StreamWriter = Nothing
            Dim fs As FileStream = Nothing
            fs = System.IO.File.Open(log, FileMode.Append, FileAccess.Write)
            Try
            sw = New StreamWriter(fs, System.Text.Encoding.Default)

            ' The header line is always written. SchreibLog decides further down whether the file
            ' is kept.
            If bSige Then
                sw.WriteLine(ResourceStrings.LookupString(85900))
            Else
                sw.WriteLine(ResourceStrings.LookupString(85798))
            End If

            If Not BWerknameOrig = BWerkname Then
                sw.WriteLine(ResourceStrings.LookupString(85852) & BWerknameOrig & ResourceStrings.LookupString(85167) & BWerkname & ResourceStrings.LookupString(22239))
                SchreibLog = True
            End If

            ' Every row's field is cleaned and logged in memory, and a single Speichern then
            ' persists the whole table.
            If bSige Then
                dbTeil.HoleDaten(ResourceStrings.LookupString(35314) & SigeID, True, False)
                For Each row As DataRow In dbTeil.Tabelle.Rows
                    re = Regex.Match(row(ResourceStrings.LookupString(9775)).ToString, Sonderzeichen)
                    If re.Length > 0 Then
                        SchreibLog = True
                        Dim WertVor As String = row(ResourceStrings.LookupString(9775)).ToString
                        For i As Integer = 0 To Sonderzeichen.Length - 1 Step 1
                            row(ResourceStrings.LookupString(9775)) = row(ResourceStrings.LookupString(9775)).ToString.Replace(CStr(Sonderzeichen(i)), "")
                        Next
                        sw.WriteLine(ResourceStrings.LookupString(85160) & WertVor & ResourceStrings.LookupString(85121) & row(ResourceStrings.LookupString(9775)).ToString & ResourceStrings.LookupString(85233))
                    End If
                Next
                dbTeil.Speichern("", Nothing)
            Else
                ' Each row is cleaned, and a query keyed by one of its columns then finds
                ' dependent records. Each of these is loaded on its own into dbTeil, cleaned and
                ' saved at once, so each lookup must return a row. dbBstGew is saved once after
                ' the loop.
                dbBstGew.HoleDaten(ResourceStrings.LookupString(91839) & SigeID, True, False)
                For Each row As DataRow In dbBstGew.Tabelle.Rows
                    re = Regex.Match(row(ResourceStrings.LookupString(37072)).ToString, Sonderzeichen)
                    If re.Length > 0 Then
                        SchreibLog = True
                        Dim WertVor As String = row(ResourceStrings.LookupString(37072)).ToString
                        For i As Integer = 0 To Sonderzeichen.Length - 1 Step 1
                            row(ResourceStrings.LookupString(37072)) = row(ResourceStrings.LookupString(37072)).ToString.Replace(CStr(Sonderzeichen(i)), "")
                        Next
                        sw.WriteLine(ResourceStrings.LookupString(85160) & WertVor & ResourceStrings.LookupString(85121) & row(ResourceStrings.LookupString(37072)).ToString & ResourceStrings.LookupString(85233))
                    End If
                    Dim strSQL As String = ResourceStrings.LookupString(85222)
                    strSQL = strSQL & ResourceStrings.LookupString(85009)
                    strSQL = strSQL & ResourceStrings.LookupString(85070)
                    strSQL = strSQL & ResourceStrings.LookupString(85493)
                    strSQL = strSQL & row(ResourceStrings.LookupString(87793)).ToString
                    dbVorg.HoleDaten(strSQL, True, False)
                    For Each Vorgrow As DataRow In dbVorg.Tabelle.Rows
                        dbTeil.HoleDaten(ResourceStrings.LookupString(85304) & Vorgrow(ResourceStrings.LookupString(85257)).ToString, True, False)
                        re = Regex.Match(dbTeil.Tabelle.Rows(0)(ResourceStrings.LookupString(91305)).ToString, Sonderzeichen)
                        If re.Length > 0 Then
                            SchreibLog = True
                            Dim WertVor As String = dbTeil.Tabelle.Rows(0)(ResourceStrings.LookupString(91305)).ToString
                            For i As Integer = 0 To Sonderzeichen.Length - 1 Step 1
                                dbTeil.Tabelle.Rows(0)(ResourceStrings.LookupString(91305)) = dbTeil.Tabelle.Rows(0)(ResourceStrings.LookupString(91305)).ToString.Replace(CStr(Sonderzeichen(i)), "")
                            Next
                            sw.WriteLine(ResourceStrings.LookupString(85366) & WertVor & ResourceStrings.LookupString(85121) & dbTeil.Tabelle.Rows(0)(ResourceStrings.LookupString(91305)).ToString & ResourceStrings.LookupString(85233))
                        End If
                        dbTeil.Speichern("", Nothing)
                    Next
                Next
                dbBstGew.Speichern("", Nothing)
            End If

            ' The message names the cleaned entry and the log path, so the user can open the file.
            If SchreibLog Then
                Dim StrInfo As String = ResourceStrings.LookupString(85357) & BWerkname & ResourceStrings.LookupString(85343)
                StrInfo = StrInfo & ResourceStrings.LookupString(78527) & log
                MsgBox(StrInfo, vbInformation, ResourceStrings.LookupString(29299))
            End If

            Finally
            ' Closing the writer also closes its stream. This has to happen before the possible
            ' deletion below.
            If sw IsNot Nothing Then sw.Close()
            fs.Close()
            End Try

            ' Deletion comes after the Finally because File.Open with only a FileAccess argument
            ' opens the file without sharing, so it cannot be deleted while open.
            If SchreibLog = False Then
                'Die Datei ist unnötig... weg damit!
                System.IO.File.Delete(log)
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads both tables once. For every row of the first, it looks for matching rows in the
    ''' in-memory second table, and when none match it runs a command built from that row's value
    ''' through pfcSqlCmd. Ergebnis holds the outcome for the last row processed. An empty first
    ''' table gives True; an exception is reported through jvErr, and the function ends without
    ''' Return, yielding False.
    ''' </summary>
    Public Shared Function vaterBezBereinigen() As Boolean
        Dim Ergebnis As Boolean = False
        Dim dbVorgang As New DBDaten(AppGlobals.FDB)
        Dim dbVon As New DBDaten(AppGlobals.FDB)
        Dim vonrows() As DataRow

        Dim SQLCmd As String = ResourceStrings.LookupString(78488)
        Try
            dbVorgang.HoleDaten(SQLCmd, True, False)
            dbVon.HoleDaten(ResourceStrings.LookupString(78350), True, False)
            If dbVorgang.Tabelle.Rows.Count > 0 Then
                For Each rw As DataRow In dbVorgang.Tabelle.Rows
                    ' Select runs against the table loaded before the loop, so commands executed
                    ' inside the loop do not change which rows are found.
                    vonrows = dbVon.Tabelle.Select(ResourceStrings.LookupString(78441) & rw(ResourceStrings.LookupString(40940)).ToString)
                    If vonrows.Count = 0 Then
                        Dim strSQL As String = ResourceStrings.LookupString(78416) & rw(ResourceStrings.LookupString(40940)).ToString
                        Ergebnis = dbVon.pfcSqlCmd(strSQL, False)
                    Else
                        Ergebnis = True
                    End If
                Next
            Else
                Ergebnis = True
            End If
            Return Ergebnis

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function


End Class
