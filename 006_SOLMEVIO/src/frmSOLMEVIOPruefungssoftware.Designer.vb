<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSOLMEVIOPruefungssoftware
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbGenerieren = New System.Windows.Forms.ToolStripButton()
        Me.tsbAuswahlAufheben = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbLoesungenFreigeben = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGesamtkatalog = New System.Windows.Forms.ToolStripButton()
        Me.tsbAufgabenheftDrucken = New System.Windows.Forms.ToolStripButton()
        Me.tsbAufgabenheftLL = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbErgebnisseUebermitteln = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbInfo = New System.Windows.Forms.ToolStripButton()
        Me.tsbBeenden = New System.Windows.Forms.ToolStripButton()
        Me.EditorAufgabenheft1 = New SOLMEVIO.EditorAufgabenheft()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbGenerieren, Me.tsbAuswahlAufheben, Me.ToolStripSeparator1, Me.tsbLoesungenFreigeben, Me.ToolStripSeparator2, Me.tsbGesamtkatalog, Me.tsbAufgabenheftDrucken, Me.tsbAufgabenheftLL, Me.ToolStripSeparator3, Me.tsbErgebnisseUebermitteln, Me.ToolStripSeparator4, Me.tsbInfo, Me.tsbBeenden})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(1008, 55)
        Me.tsMain.TabIndex = 0
        '
        'tsbGenerieren
        '
        Me.tsbGenerieren.Image = My.Resources.Resources.generieren
        Me.tsbGenerieren.Name = "tsbGenerieren"
        Me.tsbGenerieren.Text = "Generieren"
        Me.tsbGenerieren.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbGenerieren.ToolTipText = "Aufgabenheft per Zufallsauswahl generieren"
        '
        'tsbAuswahlAufheben
        '
        Me.tsbAuswahlAufheben.Image = My.Resources.Resources.auswahl_aufheben
        Me.tsbAuswahlAufheben.Name = "tsbAuswahlAufheben"
        Me.tsbAuswahlAufheben.Text = "Auswahl aufheben"
        Me.tsbAuswahlAufheben.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'tsbLoesungenFreigeben
        '
        Me.tsbLoesungenFreigeben.Image = My.Resources.Resources.loesungsanzeige_freigeben
        Me.tsbLoesungenFreigeben.Name = "tsbLoesungenFreigeben"
        Me.tsbLoesungenFreigeben.Text = "Lösungen freigeben"
        Me.tsbLoesungenFreigeben.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'tsbGesamtkatalog
        '
        Me.tsbGesamtkatalog.Image = My.Resources.Resources.gesamtkatalog
        Me.tsbGesamtkatalog.Name = "tsbGesamtkatalog"
        Me.tsbGesamtkatalog.Text = "Gesamtkatalog"
        Me.tsbGesamtkatalog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbAufgabenheftDrucken
        '
        Me.tsbAufgabenheftDrucken.Image = My.Resources.Resources.Print
        Me.tsbAufgabenheftDrucken.Name = "tsbAufgabenheftDrucken"
        Me.tsbAufgabenheftDrucken.Text = "Aufgabenheft drucken"
        Me.tsbAufgabenheftDrucken.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbAufgabenheftLL
        '
        Me.tsbAufgabenheftLL.Image = My.Resources.Resources.PrintHS
        Me.tsbAufgabenheftLL.Name = "tsbAufgabenheftLL"
        Me.tsbAufgabenheftLL.Text = "Aufgabenheft (Vorschau)"
        Me.tsbAufgabenheftLL.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'tsbErgebnisseUebermitteln
        '
        Me.tsbErgebnisseUebermitteln.Image = My.Resources.Resources.ergebnisse_uebermitteln
        Me.tsbErgebnisseUebermitteln.Name = "tsbErgebnisseUebermitteln"
        Me.tsbErgebnisseUebermitteln.Text = "Ergebnisse übermitteln"
        Me.tsbErgebnisseUebermitteln.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'tsbInfo
        '
        Me.tsbInfo.Name = "tsbInfo"
        Me.tsbInfo.Text = "Info"
        '
        'tsbBeenden
        '
        Me.tsbBeenden.Image = My.Resources.Resources.beenden
        Me.tsbBeenden.Name = "tsbBeenden"
        Me.tsbBeenden.Text = "Beenden"
        Me.tsbBeenden.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'EditorAufgabenheft1
        '
        Me.EditorAufgabenheft1.AutoScroll = True
        Me.EditorAufgabenheft1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EditorAufgabenheft1.Location = New System.Drawing.Point(0, 55)
        Me.EditorAufgabenheft1.Name = "EditorAufgabenheft1"
        Me.EditorAufgabenheft1.Size = New System.Drawing.Size(1008, 626)
        Me.EditorAufgabenheft1.TabIndex = 1
        '
        'frmSOLMEVIOPruefungssoftware
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 681)
        Me.Controls.Add(Me.EditorAufgabenheft1)
        Me.Controls.Add(Me.tsMain)
        Me.Name = "frmSOLMEVIOPruefungssoftware"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SOLMEVIO"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbGenerieren As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAuswahlAufheben As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbLoesungenFreigeben As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbGesamtkatalog As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAufgabenheftDrucken As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAufgabenheftLL As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbErgebnisseUebermitteln As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBeenden As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditorAufgabenheft1 As SOLMEVIO.EditorAufgabenheft
End Class
