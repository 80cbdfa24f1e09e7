' Shows one mblLst record in a Windows form and keeps a database record lock on it while it is
' open. On load, the form checks the user's access level and locks ObjID, then fills the controls
' through HoleDaten. Picking another record in the navigation combo locks the new id and releases
' the old one, or restores the old selection if the lock fails. Closing the form releases the lock
' for ObjID. The shared mblStatSetback sends a delete request to the record's URL. On a success
' reply it rewrites the status and list rows, deletes the upload folder and refreshes the JSON and
' cloud state.
Option Strict Off
Option Explicit On

Imports System.IO
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.clsWeb

Public Class frmMblVorgang


    ''' <summary>
    ''' Id of the shown record as text; Nothing means no record and no lock. It is converted with
    ''' CInt in several places, so any other value must be numeric.
    ''' </summary>
    Public ObjID As String = Nothing
    ''' <summary>
    ''' MassnahmenCD of the loaded row; the setback button passes it to mblStatSetback.
    ''' </summary>
    Dim CD_UID As String = ""
    'Daten Schutzgrad Neben diesem Formuilar nicht geladen werden soll.
    Dim sngSchutzgrad As Integer = 2
    'Daten Schutzgrad des Formulars
    Dim sngFrmSchutzgrad As Integer = 2

    ''' <summary>
    ''' Result of the latest AcquireRecordLock. It starts as Ja, so a form opened without ObjID is
    ''' not read-only because of the lock.
    ''' </summary>
    Dim _ergDBSave As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.Ja
    ''' <summary>
    ''' Combo index of the loaded record; used to restore the selection when a switch is refused.
    ''' </summary>
    Dim lngListIndex As Integer

    ''' <summary>
    ''' Data object used only by SetLeseSperrungen to read and save the row.
    ''' </summary>
    Dim datMblLst As DBDaten = New DBDaten(AppGlobals.FDB)

    Private Sub frmMblVorgang_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            ' Access level 0 closes the form at once; HoleDaten makes the form read-only for a
            ' level below 2.
            sngSchutzgrad = AppGlobals.GetAccessRight("frmMblVorgang")
            'wenn man nicht die nötigen Rechte hat das Formular zu nutzen ... 
            If sngSchutzgrad = 0 Then
                Me.Close()
                Exit Sub
            End If

            ' The navigation combo and the title label show alternately; HoleDaten may switch them
            ' again.
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            JvLblTtl1.Visible = Not DatabaseUpdater.ShowNavigation

            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            Me.Icon = My.Resources.Icon1
            Me.Panel1.BackgroundImage = My.Resources.img_ww.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX,
                                                                              DatabaseUpdater.ScaledOffsetY,
                                                                              AppGlobals.ThumbnailCallback, IntPtr.Zero)


            AddHandler ButtonBar.SchliessenClick, AddressOf CtlDreiButtonsSchliessenClick
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf ctlDreiButtonsAlteWerteSetzen
            AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1SelectedIndexChanged

            Me.AcceptButton = ButtonBar.btnOK
            Me.CancelButton = ButtonBar.btnCancel

            ' The lock is taken before HoleDaten so that the read-only decision there can use its
            ' result. Without ObjID, no lock is taken and _ergDBSave stays Ja.
            If ObjID <> Nothing Then
                'Schutzgrad des Datensatzes mblLst ermitteln
                _ergDBSave = DatabaseMaintenance.AcquireRecordLock("dbMBl", "mblLst", CInt(ObjID), clsResourceManager.getMsg("NEUE_MASSNAHMEN"), sngSchutzgrad, True)
                ' On Nein the form closes; FormClosing then still calls ClearRecordLock for this
                ' ObjID.
                If _ergDBSave = DatabaseMaintenance.LockResult.Nein Then
                    'Ihre Rechte reichen nicht aus um diese Aktion auszuführen." 
                    Me.Close()
                    Exit Sub
                End If
            End If
            HoleDaten()
            ' Cleared after loading so that filled controls do not count as user changes.
            ButtonBar.HasChanged = False
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, clsResourceManager.getMsg("FEHLER"))
        End Try

    End Sub



    ''' <summary>
    ''' Closes without writing anything.
    ''' </summary>
    Private Sub ctlDreiButtonsAlteWerteSetzen()
        Me.Close()
    End Sub


    Private Sub CtlDreiButtonsSchliessenClick()
        ' With pending changes, SetLeseSperrungen writes before closing; FormClosing releases the
        ' lock.
        If ButtonBar.HasChanged = True Then SetLeseSperrungen()
        Me.Close()
    End Sub


    Private Sub JvCboNavII1SelectedIndexChanged()
        Try
            Dim blnOK As Boolean = False
            If ButtonBar.HasChanged = True Then
                ' Answering No drops the pending changes.
                If MsgBox(clsResourceManager.getMsg("DIE_AENDERUNGEN_WURDEN_NOCH_NICHT_GESPEICHERT_SOLLEN_SIE_JETZT_SPEICHERN"), MsgBoxStyle.YesNo, clsResourceManager.getMsg("SPEICHERN")) = MsgBoxResult.Yes Then SetLeseSperrungen()
            End If

            ' Keeps the previous id so that it can be restored if the switch is refused.
            Dim lngID As Integer = CInt(ObjID)
            ObjID = DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            ' Choosing the record that is already loaded does nothing more.
            If lngID = CInt(ObjID) Then Exit Sub

            'Schutzgrad des Datensatzes mblLst ermitteln
            If DatabaseMaintenance.HasExistingLock("dbMBl", "mblLst", ObjID) = False Then
                MsgBox(clsResourceManager.getMsg("DIEMASSNAANDEREN_BENUTZERINZWISCHENZEITGELOESCHTODERISTNICHTFREIGEGEBEN_BITTESPAETERERNEUTVERSUCHEN"), MsgBoxStyle.Information, clsResourceManager.getMsg("ACHTUNG"))
                blnOK = True

            End If
            _ergDBSave = DatabaseMaintenance.AcquireRecordLock("dbMBl", "mblLst", CInt(ObjID),
                                                               clsResourceManager.getMsg("MASSNAHME_WECHSELN"),
                                                               sngSchutzgrad, True)
            If _ergDBSave = DatabaseMaintenance.LockResult.Nein Then blnOK = True
            ' Refused switch: any lock just taken on the new id is released and the old id and
            ' index come back. Example: record 12 is loaded, the user picks 15 and gets Nein, so
            ' ObjID is "12" again and the combo returns to lngListIndex.
            If blnOK = True Then
                If _ergDBSave <> DatabaseMaintenance.LockResult.Nein Then DatabaseMaintenance.ClearRecordLock("dbMBl", "mblLst", ObjID)
                ObjID = lngID.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = lngListIndex
                Exit Sub
            Else
                ' Successful switch: the new lock is kept and the old record's lock is released.
                DatabaseMaintenance.ClearRecordLock("dbMBl", "mblLst", lngID.ToString)   'Alten Datensatz freigeben

            End If

            HoleDaten()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, clsResourceManager.getMsg("FEHLER"))
        End Try
    End Sub

    Private Sub HoleDaten()
        Try
            Dim datMblLstSub As New DBDaten(AppGlobals.FDB)
            ' The query is built from a resource string, ObjID and a second resource string.
            Dim strSusp As String = clsResourceManager.getMsg("SELECT_TKSTLANG_PLANAME_VRGSTATUSID_MSDLAUFZEIT_CREATEDAT_MASSNAHMENCD") _
                          + ObjID + clsResourceManager.getMsg("AND_GEL_NICHT_1")
            Dim blnOK As Boolean = datMblLstSub.HoleDaten(strSusp, True, False)
            ' With no row, the controls keep their old values and CD_UID is unchanged.
            If datMblLstSub.Tabelle.Rows.Count > 0 Then
                DatabaseUpdater.LoadControlsFromRow(datMblLstSub.Tabelle.Rows(0), Me.Controls)
                CD_UID = datMblLstSub.Tabelle.Rows(0)(FID_Mbl.mblLstMassnahmenCD).ToString

            'Text des VorgangsStatus aus DB holen
            StatusBox.Text = getMblStatusText(AppGlobals.FDB, CInt(datMblLstSub.Tabelle.Rows(0)(FID_Mbl.mblLstVrgStatusID)), CInt(datMblLstSub.Tabelle.Rows(0)(FID_Mbl.mblLstMsdLaufzeit)), True)
            ' The setback button shows only when the status text begins with TheVorgangPossov.
            If StatusBox.Text.StartsWith(TheVorgangPossov) Then SetbackButton.Visible = True Else SetbackButton.Visible = False 'rueckspielen möglich

            'Laufzeit des Vorgangs ermitteln
            Dim inttage As Integer = DateDiff(DateInterval.Day, CDate(datMblLstSub.Tabelle.Rows(0)(FID_Mbl.mblLstCreatedAt)), Date.Today)
            DurationBox.Text = inttage.ToString
            End If

            ' The navigation combo is used only with more than one list entry and an ObjID;
            ' otherwise the title label shows name and id.
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                lngListIndex = JvCboNavII1.NavComboBox.SelectedIndex
                JvCboNavII1.bolInit = True
                ' The form becomes read-only when the access level is below 2 or the lock result
                ' is numerically below 2. It becomes editable only with level 2 and Ja; otherwise
                ' it keeps its earlier value.
                If sngSchutzgrad < 2 Or _ergDBSave < 2 Then
                    sngFrmSchutzgrad = 1
                End If
                If sngSchutzgrad = 2 And _ergDBSave = DatabaseMaintenance.LockResult.Ja Then
                    sngFrmSchutzgrad = 2
                End If
            Else
                JvCboNavII1.Visible = False
                JvLblTtl1.Visible = True

                Dim strTitle As String = PlanNameBox.Text + " / " + UidBox.Text
                ' A title over 33 characters is cut to 30 plus "...", so 40 characters become 33.
                ' Titles of 31 to 33 characters stay whole.
                If strTitle.Length > 33 Then
                    strTitle = strTitle.Substring(0, 30) + "..."
                End If
                JvLblTtl1.setText(strTitle, 40)
                UrlBox.Focus()

                ' Without navigation, only the access level decides; the lock result is not used.
                sngFrmSchutzgrad = sngSchutzgrad

            End If

            ' The tooltip shows the full text of the selected entry. An empty or differently typed
            ' selection throws, and the Catch reports it.
            ToolTip1.SetToolTip(JvCboNavII1.NavComboBox, DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)
            If sngFrmSchutzgrad < 2 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If

            ButtonBar.HasChanged = False 'sonst kommt beim Verlassen eine Nachricht ... 


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, clsResourceManager.getMsg("FEHLER"))
        End Try
    End Sub


    ''' <summary>
    ''' es wird einfach der setback im MblStatus geführt
    ''' </summary>
    Public Shared Function mblStatSetback(_uid As String, Optional silent As Boolean = True) As String
        ' An empty result means no check has failed; each later step runs only while it stays
        ' empty.
        mblStatSetback = ""
        ' The loop runs once; it lets Cancel skip all work and return an empty string.
        Do
            If silent = False Then
                If MsgBox(clsResourceManager.getMsg("MASSNAHME_WIRD_AUF_VORZUSTAND_ZURueCKGESETZT"), MsgBoxStyle.OkCancel, clsResourceManager.getMsg("STATUSRueCKSPIELEN")) = MsgBoxResult.Cancel Then Exit Do
            End If

            Try
                ' Doubles single quotes because the id is put directly into the SQL text.
                Dim strUid As String = Replace(_uid, "'", "''")
                Dim dat As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim datMbl As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim datMblStat As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim strMbl As String = clsResourceManager.getMsg("SELECT_FROM_MBLLST_WHERE_MASSNAHMENCD_LIKE_") + strUid + clsResourceManager.getMsg("AND_GEL_NICHT_1")
                ' dat and datMbl hold the same query result. datMbl supplies the status id and
                ' credentials; dat supplies the upload path and takes the updated fields.
                dat.HoleDaten(clsResourceManager.getMsg("SELECT_FROM_MBLLST_WHERE_MASSNAHMENCD_LIKE_") + strUid + clsResourceManager.getMsg("AND_GEL_NICHT_1"), True, False)
                datMbl.HoleDaten(strMbl, True, False)
                If dat.Tabelle.Rows.Count = 0 Then mblStatSetback = clsResourceManager.getMsg("SORRY_MASSNAHME_KANN_NICHT_ZURueCKGESETZT_WERDEN")
                If datMbl.Tabelle.Rows.Count = 0 Then mblStatSetback = "SORRY, MASSNAHME KANN NICHT ZURüCKGESETZT WERDEN. (2)"
                If mblStatSetback = "" Then datMblStat.HoleDaten(clsResourceManager.getMsg("SELECT_FROM_MBLSTATUS_WHERE_VRGSTATUSID__") + datMbl.Tabelle.Rows(0)(FID_Mbl.mblLstVrgStatusID).ToString, True, False)
                If mblStatSetback = "" AndAlso datMblStat.Tabelle.Rows.Count = 0 Then mblStatSetback = "SORRY, MASSNAHME KANN NICHT ZURüCKGESETZT WERDEN. (3)"
                If mblStatSetback = "" Then
                    Dim mblUrl As String = datMbl.Tabelle.Rows(0)(FID_Mbl.mblLstUrl).ToString
                    Dim mblUsr As String = datMbl.Tabelle.Rows(0)(FID_Mbl.mblLstUsr).ToString
                    ' Password and project are stored encrypted and are decrypted before the
                    ' request.
                    Dim mblPsw As String = clsVerschl.TextEntschluesseln(datMbl.Tabelle.Rows(0)(FID_Mbl.mblLstPsw).ToString)
                    Dim mblPrj As String = clsVerschl.TextEntschluesseln(datMbl.Tabelle.Rows(0)(FID_Mbl.mblLstPrj).ToString)
                    mblStatSetback = httpWebRqDel(mblUrl,
                                                  mblPsw,
                                                  mblPrj,
                                                  mblUsr,
                                                  _uid, "")
                    ' A success reply either begins with GL_AD or contains the resource message;
                    ' any other reply is returned and shown unchanged.
                    If mblStatSetback.StartsWith(GL_AD) Or mblStatSetback.Contains(clsResourceManager.getMsg("OK_MS_OF_CREATED_PROCESS_INSTANCE_")) Then
                        Dim di As New DirectoryInfo(dat.Tabelle.Rows(0)(FID_Mbl.mblLstUploadPath).ToString)
                        ' Deletes the upload folder with all its contents.
                        If di.Exists Then di.Delete(True)
                        ' The status row's Laufzeit is set to 0 and its status code emptied. The
                        ' list row moves its old Laufzeit into ErgVrgStatusID, sets Laufzeit to 6
                        ' and both dates to today.
                        datMblStat.Tabelle.Rows(0)(FID_Mbl.mblLstMsdLaufzeit) = 0
                        datMblStat.Tabelle.Rows(0)(FID_Mbl.mblLstMsdStatusCd) = ""
                        dat.Tabelle.Rows(0)(FID_Mbl.mblLstErgVrgStatusID) = dat.Tabelle.Rows(0)(FID_Mbl.mblLstMsdLaufzeit)
                        dat.Tabelle.Rows(0)(FID_Mbl.mblLstMsdLaufzeit) = 6
                        dat.Tabelle.Rows(0)(FID_Mbl.mblLstCreatedAt) = Today
                        dat.Tabelle.Rows(0)(FID_Mbl.mblLstUpdatedAt) = Today
                        ' The status row is saved before the list row.
                        datMblStat.Speichern("", Nothing)
                        dat.Speichern("", Nothing)
                        Dim slt As New clsJvSqLite
                        Dim art As String = datMblStat.Tabelle.Rows(0)(FID_Mbl.mblLstArt).ToString
                        Dim mblCd As String = datMblStat.Tabelle.Rows(0)(FID_Mbl.mblLstMbl).ToString
                        ' The JSON name is the full SQLite database name with its last segment
                        ' dropped, plus a resource suffix.
                        Dim dbhash As String = AppGlobals.DropLastSegment(slt.slGetFullDBName(mblCd & ResourceStrings.LookupString(29327) & art,
                                                                       DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False), 1)) & clsResourceManager.getMsg("VAR_JSON")
                        ' The JSON is refreshed before the cloud check runs.
                        clsMbl.updateJson2(DatabaseUpdater.AlreadyResolved, _uid, art, dbhash, AppGlobals.FDB)
                        Dim lstMsg As Generic.List(Of String) = clsMbl.mblChkCloud(AppGlobals.FDB, False)
                        mblStatSetback = clsResourceManager.getMsg("MASSNAHME_WURDE_AUF_VORZUSTAND_ZURueCKGESETZT_")
                    End If
                End If
                ' Shows either the failure text, the server reply or the success message. A Cancel
                ' or an exception skips it.
                MsgBox(mblStatSetback)
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, clsResourceManager.getMsg("FEHLER"))
            End Try
            Exit Do
        Loop
    End Function

    Private Sub SetLeseSperrungen()
        Try

            ' Rows(0) requires the query to return a row for ObjID; otherwise the Catch reports
            ' the error.
            Dim blnOK As Boolean = datMblLst.HoleDaten(clsResourceManager.getMsg("SELECT_ID__0_GEL_NICHT_FROM_MBLLST_WHERE_ID_LIKE_") + ObjID, True, False)

            ' Only GenauigkeitCd is written, set to 1; this is all the save does with the form's
            ' changes.
            datMblLst.Tabelle.Rows(0)(FID_Mbl.mblLstGenauigkeitCd) = 1

            datMblLst.Speichern("", Nothing)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, clsResourceManager.getMsg("FEHLER"))
        End Try
    End Sub

    Private Sub txtErgVrgStatusID_TextChanged(sender As Object, e As EventArgs) Handles UrlBox.TextChanged
    End Sub

    Private Sub txtVrgStatusID_TextChanged(sender As Object, e As EventArgs) Handles PlanNameBox.TextChanged
    End Sub


    ''' <summary>
    ''' Shows UrlBox in the mandatory colour while it is empty and copies its text into the title.
    ''' </summary>
    Private Sub txtPlanName_TextChanged()
        If UrlBox.Text = "" Then
            UrlBox.BackColor = colMndFld

        Else
            UrlBox.BackColor = Color.White

        End If
        JvLblTtl1.setText(UrlBox.Text, 40)
    End Sub

    Private Sub btnSetback_Click(sender As Object, e As EventArgs) Handles SetbackButton.Click
        ' The reply text is dropped; reloading refreshes the status text and the setback button.
        Dim myRes As String = mblStatSetback(CD_UID, False)
        Me.HoleDaten()
    End Sub

    Private Sub frmMblVorgang_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' When CloseNachricht is False, the close is cancelled and the lock stays.
            If Me.ButtonBar.CloseNachricht = False Then
                e.Cancel = True
                Exit Sub
            End If
            ' Without ObjID there is no lock to release.
            If ObjID = Nothing Then Exit Sub
            'Sperre freigeben.
            DatabaseMaintenance.ClearRecordLock("dbMBl", "mblLst", ObjID)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, clsResourceManager.getMsg("FEHLER"))
        End Try

    End Sub

End Class
