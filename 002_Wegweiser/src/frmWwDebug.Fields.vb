' Prepares the debug form's fields in its constructor before InitializeComponent runs, and frees
' the designer's components on dispose.
Imports System.Drawing.Printing

Partial Public Class frmWwDebug
    Inherits System.Windows.Forms.Form

    'Erforderlich für den Windows Form-Designer

    Private _counterA As Short,
            lIniMaxGrabWidth As Short,
            _flagSet As Boolean,
            _dbData As lorreVel.DBDaten,
            _comboBox As ComboBox

    Public Sub New()

        ' The base 37 is scaled by the UI factor; a factor of 1.5 gives 55.5, which CShort rounds
        ' to 56.
        _counterA = CShort(37.0F * DatabaseUpdater.UiScale)
        ' Me.Width is read before InitializeComponent, so the width used is the one from before
        ' designer layout.
        lIniMaxGrabWidth = CShort(Me.Width / 3)
        _flagSet = False

        _dbData = New lorreVel.DBDaten(AppGlobals.FDB)

        _comboBox = New ComboBox
        document = New PrintDocument

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
