Partial Public Class GefGlobales

    ''' <summary>Titel der Meldungen der Gefährdungsbeurteilung.</summary>
    Public Const rsGefBez As String = "Gefährdungsbeurteilung"

    ''' <summary>
    ''' Titel und Text des Hinweises hinter dem Hilfe-Bild (picF1) der Modulfenster; derselbe Hinweis, den
    ''' ModulAuswahlFenster.picF1_Click zeigt.
    ''' </summary>
    Public Const gC_Ueberschrift As String = "Premiumsupport"
    Public Const gWSE_Info_Label_Ueber As String = "Verwenden Sie hier alternative Hilfethemen zu den Basismodulen des Programms genau so, wie Sie dies gewohnt sind. Kopieren Sie Kapitel und ersetzen Sie diese einfach auch so wie Sie dies gewohnt sind."

End Class
