''' <summary>
''' A question of a learning goal, "M" (multiple choice) or "F". Its Kuerzel is what the selection
''' combos show. The answers are read through the question's store the first time they are asked for.
''' </summary>
Public Class Frage : Inherits TELRIRIXDataEntity : Implements IFrage

    Private m_Kuerzel As String
    Private m_Text As String
    Private m_Typ As String
    Private m_RichtigeAntwort As String
    Private m_Lernziel As ILernziel
    Private m_AuswahlAntworten As New ListAntworten

    Public Property Kuerzel() As String Implements IFrage.Kuerzel
        Get
            Return m_Kuerzel
        End Get
        Set(ByVal value As String)
            m_Kuerzel = value
        End Set
    End Property

    Public Property Text() As String Implements IFrage.Text
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property

    Public Property Typ() As String Implements IFrage.Typ
        Get
            Return m_Typ
        End Get
        Set(ByVal value As String)
            m_Typ = value
        End Set
    End Property

    Public Property RichtigeAntwort() As String Implements IFrage.RichtigeAntwort
        Get
            Return m_RichtigeAntwort
        End Get
        Set(ByVal value As String)
            m_RichtigeAntwort = value
        End Set
    End Property

    Public Property Lernziel() As ILernziel Implements IFrage.Lernziel
        Get
            Return m_Lernziel
        End Get
        Set(ByVal value As ILernziel)
            m_Lernziel = value
            ' Keeps Parent in step, as Antwort does.
            Parent = value
        End Set
    End Property

    Public ReadOnly Property AuswahlAntworten() As IListAntworten Implements IFrage.AuswahlAntworten
        Get
            ' Loaded once through the store, with this question as parent. Without a store the
            ' list stays as it was filled.
            If Not m_AuswahlAntworten.IsLoaded AndAlso Store IsNot Nothing Then
                m_AuswahlAntworten.Store = Store
                m_AuswahlAntworten.Parent = Me
                m_AuswahlAntworten.Load()
            End If
            Return m_AuswahlAntworten
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return m_Kuerzel
    End Function

End Class
