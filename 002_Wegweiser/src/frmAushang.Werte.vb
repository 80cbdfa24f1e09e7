Imports lorreVel

''' <summary>
''' Table, column and message names frmAushang uses, and the handler of the Word button that its
''' constructor attaches.
''' </summary>
Partial Public Class frmAushang

    ''' <summary>The notice table; also the description a new notice starts with.</summary>
    Private Const insLstKopfTabelle As String = "BG_Unterweisungen_Aushang"
    ''' <summary>Its key column.</summary>
    Private Const inskPrimKy As String = "ID"
    ''' <summary>Caption of the record lock.</summary>
    Private Const insStVariante As String = "Aushang"
    ''' <summary>Column of the description.</summary>
    Private Const insStammText As String = "Bezeichnung"
    ''' <summary>Column that links the notice to its site.</summary>
    Private Const insFmSchlFld As String = "vpTeilnehmerBaustellenID"
    ''' <summary>Column of the date the notice was written.</summary>
    Private Const insZhlgsBez1 As String = "Datum"
    ''' <summary>Column of the site's name (BG_Betriebsstaetten).</summary>
    Private Const insZhlgsBez2 As String = "Bezeichnung"
    ''' <summary>Titles and texts of the window's messages.</summary>
    Private Const insErrMsg As String = "Aushang"
    Private Const gNameHinw As String = "Hinweis"
    Private Const itg_SoSp As String = "Die Daten wurden geändert. Sollen sie zwischengespeichert werden?"
    Private Const CCTL_RECORDING_TOOLTIP As String = "Videoanleitung für dieses Formular starten."

    ''' <summary>
    ''' The lines of the notice: the description, then name and phone of each filled entry, in the
    ''' order of their numbers.
    ''' </summary>
    Friend Function AushangZeilen() As List(Of String)
        Dim zeilen As New List(Of String)
        zeilen.Add(DescriptionTextBox.Text)
        For i As Integer = 1 To 30
            Dim nr As String = i.ToString("00")
            Dim name As String = FeldText("txtName" & nr)
            If name = "" Then name = FeldText("cboName" & nr)
            Dim telefon As String = FeldText("txtTelefon" & nr)
            If name.Trim <> "" OrElse telefon.Trim <> "" Then zeilen.Add((name & vbTab & telefon).Trim)
        Next
        Return zeilen
    End Function

    Private Function FeldText(ByVal controlName As String) As String
        Dim treffer As Control() = Me.Controls.Find(controlName, True)
        If treffer.Length = 0 Then Return ""
        Return treffer(0).Text
    End Function

    ''' <summary>
    ''' The Word button writes the notice into a new Word document and shows it.
    ''' </summary>
    Private Sub WordButton_Click(sender As Object, e As EventArgs)
        Try
            Dim wordApp As New Microsoft.Office.Interop.Word.Application
            wordApp.Documents.Add()
            For Each zeile As String In AushangZeilen()
                wordApp.Selection.TypeText(zeile & vbCr)
            Next
            wordApp.Visible = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, insErrMsg)
        End Try
    End Sub

End Class
