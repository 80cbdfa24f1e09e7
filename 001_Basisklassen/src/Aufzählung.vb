' Keeps one text as a list of entries joined by a separator chosen at construction. Hinzufügen
' appends entries, Entfernen deletes them by splitting on that same separator, and IstLeer tests
' for an empty text. Writing Wert directly skips all separator handling. Errors go to
' Fehlermeldung rather than to the caller.
Option Strict On
Option Explicit On
Option Infer On

Public Class Aufzählung

#Region "Felder und Eigenschaften"
 Private _Trennzeichen As String = ", "

 Private _Wert As String = ""
 Public Property Wert() As String
   Get
     Return _Wert
   End Get
   Set(ByVal value As String)
     _Wert = value
   End Set
 End Property

#End Region

 Public Sub New(Optional ByVal Trennzeichen As String = ", ")
   _Trennzeichen = Trennzeichen
 End Sub

#Region "Öffentliche Methoden"


 Public Sub Hinzufügen(ByVal Text As String)
   Try
     ' Only the blank test is trimmed and the untrimmed text is stored; the separator goes only
     ' between entries, e.g. "A" plus "B" gives "A, B".
     If Trim(Text) = "" Then Return
     If _Wert <> "" Then
       _Wert = _Wert & _Trennzeichen & Text
     Else
       _Wert = Text
     End If
   Catch ex As Exception
     Fehlermeldung(ex, "Aufzählung", "Hinzufügen")
   End Try
 End Sub

 Public Sub Entfernen(ByVal Text As String)
   Try
     ' The whole separator string is used for splitting, and only entries that match exactly are removed.
     Dim Liste As New List(Of String)(_Wert.Split(New String() {_Trennzeichen}, StringSplitOptions.None))
     ' Text may hold several entries, and every copy of each is dropped, e.g. "A, B, A" minus "A"
     ' leaves "B".
     For Each Element In Text.Split(New String() {_Trennzeichen}, StringSplitOptions.None)
       If Element <> "" Then
         Liste.RemoveAll(Function(Eintrag) Eintrag = Element)
       End If
     Next
     _Wert = String.Join(_Trennzeichen, Liste)
   Catch ex As Exception
     Fehlermeldung(ex, "Aufzählung", "Entfernen")
   End Try
 End Sub

 Public Function IstLeer() As Boolean
   If _Wert = "" Then Return True
   Return False
 End Function

#End Region

End Class
