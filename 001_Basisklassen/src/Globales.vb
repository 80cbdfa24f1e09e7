' Gives the program one shared place for user-facing message boxes, image loading, recursive walks
' over a form's controls, shell printing, and global state such as the database connection and a
' debug switch. The error helpers each build a text from the exception or message, class and
' method, plus optional label/value pairs, and show it in a critical message box. On the computer
' named "WS21" most of them also copy the class and method to the clipboard. The image overloads
' all resolve the file through one private lookup, which handles empty names and missing files
' before any loading happens.
Imports System.ComponentModel

Public Module Globales

    ''' <summary>
    ''' Shared connection for all callers; it stays Nothing until some other code assigns it, so
    ''' anything that uses it must run after that.
    ''' </summary>
    Public Datenbank As DBVerbindung

    Public DegModus As Boolean = False
    ''' <summary>
    ''' Read once from the assembly info when the module is first used.
    ''' </summary>
    Public ApplicatonVersion As Version = My.Application.Info.Version
    Public EntwicklungsVerzeichnis As String = "E:\Projekte\integrAS\source\Startprojekt\bin\Debug\"
    Public IdType As DbType

    ''' <summary>
    ''' An exception whose type name is exactly "System.NullReferenceException" gets the
    ''' "unerwarteter Programmfehler" prefix; derived types compare by full name, so they fall to
    ''' the plain branch.
    ''' </summary>
    Public Sub Fehlermeldung(ByVal ex As Exception, ByVal Klasse As String, ByVal Methode As String)
        Select Case ex.GetType.ToString
            Case "System.NullReferenceException"
                MsgBox("unerwarteter Programmfehler:  " & ex.Message & vbNewLine & vbNewLine &
                       "Klasse:  " & Klasse & vbNewLine &
                       "Methode: " & Methode, MsgBoxStyle.Critical, "Fehler")
            Case Else
                MsgBox(ex.Message & vbNewLine & vbNewLine &
                       "Klasse:  " & Klasse & vbNewLine &
                       "Methode: " & Methode, MsgBoxStyle.Critical, "Fehler")
        End Select
    End Sub

    Public Sub Fehlermeldung(ByVal ex As Exception, ByVal Klasse As String, ByVal Methode As String, ByVal WeitereAngabe1Typ As String, ByVal WeitereAngabe1Text As String)
        Select Case ex.GetType.ToString
            Case "System.NullReferenceException"
                MsgBox("unerwarteter Programmfehler:  " & ex.Message & vbNewLine & vbNewLine &
                       "Klasse:  " & Klasse & vbNewLine &
                       "Methode: " & Methode & vbNewLine &
                       WeitereAngabe1Typ & ": " & WeitereAngabe1Text, MsgBoxStyle.Critical, "Fehler")
            Case Else
                MsgBox(ex.Message & vbNewLine & vbNewLine &
                       "Klasse:  " & Klasse & vbNewLine &
                       "Methode: " & Methode & vbNewLine &
                       WeitereAngabe1Typ & ": " & WeitereAngabe1Text, MsgBoxStyle.Critical, "Fehler")
        End Select
        ' The clipboard text is Klasse, quote-comma-space-quote, Methode; Klasse "Kunde" and
        ' Methode "Speichern" give: Kunde", "Speichern.
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse & """, """ & Methode)
    End Sub

    Public Sub Fehlermeldung(ByVal Fehlertext As String)
        MsgBox(Fehlertext, MsgBoxStyle.Critical, "Fehler")
    End Sub

    ''' <summary>
    ''' Unlike the other overloads, the caller chooses the icon and buttons, and the title is
    ''' "Hinweis" rather than "Fehler".
    ''' </summary>
    Public Sub Fehlermeldung(ByVal Fehlertext As String, ByVal Typ As MsgBoxStyle)
        MsgBox(Fehlertext, Typ, "Hinweis")
    End Sub

    ''' <summary>
    ''' With the flag set, a HinweisMitNichtMehrAnzeigenKästchen dialog is shown modally and its
    ''' result is returned; otherwise a plain information box is shown.
    ''' </summary>
    Public Function InfoMeldung(ByVal InfoText As String, Optional ByVal MitDieseMeldungNichtMehrAnzeigen As Boolean = False) As System.Windows.Forms.DialogResult

        If MitDieseMeldungNichtMehrAnzeigen Then
            Dim DLG As New HinweisMitNichtMehrAnzeigenKästchen(InfoText)
            Return DLG.ShowDialog
        Else
            MsgBox(InfoText, MsgBoxStyle.Information, "Hinweis")
        End If

    End Function

    Public Sub Fehlermeldung(ByVal Fehlertext As String, ByVal Klasse As String, ByVal Methode As String)
        MsgBox(Fehlertext & vbCrLf & vbCrLf &
               "Klasse:  " & Klasse & vbCrLf &
               "Methode: " & Methode, MsgBoxStyle.Critical, "Fehler")
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse & """, """ & Methode)
    End Sub

    ''' <summary>
    ''' This overload shows ex.Message for every exception type, with no NullReferenceException
    ''' prefix, and adds two label/value lines.
    ''' </summary>
    Public Sub Fehlermeldung(ByVal ex As Exception, ByVal Klasse As String, ByVal Methode As String, ByVal WeitereAngabe1Typ As String, ByVal WeitereAngabe1Text As String, ByVal WeitereAngabe2Typ As String, ByVal WeitereAngabe2Text As String)
        MsgBox(ex.Message & vbCrLf & vbCrLf &
               "Klasse:  " & Klasse & vbCrLf &
               "Methode: " & Methode & vbCrLf &
               WeitereAngabe1Typ & ": " & WeitereAngabe1Text & vbCrLf &
               WeitereAngabe2Typ & ": " & WeitereAngabe2Text, MsgBoxStyle.Critical, "Fehler")
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse & """, """ & Methode)
    End Sub

    ''' <summary>
    ''' Klasse is any object and is shown through its ToString, so passing Me shows that object's
    ''' ToString text, which for a plain class is its full type name.
    ''' </summary>
    Public Sub FehlermeldungVoreinstellungen(ByVal Klasse As Object, ByVal Methode As String, ByVal WeitereAngabe1Typ As String, ByVal WeitereAngabe1Text As String)
        MsgBox("Fehler in den Datenbank-Basisdaten. Bitte wenden Sie Sich an den Musterhersteller." & vbCrLf & vbCrLf &
               "Klasse:  " & Klasse.ToString & vbCrLf &
               "Methode: " & Methode & vbCrLf &
               WeitereAngabe1Typ & ": " & WeitereAngabe1Text & vbCrLf,
            MsgBoxStyle.Critical, "Fehler")
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse.ToString & """, """ & Methode)
    End Sub

    Public Sub FehlermeldungVoreinstellungen(ByVal Klasse As Object, ByVal Methode As String)

        MsgBox("Fehler in den Datenbank-Basisdaten. Bitte wenden Sie Sich an den Musterhersteller." & vbCrLf & vbCrLf &
               "Klasse:  " & Klasse.ToString & vbCrLf &
               "Methode: " & Methode,
            MsgBoxStyle.Critical, "Fehler")
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse.ToString & """, """ & Methode)
    End Sub

    Public Sub FehlermeldungFalscheÜbergabeParameter(ByVal Klasse As Object, ByVal Methode As String)

        MsgBox("Interner Fehler: Falsche/Leere Übergabeparameter angegegeben. " & vbCrLf &
               "Bitte wenden Sie Sich an den Musterhersteller." & vbCrLf & vbCrLf &
               "Klasse:  " & Klasse.ToString & vbCrLf &
               "Methode: " & Methode,
            MsgBoxStyle.Critical, "Fehler")
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse.ToString & """, """ & Methode)
    End Sub

    Public Sub FehlermeldungFalscheÜbergabeParameter(ByVal Klasse As Object, ByVal Methode As String, ByVal WeitereAngabe1Typ As String, ByVal WeitereAngabe1Text As String)

        MsgBox("Interner Fehler: Falsche/Leere Übergabeparameter angegegeben. " & vbCrLf &
               "Bitte wenden Sie Sich an den Musterhersteller." & vbCrLf & vbCrLf &
               "Klasse:  " & Klasse.ToString & vbCrLf &
               "Methode: " & Methode & vbCrLf &
               WeitereAngabe1Typ & ": " & WeitereAngabe1Text & vbCrLf,
            MsgBoxStyle.Critical, "Fehler")
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse.ToString & """, """ & Methode)
    End Sub

    ''' <summary>
    ''' Methode defaults to an empty string, which leaves the "Methode:" line blank.
    ''' </summary>
    Public Sub FehlermeldungNochNichtImpelementiert(ByVal Klasse As String, Optional Methode As String = "")
        MsgBox("Noch nicht implementiert" & vbNewLine & vbNewLine &
               "Klasse:  " & Klasse & vbNewLine &
               "Methode: " & Methode, MsgBoxStyle.Critical, "Fehler")
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse & """, """ & Methode)
    End Sub

    Public Sub FehlermeldungIntern(ByVal Text As String, ByVal Klasse As String, ByVal Methode As String)
        MsgBox(Text & vbCrLf & vbCrLf &
               "Klasse:  " & Klasse & vbCrLf &
               "Methode: " & Methode, MsgBoxStyle.Critical, "Interner oder Programmier-Fehler")
        If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Klasse & """, """ & Methode)
    End Sub

    Public Sub FehlermeldungBerechtigung()
        MsgBox("Sie haben nicht die Berechtigung, diese Aktion durchzuführen.", MsgBoxStyle.Critical, "Hinweis")
    End Sub

    ''' <summary>
    ''' MsgBoxResult and DialogResult share numeric values for Yes, No and Cancel, so the result
    ''' converts directly.
    ''' </summary>
    Public Function Nachfrage(ByVal Text As String) As System.Windows.Forms.DialogResult
        Return MsgBox(Text, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Hinweis")
    End Function

    ''' <summary>
    ''' The caller supplies the Graphics, usually from a Paint event, and keeps ownership of it;
    ''' only the pen is created and disposed here.
    ''' </summary>
    Public Sub RahmenZeichnen(ByVal Kasten As Panel, ByVal Farbe As Color,
                                                        ByVal Grafik As Drawing.Graphics)
        ' Rahmen zeichnen
        Try
            Using Stift As Pen = New Pen(Farbe, 1)
            Dim ZeichenBereich As Rectangle = Kasten.ClientRectangle
            ' A one-pixel pen draws Width+1 by Height+1 pixels, so shrinking by one keeps the
            ' right and bottom edges inside; a 100x50 client area gives a rectangle at 0,0 sized
            ' 99x49.
            ZeichenBereich.Width -= 1
            ZeichenBereich.Height -= 1
            Grafik.DrawRectangle(Stift, ZeichenBereich)
            End Using
        Catch
            ' Any drawing failure only shows this box, and the caller carries on.
            MsgBox("Fehler beim Zeichnen des Rahmens.", MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub BildAnzeigen(ByVal Grafik As Drawing.Graphics, ByVal X As Integer, ByVal y As Integer,
                                    ByVal DateiName As String, Optional ByVal DateiAngabeIstMitPfad As Boolean = False)
        ' An empty path means no name or a missing file, and the lookup has already informed the
        ' user of a missing file, so nothing is drawn.
        Dim BildPfad As String = Bildermitteln(DateiName, DateiAngabeIstMitPfad)

        If BildPfad <> "" Then
            ' Bitmap.FromFile keeps the file locked while the image lives; disposing right after
            ' drawing releases it.
            Using Bild As Image = Bitmap.FromFile(BildPfad)
                Grafik.DrawImage(Bild, X, y)
            End Using
        End If

    End Sub
    Public Sub BildAnzeigen(ByVal PicBox As PictureBox, ByVal DateiName As String, Optional ByVal DateiAngabeIstMitPfad As Boolean = False)
        Dim BildPfad As String = Bildermitteln(DateiName, DateiAngabeIstMitPfad)
        ' The old image is detached first and disposed afterwards, so the PictureBox never holds a
        ' disposed image, and the file it came from is unlocked.
        Dim AltesBild As Image = PicBox.Image
        PicBox.Image = Nothing
        If AltesBild IsNot Nothing Then AltesBild.Dispose()
        ' When no path is found the box stays empty and its Visible state is left unchanged.
        If BildPfad <> "" Then
            ' The new image stays open, with its file locked, until a later call replaces it here.
            PicBox.Image = Bitmap.FromFile(BildPfad)
            PicBox.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The caller's variable is overwritten without disposing what it held before, so the caller
    ''' owns both the old and the new image; it ends as Nothing when no file is found.
    ''' </summary>
    Public Sub BildAnzeigen(ByRef Image As Image, ByVal DateiName As String, Optional ByVal DateiAngabeIstMitPfad As Boolean = False)
        Dim BildPfad As String = Bildermitteln(DateiName, DateiAngabeIstMitPfad)
        Image = Nothing
        If BildPfad <> "" Then
            Image = Bitmap.FromFile(BildPfad)
        End If
    End Sub

    ''' <summary>
    ''' Without the path flag the trimmed name is looked up in the "Bitmaps &amp; Icons" folder
    ''' below the application directory; "logo.png " becomes DirectoryPath\Bitmaps &amp;
    ''' Icons\logo.png.
    ''' </summary>
    Private Function Bildermitteln(ByVal DateiName As String, Optional ByVal DateiAngabeIstMitPfad As Boolean = False) As String
        Try
            ' An empty name returns quietly, with no message, so callers can pass unset image
            ' names.
            If DateiName = "" Then Return ""

            Dim Bild As String
            If DateiAngabeIstMitPfad = False Then
                Bild = My.Application.Info.DirectoryPath & "\Bitmaps & Icons\" & DateiName.Trim
            Else
                Bild = DateiName.Trim
            End If
            If My.Computer.FileSystem.FileExists(Bild) = False Then
                MsgBox("Die Datei " & Bild & vbNewLine & "kann nicht gefunden werden.", MsgBoxStyle.Exclamation, "Bild anzeigen")
                Return ""
            End If
            Return Bild
        Catch ex As Exception
            ' The reported method name is "BildAnzeigen", the public entry point, not this helper.
            Fehlermeldung(ex, "Globales", "BildAnzeigen")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Starts as a new unparented Control, so the property never returns Nothing even before any
    ''' focused control has been found.
    ''' </summary>
    Private _AktuellesSteuerElement As System.Windows.Forms.Control = New System.Windows.Forms.Control

    ''' <summary>
    ''' Reading this property walks the whole control tree of the form through AlleControls, and the
    ''' walk stores the focused control in the shared field; if nothing is focused, the control
    ''' stored by an earlier call is returned.
    ''' </summary>
    Public ReadOnly Property AktuellesSteuerElement(ByVal Formular As Form) As System.Windows.Forms.Control
        Get
            Dim AlleSteuerElemente = New Control.ControlCollection(Formular)
            AlleSteuerElemente = AlleControls(Formular)
            Return _AktuellesSteuerElement
        End Get
    End Property

    Public ReadOnly Property AlleControls(ByVal Formular As Form) As System.Windows.Forms.Control.ControlCollection
        Get
            Dim AlleSteuerElemente As New Control.ControlCollection(Formular)
            For Each SteuerElement As Windows.Forms.Control In Formular.Controls
                UnterelementeErmitteln(AlleSteuerElemente, SteuerElement)
            Next
            Return AlleSteuerElemente
        End Get
    End Property

    ''' <summary>
    ''' Descends depth-first through all nested containers; when several report Focused, the last
    ''' one visited wins.
    ''' </summary>
    Private Sub UnterelementeErmitteln(ByRef AlleSteuerelemente As Control.ControlCollection, ByVal SteuerElement As Control)
        If SteuerElement.Focused = True Then
            _AktuellesSteuerElement = SteuerElement
        End If
        Dim SteuerElementUnten As Control
        If SteuerElement.HasChildren = True Then
            For Each SteuerElementUnten In SteuerElement.Controls
                UnterelementeErmitteln(AlleSteuerelemente, SteuerElementUnten)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The form's direct controls are each expanded with all their descendants, so nested
    ''' containers are included.
    ''' </summary>
    Public ReadOnly Property AlleSteuerElemente(ByVal Formular As Form) As List(Of System.Windows.Forms.Control)
        Get
            Dim Liste As New List(Of System.Windows.Forms.Control)
            For Each SteuerElement As System.Windows.Forms.Control In Formular.Controls
                Liste.AddRange(Unterelemente(SteuerElement))
            Next
            Return Liste
        End Get
    End Property

    ''' <summary>
    ''' Same as the form overload but starts from any container, for example a panel, which itself
    ''' is not in the result.
    ''' </summary>
    Public ReadOnly Property AlleSteuerElemente(ByVal Detailbereich As System.Windows.Forms.Control) As List(Of System.Windows.Forms.Control)
        Get
            Dim Liste As New List(Of System.Windows.Forms.Control)
            For Each SteuerElement As System.Windows.Forms.Control In Detailbereich.Controls
                Liste.AddRange(Unterelemente(SteuerElement))
            Next
            Return Liste
        End Get
    End Property

    ''' <summary>
    ''' Post-order: descendants are added before the control itself, so a panel holding two text
    ''' boxes yields text box 1, text box 2, panel.
    ''' </summary>
    Private Function Unterelemente(ByVal SteuerElement As System.Windows.Forms.Control) As List(Of System.Windows.Forms.Control)
        Dim Liste As New List(Of System.Windows.Forms.Control)
        If SteuerElement.HasChildren = True Then
            Dim SteuerElementUnten As System.Windows.Forms.Control
            For Each SteuerElementUnten In SteuerElement.Controls
                Liste.AddRange(Unterelemente(SteuerElementUnten))
            Next
        End If
        Liste.Add(SteuerElement)
        Return Liste
    End Function

    ''' <summary>
    ''' The document is handed to the shell's "Print" verb, so the application registered for that
    ''' file type does the printing.
    ''' </summary>
    Public Sub DokumentDrucken(ByVal DokumentName As String)
        Const ERROR_FILE_NOT_FOUND = 2 '&H2
        Const ERROR_ACCESS_DENIED = 5 '&H5

        Dim myProcess As New Process()

        Try
            Dim myDirectory As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            myProcess.StartInfo.FileName = DokumentName
            myProcess.StartInfo.Verb = "Print"
            myProcess.StartInfo.CreateNoWindow = True
            myProcess.Start()
        Catch exAs As Win32Exception
            ' Native code 2 shows the system message together with the document name; code 5 adds
            ' a permission note; any other Win32 error goes to the general handler, and exceptions
            ' of other types are not caught here.
            If exAs.NativeErrorCode = ERROR_FILE_NOT_FOUND Then
                Fehlermeldung(exAs.Message & vbCrLf & DokumentName)
            ElseIf exAs.NativeErrorCode = ERROR_ACCESS_DENIED Then
                Fehlermeldung(exAs.Message & vbCrLf & "Sie haben nicht die Berechtigung, das Dokument zu drucken.")
            Else
                Fehlermeldung(exAs, "Globales", "DokumentDrucken")
            End If
        Finally
            ' Disposing releases only the Process object; the started print process keeps running.
            myProcess.Dispose()
        End Try
    End Sub

    Public Enum DatenbankTyp
        SQLServer
        Oracle
        OleDb
        ODBC
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so Keine is 1, Lesen 2 and Alles 3, and 0 is not a named value.
    ''' </summary>
    Public Enum Berechtigung
        Keine = 1
        Lesen
        Alles
    End Enum
    ''' <summary>
    ''' Members are numbered from 0 upward in declaration order, starting with Ändern at 0, so
    ''' inserting or reordering changes the stored values.
    ''' </summary>
    Public Enum EditModus
        Ändern
        Neu
        NeuÄndern
        Auswählen
        NurLesen
        NurLöschen
        NurÄndern
        LesenUndLöschen
        LesenUndÄndern
        LesenÄndernLöschen
        LesenNeuÄndern
        NeuÄndernLöschen
        NeuLöschen
        ÄndernUndLöschen
        LesenNeuLöschen
    End Enum

    ''' <summary>
    ''' Holds its own shared flag, separate from DegModus; Print shows its text only after An has
    ''' been called and until Aus is called.
    ''' </summary>
    Public Class DebugModus
        Shared Private _An As Boolean = False
        Shared Sub An()
            _An = True
        End Sub
        Shared Sub Aus()
            _An = False
        End Sub
        Shared Sub Print(ByVal Text As String)
            If _An Then
                MsgBox(Text)
            End If
        End Sub
    End Class

End Module
