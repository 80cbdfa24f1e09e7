' Opens Word form templates and places logos in their headers and footers, while some template ids
' open a dialog instead of Word. The private opener reads the template's settings row and starts a
' new Word instance on the template. It then adds the company logo and the AMS logo, asks for an
' employee, site or object when the settings call for it, saves under a derived name through
' Set_Title, and hands the visible window to the user. Each logo insertion follows one pattern:
' lift document protection, put a resized bitmap on the clipboard, select and clear the first
' header or footer table cell, paste, then restore protection that allows only form fields. These
' steps replace the clipboard and move the selection, so they must run in the order shown, on a
' document whose header or footer begins with a table.
Imports Basisklassen
Imports Gefährdungsbeurteilungen
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.clsJvErr
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices.Marshal
Imports System.IO

''' <summary>
''' Klasse für die Formular-Ausgabe
''' </summary>
''' <remarks></remarks>
Partial Public Class clsFormularausgabe

#Region "Konstructor"

    '''<summary>
    ''' Konstructor
    '''</summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

#End Region

#Region "Sub Formularoeffnen"
    '''<summary>
    ''' Zeigt einen Hinweis an.
    '''</summary>
    ''' <param name="info">Die Funktion erhält als Übergabeparameter die Vorlagen-ID</param>
    ''' <remarks></remarks>
    Public Sub Formularoeffnen(ByVal info As Integer, Optional ByVal dirName As String = "", Optional ByVal index As Integer = 0, Optional ByRef Dateiname As String = "")

        Dim erstefrage As Boolean

        Try
            erstefrage = True
            ' Shows an OK-only message whose text and caption come from resource strings; any
            ' failure is reported through JvErr with pfcGetOfficeVersion(1) passed as extra
            ' context.
            MsgBox(ResourceStrings.LookupString(34507), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(18121))

        Catch ex As Exception
            JvErr(ex, True, pfcGetOfficeVersion(1), "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
#End Region


#Region "Sub Hyperlinks anlegen mit Textmarke"

    ''' <summary>
    ''' Ausgabeformular mit Daten füllen.
    ''' </summary>
    ''' <param name="info">Nummer</param>
    ''' <param name="getfile">Datei</param>
    ''' <param name="dirName">DirectoryName</param>
    ''' <remarks></remarks>
    Private Sub subFormularoeffnenunterDoc(ByVal info As Integer, ByVal getfile As FileInfo, Optional ByVal dirName As String = "", Optional ByVal index As Integer = 0, Optional ByRef Dateiname As String = "")
        ' FileSave receives the employee selection and stays Nothing unless that prompt ran;
        ' ausschluss holds a picked site or object id, and 0 means none.
        Dim FileSave As String = Nothing
        Dim ausschluss As Integer = 0
        Dim uaDaten As lorreVel.DBDaten
        Dim Mitarbeiterauswahl As Integer
        Dim Untersuchungsauftrag As Integer

        ' Loads the settings row of template info; the query text is a resource string with the id
        ' appended.
        uaDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        uaDaten.HoleDaten(ResourceStrings.LookupString(34318) & info, True, False)

        Select Case info

            ' Ids 0 to 4 open the accident statistics instead of Word; a cancelled or non-numeric
            ' selection leaves objId at 0, so nothing opens.
            Case 0 To 4

                Dim objId As Integer
                Dim itr As Boolean = Integer.TryParse(PrintHelpers.ShowSimpleSelection(AppGlobals.SelectedTabNames.Unfaelle, True, False), objId)

                If objId > 0 Then showUnfallstatistik(info, objId)


            ' Id 81 also bypasses Word and opens its own dialog.
            Case Is = 81
                showVorankuendigung()


            Case Else

                Dim wordapp As Word.Application

                ' Every other id gets its own Word instance, which Finally shuts down only if it
                ' never became visible.
                wordapp = New Word.Application

                Try


                    ' Null columns fall back to 99, which matches no branch below, so such
                    ' templates get logos only. Rows(0) assumes the query returned a row; with
                    ' none, the exception lands in the Catch and Word is closed again.
                    If uaDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(34391)) IsNot DBNull.Value Then
                        Untersuchungsauftrag = uaDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(34391))
                    Else : Untersuchungsauftrag = 99
                    End If
                    If uaDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(34399)) IsNot DBNull.Value Then
                        Mitarbeiterauswahl = uaDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(34399))
                    Else
                        Mitarbeiterauswahl = 99
                    End If

                    ' Documents.Add creates a new document based on the template file, so the
                    ' template file itself is not edited.
                    wordapp.Documents.Add(getfile.FullName)

                    ' The company logo goes in first, then the AMS footer logo; each of these
                    ' methods reloads the settings row by info.
                    setFirmenLogo(wordapp.ActiveDocument, wordapp, info)
                    setAmsLogo(wordapp.ActiveDocument, info)



                    ' Only Mitarbeiterauswahl = 1 leads to any prompt; 0 and every other value go
                    ' straight on to saving.
                    Select Case Mitarbeiterauswahl

                        Case 0

                        Case 1

                            ' Untersuchungsauftrag selects the prompt: 1 asks for an employee, 6
                            ' for a site, 7 for an object, 8 for an employee and a site. Other
                            ' values ask nothing but still reach ansprechparter.
                            Select Case Untersuchungsauftrag

                                Case 1
                                    FileSave = My.Forms.frmMain.MitarbeiterAuswählen(False)

                                Case 6
                                    '   Standort
                                    Dim itr As Boolean = Integer.TryParse(PrintHelpers.ShowSimpleSelection(AppGlobals.SelectedTabNames.Baustellen, True, False), ausschluss)

                                Case 7
                                    '   Objekt
                                    Dim itr As Boolean = Integer.TryParse(PrintHelpers.ShowSimpleSelection(AppGlobals.SelectedTabNames.Objekte, True, False), ausschluss)

                                Case 8
                                    '   Standort und Mitarbeiter
                                    FileSave = My.Forms.frmMain.MitarbeiterAuswählen(False)
                                    Dim itr As Boolean = Integer.TryParse(PrintHelpers.ShowSimpleSelection(AppGlobals.SelectedTabNames.Baustellen, True, False), ausschluss)

                            End Select

                            ansprechparter(wordapp.ActiveDocument)


                            ' Hyperlinks are built only for a picked site or object id; 0 means
                            ' the dialog was cancelled or returned no number.
                            If ausschluss <> 0 Then hyperlinksAnlegenCommandbar(wordapp.ActiveDocument, ausschluss)


                            ' In VB an empty string compares equal to Nothing, so an empty
                            ' employee selection also skips setEmpfaenger.
                            If Not FileSave = Nothing Then setEmpfaenger(wordapp.ActiveDocument, FileSave, info)


                    End Select


                    ' Set_Title saves the document and writes the saved path back into the ByRef
                    ' Dateiname, so callers get that path only when dirName is given.
                    If dirName <> "" Then Set_Title(wordapp.ActiveDocument, dirName, getfile.Name.ToString, index, Dateiname)

                    wordapp.WindowState = Word.WdWindowState.wdWindowStateMaximize
                    ' Marking the Normal template as saved keeps Word from asking to save it when
                    ' the user closes this instance.
                    wordapp.NormalTemplate.Saved = True
                    wordapp.Visible = True
                    wordapp.Activate()


                Catch ex11 As Exception
                    JvErr(ex11, True, "", "", False, ResourceStrings.LookupString(29313))
                Finally
                    ' Once visible, the instance belongs to the user. Only an invisible one,
                    ' meaning an exception came before the final steps, is quit without saving and
                    ' its COM object released. Errors while quitting are swallowed so the original
                    ' report stands.
                    If wordapp IsNot Nothing Then
                        If wordapp.Visible = False Then
                            Try
                                wordapp.Quit(False)
                                ReleaseComObject(wordapp)

                            Catch ex12 As Exception
                            End Try
                        End If
                    End If

                End Try


        End Select

    End Sub

    ''' <summary>
    ''' Ausgabeformular mit Firmenlogo öffnen.
    ''' </summary>
    ''' <param name="info">Nummer</param>
    ''' <param name="getfile">Datei</param>
    ''' <param name="dirName">DirectoryName</param>
    ''' <remarks></remarks>
    Private Sub CreateHyperlink(ByVal info As Integer, ByVal getfile As FileInfo, Optional ByVal dirName As String = "", Optional ByVal index As Integer = 0, Optional ByRef Dateiname As String = "")

        Dim guDaten As lorreVel.DBDaten
        Dim wordapp As Word.Application

        ' Follows the same opening sequence as subFormularoeffnenunterDoc, but only the company
        ' logo is placed; no prompt and no AMS footer follow.
        guDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        guDaten.HoleDaten(ResourceStrings.LookupString(34318) & info, True, False)

        wordapp = New Word.Application
        Try

            wordapp.Documents.Add(getfile.FullName)

            setFirmenLogo(wordapp.ActiveDocument, wordapp, info)

            If dirName <> "" Then Set_Title(wordapp.ActiveDocument, dirName, getfile.Name.ToString, index, Dateiname)

            wordapp.WindowState = Word.WdWindowState.wdWindowStateMaximize
            wordapp.NormalTemplate.Saved = True
            wordapp.Visible = True
            wordapp.Activate()

        Catch ex11 As Exception
            JvErr(ex11, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Quits an instance that never became visible, so a failed start does not leave Word
            ' running hidden.
            If wordapp IsNot Nothing Then
                If wordapp.Visible = False Then
                    Try
                        wordapp.Quit(False)

                    Catch ex12 As Exception
                    End Try
                End If
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Prüft, ob die Vorlage zu den Vorlagen mit dem Kopfzeilen-Logo 2022 gehört.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IstLogo2022Vorlage(ByVal objID As Integer) As Boolean

        ' On any exception the Catch is empty and the function ends without Return, which yields
        ' False, so setFirmenLogo falls back to the classic header layout.
        Try
            Dim Bedienerobjektdokument As Boolean = False
            Dim Die_Stellen As New List(Of Int16)
            Dim die_pos As String = ResourceStrings.LookupString(34375)

            ' The id list is one resource string split by a second one; each piece must parse as
            ' an integer within Int16 range, or CInt or CShort throws.
            For Each pos As String In Split(die_pos, ResourceStrings.LookupString(22790))

                Dim aktpos As Integer = CInt(pos)
                Die_Stellen.Add(CShort(aktpos))

            Next

            ' An objID outside Int16 range also makes CShort throw and so gives False.
            Dim ItemcontainsObjID As Boolean = Die_Stellen.Contains(CShort(objID))

            If Not ItemcontainsObjID Then

            Else
                Bedienerobjektdokument = True
            End If

            Return Bedienerobjektdokument

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Öffnet die Unfallstatistik.
    ''' </summary>
    ''' <param name="objID"></param>
    ''' <remarks></remarks>
    Private Sub showUnfallstatistik(ByVal objID As Integer, ByVal modId As Integer)

        ' The first argument, the template id 1 to 4, only chooses which button is styled and
        ' focused; the second is the chosen accident id passed to the form. Example: 3 highlights
        ' CommandButton and shows the dialog for modId. 0 matches no case, empty stays False and
        ' the form is never shown.
        Try
            Dim empty As Boolean = False
            Dim frmUnfall As New frmUnfallstatistik

            If frmUnfall.DialogResult = DialogResult.Cancel Then Return

            Select Case objID

                Case Is = 1
                    frmUnfall.ExportButton.FlatStyle = FlatStyle.Flat
                    frmUnfall.ExportButton.FlatAppearance.BorderColor = lbrCol
                    frmUnfall.ExportButton.Font = gFntStdBld
                    frmUnfall.ExportButton.ForeColor = AppGlobals.WarningColor
                    frmUnfall.ExportButton.Select()
                    empty = True

                Case Is = 2
                    frmUnfall.CloseButton.FlatStyle = FlatStyle.Flat
                    frmUnfall.CloseButton.FlatAppearance.BorderColor = lbrCol
                    frmUnfall.CloseButton.Font = gFntStdBld
                    frmUnfall.CloseButton.ForeColor = AppGlobals.WarningColor
                    frmUnfall.CloseButton.Select()
                    empty = True

                Case Is = 3
                    frmUnfall.CommandButton.FlatStyle = FlatStyle.Flat
                    frmUnfall.CommandButton.FlatAppearance.BorderColor = lbrCol
                    frmUnfall.CommandButton.Font = gFntStdBld
                    frmUnfall.CommandButton.ForeColor = AppGlobals.WarningColor
                    frmUnfall.CommandButton.Select()
                    empty = True

                Case Is = 4
                    frmUnfall.PrintButton.FlatStyle = FlatStyle.Flat
                    frmUnfall.PrintButton.FlatAppearance.BorderColor = lbrCol
                    frmUnfall.PrintButton.Font = gFntStdBld
                    frmUnfall.PrintButton.ForeColor = AppGlobals.WarningColor
                    frmUnfall.PrintButton.Select()
                    empty = True

            End Select

            If empty Then

                ' ObjID takes a string, so the id is converted; the form is disposed right after
                ' the modal dialog closes.
                frmUnfall.ObjID = CStr(modId)
                'Daten zuweisen
                frmUnfall.ShowDialog()

                frmUnfall.Dispose()

            End If


        Catch ex As Exception
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Öffnet die Vorankündigung.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub showVorankuendigung()

        Try
            Dim frmVor As New frmVorank
            ' A form shown with ShowDialog is only hidden when closed, so Dispose is needed to
            ' free it.
            frmVor.ShowDialog()
            frmVor.Dispose()
        Catch ex As Exception
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Speichert das Dokument unter einem aus den Angaben gebildeten Namen.
    ''' </summary>
    ''' <param name="DOC"></param>
    ''' <param name="header"></param>
    ''' <param name="file_info"></param>
    ''' <remarks></remarks>
    Private Function Set_Title(ByRef DOC As Word.Document, ByVal header As String, ByVal file_info As String, ByVal index As Integer, ByRef Dateiname As String) As Boolean

        Set_Title = False

        Dim text_new As String
        Dim text_end As String = ResourceStrings.LookupString(34787)

        Try

            ' The header is split on a separator resource string; all pieces except the last are
            ' rejoined with it and a trailing separator is added. With pieces A, B, C and
            ' separator S, the name becomes A S B S, then file_info, a resource text, C, an
            ' optional index part and the ending.
            Dim innerString() As String = Split(header, ResourceStrings.LookupString(22235))

            Dim text_base As String = innerString(0)

            ' With no separator in header there is a single piece. The loop runs from 1 to -1, so
            ' not at all, and that piece appears both before and after file_info.
            For ind As Integer = 1 To innerString.Count - 2

                text_base &= ResourceStrings.LookupString(22235) & innerString(ind)

            Next

            text_base &= ResourceStrings.LookupString(22235)

            ' An index of 0 means no numbering; any other value, such as 2, is placed between two
            ' further resource texts before the ending.
            If index = 0 Then
                text_new = text_base & file_info & ResourceStrings.LookupString(34798) & innerString(innerString.Count - 1) & text_end
            Else
                text_new = text_base & file_info & ResourceStrings.LookupString(34798) & innerString(innerString.Count - 1) & ResourceStrings.LookupString(60405) & index.ToString & ResourceStrings.LookupString(54824) & text_end
            End If


            ' Removes every occurrence of one resource text from the whole assembled name, not
            ' only from file_info.
            text_new = text_new.Replace(ResourceStrings.LookupString(34796), "")

            ' SaveAs writes the file at once, so the form is on disk before the user sees it;
            ' Dateiname changes only after a successful save.
            DOC.SaveAs(text_new)

            Dateiname = text_new

            Set_Title = True

        Catch ex As Exception
            ' On failure Dateiname keeps its earlier value and False is returned.
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try

    End Function

#End Region

#Region "Firmenlogo"

    ''' <summary>Fügt das Firmenlogo in das Dokument ein.</summary>
    ''' <param name="woAppAd">App</param>
    ''' <param name="woApp">Application</param>
    ''' <param name="info">ID der Vorlage</param>
    ''' <remarks></remarks>
    Public Function setFirmenLogo(ByRef woAppAd As Word.Document, ByRef woApp As Word.Application, ByVal info As Integer) As Boolean

        Dim picBreite As Drawing.Rectangle
        Dim uaDaten As lorreVel.DBDaten
        Dim ergbol As Integer

        setFirmenLogo = False

        Try

            uaDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

            ergbol = 0

            ' Template 26 never gets a company logo; the function returns False before any
            ' database access.
            Select Case info

                Case Is = 26

                    Return setFirmenLogo

                Case Else

            End Select

            uaDaten.HoleDaten(ResourceStrings.LookupString(34318) & info, True, False)

            ' The flag is read only when exactly one settings row exists; zero or several rows
            ' keep ergbol at 0 and lead to the id-based branch.
            If uaDaten.Tabelle.Rows.Count = 1 Then ergbol = uaDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(34775))

            ' With flag 1, the database logo is first written to a local file. If none exists, no
            ' logo is placed and True is still returned. IstLogo2022Vorlage picks the header
            ' layout.
            If ergbol = 1 Then

                If getFirmenLogoAusAmsDb() Then

                    If IstLogo2022Vorlage(info) Then

                        LogoInAmsKopfzeile2022(woAppAd)

                    Else

                        LogoInAmsKopfzeile(woAppAd)

                    End If

                End If

            Else

                ' Without the flag, the template id decides: 36 to 39 get nothing, 35 and 40 to 57
                ' get the site logo in the first-page header, and 58 gets it with protection
                ' handled here. 901 gets the database logo in the classic header; any other id
                ' gets nothing.
                Select Case info

                    Case Is = 37, 38, 39


                    Case Is = 35, 40, 41, 42, 43, 44, 45, 46, 47, 48, 49, 50, 51, 52, 53, 54, 55, 56, 57 'Formulare, welche Standort-bezogen zusammengestellt werden

                        ' The 152 by 62 box is the target size handed on for the site logo.
                        picBreite.Width = 152
                        picBreite.Height = 62

                        ArbeitsstaettenlogoeinfuegenVorlagebearbeitung(Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage, woAppAd, 1, 1, woApp, picBreite)

                        ' Selecting the first cell of the first body table moves the cursor out of
                        ' the header, and print view shows headers.
                        woAppAd.Tables(1).Range.Cells(1).Select()

                        woAppAd.ActiveWindow.View.Type = Word.WdViewType.wdPrintView

                    Case Is = 58

                        ' Protection is lifted before the insert and set again afterwards,
                        ' allowing only form fields; the True argument is NoReset, so form field
                        ' values are kept.
                        If woAppAd.ProtectionType <> Word.WdProtectionType.wdNoProtection Then
                            woAppAd.Unprotect()
                        End If

                        picBreite.Width = 152
                        picBreite.Height = 62

                        ArbeitsstaettenlogoeinfuegenVorlagebearbeitung(-1, woAppAd, 1, 1, woApp, picBreite)

                        If woAppAd.ProtectionType = Word.WdProtectionType.wdNoProtection Then
                            woAppAd.Protect(Word.WdProtectionType.wdAllowOnlyFormFields, True)
                        End If


                    Case Is = 901

                        LogoInAmsKopfzeile(woAppAd)

                    Case Is = 36

                End Select

            End If

            ' Every branch that finishes returns True, including those that placed nothing.
            Return True

        Catch ex As Exception

            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False

        End Try

    End Function

    ''' <summary>Prüft, ob in der Datenbank ein Firmenlogo hinterlegt ist, und speichert es lokal.</summary>
    ''' <returns>True, wenn ein Logo vorhanden ist</returns>
    ''' <remarks></remarks>
    Private Function getFirmenLogoAusAmsDb() As Boolean

        Dim datVorhanden As Boolean

        datVorhanden = True

        ' Reads from AppGlobals.FDB, not from the secondary connection used for template settings.
        Dim uaDaten As New lorreVel.DBDaten(AppGlobals.FDB)

        Try

            uaDaten.HoleDaten(ResourceStrings.LookupString(37723), True, False)

            ' No row, or a null image column, means no logo. Otherwise the Base64 text is decoded
            ' and written to a fixed local file; File.WriteAllBytes replaces any earlier copy.
            If uaDaten.AnzahlZeilen = 0 Then

                datVorhanden = False

            Else

                Dim row As DataRow = uaDaten.Tabelle.Rows(0)

                If row(ResourceStrings.LookupString(37704)) Is DBNull.Value Then

                    datVorhanden = False

                Else

                    Dim imgValue As String = row(ResourceStrings.LookupString(37704)).ToString()

                    Dim byteArr As Byte() = DocumentTools.DecodeBase64(imgValue)

                    ' The path is the application directory plus entry 6 of DataFolderNames plus a
                    ' file name from resources; if the folder is missing the write throws and
                    ' False is returned.
                    Dim localdat As String = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6) & ResourceStrings.LookupString(37052)

                    File.WriteAllBytes(localdat, byteArr)

                End If

            End If

        Catch ex As Exception
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            datVorhanden = False
        End Try

        Return datVorhanden

    End Function

#End Region

#Region "Ams-Logo"

    ''' <summary>Fügt das Ams-Logo in die Fußzeile ein.</summary>
    ''' <param name="info">ID der Vorlage</param>
    ''' <remarks></remarks>
    Public Function setAmsLogo(ByRef woApp As Word.Document, ByVal info As Integer) As Boolean

        Dim uDaten As lorreVel.DBDaten

        setAmsLogo = False

        ' The AMS logo is placed only when the AMS number check passes; otherwise False is
        ' returned and the document is left untouched.
        If Not clsAms.checkAmsNr(clsAms.getAmsNr(), True, False) Then
            Exit Function
        End If


        Select Case info

            ' Ids 60 and 61 never get the footer logo; 901 always gets it, without reading
            ' settings.
            Case Is = 60, 61

                Exit Function

            Case Is = 901

                LogoInAmsFusszeile(woApp)

                Return True

        End Select


        Try

            uDaten = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

            uDaten.HoleDaten(ResourceStrings.LookupString(34318) & info, True, False)

            ' Other ids use the same flag column as setFirmenLogo and need exactly one settings
            ' row; True is returned whether or not a logo was placed.
            If uDaten.Tabelle.Rows.Count = 1 Then If uDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(34775)) = 1 Then LogoInAmsFusszeile(woApp)

            Return True

        Catch ex As Exception

            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Inserts an image file as a floating shape anchored to a chosen paragraph and fits it into a
    ''' box. The box is 250 by 73, or maxWdt by maxHgt when these are above 0; Integer Nothing is 0,
    ''' so omitted limits keep the defaults.
    ''' </summary>
    Public Shared Function LogoInWordEinfuegen(ByRef WordDat As Word.Document, _
       ByVal ImageDatName As String, _
       Optional ByVal posLeft As Object = 400, Optional ByVal posTop As Object = -50, Optional ByVal wdSection As Integer = 1, Optional ByVal wdParagraph As Integer = 1 _
       , Optional ByVal maxHgt As Integer = Nothing, Optional ByVal maxWdt As Integer = Nothing, Optional ByVal zentrieren As Boolean = False) As Boolean

        Dim ImageObject As Image = Nothing

        Try

            Dim VBHgt As Integer = 73
            Dim VBWdt As Integer = 250

            ' The image is loaded only to read its pixel size; Image.FromFile keeps the file
            ' locked until Dispose, which both exit paths call.
            ImageObject = Image.FromFile(ImageDatName)

            Dim wasProtected As Boolean = False
            If WordDat.ProtectionType <> Word.WdProtectionType.wdNoProtection Then
                wasProtected = True
                WordDat.Unprotect()
            End If

            Dim wdRange As Word.Paragraph = WordDat.Sections(wdSection).Range.Paragraphs(wdParagraph)
            ' LinkToFile False and SaveWithDocument True embed a copy; the shape starts at the
            ' image's own size at posLeft and posTop.
            Dim winShape As Word.Shape = WordDat.Shapes.AddPicture(ImageDatName, False, True, posLeft, posTop, _
                ImageObject.Width, ImageObject.Height, wdRange.Range)

            ' With the aspect ratio locked, setting only the width or only the height below scales
            ' the other side as well.
            winShape.LockAspectRatio = MsoTriState.msoTrue

            If maxHgt > 0 Then
                VBHgt = maxHgt
            End If

            If maxWdt > 0 Then
                VBWdt = maxWdt
            End If

            ' Compares the image's ratio with the box's: an image wider than the box is fitted to
            ' its width, any other to its height. Example: 500 by 100 against 250 by 73 gives 5 >
            ' about 3.42, so the width becomes 250 and the height 50.
            If ImageObject.Width / ImageObject.Height > VBWdt / VBHgt Then
                winShape.Width = VBWdt
            Else
                winShape.Height = VBHgt
            End If

            ' Centering shifts the shape by half the free space in the box. A height-fitted shape
            ' 100 wide in a 250 box moves 75 right; a width-fitted shape 50 high in a 73 box moves
            ' 11.5 down.
            If zentrieren Then
                If winShape.Height = VBHgt Then
                    winShape.Left = winShape.Left + ((VBWdt - winShape.Width) / 2)
                End If
                If winShape.Width = VBWdt Then
                    winShape.Top = winShape.Top + ((VBHgt - winShape.Height) / 2)
                End If

            Else
                ' Without centering, the left edge is set back to posLeft after the resize.
                winShape.Left = posLeft
            End If


            If wasProtected Then
                Try
                    ' A failed reprotect only shows its message; the function still returns True.
                    WordDat.Protect(Word.WdProtectionType.wdAllowOnlyFormFields, True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If


            ImageObject.Dispose()

            Return True


        Catch ex As Exception
            If ImageObject IsNot Nothing Then ImageObject.Dispose()
            JvErr(ex, True, ResourceStrings.LookupString(34277), "", False, ResourceStrings.LookupString(29313))
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Scales Eingabe in place to fit Ziel. A margin of 4 decides whether a side counts as too
    ''' large or too small, while the factor is computed against the full target size.
    ''' </summary>
    Public Shared Sub BildGroessebestimmen(ByRef Eingabe As Drawing.Rectangle, _
                                           ByVal Ziel As Drawing.Rectangle)
        Try

            Dim Rand As Integer = 4
            Dim Faktor As Double = 1
            Dim B, H As Double
            Dim FaktorH, FaktorB As Double

            B = Eingabe.Width()
            H = Eingabe.Height()

            ' And binds tighter than Or, so this means both sides exceed the target minus margin,
            ' or both stay below it; the smaller ratio then makes both fit. Example: 300 by 100
            ' into 152 by 62 gives ratios 0.62 and about 0.507, so the result is 152 by 51.
            If B > Ziel.Width - Rand And _
                H > Ziel.Height - Rand Or _
                B < Ziel.Width - Rand And _
                H < Ziel.Height - Rand Then
                FaktorH = Ziel.Height / H
                FaktorB = Ziel.Width / B
                If FaktorH > FaktorB Then
                    Faktor = FaktorB
                Else
                    Faktor = FaktorH
                End If
            End If
            ' Only the width is too large: the width ratio alone is used.
            If B > Ziel.Width - Rand And _
                H <= Ziel.Height - Rand Then Faktor = Ziel.Width / B

            ' Width below and height above the limit: again the smaller of both ratios is used.
            If B < Ziel.Width - Rand And _
                H > Ziel.Height - Rand Then
                FaktorH = Ziel.Height / H
                FaktorB = Ziel.Width / B
                If FaktorH > FaktorB Then
                    Faktor = FaktorB
                Else
                    Faktor = FaktorH
                End If
            End If

            ' Any combination not matched above, such as a width exactly equal to the target width
            ' minus 4, keeps the factor at 1 and the size unchanged.
            Eingabe.Width = CInt(B * Faktor)
            Eingabe.Height = CInt(H * Faktor)

        Catch ex As Exception
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Fügt das Firmenlogo in die Kopfzeile ein
    ''' </summary>
    ''' <param name="vDok">App mit Dokument</param>
    ''' <remarks></remarks>
    Public Shared Function LogoInAmsKopfzeile(ByRef vDok As Word.Document) As Boolean

        LogoInAmsKopfzeile = False

        Try

            Dim wasProtected As Boolean = False

            ' Without a database logo the function returns False before protection is touched.
            Dim imageObject As Image = DocumentTools.LoadImageFromDatabase(200, 200, True)

            If imageObject Is Nothing Then Exit Function

            If vDok.ProtectionType <> Word.WdProtectionType.wdNoProtection Then
                vDok.Unprotect()
                wasProtected = True
            End If


            ' The first cell of the primary header in section 1 gives the target size, so the
            ' header must begin with a table.
            Dim hgt As Integer = vDok.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Cells(1).Height

            Dim wdt As Integer = vDok.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Cells(1).Width

            ' Both sides grow by one eighth and are rounded into an Integer: a height of 40 gives
            ' 45, and a width of 100 gives 112.5, rounded to 112.
            hgt += hgt / 8  'hgt = Höhe der Tabelle.
            wdt += wdt / 8

            imageObject = DocumentTools.ResizeImage(imageObject, wdt, hgt, True)

            'Bild in die Zwischenablage kopieren.
            Dim localbit As New DataObject


            ' Clipboard.Clear discards whatever the user had copied; the bitmap must be on the
            ' clipboard before the late-bound call below.
            localbit.SetData(DataFormats.Bitmap, False, imageObject)
            Clipboard.Clear()
            Clipboard.SetDataObject(localbit)

            vDok.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Cells(1).Select()

            ' The cell text is cleared first so the pasted logo replaces the old content instead
            ' of being added to it.
            vDok.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Tables(1).Cell(1, 1).Range.Columns(1).Cells(1).Range.Text = ""
            'Nochmalige Positionierung
            vDok.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Tables(1).Cell(1, 1).Range.Columns(1).Cells(1).Range.Select()
            '--------------
            'Paste Logo into Header 
            CallByName(CallByName(vDok.Parent, ResourceStrings.LookupString(34257), CallType.Get), ResourceStrings.LookupString(34247), CallType.Method)

            ' After pasting, the selection moves back into the body, to the first form field or
            ' else the first table.
            If vDok.Fields.Count > 0 Then
                vDok.Fields(1).Select()
            Else
                vDok.Tables(1).Select()
            End If
            vDok.ActiveWindow.View.Type = Word.WdViewType.wdPrintView

            If wasProtected Then
                ' Protection is restored only if it was set on entry, keeping form field values.
                vDok.Protect(Word.WdProtectionType.wdAllowOnlyFormFields, True)
            End If

            Return True

        Catch ex As Exception

            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Fügt das Firmenlogo in die Kopfzeile ein (Layout 2022)
    ''' </summary>
    ''' <param name="vDok">App mit Dokument</param>
    ''' <remarks></remarks>
    Public Shared Function LogoInAmsKopfzeile2022(ByRef vDok As Word.Document) As Boolean

        LogoInAmsKopfzeile2022 = False

        Try

            Dim wasProtected As Boolean = False

            ' Uses a fixed box of 95 by 57 (95 * 0.6) for the 2022 layout instead of measuring the
            ' header cell; the same size serves for loading and for resizing.
            Dim wdt As Integer = 95

            Dim hgt As Integer = wdt * 0.6

            Dim imageObject As Image = DocumentTools.LoadImageFromDatabase(wdt, hgt, True)

            If imageObject Is Nothing Then Exit Function


            If vDok.ProtectionType <> Word.WdProtectionType.wdNoProtection Then
                vDok.Unprotect()
                wasProtected = True
            End If

            imageObject = DocumentTools.ResizeImage(imageObject, wdt, hgt, True)

            'Bild in die Zwischenablage kopieren.
            Dim localbit As New DataObject


            ' From here on the steps match LogoInAmsKopfzeile: clipboard, header cell selection,
            ' clearing, paste, moving the selection and restoring protection.
            localbit.SetData(DataFormats.Bitmap, False, imageObject)
            Clipboard.Clear()
            Clipboard.SetDataObject(localbit)

            vDok.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Cells(1).Select()

            vDok.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Tables(1).Cell(1, 1).Range.Columns(1).Cells(1).Range.Text = ""
            'Nochmalige Positionierung
            vDok.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Tables(1).Cell(1, 1).Range.Columns(1).Cells(1).Range.Select()
            '--------------
            'Paste Logo into Header 
            CallByName(CallByName(vDok.Parent, ResourceStrings.LookupString(34257), CallType.Get), ResourceStrings.LookupString(34247), CallType.Method)

            If vDok.Fields.Count > 0 Then
                vDok.Fields(1).Select()
            Else
                vDok.Tables(1).Select()
            End If
            vDok.ActiveWindow.View.Type = Word.WdViewType.wdPrintView

            If wasProtected Then
                vDok.Protect(Word.WdProtectionType.wdAllowOnlyFormFields, True)
            End If

            Return True

        Catch ex As Exception

            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False

        End Try

    End Function


    ''' <summary>
    ''' Fügt das Ams-Logo in die Fußzeile ein.
    ''' </summary>
    ''' <param name="vDok">übergebbares Dokument</param>
    ''' <returns>True, wenn es klappt</returns>
    ''' <remarks></remarks>
    Public Shared Function LogoInAmsFusszeile(ByRef vDok As Word.Document) As Boolean

        LogoInAmsFusszeile = False

        Try

            Dim wasProtected As Boolean = False

            ' The AMS logo comes from a file path; a missing or unreadable file makes
            ' Image.FromFile throw, so the Catch reports it and False is returned.
            Dim imageObject As Image = Image.FromFile(DatabaseUpdater.AmsLogoPath)

            If imageObject Is Nothing Then Exit Function

            If vDok.ProtectionType <> Word.WdProtectionType.wdNoProtection Then
                vDok.Unprotect()
                wasProtected = True
            End If


            ' Sizing works as in the header methods but uses the first cell of the primary footer,
            ' also enlarged by one eighth.
            Dim hgt As Integer = vDok.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Cells(1).Height

            Dim wdt As Integer = vDok.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Cells(1).Width

            hgt += hgt / 8    'hgt = Höhe der Tabelle
            wdt += wdt / 8

            imageObject = DocumentTools.ResizeImage(imageObject, wdt, hgt, True)

            'Bild in die Zwischenablage kopieren.
            Dim localbit As New DataObject

            localbit.SetData(DataFormats.Bitmap, False, imageObject)
            Clipboard.Clear()
            Clipboard.SetDataObject(localbit)


            vDok.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Cells(1).Select()


            vDok.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Tables(1).Cell(1, 1).Range.Columns(1).Cells(1).Range.Text = ""

            vDok.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Tables(1).Cell(1, 1).Range.Columns(1).Cells(1).Range.Select()

            ' The same late-bound call on the parent application as in the header methods, applied
            ' to the bitmap just put on the clipboard.
            CallByName(CallByName(vDok.Parent, ResourceStrings.LookupString(34257), CallType.Get), ResourceStrings.LookupString(34247), CallType.Method)

            If vDok.Fields.Count > 0 Then
                vDok.Fields(1).Select()
            Else
                vDok.Tables(1).Select()
            End If
            vDok.ActiveWindow.View.Type = Word.WdViewType.wdPrintView

            If wasProtected Then
                vDok.Protect(Word.WdProtectionType.wdAllowOnlyFormFields, True)
            End If

            Return True

        Catch ex As Exception

            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False

        End Try

    End Function

#End Region

End Class
