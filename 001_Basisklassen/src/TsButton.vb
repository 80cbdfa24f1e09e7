Imports System.IO

''' <summary>
''' A toolbar button that implements IButtonControl, so a form can use it as AcceptButton. It draws
''' its own default-button frame because ToolStripButton has none.
''' </summary>
Public Class TsButton : Inherits Windows.Forms.ToolStripButton
    Implements IButtonControl
    'ist dies der Default-Button im Dialogfeld? (wie über die abgeleitete IF-Klasse bestimmt
    Private _IstDefaultButton As Boolean = False
    Dim _DialogResult As System.Windows.Forms.DialogResult
    Private _ForeColor As Color = Color.White
    Dim _Bild As Image
    ''' <summary>
    ''' The image edge is this share of the button height. With the 36 px height set in
    ''' Initialisieren, CInt(36 * 0.75) = 27 px square.
    ''' </summary>
    Dim _ZoomFaktor As Single = 0.75

    Private _abortDelegat As System.Drawing.Image.GetThumbnailImageAbort = Nothing

#Region "Konstruktoren"

    ''' <summary>
    ''' Initialisieren must run before BildZeichnen, because the thumbnail size comes from the
    ''' height set there. Any error leaves the button unadded to the toolbar, since the Add comes
    ''' last inside the Try.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal DateiNameBild As String, ByVal TooltipText As String, _
                   ByRef ButtonLeiste As ToolStrip, Optional ByVal MarginRight As Integer = 5, Optional ByVal Position As Integer = -1)
        'Farben definieren

        Try
            Me.ForeColor = _ForeColor
            Initialisieren(Text, TooltipText, ButtonLeiste, MarginRight)
            If DateiNameBild = "" Then
                Me.DisplayStyle = ToolStripItemDisplayStyle.Text
            Else
                BildZeichnen(DateiNameBild)
            End If
            ' Inherit is treated like Yes, so the text comes before the image.
            If ButtonLeiste.RightToLeft = Windows.Forms.RightToLeft.Yes Or ButtonLeiste.RightToLeft = Windows.Forms.RightToLeft.Inherit Then
                Me.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
            Else
                Me.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
                Me.ImageAlign = ContentAlignment.MiddleLeft
            End If
            Me.ImageScaling = ToolStripItemImageScaling.None
            Me.Alignment = ToolStripItemAlignment.Right

            ' -1 appends the button. Any other value is used as an insert index.
            If Position = -1 Then
                ButtonLeiste.Items.Add(Me)
            Else
                ButtonLeiste.Items.Insert(Position, Me)
            End If
        Catch ex As FileNotFoundException
            If Not Me.DesignMode Then
                Fehlermeldung(ex, "TsButton", "New", "Datei", "Die Bilddatei konnte nicht gefunden werden.")
            End If
        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString, "New (mit Bild)")
        End Try
    End Sub

    Public Sub New(ByVal Text As String, ByVal TooltipText As String, _
                   ByRef ButtonLeiste As ToolStrip, ByVal Hbitmap As IntPtr, Optional ByVal MarginRight As Integer = 5, Optional ByVal Position As Integer = -1)

        ' The empty file name first yields a text-only button. The bitmap from the handle then
        ' switches it to image and text.
        Me.New(Text, "", TooltipText, ButtonLeiste, MarginRight, Position)
        Me.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        BildZeichnen(Hbitmap)
    End Sub

    Public Sub New(ByVal Text As String, ByVal TooltipText As String, ByRef ButtonLeiste As ToolStrip, Optional ByVal MarginRight As Integer = 5)
        Me.New(Text, "", TooltipText, ButtonLeiste, MarginRight)
    End Sub

#End Region

