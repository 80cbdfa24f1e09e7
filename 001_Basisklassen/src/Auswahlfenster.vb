' Dialog that shows a statement with two or three radio-button options and reports the checked one
' through Auswahl. The constructor fills the texts, then changes the layout. It hides the third
' option and lowers the window when no third text is given. It can narrow the window. It shortens
' and moves up the options for single-line texts. Weiter sets DialogResult to OK, and Abbrechen is
' registered as the form's CancelButton.
Option Explicit On
Option Strict Off
Option Infer On

Public Class Auswahlfenster

#Region "Fenster- und Steuerelement-Variablen"
  Private WithEvents btnAbbrechen As TsButton
  Private WithEvents btnWeiter As TsButton
#End Region

#Region "Eigenschaften"
  Public ReadOnly Property Auswahl() As Integer
    Get
      If rbOption1.Checked Then Return 1
      If rbOption2.Checked Then Return 2
      ' Also the result when neither of the first two is checked, even if option 3 is hidden.
      Return 3
    End Get
  End Property
#End Region

#Region "Initialisierung"

  Public Sub New(ByVal Feststellung As String, ByVal Option1 As String, ByVal Option2 As String, Optional ByVal Option3 As String = "", Optional ByVal ZweizeiligeOptionstexte As Boolean = False, Optional ByVal BreiteInProzent As Integer = 100)

    ' Dieser Aufruf ist für den Designer erforderlich.
    Me.InitializeComponent()

    Try

      ' Fenster laden
      lbFeststellung.Text = Feststellung
      rbOption1.Text = Option1
      rbOption2.Text = Option2
      If Option3 = "" Then
        rbOption3.Visible = False
        Me.Height *= 0.9
      Else
        rbOption3.Text = Option3
      End If

      ' Wenn nicht 100% Breite, dann ...
      If BreiteInProzent <> 100 Then
        ' e.g. a width of 400 at 75 percent becomes 300.
        Me.Width = CInt(Me.Width * BreiteInProzent / 100)
      End If

      ' Check: Bei einzeiligen Texten RadioButton-Höhe frisieren 
      If Not ZweizeiligeOptionstexte Then
        ' Order matters: rbOption1 shrinks first and the others take its new height, e.g.
        ' 33 becomes 23 for all three.
        rbOption1.Height *= 0.7
        rbOption2.Height = rbOption1.Height
        rbOption3.Height = rbOption1.Height
        ' Each lower option moves up 10 more than the one above it, which closes the gaps left by
        ' the shorter heights.
        rbOption2.Top -= 10
        rbOption3.Top -= 20
        ' This comes on top of the shrink for a missing third option, so the two together leave
        ' about 81 percent of the height.
        Me.Height *= 0.9
      End If

      ' ZurückButton hinzufügen 
      btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Vorgang abbrechen", Fußleiste, 5, -1)

      ' Weiter-Button hinzufügen
      btnWeiter = New TsButton("Weiter", ButtonBilder.Übernehmen, "Weiter", Fußleiste, 5, -1)

      ' Standardbuttons
      Me.CancelButton = Me.btnAbbrechen
      Me.AcceptButton = Me.btnWeiter

    Catch ex As Exception
      Fehlermeldung(ex, "Auswahlfenster", "New")
    End Try

  End Sub


#End Region

#Region "Private Funktionalität"

  Private Sub btnWeiter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWeiter.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub

#End Region

End Class
