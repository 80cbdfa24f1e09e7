''' <summary>
''' Holds an integer ID, a loaded flag, a parent entity and an ObjectStore, and forwards Load, Save
''' and Delete to that store. Each of these three returns False without any store call while Store
''' is unset, so Store must be assigned first. Load passes both the entity and its Parent to
''' LoadData, while Save and Delete pass only the entity. IsLoaded is a plain flag this class never
''' sets itself.
''' </summary>
Public Class TELRIRIXDataEntity

    Private m_Store As ObjectStore
    Private m_Parent As TELRIRIXDataEntity
    Private m_IsLoaded As Boolean
    Private m_IntID As Integer

    Public Property IntID() As Integer
        Get
            Return m_IntID
        End Get
        Set(ByVal value As Integer)
            m_IntID = value
        End Set
    End Property

    Public Function Load() As Boolean

        If m_Store Is Nothing Then Return False
        Return m_Store.LoadData(Me, m_Parent)

    End Function

    Public Function Save() As Boolean
        If m_Store Is Nothing Then Return False
        Return m_Store.SaveData(Me)
    End Function

    Public Function Delete() As Boolean
        If m_Store Is Nothing Then Return False
        Return m_Store.Delete(Me)
    End Function

    Public Property IsLoaded() As Boolean
        Get
            Return m_IsLoaded
        End Get
        Set(ByVal value As Boolean)
            m_IsLoaded = value
        End Set
    End Property

    Public Property Parent() As TELRIRIXDataEntity
        Get
            Return m_Parent
        End Get
        Set(ByVal value As TELRIRIXDataEntity)
            m_Parent = value
        End Set
    End Property

    Public Property Store() As ObjectStore
        Get
            Return m_Store
        End Get
        Set(ByVal value As ObjectStore)
            m_Store = value
        End Set
    End Property

End Class
