''' <summary>
''' A subject area, the top level of the catalogue. AnzahlPruefFragen is the number of questions a
''' booklet takes from it. The topics are read through the area's store the first time they are
''' asked for.
''' </summary>
Public Class Sachgebiet : Inherits TELRIRIXDataEntity : Implements ISachgebiet

    Private m_Kuerzel As String
    Private m_Beschreibung As String
    Private m_AnzahlPruefFragen As Integer
    Private m_Themen As New ListThemen

    Public Property Kuerzel() As String Implements ISachgebiet.Kuerzel
        Get
            Return m_Kuerzel
        End Get
        Set(ByVal value As String)
            m_Kuerzel = value
        End Set
    End Property

    Public Property Beschreibung() As String Implements ISachgebiet.Beschreibung
        Get
            Return m_Beschreibung
        End Get
        Set(ByVal value As String)
            m_Beschreibung = value
        End Set
    End Property

    Public Property AnzahlPruefFragen() As Integer Implements ISachgebiet.AnzahlPruefFragen
        Get
            Return m_AnzahlPruefFragen
        End Get
        Set(ByVal value As Integer)
            m_AnzahlPruefFragen = value
        End Set
    End Property

    Public ReadOnly Property Themen() As IListThemen Implements ISachgebiet.Themen
        Get
            ' Loaded once through the store, with this subject area as parent.
            If Not m_Themen.IsLoaded AndAlso Store IsNot Nothing Then
                m_Themen.Store = Store
                m_Themen.Parent = Me
                m_Themen.Load()
            End If
            Return m_Themen
        End Get
    End Property

End Class
