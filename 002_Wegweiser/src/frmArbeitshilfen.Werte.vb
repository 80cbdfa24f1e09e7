''' <summary>
''' The ini keys, registry names and messages frmArbeitshilfen uses to find and start the
''' working-aids program (e-link.exe).
''' </summary>
Partial Class frmArbeitshilfen

    ''' <summary>Image tag of the close button's picture, as the other windows tag it.</summary>
    Private ReadOnly ckCloseBtn As String = ResourceStrings.LookupString(29917)

    Private Const iniName As String = "braverio.ini"
    Private Const sKomp As String = "Komponenten"
    Private Const sArbeitshilfen As String = "Arbeitshilfen"
    Private Const sAswDefault As String = "\e-link.exe"
    Private Const sIniException As String = "Der Pfad der Arbeitshilfen ist in der ini-Datei nicht eingetragen."
    Private Const sIniFehler As String = "Die Arbeitshilfen konnten nicht gestartet werden."
    Private Const elinkNFound As String = "Das Programm der Arbeitshilfen (e-link.exe) wurde nicht gefunden."
    Private Const fNichtGf As String = "Die Datei "
    Private Const folderRecAdmin As String = " wurde nicht gefunden. Bitte wenden Sie sich an Ihren Administrator."
    Private Const versErstVon As String = "Die Arbeitshilfen sind für die Version "
    Private Const noKeppii As String = " nicht installiert."

    ''' <summary>The registry value (and path part) naming the program folder of the working aids.</summary>
    Private Class clsGlob
        Public Const sPGDIR As String = "PGDIR"
    End Class

End Class
