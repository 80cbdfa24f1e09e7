' Abstract base that ties a loaded DatenbankDaten to a data window (Datenblatt) and opens that
' window for adding, editing or table editing. The constructor runs the three MustOverride steps
' in a fixed order. It checks that a table name was set and that the data is loaded, then expects
' the last step to create Datenblatt. Each public method casts Datenblatt to the window type it
' needs, passes it initial or key values, and shows it. The KeyWerte overloads only unwrap
' KeyCollection and delegate. When an exception is caught, the function falls through and returns
' its type's default: 0, or DialogResult.None.
Imports System.Windows.Forms

Public MustInherit Class AsDatenobjekt
    ''' <summary>
    ''' WithEvents, so derived classes can handle the data object's events with Handles clauses.
    ''' </summary>
    Protected WithEvents _DBDaten As DatenbankDaten
    Public Event OrganisationsZuordnungWurdeBefüllt(ByVal Text As String)
    ''' <summary>
    ''' Assigned before the MustOverride steps run, so those steps can read it.
    ''' </summary>
    Protected _WeitererParameter As Object

    Public Property DBDaten As DatenbankDaten
        Get
            Return _DBDaten
        End Get
        Set(value As DatenbankDaten)
            _DBDaten = value
        End Set
    End Property

    Public WriteOnly Property Organisationstyp() As String
        Set(ByVal Value As String)
            _Organisationstyp = Value
            ' Either setter raises the event with both parts. After only Organisationstyp =
            ' "Abteilung" the text is "Für Abteilung " because the missing name concatenates as
            ' empty; setting both raises the event twice.
            RaiseEvent OrganisationsZuordnungWurdeBefüllt("Für " & _Organisationstyp & " " & _Organisationsname)
        End Set
    End Property
    Private _Organisationstyp As String

    Public WriteOnly Property Organisationsname() As String
        Set(ByVal Value As String)
            _Organisationsname = Value
            RaiseEvent OrganisationsZuordnungWurdeBefüllt("Für " & _Organisationstyp & " " & _Organisationsname)
        End Set
    End Property
    Protected _Organisationsname As String
    Protected _UnternehmensId As DatenbankSpalte

    Protected _TabellenName As String

    ' Public Properties
    ' Haupt-Datenfenster
    Public WithEvents Datenblatt As Datenfenster

    ''' <summary>
    ''' Holds Datenblatt when it is a DatenfensterMitDetail, otherwise Nothing; see the cast in the
    ''' constructor.
    ''' </summary>
    Protected WithEvents DatenblattMitDetail As DatenfensterMitDetail

    ' Deklaration der Eigenschaften für die abgeleiteten Klassen
    Protected MustOverride Sub DetailBereichAnlegen()
    Protected MustOverride Sub TabelleFestlegen()
    Protected MustOverride Sub DatenfensterUndSichtbareSpaltenBestimmen()

    Public Sub New(Optional ByRef BestehendeDaten As DatenbankDaten = Nothing, Optional WeitererParameter As Object = Nothing)
        ' Cursor auf "Warten" umstellen
        Cursor.Current = Cursors.WaitCursor

        Try
            ' If nothing is passed in, _DBDaten stays Nothing unless one of the abstract steps
            ' assigns it.
            If Not IsNothing(BestehendeDaten) Then
                DBDaten = BestehendeDaten
            End If

            _WeitererParameter = WeitererParameter

            ' Plausibilitätsprüfungen
            DetailBereichAnlegen()
            TabelleFestlegen()
            ' TabelleFestlegen must set _TabellenName; otherwise the constructor reports the
            ' problem and stops.
            If _TabellenName = "" Then
                Globales.FehlermeldungIntern("Datenbank-Tabelle muss (in der Routine TabelleFestlegen) zugeordnet werden.", Me.ToString, "New")
                Exit Sub
            End If
            ' Any type whose full name contains "Betriebsanweisung" is exempt from both data
            ' checks.
            If IsNothing(_DBDaten) AndAlso Not Me.GetType.ToString.Contains("Betriebsanweisung") Then
                Globales.FehlermeldungIntern("Datenbank-Tabelle existiert nicht.", Me.ToString, "New")
                Exit Sub
            End If
            ' Reaches the Else branch when the data is loaded or the type is exempt. An exempt
            ' type therefore creates its window even without data.
            If Not Me.GetType.ToString.Contains("Betriebsanweisung") AndAlso Not _DBDaten.DatenSindGeladen Then
                Globales.FehlermeldungIntern("Datenbank-Daten sind nicht geladen.", Me.ToString, "New")
                Exit Sub
            Else
                DatenfensterUndSichtbareSpaltenBestimmen()
                ' Only these two exact full type names may leave Datenblatt unset.
                If Me.GetType.ToString <> "BetriebsAnweisungen.Betriebsanweisung" And Me.GetType.ToString <> "BetriebsAnweisungen.BetriebsanweisungsVorlage" Then
                    If IsNothing(Datenblatt) Then
                        Globales.FehlermeldungIntern("Das Datenfenster wurde nicht oder nicht korrekt angelegt. ", "AsDatenobjekt", "New")
                        Exit Sub
                    Else
                        Try
                            ' CType throws InvalidCastException when the window is not a
                            ' DatenfensterMitDetail, and the catch turns that into Nothing.
                            DatenblattMitDetail = CType(Datenblatt, DatenfensterMitDetail)
                        Catch ex As Exception
                            DatenblattMitDetail = Nothing
                        End Try
                    End If
                End If

            End If

            Try
                ' The help file is the type name after its first dot plus ".rtf". For example,
                ' "Modul.Mitarbeiter" gives "Mitarbeiter.rtf" and "A.B.C" gives "B.C.rtf". Any
                ' failure here, such as Datenblatt being Nothing for an exempt type, is ignored so
                ' the constructor still completes.
                Dim Typ As String = Me.GetType.ToString
                If Typ.Contains(".") Then
                    Datenblatt.HilfeDatei = Typ.Substring(Typ.IndexOf(".") + 1) & ".rtf"
                End If
            Catch

            End Try

        Catch ex As Exception
            Fehlermeldung(ex, "AsDatenobjekt", "New")
        End Try

        ' Cursor auf "default" stellen
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Datenblatt must be a DatenfensterEinzelDatensatz. On OK the result is the data object's
    ''' LetzteEingefügteId; on cancel it is -1; after a reported exception it is 0.
    ''' </summary>
    Public Function Hinzufügen(ByVal InitWerte As List(Of DatenbankSpalte), Optional ByVal NameLfdNrSpalte As String = "", _
                               Optional ByVal LfdNrAndreKeys As KeyWerte = Nothing, Optional ByVal EditMode As Globales.EditModus = EditModus.Neu) As Integer

        Try
            Dim Daten As DatenfensterEinzelDatensatz = CType(Datenblatt, DatenfensterEinzelDatensatz)
            Daten.EditMode = EditMode
            Daten.InitialWerte = InitWerte
            Daten.LfdNrSpalte = NameLfdNrSpalte
            Daten.LfdNrAndreKeys = LfdNrAndreKeys
            If Daten.FensterAnzeigen() = Windows.Forms.DialogResult.OK Then
                Return Me._DBDaten.LetzteEingefügteId
            Else
                Return -1
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "AsDatenobjekt", "Hinzufügen")
        End Try

    End Function

    Public Function Hinzufügen(ByVal InitWerte As KeyWerte, Optional ByVal NameLfdNrSpalte As String = "", _
                               Optional ByVal LfdNrAndreKeys As KeyWerte = Nothing, Optional ByVal EditMode As Globales.EditModus = EditModus.Neu) As Integer

        ' No Try here, so a Nothing InitWerte raises a NullReferenceException to the caller.
        Return Hinzufügen(InitWerte.KeyCollection, NameLfdNrSpalte, LfdNrAndreKeys, EditMode)

    End Function

    ''' <summary>
    ''' Opens the single-record window in edit mode for the record those key columns identify, and
    ''' returns the window's dialog result.
    ''' </summary>
    Public Function Ändern(ByVal KeyWerte As List(Of DatenbankSpalte)) As Windows.Forms.DialogResult

        Try
            Dim Daten As DatenfensterEinzelDatensatz = CType(Datenblatt, DatenfensterEinzelDatensatz)
            Daten.EditMode = EditModus.Ändern
            Daten.KeyWerte = KeyWerte
            Return Daten.FensterAnzeigen
        Catch ex As Exception
            Fehlermeldung(ex, "ArbeitsschutzDatenobjekt", "Ändern")
        End Try

    End Function

    Public Function Ändern(ByVal KeyWert As DatenbankSpalte) As Windows.Forms.DialogResult

        Try
            Dim Werteliste As New System.Collections.Generic.List(Of DatenbankSpalte)
            ' Wraps the single key column in a one-element list, as the window expects a list.
            Werteliste.Add(KeyWert)
            Dim Daten As DatenfensterEinzelDatensatz
            Daten = CType(Datenblatt, DatenfensterEinzelDatensatz)
            Daten.EditMode = EditModus.Ändern
            Daten.KeyWerte = Werteliste
            Return Daten.FensterAnzeigen

        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString, "Ändern")
        End Try

    End Function

    Public Function Ändern(ByVal KeyWerte As KeyWerte) As Windows.Forms.DialogResult

        Try
            ' Delegates to the list overload after unwrapping KeyCollection.
            Return Me.Ändern(KeyWerte.KeyCollection)
        Catch ex As Exception
            Fehlermeldung(ex, "AsDatenobjekt", "Ändern")
        End Try

    End Function

    ''' <summary>
    ''' Datenblatt must be a DatenFensterNurTabelle. The window is sized by height and width
    ''' percentages, and a missing list of initial values becomes an empty list.
    ''' </summary>
    Public Function TabelleOhneDetailBearbeiten(ByVal HöheInProzent As Integer, ByVal BreiteInProzent As Integer, Optional ByVal InitWerteFürNeueDatensätze As List(Of DatenbankSpalte) = Nothing,
                                          Optional ByVal KeyWerteAktuellerDatensatz As KeyWerte = Nothing, Optional ByVal NameLfdNrSpalte As String = "", Optional ByVal LfdNrAndreKeys As KeyWerte = Nothing) As Windows.Forms.DialogResult
        Try
            Dim Daten As DatenFensterNurTabelle = CType(Datenblatt, DatenFensterNurTabelle)
            If IsNothing(InitWerteFürNeueDatensätze) Then InitWerteFürNeueDatensätze = New List(Of DatenbankSpalte)
            Daten.LfdNrSpalte = NameLfdNrSpalte
            Daten.LfdNrAndreKeys = LfdNrAndreKeys
            Daten.InitialWerte = InitWerteFürNeueDatensätze
            Return Daten.FensterAnzeigen(HöheInProzent, BreiteInProzent)

        Catch ex As Exception
            Fehlermeldung(ex, "ArbeitsschutzDatenobjekt", "TabelleOhneDetailBearbeiten")
        End Try

    End Function

    ''' <summary>
    ''' After OK, the detail part is told through WerteWurdenGeändert, with this object passed in,
    ''' that values changed; other results skip that call.
    ''' </summary>
    Public Function TabelleMitDetailBearbeiten(Optional ByVal TabellenHöheInProzent As Integer = 100) As Windows.Forms.DialogResult
        Try
            Dim Daten As DatenfensterTabelleUndDetail = CType(Datenblatt, DatenfensterTabelleUndDetail)
            Dim Ergebnis As DialogResult = Daten.FensterAnzeigen(TabellenHöheInProzent, False)
            If Ergebnis = Windows.Forms.DialogResult.OK Then
                Daten.Detail.WerteWurdenGeändert(Me)
            End If
            Return Ergebnis
        Catch ex As Exception
            Fehlermeldung(ex, "ArbeitsschutzDatenobjekt", "TabelleMitDetailBearbeiten")
        End Try
    End Function

    Public Function TabelleMitDetailBearbeiten(ByVal InitWerteFürNeueDatensätze As List(Of DatenbankSpalte), Optional ByVal KeyWerteAktuellerDatensatz As KeyWerte = Nothing, _
                  Optional ByVal NameLfdNrSpalte As String = "", Optional ByVal LfdNrAndreKeys As KeyWerte = Nothing, Optional ByVal TabellenHöheInProzent As Integer = 100) As Windows.Forms.DialogResult
        Try
            ' The same Datenblatt is cast twice, here for setting values and below for showing, so
            ' it must satisfy both DatenfensterMitDetail and DatenfensterTabelleUndDetail.
            Dim Daten As DatenfensterMitDetail = CType(Datenblatt, DatenfensterMitDetail)
            Daten.InitialWerte = InitWerteFürNeueDatensätze
            ' Keys are only overwritten when given, so without them the window keeps whatever
            ' KeyWerte it already had.
            If Not IsNothing(KeyWerteAktuellerDatensatz) Then
                Daten.KeyWerte = KeyWerteAktuellerDatensatz.KeyCollection
            End If
            Daten.LfdNrSpalte = NameLfdNrSpalte
            Daten.LfdNrAndreKeys = LfdNrAndreKeys
            Dim Daten2 As DatenfensterTabelleUndDetail = CType(Datenblatt, DatenfensterTabelleUndDetail)
            Return Daten2.FensterAnzeigen(TabellenHöheInProzent, False)

        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString, "TabelleMitDetailBearbeiten")
        End Try

    End Function


    Public Function TabelleMitDetailBearbeiten(ByVal InitWerteFürNeueDatensätze As KeyWerte, Optional ByVal LfdNrSpalte As String = "", Optional ByVal LfdNrAndreKeys As KeyWerte = Nothing,
                                               Optional ByVal TabellenHöheInProzent As Integer = 100) As Windows.Forms.DialogResult
        Try
            ' The empty argument leaves KeyWerteAktuellerDatensatz as Nothing, so the window's
            ' current keys are kept.
            Return Me.TabelleMitDetailBearbeiten(InitWerteFürNeueDatensätze.KeyCollection, , LfdNrSpalte, LfdNrAndreKeys, TabellenHöheInProzent)
        Catch ex As Exception
            Fehlermeldung(ex, "AsDatenobjekt", "TabelleMitDetailBearbeiten")
        End Try

    End Function

    Public Function TabelleMitDetailBearbeiten(ByVal InitWerteFürNeueDatensätze As KeyWerte, ByVal KeyWerteAktuellerDatensatz As KeyWerte, Optional ByVal LfdNrSpalte As String = "",
                            Optional ByVal LfdNrAndreKeys As KeyWerte = Nothing, Optional ByVal TabellenHöheInProzent As Integer = 100) As Windows.Forms.DialogResult
        Try
            ' Passes the KeyWerte object on, and the list overload takes its KeyCollection.
            Return Me.TabelleMitDetailBearbeiten(InitWerteFürNeueDatensätze.KeyCollection, KeyWerteAktuellerDatensatz, LfdNrSpalte, LfdNrAndreKeys, TabellenHöheInProzent)
        Catch ex As Exception
            Fehlermeldung(ex, "AsDatenobjekt", "TabelleMitDetailBearbeiten")
        End Try

    End Function

End Class
