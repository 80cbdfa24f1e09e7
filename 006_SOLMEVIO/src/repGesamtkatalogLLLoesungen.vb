' Builds and runs a List & Label list report of the whole catalogue, filled from a TELRIRIXDataSet
' and laid out by a .lst project file. A constructor sets the project path and calls InitInstance,
' which creates the ListLabel engine and describes three designer functions. Each public entry
' point (preview, preview to file, designer) first calls InitReport. InitReport registers those
' functions, chooses the database and catalogue variables from the FK flag, and reads page area,
' column width, fonts and row spacing from the project through the DOM into fields. On success
' each entry point disposes the engine and clears m_LL, so the next call starts with a new one.
Imports CYRENO.DB.Connector.Classes
Imports combit.ListLabel18
Imports System.IO
Imports System.Drawing
Imports CYRENO.DB.Connector.Interfaces

Public Class repGesamtkatalogLLLoesungen

    Private WithEvents Seitenumbruch As New DesignerFunction
    Private WithEvents InhaltAuswahlSpalte As New DesignerFunction
    Private WithEvents Trennlinie As New DesignerFunction

    Private WithEvents m_LL As ListLabel
    Public Property LL As ListLabel
        Get
            Return m_LL
        End Get
        Set(value As ListLabel)
            m_LL = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by the Boolean constructor. The string constructor leaves it False, so that path
    ''' always uses the MA connection string and the "Mitarbeiter" variables.
    ''' </summary>
    Private m_flagFK As Boolean
    Private m_Sachgebiete As IListSachgebiete
    ''' <summary>
    ''' The printable area of the first region in millimetres, which InitReport computes by dividing
    ''' the DOM values by 1000.
    ''' </summary>
    Private m_DruckbereichSeite_mm As RectangleF
    Private m_BreiteFrageAntwort As Single
    Private m_PfadDateiReport As String
    Private m_FontNameFrage As String
    Private m_FontSizeFrage As Single
    Private m_FontBoldFrage As Boolean
    Private m_FontNameAntwort As String
    Private m_FontSizeAntwort As Single
    Private m_FontBoldAntwort As Boolean
    Private m_AbstandZeileFrage As Single
    Private m_AbstandZeileAntwort As Single

    ''' <summary>
    ''' InitReport resets this to 1 every time it runs.
    ''' </summary>
    Private m_idxDS As Integer

    Property Sachgebiete As IListSachgebiete
        Get
            Return m_Sachgebiete
        End Get
        Set(ByVal value As IListSachgebiete)
            m_Sachgebiete = value
        End Set
    End Property
    Property ReportDatei As String
        Get
            Return m_PfadDateiReport
        End Get
        Set(ByVal value As String)
            m_PfadDateiReport = value
        End Set
    End Property

    Public Sub New(ByVal bFK As Boolean)
        MyBase.New()
        m_flagFK = bFK
        ' The default project is GesamtkatalogLoesungen.lst, built by joining the roaming
        ' application data folder and the reports setting with no separator added between them.
        ' The same folder is passed to Print as its final argument.
        m_PfadDateiReport = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectoryReports & "\GesamtkatalogLoesungen.lst"
        InitInstance()
    End Sub
    Public Sub New(ByVal strReportDatei As String)
        MyBase.New()
        m_PfadDateiReport = strReportDatei
        InitInstance()
    End Sub
    ''' <summary>
    ''' This only configures the three DesignerFunction objects. InitReport is what adds them to the
    ''' engine's DesignerFunctions, because the engine may be recreated there.
    ''' </summary>
    Private Sub InitInstance()

        m_LL = New ListLabel
        m_LL.LicensingInfo = My.Application.LLLic

        Seitenumbruch.FunctionName = "Seitenumbruch"
        Seitenumbruch.GroupName = "Formatierung"
        ' Equal minimum and maximum counts mean the designer accepts exactly two arguments.
        ' InhaltAuswahlSpalte accepts none and Trennlinie exactly one.
        Seitenumbruch.MinimalParameters = 2
        Seitenumbruch.MaximumParameters = 2
        Seitenumbruch.ResultType = LlParamType.Bool

        InhaltAuswahlSpalte.FunctionName = "InhaltAuswahlSpalte"
        InhaltAuswahlSpalte.GroupName = "Formatierung"
        InhaltAuswahlSpalte.MinimalParameters = 0
        InhaltAuswahlSpalte.MaximumParameters = 0
        InhaltAuswahlSpalte.ResultType = LlParamType.String

        Trennlinie.FunctionName = "Trennlinie"
        Trennlinie.GroupName = "Formatierung"
        Trennlinie.MinimalParameters = 1
        Trennlinie.MaximumParameters = 1
        Trennlinie.ResultType = LlParamType.Bool

    End Sub

    ''' <summary>
    ''' Returns False only when List &amp; Label throws LL_User_Aborted_Exception; any other
    ''' exception reaches the caller. When the user aborts, m_LL is not disposed, and InitReport
    ''' reuses it on the next call.
    ''' </summary>
    Public Function BerichtVorschau() As Boolean

        Try
            Call InitReport()

            m_LL.Print(LlProject.List, _
                       m_PfadDateiReport, _
                       False, _
                       CType(513, LlPrintMode), _
                       LlBoxType.NormalMeter, _
                       "Gesamtkatalog wird erstellt ...", _
                       False, _
                       Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectoryReports)

            m_LL.Dispose()
            m_LL = Nothing
            Return True

        Catch ex As combit.ListLabel18.LL_User_Aborted_Exception
            Return False

        End Try

    End Function
    Public Function BerichtVorschauDatei() As Boolean

        Try
            Call InitReport()

            m_LL.Print(LlProject.List, _
                       m_PfadDateiReport, _
                       False, _
                       CType(512, LlPrintMode), _
                       LlBoxType.NormalMeter, _
                       "Gesamtkatalog wird erstellt ...", _
                       False, _
                       Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectoryReports)

            m_LL.Dispose()
            m_LL = Nothing
            Return True

        Catch ex As combit.ListLabel18.LL_User_Aborted_Exception
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Opens the List &amp; Label designer on the same project file, after InitReport has loaded
    ''' the data source, variables and designer functions, so they are all available while editing.
    ''' </summary>
    Public Function BerichtDesigner() As Boolean
        Try
            Call InitReport()
            Call m_LL.Design(LlProject.List, m_PfadDateiReport)
            m_LL.Dispose()
            m_LL = Nothing
            Return True

        Catch ex As combit.ListLabel18.LL_User_Aborted_Exception
            Return False

        End Try

    End Function

    Private Sub InitReport()
        Dim strConnString As String
        Dim MyDataSet As TELRIRIXDataSet
        Dim objProj As Dom.ProjectList
        Dim fsProj As FileStream
        Dim objRegion As Dom.Region
        Dim obj1 As Dom.ObjectBase
        Dim eleReportContainer As Dom.ObjectReportContainer
        Dim subItemB As Dom.SubItemBase
        Dim subItem As Dom.SubItemTable
        Dim subItemAA As Dom.SubItemTable
        Dim subItemFragen As Dom.SubItemTable
        Dim objFieldB As Dom.TableFieldBase
        Dim objField As Dom.TableFieldText
        Dim objFragen As Dom.TableFieldText
        Dim objAntworten As Dom.TableFieldText

        ' m_LL is Nothing after any earlier successful run, because each entry point disposes it,
        ' so a new licensed engine is created here.
        If m_LL Is Nothing Then
            m_LL = New ListLabel
            m_LL.LicensingInfo = My.Application.LLLic
        End If

        ' The Contains checks prevent adding the same function twice when an engine that survived
        ' an aborted run is reused.
        If Not m_LL.DesignerFunctions.Contains(Seitenumbruch) Then
            m_LL.DesignerFunctions.Add(Seitenumbruch)
        End If
        If Not m_LL.DesignerFunctions.Contains(InhaltAuswahlSpalte) Then
            m_LL.DesignerFunctions.Add(InhaltAuswahlSpalte)
        End If
        If Not m_LL.DesignerFunctions.Contains(Trennlinie) Then
            m_LL.DesignerFunctions.Add(Trennlinie)
        End If

        ' The flag selects both the database and the two title variables, so FK and MA reports
        ' never mix data and headings.
        If m_flagFK Then
            strConnString = My.Settings.connStrSCCFK
            strConnString &= ";Jet OLEDB:Database Password=<FK_DB_PASSWORD>"
        Else
            strConnString = My.Settings.connStrSCCMA
            strConnString &= ";Jet OLEDB:Database Password=<MA_DB_PASSWORD>"
        End If

        MyDataSet = New TELRIRIXDataSet(strConnString)
        If m_flagFK Then
            m_LL.Variables.Add("Katalogtitel", "Führungskräfte der operativen Ebene")
            m_LL.Variables.Add("Katalogversion", "Führungskräfte")
        Else
            m_LL.Variables.Add("Katalogtitel", "operativ tätige Mitarbeiter")
            m_LL.Variables.Add("Katalogversion", "Mitarbeiter")
        End If
        m_LL.Variables.Add("Optionen.b_Freigabe", My.Application.Attendant.Freigabe)
        m_LL.DataSource = MyDataSet

        objProj = New Dom.ProjectList(m_LL)
        ' The project file must already exist, because FileMode.Open throws if it does not. The
        ' stream is closed in the Finally block, but objProj.Close runs only when reading
        ' succeeds.
        fsProj = New FileStream(m_PfadDateiReport, FileMode.Open)
        Try

        objProj.Open(fsProj)
        objRegion = objProj.Regions(0)
        ' DOM lengths are in thousandths of a millimetre, so a printable width of 190000 becomes
        ' 190 mm.
        m_DruckbereichSeite_mm.X = CSng(objRegion.Paper.PrintableArea.Offset.Horizontal) / 1000
        m_DruckbereichSeite_mm.Y = CSng(objRegion.Paper.PrintableArea.Offset.Vertical) / 1000
        m_DruckbereichSeite_mm.Width = CSng(objRegion.Paper.PrintableArea.Extent.Horizontal) / 1000
        m_DruckbereichSeite_mm.Height = CSng(objRegion.Paper.PrintableArea.Extent.Vertical) / 1000

        subItemFragen = Nothing
        objFragen = Nothing
        subItemAA = Nothing
        objAntworten = Nothing

        ' Only the first report container is searched. The outer Exit For runs whether or not a
        ' table with the ID ListFragen was found inside it.
        For Each obj1 In objProj.Objects
            If TypeOf obj1 Is Dom.ObjectReportContainer Then
                eleReportContainer = DirectCast(obj1, Dom.ObjectReportContainer)

                For Each subItemB In eleReportContainer.SubItems
                    If TypeOf subItemB Is Dom.SubItemTable Then
                        subItem = DirectCast(subItemB, Dom.SubItemTable)
                        If subItem.TableId = "ListFragen" Then
                            subItemFragen = subItem
                            Exit For
                        End If
                    End If
                Next

                Exit For
            End If
        Next

        If Not (subItemFragen Is Nothing) Then
            ' Only the first line definition, Data(0), is searched, and the first text field whose
            ' content is exactly "ListFragen.Text" is used.
            For Each objFieldB In CType(subItemFragen.Lines.Data(0), Dom.TableLineBase).Fields
                If TypeOf objFieldB Is Dom.TableFieldText Then
                    objField = DirectCast(objFieldB, Dom.TableFieldText)
                    If objField.Contents = "ListFragen.Text" Then
                        objFragen = objField
                        Exit For
                    End If
                End If
            Next

            ' The answer table is looked for only among the sub-tables nested inside the question
            ' table, so if ListFragen is missing, the answer settings stay unset as well.
            For Each subItemB In CType(subItemFragen, Dom.SubItemTable).SubItems
                If TypeOf subItemB Is Dom.SubItemTable Then
                    subItem = DirectCast(subItemB, Dom.SubItemTable)
                    If subItem.TableId = "AuswahlAntworten" Then
                        subItemAA = CType(subItem, Dom.SubItemTable)
                        Exit For
                    End If
                End If
            Next
            ' Row spacing is the line's reserved space at top and bottom plus the table frame's
            ' top and bottom spacing, converted to millimetres. For example, 500 + 500 + 1000 +
            ' 1000 gives 3 mm.
            m_AbstandZeileFrage = CType(subItemFragen.Lines.Data(0), Dom.TableLineBase).ReservedSpace.Top
            m_AbstandZeileFrage += CType(subItemFragen.Lines.Data(0), Dom.TableLineBase).ReservedSpace.Bottom
            m_AbstandZeileFrage += _
                CType(subItemFragen, Dom.SubItemTable).DefaultFrame.Top.Space
            m_AbstandZeileFrage += _
                CType(subItemFragen, Dom.SubItemTable).DefaultFrame.Bottom.Space
            m_AbstandZeileFrage /= 1000
        End If
        If Not (subItemAA Is Nothing) Then
            For Each objFieldB In CType(subItemAA.Lines.Data(0), Dom.TableLineBase).Fields
                If TypeOf objFieldB Is Dom.TableFieldText Then
                    objField = DirectCast(objFieldB, Dom.TableFieldText)
                    If objField.Contents = "AuswahlAntworten.Text" Then
                        objAntworten = objField
                        Exit For
                    End If
                End If
            Next

            ' Computed the same way as the question spacing, but from the first line and frame of
            ' the AuswahlAntworten table.
            m_AbstandZeileAntwort = CType(subItemAA.Lines.Data(0), Dom.TableLineBase).ReservedSpace.Top
            m_AbstandZeileAntwort += CType(subItemAA.Lines.Data(0), Dom.TableLineBase).ReservedSpace.Bottom
            m_AbstandZeileAntwort += _
                CType(subItemAA, Dom.SubItemTable).DefaultFrame.Top.Space
            m_AbstandZeileAntwort += _
                CType(subItemAA, Dom.SubItemTable).DefaultFrame.Bottom.Space
            m_AbstandZeileAntwort /= 1000
        End If

        If Not (objFragen Is Nothing) Then
            ' The question field's width becomes the shared width for questions and answers;
            ' answer fields supply only their font.
            m_BreiteFrageAntwort = CSng(CType(objFragen, Dom.TableFieldBase).Width) / 1000 'in mm
            m_FontNameFrage = CType(objFragen.Font, Dom.PropertyFont).FaceName
            ' The DOM writes the font size with a dot. Replacing the dot with
            ' Attendant.Dezimaltrennzeichen lets CType parse it under the current culture; for
            ' example, "10.5" becomes "10,5" where the comma is the separator, giving 10.5.
            m_FontSizeFrage = CType(Replace(CType(objFragen.Font, Dom.PropertyFont).Size, ".", Attendant.Dezimaltrennzeichen), Single)
            m_FontBoldFrage = CType(objFragen.Font, Dom.PropertyFont).Bold
        End If
        If Not (objAntworten Is Nothing) Then
            m_FontNameAntwort = CType(objAntworten.Font, Dom.PropertyFont).FaceName
            m_FontSizeAntwort = CType(Replace(CType(objAntworten.Font, Dom.PropertyFont).Size, ".", Attendant.Dezimaltrennzeichen), Single)
            m_FontBoldAntwort = CType(objAntworten.Font, Dom.PropertyFont).Bold
        End If

        objProj.Close()
        Finally
            fsProj.Close()
        End Try

        ' This runs only when the project was read without an exception, because an exception in
        ' the Try block skips it.
        m_idxDS = 1
    End Sub

End Class
