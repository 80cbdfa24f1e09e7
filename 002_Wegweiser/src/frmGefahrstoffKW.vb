<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGefahrstoff
    Inherits frmParGrand

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class still releases the form's window handle and
        ' child controls even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' may already be finalized, so the container is only touched on an explicit Dispose.
            ' It stays Nothing if the form holds no non-visual components.
            If disposing AndAlso _components IsNot Nothing Then
                ' Disposing the container releases each component that was added to it; a
                ' component that was never added to it is not released by this call.
                _components.Dispose()
            End If
        Finally
            ' The base class disposes every control in the Controls collection, so the WithEvents
            ' controls below need no separate disposal here.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so any method in this class with a Handles clause
    ''' naming the field is attached to whatever object the field holds. Reassigning the field moves
    ''' those handlers to the new object, and setting it to Nothing detaches them. Friend access
    ''' lets other code in the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents lblMno As System.Windows.Forms.Label
    Friend WithEvents txtHersteller As System.Windows.Forms.TextBox
    Friend WithEvents txtGSBez As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnStammdaten As System.Windows.Forms.Button
    Friend WithEvents btnDokumente As System.Windows.Forms.Button
    ''' <summary>
    ''' The WithEvents rewiring works the same way for project-defined control types like this one
    ''' as for framework controls, but a Handles clause can only name events that the field's
    ''' declared type exposes.
    ''' </summary>
    Friend WithEvents ctlDreiButtons As jvZweiButtons
    Friend WithEvents _cbxSdb As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ToolTip is a component rather than a control, so it never sits in the Controls collection
    ''' and the base Dispose does not reach it. It is released only if it was added to the container
    ''' disposed above.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents _cbxBa As System.Windows.Forms.CheckBox
    Friend WithEvents _cbxGBI As System.Windows.Forms.CheckBox
    Friend WithEvents txtLagerort As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A LinkLabel does not navigate on its own: clicking a link only raises LinkClicked, and any
    ''' resulting action comes from a handler for that event.
    ''' </summary>
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnIsi As System.Windows.Forms.Button
    Friend WithEvents btnWingisOnline As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents JvGroupBox1 As lorreVel.jvGroupBox
    Friend WithEvents txtInhaltsstoffe As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls placed on the tab pages are children of those pages, and disposing a control also
    ''' disposes its children. The base Dispose therefore reaches everything under this TabControl
    ''' through the form's Controls collection.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnMengenbereichAkt As System.Windows.Forms.Button
    Friend WithEvents btnArbeitsbereichAkt As System.Windows.Forms.Button
    Friend WithEvents txtArbeitsbereich As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtMengenbereich As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboSignalwort As System.Windows.Forms.ComboBox
    Friend WithEvents txtAbfallNr As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtVerpGr As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtGefGutNr As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtWasserGefKl As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLagerKl As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtGefGutKl As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPSaetze As System.Windows.Forms.TextBox
    Friend WithEvents txtHSaetze As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPictogramme As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The picture boxes are declared out of numeric order, but the order of field declarations has
    ''' no effect on layout, z-order or tab order.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnDesignBericht As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblBa As System.Windows.Forms.Label
    Friend WithEvents btnDelBA As System.Windows.Forms.Button
    Friend WithEvents btnBAAnzeigen As System.Windows.Forms.Button
    Friend WithEvents btnBetriebsanweisung As System.Windows.Forms.Button
    Friend WithEvents _txtBetriebsanweisung As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents jedDatumDatenblatt As lorreVel.jvDatum
    Friend WithEvents btnDelSDB As System.Windows.Forms.Button
    Friend WithEvents _txtSicherheitsdatenblatt As System.Windows.Forms.TextBox
    Friend WithEvents btnSDAnzeigen As System.Windows.Forms.Button
    Friend WithEvents btnSDVerknuepfen As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like every field above, this one holds Nothing until it is assigned, so code that reads
    ''' chkSdbLiegtVor or any sibling control before the controls are created fails with a
    ''' NullReferenceException.
    ''' </summary>
    Friend WithEvents chkSdbLiegtVor As System.Windows.Forms.CheckBox


End Class
