''' <summary>
''' A booklet: its header data and the chosen questions in print order. HeftNr is the IntID the store
''' reads from the Aufgabenhefte table. Each new booklet gets its own GUID.
''' </summary>
Public Class Aufgabenheft : Inherits TELRIRIXDataEntity : Implements IAufgabenheft

    Private m_HeftGUID As String
    Private m_HeftTyp As String = ""
    Private m_Pruefer As String = ""
    Private m_Titel As String
    Private m_Untertitel As String
    Private m_Seitentitel As String
    Private m_Ort As String
    Private m_Datum As String
    Private m_Bearbeitungsstand As String
    Private m_ArbeitsblattTitel As String
    Private m_LösungsmatrixTitel As String
    Private m_Fragen As New ListFragen

    Public Sub New()
        m_HeftGUID = System.Guid.NewGuid().ToString()
    End Sub

    Public ReadOnly Property HeftNr() As Integer Implements IAufgabenheft.HeftNr
        Get
            Return IntID
        End Get
    End Property

    Public ReadOnly Property HeftGUID() As String Implements IAufgabenheft.HeftGUID
        Get
            Return m_HeftGUID
        End Get
    End Property

    Public ReadOnly Property HeftTyp() As String Implements IAufgabenheft.HeftTyp
        Get
            Return m_HeftTyp
        End Get
    End Property

    Public ReadOnly Property Pruefer() As String Implements IAufgabenheft.Pruefer
        Get
            Return m_Pruefer
        End Get
    End Property

    Public Property Titel() As String Implements IAufgabenheft.Titel
        Get
            Return m_Titel
        End Get
        Set(ByVal value As String)
            m_Titel = value
        End Set
    End Property

    Public Property Untertitel() As String Implements IAufgabenheft.Untertitel
        Get
            Return m_Untertitel
        End Get
        Set(ByVal value As String)
            m_Untertitel = value
        End Set
    End Property

    Public Property Seitentitel() As String Implements IAufgabenheft.Seitentitel
        Get
            Return m_Seitentitel
        End Get
        Set(ByVal value As String)
            m_Seitentitel = value
        End Set
    End Property

    Public Property Ort() As String Implements IAufgabenheft.Ort
        Get
            Return m_Ort
        End Get
        Set(ByVal value As String)
            m_Ort = value
        End Set
    End Property

    Public Property Datum() As String Implements IAufgabenheft.Datum
        Get
            Return m_Datum
        End Get
        Set(ByVal value As String)
            m_Datum = value
        End Set
    End Property

    Public Property Bearbeitungsstand() As String Implements IAufgabenheft.Bearbeitungsstand
        Get
            Return m_Bearbeitungsstand
        End Get
        Set(ByVal value As String)
            m_Bearbeitungsstand = value
        End Set
    End Property

    Public Property ArbeitsblattTitel() As String Implements IAufgabenheft.ArbeitsblattTitel
        Get
            Return m_ArbeitsblattTitel
        End Get
        Set(ByVal value As String)
            m_ArbeitsblattTitel = value
        End Set
    End Property

    Public Property LösungsmatrixTitel() As String Implements IAufgabenheft.LösungsmatrixTitel
        Get
            Return m_LösungsmatrixTitel
        End Get
        Set(ByVal value As String)
            m_LösungsmatrixTitel = value
        End Set
    End Property

    Public ReadOnly Property Fragen() As IListFragen Implements IAufgabenheft.Fragen
        Get
            Return m_Fragen
        End Get
    End Property

End Class
