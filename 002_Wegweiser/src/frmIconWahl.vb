' Lets the user pick the image for one BgbArten record, identified by ObjID. The choices are the
' built-in image at the record's BgbArt position in frmMain.Images, an .ico file from the
' program's ico folder, or a .bmp file chosen by dialog. Load fills IconGrid and then calls
' UpdateForm, which reads the record and shows its current image. The click handlers only change
' the preview, strNeuDatei and bolOrgDateiNichtGefunden and mark ButtonPanel as changed.
' Schliessen then writes VordefinierterPfad, sets NeuIndex for the caller and saves. ObjID must be
' set before Load, because UpdateForm reads Rows(0) of the query result.
Imports lorreVel

Public Class frmIconWahl
    Public ObjID As String
    ''' <summary>
    ''' Stays -1 until Schliessen stores a position in frmMain.Images for the caller; UpdateForm
    ''' resets it to -1.
    ''' </summary>
    Public NeuIndex As Integer = -1
    Dim dbArt As DBDaten = New DBDaten(AppGlobals.FDB)
    Dim strOrgDatei As String = ""
    Dim strNeuDatei As String = ""
    ''' <summary>
    ''' True means Schliessen stores no path and falls back to the built-in image of the record's
    ''' BgbArt; False means strNeuDatei is saved as the path.
    ''' </summary>
    Dim bolOrgDateiNichtGefunden As Boolean = True
    Dim shtRadius As Short = 30 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' Computed from Width when the form object is built, so later resizing does not change it.
    ''' </summary>
    Dim shtB As Short = Width / 3
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        modShared.sbBckCol(Me, e, shtRadius, shtB, 0, 0)
    End Sub
    Private Sub frmIconWahl_KeyUp(ByVal e As Object, ByVal g As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If g.KeyCode = Keys.F1 Then Call Hilfe.pdfNamedDest(Name, "")
    End Sub
    Private Sub frmIconWahl_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim clIcon As New DataGridViewImageColumn
        Dim clImage As New DataGridViewImageColumn
        If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Name)
        If Not ModGlobal.pfcCenterFrm(Me, "") Then Call CenterToParent()
        Me.Icon = My.Resources.vzk

        ' The logo thumbnail is half the scaled offsets in each dimension.
        LogoPanel.BackgroundImage = My.Resources.vwz.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
        AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
        AddHandler ButtonPanel.AlteWerteSetzen, AddressOf AlteWerteSetzen
        Me.AcceptButton = ButtonPanel.btnOK
        Me.CancelButton = ButtonPanel.btnCancel
        ' Column 0 holds the full path that the click handlers read back; column 1 shows the icon;
        ' column 2 stays hidden and empty.
        IconGrid.Columns.Add(ResourceStrings.LookupString(52198), ResourceStrings.LookupString(52198))
        IconGrid.Columns.Add(clIcon)
        IconGrid.Columns.Add(clImage)
        IconGrid.Columns.Item(0).Visible = False
        IconGrid.Columns.Item(1).Visible = True
        IconGrid.Columns.Item(2).Visible = False

        ' Three slots for the three columns, and slot 2 is never filled. The array is reused for
        ' each file because Rows.Add copies its values into the new row's cells.
        Dim drNeu(2) As Object
        Dim drAlt As Image
        Dim diIcons As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(Application.StartupPath & "\ico\")
        Dim diNeu As System.IO.FileInfo() = diIcons.GetFiles()
        For Each fiNeu As System.IO.FileInfo In diNeu
            ' The comparison is case-sensitive, so a file ending in .ICO is not listed.
            If String.Equals(fiNeu.Extension, ".ico") Then
                drNeu(0) = fiNeu.FullName

                drAlt = Image.FromFile(fiNeu.FullName)
                drNeu(1) = drAlt

                IconGrid.Rows.Add(drNeu)
            End If
        Next
        Call UpdateForm()
    End Sub
    Public Sub UpdateForm()
        Try
            If ObjID <> Nothing Then
                ' CLng makes the Id numeric before it goes into the SQL text; a non-numeric ObjID
                ' throws and ends in the Catch.
                Call dbArt.HoleDaten("select * from BgbArten where Id = " & CLng(ObjID).ToString, True, False)
                Call DatabaseUpdater.LoadControlsFromRow(dbArt.Tabelle.Rows(0), Me.Controls)
                ' Codes 1 to 7 set the window title; any other code leaves Text as it was.
                Select Case CInt(Trim(dbArt.Tabelle.Rows(0).Item("BgbArt").ToString))
                    Case 1
                        Text = "Ansicht: 3D - Ansicht"
                    Case 2
                        Text = "Ansicht: 2D - Ansicht (DIN 4066)"
                    Case 3
                        Text = "Ansicht: Frei erstellt"
                    Case 4
                        Text = "Ansicht: Standard"
                    Case 5
                        Text = "Ansicht: Nummernschild"
                    Case 6
                        Text = "Ansicht: RK Übersicht"
                    Case 7
                        Text = "Ansicht: Fluchtwege"
                End Select
                OriginalLabel.Text = dbArt.Tabelle.Rows(0).Item("Name").ToString
            End If
            NeuIndex = -1

            ' A null path shows the built-in image at index BgbArt, so BgbArt 3 shows
            ' frmMain.Images entry 3. A stored path whose file is missing clears the flag but
            ' leaves the preview unchanged.
            If dbArt.Tabelle.Rows(0).Item("VordefinierterPfad") Is DBNull.Value Then
                bolOrgDateiNichtGefunden = True
                PreviewPicture.Image = My.Forms.frmMain.Images.Images(CInt(dbArt.Tabelle.Rows(0).Item("BgbArt")))
            ElseIf System.IO.File.Exists(dbArt.Tabelle.Rows(0).Item("VordefinierterPfad").ToString) Then
                PreviewPicture.Image = Image.FromFile(dbArt.Tabelle.Rows(0).Item("VordefinierterPfad").ToString)
            Else
                bolOrgDateiNichtGefunden = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Closes without setting DialogResult to OK and without saving, so NeuIndex stays -1.
    ''' </summary>
    Private Sub AlteWerteSetzen()
        Call Close()
    End Sub
    Public Sub Schliessen()
        ' Nothing is written unless a handler marked a change. With the flag set, the path is
        ' cleared and NeuIndex is the BgbArt code. Otherwise the chosen path is stored and
        ' NeuIndex is looked up in frmMain.DicBaumNamenIndizes by that path.
        If ButtonPanel.HasChanged Then
            If bolOrgDateiNichtGefunden Then
                dbArt.Tabelle.Rows(0).Item("VordefinierterPfad") = DBNull.Value
                NeuIndex = CInt(dbArt.Tabelle.Rows(0).Item("BgbArt"))
            Else
                dbArt.Tabelle.Rows(0).Item("VordefinierterPfad") = strNeuDatei
                NeuIndex = frmMain.DicBaumNamenIndizes(strNeuDatei)
            End If
            Call dbArt.Speichern("", Nothing)
        End If
        DialogResult = DialogResult.OK
        Call Close()
    End Sub
    Private Sub btnfrei_Click(ByVal e As Object, ByVal g As System.EventArgs)
        Try
            If IconGrid.SelectedRows.Count = 0 Then
                MsgBox("Bitte Icon auswählen", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            Else
                strNeuDatei = IconGrid.SelectedRows(0).Cells(0).Value.ToString
                PreviewPicture.Image = Image.FromFile(strNeuDatei)
            End If
            dbArt.Tabelle.Rows(0).Item("VordefinierterPfad") = strNeuDatei
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    Private Sub btnStandard_Click(ByVal e As Object, ByVal g As System.EventArgs)
        Call Close()
    End Sub

    Private Sub btnöff_Click(ByVal e As Object, ByVal g As System.EventArgs) Handles FreeButton.Click
        Try
            ' The notice is only informational; the file dialog still opens afterwards.
            If DatabaseUpdater.AlreadyResolved Then
                Dim strT As String = "Aktualisierung/Erstellung vordefinierter Pfade/Icons aktuell nicht möglich."
                strT = strT & ResourceStrings.LookupString(237003)
                strT = strT & ResourceStrings.LookupString(236807)
                strT = strT & "werden. Zum Speichern muss jedoch NoEdit = True sein."

                MsgBox(strT, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
            Me.FileDialog.CheckFileExists = False
            Me.FileDialog.Title = "Datei für Beispielbild auswählen"
            Me.FileDialog.Filter = "manche Vorlagen (*.bmp)|*.bmp"
            Me.FileDialog.InitialDirectory = DatabaseUpdater.DataFolderPath
            Me.FileDialog.FileName = ""
            If Me.FileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                strOrgDatei = Me.FileDialog.FileName
                ' A new key takes the current image count as its index, and the image is appended
                ' right after, so key and list position match. With 8 images, the file maps to 8
                ' and lands at index 8.
                If Not frmMain.DicBaumNamenIndizes.ContainsKey(strOrgDatei) Then
                    Dim intNewIndex As Integer = My.Forms.frmMain.Images.Images.Count
                    frmMain.DicBaumNamenIndizes.Add(strOrgDatei, intNewIndex)
                End If
                Dim imgNeu As Image = Image.FromFile(strOrgDatei)
                My.Forms.frmMain.Images.Images.Add(imgNeu)
                PreviewPicture.Image = imgNeu
                bolOrgDateiNichtGefunden = False
                strNeuDatei = strOrgDatei
                ' Remembers the chosen folder as the start folder for the next dialog unless the
                ' data path is fixed.
                If DatabaseUpdater.FixedDataPath = False Then DatabaseUpdater.DataFolderPath = DocumentTools.GetDirectoryPart(Me.FileDialog.FileName)
                ButtonPanel.HasChanged = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Returns to the built-in image for the record's BgbArt; Schliessen will then clear
    ''' VordefinierterPfad.
    ''' </summary>
    Private Sub btnOrg_Click(sender As Object, e As EventArgs) Handles StandardButton.Click
        Try
            PreviewPicture.Image = My.Forms.frmMain.Images.Images(CInt(dbArt.Tabelle.Rows(0).Item("BgbArt")))
            ButtonPanel.HasChanged = True
            bolOrgDateiNichtGefunden = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Reads the path from column 0 of the selected row. With no row selected, the index access
    ''' throws and ends in the Catch.
    ''' </summary>
    Private Sub dgvIcons_CellContentClick(ByVal e As System.Object, ByVal g As System.Windows.Forms.DataGridViewCellEventArgs) Handles IconGrid.CellContentClick
        Try
            ButtonPanel.HasChanged = True
            bolOrgDateiNichtGefunden = False
            strNeuDatei = IconGrid.SelectedRows(0).Cells(0).Value.ToString
            PreviewPicture.Image = Image.FromFile(strNeuDatei)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        ' Opens the same help as F1 in KeyUp, here without the second argument.
        Call lorreVel.Hilfe.pdfNamedDest(Name)
    End Sub
End Class
