' Members that BeginProcessForm's code calls and nothing defines, written from its callers.

Partial Public Class RtfText

    ''' <summary>The colours RenderTo draws the text and its background in.</summary>
    Public Property ForeColor As Color = SystemColors.WindowText
    Public Property BackColor As Color = SystemColors.Window

    ''' <summary>Draws the text into the bounds: the background first, then the text wrapped to its width.</summary>
    Public Sub RenderTo(ByVal g As Graphics, ByVal bounds As Rectangle)
        Using b As New SolidBrush(BackColor)
            g.FillRectangle(b, bounds)
        End Using
        TextRenderer.DrawText(g, _text, SystemFonts.DefaultFont, bounds, ForeColor, _
                              TextFormatFlags.WordBreak Or TextFormatFlags.Left Or TextFormatFlags.Top)
    End Sub

End Class

Partial Module DatabaseUpdater

    ''' <summary>
    ''' Whether the inspection window shows its preview icon (BeginProcessForm's load); nothing here
    ''' sets it, so the icon stays hidden until a caller does.
    ''' </summary>
    Public ShowExcel As Boolean

End Module

''' <summary>Shows a QR code (its picture as the panel's background) with the address it stands for.</summary>
Public Class frmQrCode
    Inherits Form

    Friend WithEvents Panel1 As New Panel With {.Dock = DockStyle.Fill, .BackgroundImageLayout = ImageLayout.Zoom}
    Friend WithEvents UrlText As New TextBox With {.Dock = DockStyle.Bottom, .ReadOnly = True}

    Public Sub New()
        Me.ClientSize = New Size(300, 330)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.Add(Panel1)
        Me.Controls.Add(UrlText)
    End Sub

End Class

Partial Class BeginProcessForm

    ''' <summary>
    ''' The window's controls, which its designer file does not create: each declared control is made
    ''' and put on the window (no designer layout is at hand), the components go into _components.
    ''' </summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Me.PairButtons = New jvZweiButtons()
        Me.PrimaryLabel = New System.Windows.Forms.Label()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.DataItemValue = New lorreVel.jvDatum()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.HoverButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(_components)
        Me.SecondaryOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.SeventhHoverButton = New System.Windows.Forms.Button()
        Me.EighthHoverButton = New System.Windows.Forms.Button()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.PrintOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton()
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.ThirdRadioButton = New System.Windows.Forms.RadioButton()
        Me.NinthButton = New System.Windows.Forms.Button()
        Me.FooterGroup = New System.Windows.Forms.GroupBox()
        Me.DataGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SpellChecker = New C1.Win.C1SpellChecker.C1SpellChecker()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.ProgressTimer = New System.Windows.Forms.Timer(_components)
        Me.ctlDreiButtons = New Wegweiser.jvZweiButtons()
        Me.LabName = New Label()
        Me.Label1 = New Label()
        Me.TxtOrt = New TextBox()
        Me.Label2 = New Label()
        Me.BegDatum = New lorreVel.jvDatum()
        Me.Label3 = New Label()
        Me.TxtTeilnehmer = New TextBox()
        Me.Panel2 = New Panel()
        Me.LabModul = New Label()
        Me.LabAbschnitt = New Label()
        Me.LabGefahr = New Label()
        Me.LabFrage = New Label()
        Me.LabMass = New Label()
        Me.GroupBox1 = New GroupBox()
        Me.btnMassEine = New Button()
        Me.btnMassAlle = New Button()
        Me.btnDrucken = New Button()
        Me.btnDesign = New Button()
        Me.btndesSige = New Button()
        Me.OFD = New OpenFileDialog()
        Me.ToolTip1 = New ToolTip(_components)
        Me.grpAlle = New GroupBox()
        Me.btnAlleErledigt = New Button()
        Me.btnAlleWirksam = New Button()
        Me.btnStaSp = New Button()
        Me.btnStaZei = New Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.grpBilder = New GroupBox()
        Me.rbgross = New RadioButton()
        Me.rbklein = New RadioButton()
        Me.picCam = New PictureBox()
        Me.rbKein = New RadioButton()
        Me.btnSqLiteExport = New Button()
        Me.grpImpEx = New GroupBox()
        Me.C1Inhalt = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1SpellChecker1 = New C1.Win.C1SpellChecker.C1SpellChecker()
        Me.ProgressBar1 = New ProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(_components)
        Me.Button1 = New Button()
        Me.Button2 = New Button()
        Me.txtVorgangLaeuft = New Label()
        Me.grpMobileExp = New GroupBox()
        Me.Label4 = New Label()
        Me.CreateReportItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkSelectedItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkTextItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfirmSaveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataInputA = New System.Windows.Forms.TextBox()
        Me.DataInputB = New System.Windows.Forms.TextBox()
        Me.ShowProgressButton = New System.Windows.Forms.Button()
        Me.HideProgressButton = New System.Windows.Forms.Button()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.xxd = New System.Windows.Forms.Button()
        Me.xxi = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        Me.DataGrid.ContextMenuStrip = New ContextMenuStrip(_components)
        Me.DataGrid.ContextMenuStrip.Items.AddRange(New ToolStripItem() {Me.CreateReportItem, Me.MarkSelectedItem, Me.MarkTextItem, Me.ConfirmSaveItem})
        Me.Controls.Add(Me.PairButtons)
        Me.Controls.Add(Me.PrimaryLabel)
        Me.Controls.Add(Me.SecondaryLabel)
        Me.Controls.Add(Me.PathTextBox)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.DataItemValue)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.CountLabel)
        Me.Controls.Add(Me.TotalLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.FirstButton)
        Me.Controls.Add(Me.SecondButton)
        Me.Controls.Add(Me.HoverButton)
        Me.Controls.Add(Me.ThirdButton)
        Me.Controls.Add(Me.FourthButton)
        Me.Controls.Add(Me.SecondaryOptionsGroup)
        Me.Controls.Add(Me.FifthButton)
        Me.Controls.Add(Me.SixthButton)
        Me.Controls.Add(Me.SeventhHoverButton)
        Me.Controls.Add(Me.EighthHoverButton)
        Me.Controls.Add(Me.PrintOptionsGroup)
        Me.Controls.Add(Me.FirstRadioButton)
        Me.Controls.Add(Me.SecondRadioButton)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.Controls.Add(Me.ThirdRadioButton)
        Me.Controls.Add(Me.NinthButton)
        Me.Controls.Add(Me.FooterGroup)
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.ctlDreiButtons)
        Me.Controls.Add(Me.LabName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtOrt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BegDatum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtTeilnehmer)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.LabModul)
        Me.Controls.Add(Me.LabAbschnitt)
        Me.Controls.Add(Me.LabGefahr)
        Me.Controls.Add(Me.LabFrage)
        Me.Controls.Add(Me.LabMass)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnMassEine)
        Me.Controls.Add(Me.btnMassAlle)
        Me.Controls.Add(Me.btnDrucken)
        Me.Controls.Add(Me.btnDesign)
        Me.Controls.Add(Me.btndesSige)
        Me.Controls.Add(Me.grpAlle)
        Me.Controls.Add(Me.btnAlleErledigt)
        Me.Controls.Add(Me.btnAlleWirksam)
        Me.Controls.Add(Me.btnStaSp)
        Me.Controls.Add(Me.btnStaZei)
        Me.Controls.Add(Me.grpBilder)
        Me.Controls.Add(Me.rbgross)
        Me.Controls.Add(Me.rbklein)
        Me.Controls.Add(Me.picCam)
        Me.Controls.Add(Me.rbKein)
        Me.Controls.Add(Me.btnSqLiteExport)
        Me.Controls.Add(Me.grpImpEx)
        Me.Controls.Add(Me.C1Inhalt)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtVorgangLaeuft)
        Me.Controls.Add(Me.grpMobileExp)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DataInputA)
        Me.Controls.Add(Me.DataInputB)
        Me.Controls.Add(Me.ShowProgressButton)
        Me.Controls.Add(Me.HideProgressButton)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.xxd)
        Me.Controls.Add(Me.xxi)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The mobile entries of the record's customer (storage id, address, key), read as the sync
    ''' click reloads them (clsMbl.mblFillLiCust); an empty list when the customer has none.
    ''' </summary>
    Private Function GetCustomerPaths() As List(Of String)
        Return lorreVel.clsMbl.mblFillLiCust(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString, AppGlobals.FDB)
    End Function

End Class
