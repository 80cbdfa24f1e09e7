''' <summary>
''' Shared display names for the product family, used for comparisons with Programm.Name; for
''' example, Protokoll.Ein picks the database log folder when the name equals integrAS. The fields
''' are assignable, not constants.
''' </summary>
Public Class ProgrammNamen
    Public Shared integrAS As String = "integrAS"
    Public Shared integrAS_NWFManager As String = "integrAS NWF-Manager"
    Public Shared integrAS_RgwEditor As String = "integrAS Regelwerk-Editor"
    Public Shared Unterweisungsplaner As String = "Unterweisungsplaner"
    Public Shared Betran As String = "Betran"
    Public Shared GefBU_ELVEVIO As String = "GefBU-ELVEVIO"
    Public Shared GefBU_DALSANIA As String = "GefBU-DALSANIA"
    Public Shared GefDok As String = "GefDok"
    Public Shared Regelwerke As String = "Regelwerke"
End Class
