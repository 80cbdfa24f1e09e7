''' <summary>
''' Base user control that holds the state shared by a database-bound field: column names, read-only
''' and mandatory flags, the current value as a string, a label and a second-binding flag. Each
''' property stores its value as given, except Label, which strips colons. Derived controls write
''' their content into Wert.
''' </summary>
Public Class DBSteuerelement
    Inherits System.Windows.Forms.UserControl

    Protected _DBSpaltenName As String
    Protected _DbRealerSpaltenName As String
    Private _NurLesend As Boolean = False
    Private _Pflichtfeld As Boolean = False
    ''' <summary>
    ''' Starts as an empty string, so Wert is never Nothing before the first assignment.
    ''' </summary>
    Private _Wert As String = ""
    Protected _Label As String = ""

    Private _ZweiteBindung As Boolean

    '_ZweiteBindung wird nötig, wenn Felder einer Textbox oder Grid mehrfach auf die Datenbank gebunden werden
    '(damit kein Event abgefeuert wird, wenn die Textbox befüllt wird)

#Region ""

    Property DBSpaltenName() As String
        Get
            Return _DBSpaltenName
        End Get
        Set(ByVal value As String)
            _DBSpaltenName = value
        End Set
    End Property

    Property DbRealerSpaltenName() As String
        Get
            Return Me._DbRealerSpaltenName
        End Get
        Set(ByVal value As String)
            _DbRealerSpaltenName = value
        End Set
    End Property


    Property NurLesend() As Boolean
        Get
            Return _NurLesend
        End Get
        Set(ByVal value As Boolean)
            _NurLesend = value
        End Set
    End Property

    Property PflichtFeld() As Boolean
        Get
            Return _Pflichtfeld
        End Get
        Set(ByVal value As Boolean)
            _Pflichtfeld = value
        End Set
    End Property


    Property Wert() As String
        Get
            Return _Wert
        End Get
        Set(ByVal value As String)

            _Wert = value
        End Set
    End Property

    Property Label() As String
        Get
            Return _Label
        End Get
        Set(value As String)
            ' The check looks only at the trimmed end, but Replace removes every colon. "Name:"
            ' becomes "Name", "A:B:" becomes "AB", and "A:B" stays unchanged.
            If value.Trim.EndsWith(":") Then
                _Label = value.Replace(":", "")
            Else
                _Label = value
            End If
        End Set
    End Property

    Property ZweiteBindung() As Boolean
        Get
            Return _ZweiteBindung
        End Get
        Set(ByVal value As Boolean)
            _ZweiteBindung = value
        End Set
    End Property

#End Region

End Class
