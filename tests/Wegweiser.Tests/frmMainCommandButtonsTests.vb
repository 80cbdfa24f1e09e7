Imports Wegweiser

''' <summary>
''' The main window's command buttons Modul-Editor, Prüftermine and Abmelden, clicked on frmMain as
''' it loads at start (no company database): the first two open the window of the active tab, the
''' third ends the SQL session.
''' </summary>
Public Class frmMainCommandButtonsTests
    Inherits GermanStartTests

    ''' <summary>Clicks the button on the given tab and returns the modal windows the click opened.</summary>
    Private Shared Function Click(ByVal button As Button, ByVal tab As AppGlobals.SelectedTabNames) As List(Of String)
        AppGlobals.ActiveTab = tab
        Using closer As New ModalCloser
            button.PerformClick()
            Settle()
            Return closer.Seen
        End Using
    End Function

    <Fact>
    Public Sub Module_editor_and_inspection_dates_open_by_the_tab_and_Abmelden_ends_the_session()
        Dim activeTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
        Dim fdb As lorreVel.DatenbankVerbindung = AppGlobals.FDB, dataConnection As lorreVel.DatenbankVerbindung = AppGlobals.DataConnection
        Using main As frmMain = OpenMain()
            Try
                Assert.Contains(Click(main.btnModulEditor, AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung), Function(s) s.StartsWith("GefBUAnwenderEditor"))
                Assert.Contains(Click(main.btnModulEditor, AppGlobals.SelectedTabNames.SiGePlanClassic), Function(s) s.StartsWith("frmSigeModuleditor"))
                Assert.Contains(Click(main.btnModulEditor, AppGlobals.SelectedTabNames.SiGePlanNeu), Function(s) s.StartsWith("frmSigeCL2Moduleditor"))
                Assert.Contains(Click(main.btnPrueftermine, AppGlobals.SelectedTabNames.PSA), Function(s) s.StartsWith("frmPruefTerminAuswahl"))
                ' Abmelden is shown in SQL mode, where the start has made the server connections.
                AppGlobals.FDB = New lorreVel.DatenbankVerbindung("SQLCLIENT")
                AppGlobals.DataConnection = New lorreVel.DatenbankVerbindung("SQLCLIENT")
                lorreVel.JVDB.gSQLAktUserID = 7
                Click(main.btnLogout, activeTab)
                Assert.Equal(-1, lorreVel.JVDB.gSQLAktUserID)
            Finally
                AppGlobals.ActiveTab = activeTab
                AppGlobals.FDB = fdb
                AppGlobals.DataConnection = dataConnection
            End Try
        End Using
    End Sub

End Class
