''' <summary>
''' A learning goal of a topic. Its Kuerzel is what the selection combos show. The questions are
''' read through the learning goal's store the first time they are asked for.
''' </summary>
Public Class Lernziel : Inherits TELRIRIXDataEntity : Implements ILernziel

    Private m_Kuerzel As String
    Private m_Beschreibung As String
    Private m_Thema As IThema
    Private m_Fragen As New ListFragen

    Public Property Kuerzel() As String Implements ILernziel.Kuerzel
        Get
            Return m_Kuerzel
        End Get
        Set(ByVal value As String)
            m_Kuerzel = value
        End Set
    End Property

    Public Property Beschreibung() As String Implements ILernziel.Beschreibung
        Get
            Return m_Beschreibung
        End Get
        Set(ByVal value As String)
            m_Beschreibung = value
        End Set
    End Property

    Public Property Thema() As IThema Implements ILernziel.Thema
        Get
            Return m_Thema
        End Get
        Set(ByVal value As IThema)
            m_Thema = value
            Parent = value
        End Set
    End Property

    Public ReadOnly Property Fragen() As IListFragen Implements ILernziel.Fragen
        Get
            ' Loaded once through the store, with this learning goal as parent.
            If Not m_Fragen.IsLoaded AndAlso Store IsNot Nothing Then
                m_Fragen.Store = Store
                m_Fragen.Parent = Me
                m_Fragen.Load()
            End If
            Return m_Fragen
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return m_Kuerzel
    End Function

End Class
