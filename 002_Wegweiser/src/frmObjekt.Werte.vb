''' <summary>
''' Names frmObjekt uses for its table, the lock caption and the message title, and the handler of
''' BtnStammdaten that its constructor attaches.
''' </summary>
Partial Public Class frmObjekt

    ''' <summary>The site table (also the document table name of its documents) and its lock caption.</summary>
    Private NotInheritable Class tbl
        Public Const tBaustellen As String = "Baustellen"
        Public Const tMenu As String = "Baustelle"
    End Class

    ''' <summary>The condition that selects one site by its number.</summary>
    Private Const sOrd As String = " WHERE BstId = "
    ''' <summary>Title of the window's messages.</summary>
    Private Const acKAnS As String = "Baustelle"

    ''' <summary>
    ''' BstStammdaten carries the documents caption and image: it opens the site's documents like
    ''' BtnDokumente.
    ''' </summary>
    Private Sub BtnStammdaten_Click(sender As Object, e As EventArgs)
        btnDokumente_Click(sender, e)
    End Sub

End Class
