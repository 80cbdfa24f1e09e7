''' <summary>
''' Namen der Tabellen der Gefährdungsbeurteilung in der Anwenderdatenbank (Globales.Datenbank). Wie bei
''' DbConstants sind es Felder, keine Konstanten.
''' </summary>
Public Class GefBUTabelle
    Public Shared Zeilen As String = "GefBUZeile"
    Public Shared GefBUStammzeile As String = "GefBUStammzeile"
    Public Shared Gefährdungsbeurteilung As String = "Gefährdungsbeurteilung"
    Public Shared AnwenderModul As String = "AnwenderModul"
    Public Shared Maßnahmen As String = "GefBUMaßnahme"
    Public Shared AnwendenderMaßnahmen As String = "AnwenderMaßnahme"
    Public Shared Gefährdungen As String = "GefBUGefährdung"
    Public Shared RgwLinkAnwMaßnahme As String = "LinkRgwAnwMass"
    Public Shared ZeilenTyp As String = "ZeilenTyp"
    Public Shared UnternehmensOrganisation As String = "UnternehmensOrganisation"
    Public Shared Subunternehmer As String = "Subunternehmer"
    Public Shared Personal As String = "Personal"
End Class

''' <summary>
''' Spaltennamen der Tabelle GefBUTabelle.Zeilen.
''' </summary>
Public Class GefBUSp
    Public Const ZeilenTyp As String = "ZeilenTyp"
    ''' <summary>Nummer der Gefährdungsbeurteilung, zu der die Zeile gehört.</summary>
    Public Const GefBUNr As String = "ID"
    Public Const StammZeileNr As String = "StammZeileNr"
    Public Const AnwenderStammZeileNr As String = "Verweis"
    Public Const VorgängerZeileNr As String = "VorgängerZeileNr"
    Public Const PosInEbene As String = "Sortierung"
End Class

''' <summary>
''' Felder der Stammzeilen, die mehr als ihren Namen tragen.
''' </summary>
Public Class GefBUFeld
    Public Shared ReadOnly RegelwerkElement1 As New GefBUFeld("RegelwerkElement1")
    Public Shared ReadOnly RegelwerkParagraph As New GefBUFeld("RegelwerkParagraph")

    Private ReadOnly _Feldname As String

    Private Sub New(ByVal Feldname As String)
        _Feldname = Feldname
    End Sub

    Public ReadOnly Property Feldname As String
        Get
            Return _Feldname
        End Get
    End Property
End Class

Partial Public Class GefBUZeile
    Protected Const _SpZeilenTyp As String = GefBUSp.ZeilenTyp
    Protected Const _SpFremdeGefährdungsZeileNr As String = GefBUSp.GefBUNr
    Protected Const _SpStammZeileNr As String = GefBUSp.StammZeileNr
    Protected Const _SpAnwenderStammZeileNr As String = GefBUSp.AnwenderStammZeileNr
    Protected Const _SpVorgängerZeileNr As String = GefBUSp.VorgängerZeileNr
    Protected Const _SpPosInEbene As String = GefBUSp.PosInEbene
    ''' <summary>Klassenangabe der Fehlermeldungen dieser Zeilenfunktionen.</summary>
    Protected Const strFehlerUnbekannt As String = "GefBUZeile"
End Class

''' <summary>
''' Pfade des Basisprogramms.
''' </summary>
Friend NotInheritable Class cBasisProg

    Private Sub New()
    End Sub

    ''' <summary>Ordner des Programms, mit abschließendem "\".</summary>
    Friend Shared Function mDateipfad() As String
        Dim Pfad As String = My.Application.Info.DirectoryPath
        If Not Pfad.EndsWith("\") Then Pfad &= "\"
        Return Pfad
    End Function

End Class
