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

    Friend WithEvents variant2Button As Button
    Friend WithEvents statusComboBox As ComboBox
    Friend WithEvents constructionStatusComboBox As ComboBox
    Friend WithEvents statusLabel As Label
    Friend WithEvents countLabel As Label
    Friend WithEvents pictureBox As PictureBox
    Friend WithEvents copyGroupBox As GroupBox
    Friend WithEvents directRadioButton As RadioButton
    Friend WithEvents copyRadioButton As RadioButton
    Friend WithEvents mnoLabel As Label
    Friend WithEvents bindingSource As BindingSource
    Private WithEvents spellChecker As C1.Win.C1SpellChecker.C1SpellChecker

    ''' <summary>
    ''' MyBase.OnPaint is not called here, so handlers attached to this form's Paint event are not
    ''' raised.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' "/" divides as Double and CInt rounds to nearest, ties to even, so a 302-pixel-wide form
        ' passes 101, not 100.
        sbBckCol(Me, e, _timeoutSeconds, CInt(Me.Width / 3), _modeFlag, 0)
    End Sub
End Class
