' The members of AmsControl that AmsConstructionForm uses and the control's designer lacks: the
' item's title as a check box (AmsConstructionForm.ControlGroups sets its caption and tooltip) and two links with their
' icons (cleared and disabled per item there). They sit over the title label and between the buttons and
' the document check box.
Partial Class AmsControl

    Friend WithEvents TitleCheckBox As New CheckBox With {.Location = New Point(2, 4), .Size = New Size(404, 31), .AutoEllipsis = True, .Name = "chbxTitel"}
    Friend WithEvents PrimaryIcon As New PictureBox With {.Location = New Point(752, 12), .Size = New Size(16, 16), .SizeMode = PictureBoxSizeMode.StretchImage, .Name = "picLink1"}
    Friend WithEvents PrimaryLink As New LinkLabel With {.Location = New Point(770, 12), .Size = New Size(90, 18), .AutoEllipsis = True, .Name = "lnkLink1"}
    Friend WithEvents SecondaryIcon As New PictureBox With {.Location = New Point(864, 12), .Size = New Size(16, 16), .SizeMode = PictureBoxSizeMode.StretchImage, .Name = "picLink2"}
    Friend WithEvents SecondaryLink As New LinkLabel With {.Location = New Point(882, 12), .Size = New Size(90, 18), .AutoEllipsis = True, .Name = "lnkLink2"}

    Protected Overrides Sub OnLoad(e As EventArgs)
        Me.Controls.AddRange(New Control() {TitleCheckBox, PrimaryIcon, PrimaryLink, SecondaryIcon, SecondaryLink})
        TitleCheckBox.BringToFront()
        MyBase.OnLoad(e)
    End Sub

End Class
