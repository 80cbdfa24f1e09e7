' Loads quiz content from an OLE DB database into in-memory entity objects and lists: subject
' areas, topics, learning goals, questions, answers, a version record and a task booklet. The two
' LoadData overloads pick a private Lies* reader by the runtime type name of the entity passed in.
' A list is filled for one parent, and a single object is filled by its id. Every reader opens the
' connection from DBConnector if needed, maps non-null columns onto the entity, and marks it
' IsLoaded with Store pointing back here. Each reader also adds its elapsed ticks to a running
' total that Zeit exposes.
Imports System.Data.OleDb

Public Class ObjectStore
  ''' <summary>
  ''' Every reader reads the connection from this field without a null check, so it must be set,
  ''' directly or through DBConnector, before the first LoadData call.
  ''' </summary>
  Friend m_DBConnector As CYRENO.DB.Connector.DBConnector         ' Referenz auf den DBConnector
''' <summary>
''' Running total of the milliseconds spent inside all readers since construction; it only grows,
''' and New is the only place that resets it.
''' </summary>
Private m_Zeit As Integer  ' für Zeitmessung
  ''' <summary>
  ''' m_t1 and m_t2 are instance fields reused by every reader; they hold the start and end tick of
  ''' the most recent read only.
  ''' </summary>
  Private m_t1 As Integer
  Private m_t2 As Integer
