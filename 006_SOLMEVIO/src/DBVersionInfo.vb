''' <summary>
''' Name, type and version of a catalogue database, as the store reads them from its Info table.
''' </summary>
Public Class DBVersionInfo : Inherits TELRIRIXDataEntity : Implements IDBVersionInfo

    Private m_Name As String
    Private m_Typ As String
    Private m_Version As String

    Public Property Name() As String Implements IDBVersionInfo.Name
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property Typ() As String Implements IDBVersionInfo.Typ
        Get
            Return m_Typ
        End Get
        Set(ByVal value As String)
            m_Typ = value
        End Set
    End Property

    Public Property Version() As String Implements IDBVersionInfo.Version
        Get
            Return m_Version
        End Get
        Set(ByVal value As String)
            m_Version = value
        End Set
    End Property

End Class
