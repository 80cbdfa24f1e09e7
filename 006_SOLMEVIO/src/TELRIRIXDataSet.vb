''' <summary>
''' The whole catalogue in one data set, for the catalogue reports: the tables TELRIRIXSachgebiete,
''' TELRIRIXThemen, TELRIRIXLernziele, TELRIRIXFragen and TELRIRIXAntworten, each nested in the one
''' before through a relation on its key. New reads all five from the database the connection string
''' names.
''' </summary>
Public Class TELRIRIXDataSet : Inherits DataSet

    Private m_TELRIRIXAntworten As TELRIRIXAntwortenDataTable

    Public Sub New(ByVal strConnString As String)
        MyBase.New("TELRIRIXDataSet")
        m_TELRIRIXAntworten = New TELRIRIXAntwortenDataTable
        Tables.Add(m_TELRIRIXAntworten)

        Using objConn As New System.Data.OleDb.OleDbConnection(strConnString)
            For Each strTabelle As String In New String() {"TELRIRIXSachgebiete", "TELRIRIXThemen", "TELRIRIXLernziele", "TELRIRIXFragen", "TELRIRIXAntworten"}
                Dim objAdapter As New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM " & strTabelle, objConn)
                objAdapter.Fill(Me, strTabelle)
            Next
        End Using

        ' Relations only; the catalogue is read as it is, without constraints.
        Relations.Add("TELRIRIXSachgebiete_TELRIRIXThemen", Tables("TELRIRIXSachgebiete").Columns("SachgebietNr"), Tables("TELRIRIXThemen").Columns("SachgebietNr"), False)
        Relations.Add("TELRIRIXThemen_TELRIRIXLernziele", Tables("TELRIRIXThemen").Columns("ThemaNr"), Tables("TELRIRIXLernziele").Columns("ThemaNr"), False)
        Relations.Add("TELRIRIXLernziele_TELRIRIXFragen", Tables("TELRIRIXLernziele").Columns("LernzielNr"), Tables("TELRIRIXFragen").Columns("LernzielNr"), False)
        Relations.Add("TELRIRIXFragen_TELRIRIXAntworten", Tables("TELRIRIXFragen").Columns("FrageNr"), Tables("TELRIRIXAntworten").Columns("FrageNr"), False)
    End Sub

    Public ReadOnly Property TELRIRIXAntworten() As TELRIRIXAntwortenDataTable
        Get
            Return m_TELRIRIXAntworten
        End Get
    End Property

    Public Class TELRIRIXAntwortenDataTable : Inherits DataTable

        Public Sub New()
            MyBase.New("TELRIRIXAntworten")
        End Sub

        ''' <summary>
        ''' All answers of one question, in table order.
        ''' </summary>
        Public Function FindByFrageNr(ByVal FrageNr As Integer) As TELRIRIXAntwortenRow()
            Dim lstRows As New List(Of TELRIRIXAntwortenRow)
            For Each objRow As TELRIRIXAntwortenRow In Rows
                If CInt(objRow("FrageNr")) = FrageNr Then lstRows.Add(objRow)
            Next
            Return lstRows.ToArray()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New TELRIRIXAntwortenRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(TELRIRIXAntwortenRow)
        End Function

    End Class

    Public Class TELRIRIXAntwortenRow : Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property AntwortText() As String
            Get
                Return Me("AntwortText").ToString()
            End Get
        End Property

    End Class

End Class
