' Structures that group colour settings for backgrounds and foregrounds: form windows, headers,
' headings, the factor list and the rows of the hazards-and-measures view.
Option Strict Off

Imports System.Drawing
Imports System.Windows.Forms

Public Structure sFaktorenliste
    Public Kategorien As Color
    Public SelektierterFaktor As Color
    Public NichtSelektierterFaktor As Color
End Structure

Public Structure sGefährdungenUndMaßnahmen
    Public NormaleZeilen As Color
    Public WechselZeilen As Color
    Public Überschrift As Color
End Structure

Public Structure sHintergrund
    Public FormularFenster As Color
    Public Header As Color
    Public Überschrift1 As Color
    Public Überschrift2 As Color
    Public Deckblatt As Color
    ''' <summary>
    ''' Nested structures are value types, so changing a member of a copy returned by a property
    ''' leaves the original unchanged.
    ''' </summary>
    Public FaktorenListe As sFaktorenliste
    Public GefährdungenUndMaßnahmen As sGefährdungenUndMaßnahmen
End Structure

Public Structure sVordergrund
    Public FaktorenListeKategorien As Color
    Public Header As Color
    Public Buttons As Color

End Structure
