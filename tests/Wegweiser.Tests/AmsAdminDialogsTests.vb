''' <summary>
''' The AMS, help and admin dialogs: each opens as the
''' program opens it and shows its controls; then the rules they rest on.
''' </summary>
Public Class AmsAdminDialogsTests

    <Fact>
    Public Sub GbAuswahl_opens_and_a_lasting_choice_is_stored_with_OK()
        Using frm = Shown(New Wegweiser.frmGbAuswahl)
            Assert.True(frm.Visible)
            Assert.True(frm.btnSeldario.Visible And frm.btnDienst.Visible And frm.chkDontShowGbSelect.Visible)
            frm.chkDontShowGbSelect.Checked = True
            frm.btnDienst.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(2, CInt(Wegweiser.My.Settings.showGbAuswahl))
        End Using
    End Sub

    <Fact>
    Public Sub PWWieder_opens_and_its_bar_confirms_with_OK()
        Using frm = Shown(New Wegweiser.frmPWWieder)
            Assert.True(frm.txtPW.Visible And frm.ctlDreiButtons.Visible)
            frm.Schliessen()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub ShowNews_at_start_offers_to_switch_the_news_off()
        Wegweiser.My.Settings.showNews = "1"
        Using frm = Shown(New Wegweiser.frmShowNews)
            Assert.True(frm.rtbNews.Visible And frm.chkNichtMehr.Visible)
            Assert.NotEqual("", frm.rtbNews.Text)
            frm.chkNichtMehr.Checked = True
            frm.btn1.PerformClick()
        End Using
        Assert.Equal("0", Wegweiser.My.Settings.showNews)
    End Sub

    <Fact>
    Public Sub ShowNews_from_the_menu_leaves_the_setting_alone()
        Wegweiser.My.Settings.showNews = "1"
        Using frm As New Wegweiser.frmShowNews
            frm.bAutostarted = False
            Shown(frm)
            Assert.False(frm.chkNichtMehr.Visible)
            frm.chkNichtMehr.Checked = True
            frm.btn1.PerformClick()
        End Using
        Assert.Equal("1", Wegweiser.My.Settings.showNews)
    End Sub

    <Fact>
    Public Sub WwEinstellungen_for_the_sql_start_only_offers_that_and_stores_it()
        Wegweiser.My.Settings.gUsrSqlStart = False
        Using frm As New Wegweiser.frmWwEinstellungen
            frm.bOnlygUsrSqlStart = True
            Shown(frm)
            Assert.False(frm.MainTabs.TabPages.Contains(frm.ReportTab))
            frm.chkSqlStart.Checked = True
            frm.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.True(Wegweiser.My.Settings.gUsrSqlStart)
    End Sub

End Class
