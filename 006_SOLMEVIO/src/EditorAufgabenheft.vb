' Builds a grid editor for picking exam questions, with one column per Sachgebiet. Each column has
' a label and, for each of its AnzahlPruefFragen slots, a Lernziel combo box above a Frage combo
' box, each inside a black one-pixel frame panel. Choosing a Lernziel refills the paired Frage box
' with that Lernziel's Fragen between a "Leer" and a "Zufallswert" entry. The handlers find a
' box's partner by rebuilding its name from the shared Kuerzel_index suffix, and they report the
' current choice through SelectedLernzielChanged and SelectedFrageChanged. The random-fill
' routines drive the same boxes by setting SelectedIndex, so the Lernziel handler has already
' refilled the Frage box before they read it.
Imports System.Math

Public Class EditorAufgabenheft

#Region "Properties"

    ''' <summary>
    ''' Layout multiplier computed by InitScale from btnScale's width; every size and offset in
    ''' InitControls is multiplied by it, apart from m_MarginLeft.
    ''' </summary>
    Dim m_gScale As Double

    ''' <summary>
    ''' The source list for the grid; assigning it through Sachgebiete rebuilds every control.
    ''' </summary>
    Dim m_Sachgebiete As IListSachgebiete

    ''' <summary>
    ''' Unscaled layout units in pixels, set once in the constructor; InitControls multiplies them
    ''' by m_gScale.
    ''' </summary>
    Private m_WidthCbx As Integer
    Private m_HeightCbx As Integer
    Private m_DistanceCbx As Integer
    Private m_DistanceRows As Integer
    Private m_DistanceCols As Integer
    Private m_MarginLeft As Integer
    Private m_MarginTop As Integer
    Private m_WidthLbl As Integer
    Private m_HeightLbl As Integer
    ''' <summary>
    ''' Last Frage reported through SelectedFrageChanged; reset to Nothing whenever a Lernziel
    ''' changes or a Frage box holds a placeholder.
    ''' </summary>
    Private m_SelectedFrage As IFrage
    ''' <summary>
    ''' Shared by all Sachgebiet labels and owned here; InitControls disposes the previous instance
    ''' only after the labels using it are gone.
    ''' </summary>
    Private m_FontSachgebiete As Font

    ''' <summary>
    ''' Unscaled drop-down list height of every combo box.
    ''' </summary>
    Const m_cDropDownHeight As Integer = 400

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised with Nothing when a Lernziel box holds "Leer", nothing, or a non-Lernziel entry.
    ''' </summary>
    Public Event SelectedLernzielChanged(ByVal objLernziel As ILernziel)

    Public Event SelectedFrageChanged(ByVal objFrage As IFrage)

    ''' <summary>
    ''' Raised at the end of InitControls, after all combo boxes exist, so listeners can start using
    ''' them.
    ''' </summary>
    Public Event ComboBoxenErzeugt()

#End Region

#Region "Accessors"

    Public ReadOnly Property SelectedFrage() As IFrage
        Get
            SelectedFrage = m_SelectedFrage
        End Get
    End Property

    ''' <summary>
    ''' Setting this discards all existing combo boxes and their selections and builds a new grid.
    ''' </summary>
    Public Property Sachgebiete() As IListSachgebiete
        Get
            Sachgebiete = m_Sachgebiete
        End Get
        Set(ByVal value As IListSachgebiete)
            m_Sachgebiete = value
            InitControls()
        End Set
    End Property

    ''' <summary>
    ''' Walks pnlContent in control order and collects the selected IFrage from every Frage box;
    ''' boxes showing "Leer" or nothing are skipped, so the list can be shorter than the number of
    ''' slots.
    ''' </summary>
    Public Property AuswahlFragen() As IListFragen
        Get
            Dim mcbx As TELRIRIXComboBox
            Dim mctrl As Control
            Dim ctrl As Control
            Dim mfragen = New ListFragen

            For Each ctrl In pnlContent.Controls
                If TypeOf (ctrl) Is Panel Then
                    ' InStr returns 1 only when the name starts with the prefix, so this is a
                    ' prefix test.
                    If InStr(ctrl.Name, "pnlFragen_") = 1 Then
                        For Each mctrl In ctrl.Controls
                            If TypeOf (mctrl) Is ComboBox Then
                                mcbx = mctrl
                                If InStr(mctrl.Name, "cbxFragen_") = 1 Then
                                    If TypeOf (mcbx.SelectedItem) Is IFrage Then
                                        mfragen.Add(mcbx.SelectedItem)
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next

            AuswahlFragen = mfragen
        End Get
        Set(ByVal value As IListFragen)

        End Set
    End Property

#End Region

#Region "Selection"

    ''' <summary>
    ''' Rebuilds the grid: clears pnlContent, installs a new bold Arial label font, then lays out
    ''' one column per Sachgebiet. With the default units at scale 1.0, column i starts at x = 3 +
    ''' 75·i, the label sits at y = 3, and slot j puts its Lernziel box at y = 30 + 53·j and its
    ''' Frage box 24 pixels lower. If Sachgebiete is Nothing, the panel is left empty and
    ''' ComboBoxenErzeugt is not raised.
    ''' </summary>
    Private Sub InitControls()

        Dim mlbl As Label
        Dim thema As IThema
        Dim lernziel As ILernziel

        ' Setup default font
        Dim objFontSachgebiete As Font = New Font("Arial", 12.0, FontStyle.Bold)

        ' Disposing a control removes it from pnlContent.Controls, so the count shrinks until the
        ' panel is empty.
        Do While pnlContent.Controls.Count > 0
            pnlContent.Controls(0).Dispose()
        Loop

        If m_FontSachgebiete IsNot Nothing Then m_FontSachgebiete.Dispose()
        m_FontSachgebiete = objFontSachgebiete

        ' Nothing to do if list of sachgebiete is not initalized
        If m_Sachgebiete Is Nothing Then Exit Sub

        ' The old children were removed just above, so this suspends only pnlContent itself;
        ' m_ResumeLayout later walks the newly added panels.
        m_SuspendLayout()

        For i As Integer = 0 To m_Sachgebiete.Count - 1
            ' Double arithmetic assigned to Integer is rounded on conversion; the left margin is
            ' added unscaled, unlike the spacing.
            Dim mXsachgebiet_val As Integer = (m_MarginLeft + i * m_gScale * (m_WidthCbx + m_DistanceCols))
            Dim mySachgebiet As ISachgebiet
            Dim mYsachgebiet_val As Integer

            'Column definition:
            mySachgebiet = m_Sachgebiete.Item(i)

            'First Sachgebietsname
            mlbl = New Label
            mYsachgebiet_val = m_MarginTop

            mlbl.Left = mXsachgebiet_val
            mlbl.Top = mYsachgebiet_val
            mlbl.Width = (m_gScale * m_WidthLbl)
            mlbl.Height = (m_gScale * m_HeightLbl)
            mlbl.Text = mySachgebiet.Kuerzel.ToString
            ' All labels share one Font instance, which is why it is kept in m_FontSachgebiete and
            ' not disposed while labels exist.
            mlbl.Font = objFontSachgebiete
            mlbl.Name = "lblSachgebiet_" & mySachgebiet.Kuerzel.ToString

            pnlContent.Controls.Add(mlbl)

            'Now the controls for every frage
            'The loop is made for some frages per column:
            For j As Integer = 0 To mySachgebiet.AnzahlPruefFragen - 1

                ' Row j offset: header block (3 + 19 + 8 = 30) plus j times a slot pitch of two
                ' box heights, a row gap and the box gap (42 + 8 + 3 = 53), all scaled.
                mYsachgebiet_val = m_gScale * (m_MarginTop + m_HeightLbl + m_DistanceRows) + (j * m_gScale * (2.0 * m_HeightCbx + m_DistanceRows + m_DistanceCbx))

                Dim mpnlCBXLernziele As New Panel
                mpnlCBXLernziele.Width = (m_gScale * m_WidthCbx) + 2.0  ' Border für schwarze Rahmung
                mpnlCBXLernziele.Height = (m_gScale * m_HeightCbx) + 2.0 ' Border für schwarze Rahmung

                ' At scale 1.0 the frame panel is two pixels taller than the box so a black line
                ' shows above and below; at other scales it is exactly the box height.
                If m_gScale <> 1.0 Then
                    mpnlCBXLernziele.Height = (m_gScale * m_HeightCbx)
                Else
                    mpnlCBXLernziele.Height = (m_gScale * m_HeightCbx) + 2.0 ' Border für schwarze Rahmung
                End If

                mpnlCBXLernziele.BackColor = Color.Black
                ' The frame panel is shifted up and left by one scaled pixel so the box, placed at
                ' (1,1) inside it, lines up with the label's x.
                mpnlCBXLernziele.Top = mYsachgebiet_val - (m_gScale * 1.0) ' Border für schwarze Rahmung
                mpnlCBXLernziele.Left = mXsachgebiet_val - (m_gScale * 1.0) ' Border für schwarze Rahmung

                Dim mcbxLernziele As New TELRIRIXComboBox
                mcbxLernziele.Width = (m_gScale * m_WidthCbx)
                mcbxLernziele.Height = (m_gScale * m_HeightCbx)
                mcbxLernziele.Top = (m_gScale * 1.0)
                mcbxLernziele.Left = (m_gScale * 1.0)
                mcbxLernziele.DropDownStyle = ComboBoxStyle.DropDownList
                mcbxLernziele.FlatStyle = FlatStyle.Flat
                mcbxLernziele.BackColor = Color.White
                mcbxLernziele.Visible = True
                ' Names follow "prefix_Kuerzel_j". The handlers and random routines take
                ' everything after the first underscore to find the partner box, so this pattern
                ' must stay in step with them.
                mcbxLernziele.Name = "cbxLernziele_" & mySachgebiet.Kuerzel.ToString & "_" & j.ToString
                mpnlCBXLernziele.Name = "pnlLernziele_" & mySachgebiet.Kuerzel.ToString & "_" & j.ToString

                ' Index 0 is always "Leer" and the last index is always "Zufallswert"; real
                ' Lernziele occupy 1..Count-2, which the random index formula depends on.
                mcbxLernziele.Items.Add("Leer")
                For Each thema In mySachgebiet.Themen
                    For Each lernziel In thema.Lernziele
                        mcbxLernziele.Items.Add(lernziel)
                    Next
                Next
                mcbxLernziele.Items.Add("Zufallswert")

                mcbxLernziele.DropDownHeight = (m_gScale * m_cDropDownHeight)
                ' Handlers are attached only after the items are added, so filling the list does
                ' not fire them.
                AddHandler mcbxLernziele.SelectedIndexChanged, AddressOf cbxLernziel_SelectedIndexChanged
                AddHandler mcbxLernziele.GotFocus, AddressOf cbxLernziel_GotFocus
                mpnlCBXLernziele.Controls.Add(mcbxLernziele)
                pnlContent.Controls.Add(mpnlCBXLernziele)

                ' Moves down one box height plus the box gap to place the paired Frage box under
                ' the Lernziel box.
                mYsachgebiet_val = mYsachgebiet_val + (m_gScale * m_HeightCbx) + (m_gScale * m_DistanceCbx)

                Dim mpnlCBXFragen As New Panel
                mpnlCBXFragen.Width = (m_gScale * m_WidthCbx) + 2.0 ' Border für schwarze Rahmung

                If m_gScale <> 1.0 Then
                    mpnlCBXFragen.Height = (m_gScale * m_HeightCbx)
                Else
                    mpnlCBXFragen.Height = (m_gScale * m_HeightCbx) + 2.0 ' Border für schwarze Rahmung
                End If

                mpnlCBXFragen.BackColor = Color.Black
                mpnlCBXFragen.Top = mYsachgebiet_val - (m_gScale * 1.0) ' Border für schwarze Rahmung
                mpnlCBXFragen.Left = mXsachgebiet_val - (m_gScale * 1.0) ' Border für schwarze Rahmung


                Dim mcbxFragen As New TELRIRIXComboBox
                mcbxFragen.Width = (m_gScale * m_WidthCbx)
                mcbxFragen.Height = (m_gScale * m_HeightCbx)
                ' Unlike the Lernziel box, the offset inside the frame is a fixed 1 pixel, not
                ' scaled.
                mcbxFragen.Top = 1
                mcbxFragen.Left = 1
                mcbxFragen.DropDownStyle = ComboBoxStyle.DropDownList
                mcbxFragen.FlatStyle = FlatStyle.Flat
                ' Left empty here; cbxLernziel_SelectedIndexChanged fills it when a Lernziel is
                ' chosen.
                mcbxFragen.BackColor = Color.FromArgb(255, 255, 192)
                mcbxFragen.Visible = True

                mcbxFragen.Name = "cbxFragen_" & mySachgebiet.Kuerzel.ToString & "_" & j.ToString
                mpnlCBXFragen.Name = "pnlFragen_" & mySachgebiet.Kuerzel.ToString & "_" & j.ToString

                ' Subscribe events
                mcbxFragen.DropDownHeight = (m_gScale * m_cDropDownHeight)
                AddHandler mcbxFragen.SelectedIndexChanged, AddressOf cbxFragen_SelectedIndexChanged
                AddHandler mcbxFragen.GotFocus, AddressOf cbxFragen_GotFocus


                mpnlCBXFragen.Controls.Add(mcbxFragen)
                pnlContent.Controls.Add(mpnlCBXFragen)

            Next

        Next

        m_ResumeLayout()

        RaiseEvent ComboBoxenErzeugt()

    End Sub

    ''' <summary>
    ''' InitializeComponent must run before InitScale, which reads btnScale's size. The unscaled
    ''' layout units are set here, but no grid is built until Sachgebiete is assigned.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        InitScale()

        Const mHeightCbx As Integer = 21
        Const mWidthCbx As Integer = 69

        Const mDistanceCbx As Integer = 3
        Const mDistanceCols As Integer = 6
        Const mDistanceRows As Integer = 8

        Const mMarginLeft As Integer = 3
        Const mMarginTop As Integer = 3

        Const mHeightLbl As Integer = 19

        m_HeightCbx = mHeightCbx
        m_WidthCbx = mWidthCbx
        m_DistanceCbx = mDistanceCbx
        m_DistanceCols = mDistanceCols
        m_DistanceRows = mDistanceRows
        m_MarginLeft = mMarginLeft
        m_MarginTop = mMarginTop
        m_HeightLbl = mHeightLbl
        ' Labels are as wide as a combo box so each header fits its column.
        m_WidthLbl = m_WidthCbx

        m_SelectedFrage = Nothing

        pnlContent.ResumeLayout()


    End Sub

    ''' <summary>
    ''' Refills the paired Frage box for the chosen Lernziel. Selecting "Zufallswert" sets a random
    ''' real index, which re-enters this handler with a real Lernziel before the outer call
    ''' finishes. Every path ends by clearing the selected Frage, because the old Frage box contents
    ''' were just discarded.
    ''' </summary>
    Private Sub cbxLernziel_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim mcbxLernziel As ComboBox
        mcbxLernziel = sender
        Dim mcbxFrage As ComboBox
        Dim mpnl As Panel
        Dim mname_pnl As String
        Dim mname_cbxFragen As String
        ' Example: "cbxLernziele_A_0" gives the suffix "A_0", so the partner names are
        ' "pnlFragen_A_0" and "cbxFragen_A_0".
        mname_pnl = "pnlFragen_" & Mid(mcbxLernziel.Name, InStr(mcbxLernziel.Name, "_") + 1)
        mname_cbxFragen = "cbxFragen_" & Mid(mcbxLernziel.Name, InStr(mcbxLernziel.Name, "_") + 1)
        mpnl = pnlContent.Controls(mname_pnl)
        mcbxFrage = mpnl.Controls(mname_cbxFragen)
        ' Cleared on every change, including "Leer" and deselection, so the Frage box never keeps
        ' Fragen from another Lernziel.
        mcbxFrage.Items.Clear()

        Dim frage As IFrage

        If TypeOf (mcbxLernziel.SelectedItem) Is ILernziel Then
            Dim mLernziel As ILernziel
            mLernziel = mcbxLernziel.SelectedItem
            mcbxFrage.Items.Add("Leer")
            For Each frage In mLernziel.Fragen
                mcbxFrage.Items.Add(frage)
            Next
            mcbxFrage.Items.Add("Zufallswert")
            RaiseEvent SelectedLernzielChanged(mLernziel)
        ElseIf mcbxLernziel.SelectedIndex = mcbxLernziel.Items.Count - 1 Then
            ' Zufallswert gewählt:
            Dim mIndex As Integer
            ' Rnd() is in [0,1) and CInt rounds, so the result spans 1..Count-2, the real entries
            ' only. With Count = 5 (three Lernziele): 1 + CInt(Rnd()·2) gives 1, 2 or 3.
            mIndex = 1 + CInt(Rnd() * (mcbxLernziel.Items.Count - 3))
            mcbxLernziel.SelectedIndex = mIndex
        Else
            RaiseEvent SelectedLernzielChanged(Nothing)
        End If

        ' Also runs after the random re-entry above, which has already reset the same state.
        m_SelectedFrage = Nothing
        RaiseEvent SelectedFrageChanged(Nothing)

    End Sub

    ''' <summary>
    ''' Publishes the current Lernziel and Frage of this slot when its Lernziel box gains focus, so
    ''' listeners follow whichever slot the user is working in, even without a selection change.
    ''' </summary>
    Private Sub cbxLernziel_GotFocus(sender As Object, e As EventArgs)
        Dim mcbxFrage As ComboBox
        Dim mcbxLernziel As ComboBox
        Dim mpnl As Panel
        Dim mname_pnl As String
        Dim mname_cbxFragen As String
        mcbxLernziel = sender
        mname_pnl = "pnlFragen_" & Mid(mcbxLernziel.Name, InStr(mcbxLernziel.Name, "_") + 1)
        mname_cbxFragen = "cbxFragen_" & Mid(mcbxLernziel.Name, InStr(mcbxLernziel.Name, "_") + 1)
        mpnl = pnlContent.Controls(mname_pnl)
        mcbxFrage = mpnl.Controls(mname_cbxFragen)
        mcbxLernziel = sender

        If TypeOf (mcbxLernziel.SelectedItem) Is ILernziel Then
            RaiseEvent SelectedLernzielChanged(mcbxLernziel.SelectedItem)
        Else
            RaiseEvent SelectedLernzielChanged(Nothing)
        End If

        '' Ist auch die Frage ausgewählt, kann Fragen-Infocontrol geladen werden:
        If TypeOf (mcbxFrage.SelectedItem) Is IFrage Then
            Dim mFrage As IFrage
            mFrage = mcbxFrage.SelectedItem
            m_SelectedFrage = mFrage
            RaiseEvent SelectedFrageChanged(m_SelectedFrage)
        Else
            m_SelectedFrage = Nothing
            RaiseEvent SelectedFrageChanged(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Publishes the chosen Frage. "Zufallswert" is replaced by a random real entry, which
    ''' re-enters this handler through the SelectedIndex change; "Leer" or deselection publishes
    ''' Nothing.
    ''' </summary>
    Private Sub cbxFragen_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim mcbxFrage As ComboBox

        mcbxFrage = sender

        If TypeOf (mcbxFrage.SelectedItem) Is IFrage Then
            Dim mFrage As IFrage
            mFrage = mcbxFrage.SelectedItem
            m_SelectedFrage = mFrage
            RaiseEvent SelectedFrageChanged(m_SelectedFrage)
        ElseIf mcbxFrage.SelectedIndex = mcbxFrage.Items.Count - 1 Then
            ' Zufallswert gewählt:
            Dim mIndex As Integer
            ' Same 1..Count-2 range as for Lernziele; the partner Lernziel box is not touched.
            mIndex = 1 + CInt(Rnd() * (mcbxFrage.Items.Count - 3))
            mcbxFrage.SelectedIndex = mIndex
        Else
            m_SelectedFrage = Nothing
            RaiseEvent SelectedFrageChanged(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Mirror of cbxLernziel_GotFocus: it derives the Lernziel partner from the Frage box's name
    ''' suffix and republishes both selections.
    ''' </summary>
    Private Sub cbxFragen_GotFocus(sender As Object, e As EventArgs)
        Dim mcbxFrage As ComboBox
        Dim mcbxLernziel As ComboBox
        Dim mpnl As Panel
        Dim mname_pnl As String
        Dim mname_cbxLernziele As String
        mcbxFrage = sender
        mname_pnl = "pnlLernziele_" & Mid(mcbxFrage.Name, InStr(mcbxFrage.Name, "_") + 1)
        mname_cbxLernziele = "cbxLernziele_" & Mid(mcbxFrage.Name, InStr(mcbxFrage.Name, "_") + 1)
        mpnl = pnlContent.Controls(mname_pnl)
        mcbxLernziel = mpnl.Controls(mname_cbxLernziele)

        If TypeOf (mcbxLernziel.SelectedItem) Is ILernziel Then
            RaiseEvent SelectedLernzielChanged(mcbxLernziel.SelectedItem)
        Else
            RaiseEvent SelectedLernzielChanged(Nothing)
        End If

        If TypeOf (mcbxFrage.SelectedItem) Is IFrage Then
            Dim mFrage As IFrage
            mFrage = mcbxFrage.SelectedItem
            m_SelectedFrage = mFrage
            RaiseEvent SelectedFrageChanged(m_SelectedFrage)
        Else
            m_SelectedFrage = Nothing
            RaiseEvent SelectedFrageChanged(Nothing)
        End If

    End Sub

#End Region

#Region "Auswahl"

    ''' <summary>
    ''' Fills every slot of the Sachgebiete "A" to "N" at random and returns the total number of Typ
    ''' "M" Fragen chosen. Each Sachgebiet call is repeated until it stops returning -1. The bounds
    ''' work out as A 2, B 3, C 0..2, D 3, E 2..3, F 3, G 1, H 3, I 3, J 3, K 4, L 2, M 1 and N 2,
    ''' so the sum lies between 32 and 35.
    ''' </summary>
    Public Function AuswahlAlleZufallFK() As Integer

        ' Ceiling(65 / 26) = Ceiling(2.5) = 3, the value used for several bounds below.
        Const anzFBPFragen As Integer = 65
        Dim Rndm As New Random
        Dim gMA As Integer = -1
        Dim gMAMin As Integer
        Dim gMAMax As Integer

        Dim gMACount1 As Integer = 0

        Dim gMACount2 As Integer = 0


        While gMA = -1
            gMAMin = 2
            gMAMax = 2
            gMA = AuswahlAlleZufallFKSachgebiet("A", 5, gMAMin, gMAMax)
        End While

        gMACount1 += gMA

        ' After A returns 2, this gives 3 - 2 = 1, so B's minimum below is 3 + 1 - 1 = 3 and its
        ' maximum is 3.
        gMACount2 = CInt(Math.Ceiling(anzFBPFragen / 26)) - gMA

        gMA = -1

        While gMA = -1
            gMAMin = CInt(Math.Ceiling(anzFBPFragen / 26)) + gMACount2 - 1
            gMAMax = CInt(Math.Ceiling(anzFBPFragen / 26))
            gMA = AuswahlAlleZufallFKSachgebiet("B", 5, gMAMin, gMAMax)
        End While


        gMACount1 += gMA

        gMACount2 = CInt(Math.Ceiling(anzFBPFragen / 26)) - gMA

        gMA = -1
        While gMA = -1
            ' C accepts anywhere from 0 to 2 Typ "M" Fragen; its result does not feed D's fixed
            ' bounds.
            gMAMin = 0
            gMAMax = 2
            gMA = AuswahlAlleZufallFKSachgebiet("C", 5, gMAMin, gMAMax)
        End While

        gMACount1 += gMA

        gMACount2 = CInt(Math.Ceiling(anzFBPFragen / 26)) - gMA

        gMA = -1
        While gMA = -1
            gMAMin = 3
            gMAMax = 3
            gMA = AuswahlAlleZufallFKSachgebiet("D", 5, gMAMin, gMAMax)
        End While

        gMACount1 += gMA

        gMACount2 = CInt(Math.Ceiling(anzFBPFragen / 26)) - gMA

        gMA = -1
        While gMA = -1
            ' D always returns 3, so gMACount2 is 0 here and E's range is 2..3.
            gMAMin = CInt(Math.Ceiling(anzFBPFragen / 26)) + gMACount2 - 1
            gMAMax = CInt(Math.Ceiling(anzFBPFragen / 26))
            gMA = AuswahlAlleZufallFKSachgebiet("E", 5, gMAMin, gMAMax)
        End While

        gMACount1 += gMA

        gMACount2 = CInt(Math.Ceiling(anzFBPFragen / 26)) - gMA

        gMA = -1
        While gMA = -1
            ' The remaining Sachgebiete use fixed bounds; the second argument is passed through,
            ' but the per-slot loop is driven by the controls found.
            gMA = AuswahlAlleZufallFKSachgebiet("F", 6, 3, 3)
        End While

        gMACount1 += gMA

        gMA = -1
        While gMA = -1
            gMA = AuswahlAlleZufallFKSachgebiet("G", 2, 1, 1)
        End While

        gMACount1 += gMA

        gMA = -1
        While gMA = -1
            gMAMin = CInt(Math.Ceiling(anzFBPFragen / 26 + 1)) + gMACount2 - 1
            gMAMax = CInt(Math.Ceiling(anzFBPFragen / 26 + 1))
            gMAMin = 3
            gMAMax = 3
            gMA = AuswahlAlleZufallFKSachgebiet("H", 7, gMAMin, gMAMax)
        End While

        gMACount1 += gMA

        gMACount2 = CInt(Math.Ceiling(anzFBPFragen / 26 + 1)) - gMA

        gMA = -1
        While gMA = -1
            gMA = AuswahlAlleZufallFKSachgebiet("I", 6, 3, 3)
        End While

        gMACount1 += gMA

        gMA = -1
        While gMA = -1
            gMA = AuswahlAlleZufallFKSachgebiet("J", 6, 3, 3)
        End While

        gMACount1 += gMA

        gMA = -1
        While gMA = -1
            gMA = AuswahlAlleZufallFKSachgebiet("K", 7, 4, 4)
        End While

        gMACount1 += gMA

        gMACount2 = CInt(Math.Ceiling(anzFBPFragen / 26 + 1)) - gMA

        gMA = -1
        While gMA = -1
            gMA = AuswahlAlleZufallFKSachgebiet("L", 4, 2, 2)
        End While

        gMACount1 += gMA

        gMA = -1
        While gMA = -1
            gMA = AuswahlAlleZufallFKSachgebiet("M", 3, 1, 1)
        End While

        gMACount1 += gMA

        gMACount2 = CInt(Math.Ceiling(anzFBPFragen / 26 - 1)) - gMA

        gMA = -1
        While gMA = -1
            gMA = AuswahlAlleZufallFKSachgebiet("N", 4, 2, 2)
        End While

        gMACount1 += gMA


        ' Total of the per-Sachgebiet Typ "M" counts.
        AuswahlAlleZufallFK = gMACount1
    End Function

    ''' <summary>
    ''' Randomly fills every slot whose control names start with the given prefix, so "A" also
    ''' matches any Kuerzel beginning with "A". Returns the number of Typ "M" Fragen chosen, which
    ''' lies between iAnzMAMin and iAnzMAMax. If a slot needs more than eight Lernziel draws, it
    ''' returns -1 and the caller retries. Lernziele and Fragen are kept distinct within one pass.
    ''' </summary>
    Public Function AuswahlAlleZufallFKSachgebiet(ByVal strSachgebiet As String, ByVal iAnzGesamt As Integer, ByVal iAnzMAMin As Integer, ByVal iAnzMAMax As Integer) As Integer

        Dim iFrage As Integer
        Dim bCount As Boolean
        Dim cbxFragen, cbxLernziele As ComboBox
        Dim pnl1 As Control
        Dim pnl2 As Control
        Dim mFrage As IFrage
        Dim mLernziel As ILernziel
        Dim FragenDone As Boolean
        Dim bFR As Boolean
        Dim bFertig As Boolean
        Dim FragenBereitsAusgewaehlt As Boolean
        Dim mixHelp As Integer

        Dim Fragen As New List(Of IFrage)
        Dim Lernziele As New List(Of ILernziel)



        ' -1 makes the range check fail, so at least one full pass runs.
        iFrage = -1
        bCount = False

        ' A pass whose final count is outside [min, max] is thrown away and every slot is drawn
        ' again from scratch.
        While iFrage < iAnzMAMin Or iFrage > iAnzMAMax
            iFrage = 0
            Lernziele.Clear()
            Fragen.Clear()

            For Each pnl1 In pnlContent.Controls
                If TypeOf (pnl1) Is Panel Then
                    ' Lernziel and Frage panels alternate in pnlContent, and only the Lernziel
                    ' side is matched here; its Frage partner is looked up by name.
                    If InStr(pnl1.Name, ("pnlLernziele_" & strSachgebiet)) = 1 Then
                        For Each pnl2 In pnl1.Controls
                            If TypeOf (pnl2) Is ComboBox Then
                                If InStr(pnl2.Name, ("cbxLernziele_" & strSachgebiet)) = 1 Then
                                    FragenDone = False
                                    'Lernziel wählen:

                                    mixHelp = 0

                                    ' Repeats until this slot has an accepted Frage; a rejected
                                    ' Frage sends control back here to draw another Lernziel.
                                    While FragenDone = False
                                        cbxLernziele = pnl2
                                        bFertig = False

                                        ' bCount is cleared at the start of each draw, so in
                                        ' practice the loop runs until a usable Lernziel is found.
                                        While bFertig = False Or bCount

                                            ' mixHelp is reset only per slot, and Frage rejections
                                            ' loop back without resetting it. A slot therefore
                                            ' gets eight Lernziel draws (mixHelp 0..7), and the
                                            ' ninth attempt abandons the whole call with -1.
                                            If mixHelp > 7 Then
                                                AuswahlAlleZufallFKSachgebiet = -1
                                                Exit Function
                                            End If


                                            mixHelp = mixHelp + 1

                                            bFR = False
                                            bCount = False
                                            mLernziel = Nothing
                                            While bFR = False
                                                Dim mIndex As Integer
                                                ' Setting SelectedIndex fires
                                                ' cbxLernziel_SelectedIndexChanged, which refills
                                                ' the partner Frage box for this Lernziel before it
                                                ' is read below.
                                                mIndex = 1 + CInt(Rnd() * (cbxLernziele.Items.Count - 3))
                                                cbxLernziele.SelectedIndex = mIndex
                                                mLernziel = cbxLernziele.SelectedItem

                                                If Lernziele.Contains(mLernziel) Then
                                                Else
                                                    Lernziele.Add(mLernziel)
                                                    bFR = True
                                                End If
                                            End While

                                            ' die zu diesem Lernziel gehörenden Fragen (nicht MA und FA):

                                            FragenBereitsAusgewaehlt = True

                                            ' A Lernziel counts as usable only if at least one of
                                            ' its Fragen is not yet taken in this pass. A Lernziel
                                            ' with no Fragen never qualifies, but it stays in
                                            ' Lernziele, so it is not drawn again.
                                            For Each mFrage In mLernziel.Fragen
                                                If Fragen.Contains(mFrage) = False Then
                                                    FragenBereitsAusgewaehlt = False
                                                    Exit For
                                                End If
                                            Next
                                            'nun wissen wir ob, alle Fragen gezogen wurden.
                                            If FragenBereitsAusgewaehlt = False Then
                                                bFertig = True
                                            End If


                                        End While


                                        Dim pnlCB_Frage As Panel
                                        Dim name_pnlCB_Frage As String
                                        Dim name_cbxCB_Frage As String

                                        ' Same suffix mapping as the handlers, e.g.
                                        ' "cbxLernziele_B_2" leads to "cbxFragen_B_2".
                                        name_pnlCB_Frage = "pnlFragen_" & Mid(cbxLernziele.Name, InStr(cbxLernziele.Name, "_") + 1)
                                        name_cbxCB_Frage = "cbxFragen_" & Mid(cbxLernziele.Name, InStr(cbxLernziele.Name, "_") + 1)
                                        pnlCB_Frage = pnlContent.Controls(name_pnlCB_Frage)
                                        cbxFragen = pnlCB_Frage.Controls(name_cbxCB_Frage)


                                        bFertig = False

                                        While bFertig = False

                                            ' bCount becomes True when the count has reached the
                                            ' maximum and no entry's text in this Frage box
                                            ' contains "-F".
                                            If iFrage = iAnzMAMax Then
                                                bCount = True
                                                For i = 0 To cbxFragen.Items.Count - 1
                                                    If cbxFragen.Items(i).ToString.Contains("-F") Then
                                                        bCount = False
                                                        Exit For
                                                    End If
                                                Next
                                            End If

                                            Dim mIndex As Integer
                                            ' Draws from the real entries 1..Count-2 of the Frage
                                            ' box that was just refilled.
                                            mIndex = 1 + CInt(Rnd() * (cbxFragen.Items.Count - 3))
                                            cbxFragen.SelectedIndex = mIndex

                                            mFrage = cbxFragen.SelectedItem

                                            ' Rejects a Typ "F" Frage while the count is still
                                            ' below the minimum, and a Typ "M" Frage once the
                                            ' maximum is reached. Example with min = max = 2: at
                                            ' count 1, an "F" is rejected; at count 2, an "M" is
                                            ' rejected.
                                            If (iFrage < iAnzMAMin And mFrage.Typ = "F") Or ((iFrage = iAnzMAMax) And (mFrage.Typ = "M")) Then

                                                'zurücksetzen und neu beginnen:
                                                'also Lehrziel-Selection rückgängig machen. Dann kehren wir zum nächsten komme von hier zurück und sollten mit der Lernziel-Selection akzeptiert sein. 
                                                bFertig = True
                                                ' Puts the Lernziel back into the pool so it can be
                                                ' drawn again; bFertig ends the Frage loop, and
                                                ' FragenDone, still False, forces a new Lernziel
                                                ' draw.
                                                Lernziele.Remove(mLernziel)
                                                bFR = False
                                            Else
                                                'wenn Frage noch null ist:
                                                If Fragen.Contains(mFrage) Then
                                                    'sage nichtst Fragen dürfen nur einmal vorkommen
                                                Else
                                                    ' A duplicate Frage is redrawn from the same box;
                                                    ' only a new Frage ends both loops. Only Typ "M"
                                                    ' Fragen raise the count.
                                                    bFertig = True
                                                    FragenDone = True
                                                    Fragen.Add(mFrage)
                                                    If mFrage.Typ = "M" Then
                                                        iFrage = iFrage + 1
                                                    End If
                                                End If
                                            End If


                                        End While

                                    End While

                                End If
                            End If
                        Next
                    End If
                End If
            Next



        End While

        AuswahlAlleZufallFKSachgebiet = iFrage
    End Function

    ''' <summary>
    ''' Fills every slot at random without count bounds and returns how many Typ "M" Fragen were
    ''' chosen. Lernziele and Fragen are distinct across the whole grid. There is no attempt limit,
    ''' so each slot keeps drawing until a usable Lernziel and an unused Frage appear.
    ''' </summary>
    Public Function AuswahlAlleZufallMA() As Integer

        Dim iFrage As Integer
        Dim cbxFragen, cbxLernziele As ComboBox
        Dim pnl1 As Control
        Dim pnl2 As Control
        Dim mFrage As IFrage
        Dim mLernziel As ILernziel
        Dim FragenDone As Boolean
        Dim bFR As Boolean
        Dim bNC As Boolean


        Dim Fragen As New List(Of IFrage)
        Dim Lernziele As New List(Of ILernziel)


        iFrage = 0

        For Each pnl1 In pnlContent.Controls
            If TypeOf (pnl1) Is Panel Then
                If InStr(pnl1.Name, "pnlLernziele_") = 1 Then
                    For Each pnl2 In pnl1.Controls
                        If TypeOf (pnl2) Is ComboBox Then
                            If InStr(pnl2.Name, "cbxLernziele_") = 1 Then
                                FragenDone = False
                                'Lernziel wählen:
                                cbxLernziele = pnl2

                                ' Keeps drawing until the Lernziel has at least one Frage not yet
                                ' taken; each drawn Lernziel stays in Lernziele even when it is
                                ' rejected.
                                While FragenDone = False

                                    bFR = False
                                    mLernziel = Nothing
                                    While bFR = False
                                        Dim mIndex As Integer
                                        ' Same 1..Count-2 mapping as in the handlers; setting
                                        ' SelectedIndex also refills the partner Frage box through
                                        ' the event handler.
                                        mIndex = 1 + CInt(Rnd() * (cbxLernziele.Items.Count - 3))
                                        cbxLernziele.SelectedIndex = mIndex
                                        mLernziel = cbxLernziele.SelectedItem

                                        If Lernziele.Contains(mLernziel) Then
                                        Else
                                            Lernziele.Add(mLernziel)
                                            bFR = True
                                        End If
                                    End While

                                    ' die zu diesem Lernziel gehörenden Fragen (nicht MA und FA):

                                    bNC = True
                                    For Each mFrage In mLernziel.Fragen
                                        If Fragen.Contains(mFrage) = False Then bNC = False : Exit For
                                    Next
                                    If bNC = False Then FragenDone = True


                                End While

                                Dim pnl_Frage As Panel
                                Dim name_pnl_Frage As String
                                Dim name_cbxFrage As String

                                name_pnl_Frage = "pnlFragen_" & Mid(cbxLernziele.Name, InStr(cbxLernziele.Name, "_") + 1)
                                name_cbxFrage = "cbxFragen_" & Mid(cbxLernziele.Name, InStr(cbxLernziele.Name, "_") + 1)
                                pnl_Frage = pnlContent.Controls(name_pnl_Frage)
                                cbxFragen = pnl_Frage.Controls(name_cbxFrage)

                                FragenDone = False

                                ' Keeps drawing from the Frage box until it hits a Frage not yet
                                ' in Fragen; the earlier Lernziel check guarantees that one
                                ' exists.
                                While FragenDone = False

                                    Dim mIndex As Integer
                                    mIndex = 1 + CInt(Rnd() * (cbxFragen.Items.Count - 3))
                                    cbxFragen.SelectedIndex = mIndex

                                    mFrage = cbxFragen.SelectedItem

                                    'zurücksetzen und neu beginnen:
                                    'also Lehrziel-Selection rückgängig machen => wir ziehen neu.
                                    'wenn Frage noch nicht erfasst:
                                    If Fragen.Contains(mFrage) Then
                                        'sage nichtst Fragen dürfen nur einmal vorkommen
                                    Else
                                        FragenDone = True
                                        Fragen.Add(mFrage)
                                        If mFrage.Typ = "M" Then iFrage = iFrage + 1
                                    End If

                                End While


                            End If
                        End If
                    Next
                End If
            End If
        Next

        AuswahlAlleZufallMA = iFrage
    End Function

    ''' <summary>
    ''' Deselects every Lernziel and Frage box. For a Lernziel box, index -1 runs the change
    ''' handler, which empties the paired Frage box and publishes Nothing for both Lernziel and
    ''' Frage.
    ''' </summary>
    Public Sub AuswahlAufheben()

        Dim cbxFragen As ComboBox
        Dim cbxLernziele As ComboBox

        Dim pnl1 As Control
        Dim pnl2 As Control


        For Each pnl1 In pnlContent.Controls
            If TypeOf (pnl1) Is Panel Then
                If InStr(pnl1.Name, "pnlLernziele_") = 1 Then
                    For Each pnl2 In pnl1.Controls
                        If TypeOf (pnl2) Is ComboBox Then
                            If InStr(pnl2.Name, "cbxLernziele_") = 1 Then
                                cbxLernziele = pnl2
                                cbxLernziele.SelectedIndex = -1
                            End If
                        End If
                    Next
                End If
            End If

            If TypeOf (pnl1) Is Panel Then
                If InStr(pnl1.Name, "pnlFragen_") = 1 Then
                    For Each pnl2 In pnl1.Controls
                        If TypeOf (pnl2) Is ComboBox Then
                            If InStr(pnl2.Name, "cbxFragen_") = 1 Then
                                cbxFragen = pnl2
                                ' Each slot's Frage panel comes after its Lernziel panel, so by
                                ' this point the box was already emptied by the Lernziel handler;
                                ' this also clears the published Frage.
                                cbxFragen.SelectedIndex = -1
                            End If
                        End If
                    Next
                End If
            End If
        Next


    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Suspend layout on the child panels and on the content panel
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub m_SuspendLayout()
        ' Suspends layout on each direct child panel and then on pnlContent; pair each call with
        ' m_ResumeLayout.
        Dim ctrl As Control

        For Each ctrl In pnlContent.Controls
            If TypeOf (ctrl) Is Panel Then
                ctrl.SuspendLayout()
            End If
        Next

        pnlContent.SuspendLayout()
    End Sub

    ''' <summary>
    ''' Resume layout on the child panels and on the content panel
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub m_ResumeLayout()
        Dim ctrl As Control

        ' Resumes child panels before pnlContent so the final layout pass on the container sees
        ' settled children.
        For Each ctrl In pnlContent.Controls
            If TypeOf (ctrl) Is Panel Then
                ctrl.ResumeLayout()
            End If
        Next

        pnlContent.ResumeLayout()
    End Sub

#End Region

    ''' <summary>
    ''' Derives m_gScale from btnScale's current client width, relative to a width of 75. It must
    ''' run after InitializeComponent and before InitControls builds the grid.
    ''' </summary>
    Sub InitScale()

        Dim btn1 As Button

        btn1 = btnScale

        ' Example: a width of 75 gives 1.0, and a width of 94 gives 94/75 ≈ 1.2533, rounded to
        ' 1.253.
        m_gScale = btn1.ClientRectangle.Width / 75
        m_gScale = Round(m_gScale, 3)

        Dim gCorrectFactor As Double

        If m_gScale > 1 Then
            gCorrectFactor = CSng(m_gScale * 1.07)
        Else
            gCorrectFactor = m_gScale
        End If


    End Sub
End Class
