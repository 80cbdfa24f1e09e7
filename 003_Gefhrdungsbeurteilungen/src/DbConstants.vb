''' <summary>
''' Klasse mit allen Datenbanktabellen und Feldern
''' </summary>
Public Class DbConstants

    ''' <summary>
    ''' The Alt table names are a separate group. RegelwerkHefte and Bestimmungen both hold
    ''' "Bestimmungen", so they name the same table.
    ''' </summary>
    Public Class Alt
        Public Shared Infomappe As String = "Infomappe"

        Public Shared Bausteine As String = "Bausteine"
        Public Shared Bestimmungen As String = "Bestimmungen"


        Public Shared ModuleTabelle As String = "Modulaufbau"

        Public Shared Gefährdungsfaktoren As String = "Gefährdungsfaktoren"
        Public Shared Gefährdungen As String = "Gefährdungen"
        ''' <summary>
        ''' The table name contains a space and a slash, so Access SQL built from it needs the name
        ''' in square brackets.
        ''' </summary>
        Public Shared Fragen As String = "Ja/Nein Felder"

        Public Shared Maßnahmen As String = "Maßnahmen"

        Public Shared ZugeordneteModule As String = "ZugeordneteModule"

        Public Shared ZugeordneteRegelwerksVerweise As String = "ZugeordneteRegelwerkVerweise"
        Public Shared ZugeordneteGelbeMappeVerweise As String = "ZugeordneteGelbeMappeVerweise"
        Public Shared RegelwerkHefte As String = "Bestimmungen"
        Public Shared RegelwerkAbschnitte As String = "RegelwerkAbschnitte"

        Public Shared AnkerListe As String = "AnkerListe"
    End Class
    Public Shared Stammzeile As String = "GefBeurteilung"
    Public Shared Modul As String = "Modul"
    Public Shared Maßnahme As String = "Maßnahme"
    Public Shared AltDatenMapping As String = "Mapdiff"
    Public Shared AltDatenMapping2 As String = "Mapdiff2"

    Public Shared RegelwerkLink As String = "LinkRgw"
    Public Shared RgwLinkMaßnahme As String = "LinkRgwMass"
    ''' <summary>
    ''' Same value as Alt.AnkerListe; the two are told apart only by qualification,
    ''' DbConstants.AnkerListe versus DbConstants.Alt.AnkerListe.
    ''' </summary>
    Public Shared AnkerListe As String = "AnkerListe"

    ''' <summary>Datenbankverbindung</summary>
    ''' <value>Datenbankverbindung</value>
    ''' <returns>Datenbankverbindung</returns>
    Public Shared ReadOnly Property DB As Basisklassen.DBVerbindung
        Get
            ' The connection is created on the first read and cached in mycDb, so every later read
            ' returns that same instance.
            If IsNothing(mycDb) Then
                ' Both branches open the same GefaehrdungKunden.accdb in the application directory
                ' with the same flags, so the user-name check does not change the connection.
                If My.User.Name = My.Resources.Kontrolle Then
                    mycDb = New Basisklassen.DBVerbindung(Basisklassen.DatenbankTyp.Access, My.Application.Info.DirectoryPath & "\GefaehrdungKunden.accdb", True, False)
                Else
                    mycDb = New Basisklassen.DBVerbindung(Basisklassen.DatenbankTyp.Access, My.Application.Info.DirectoryPath & "\GefaehrdungKunden.accdb", True, False)
                End If
            End If
            Return mycDb
        End Get
    End Property

    ''' <summary>
    ''' Backing field for DB. It stays Nothing until DB is first read.
    ''' </summary>
    Private Shared mycDb As Basisklassen.DBVerbindung
End Class
