' Manages the option tabs of the expert wizard form. Each tab page holds GuiOptionPanel controls,
' which hold GroupBoxes of radio buttons and check boxes, and button handlers set these controls
' in bulk, one tab at a time. While a bulk setter runs, _enableNext and _changeTracking are raised
' so that OnRadioButtonClicked skips its per-click check; that check can refuse to let a radio in
' an unsupported panel be unchecked. The counting functions walk the same three-level control tree
' to report whether every matching radio is checked. Two more handlers toggle saved settings, but
' only while UpdateButtonTags has marked their buttons active through their Tag.
Option Explicit On
Option Strict On
Partial Public Class frmUsrGuiExpert
    Inherits frmParGrand

    ''' <summary>
    ''' Per-click guard for radios. The sender must be a RadioButton that sits directly in a
    ''' GroupBox, and that GroupBox must sit directly in a GuiOptionPanel; otherwise a cast throws.
    ''' The whole body is skipped while _enableNext is True, which is the case during the bulk
    ''' setters below.
    ''' </summary>
    Private Sub OnRadioButtonClicked(ByVal e As Object, ByVal g As System.EventArgs)
        If Not _enableNext Then
            Dim rb As RadioButton = CType(e, RadioButton)
            Dim grp As GroupBox = CType(rb.Parent, GroupBox)
            Dim pnl As GuiOptionPanel = CType(grp.Parent, GuiOptionPanel)
            Dim tab As TabPage = WizardTabs.SelectedTab
            ' _enablePrevious is a one-shot flag. When the check below rejects a change, it clears
            ' the flag and re-checks the radio. The next call through this handler then takes the
            ' Else branch, which only restores the flag and does not run the check again.
            If _enablePrevious Then
                ' Tabs whose caption contains this resource string are exempt from the check
                ' entirely.
                If tab.Text.Contains(ResourceStrings.LookupString(522741)) Then Exit Sub
                ' Acts only when the radio has just become unchecked and its panel's Tag is one of
                ' the values IsTagSupported rejects. A Tag of Nothing converts to 0, which counts
                ' as supported.
                If Not IsTagSupported(CInt(pnl.Tag)) AndAlso _
                        rb.Checked = False Then
                    ' If every marked radio in the supported panels of the current tab is checked,
                    ' the uncheck is undone and a message is shown. That includes a tab with no
                    ' such radios at all, because the count is then 0 of 0.
                    If AreSelectedTabFilteredChecked() Then
                        MsgBox(ResourceStrings.LookupString(523288))
                        _enablePrevious = False
                        rb.Checked = True
                        Exit Sub
                    Else
                        ' A permitted change is flagged on ButtonPanel so the change can be
                        ' detected later.
                        ButtonPanel.HasChanged = True
                    End If
                End If
            Else
                _enablePrevious = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets every tab to the True state through SetTabRadioStates, from index 0 to TabCount - 1.
    ''' Unlike the per-tab handlers further down, it does not raise _enableNext around the calls.
    ''' </summary>
    Private Sub ResetAllTabs(ByVal e As System.Object, ByVal g As System.EventArgs)
        For i As Integer = 0 To WizardTabs.TabCount - 1
            SetTabRadioStates(i, True)
        Next
    End Sub
    ''' <summary>
    ''' Sets the radios of tab index e. Radios whose name contains the first resource string get g,
    ''' and those whose name contains the second get Not g. A radio whose name contains both gets
    ''' Not g, because that assignment runs last. Only controls exactly three levels deep (TabPage,
    ''' GuiOptionPanel, GroupBox) are visited. An index outside TabPages throws
    ''' ArgumentOutOfRangeException, which is caught and passed to jvErr.
    ''' </summary>
    Private Sub SetTabRadioStates(ByVal e As Integer, ByVal g As Boolean)
        With WizardTabs
            Try
                For Each cTop As Control In .TabPages(e).Controls
                    If TypeOf cTop Is GuiOptionPanel Then
                        For Each cBack As Control In cTop.Controls
                            If TypeOf cBack Is GroupBox Then
                                For Each c As Control In cBack.Controls
                                    If TypeOf c Is RadioButton Then
                                        If c.Name.ToString.Contains(ResourceStrings.LookupString(522506)) Then
                                            CType(c, RadioButton).Checked = g
                                        End If
                                        If c.Name.ToString.Contains(ResourceStrings.LookupString(523872)) Then
                                            CType(c, RadioButton).Checked = Not g
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Sets Checked to g on every enabled CheckBox of tab index e, using the same three-level walk
    ''' as SetTabRadioStates. Disabled boxes keep their state. Errors are reported through jvErr and
    ''' are not rethrown.
    ''' </summary>
    Private Sub SetTabCheckBoxStates(ByVal e As Integer, ByVal g As Boolean)
        With WizardTabs
            Try
                For Each cTop As Control In .TabPages(e).Controls
                    If TypeOf cTop Is GuiOptionPanel Then
                        For Each cBack As Control In cTop.Controls
                            If TypeOf cBack Is GroupBox Then
                                For Each c As Control In cBack.Controls
                                    If TypeOf c Is CheckBox Then
                                        If CType(c, CheckBox).Enabled Then CType(c, CheckBox).Checked = g
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Counts, across all tabs, the radios whose name contains the marker string (r) and how many
    ''' of them are checked (ct). It returns True only when the two counts match, so zero marked
    ''' radios gives True. If an exception is caught, le is never set and the result is False.
    ''' </summary>
    Private Function AreAllTabRadiosChecked() As Boolean
        Dim le As Boolean = False
        With WizardTabs
            Dim r As Integer
            Dim ct As Integer
            Try
                For Each cTabS As TabPage In .TabPages
                    For Each cTop As Control In cTabS.Controls
                        If TypeOf cTop Is GuiOptionPanel Then
                            For Each cBack As Control In cTop.Controls
                                If TypeOf cBack Is GroupBox Then
                                    For Each c As Control In cBack.Controls
                                        If TypeOf c Is RadioButton Then
                                            If c.Name.ToString.Contains(ResourceStrings.LookupString(523872)) Then
                                                r += 1
                                                Dim crb As RadioButton = CType(c, RadioButton)
                                                If crb.Checked Then
                                                    ct += 1
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                Next
                ' For example, 5 marked radios with 4 checked gives r = 5 and ct = 4, so the
                ' result is False.
                If r = ct Then le = True
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        End With
        Return le
    End Function
    ''' <summary>
    ''' Same count as AreAllTabRadiosChecked, but only radios inside panels whose Tag passes
    ''' IsTagSupported are counted. A Tag that cannot be converted to Integer throws
    ''' InvalidCastException inside the Try, and the function returns False.
    ''' </summary>
    Private Function AreAllEnabledTabRadiosChecked() As Boolean
        Dim le As Boolean = False
        With WizardTabs
            Dim r As Integer
            Dim ct As Integer
            Try
                For Each cTabS As TabPage In .TabPages
                    For Each cTop As Control In cTabS.Controls
                        If TypeOf cTop Is GuiOptionPanel Then
                            For Each cBack As Control In cTop.Controls
                                If TypeOf cBack Is GroupBox Then
                                    For Each c As Control In cBack.Controls
                                        If TypeOf c Is RadioButton Then
                                            If IsTagSupported(CInt(CType(cTop, GuiOptionPanel).Tag)) Then
                                                If c.Name.ToString.Contains(ResourceStrings.LookupString(523872)) Then
                                                    r += 1
                                                    Dim crb As RadioButton = CType(c, RadioButton)
                                                    If crb.Checked Then
                                                        ct += 1
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                Next
                If r = ct Then le = True
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        End With
        Return le
    End Function
    ''' <summary>
    ''' Same filtered count as AreAllEnabledTabRadiosChecked, limited to the selected tab.
    ''' OnRadioButtonClicked uses it to decide whether to refuse an uncheck. If no tab is selected,
    ''' the exception is reported and the result is False.
    ''' </summary>
    Private Function AreSelectedTabFilteredChecked() As Boolean
        Dim le As Boolean = False
        With WizardTabs
            Dim r As Integer
            Dim ct As Integer
            Try
                For Each cTop As Control In .SelectedTab.Controls
                    If TypeOf cTop Is GuiOptionPanel Then
                        For Each cBack As Control In cTop.Controls
                            If TypeOf cBack Is GroupBox Then
                                For Each c As Control In cBack.Controls
                                    If TypeOf c Is RadioButton Then
                                        If IsTagSupported(CInt(CType(cTop, GuiOptionPanel).Tag)) Then
                                            If c.Name.ToString.Contains(ResourceStrings.LookupString(523872)) Then
                                                r += 1
                                                Dim crb As RadioButton = CType(c, RadioButton)
                                                If crb.Checked Then
                                                    ct += 1
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
                If r = ct Then le = True
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        End With
        Return le
    End Function
    ''' <summary>
    ''' Unfiltered count over the selected tab only. Every marked radio there must be checked for
    ''' the result to be True.
    ''' </summary>
    Private Function AreSelectedTabRadiosChecked() As Boolean
        Dim le As Boolean = False
        With WizardTabs
            Dim r As Integer
            Dim ct As Integer
            Try
                For Each cTop As Control In .SelectedTab.Controls
                    If TypeOf cTop Is GuiOptionPanel Then
                        For Each cBack As Control In cTop.Controls
                            If TypeOf cBack Is GroupBox Then
                                For Each c As Control In cBack.Controls
                                    If TypeOf c Is RadioButton Then
                                        If c.Name.ToString.Contains(ResourceStrings.LookupString(523872)) Then
                                            r += 1
                                            Dim crb As RadioButton = CType(c, RadioButton)
                                            If crb.Checked Then
                                                ct += 1
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
                If r = ct Then le = True
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        End With
        Return le
    End Function
    ''' <summary>
    ''' Returns False for the tag values listed below and True for any other value. For example, 18
    ''' gives False, while 19, 0 and negative values give True.
    ''' </summary>
    Private Function IsTagSupported(ByVal e As Integer) As Boolean
        Dim le As Boolean = True
        Try
            If e = 7 Or e = 8 Or e = 9 Or _
                    e = 18 Or e = 21 Or _
                    e = 28 Or _
                    e = 29 Or e = 30 Or e = 31 Or e = 32 Or e = 33 Or _
                    e = 34 Or e = 35 Or e = 36 Or e = 37 Then
                le = False
            End If
        Catch ex As Exception
        End Try
        Return le
    End Function
    ''' <summary>
    ''' Each handler from here on wraps one bulk setter in the _enableNext and _changeTracking
    ''' flags. This one sets tab 0 to the True state when FourthNextButton is clicked. The setters
    ''' catch their own exceptions, so the two reset lines always run and the flags never stay True.
    ''' </summary>
    Private Sub OnTab0OptionOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles FourthNextButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(0, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    ''' <summary>
    ''' Sets tab 0 to the False state when FourthBackButton is clicked, which swaps which of the two
    ''' marked radio names is checked.
    ''' </summary>
    Private Sub OnTab0OptionOffClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles FourthBackButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(0, False)
        _enableNext = False
        _changeTracking = False
    End Sub
    ''' <summary>
    ''' Checks all enabled check boxes on tab 0 when PreviewButton is clicked. No handler here
    ''' clears check boxes.
    ''' </summary>
    Private Sub OnTab0CheckBoxOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles PreviewButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabCheckBoxStates(0, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    ''' <summary>
    ''' Handlers for tab 1 follow the same pattern, driven by ThirdBackButton, ThirdNextButton and
    ''' HelpButton.
    ''' </summary>
    Private Sub OnTab1OptionOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles ThirdBackButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(1, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnTab1OptionOffClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles ThirdNextButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(1, False)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnTab1CheckBoxOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles HelpButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabCheckBoxStates(1, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    ''' <summary>
    ''' Handlers for tab 2 follow the same pattern, driven by SecondBackButton, SecondNextButton and
    ''' CancelButton.
    ''' </summary>
    Private Sub OnTab2OptionOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles SecondBackButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(2, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnTab2OptionOffClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles SecondNextButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(2, False)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnTab2CheckBoxOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles CancelButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabCheckBoxStates(2, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    ''' <summary>
    ''' Handlers for tab 3 follow the same pattern, driven by FirstBackButton, FirstNextButton and
    ''' ApplyButton.
    ''' </summary>
    Private Sub OnTab3OptionOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles FirstBackButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(3, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnTab3OptionOffClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles FirstNextButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(3, False)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnTab3CheckBoxOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles ApplyButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabCheckBoxStates(3, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    ''' <summary>
    ''' Handlers for tab 4 follow the same pattern, driven by CloseButton, OpenButton and
    ''' ExitButton.
    ''' </summary>
    Private Sub OnTab4OptionOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles CloseButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(4, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnTab4OptionOffClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles OpenButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabRadioStates(4, False)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnTab4CheckBoxOnClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles ExitButton.Click
        _enableNext = True
        _changeTracking = True
        SetTabCheckBoxStates(4, True)
        _enableNext = False
        _changeTracking = False
    End Sub
    Private Sub OnPlaceholderClick(ByVal e As System.Object, ByVal g As System.EventArgs) Handles picF1.Click
    End Sub
    ''' <summary>
    ''' Toggles the showSiGeAl setting after a Yes/No confirmation. It acts only when
    ''' UpdateButtonTags has given the button the active tag, so clicks on other tabs do nothing.
    ''' </summary>
    Private Sub ConfirmSiGeAlChange(ByVal e As System.Object, ByVal g As System.EventArgs) Handles SgpAlVisButton.Click
        If SgpAlVisButton.Tag.ToString() <> ResourceStrings.LookupString(487627) Then Exit Sub
        Dim id As Boolean = My.Settings.showSiGeAl
        ' Turning the setting off saves it, removes the matching page from frmMain's
        ' SafetyTabControl by key and hides the related menu item. The save runs only after the
        ' modal information box is closed.
        If id Then
            Dim r As MsgBoxResult = MsgBox(ResourceStrings.LookupString(523375), MsgBoxStyle.YesNo, ResourceStrings.LookupString(485912))
            If r = MsgBoxResult.Yes Then
                My.Settings.showSiGeAl = False
                MsgBox(ResourceStrings.LookupString(523340), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                My.Settings.Save()
                DatabaseUpdater.RemoveTab(My.Forms.frmMain.SafetyTabControl.TabPages(ResourceStrings.LookupString(276923)))
                My.Forms.frmMain.mnuSigeAlternativ.Visible = False
            End If
        Else
            ' Turning the setting on only stores and saves it; the tab and the menu item are left
            ' as they are here.
            Dim r As MsgBoxResult = MsgBox(ResourceStrings.LookupString(523686), MsgBoxStyle.YesNo, ResourceStrings.LookupString(485912))
            If r = MsgBoxResult.Yes Then
                My.Settings.showSiGeAl = True
                MsgBox(ResourceStrings.LookupString(523741), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                My.Settings.Save()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same confirm-and-toggle flow as ConfirmSiGeAlChange, applied to showSiGeCl, its own tab key
    ''' and the mnuSigeClassic menu item.
    ''' </summary>
    Private Sub ConfirmSiGeClChange(ByVal e As System.Object, ByVal g As System.EventArgs) Handles SgpClVisButton.Click
        If SgpClVisButton.Tag.ToString() <> ResourceStrings.LookupString(487627) Then Exit Sub
        If My.Settings.showSiGeCl Then
            Dim r As MsgBoxResult = MsgBox(ResourceStrings.LookupString(523545), MsgBoxStyle.YesNo, ResourceStrings.LookupString(523642))
            If r = MsgBoxResult.Yes Then
                My.Settings.showSiGeCl = False
                MsgBox(ResourceStrings.LookupString(523340), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                My.Settings.Save()
                DatabaseUpdater.RemoveTab(My.Forms.frmMain.SafetyTabControl.TabPages(ResourceStrings.LookupString(276093)))
                My.Forms.frmMain.mnuSigeClassic.Visible = False
            End If
        Else
            Dim r As MsgBoxResult = MsgBox(ResourceStrings.LookupString(523630), MsgBoxStyle.YesNo, ResourceStrings.LookupString(523642))
            If r = MsgBoxResult.Yes Then
                My.Settings.showSiGeCl = True
                MsgBox(ResourceStrings.LookupString(523741), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                My.Settings.Save()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marks both setting buttons active only when the newly selected tab's TabIndex is 3, and
    ''' inactive otherwise. TabIndex is the page's tab-order property, not its position in TabPages,
    ''' so the two agree only when the tab order follows the page order.
    ''' </summary>
    Private Sub UpdateButtonTags(ByVal e As Object, ByVal g As System.EventArgs) Handles WizardTabs.SelectedIndexChanged
        If WizardTabs.SelectedTab.TabIndex = 3 Then
            SgpAlVisButton.Tag = ResourceStrings.LookupString(487627)
            SgpClVisButton.Tag = ResourceStrings.LookupString(487627)
        Else
            SgpAlVisButton.Tag = ResourceStrings.LookupString(423327)
            SgpClVisButton.Tag = ResourceStrings.LookupString(423327)
        End If
    End Sub
End Class
