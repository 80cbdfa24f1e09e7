' Declares the form's event-bound controls and a spell checker component, and overrides painting
' so that every repaint hands the form, the paint arguments and two form-level values to sbBckCol.
Imports Microsoft.Win32
Imports System.Security.AccessControl
Imports C1.Win.C1SpellChecker
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports lorreVel.modShared
Imports lorreVel.modGlobals

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    Friend WithEvents ExtraButton As Button
    Friend WithEvents statusComboBox As ComboBox
    Friend WithEvents SecondaryComboBox As ComboBox
    Friend WithEvents statusLabel As Label
    Friend WithEvents RowInfoLabel As Label
    Friend WithEvents pbHi As PictureBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents Label5 As Label
    Friend WithEvents bindingSource As BindingSource
    Private WithEvents spe As C1.Win.C1SpellChecker.C1SpellChecker

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' VB's / divides in floating point and CInt rounds the result, so a form 500 pixels wide
        ' passes 167.
        sbBckCol(Me, e, _timeoutSeconds, CInt(Me.Width / 3), _modeFlag, 0)
    End Sub
End Class
