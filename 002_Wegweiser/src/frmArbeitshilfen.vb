' Hosts a small tools window whose option buttons open fixed named destinations in the help PDF,
' and whose launch button starts an external program. The program path comes from the ini file or
' from the registry, depending on DatabaseUpdater.AlreadyResolved. Load sets the fonts, icons and
' colours, the close button swaps its image on hover, and closing saves the window position to
' My.Settings. F1 opens help and Escape closes the window.
Imports System.IO
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.SQLWerte

Public Class frmArbeitshilfen

    ''' <summary>
    ''' Inner margin passed to sbBckCol when painting, scaled by the UI factor so that it grows with
    ''' the display scaling.
    ''' </summary>
    Private innenOffset As Short = 35 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' Computed once when the form is constructed, so later resizing does not change the width
    ''' passed to sbBckCol.
    ''' </summary>
    Private breiteRechts As Short = Me.Width / 3

    Private Sub frmArbeitshilfen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Font = gFntStd

        If DatabaseUpdater.DebugMode Then
            DatabaseUpdater.IncrementEntryCount(Me.Name)
        End If

        Me.Icon = My.Resources.vzk

        ' The logo thumbnail is half of the scaled X and Y offsets in each direction.
        Me.LogoPanel.BackgroundImage = My.Resources.vwz.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        Me.CloseButton.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        ' The Tag travels with this image, which the hover and leave handlers pass to
        ' btnPics.getBtnPic.
        Me.CloseButton.Image.Tag = ckCloseBtn
        Me.OptionsGroup.BackColor = bCol
        Me.LaunchGroup.BackColor = bCol
        FilmPictureBox.Visible = False

        ' Mouse Over wie in Tab "Sonstiges"
        HintToolTip.SetToolTip(FilmPictureBox, "Informieren Sie sich über das TORNEVEX-FilmArchiv.")

    End Sub

    Private Sub CloseButton_MouseHover(sender As Object, e As EventArgs) Handles CloseButton.MouseHover
        ' Replaces the current image with the variant getBtnPic returns for the hover state
        ' (True); MouseLeave requests the False variant.
        DirectCast(sender, Button).Image = btnPics.getBtnPic((DirectCast(sender, Button)).Image, True)
    End Sub

    Private Sub CloseButton_MouseLeave(sender As Object, e As EventArgs) Handles CloseButton.MouseLeave
        DirectCast(sender, Button).Image = btnPics.getBtnPic((DirectCast(sender, Button)).Image, False)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' All background painting is delegated to sbBckCol, using the scaled inner offset and the
        ' right-hand width.
        sbBckCol(Me, e, Me.innenOffset, Me.breiteRechts, 0, 0)

    End Sub


    Private Sub frmArbeitshilfen_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' Exit Sub ends handling after F1, so the Escape check is not reached for that key.
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If

        If e.KeyCode = Keys.Escape Then 'Einzige Form, die mit ESC geschlossen werden kann 
            Me.Close()
        End If
    End Sub

    Private Sub frmArbeitshilfen_closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Location in den Einstellungen abspeichern
        With My.Settings
            ' Only the Location is stored; the next use of this setting would restore the window
            ' where it was closed.
            .frmArbeitshilfen = Me.Location
            .Save()
        End With
        Application.DoEvents()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each option button opens the help PDF at one fixed named destination.
    ''' </summary>
    Private Sub FirstOptionButton_Click(sender As Object, e As EventArgs) Handles FirstOptionButton.Click
        lorreVel.Hilfe.pdfNamedDest("072002008")
    End Sub

    Private Sub SecondOptionButton_Click(sender As Object, e As EventArgs) Handles SecondOptionButton.Click
        'Hier Unterweisung Gefahrenstoffe
        lorreVel.Hilfe.pdfNamedDest("072002041")
    End Sub

    Private Sub FifthOptionButton_Click(sender As Object, e As EventArgs) Handles FifthOptionButton.Click
        lorreVel.Hilfe.pdfNamedDest("072002012")
    End Sub


    Private Sub LaunchButton_Click(sender As Object, e As EventArgs) Handles LaunchButton.Click

        Dim pArbeitshilfen As New Process
        Dim ProgDatei As String = ""
        Dim pos As Integer

        ' When ShowCompletionNotice returns True, the click ends without launching anything.
        If DocumentTools.ShowCompletionNotice() Then Exit Sub

        Try

            ' An already resolved install reads the program path from the ini file; otherwise it
            ' comes from the registry under ModGlobal.gCnstRegKey.
            If DatabaseUpdater.AlreadyResolved = True Then
                ProgDatei = clsIni.getIniVal(sKomp, sArbeitshilfen, clsIni.getBraveRioIniPath & iniName)
                If ProgDatei = "" Then
                    MsgBox(sIniException, MsgBoxStyle.Information, sArbeitshilfen)
                Else

                    ' The ini path is rewritten only when this machine is not the server.
                    If Not SQLWerte.locMacIsWwServer Then
                        'Hole alles bis einschließlich sPGDIR
                        'dh vom file-share werden die Daten so nicht gefunden

                        pos = ProgDatei.IndexOf(clsGlob.sPGDIR)
                        MsgBox(clsIni.getBraveRioIniPath)
                        If pos = -1 Then
                            ' ProgDatei is cleared here, so the File.Exists check below fails and
                            ' the not-found message is shown with an empty path.
                            MsgBox(elinkNFound, MsgBoxStyle.Information, sArbeitshilfen) 'Abbruch: e-link.exe nicht gefunden
                            'in dev wird funktion gefunden, aber hier der pfad net erstellt
                            'dadurch wird der Fehler weiter geworfen
                            ProgDatei = ""
                        Else
                            ' Everything from sPGDIR onward is kept and put under the local komp
                            ' path. For example, "S:\x\" & sPGDIR & "\a.exe" becomes
                            ' getBraveRioIniPath & sPGDIR & "\a.exe".
                            ProgDatei = ProgDatei.Substring(pos, ProgDatei.Length - pos)
                            ProgDatei = clsIni.getBraveRioIniPath & ProgDatei
                        End If
                    End If

                    ' Starting only after the existence check means a bad path produces a message
                    ' rather than a Process exception.
                    If File.Exists(ProgDatei) Then
                        pArbeitshilfen.StartInfo.FileName = ProgDatei
                        pArbeitshilfen.Start()
                    Else
                        MsgBox(fNichtGf & ProgDatei.ToString & folderRecAdmin, MsgBoxStyle.Information, sArbeitshilfen) 'kein work-Ordner
                    End If
                End If
            Else
                ' The key is opened read-only under HKEY_LOCAL_MACHINE; a Nothing result means the
                ' key is absent or could not be opened.
                Dim pKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(ModGlobal.gCnstRegKey,
                                                        False)
                If pKey Is Nothing Then
                    MsgBox(versErstVon & My.Application.Info.Version.Major.ToString & noKeppii)
                Else
                    If pKey.GetValue(clsGlob.sPGDIR) Is Nothing Then
                        MsgBox(elinkNFound, MsgBoxStyle.Information, sArbeitshilfen)
                        Exit Sub
                    Else
                        ' The registry value and sAswDefault are joined with no separator added,
                        ' so the stored directory must already end in one.
                        Dim RegSchluesselUndlink As String = pKey.GetValue(clsGlob.sPGDIR).ToString & sAswDefault
                        If Not System.IO.File.Exists(RegSchluesselUndlink) Then
                            MsgBox(elinkNFound, MsgBoxStyle.Information, sArbeitshilfen)
                            Exit Sub
                        End If
                        pArbeitshilfen.StartInfo.FileName = RegSchluesselUndlink
                        pArbeitshilfen.Start()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception from either branch lands here with ProgDatei as context; in the
            ' registry branch that is still the empty string.
            Call clsJvErr.jvErr(ex, True, ProgDatei, "", False, sIniFehler)
        End Try


    End Sub

    Private Sub ThirdOptionButton_Click(sender As Object, e As EventArgs) Handles ThirdOptionButton.Click
        'Unterweisung Betriebsanweisungen
        lorreVel.Hilfe.pdfNamedDest("072002076")
    End Sub

    Private Sub HelpPictureBox_Click(sender As Object, e As EventArgs) Handles HelpPictureBox.Click
        ' Opens help at the named destination matching this form's Name, which is the same target
        ' F1 uses.
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub FilmPictureBox_Click(sender As Object, e As EventArgs) Handles FilmPictureBox.Click
        ' Shows the film for this form's Name; the picture box is hidden on Load, so it must be
        ' made visible elsewhere before this can be clicked.
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub FourthOptionButton_Click(sender As Object, e As EventArgs) Handles FourthOptionButton.Click
        lorreVel.Hilfe.pdfNamedDest("072002005")
    End Sub

End Class
