' Stand-in for the ComponentOne spell checker (namespace C1.Win.C1SpellChecker), which can't be had here.
' A plain stand-in without a spelling engine: it keeps the dictionaries' file names, reads and writes the
' user dictionary as a word list (one word a line) and remembers which controls are to be checked. It finds
' no misspelled words, so it never builds a context menu of suggestions.
Imports System.ComponentModel
Imports System.IO

Namespace C1.Win.C1SpellChecker

    Public Class C1SpellChecker
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _main As New SpellDictionary
        Private ReadOnly _user As New UserDictionary
        Private ReadOnly _checked As New Dictionary(Of Control, Boolean)
        Private ReadOnly _active As New Dictionary(Of Control, Boolean)

        ''' <summary>Raised when the checker builds the context menu for a misspelled word.</summary>
        Public Event ContextMenuCreated As EventHandler(Of ContextMenuEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property MainDictionary As SpellDictionary
            Get
                Return _main
            End Get
        End Property

        Public ReadOnly Property UserDictionary As UserDictionary
            Get
                Return _user
            End Get
        End Property

        ''' <summary>Marks the control as one whose text is checked.</summary>
        Public Sub SetSpellChecking(ByVal control As Control, ByVal value As Boolean)
            _checked(control) = value
        End Sub

        ''' <summary>Marks the box as checked while the user types.</summary>
        Public Sub SetActiveSpellChecking(ByVal box As TextBoxBase, ByVal value As Boolean)
            _active(box) = value
        End Sub

        Protected Overridable Sub OnContextMenuCreated(ByVal e As ContextMenuEventArgs)
            RaiseEvent ContextMenuCreated(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ContextMenuEventArgs
        Inherits EventArgs

        Private ReadOnly _menu As ContextMenuStrip

        Public Sub New(ByVal menu As ContextMenuStrip)
            _menu = menu
        End Sub

        Public ReadOnly Property Menu As ContextMenuStrip
            Get
                Return _menu
            End Get
        End Property
    End Class

    ''' <summary>A dictionary kept in a file.</summary>
    Public MustInherit Class SpellDictionaryBase
        Public Property FileName As String = ""
        Public Property Enabled As Boolean = True

        ''' <summary>Loads the file if that has not happened yet.</summary>
        Public MustOverride Sub EnsureLoaded()
    End Class

    ''' <summary>The main dictionary. Its file is only named here; nothing reads it.</summary>
    Public Class SpellDictionary
        Inherits SpellDictionaryBase

        Public Overrides Sub EnsureLoaded()
        End Sub
    End Class

    ''' <summary>The user's own words, stored one a line in FileName.</summary>
    Public Class UserDictionary
        Inherits SpellDictionaryBase

        Private _words As New List(Of String)
        Private _loadedFrom As String = Nothing

        Public Overrides Sub EnsureLoaded()
            If _loadedFrom = FileName Then Return
            _loadedFrom = FileName
            _words = New List(Of String)
            If FileName <> "" AndAlso File.Exists(FileName) Then
                For Each line As String In File.ReadAllLines(FileName)
                    If line.Trim <> "" AndAlso Not _words.Contains(line.Trim) Then _words.Add(line.Trim)
                Next
            End If
        End Sub

        Public Property Words As String()
            Get
                EnsureLoaded()
                Return _words.ToArray
            End Get
            Set(ByVal value As String())
                EnsureLoaded()
                _words = New List(Of String)(value)
            End Set
        End Property

        Public Sub Clear()
            EnsureLoaded()
            _words.Clear()
        End Sub

        ''' <summary>Writes the words to FileName. Without a file name nothing is written.</summary>
        Public Sub Save()
            If FileName = "" Then Return
            File.WriteAllLines(FileName, _words)
        End Sub
    End Class

End Namespace
