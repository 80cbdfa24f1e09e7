<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAushang
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAushang))
        Me.NameTextBox01 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox01 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox02 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox03 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox04 = New System.Windows.Forms.TextBox()
        Me.NameTextBox04 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox05 = New System.Windows.Forms.TextBox()
        Me.NameTextBox05 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox06 = New System.Windows.Forms.TextBox()
        Me.NameTextBox06 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox07 = New System.Windows.Forms.TextBox()
        Me.NameTextBox07 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox08 = New System.Windows.Forms.TextBox()
        Me.NameTextBox08 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox09 = New System.Windows.Forms.TextBox()
        Me.NameTextBox09 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox10 = New System.Windows.Forms.TextBox()
        Me.NameTextBox10 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox11 = New System.Windows.Forms.TextBox()
        Me.NameTextBox11 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox12 = New System.Windows.Forms.TextBox()
        Me.NameTextBox12 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox13 = New System.Windows.Forms.TextBox()
        Me.NameTextBox13 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox14 = New System.Windows.Forms.TextBox()
        Me.NameTextBox14 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox15 = New System.Windows.Forms.TextBox()
        Me.NameTextBox15 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox16 = New System.Windows.Forms.TextBox()
        Me.NameTextBox16 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox17 = New System.Windows.Forms.TextBox()
        Me.NameTextBox17 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox18 = New System.Windows.Forms.TextBox()
        Me.NameTextBox18 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox19 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox20 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox21 = New System.Windows.Forms.TextBox()
        Me.NameTextBox21 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox22 = New System.Windows.Forms.TextBox()
        Me.NameTextBox22 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox23 = New System.Windows.Forms.TextBox()
        Me.NameTextBox23 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox24 = New System.Windows.Forms.TextBox()
        Me.NameTextBox24 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox25 = New System.Windows.Forms.TextBox()
        Me.NameTextBox25 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox26 = New System.Windows.Forms.TextBox()
        Me.NameTextBox26 = New System.Windows.Forms.TextBox()
        Me.NoteTextBox01 = New System.Windows.Forms.TextBox()
        Me.NoteTextBox02 = New System.Windows.Forms.TextBox()
        Me.NoteTextBox03 = New System.Windows.Forms.TextBox()
        Me.NoteTextBox04 = New System.Windows.Forms.TextBox()
        Me.NoteTextBox05 = New System.Windows.Forms.TextBox()
        Me.NoteTextBox06 = New System.Windows.Forms.TextBox()
        Me.NameComboBox03 = New System.Windows.Forms.ComboBox()
        Me.NameComboBox02 = New System.Windows.Forms.ComboBox()
        Me.NameComboBox19 = New System.Windows.Forms.ComboBox()
        Me.NameComboBox20 = New System.Windows.Forms.ComboBox()
        Me.CaptionLabel1 = New System.Windows.Forms.Label()
        Me.CaptionLabel2 = New System.Windows.Forms.Label()
        Me.CaptionLabel3 = New System.Windows.Forms.Label()
        Me.CaptionLabel4 = New System.Windows.Forms.Label()
        Me.CaptionLabel5 = New System.Windows.Forms.Label()
        Me.CaptionLabel6 = New System.Windows.Forms.Label()
        Me.CaptionLabel7 = New System.Windows.Forms.Label()
        Me.CaptionLabel8 = New System.Windows.Forms.Label()
        Me.CaptionLabel9 = New System.Windows.Forms.Label()
        Me.CaptionLabel10 = New System.Windows.Forms.Label()
        Me.CaptionLabel11 = New System.Windows.Forms.Label()
        Me.CaptionLabel12 = New System.Windows.Forms.Label()
        Me.CaptionLabel13 = New System.Windows.Forms.Label()
        Me.CaptionLabel14 = New System.Windows.Forms.Label()
        Me.CaptionLabel15 = New System.Windows.Forms.Label()
        Me.CaptionLabel16 = New System.Windows.Forms.Label()
        Me.CaptionLabel17 = New System.Windows.Forms.Label()
        Me.CaptionLabel18 = New System.Windows.Forms.Label()
        Me.CaptionLabel19 = New System.Windows.Forms.Label()
        Me.CaptionLabel20 = New System.Windows.Forms.Label()
        Me.CaptionLabel21 = New System.Windows.Forms.Label()
        Me.CaptionLabel22 = New System.Windows.Forms.Label()
        Me.CaptionLabel23 = New System.Windows.Forms.Label()
        Me.CaptionLabel24 = New System.Windows.Forms.Label()
        Me.CaptionLabel25 = New System.Windows.Forms.Label()
        Me.CaptionLabel27 = New System.Windows.Forms.Label()
        Me.CaptionLabel29 = New System.Windows.Forms.Label()
        Me.ToolTipHelper = New System.Windows.Forms.ToolTip(Me.components)
        Me.WordButton = New System.Windows.Forms.Button()
        Me.CameraPictureBox = New System.Windows.Forms.PictureBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CaptionLabel30 = New System.Windows.Forms.Label()
        Me.CaptionLabel31 = New System.Windows.Forms.Label()
        Me.CaptionLabel32 = New System.Windows.Forms.Label()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.IdTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel1 = New TitleLabelControl()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.ActionButtonPanel = New jvZweiButtons()
        CType(Me.CameraPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NameTextBox01
        '
        Me.NameTextBox01.Location = New System.Drawing.Point(169, 103)
        Me.NameTextBox01.MaxLength = 50
        Me.NameTextBox01.Name = "txtName01"
        Me.NameTextBox01.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox01.TabIndex = 0
        '
        'PhoneTextBox01
        '
        Me.PhoneTextBox01.Location = New System.Drawing.Point(343, 103)
        Me.PhoneTextBox01.MaxLength = 50
        Me.PhoneTextBox01.Name = "txtTelefon01"
        Me.PhoneTextBox01.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox01.TabIndex = 1
        '
        'PhoneTextBox02
        '
        Me.PhoneTextBox02.Location = New System.Drawing.Point(343, 134)
        Me.PhoneTextBox02.MaxLength = 50
        Me.PhoneTextBox02.Name = "txtTelefon02"
        Me.PhoneTextBox02.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox02.TabIndex = 3
        '
        'PhoneTextBox03
        '
        Me.PhoneTextBox03.Location = New System.Drawing.Point(343, 165)
        Me.PhoneTextBox03.MaxLength = 50
        Me.PhoneTextBox03.Name = "txtTelefon03"
        Me.PhoneTextBox03.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox03.TabIndex = 5
        '
        'PhoneTextBox04
        '
        Me.PhoneTextBox04.Location = New System.Drawing.Point(848, 103)
        Me.PhoneTextBox04.MaxLength = 50
        Me.PhoneTextBox04.Name = "txtTelefon04"
        Me.PhoneTextBox04.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox04.TabIndex = 7
        '
        'NameTextBox04
        '
        Me.NameTextBox04.Location = New System.Drawing.Point(674, 103)
        Me.NameTextBox04.MaxLength = 50
        Me.NameTextBox04.Name = "txtName04"
        Me.NameTextBox04.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox04.TabIndex = 6
        '
        'PhoneTextBox05
        '
        Me.PhoneTextBox05.Location = New System.Drawing.Point(848, 134)
        Me.PhoneTextBox05.MaxLength = 50
        Me.PhoneTextBox05.Name = "txtTelefon05"
        Me.PhoneTextBox05.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox05.TabIndex = 9
        '
        'NameTextBox05
        '
        Me.NameTextBox05.Location = New System.Drawing.Point(674, 134)
        Me.NameTextBox05.MaxLength = 50
        Me.NameTextBox05.Name = "txtName05"
        Me.NameTextBox05.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox05.TabIndex = 8
        '
        'PhoneTextBox06
        '
        Me.PhoneTextBox06.Location = New System.Drawing.Point(848, 164)
        Me.PhoneTextBox06.MaxLength = 50
        Me.PhoneTextBox06.Name = "txtTelefon06"
        Me.PhoneTextBox06.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox06.TabIndex = 11
        '
        'NameTextBox06
        '
        Me.NameTextBox06.Location = New System.Drawing.Point(674, 164)
        Me.NameTextBox06.MaxLength = 50
        Me.NameTextBox06.Name = "txtName06"
        Me.NameTextBox06.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox06.TabIndex = 10
        '
        'PhoneTextBox07
        '
        Me.PhoneTextBox07.Location = New System.Drawing.Point(343, 571)
        Me.PhoneTextBox07.MaxLength = 50
        Me.PhoneTextBox07.Name = "txtTelefon07"
        Me.PhoneTextBox07.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox07.TabIndex = 43
        '
        'NameTextBox07
        '
        Me.NameTextBox07.Location = New System.Drawing.Point(169, 571)
        Me.NameTextBox07.MaxLength = 50
        Me.NameTextBox07.Name = "txtName07"
        Me.NameTextBox07.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox07.TabIndex = 42
        '
        'PhoneTextBox08
        '
        Me.PhoneTextBox08.Location = New System.Drawing.Point(848, 571)
        Me.PhoneTextBox08.MaxLength = 50
        Me.PhoneTextBox08.Name = "txtTelefon08"
        Me.PhoneTextBox08.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox08.TabIndex = 54
        Me.PhoneTextBox08.Visible = False
        '
        'NameTextBox08
        '
        Me.NameTextBox08.Location = New System.Drawing.Point(674, 571)
        Me.NameTextBox08.MaxLength = 50
        Me.NameTextBox08.Name = "txtName08"
        Me.NameTextBox08.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox08.TabIndex = 53
        Me.NameTextBox08.Visible = False
        '
        'PhoneTextBox09
        '
        Me.PhoneTextBox09.Location = New System.Drawing.Point(343, 240)
        Me.PhoneTextBox09.MaxLength = 50
        Me.PhoneTextBox09.Name = "txtTelefon09"
        Me.PhoneTextBox09.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox09.TabIndex = 13
        '
        'NameTextBox09
        '
        Me.NameTextBox09.Location = New System.Drawing.Point(169, 240)
        Me.NameTextBox09.MaxLength = 50
        Me.NameTextBox09.Name = "txtName09"
        Me.NameTextBox09.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox09.TabIndex = 12
        '
        'PhoneTextBox10
        '
        Me.PhoneTextBox10.Location = New System.Drawing.Point(343, 271)
        Me.PhoneTextBox10.MaxLength = 50
        Me.PhoneTextBox10.Name = "txtTelefon10"
        Me.PhoneTextBox10.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox10.TabIndex = 15
        '
        'NameTextBox10
        '
        Me.NameTextBox10.Location = New System.Drawing.Point(169, 271)
        Me.NameTextBox10.MaxLength = 50
        Me.NameTextBox10.Name = "txtName10"
        Me.NameTextBox10.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox10.TabIndex = 14
        '
        'PhoneTextBox11
        '
        Me.PhoneTextBox11.Location = New System.Drawing.Point(343, 302)
        Me.PhoneTextBox11.MaxLength = 50
        Me.PhoneTextBox11.Name = "txtTelefon11"
        Me.PhoneTextBox11.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox11.TabIndex = 17
        '
        'NameTextBox11
        '
        Me.NameTextBox11.Location = New System.Drawing.Point(169, 302)
        Me.NameTextBox11.MaxLength = 50
        Me.NameTextBox11.Name = "txtName11"
        Me.NameTextBox11.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox11.TabIndex = 16
        '
        'PhoneTextBox12
        '
        Me.PhoneTextBox12.Location = New System.Drawing.Point(343, 333)
        Me.PhoneTextBox12.MaxLength = 50
        Me.PhoneTextBox12.Name = "txtTelefon12"
        Me.PhoneTextBox12.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox12.TabIndex = 19
        '
        'NameTextBox12
        '
        Me.NameTextBox12.Location = New System.Drawing.Point(169, 333)
        Me.NameTextBox12.MaxLength = 50
        Me.NameTextBox12.Name = "txtName12"
        Me.NameTextBox12.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox12.TabIndex = 18
        '
        'PhoneTextBox13
        '
        Me.PhoneTextBox13.Location = New System.Drawing.Point(343, 364)
        Me.PhoneTextBox13.MaxLength = 50
        Me.PhoneTextBox13.Name = "txtTelefon13"
        Me.PhoneTextBox13.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox13.TabIndex = 21
        '
        'NameTextBox13
        '
        Me.NameTextBox13.Location = New System.Drawing.Point(169, 364)
        Me.NameTextBox13.MaxLength = 50
        Me.NameTextBox13.Name = "txtName13"
        Me.NameTextBox13.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox13.TabIndex = 20
        '
        'PhoneTextBox14
        '
        Me.PhoneTextBox14.Location = New System.Drawing.Point(848, 240)
        Me.PhoneTextBox14.MaxLength = 50
        Me.PhoneTextBox14.Name = "txtTelefon14"
        Me.PhoneTextBox14.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox14.TabIndex = 23
        '
        'NameTextBox14
        '
        Me.NameTextBox14.Location = New System.Drawing.Point(674, 240)
        Me.NameTextBox14.MaxLength = 50
        Me.NameTextBox14.Name = "txtName14"
        Me.NameTextBox14.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox14.TabIndex = 22
        '
        'PhoneTextBox15
        '
        Me.PhoneTextBox15.Location = New System.Drawing.Point(848, 271)
        Me.PhoneTextBox15.MaxLength = 50
        Me.PhoneTextBox15.Name = "txtTelefon15"
        Me.PhoneTextBox15.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox15.TabIndex = 25
        '
        'NameTextBox15
        '
        Me.NameTextBox15.Location = New System.Drawing.Point(674, 271)
        Me.NameTextBox15.MaxLength = 50
        Me.NameTextBox15.Name = "txtName15"
        Me.NameTextBox15.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox15.TabIndex = 24
        '
        'PhoneTextBox16
        '
        Me.PhoneTextBox16.Location = New System.Drawing.Point(848, 302)
        Me.PhoneTextBox16.MaxLength = 50
        Me.PhoneTextBox16.Name = "txtTelefon16"
        Me.PhoneTextBox16.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox16.TabIndex = 27
        '
        'NameTextBox16
        '
        Me.NameTextBox16.Location = New System.Drawing.Point(674, 302)
        Me.NameTextBox16.MaxLength = 50
        Me.NameTextBox16.Name = "txtName16"
        Me.NameTextBox16.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox16.TabIndex = 26
        '
        'PhoneTextBox17
        '
        Me.PhoneTextBox17.Location = New System.Drawing.Point(848, 333)
        Me.PhoneTextBox17.MaxLength = 50
        Me.PhoneTextBox17.Name = "txtTelefon17"
        Me.PhoneTextBox17.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox17.TabIndex = 30
        Me.PhoneTextBox17.Visible = False
        '
        'NameTextBox17
        '
        Me.NameTextBox17.Location = New System.Drawing.Point(674, 333)
        Me.NameTextBox17.MaxLength = 50
        Me.NameTextBox17.Name = "txtName17"
        Me.NameTextBox17.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox17.TabIndex = 29
        Me.NameTextBox17.Visible = False
        '
        'PhoneTextBox18
        '
        Me.PhoneTextBox18.Location = New System.Drawing.Point(848, 364)
        Me.PhoneTextBox18.MaxLength = 50
        Me.PhoneTextBox18.Name = "txtTelefon18"
        Me.PhoneTextBox18.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox18.TabIndex = 33
        Me.PhoneTextBox18.Visible = False
        '
        'NameTextBox18
        '
        Me.NameTextBox18.Location = New System.Drawing.Point(674, 364)
        Me.NameTextBox18.MaxLength = 50
        Me.NameTextBox18.Name = "txtName18"
        Me.NameTextBox18.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox18.TabIndex = 32
        Me.NameTextBox18.Visible = False
        '
        'PhoneTextBox19
        '
        Me.PhoneTextBox19.Location = New System.Drawing.Point(343, 447)
        Me.PhoneTextBox19.MaxLength = 50
        Me.PhoneTextBox19.Name = "txtTelefon19"
        Me.PhoneTextBox19.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox19.TabIndex = 35
        '
        'PhoneTextBox20
        '
        Me.PhoneTextBox20.Location = New System.Drawing.Point(343, 478)
        Me.PhoneTextBox20.MaxLength = 50
        Me.PhoneTextBox20.Name = "txtTelefon20"
        Me.PhoneTextBox20.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox20.TabIndex = 37
        '
        'PhoneTextBox21
        '
        Me.PhoneTextBox21.Location = New System.Drawing.Point(343, 509)
        Me.PhoneTextBox21.MaxLength = 50
        Me.PhoneTextBox21.Name = "txtTelefon21"
        Me.PhoneTextBox21.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox21.TabIndex = 39
        '
        'NameTextBox21
        '
        Me.NameTextBox21.Location = New System.Drawing.Point(169, 509)
        Me.NameTextBox21.MaxLength = 50
        Me.NameTextBox21.Name = "txtName21"
        Me.NameTextBox21.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox21.TabIndex = 38
        '
        'PhoneTextBox22
        '
        Me.PhoneTextBox22.Location = New System.Drawing.Point(343, 540)
        Me.PhoneTextBox22.MaxLength = 50
        Me.PhoneTextBox22.Name = "txtTelefon22"
        Me.PhoneTextBox22.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox22.TabIndex = 41
        '
        'NameTextBox22
        '
        Me.NameTextBox22.Location = New System.Drawing.Point(169, 540)
        Me.NameTextBox22.MaxLength = 50
        Me.NameTextBox22.Name = "txtName22"
        Me.NameTextBox22.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox22.TabIndex = 40
        '
        'PhoneTextBox23
        '
        Me.PhoneTextBox23.Location = New System.Drawing.Point(848, 447)
        Me.PhoneTextBox23.MaxLength = 50
        Me.PhoneTextBox23.Name = "txtTelefon23"
        Me.PhoneTextBox23.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox23.TabIndex = 45
        '
        'NameTextBox23
        '
        Me.NameTextBox23.Location = New System.Drawing.Point(674, 447)
        Me.NameTextBox23.MaxLength = 50
        Me.NameTextBox23.Name = "txtName23"
        Me.NameTextBox23.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox23.TabIndex = 44
        '
        'PhoneTextBox24
        '
        Me.PhoneTextBox24.Location = New System.Drawing.Point(848, 478)
        Me.PhoneTextBox24.MaxLength = 50
        Me.PhoneTextBox24.Name = "txtTelefon24"
        Me.PhoneTextBox24.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox24.TabIndex = 47
        '
        'NameTextBox24
        '
        Me.NameTextBox24.Location = New System.Drawing.Point(674, 478)
        Me.NameTextBox24.MaxLength = 50
        Me.NameTextBox24.Name = "txtName24"
        Me.NameTextBox24.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox24.TabIndex = 46
        '
        'PhoneTextBox25
        '
        Me.PhoneTextBox25.Location = New System.Drawing.Point(848, 509)
        Me.PhoneTextBox25.MaxLength = 50
        Me.PhoneTextBox25.Name = "txtTelefon25"
        Me.PhoneTextBox25.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox25.TabIndex = 49
        '
        'NameTextBox25
        '
        Me.NameTextBox25.Location = New System.Drawing.Point(674, 509)
        Me.NameTextBox25.MaxLength = 50
        Me.NameTextBox25.Name = "txtName25"
        Me.NameTextBox25.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox25.TabIndex = 48
        '
        'PhoneTextBox26
        '
        Me.PhoneTextBox26.Location = New System.Drawing.Point(848, 540)
        Me.PhoneTextBox26.MaxLength = 50
        Me.PhoneTextBox26.Name = "txtTelefon26"
        Me.PhoneTextBox26.Size = New System.Drawing.Size(132, 21)
        Me.PhoneTextBox26.TabIndex = 51
        '
        'NameTextBox26
        '
        Me.NameTextBox26.Location = New System.Drawing.Point(674, 540)
        Me.NameTextBox26.MaxLength = 50
        Me.NameTextBox26.Name = "txtName26"
        Me.NameTextBox26.Size = New System.Drawing.Size(170, 21)
        Me.NameTextBox26.TabIndex = 50
        '
        'NoteTextBox01
        '
        Me.NoteTextBox01.Location = New System.Drawing.Point(495, 616)
        Me.NoteTextBox01.MaxLength = 50
        Me.NoteTextBox01.Name = "txtZusatz1"
        Me.NoteTextBox01.Size = New System.Drawing.Size(31, 21)
        Me.NoteTextBox01.TabIndex = 12
        Me.NoteTextBox01.Visible = False
        '
        'NoteTextBox02
        '
        Me.NoteTextBox02.Location = New System.Drawing.Point(521, 571)
        Me.NoteTextBox02.MaxLength = 50
        Me.NoteTextBox02.Name = "txtZusatz2"
        Me.NoteTextBox02.Size = New System.Drawing.Size(145, 21)
        Me.NoteTextBox02.TabIndex = 52
        Me.NoteTextBox02.Visible = False
        '
        'NoteTextBox03
        '
        Me.NoteTextBox03.Location = New System.Drawing.Point(521, 333)
        Me.NoteTextBox03.MaxLength = 50
        Me.NoteTextBox03.Name = "txtZusatz3"
        Me.NoteTextBox03.Size = New System.Drawing.Size(145, 21)
        Me.NoteTextBox03.TabIndex = 28
        Me.NoteTextBox03.Visible = False
        '
        'NoteTextBox04
        '
        Me.NoteTextBox04.Location = New System.Drawing.Point(521, 364)
        Me.NoteTextBox04.MaxLength = 50
        Me.NoteTextBox04.Name = "txtZusatz4"
        Me.NoteTextBox04.Size = New System.Drawing.Size(145, 21)
        Me.NoteTextBox04.TabIndex = 31
        Me.NoteTextBox04.Visible = False
        '
        'NoteTextBox05
        '
        Me.NoteTextBox05.Location = New System.Drawing.Point(572, 616)
        Me.NoteTextBox05.MaxLength = 50
        Me.NoteTextBox05.Name = "txtZusatz5"
        Me.NoteTextBox05.Size = New System.Drawing.Size(31, 21)
        Me.NoteTextBox05.TabIndex = 52
        Me.NoteTextBox05.Visible = False
        '
        'NoteTextBox06
        '
        Me.NoteTextBox06.Location = New System.Drawing.Point(533, 616)
        Me.NoteTextBox06.MaxLength = 50
        Me.NoteTextBox06.Name = "txtZusatz6"
        Me.NoteTextBox06.Size = New System.Drawing.Size(31, 21)
        Me.NoteTextBox06.TabIndex = 55
        Me.NoteTextBox06.Visible = False
        '
        'NameComboBox03
        '
        Me.NameComboBox03.FormattingEnabled = True
        Me.NameComboBox03.Location = New System.Drawing.Point(169, 164)
        Me.NameComboBox03.MaxLength = 50
        Me.NameComboBox03.Name = "cboName03"
        Me.NameComboBox03.Size = New System.Drawing.Size(170, 23)
        Me.NameComboBox03.TabIndex = 4
        '
        'NameComboBox02
        '
        Me.NameComboBox02.FormattingEnabled = True
        Me.NameComboBox02.Location = New System.Drawing.Point(169, 133)
        Me.NameComboBox02.MaxLength = 50
        Me.NameComboBox02.Name = "cboName02"
        Me.NameComboBox02.Size = New System.Drawing.Size(170, 23)
        Me.NameComboBox02.TabIndex = 2
        '
        'NameComboBox19
        '
        Me.NameComboBox19.FormattingEnabled = True
        Me.NameComboBox19.Location = New System.Drawing.Point(169, 446)
        Me.NameComboBox19.MaxLength = 50
        Me.NameComboBox19.Name = "cboName19"
        Me.NameComboBox19.Size = New System.Drawing.Size(170, 23)
        Me.NameComboBox19.TabIndex = 34
        '
        'NameComboBox20
        '
        Me.NameComboBox20.FormattingEnabled = True
        Me.NameComboBox20.Location = New System.Drawing.Point(169, 477)
        Me.NameComboBox20.MaxLength = 50
        Me.NameComboBox20.Name = "cboName20"
        Me.NameComboBox20.Size = New System.Drawing.Size(170, 23)
        Me.NameComboBox20.TabIndex = 36
        '
        'CaptionLabel1
        '
        Me.CaptionLabel1.AutoSize = True
        Me.CaptionLabel1.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel1.Location = New System.Drawing.Point(12, 99)
        Me.CaptionLabel1.Name = "Label1"
        Me.CaptionLabel1.Size = New System.Drawing.Size(103, 30)
        Me.CaptionLabel1.TabIndex = 64
        Me.CaptionLabel1.Text = "Person, Rolle"
        '
        'CaptionLabel2
        '
        Me.CaptionLabel2.AutoSize = True
        Me.CaptionLabel2.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel2.Location = New System.Drawing.Point(12, 137)
        Me.CaptionLabel2.Name = "Label2"
        Me.CaptionLabel2.Size = New System.Drawing.Size(60, 15)
        Me.CaptionLabel2.TabIndex = 65
        Me.CaptionLabel2.Text = "Anrede"
        '
        'CaptionLabel3
        '
        Me.CaptionLabel3.AutoSize = True
        Me.CaptionLabel3.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel3.Location = New System.Drawing.Point(12, 168)
        Me.CaptionLabel3.Name = "Label3"
        Me.CaptionLabel3.Size = New System.Drawing.Size(101, 15)
        Me.CaptionLabel3.TabIndex = 66
        Me.CaptionLabel3.Text = "Qualifikation"
        '
        'CaptionLabel4
        '
        Me.CaptionLabel4.AutoSize = True
        Me.CaptionLabel4.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel4.Location = New System.Drawing.Point(518, 106)
        Me.CaptionLabel4.Name = "Label4"
        Me.CaptionLabel4.Size = New System.Drawing.Size(94, 15)
        Me.CaptionLabel4.TabIndex = 67
        Me.CaptionLabel4.Text = "Telefon privat"
        '
        'CaptionLabel5
        '
        Me.CaptionLabel5.AutoSize = True
        Me.CaptionLabel5.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel5.Location = New System.Drawing.Point(12, 336)
        Me.CaptionLabel5.Name = "Label5"
        Me.CaptionLabel5.Size = New System.Drawing.Size(62, 15)
        Me.CaptionLabel5.TabIndex = 71
        Me.CaptionLabel5.Text = "Telefon 4"
        '
        'CaptionLabel6
        '
        Me.CaptionLabel6.AutoSize = True
        Me.CaptionLabel6.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel6.Location = New System.Drawing.Point(12, 305)
        Me.CaptionLabel6.Name = "Label6"
        Me.CaptionLabel6.Size = New System.Drawing.Size(50, 15)
        Me.CaptionLabel6.TabIndex = 70
        Me.CaptionLabel6.Text = "E-Mail 3"
        '
        'CaptionLabel7
        '
        Me.CaptionLabel7.AutoSize = True
        Me.CaptionLabel7.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel7.Location = New System.Drawing.Point(12, 274)
        Me.CaptionLabel7.Name = "Label7"
        Me.CaptionLabel7.Size = New System.Drawing.Size(108, 15)
        Me.CaptionLabel7.TabIndex = 69
        Me.CaptionLabel7.Text = "Beauftragte von:"
        '
        'CaptionLabel8
        '
        Me.CaptionLabel8.AutoSize = True
        Me.CaptionLabel8.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel8.Location = New System.Drawing.Point(12, 243)
        Me.CaptionLabel8.Name = "Label8"
        Me.CaptionLabel8.Size = New System.Drawing.Size(30, 15)
        Me.CaptionLabel8.TabIndex = 68
        Me.CaptionLabel8.Text = "Weg"
        '
        'CaptionLabel9
        '
        Me.CaptionLabel9.AutoSize = True
        Me.CaptionLabel9.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel9.Location = New System.Drawing.Point(12, 543)
        Me.CaptionLabel9.Name = "Label9"
        Me.CaptionLabel9.Size = New System.Drawing.Size(133, 15)
        Me.CaptionLabel9.TabIndex = 75
        Me.CaptionLabel9.Text = "Funktion im Betrieb"
        '
        'CaptionLabel10
        '
        Me.CaptionLabel10.AutoSize = True
        Me.CaptionLabel10.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel10.Location = New System.Drawing.Point(12, 505)
        Me.CaptionLabel10.Name = "Label10"
        Me.CaptionLabel10.Size = New System.Drawing.Size(135, 30)
        Me.CaptionLabel10.TabIndex = 74
        Me.CaptionLabel10.Text = "Zuständigkeit, Sachverstand über:"
        '
        'CaptionLabel11
        '
        Me.CaptionLabel11.AutoSize = True
        Me.CaptionLabel11.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel11.Location = New System.Drawing.Point(12, 481)
        Me.CaptionLabel11.Name = "Label11"
        Me.CaptionLabel11.Size = New System.Drawing.Size(135, 15)
        Me.CaptionLabel11.TabIndex = 73
        Me.CaptionLabel11.Text = "Wer ist überall Ansprechpartner"
        '
        'CaptionLabel12
        '
        Me.CaptionLabel12.AutoSize = True
        Me.CaptionLabel12.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel12.Location = New System.Drawing.Point(12, 450)
        Me.CaptionLabel12.Name = "Label12"
        Me.CaptionLabel12.Size = New System.Drawing.Size(115, 15)
        Me.CaptionLabel12.TabIndex = 72
        Me.CaptionLabel12.Text = "Arbeitsbereiche"
        '
        'CaptionLabel13
        '
        Me.CaptionLabel13.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel13.Location = New System.Drawing.Point(12, 360)
        Me.CaptionLabel13.Name = "Label13"
        Me.CaptionLabel13.Size = New System.Drawing.Size(110, 30)
        Me.CaptionLabel13.TabIndex = 76
        Me.CaptionLabel13.Text = "Beauftragte in den Unternehmen:"
        '
        'CaptionLabel14
        '
        Me.CaptionLabel14.AutoSize = True
        Me.CaptionLabel14.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel14.Location = New System.Drawing.Point(518, 137)
        Me.CaptionLabel14.Name = "Label14"
        Me.CaptionLabel14.Size = New System.Drawing.Size(61, 15)
        Me.CaptionLabel14.TabIndex = 77
        Me.CaptionLabel14.Text = "Bediener"
        '
        'CaptionLabel15
        '
        Me.CaptionLabel15.AutoSize = True
        Me.CaptionLabel15.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel15.Location = New System.Drawing.Point(518, 168)
        Me.CaptionLabel15.Name = "Label15"
        Me.CaptionLabel15.Size = New System.Drawing.Size(57, 15)
        Me.CaptionLabel15.TabIndex = 78
        Me.CaptionLabel15.Text = "Provider"
        '
        'CaptionLabel16
        '
        Me.CaptionLabel16.AutoSize = True
        Me.CaptionLabel16.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel16.Location = New System.Drawing.Point(518, 274)
        Me.CaptionLabel16.Name = "Label16"
        Me.CaptionLabel16.Size = New System.Drawing.Size(53, 15)
        Me.CaptionLabel16.TabIndex = 80
        Me.CaptionLabel16.Text = "E-Mail 6"
        '
        'CaptionLabel17
        '
        Me.CaptionLabel17.AutoSize = True
        Me.CaptionLabel17.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel17.Location = New System.Drawing.Point(518, 243)
        Me.CaptionLabel17.Name = "Label17"
        Me.CaptionLabel17.Size = New System.Drawing.Size(95, 15)
        Me.CaptionLabel17.TabIndex = 79
        Me.CaptionLabel17.Text = "Telefon mobil 2"
        '
        'CaptionLabel18
        '
        Me.CaptionLabel18.AutoSize = True
        Me.CaptionLabel18.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel18.Location = New System.Drawing.Point(518, 474)
        Me.CaptionLabel18.Name = "Label18"
        Me.CaptionLabel18.Size = New System.Drawing.Size(129, 30)
        Me.CaptionLabel18.TabIndex = 82
        Me.CaptionLabel18.Text = "Betriebsspezifische Kenntnisse vertraulichen Daten"
        '
        'CaptionLabel19
        '
        Me.CaptionLabel19.AutoSize = True
        Me.CaptionLabel19.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel19.Location = New System.Drawing.Point(518, 442)
        Me.CaptionLabel19.Name = "Label19"
        Me.CaptionLabel19.Size = New System.Drawing.Size(119, 30)
        Me.CaptionLabel19.TabIndex = 81
        Me.CaptionLabel19.Text = "Zutritt zu besonderen Räumlichkeiten"
        '
        'CaptionLabel20
        '
        Me.CaptionLabel20.AutoSize = True
        Me.CaptionLabel20.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel20.Location = New System.Drawing.Point(518, 305)
        Me.CaptionLabel20.Name = "Label20"
        Me.CaptionLabel20.Size = New System.Drawing.Size(39, 15)
        Me.CaptionLabel20.TabIndex = 83
        Me.CaptionLabel20.Text = "Zutritt"
        '
        'CaptionLabel21
        '
        Me.CaptionLabel21.AutoSize = True
        Me.CaptionLabel21.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel21.Location = New System.Drawing.Point(166, 84)
        Me.CaptionLabel21.Name = "Label21"
        Me.CaptionLabel21.Size = New System.Drawing.Size(41, 15)
        Me.CaptionLabel21.TabIndex = 84
        Me.CaptionLabel21.Text = "Name"
        '
        'CaptionLabel22
        '
        Me.CaptionLabel22.AutoSize = True
        Me.CaptionLabel22.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel22.Location = New System.Drawing.Point(339, 84)
        Me.CaptionLabel22.Name = "Label22"
        Me.CaptionLabel22.Size = New System.Drawing.Size(47, 15)
        Me.CaptionLabel22.TabIndex = 85
        Me.CaptionLabel22.Text = "Kontakt"
        '
        'CaptionLabel23
        '
        Me.CaptionLabel23.AutoSize = True
        Me.CaptionLabel23.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel23.Location = New System.Drawing.Point(671, 84)
        Me.CaptionLabel23.Name = "Label23"
        Me.CaptionLabel23.Size = New System.Drawing.Size(41, 15)
        Me.CaptionLabel23.TabIndex = 86
        Me.CaptionLabel23.Text = "Name"
        '
        'CaptionLabel24
        '
        Me.CaptionLabel24.AutoSize = True
        Me.CaptionLabel24.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel24.Location = New System.Drawing.Point(845, 84)
        Me.CaptionLabel24.Name = "Label24"
        Me.CaptionLabel24.Size = New System.Drawing.Size(47, 15)
        Me.CaptionLabel24.TabIndex = 87
        Me.CaptionLabel24.Text = "Kontakt"
        '
        'CaptionLabel25
        '
        Me.CaptionLabel25.AutoSize = True
        Me.CaptionLabel25.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel25.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CaptionLabel25.Location = New System.Drawing.Point(12, 71)
        Me.CaptionLabel25.Name = "Label25"
        Me.CaptionLabel25.Size = New System.Drawing.Size(81, 16)
        Me.CaptionLabel25.TabIndex = 88
        Me.CaptionLabel25.Text = "Interne Daten"
        '
        'CaptionLabel27
        '
        Me.CaptionLabel27.AutoSize = True
        Me.CaptionLabel27.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel27.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CaptionLabel27.Location = New System.Drawing.Point(12, 214)
        Me.CaptionLabel27.Name = "Label27"
        Me.CaptionLabel27.Size = New System.Drawing.Size(193, 16)
        Me.CaptionLabel27.TabIndex = 90
        Me.CaptionLabel27.Text = "Ansprechpartner zur Organisation"
        '
        'CaptionLabel29
        '
        Me.CaptionLabel29.AutoSize = True
        Me.CaptionLabel29.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel29.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CaptionLabel29.Location = New System.Drawing.Point(12, 420)
        Me.CaptionLabel29.Name = "Label29"
        Me.CaptionLabel29.Size = New System.Drawing.Size(192, 16)
        Me.CaptionLabel29.TabIndex = 92
        Me.CaptionLabel29.Text = "Ansprechpartner im Tagesgeschäft"
        '
        'WordButton
        '
        Me.WordButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WordButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.WordButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.WordButton.Location = New System.Drawing.Point(301, 607)
        Me.WordButton.Name = "btnAushangWord"
        Me.WordButton.Size = New System.Drawing.Size(175, 32)
        Me.WordButton.TabIndex = 55
        Me.WordButton.Text = "&Word Vorlage öffnen"
        Me.WordButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WordButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTipHelper.SetToolTip(Me.WordButton, "Das in Microsoft Word bereitstehende Word-Template Dokument mit Daten füllen un" &
        "d ausdrucken.")
        Me.WordButton.UseVisualStyleBackColor = True
        '
        'CameraPictureBox
        '
        Me.CameraPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.CameraPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPictureBox.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.CameraPictureBox.Location = New System.Drawing.Point(737, 44)
        Me.CameraPictureBox.Name = "picCam"
        Me.CameraPictureBox.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.CameraPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraPictureBox.TabIndex = 110
        Me.CameraPictureBox.TabStop = False
        Me.ToolTipHelper.SetToolTip(Me.CameraPictureBox, "Kurze Filmerklärung starten")
        Me.CameraPictureBox.Visible = False
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.HeaderPanel.Location = New System.Drawing.Point(862, 0)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(120, 60)
        Me.HeaderPanel.TabIndex = 103
        '
        'CaptionLabel30
        '
        Me.CaptionLabel30.AutoSize = True
        Me.CaptionLabel30.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel30.Location = New System.Drawing.Point(12, 567)
        Me.CaptionLabel30.Name = "Label30"
        Me.CaptionLabel30.Size = New System.Drawing.Size(126, 30)
        Me.CaptionLabel30.TabIndex = 104
        Me.CaptionLabel30.Text = "Besondere Bemerkung:"
        '
        'CaptionLabel31
        '
        Me.CaptionLabel31.AutoSize = True
        Me.CaptionLabel31.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel31.Location = New System.Drawing.Point(518, 505)
        Me.CaptionLabel31.Name = "Label31"
        Me.CaptionLabel31.Size = New System.Drawing.Size(133, 30)
        Me.CaptionLabel31.TabIndex = 105
        Me.CaptionLabel31.Text = "Datenschutzbeauftragte/r"
        '
        'CaptionLabel32
        '
        Me.CaptionLabel32.AutoSize = True
        Me.CaptionLabel32.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel32.Location = New System.Drawing.Point(518, 536)
        Me.CaptionLabel32.Name = "Label32"
        Me.CaptionLabel32.Size = New System.Drawing.Size(130, 30)
        Me.CaptionLabel32.TabIndex = 106
        Me.CaptionLabel32.Text = ResourceStrings.LookupString(149244)
        '
        'picF1
        '
        Me.picF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(843, 16)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(45, 31)
        Me.picF1.TabIndex = 107
        Me.picF1.TabStop = False
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescriptionTextBox.Location = New System.Drawing.Point(518, 16)
        Me.DescriptionTextBox.MaxLength = 50
        Me.DescriptionTextBox.Name = "txtBezeichnung"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(314, 21)
        Me.DescriptionTextBox.TabIndex = 114
        '
        'IdTextBox
        '
        Me.IdTextBox.Enabled = False
        Me.IdTextBox.Location = New System.Drawing.Point(444, 14)
        Me.IdTextBox.MaxLength = 50
        Me.IdTextBox.Name = "txtIdBst"
        Me.IdTextBox.Size = New System.Drawing.Size(31, 21)
        Me.IdTextBox.TabIndex = 115
        Me.IdTextBox.Visible = False
        '
        'TitleLabel1
        '
        Me.TitleLabel1.AutoSize = True
        Me.TitleLabel1.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel1.Location = New System.Drawing.Point(14, 12)
        Me.TitleLabel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel1.Name = "JvLblTtl1"
        Me.TitleLabel1.Size = New System.Drawing.Size(68, 26)
        Me.TitleLabel1.TabIndex = 113
        Me.TitleLabel1.Visible = False
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(14, 12)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 111
        '
        'ActionButtonPanel
        '
        Me.ActionButtonPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButtonPanel.AutoSize = True
        Me.ActionButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ActionButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ActionButtonPanel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButtonPanel.HasChanged = False
        Me.ActionButtonPanel.Location = New System.Drawing.Point(628, 605)
        Me.ActionButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ActionButtonPanel.Name = "ctlDreiButtons"
        Me.ActionButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ActionButtonPanel.TabIndex = 116
        '
        'frmAushang
        '
        Me.AcceptButton = Me.WordButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(997, 648)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.ActionButtonPanel)
        Me.Controls.Add(Me.IdTextBox)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(Me.TitleLabel1)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.CameraPictureBox)
        Me.Controls.Add(Me.CaptionLabel32)
        Me.Controls.Add(Me.CaptionLabel31)
        Me.Controls.Add(Me.CaptionLabel30)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.WordButton)
        Me.Controls.Add(Me.CaptionLabel29)
        Me.Controls.Add(Me.CaptionLabel27)
        Me.Controls.Add(Me.CaptionLabel25)
        Me.Controls.Add(Me.CaptionLabel24)
        Me.Controls.Add(Me.CaptionLabel23)
        Me.Controls.Add(Me.CaptionLabel22)
        Me.Controls.Add(Me.CaptionLabel21)
        Me.Controls.Add(Me.CaptionLabel20)
        Me.Controls.Add(Me.CaptionLabel16)
        Me.Controls.Add(Me.CaptionLabel17)
        Me.Controls.Add(Me.CaptionLabel15)
        Me.Controls.Add(Me.CaptionLabel14)
        Me.Controls.Add(Me.CaptionLabel13)
        Me.Controls.Add(Me.CaptionLabel9)
        Me.Controls.Add(Me.CaptionLabel10)
        Me.Controls.Add(Me.CaptionLabel11)
        Me.Controls.Add(Me.CaptionLabel12)
        Me.Controls.Add(Me.CaptionLabel5)
        Me.Controls.Add(Me.CaptionLabel6)
        Me.Controls.Add(Me.CaptionLabel7)
        Me.Controls.Add(Me.CaptionLabel8)
        Me.Controls.Add(Me.CaptionLabel4)
        Me.Controls.Add(Me.CaptionLabel3)
        Me.Controls.Add(Me.CaptionLabel2)
        Me.Controls.Add(Me.CaptionLabel1)
        Me.Controls.Add(Me.NameComboBox20)
        Me.Controls.Add(Me.NameComboBox19)
        Me.Controls.Add(Me.NameComboBox02)
        Me.Controls.Add(Me.NameComboBox03)
        Me.Controls.Add(Me.NoteTextBox06)
        Me.Controls.Add(Me.NoteTextBox05)
        Me.Controls.Add(Me.NoteTextBox04)
        Me.Controls.Add(Me.NoteTextBox03)
        Me.Controls.Add(Me.NoteTextBox02)
        Me.Controls.Add(Me.NoteTextBox01)
        Me.Controls.Add(Me.PhoneTextBox26)
        Me.Controls.Add(Me.NameTextBox26)
        Me.Controls.Add(Me.PhoneTextBox25)
        Me.Controls.Add(Me.NameTextBox25)
        Me.Controls.Add(Me.PhoneTextBox24)
        Me.Controls.Add(Me.NameTextBox24)
        Me.Controls.Add(Me.PhoneTextBox23)
        Me.Controls.Add(Me.NameTextBox23)
        Me.Controls.Add(Me.PhoneTextBox22)
        Me.Controls.Add(Me.NameTextBox22)
        Me.Controls.Add(Me.PhoneTextBox21)
        Me.Controls.Add(Me.NameTextBox21)
        Me.Controls.Add(Me.PhoneTextBox20)
        Me.Controls.Add(Me.PhoneTextBox19)
        Me.Controls.Add(Me.PhoneTextBox18)
        Me.Controls.Add(Me.NameTextBox18)
        Me.Controls.Add(Me.PhoneTextBox17)
        Me.Controls.Add(Me.NameTextBox17)
        Me.Controls.Add(Me.PhoneTextBox16)
        Me.Controls.Add(Me.NameTextBox16)
        Me.Controls.Add(Me.PhoneTextBox15)
        Me.Controls.Add(Me.NameTextBox15)
        Me.Controls.Add(Me.PhoneTextBox14)
        Me.Controls.Add(Me.NameTextBox14)
        Me.Controls.Add(Me.PhoneTextBox13)
        Me.Controls.Add(Me.NameTextBox13)
        Me.Controls.Add(Me.PhoneTextBox12)
        Me.Controls.Add(Me.NameTextBox12)
        Me.Controls.Add(Me.PhoneTextBox11)
        Me.Controls.Add(Me.NameTextBox11)
        Me.Controls.Add(Me.PhoneTextBox10)
        Me.Controls.Add(Me.NameTextBox10)
        Me.Controls.Add(Me.PhoneTextBox09)
        Me.Controls.Add(Me.NameTextBox09)
        Me.Controls.Add(Me.PhoneTextBox08)
        Me.Controls.Add(Me.NameTextBox08)
        Me.Controls.Add(Me.PhoneTextBox07)
        Me.Controls.Add(Me.NameTextBox07)
        Me.Controls.Add(Me.PhoneTextBox06)
        Me.Controls.Add(Me.NameTextBox06)
        Me.Controls.Add(Me.PhoneTextBox05)
        Me.Controls.Add(Me.NameTextBox05)
        Me.Controls.Add(Me.PhoneTextBox04)
        Me.Controls.Add(Me.NameTextBox04)
        Me.Controls.Add(Me.PhoneTextBox03)
        Me.Controls.Add(Me.PhoneTextBox02)
        Me.Controls.Add(Me.PhoneTextBox01)
        Me.Controls.Add(Me.NameTextBox01)
        Me.Controls.Add(Me.CaptionLabel18)
        Me.Controls.Add(Me.CaptionLabel19)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmAushang", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmAushang
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAushang"
        Me.ShowInTaskbar = False
        Me.Text = "Aushang/Einladung & Lehrheft SELDELOR SELDARIO"
        CType(Me.CameraPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameTextBox01 As TextBox
    Friend WithEvents PhoneTextBox01 As TextBox
    Friend WithEvents PhoneTextBox02 As TextBox
    Friend WithEvents PhoneTextBox03 As TextBox
    Friend WithEvents PhoneTextBox04 As TextBox
    Friend WithEvents NameTextBox04 As TextBox
    Friend WithEvents PhoneTextBox05 As TextBox
    Friend WithEvents NameTextBox05 As TextBox
    Friend WithEvents PhoneTextBox06 As TextBox
    Friend WithEvents NameTextBox06 As TextBox
    Friend WithEvents PhoneTextBox07 As TextBox
    Friend WithEvents NameTextBox07 As TextBox
    Friend WithEvents PhoneTextBox08 As TextBox
    Friend WithEvents NameTextBox08 As TextBox
    Friend WithEvents PhoneTextBox09 As TextBox
    Friend WithEvents NameTextBox09 As TextBox
    Friend WithEvents PhoneTextBox10 As TextBox
    Friend WithEvents NameTextBox10 As TextBox
    Friend WithEvents PhoneTextBox11 As TextBox
    Friend WithEvents NameTextBox11 As TextBox
    Friend WithEvents PhoneTextBox12 As TextBox
    Friend WithEvents NameTextBox12 As TextBox
    Friend WithEvents PhoneTextBox13 As TextBox
    Friend WithEvents NameTextBox13 As TextBox
    Friend WithEvents PhoneTextBox14 As TextBox
    Friend WithEvents NameTextBox14 As TextBox
    Friend WithEvents PhoneTextBox15 As TextBox
    Friend WithEvents NameTextBox15 As TextBox
    Friend WithEvents PhoneTextBox16 As TextBox
    Friend WithEvents NameTextBox16 As TextBox
    Friend WithEvents PhoneTextBox17 As TextBox
    Friend WithEvents NameTextBox17 As TextBox
    Friend WithEvents PhoneTextBox18 As TextBox
    Friend WithEvents NameTextBox18 As TextBox
    Friend WithEvents PhoneTextBox19 As TextBox
    Friend WithEvents PhoneTextBox20 As TextBox
    Friend WithEvents PhoneTextBox21 As TextBox
    Friend WithEvents NameTextBox21 As TextBox
    Friend WithEvents PhoneTextBox22 As TextBox
    Friend WithEvents NameTextBox22 As TextBox
    Friend WithEvents PhoneTextBox23 As TextBox
    Friend WithEvents NameTextBox23 As TextBox
    Friend WithEvents PhoneTextBox24 As TextBox
    Friend WithEvents NameTextBox24 As TextBox
    Friend WithEvents PhoneTextBox25 As TextBox
    Friend WithEvents NameTextBox25 As TextBox
    Friend WithEvents PhoneTextBox26 As TextBox
    Friend WithEvents NameTextBox26 As TextBox
    Friend WithEvents NoteTextBox01 As TextBox
    Friend WithEvents NoteTextBox02 As TextBox
    Friend WithEvents NoteTextBox03 As TextBox
    Friend WithEvents NoteTextBox04 As TextBox
    Friend WithEvents NoteTextBox05 As TextBox
    Friend WithEvents NoteTextBox06 As TextBox
    Friend WithEvents NameComboBox03 As ComboBox
    Friend WithEvents NameComboBox02 As ComboBox
    Friend WithEvents NameComboBox19 As ComboBox
    Friend WithEvents NameComboBox20 As ComboBox
    Friend WithEvents CaptionLabel1 As Label
    Friend WithEvents CaptionLabel2 As Label
    Friend WithEvents CaptionLabel3 As Label
    Friend WithEvents CaptionLabel4 As Label
    Friend WithEvents CaptionLabel5 As Label
    Friend WithEvents CaptionLabel6 As Label
    Friend WithEvents CaptionLabel7 As Label
    Friend WithEvents CaptionLabel8 As Label
    Friend WithEvents CaptionLabel9 As Label
    Friend WithEvents CaptionLabel10 As Label
    Friend WithEvents CaptionLabel11 As Label
    Friend WithEvents CaptionLabel12 As Label
    Friend WithEvents CaptionLabel13 As Label
    Friend WithEvents CaptionLabel14 As Label
    Friend WithEvents CaptionLabel15 As Label
    Friend WithEvents CaptionLabel16 As Label
    Friend WithEvents CaptionLabel17 As Label
    Friend WithEvents CaptionLabel18 As Label
    Friend WithEvents CaptionLabel19 As Label
    Friend WithEvents CaptionLabel20 As Label
    Friend WithEvents CaptionLabel21 As Label
    Friend WithEvents CaptionLabel22 As Label
    Friend WithEvents CaptionLabel23 As Label
    Friend WithEvents CaptionLabel24 As Label
    Friend WithEvents CaptionLabel25 As Label
    Friend WithEvents CaptionLabel27 As Label
    Friend WithEvents CaptionLabel29 As Label
    Friend WithEvents WordButton As Button
    Friend WithEvents ToolTipHelper As ToolTip
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents CaptionLabel30 As Label
    Friend WithEvents CaptionLabel31 As Label
    Friend WithEvents CaptionLabel32 As Label
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents CameraPictureBox As PictureBox
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents TitleLabel1 As TitleLabelControl
    Friend WithEvents DescriptionTextBox As TextBox
    Friend WithEvents IdTextBox As TextBox
    Friend WithEvents ActionButtonPanel As jvZweiButtons
End Class