#Region "Methoden"

    Public Sub SetForeColor(ByVal Schriftfarbe As System.Drawing.Color)
        _ForeColor = Schriftfarbe
        Me.ForeColor = _ForeColor
    End Sub

    Public Sub BildZeichnen(ByVal DateiNameBild As String)
        Dim s As String

        Try
            'Bild
            s = ""
            If My.Application.Info.DirectoryPath.StartsWith("C:\Dokumente und Einstellungen\velmeto") Then
                s = EntwicklungsVerzeichnis & "Bitmaps & Icons\" & DateiNameBild
            Else
                s = Einstellungen.BitmapsAndIconsVerzeichnis & DateiNameBild
            End If
            If _Bild IsNot Nothing Then _Bild.Dispose()
            Using dateiBild As Image = System.Drawing.Image.FromFile(s)
                _Bild = New Bitmap(dateiBild)
            End Using
            ' The thumbnail is always square, whatever the aspect ratio of the file. _Bild keeps
            ' the full-size original.
            Me.Image = _Bild.GetThumbnailImage(CInt(Me.Height * _ZoomFaktor), CInt(Me.Height * _ZoomFaktor), _abortDelegat, IntPtr.Zero)
            Me.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            Me.ImageAlign = ContentAlignment.MiddleRight
        Catch ex As FileNotFoundException
            If Not Me.DesignMode Then
                Fehlermeldung("Die Bilddatei konnte nicht gefunden werden:" & vbNewLine & vbNewLine & ex.Message)
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "TsButton", "BildZeichnen", "Datei", DateiNameBild)
        End Try
    End Sub
    Public Sub BildZeichnen(ByVal Hbitmap As IntPtr)
        Try
            _Bild = System.Drawing.Image.FromHbitmap(Hbitmap)
            Me.Image = _Bild.GetThumbnailImage(CInt(Me.Height * _ZoomFaktor), CInt(Me.Height * _ZoomFaktor), _abortDelegat, IntPtr.Zero)
            Me.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            Me.ImageAlign = ContentAlignment.MiddleRight
        Catch ex As Exception
            Fehlermeldung(ex, "TsButton", "BildZeichnen")
        End Try
    End Sub


    Private Sub Initialisieren(ByVal Text As String, ByVal TooltipText As String, ByVal ButtonLeiste As ToolStrip, ByVal MarginRight As Integer)
        Dim DistanceTopBottom As Integer

        Try
            DistanceTopBottom = 2

            Me.Text = Text
            Me.ToolTipText = TooltipText
            Me.AutoSize = False
            ' AutoSize is off, so this fixed size is kept. The image size also depends on this
            ' height.
            Me.Size = New System.Drawing.Size(120, 36)
            If ButtonLeiste.LayoutStyle = ToolStripLayoutStyle.Table Then
                Me.Font = New Font("Tahoma", 8, System.Drawing.FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                DistanceTopBottom = 5
                Me.ImageAlign = ContentAlignment.MiddleLeft
                Me.TextAlign = ContentAlignment.MiddleLeft
                Me.Margin = New Padding(5, DistanceTopBottom, MarginRight, 2)
                Me.Margin = New Padding(5, 0, MarginRight, 2)
                If Trim(Text) <> "" Then
                    If My.Application.Info.DirectoryPath.StartsWith("C:\Dokumente und Einstellungen\velmeto") Then
                    Else
                        Bild.Anzeigen(Me.BackgroundImage, "button_rechte_Leiste_hintergrund.png", False, 1)
                    End If
                End If
                Me.SetForeColor(Color.DarkBlue)
            Else
                Me.Font = New Font("Tahoma", 9.75, System.Drawing.FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                ' Centres the button vertically. For example, a bar height of 50 gives CInt((50 -
                ' 36) / 2) = 7. A bar lower than 36 gives a negative margin.
                DistanceTopBottom = CInt((ButtonLeiste.Height - Me.Size.Height) / 2)
                Me.ImageAlign = ContentAlignment.MiddleLeft
                Me.TextAlign = ContentAlignment.MiddleLeft
                Me.Margin = New Padding(0, DistanceTopBottom, MarginRight, 2)
                Me.ForeColor = _ForeColor
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "TsButton", "Initialisieren")
        End Try

    End Sub

#End Region

#Region "Ereignishandler"


    ''' <summary>
    ''' Copies this button's DialogResult to the form. A non-None value closes a modal dialog.
    ''' Without a parent, the exception is caught and reported.
    ''' </summary>
    Private Sub TsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Try
            Me.Parent.FindForm.DialogResult = Me.DialogResult
        Catch ex As Exception
            Fehlermeldung(ex, "TsButton", "TsButton_Click")
        End Try
    End Sub
    Private Sub TsButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Me.ForeColor = Color.DarkRed
    End Sub
    ''' <summary>
    ''' This also handles Click, so the hover colour is reset after a click.
    ''' </summary>
    Private Sub TsButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, Me.Click
        Me.ForeColor = _ForeColor
    End Sub

    Private Sub TsButton_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'Button neu zeichnen
        Try
            If _IstDefaultButton Then
                'Stift mit 1px Breite.
                Using myPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.BlueViolet, 1)
                Dim formGraphics As System.Drawing.Graphics
                formGraphics = e.Graphics
                ' This is an inset frame. For a 120 x 36 button, the rectangle starts at (1,3) and
                ' is 114 x 30.
                Dim r As Rectangle = New Rectangle(1, 3, Me.Width - 6, Me.Height - 6)
                formGraphics.DrawRectangle(myPen, r)
                End Using
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "TsButton", "TsButton_Paint")
        End Try
    End Sub


#End Region

#Region "IButtonControl"
    'Diese Szene ist etwas komplizierte. Die Dialogbox hat als ganzes die Eigenschaft AcceptButton. Das wäre der generelle  "Default-Button". Dieser wird dann
    'akitvert wenn der Benutzer Enter drückt. Ein Dialogfeld hat aber typischerweise mehrere Buttons ("OK" und "Abbrechen") und daher kann es nur EINEN DEFault Button geben.
    'Bei diesem kann der Benutzer dann auch einen roten Focus drüberlaufen lassen.
    'Default-Buttons können normal Buttons sein, da beides die Klasse Button ist. Wenn diese aber Toolstripbutton sind, dann gibt dort es so einiges nicht von der Klasse Button
    'vererbtes und auch nicht von der vom Framework vorgegebene ToolsstripItem bzw. Toolstrip-Klasse. Daher muss sie selber gezeichnet werden. Um auch einfach bekannt zu sein
    'dass es sich um den Default-Button handelt, kann dieser als Typ niocht ToolsStripItem sein sondern eine selbst definierte Klasse, die von dieser Klasse Button ableitet.
    'Seit VB8 (Net 2.0) stellt der Runtime die Klasse Button auch noch als "Abgeleitete IButtonControl" zur Verfügung. Dies ist quasi eine Klasseerweiterung. Da die Klasse ToolstripButton
    'ja eine sehr ähnliche Klasse ist, wäre es nützlich, auch hier eine eigene Kopie davon als abgeleitetes Interface "IButtonControl" laufen zu lassen.
    'Interaces sind AbstractClasses, wo die Methoden nicht gelöst sind.. Dies sind dann die Standard-VS-Klassen: Klasse --> dann 2 gleiche simu definiert und mit Code gefühllt
    'Sie beginnen meist mit I: IDisposable, IButtonControl

    ''' <summary>
    ''' Methode, die von einem AcceptButton aufgerufen wird.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PerformClick() Implements System.Windows.Forms.IButtonControl.PerformClick
        ' This raises Click, so Enter on the form runs TsButton_Click like a mouse click.
        OnClick(EventArgs.Empty)
    End Sub


    ''' <summary>
    ''' Methode zur Information, dass dies der Default-Button im Dialogfeld ist.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub NotifyDefault(ByVal value As Boolean) Implements System.Windows.Forms.IButtonControl.NotifyDefault
        ' Becoming the default sets OK, and losing it sets None. Either way, a DialogResult
        ' assigned earlier is overwritten.
        _IstDefaultButton = value
        If _IstDefaultButton Then
            _DialogResult = Windows.Forms.DialogResult.OK
        Else
            _DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    ''' <summary>
    ''' Eigenschaft mit Dialogbit für Buttons.
    ''' </summary>
    ''' <value>Wert der zurückzuliefern ist.</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property DialogResult() As System.Windows.Forms.DialogResult Implements System.Windows.Forms.IButtonControl.DialogResult
        Get
            Return _DialogResult
        End Get
        Set(ByVal Wert As System.Windows.Forms.DialogResult)
            _DialogResult = Wert
        End Set
    End Property
#End Region

End Class
