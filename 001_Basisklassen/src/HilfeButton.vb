' Puts a help button on a ToolStrip, but only when a matching help file exists, and shows that
' file in a HilfeFenster when clicked. DateiErmitteln derives the file name from a class name
' unless HilfeDatei was already set. Erstellen has to come after it, because it checks that file
' in Einstellungen.HilfeVerzeichnis.
Imports System.Windows.Forms

Public Class HilfeButton

    Private WithEvents btnHilfe As TsButton
    Private _Position As Integer = -1
    Private _HilfeDatei As String = ""
    Private _ButtonLeiste As ToolStrip
    Private _HilfeFenster As HilfeFenster
    Public ReadOnly Property Button() As TsButton
        Get
            Return btnHilfe
        End Get
    End Property


    Public Property Position() As Integer
        Get
            Return _Position
        End Get
        Set(ByVal value As Integer)
            _Position = value
        End Set
    End Property


    Friend WriteOnly Property HilfeDatei() As String
        Set(ByVal Value As String)
            _HilfeDatei = Value
        End Set
    End Property

    Public Property ButtonLeiste() As ToolStrip
        Get
            Return _ButtonLeiste
        End Get
        Set(ByVal value As ToolStrip)
            _ButtonLeiste = value
        End Set
    End Property

    ''' <summary>
    ''' Takes the text after the first dot, so "A.B" gives "B.rtf" and "A.B.C" gives "B.C.rtf". With
    ''' no dot the name stays empty and no button is created.
    ''' </summary>
    Sub DateiErmitteln(ByVal KlassenName As String)
        If _HilfeDatei = "" Then
            If KlassenName.Contains(".") Then
                _HilfeDatei = KlassenName.Substring(KlassenName.IndexOf(".") + 1) & ".rtf"
            End If

        End If
    End Sub

    Friend Sub Erstellen(Leiste As ToolStrip)
        Try
            ' A ButtonLeiste set beforehand takes precedence over the strip passed in.
            If IsNothing(_ButtonLeiste) Then
                _ButtonLeiste = Leiste
            End If
            If _HilfeDatei <> "" Then
                ' Directory and file name are joined as text, so HilfeVerzeichnis has to end with
                ' a path separator.
                If My.Computer.FileSystem.FileExists(Einstellungen.HilfeVerzeichnis & _HilfeDatei) = True Then
                    btnHilfe = New TsButton("Hilfe", ButtonBilder.Hilfe, "Hilfe zu diesem Fenster anzeigen", _ButtonLeiste, 5, _Position)
                End If
            End If
        Catch Exc As Exception
            Fehlermeldung(Exc, "HilfeButton", "Erstellen")
        End Try

    End Sub

    Private Sub btnHilfe_Click(sender As System.Object, e As System.EventArgs) Handles btnHilfe.Click
        ' Each click opens a new window.
        _HilfeFenster = New HilfeFenster()
        _HilfeFenster.Anzeigen(_HilfeDatei)
    End Sub


End Class
