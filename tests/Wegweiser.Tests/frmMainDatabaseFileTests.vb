''' <summary>
''' A company-database file dropped on frmMain in server mode is opened as the start opens its
''' database: fdbVerbinden takes the file. (SQL › Benutzer wechseln hands its choice to the same
''' routine, but on this host its own login check ends at OleDb first.) The server-mode connections
''' are made as the start's checks make them; no server runs here, so no database opens.
''' </summary>
Public Class frmMainDatabaseFileTests
    Inherits GermanStartTests

    <Fact>
    Public Sub A_dropped_database_file_is_opened_as_the_start_opens_its_database()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "Firma.wad")
        IO.File.WriteAllText(file, "")
        Dim folder As String = DatabaseUpdater.DataFolderPath
        Using closer As New ModalCloser, main As frmMain = OpenMain()
            DatabaseUpdater.AlreadyResolved = True
            AppGlobals.DataConnection = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
            AppGlobals.ExportConnection = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
            AppGlobals.FDB = AppGlobals.ExportConnection
            AppGlobals.RestoredDatabasePath = Nothing
            Try
                Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {file}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
                GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, New Object() {drop})
                Assert.Null(AppGlobals.RestoredDatabasePath)
                Assert.True(main.lblNoDbTxt.Visible)
            Finally
                DatabaseUpdater.AlreadyResolved = False
                AppGlobals.DataConnection = Nothing
                AppGlobals.ExportConnection = Nothing
                AppGlobals.FDB = Nothing
                DatabaseUpdater.DataFolderPath = folder
            End Try
        End Using
    End Sub

End Class
