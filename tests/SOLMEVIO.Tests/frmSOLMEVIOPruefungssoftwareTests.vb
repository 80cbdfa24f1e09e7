''' <summary>
''' The main window as Wegweiser opens it. Here the Attendant can't be made (its DBConnector finds
''' no OLE DB providers on this host), so the window reports that in a message box and stays open.
''' </summary>
Public Class frmSOLMEVIOPruefungssoftwareTests

    <Fact>
    Public Sub Shows_ReportsTheMissingCatalogueHost_AndStaysOpen()
        Dim lstMeldungen As New List(Of String)
        Dim objTimer As New Timer With {.Interval = 200}
        ' Closes every other window (the message box) and notes its caption.
        AddHandler objTimer.Tick, Sub()
                                      For Each frmOffen As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                          If Not TypeOf frmOffen Is frmSOLMEVIOPruefungssoftware Then
                                              lstMeldungen.Add(frmOffen.Text)
                                              frmOffen.Close()
                                          End If
                                      Next
                                  End Sub
        Using frm As New frmSOLMEVIOPruefungssoftware
            objTimer.Start()
            frm.Show()
            Dim datEnde As Date = Date.Now.AddSeconds(20)
            While lstMeldungen.Count = 0 AndAlso Date.Now < datEnde
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            objTimer.Stop()

            Assert.Single(lstMeldungen)
            Assert.True(frm.Visible)
            Assert.False(frm.IsDisposed)
            Assert.Contains(frm.Controls.Cast(Of Control)(), Function(c) TypeOf c Is EditorAufgabenheft)
        End Using
    End Sub

End Class
