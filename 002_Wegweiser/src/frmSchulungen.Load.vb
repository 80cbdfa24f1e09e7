Imports lorreVel

Partial Public Class frmSchulungen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the training the caller set in ObjID (or a new one): the data holders the pieces
    ''' work with, rights and record lock (as OnCourseIndexChanged takes them), button bar and
    ''' navigator, then the grids and the record itself, as the instruction window does.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Database = New DBDaten(AppGlobals.FDB)
            _selectedIds = New List(Of Integer)
            _removedIds = New List(Of Integer)
            Bookings = New List(Of DocumentTools.DocumentEntry)

            AddHandler Me.FormClosing, AddressOf OnFormClosing
            AddHandler Me.KeyDown, AddressOf OnHelpKeyDown
            AddHandler Me.Shown, AddressOf OnFormResize

            ' Only the full right goes through the access check, which may lower it for this record.
            If ParameterState = 2 Then ParameterState = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
            AccessLevel = ParameterState

            If ObjID <> Nothing Then
                If Not DatabaseMaintenance.HasExistingLock("qualiUndSch", "QualifikationSchulung", ObjID) Then
                    MsgBox("Datensatz kann nicht gesperrt werden!", MsgBoxStyle.Information, "Info")
                    Me.Close()
                    Exit Sub
                End If
                SaveResult = DatabaseMaintenance.AcquireRecordLock("qualiUndSch", "Schulung_Hash_View", CInt(ObjID), "qualiUndSch.SchulungsID", ParameterState, True)
                If SaveResult = DatabaseMaintenance.LockResult.Failed Then
                    Me.Close()
                    Exit Sub
                End If
                ' A read-only lock forces AccessLevel 1.
                If SaveResult = DatabaseMaintenance.LockResult.ReadOnly Then AccessLevel = 1
            End If

            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            HeaderLabel.Visible = Not DatabaseUpdater.ShowNavigation
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            AddHandler ButtonBar.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf CloseForm
            'Navigation initiieren
            AddHandler JvCboNavII1.indexChanged, AddressOf OnCourseIndexChanged
            Me.AcceptButton = ButtonBar.AcceptControl
            MyBase.CancelButton = ButtonBar.CancelControl

            InitGridColumns()
            ResizeControlHeights()

            ' While _isLoading is True the TextChanged handlers do not set HasChanged.
            _isLoading = True
            UpdateForm()
            _isLoading = False
            ButtonBar.HasChanged = False

            ' A copy starts from the loaded record as a new one.
            If doCopy Then ResetToNewEntry()

            DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls, True)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
