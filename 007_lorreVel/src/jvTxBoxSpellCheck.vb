' A user control wraps the TxtSpell text box with the Spellcheck component. On load it turns live
' checking on or off from the shared Aktiv flag, applies the shared dictionary file names, and
' fills the shared AlleWorte list from the user dictionary if the list is empty. The spell
' checker's context menu is trimmed, and its clicks and the control's own menu both go through
' ContextMenuAktion. A click whose caption starts with "Lu&rnen" merges the user dictionary into
' AlleWorte and saves it. The shared fields must be set before the control loads.
Imports C1.Win.C1SpellChecker
Public Class jvTxBoxSpellCheck

    ''' <summary>
    ''' Read only in Load, so changing it later does not affect a control that has already loaded.
    ''' </summary>
    Public Shared Aktiv As Boolean
    ''' <summary>
    ''' In dieser Liste sind alle Worte enthalten
    ''' Wird beim Forminit gefüllt, und kann zum Wiederherstellen
    ''' des Userdics verwendet werden
    ''' </summary>
    Public Shared AlleWorte As List(Of String)
    Public Shared UserDicName As String = ""
    Public Shared MainDicName As String = ""

    ''' <summary>
    ''' Maps a menu caption to a text box command. It returns True only for the four captions listed
    ''' and False for anything else, such as spelling suggestions; both callers ignore the result.
    ''' </summary>
    Private Function ContextMenuAktion(ByVal TextBefehl As String) As Boolean
        ContextMenuAktion = False

        Select Case TextBefehl
            Case "Ausschneiden"
                TxtSpell.Cut()
                Return True
            Case "Einfügen"
                TxtSpell.Paste()
                Return True
            Case "Kopieren"
                TxtSpell.Copy()
                Return True
            Case "Rückgängig"
                TxtSpell.Undo()
                Return True
        End Select
    End Function

    Private Sub CustomContextMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles SpellKontextMenü.ItemClicked
        Call ContextMenuAktion(e.ClickedItem.Text)
    End Sub

    Private Sub SpellcheckContextMenuCreated(sender As Object, e As ContextMenuEventArgs) Handles Spellcheck.ContextMenuCreated
        Dim MenüListe As New List(Of ToolStripMenuItem)

        ' Matching items are collected and removed after the loop, because removing them inside it
        ' would change the collection being enumerated.
        For Each Ding In e.Menu.Items
            If Ding.GetType Is GetType(ToolStripMenuItem) Then
                Dim Menüpunkt As ToolStripMenuItem = CType(Ding, ToolStripMenuItem)
                Select Case True
                    Case Menüpunkt.Name = "miChangeTo", Menüpunkt.Name = "miIgnoreAll"
                        MenüListe.Add(Menüpunkt)
                End Select

                ' Removing the handler before adding it keeps one PunktIgnore_Click per item even
                ' if the same menu is built again.
                RemoveHandler Menüpunkt.Click, AddressOf PunktIgnore_Click
                AddHandler Menüpunkt.Click, AddressOf PunktIgnore_Click
            End If
        Next

        For Each Item As ToolStripMenuItem In MenüListe
            e.Menu.Items.Remove(Item)
        Next
    End Sub

    Private Sub PunktIgnore_Click(sender As Object, e As EventArgs)
        Dim ToolEl As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Call Me.ContextMenuAktion(ToolEl.Text)
        ' After a word is learned, AlleWorteSichern merges the user dictionary into the shared
        ' list and saves it.
        If ToolEl.Text.StartsWith("Lu&rnen") Then
            Call AlleWorteSichern()
        End If

    End Sub

    ''' <summary>
    ''' Handelt der Übergabe
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        If jvTxBoxSpellCheck.Aktiv Then
            Spellcheck.SetActiveSpellChecking(CType(TxtSpell, TextBox), True)
        Else
            Spellcheck.SetActiveSpellChecking(CType(TxtSpell, TextBox), False)
        End If
        Spellcheck.UserDictionary.FileName = jvTxBoxSpellCheck.UserDicName
        Spellcheck.MainDictionary.FileName = jvTxBoxSpellCheck.MainDicName
        CType(Spellcheck.UserDictionary, C1.Win.C1SpellChecker.SpellDictionaryBase).Enabled = True
        ' The snapshot is taken only while the list is empty, so later instances reuse the words
        ' gathered by the first.
        If jvTxBoxSpellCheck.AlleWorte.Count = 0 Then
            jvTxBoxSpellCheck.AlleWorte = New List(Of String)(Me.Spellcheck.UserDictionary.Words)
        End If
    End Sub

    ''' <summary>
    ''' Eigenes Event TextAnders
    ''' </summary>
    Private Sub EigenAnders(e As Object, o As EventArgs) Handles TxtSpell.TextChanged
        RaiseEvent TextAnders()
    End Sub

    ''' <summary>
    ''' Eigenes Event TextValid
    ''' </summary>
    Private Sub EigenValidieren(e As Object, o As System.ComponentModel.CancelEventArgs) Handles TxtSpell.Validating
        RaiseEvent TextValid()
    End Sub

    ''' <summary>
    ''' Eigenes Event Down
    ''' </summary>
    Private Sub EigenDown(e As Object, o As PreviewKeyDownEventArgs) Handles TxtSpell.PreviewKeyDown
        ' The key arguments are passed on so subscribers can inspect the pressed key.
        RaiseEvent TextDown(o)
    End Sub

    ''' <summary>
    ''' Eigener Leave
    ''' </summary>
    Private Sub EigenBeenden(e As Object, o As EventArgs) Handles TxtSpell.Leave
        RaiseEvent TextLeave()
    End Sub

    ''' <summary>
    ''' Fügt dem Userdic bei
    ''' </summary>
    Private Sub AlleWorteSichern()
        Try
            ' Words not yet in AlleWorte are appended, then the list is sorted and written back.
            ' For example, {"b"} plus dictionary words {"a","b"} gives {"a","b"}. Any failure is
            ' reported through clsJvErr.jvErr instead of being thrown.
            Dim AktWorte As New List(Of String)(Me.Spellcheck.UserDictionary.Words)
            For Each SUwort As String In AktWorte
                If AlleWorte.Contains(SUwort) Then
                    Continue For
                End If
                AlleWorte.Add(SUwort)
            Next
            AlleWorte.Sort()
            Me.Spellcheck.UserDictionary.Clear()
            Me.Spellcheck.UserDictionary.Words = AlleWorte.ToArray
            Me.Spellcheck.UserDictionary.Save()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , "Error_jvTxBoxSpellCheck_UserDictionary_Bearbeiten")
        End Try
    End Sub

    ''' <summary>
    ''' standard
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    Public Overloads Sub Dispose()
        ' This clears the list shared by every instance and then calls the base
        ' Dispose.
        AlleWorte.Clear()
        ' With the list now empty, the next control to load refills it from its user dictionary.
        MyBase.Dispose()
    End Sub

    Public Event TextAnders()
    Public Event TextValid()
    Public Event TextDown(e As PreviewKeyDownEventArgs)
    Public Event TextLeave()

    ''' <summary>
    ''' Entering the text box makes sure the user dictionary is loaded before typing is checked.
    ''' </summary>
    Private Sub SpellcheckMainDictionary_ReadCustomEntry(sender As Object, e As EventArgs) Handles TxtSpell.Enter
        CType(Spellcheck.UserDictionary, C1.Win.C1SpellChecker.SpellDictionaryBase).EnsureLoaded()
    End Sub

End Class
