''' <summary>
''' Groups two nested data classes that hold values through read/write properties backed by private
''' fields, with no other logic. The outer class has no members of its own. One nested class carries
''' installation and license details: a server flag, a name, hardware identifiers, a license string,
''' an ini path, a license number and a version. The other pairs two integer keys with two text
''' values and offers constructors for full, partial or empty entries. The classes share no state,
''' and no order of calls is needed beyond creating an object before reading it.
''' </summary>
Public Class clsJvGlobe

    Public Class clsMyLicInfos
        Private _isWwServer As Boolean
        Private _myName As String
        ''' <summary>
        ''' The mac, cpuId, license and ini-path fields start as empty strings and the license
        ''' number starts at 0, so their getters return "" or 0 before any assignment. The name and
        ''' version fields have no initializer and read as Nothing until set, and the server flag
        ''' defaults to False.
        ''' </summary>
        Private _mac As String = ""
        Private _cpuId As String = ""
        Private _myLic As String = ""
        Private _myIniPath As String = ""
        Private _licNo As Integer = 0
        Private _wwVersion As String

        ''' <summary>
        ''' With no body, the field initializers above set the starting state.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(ByVal isServer As Boolean, ByVal mac As String, ByVal cupId As String, ByVal lic As String, ByVal iniPath As String, ByVal licNo As Integer)

        End Sub

        Property wwVersion As String
            Get
                Return _wwVersion
            End Get
            Set(value As String)
                _wwVersion = value
            End Set
        End Property

        Property myName() As String
            Get
                Return _myName
            End Get
            Set(Value As String)
                _myName = Value
            End Set
        End Property

        Property isWwServer() As Boolean
            Get
                Return _isWwServer
            End Get
            Set(Value As Boolean)
                _isWwServer = Value
            End Set
        End Property

        Property mac() As String
            Get
                Return _mac
            End Get
            Set(Value As String)
                _mac = Value
            End Set
        End Property

        Property cpuId() As String
            Get
                Return _cpuId
            End Get
            Set(Value As String)
                _cpuId = Value
            End Set
        End Property

        Property myLic() As String
            Get
                Return _myLic
            End Get
            Set(Value As String)
                _myLic = Value
            End Set
        End Property

        Property myIniPath() As String
            Get
                Return _myIniPath
            End Get
            Set(Value As String)
                _myIniPath = Value
            End Set
        End Property

        Property licenseNo() As Integer
            Get
                Return _licNo
            End Get
            Set(Value As Integer)
                _licNo = Value
            End Set
        End Property

    End Class


    Public Class clsDtNavLst
        Private _Id As Integer
        Private _Id2 As Integer
        Private _Text As String
        Private _Text2 As String

        ''' <summary>
        ''' Assigns all four values as given, so a string passed as Nothing stays Nothing.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal id2 As Integer, ByVal Txt As String, ByVal Txt2 As String)

            _Id = id
            _Id2 = id2
            _Text = Txt
            _Text2 = Txt2
        End Sub

        ''' <summary>
        ''' Id2 becomes 0 and Text2 becomes "", so code reading the second pair gets a zero and an
        ''' empty string rather than Nothing.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal Txt As String)

            _Id = id
            _Id2 = 0
            _Text = Txt
            _Text2 = ""
        End Sub

        ''' <summary>
        ''' All four values start at 0 or "", so neither Text property returns Nothing unless it is
        ''' assigned Nothing later.
        ''' </summary>
        Public Sub New()

            _Id = 0
            _Id2 = 0
            _Text = ""
            _Text2 = ""
        End Sub

        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(Value As Integer)
                _Id = Value
            End Set
        End Property

        Public Property Id2() As Integer
            Get
                Return _Id2
            End Get
            Set(Value As Integer)
                _Id2 = Value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return _Text
            End Get
            Set(Value As String)
                _Text = Value
            End Set
        End Property

        Public Property Text2() As String
            Get
                Return _Text2
            End Get
            Set(Value As String)
                _Text2 = Value
            End Set
        End Property

    End Class


End Class
