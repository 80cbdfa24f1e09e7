''' <summary>
''' A topic of a subject area. The learning goals are read through the topic's store the first time
''' they are asked for.
''' </summary>
Public Class Thema : Inherits TELRIRIXDataEntity : Implements IThema

    Private m_Kuerzel As String
    Private m_Beschreibung As String
    Private m_Sachgebiet As ISachgebiet
    Private m_Lernziele As New ListLernziele

    Public Property Kuerzel() As String Implements IThema.Kuerzel
        Get
            Return m_Kuerzel
        End Get
        Set(ByVal value As String)
            m_Kuerzel = value
        End Set
    End Property

    Public Property Beschreibung() As String Implements IThema.Beschreibung
        Get
            Return m_Beschreibung
        End Get
        Set(ByVal value As String)
            m_Beschreibung = value
        End Set
    End Property

    Public Property Sachgebiet() As ISachgebiet Implements IThema.Sachgebiet
        Get
            Return m_Sachgebiet
        End Get
        Set(ByVal value As ISachgebiet)
            m_Sachgebiet = value
            Parent = value
        End Set
    End Property

    Public ReadOnly Property Lernziele() As IListLernziele Implements IThema.Lernziele
        Get
            ' Loaded once through the store, with this topic as parent.
            If Not m_Lernziele.IsLoaded AndAlso Store IsNot Nothing Then
                m_Lernziele.Store = Store
                m_Lernziele.Parent = Me
                m_Lernziele.Load()
            End If
            Return m_Lernziele
        End Get
    End Property

End Class
