Imports System.Reflection
Imports Wegweiser

''' <summary>
''' A window's F1 picture (frmInternetlinks, frmQualiWiedervorlage) goes through ModGlobal.ShowF1Info:
''' the notice frmF1Hinweis comes before the help unless its "don't show again" box was ticked.
''' </summary>
Public Class ShowF1InfoTests
    Inherits GermanStartTests

    ''' <summary>Clicks the window's F1 picture and returns the modal windows that came up.</summary>
    Private Shared Function ClickF1(frm As frmInternetlinks) As List(Of String)
        Using closer As New ModalCloser
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.picF1, {EventArgs.Empty})
            Settle()
            Return closer.Seen
        End Using
    End Function

    <Fact>
    Public Sub F1_picture_shows_the_notice_unless_it_was_switched_off()
        Dim frm As frmInternetlinks
        Using closer As New ModalCloser
            frm = Shown(New frmInternetlinks)
        End Using
        Using frm
            Try
                Wegweiser.My.Settings.gDontShowF1Hint = False
                Assert.Contains(ClickF1(frm), Function(s) s.StartsWith("frmF1Hinweis"))
                Wegweiser.My.Settings.gDontShowF1Hint = True
                Assert.DoesNotContain(ClickF1(frm), Function(s) s.StartsWith("frmF1Hinweis"))
            Finally
                Wegweiser.My.Settings.gDontShowF1Hint = False
            End Try
        End Using
    End Sub

End Class
