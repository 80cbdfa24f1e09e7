Imports CYRENO.OR.Interfaces
Imports CYRENO.OR.Classes

''' <summary>
''' Its Kuerzel is its key in ListAntworten. Changing the Kuerzel after adding the answer leaves the
''' entry under the old key.
''' </summary>
Public Class Antwort : Inherits TELRIRIXDataEntity : Implements IAntwort

    Private m_Frage As IFrage
    Private m_Kuerzel As String
    Private m_Text As String

    Public Property Frage() As IFrage Implements IAntwort.Frage
        Get
            Return m_Frage
        End Get
        Set(ByVal value As IFrage)
            m_Frage = value
            ' Keeps Parent in step so Load passes the question to the store. The value must also
            ' be a TELRIRIXDataEntity, or this assignment throws InvalidCastException.
            Parent = value
        End Set
    End Property

    Public Property Kuerzel() As String Implements IAntwort.Kuerzel
        Get
            Return m_Kuerzel
        End Get
        Set(ByVal value As String)
            m_Kuerzel = value
        End Set
    End Property

    Public Property Text() As String Implements IAntwort.Text
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property

End Class
