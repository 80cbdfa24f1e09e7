Namespace My

    ''' <summary>
    ''' The part's application-wide objects. The main window creates the Attendant; the dialogs and
    ''' reports read the edition and the release of the solutions from it.
    ''' </summary>
    Partial Friend Class MyApplication

        Private m_Attendant As Attendant

        Public Property Attendant() As Attendant
            Get
                Return m_Attendant
            End Get
            Set(ByVal value As Attendant)
                m_Attendant = value
            End Set
        End Property

        ''' <summary>
        ''' Licensing info handed to List &amp; Label. No key is kept here.
        ''' </summary>
        Public ReadOnly Property LLLic() As String
            Get
                Return String.Empty
            End Get
        End Property

    End Class

End Namespace
