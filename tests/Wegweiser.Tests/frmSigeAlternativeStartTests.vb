Imports Wegweiser

''' <summary>
''' The alternative plan's start as the overview opens it: its delete notice comes first. No company
''' database is here, so loading ends at that host afterwards.
''' </summary>
Public Class frmSigeAlternativeStartTests
    Inherits GermanStartTests

    ''' <summary>Notes the notice of each delete dialog and closes every modal window.</summary>
    Private NotInheritable Class NoticeReader
        Inherits ModalTimer
        Public ReadOnly Notices As New List(Of String)
        Protected Overrides Sub Tick()
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not frm.Modal Then Continue For
                If TypeOf frm Is frmSigeClsMassLoesch Then Notices.Add(DirectCast(frm, frmSigeClsMassLoesch).NoticeLabel.Text)
                frm.Close()
            Next
        End Sub
    End Class

    <Fact>
    Public Sub The_start_notice_is_the_alternative_plans_own()
        Dim classic As String
        Using dlg As New frmSigeClsMassLoesch
            classic = dlg.NoticeLabel.Text
        End Using
        Using reader As New NoticeReader, frm As New frmSigeAlternativeStart With {.ObjID = 5, .ObjAction = 2}
            Try
                ShowAndSettle(frm)
            Catch ex As NullReferenceException
            End Try
            Assert.NotEmpty(reader.Notices)
            Assert.Contains("alternativen Bauplan", reader.Notices(0))
            Assert.NotEqual(classic, reader.Notices(0))
        End Using
    End Sub

End Class
