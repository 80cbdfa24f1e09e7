''' <summary>
''' Records a due inspection of a work equipment or PPE item (the appointment's inspection
''' obligation). The callers (frmTermine.Handlers, frmMain.CellActions, frmArbeitsmittel.SpellingAndLayout/.PrintOptions, PsaForm.Grid) choose it
''' or frmPruefgBp by the configured inspection mode for the same job: it is frmPruefgBp under its
''' older member names. ID is the appointment key (frmPruefgBp.TerminID) and bAmType tells a work
''' equipment (True, the default) from a PPE item (frmPruefgBp.bPsa). JvCboNavII1 holds the rows the
''' caller lists and steps through them.
''' </summary>
Public Class frmArbPruefZwng
    Inherits frmPruefgBp

    Public WithEvents JvCboNavII1 As jvCboNavII

    Public Sub New()
        MyBase.New()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Dock = DockStyle.Top
        Me.Controls.Add(Me.JvCboNavII1)
        Me.JvCboNavII1.Visible = False
    End Sub

    Public Property ID As Integer
        Get
            Return CInt(Val(TerminID))
        End Get
        Set(value As Integer)
            TerminID = value.ToString()
        End Set
    End Property

    Public Property bAmType As Boolean
        Get
            Return Not bPsa
        End Get
        Set(value As Boolean)
            bPsa = Not value
        End Set
    End Property

    Private Sub frmArbPruefZwng_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The navigator shows only when the caller handed more than this one row.
        If JvCboNavII1.jvCboNavLst.Count > 1 Then
            JvCboNavII1.Visible = True
            AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
        End If
    End Sub

    Private Sub JvCboNavII1_indexChanged()
        ID = CInt(JvCboNavII1.NavComboBox.SelectedValue)
        UpdateForm()
    End Sub

End Class