#Region "Create"
#End Region
#Region "properties and methods for persistent objects and collections"
  ''' <summary>
  ''' Holds the connector that supplies the shared connection; the readers open it on demand, and
  ''' some of them close it again afterwards.
  ''' </summary>
  Public Property DBConnector() As CYRENO.DB.Connector.DBConnector
    Get
      DBConnector = m_DBConnector
    End Get
    Set(ByVal NewValue As CYRENO.DB.Connector.DBConnector)
      m_DBConnector = NewValue
    End Set
  End Property
  ' Load oder Refresh
  ' füllt oder aktualisiert die entsprechende Liste
  Public Function LoadData(ByVal Entity As TELRIRIXDataEntity, ByVal Parent As TELRIRIXDataEntity) As Boolean
    ' Dispatch goes by the simple name of the entity's runtime type; a type whose name is not
    ' listed falls through every case, and the function then returns its default value False.
    Select Case Entity.GetType.Name
      Case "ListAntworten", "IListAntworten"
        ' Parent is only dereferenced inside the branches that need it, so ListSachgebiete and
        ' DBVersionInfo may be passed Parent = Nothing; in the other branches Nothing would fail
        ' on GetType, and an unlisted parent type again yields False.
        Select Case Parent.GetType.Name
          Case "IFrage", "Frage"
            LoadData = LiesAntworten(Entity, Parent)
        End Select
      Case "ListFragen", "IListFragen"
        Select Case Parent.GetType.Name
          Case "ILernziel", "Lernziel"
            LoadData = LiesFragen(Entity, Parent)
        End Select
      Case "ListLernziele", "IListLernziele"
        Select Case Parent.GetType.Name
          Case "IThema", "Thema"
            LoadData = LiesLernziele(Entity, Parent)
        End Select
      Case "ListSachgebiete", "IListSachgebiete"
        ' Subject areas have no parent, so all rows of the table are loaded regardless of Parent.
        LoadData = LiesSachgebiete(Entity, Nothing)
      Case "ListThemen", "IListThemen"
        Select Case Parent.GetType.Name
          Case "ISachgebiet", "Sachgebiet"
            LoadData = LiesThemen(Entity, Parent)
        End Select
      Case "DBVersionInfo", "IDBVersionInfo"
        ' The version record is not keyed, so 0 is passed and the reader ignores it.
        LoadData = LiesDBVersionInfo(Entity, 0)
    End Select
  End Function
  ' Load oder Refresh
  ' füllt oder aktualisiert das entsprechende Objekt
  Public Function LoadData(ByVal Entity As TELRIRIXDataEntity, ByVal id As Integer) As Boolean
    ' Fills an existing object in place from the row whose key equals id; an unknown type name
    ' returns False and touches nothing.
    Select Case Entity.GetType.Name
      Case "Antwort", "IAntwort"
        LoadData = LiesAntwort(Entity, id)
      Case "Frage", "IFrage"
        LoadData = LiesFrage(Entity, id)
      Case "Lernziel", "ILernziel"
        LoadData = LiesLernziel(Entity, id)
      Case "Sachgebiet", "ISachgebiet"
        LoadData = LiesSachgebiet(Entity, id)
      Case "Thema", "IThema"
        LoadData = LiesThema(Entity, id)
      Case "DBVersionInfo", "IDBVersionInfo"
        LoadData = LiesDBVersionInfo(Entity, 0)
      Case "Aufgabenheft", "IAufgabenheft"
        LoadData = LiesAufgabenheft(Entity, id)
    End Select
  End Function
  ' Verbindung zwischen Objekt und Collection herstellen
  ' abhängige Objekte oder Listen müssen vorher geladen sein
  Private Function LiesAntworten(objListe As IListAntworten, objParent As IFrage) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    ' Connect is called only when the state is not Open, so a connection left open by an earlier
    ' reader is reused.
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim objAntwort As IAntwort  ' neues Objekt
    Dim strSQL As String  ' SQL
    ' OLE DB binds the ? placeholders by position, not by name, so the "@FrageNr" label below is
    ' only descriptive and the order of AddWithValue calls must match the order of the
    ' placeholders.
    strSQL = "SELECT * FROM TELRIRIXAntworten WHERE FrageNr = ? ORDER BY AntwortKurz ASC"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    ' Example: a question with IntID 17 returns only rows with FrageNr = 17, sorted by
    ' AntwortKurz.
    thisCommand.Parameters.AddWithValue("@FrageNr", CType(objParent, TELRIRIXDataEntity).IntID)
    thisCommand.Connection = m_DBConnector.Connection
    thisDataReader = thisCommand.ExecuteReader()
    ' Rows arrive in AntwortKurz order, and Add is called in that order, so the list keeps that
    ' sequence.
    While thisDataReader.Read()
      objAntwort = New Antwort
      CType(objAntwort, TELRIRIXDataEntity).IntID = CInt(thisDataReader("AntwortNr"))
      ' A NULL column is skipped, and the property keeps the value a freshly constructed Antwort
      ' has.
      If Not DBNull.Value.Equals(thisDataReader("AntwortKurz")) Then
        objAntwort.Kuerzel = thisDataReader("AntwortKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("AntwortText")) Then
        objAntwort.Text = thisDataReader("AntwortText").ToString
      End If
      ' Each answer is flagged as loaded and given a reference to this store before it is added to
      ' the list.
      CType(objAntwort, TELRIRIXDataEntity).IsLoaded = True
      CType(objAntwort, TELRIRIXDataEntity).Store = Me
      ' Each child gets its parent reference from the object passed in, not from a new lookup, so
      ' all answers share that one question instance.
      objAntwort.Frage = objParent
      objListe.Add(objAntwort)
    End While
    ' The list is flagged loaded even when no row matched, so an empty result still counts as a
    ' completed load.
    CType(objListe, TELRIRIXDataEntity).IsLoaded = True
    ' This reader closes the connection at the end, so the next reader has to call Connect again.
    m_DBConnector.Connection.Close()
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    ' Example: m_t1 = 5000 and m_t2 = 5120 add 120 ms to the running total.
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ' Verbindung zwischen Objekt und Collection herstellen
  ' abhängige Objekte oder Listen müssen vorher geladen sein
  Private Function LiesFragen(objListe As IListFragen, objParent As ILernziel) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim objFrage As IFrage  ' neues Objekt
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM TELRIRIXFragen WHERE LernzielNr = ? ORDER BY FrageKurz ASC"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@LernzielNr", CType(objParent, TELRIRIXDataEntity).IntID)
    thisCommand.Connection = m_DBConnector.Connection
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      objFrage = New Frage
      CType(objFrage, TELRIRIXDataEntity).IntID = CInt(thisDataReader("FrageNr"))
      If Not DBNull.Value.Equals(thisDataReader("FrageKurz")) Then
        objFrage.Kuerzel = thisDataReader("FrageKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("FrageText")) Then
        objFrage.Text = thisDataReader("FrageText").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("FrageTyp")) Then
        ' Typ and RichtigeAntwort are taken as text through ToString whatever the column type is.
        objFrage.Typ = thisDataReader("FrageTyp").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Richtig")) Then
        objFrage.RichtigeAntwort = thisDataReader("Richtig").ToString
      End If
      CType(objFrage, TELRIRIXDataEntity).IsLoaded = True
      CType(objFrage, TELRIRIXDataEntity).Store = Me
      ' Links each question to the learning goal object passed in.
      objFrage.Lernziel = objParent
      objListe.Add(objFrage)
    End While
    thisDataReader.Close()
    CType(objListe, TELRIRIXDataEntity).IsLoaded = True
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ' Verbindung zwischen Objekt und Collection herstellen
  ' abhängige Objekte oder Listen müssen vorher geladen sein
  Private Function LiesLernziele(objListe As IListLernziele, objParent As IThema) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim objLernziel As ILernziel  ' neues Objekt
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM TELRIRIXLernziele WHERE ThemaNr = ? ORDER BY LernzielKurz ASC"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@ThemaNr", CType(objParent, TELRIRIXDataEntity).IntID)
    thisCommand.Connection = m_DBConnector.Connection
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      objLernziel = New Lernziel
      CType(objLernziel, TELRIRIXDataEntity).IntID = CInt(thisDataReader("LernzielNr"))
      If Not DBNull.Value.Equals(thisDataReader("LernzielKurz")) Then
        objLernziel.Kuerzel = thisDataReader("LernzielKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("LernzielText")) Then
        objLernziel.Beschreibung = thisDataReader("LernzielText").ToString
      End If
      CType(objLernziel, TELRIRIXDataEntity).IsLoaded = True
      CType(objLernziel, TELRIRIXDataEntity).Store = Me
      objLernziel.Thema = objParent
      objListe.Add(objLernziel)
    End While
    thisDataReader.Close()
    CType(objListe, TELRIRIXDataEntity).IsLoaded = True
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ' Verbindung zwischen Objekt und Collection herstellen
  ' abhängige Objekte oder Listen müssen vorher geladen sein
  Private Function LiesSachgebiete(objListe As IListSachgebiete, objParent As IThema) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim objSachgebiet As ISachgebiet  ' neues Objekt
    Dim strSQL As String  ' SQL
    strSQL = String.Concat("SELECT * FROM TELRIRIXSachgebiete ORDER BY SachgebietKurz ASC")
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Connection = m_DBConnector.Connection
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      objSachgebiet = New Sachgebiet
      CType(objSachgebiet, TELRIRIXDataEntity).IntID = CInt(thisDataReader("SachgebietNr"))
      If Not DBNull.Value.Equals(thisDataReader("SachgebietKurz")) Then
        objSachgebiet.Kuerzel = thisDataReader("SachgebietKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("SachgebietText")) Then
        objSachgebiet.Beschreibung = thisDataReader("SachgebietText").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("LZPruefZahl")) Then
        ' LZPruefZahl is converted with CInt, so the column must hold a value convertible to
        ' Integer; NULL leaves AnzahlPruefFragen unchanged.
        objSachgebiet.AnzahlPruefFragen = CInt(thisDataReader("LZPruefZahl"))
      End If
      CType(objSachgebiet, TELRIRIXDataEntity).IsLoaded = True
      CType(objSachgebiet, TELRIRIXDataEntity).Store = Me
      ' Subject areas get no parent link, as they are the top of the hierarchy loaded here.
      objListe.Add(objSachgebiet)
    End While

    CType(objListe, TELRIRIXDataEntity).IsLoaded = True
    ' Closes the shared connection just as LiesAntworten does.
    m_DBConnector.Connection.Close()
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ' Verbindung zwischen Objekt und Collection herstellen
  ' abhängige Objekte oder Listen müssen vorher geladen sein
  Private Function LiesThemen(objListe As IListThemen, objParent As ISachgebiet) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim objThema As IThema  ' neues Objekt
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM TELRIRIXThemen WHERE SachgebietNr = ? ORDER BY ThemaKurz ASC"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@SachgebietNr", CType(objParent, TELRIRIXDataEntity).IntID)
    thisCommand.Connection = m_DBConnector.Connection
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      objThema = New Thema
      CType(objThema, TELRIRIXDataEntity).IntID = CInt(thisDataReader("ThemaNr"))
      If Not DBNull.Value.Equals(thisDataReader("ThemaKurz")) Then
        objThema.Kuerzel = thisDataReader("ThemaKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("ThemaText")) Then
        objThema.Beschreibung = thisDataReader("ThemaText").ToString
      End If
      CType(objThema, TELRIRIXDataEntity).IsLoaded = True
      CType(objThema, TELRIRIXDataEntity).Store = Me
      objThema.Sachgebiet = objParent
      objListe.Add(objThema)
    End While
    thisDataReader.Close()
    CType(objListe, TELRIRIXDataEntity).IsLoaded = True
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ''' <summary>
  ''' Refreshes an existing answer from the row with AntwortNr = IntId. If no row matches, the loop
  ''' body never runs, IsLoaded is not set, and True is still returned.
  ''' </summary>
  Private Function LiesAntwort(objElement As IAntwort, IntId As Integer) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    'Parameter dazu aufbereiten
    ' Verbindung oeffnen
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM TELRIRIXAntworten WHERE AntwortNr = ?"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@AntwortNr", IntId)
    thisCommand.Connection = m_DBConnector.Connection
    ' Und die Datenliste abarbeiten.
    thisDataReader = thisCommand.ExecuteReader()
    ' If several rows matched, each overwrites the previous one and the last row wins; a NULL
    ' column keeps the value the object already had.
    While thisDataReader.Read()
      CType(objElement, TELRIRIXDataEntity).IntID = CInt(thisDataReader("AntwortNr"))
      If Not DBNull.Value.Equals(thisDataReader("AntwortKurz")) Then
        objElement.Kuerzel = thisDataReader("AntwortKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("AntwortText")) Then
        objElement.Text = thisDataReader("AntwortText").ToString
      End If
      CType(objElement, TELRIRIXDataEntity).IsLoaded = True
      ' The parent link (Frage) is not set here, unlike in the list loader.
      CType(objElement, TELRIRIXDataEntity).Store = Me
    End While
    thisDataReader.Close()
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ''' <summary>
  ''' Refreshes an existing question by FrageNr with the same field mapping as LiesFragen, but
  ''' without setting Lernziel.
  ''' </summary>
  Private Function LiesFrage(objElement As IFrage, IntId As Integer) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    ' Parameter dazu aufbereiten
    ' Verbindung oeffnen
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM TELRIRIXFragen WHERE FrageNr = ?"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@FrageNr", IntId)
    thisCommand.Connection = m_DBConnector.Connection
    ' Und die Datenliste abarbeiten.
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      CType(objElement, TELRIRIXDataEntity).IntID = CInt(thisDataReader("FrageNr"))
      If Not DBNull.Value.Equals(thisDataReader("FrageKurz")) Then
        objElement.Kuerzel = thisDataReader("FrageKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("FrageText")) Then
        objElement.Text = thisDataReader("FrageText").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("FrageTyp")) Then
        objElement.Typ = thisDataReader("FrageTyp").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Richtig")) Then
        objElement.RichtigeAntwort = thisDataReader("Richtig").ToString
      End If
      CType(objElement, TELRIRIXDataEntity).IsLoaded = True
      CType(objElement, TELRIRIXDataEntity).Store = Me
    End While
    thisDataReader.Close()
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ''' <summary>
  ''' Refreshes an existing learning goal by LernzielNr; the topic link is not touched.
  ''' </summary>
  Private Function LiesLernziel(objElement As ILernziel, IntId As Integer) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    ' Parameter dazu aufbereiten
    ' Verbindung oeffnen
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM TELRIRIXLernziele WHERE LernzielNr = ?"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@LernzielNr", IntId)
    thisCommand.Connection = m_DBConnector.Connection
    ' Und die Datenliste abarbeiten.
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      CType(objElement, TELRIRIXDataEntity).IntID = CInt(thisDataReader("LernzielNr"))
      If Not DBNull.Value.Equals(thisDataReader("LernzielKurz")) Then
        objElement.Kuerzel = thisDataReader("LernzielKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("LernzielText")) Then
        objElement.Beschreibung = thisDataReader("LernzielText").ToString
      End If
      CType(objElement, TELRIRIXDataEntity).IsLoaded = True
      CType(objElement, TELRIRIXDataEntity).Store = Me
    End While
    thisDataReader.Close()
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ''' <summary>
  ''' Refreshes an existing subject area by SachgebietNr, including AnzahlPruefFragen when
  ''' LZPruefZahl is not NULL.
  ''' </summary>
  Private Function LiesSachgebiet(objElement As ISachgebiet, IntId As Integer) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    ' Parameter dazu aufbereiten
    ' Verbindung öffnen
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM TELRIRIXSachgebiete WHERE SachgebietNr = ?"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@SachgebietNr", IntId)
    thisCommand.Connection = m_DBConnector.Connection
    ' Und die Datenliste abarbeiten.
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      CType(objElement, TELRIRIXDataEntity).IntID = CInt(thisDataReader("SachgebietNr"))
      If Not DBNull.Value.Equals(thisDataReader("SachgebietKurz")) Then
        objElement.Kuerzel = thisDataReader("SachgebietKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("SachgebietText")) Then
        objElement.Beschreibung = thisDataReader("SachgebietText").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("LZPruefZahl")) Then
        objElement.AnzahlPruefFragen = CInt(thisDataReader("LZPruefZahl"))
      End If
      CType(objElement, TELRIRIXDataEntity).IsLoaded = True
      CType(objElement, TELRIRIXDataEntity).Store = Me
    End While
    thisDataReader.Close()

    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ''' <summary>
  ''' Refreshes an existing topic by ThemaNr; the subject area link is not touched.
  ''' </summary>
  Private Function LiesThema(objElement As IThema, IntId As Integer) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    ' Parameter dazu aufbereiten
    ' Verbindung oeffnen
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM TELRIRIXThemen WHERE ThemaNr = ?"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@ThemaNr", IntId)
    thisCommand.Connection = m_DBConnector.Connection
    ' Und die Datenliste abarbeiten.
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      CType(objElement, TELRIRIXDataEntity).IntID = CInt(thisDataReader("ThemaNr"))
      If Not DBNull.Value.Equals(thisDataReader("ThemaKurz")) Then
        objElement.Kuerzel = thisDataReader("ThemaKurz").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("ThemaText")) Then
        objElement.Beschreibung = thisDataReader("ThemaText").ToString
      End If
      CType(objElement, TELRIRIXDataEntity).IsLoaded = True
      CType(objElement, TELRIRIXDataEntity).Store = Me
    End While
    thisDataReader.Close()
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function
  ''' <summary>
  ''' Reads the Info table with no filter. IntId is unused, and IntID is never set on the object.
  ''' </summary>
  Private Function LiesDBVersionInfo(objElement As IDBVersionInfo, IntId As Integer) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    ' Parameter dazu aufbereiten
    ' Verbindung oeffnen
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim strSQL As String  ' SQL
    strSQL = String.Concat("SELECT * FROM Info")
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Connection = m_DBConnector.Connection
    ' Und die Datenliste abarbeiten.
    thisDataReader = thisCommand.ExecuteReader()
    ' Only the first row returned is used, through If instead of While; an empty table leaves the
    ' object unchanged and not flagged as loaded.
    If thisDataReader.Read() Then
      If Not DBNull.Value.Equals(thisDataReader("Name")) Then
        objElement.Name = thisDataReader("Name").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Typ")) Then
        objElement.Typ = thisDataReader("Typ").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Version")) Then
        objElement.Version = thisDataReader("Version").ToString
      End If
      CType(objElement, TELRIRIXDataEntity).IsLoaded = True
      CType(objElement, TELRIRIXDataEntity).Store = Me
    End If
    thisDataReader.Close()
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function

  ''' <summary>
  ''' Refreshes a task booklet from the Aufgabenhefte row with HeftNr = IntId, copying each non-NULL
  ''' text column onto the matching property.
  ''' </summary>
  Private Function LiesAufgabenheft(ByVal objElement As IAufgabenheft, ByVal IntId As Integer) As Boolean
    m_t1 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    'Parameter dazu aufbereiten
    ' Verbindung oeffnen
    If m_DBConnector.Connection.State <> ConnectionState.Open Then
      m_DBConnector.Connect()
    End If
    Dim thisCommand As OleDbCommand
    Dim thisDataReader As OleDbDataReader
    Dim strSQL As String  ' SQL
    strSQL = "SELECT * FROM Aufgabenhefte WHERE HeftNr = ?"
    thisCommand = New OleDbCommand()
    thisCommand.CommandText = strSQL
    thisCommand.Parameters.AddWithValue("@HeftNr", IntId)
    thisCommand.Connection = m_DBConnector.Connection
    ' Und die Datenliste abarbeiten.
    thisDataReader = thisCommand.ExecuteReader()
    While thisDataReader.Read()
      CType(objElement, TELRIRIXDataEntity).IntID = CInt(thisDataReader("HeftNr"))
      If Not DBNull.Value.Equals(thisDataReader("Ort")) Then
        objElement.Ort = thisDataReader("Ort").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Datum")) Then
        ' Datum is stored through ToString, so the property receives the text form of whatever
        ' type the provider returns for that column.
        objElement.Datum = thisDataReader("Datum").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Bearbeitungsstand")) Then
        objElement.Bearbeitungsstand = thisDataReader("Bearbeitungsstand").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Titel")) Then
        objElement.Titel = thisDataReader("Titel").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Untertitel")) Then
        objElement.Untertitel = thisDataReader("Untertitel").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("Seitentitel")) Then
        objElement.Seitentitel = thisDataReader("Seitentitel").ToString
      End If
      If Not DBNull.Value.Equals(thisDataReader("ArbeitsblattTitel")) Then
        objElement.ArbeitsblattTitel = thisDataReader("ArbeitsblattTitel").ToString
      End If
      ' The column name contains an umlaut and must match the table's column name exactly, or the
      ' reader lookup fails.
      If Not DBNull.Value.Equals(thisDataReader("LösungsmatrixTitel")) Then
        objElement.LösungsmatrixTitel = thisDataReader("LösungsmatrixTitel").ToString
      End If
      CType(objElement, TELRIRIXDataEntity).IsLoaded = True
      CType(objElement, TELRIRIXDataEntity).Store = Me
    End While
    thisDataReader.Close()
    m_t2 = My.Computer.Clock.TickCount  ' aktuelle Zeit
    m_Zeit = m_Zeit + m_t2 - m_t1  ' für Zeitmessung
    Return True
  End Function

#End Region
  ' Speichern
  Public Function SaveData(ByVal Entity As TELRIRIXDataEntity) As Boolean
    ' Returns False without any database access, so a caller sees every save as not done.
    Return False
  End Function

  Public Function Delete(ByVal Entity As TELRIRIXDataEntity) As Boolean
    ' Returns False without any database access, so a caller sees every delete as not done.
    Return False
  End Function

  ''' <summary>
  ''' Starts the timing total at zero; the connector is not set here and must be assigned through
  ''' DBConnector.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    m_Zeit = 0    ' für Zeitmessung
  End Sub

  ''' <summary>
  ''' Total milliseconds spent in all readers of this instance, as summed from the TickCount
  ''' differences of each call.
  ''' </summary>
  Public ReadOnly Property Zeit() As Integer ' für Zeitmessung
    Get
      Zeit = m_Zeit
    End Get
  End Property
End Class
