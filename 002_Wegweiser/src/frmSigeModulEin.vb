' Shows a dialog for choosing a module number that is still free, built from the module
' descriptions 1 to GetMaxSGPModule. On load, the highest stored module number and the document ID
' are read; the Sigeneu flag picks the query variant. OK and Abort hand the result back through
' AppGlobals fields and DialogResult, which the caller reads after the dialog closes. The window
' position is saved to settings whenever the form closes.
Imports lorreVel
Imports lorreVel.modShared

Public Class frmSigeModulEin
    ''' <summary>
    ''' Height of the painted background band scales with the UI factor, e.g. 34 at scale 1 or 51 at
    ''' scale 1.5.
    ''' </summary>
    Private backgroundHeight As Short = 34 * DatabaseUpdater.UiScale
    Public Sigeneu As Boolean
    Public strHelp As String = ""

    Private Sub frmSigeModulEin_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' The help target is the form name with strHelp appended, so callers can set strHelp
            ' to reach a more specific section than the help icon opens.
            Hilfe.pdfNamedDest(Me.Name & strHelp, "")
        End If
    End Sub

    Private Sub frmSigeModulEin_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            Dim lastNumber As Long = 0
            Dim moduleData As New DBDaten(AppGlobals.FDB)
            Dim documentData As New DBDaten(AppGlobals.FDB)

            If DatabaseUpdater.DebugMode Then
                DatabaseUpdater.IncrementEntryCount(Me.Name)
            End If
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                Me.CenterToParent()
            End If
            Me.Icon = My.Resources.ico16
            If Sigeneu Then
                moduleData.HoleDaten("SELECT SGPModNr FROM SGPModul ORDER BY SGPModNr DESC ", True, False)
                documentData.HoleDaten("SELECT SGPDokID FROM SGPDokument WHERE SGPDokNr ='" & clsAModule.SGPDocumentNumber & "'", True, False)
            Else
                moduleData.HoleDaten("SELECT SGPModNr FROM SGPModul WHERE SGPModBez LIKE 'Modul%' ORDER BY SGPModNr DESC", True, False)
                documentData.HoleDaten("SELECT SGPDokID FROM SGPDokument WHERE SGPDokNr ='" & clsAModule.SGPDocumentNumber & "' AND SGPDokBed = 'Modul-Zuordnung'", True, False)
            End If
            ' If the highest stored number already equals the maximum, no module is free, so the
            ' list stays empty and loading stops here.
            If CLng(moduleData.Tabelle.Rows(0).Item(0).ToString) = clsAModule.GetMaxSGPModule Then
                MsgBox("Es exsitieren bereits alle " & clsAModule.GetMaxSGPModule & " Module.", MsgBoxStyle.Exclamation, "Mögliche Aktion")
                Exit Sub
            End If
            If documentData.AnzahlZeilen > 0 Then
                If documentData.Tabelle.Rows(0).Item(0) IsNot DBNull.Value Then
                    ' Digits from the third character on give the last assigned number, e.g. an ID
                    ' reading "AB7" yields 7; if parsing fails, lastNumber is 0.
                    Long.TryParse(Mid(documentData.Tabelle.Rows(0).Item(0).ToString, 3), lastNumber)
                End If
            End If

            For moduleNumber As Long = 1 To clsAModule.GetMaxSGPModule

                Dim moduleText As String = clsAModule.DescribeLongModule(moduleNumber)
                ' wenn die Modulnummer noch nicht existiert
                If moduleNumber > lastNumber Then
                    FreeModuleComboBox.Items.Add(moduleText)
                Else
                    Dim moduleCheck As New DBDaten(AppGlobals.FDB)
                    If Sigeneu Then
                        moduleCheck.HoleDaten("SELECT SGPModNr FROM SGPModul WHERE SGPModBez = '" & Replace(moduleText, "'", "''") & "' ", True, False)
                    Else
                        moduleCheck.HoleDaten("SELECT SGPModNr FROM SGPModul WHERE SGPModBez = '" & Replace(moduleText, "'", "''") & "' ", True, False)
                    End If
                    If moduleCheck.AnzahlZeilen = 0 Then
                        FreeModuleComboBox.Items.Add(moduleText)
                    End If
                End If
            Next

            FreeModuleComboBox.SelectedIndex = 0

            TitleLabel.ForeColor = AppGlobals.TabColor

            TitleLabel.Font = gFntTtl3

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "680pafOC")
        End Try

    End Sub

    Private Sub AbortButton_Click(sender As Object, e As EventArgs) Handles AbortButton.Click
        AppGlobals.ProductName = ""
        ' The value 2 equals DialogResult.Cancel, so the caller sees a cancelled dialog with an
        ' empty ProductName.
        Dim cancelResult As Integer = 2 'Abbrechen
        DialogResult = cancelResult
        Close()
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        AppGlobals.ProductName = FreeModuleComboBox.Text
        ' With the module prefix, the title takes the first five characters, otherwise four,
        ' trimmed of trailing spaces.
        If String.Equals(Mid(ExistingModuleComboBox.Text, 1, 2), clsAModule.ModulePrefix) Then
            AppGlobals.ApplicationTitle = RTrim(Mid(ExistingModuleComboBox.Text, 1, 5))
        Else
            AppGlobals.ApplicationTitle = RTrim(Mid(ExistingModuleComboBox.Text, 1, 4))
        End If
        DialogResult = DialogResult.OK
        Close()

    End Sub

    Protected Overloads Overrides Sub OnPaint(e As PaintEventArgs)
        sbBckCol(Me, e, backgroundHeight, CShort(Me.Width / 3), 0, 0)
    End Sub

    Private Sub frmSigeModulEin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        With My.Settings
            .frmSigeModulEin = Me.Location
            My.Settings.Save()
        End With
    End Sub

    Private Sub HelpPictureBox_Click(sender As Object, e As EventArgs) Handles HelpPictureBox.Click
        Call lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

End Class
