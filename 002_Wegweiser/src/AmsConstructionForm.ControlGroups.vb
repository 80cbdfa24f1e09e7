' Builds the eleven sections of the AMS construction form at runtime. It first records each
' section's control count in _stepCounts. Then, for StepPanel1 to StepPanel11 in turn, it adds a
' fresh header at a scaled position and creates that section's step controls in the shared
' AmsControls list. It fills their checkbox captions and tooltips from numeric resource ids, adds
' LiMusterDocs entries paired with _clientCodeMap keys, and blanks or labels each control's
' primary and secondary links. Each section then passes its A, B and grid controls to
' ArrangeStepControls and takes the next two tab indices from _pendingCount. The method ends by
' writing every control's list index into its Tag.
Partial Public Class AmsConstructionForm
   Inherits frmParGrand

   ''' <summary>
   ''' The hard-coded AmsControls indices in each section follow the running total of the counts
   ''' passed to CreateStepControls: 0-1, 2-9, 10-20, 21-27, 28-32, 33-41, 42-47, 48-53, 54-56,
   ''' 57-62 and 63-66. Changing one section's count shifts every later index in this method, and
   ''' the final Tag loop as well.
   ''' </summary>
   Private Sub BuildControlGroups() 'Für alle entsprechende Variablen und Überschriften einsetzen
      ' This step only ever hides the label. With a non-empty install path, the label keeps
      ' whatever visibility it already had.
      If DatabaseUpdater.InstallPath = "" Then
         SecondLinkLabel.Visible = False
      End If

      UpdatePathState()
      'Die einzelnen AMS -Abschnitte definieren
      _stepCounts(0) = 2
      _stepCounts(1) = 8
      _stepCounts(2) = 11
      _stepCounts(3) = 7
      _stepCounts(4) = 5
      _stepCounts(5) = 9
      _stepCounts(6) = 6
      _stepCounts(7) = 6
      _stepCounts(8) = 3
      _stepCounts(9) = 6
      _stepCounts(10) = 4
      ' Entry 11 holds the total of the other eleven counts: 2+8+11+7+5+9+6+6+3+6+4 = 67. This
      ' also matches the 0 To 66 bound of the Tag loop at the end.
      _stepCounts(11) = 67
      ' The one header variable is reused for all eleven sections. Each New gives a separate
      ' instance, and earlier instances stay referenced by _amsHeaders and by their own panel.
      Dim header As New jvAMSOben()
      ' Every header, this first one included, is placed at (15, 35) multiplied by UiScale.
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      ' Headers are appended to _amsHeaders in panel order, so the last 11 entries after this
      ' method are the headers of panels 1 to 11 in turn. Each header is added to its panel before
      ' that panel's step controls are created.
      _amsHeaders.Add(header)
      StepPanel1.Controls.Add(header)

      ' This creates the two controls that the following lines address as AmsControls(0) and
      ' AmsControls(1). The second argument is the section number, which runs from 1 to 11 across
      ' the calls.
      CreateStepControls(2, 1, StepPanel1)
      'Checkboxen besetzen
      AmsControls(0).TitleCheckBox.Text = ResourceStrings.LookupString(123283)
      HintProvider.SetToolTip(AmsControls(0).TitleCheckBox, ResourceStrings.LookupString(123283))
      ' Each LiMusterDocs entry is paired with a _clientCodeMap entry. The key is a second
      ' looked-up resource string and the value is the control's Name, so the map leads from that
      ' key to the control it belongs to.
      AmsControls(0).LiMusterDocs.Add(ResourceStrings.LookupString(123349))
      _clientCodeMap.Add(ResourceStrings.LookupString(123336), AmsControls(0).Name)
      AmsControls(1).TitleCheckBox.Text = ResourceStrings.LookupString(68057)
      HintProvider.SetToolTip(AmsControls(1).TitleCheckBox, ResourceStrings.LookupString(68057))
      AmsControls(1).LiMusterDocs.Add(ResourceStrings.LookupString(123188))
      _clientCodeMap.Add(ResourceStrings.LookupString(123166), AmsControls(1).Name)
      ' A link is blanked by emptying its text, disabling it and hiding its icon, but the link
      ' control itself is not hidden. Controls 0 and 1 lose only their primary link here, and
      ' their secondary links stay as CreateStepControls left them.
      AmsControls(0).PrimaryLink.Text = "" : AmsControls(0).PrimaryLink.Enabled = False : AmsControls(0).PrimaryIcon.Visible = False
      AmsControls(1).PrimaryLink.Text = "" : AmsControls(1).PrimaryLink.Enabled = False : AmsControls(1).PrimaryIcon.Visible = False
      ' ArrangeStepControls runs only after every caption and link of the section has been set. It
      ' takes the section's A control, B control and grid.
      ArrangeStepControls(StepControlA1, StepControlB1, StepGrid1)
      ' Each section takes two consecutive tab indices from _pendingCount: the A control gets the
      ' first and the grid the second, and the B control gets none here. If the counter started at
      ' 0, for example, section 1 would get 1 and 2 and section 2 would get 3 and 4.
      _pendingCount += 1 : StepControlA1.TabIndex = _pendingCount
      _pendingCount += 1 : StepGrid1.TabIndex = _pendingCount

      ' Section 2 repeats the same pattern on StepPanel2.
      header = New jvAMSOben()
      ' CInt rounds to the nearest integer and sends ties to the even value. A UiScale of 1.25
      ' gives (18.75, 43.75), which becomes (19, 44), while 1.5 gives (22.5, 52.5), which becomes
      ' (22, 52).
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel2.Controls.Add(header)

      ' Section 2 covers AmsControls(2) to (9), starting right after the two controls of section
      ' 1.
      CreateStepControls(8, 2, StepPanel2)
      'Checkboxen besetzen
      AmsControls(2).TitleCheckBox.Text = ResourceStrings.LookupString(67917)
      HintProvider.SetToolTip(AmsControls(2).TitleCheckBox, ResourceStrings.LookupString(67917))
      AmsControls(2).LiMusterDocs.Add(ResourceStrings.LookupString(123162))
      _clientCodeMap.Add(ResourceStrings.LookupString(123246), AmsControls(2).Name)
      AmsControls(3).TitleCheckBox.Text = ResourceStrings.LookupString(69275)
      HintProvider.SetToolTip(AmsControls(3).TitleCheckBox, ResourceStrings.LookupString(69275))
      ' Controls 3, 4, 6, 7, 8 and 9 get a caption and tooltip only. In this section, only
      ' controls 2 and 5 get LiMusterDocs and _clientCodeMap entries.
      AmsControls(4).TitleCheckBox.Text = ResourceStrings.LookupString(69330)
      HintProvider.SetToolTip(AmsControls(4).TitleCheckBox, ResourceStrings.LookupString(69330))
      AmsControls(5).TitleCheckBox.Text = ResourceStrings.LookupString(69151)
      AmsControls(5).LiMusterDocs.Add(ResourceStrings.LookupString(123242))
      _clientCodeMap.Add(ResourceStrings.LookupString(123213), AmsControls(5).Name)
      HintProvider.SetToolTip(AmsControls(5).TitleCheckBox, ResourceStrings.LookupString(69151))
      AmsControls(6).TitleCheckBox.Text = ResourceStrings.LookupString(69233)
      HintProvider.SetToolTip(AmsControls(6).TitleCheckBox, ResourceStrings.LookupString(69233))
      AmsControls(7).TitleCheckBox.Text = ResourceStrings.LookupString(69205)
      HintProvider.SetToolTip(AmsControls(7).TitleCheckBox, ResourceStrings.LookupString(69205))
      AmsControls(8).TitleCheckBox.Text = ResourceStrings.LookupString(69567)
      ' The tooltip and the caption use different resource ids here, so editing one string does
      ' not change the other.
      HintProvider.SetToolTip(AmsControls(8).TitleCheckBox, ResourceStrings.LookupString(123209))
      AmsControls(9).TitleCheckBox.Text = ResourceStrings.LookupString(69598)
      HintProvider.SetToolTip(AmsControls(9).TitleCheckBox, ResourceStrings.LookupString(69598))
      ' Control 2 loses only its primary link. Control 5 is not blanked at all, so it keeps both
      ' links as created.
      AmsControls(2).PrimaryLink.Text = "" : AmsControls(2).PrimaryLink.Enabled = False : AmsControls(2).PrimaryIcon.Visible = False

      ' The loop variable is a Short that is used directly as the list index. Both links are
      ' blanked for these six controls, which leaves 2 and 5 as the only controls in section 2
      ' with a secondary link.
      For Each gr As Short In {3, 4, 6, 7, 8, 9}
         AmsControls(gr).PrimaryLink.Text = "" : AmsControls(gr).PrimaryLink.Enabled = False : AmsControls(gr).PrimaryIcon.Visible = False
         AmsControls(gr).SecondaryLink.Text = "" : AmsControls(gr).SecondaryLink.Enabled = False : AmsControls(gr).SecondaryIcon.Visible = False
      Next gr
      ' The section's grid is StepGrid2, and it again takes the tab index right after
      ' StepControlA2.
      ArrangeStepControls(StepControlA2, StepControlB2, StepGrid2)
      _pendingCount += 1 : StepControlA2.TabIndex = _pendingCount
      _pendingCount += 1 : StepGrid2.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel3.Controls.Add(header)

      ' Section 3 covers AmsControls(10) to (20), starting at 2+8 = 10.
      CreateStepControls(11, 3, StepPanel3)
      'Checkboxen besetzen
      AmsControls(10).TitleCheckBox.Text = ResourceStrings.LookupString(69428)
      HintProvider.SetToolTip(AmsControls(10).TitleCheckBox, ResourceStrings.LookupString(69428))
      AmsControls(10).LiMusterDocs.Add(ResourceStrings.LookupString(124631))
      _clientCodeMap.Add(ResourceStrings.LookupString(124472), AmsControls(10).Name)
      AmsControls(11).TitleCheckBox.Text = ResourceStrings.LookupString(69391)
      HintProvider.SetToolTip(AmsControls(11).TitleCheckBox, ResourceStrings.LookupString(69391))
      AmsControls(11).LiMusterDocs.Add(ResourceStrings.LookupString(124452))
      _clientCodeMap.Add(ResourceStrings.LookupString(124432), AmsControls(11).Name)
      AmsControls(12).TitleCheckBox.Text = ResourceStrings.LookupString(69487)
      HintProvider.SetToolTip(AmsControls(12).TitleCheckBox, ResourceStrings.LookupString(69487))
      AmsControls(12).LiMusterDocs.Add(ResourceStrings.LookupString(124444))
      _clientCodeMap.Add(ResourceStrings.LookupString(124542), AmsControls(12).Name)
      ' Control 12 gets two LiMusterDocs entries and two map keys, and both keys point to the same
      ' Name.
      AmsControls(12).LiMusterDocs.Add(ResourceStrings.LookupString(124538))
      _clientCodeMap.Add(ResourceStrings.LookupString(124480), AmsControls(12).Name)
      AmsControls(13).TitleCheckBox.Text = ResourceStrings.LookupString(124492)
      HintProvider.SetToolTip(AmsControls(13).TitleCheckBox, ResourceStrings.LookupString(124492))
      AmsControls(13).LiMusterDocs.Add(ResourceStrings.LookupString(124827))
      _clientCodeMap.Add(ResourceStrings.LookupString(124927), AmsControls(13).Name)
      AmsControls(14).TitleCheckBox.Text = ResourceStrings.LookupString(124923)
      HintProvider.SetToolTip(AmsControls(14).TitleCheckBox, ResourceStrings.LookupString(124923))
      AmsControls(14).LiMusterDocs.Add(ResourceStrings.LookupString(124875))
      _clientCodeMap.Add(ResourceStrings.LookupString(124689), AmsControls(14).Name)
      AmsControls(15).TitleCheckBox.Text = ResourceStrings.LookupString(124701)
      HintProvider.SetToolTip(AmsControls(15).TitleCheckBox, ResourceStrings.LookupString(124701))
      AmsControls(15).LiMusterDocs.Add(ResourceStrings.LookupString(124057))
      _clientCodeMap.Add(ResourceStrings.LookupString(124117), AmsControls(15).Name)
      AmsControls(16).TitleCheckBox.Text = ResourceStrings.LookupString(124113)
      ' The tooltip id differs from the caption id for control 16.
      HintProvider.SetToolTip(AmsControls(16).TitleCheckBox, ResourceStrings.LookupString(123907))
      AmsControls(16).LiMusterDocs.Add(ResourceStrings.LookupString(124341))
      _clientCodeMap.Add(ResourceStrings.LookupString(124320), AmsControls(16).Name)
      AmsControls(17).TitleCheckBox.Text = ResourceStrings.LookupString(124332)
      ' Control 17 gets four LiMusterDocs and _clientCodeMap pairs, so four different keys all map
      ' to its Name.
      AmsControls(17).LiMusterDocs.Add(ResourceStrings.LookupString(124279))
      _clientCodeMap.Add(ResourceStrings.LookupString(124268), AmsControls(17).Name)
      HintProvider.SetToolTip(AmsControls(17).TitleCheckBox, ResourceStrings.LookupString(124332))
      AmsControls(17).LiMusterDocs.Add(ResourceStrings.LookupString(124264))
      _clientCodeMap.Add(ResourceStrings.LookupString(125617), AmsControls(17).Name)
      AmsControls(17).LiMusterDocs.Add(ResourceStrings.LookupString(125628))
      _clientCodeMap.Add(ResourceStrings.LookupString(125574), AmsControls(17).Name)
      AmsControls(17).LiMusterDocs.Add(ResourceStrings.LookupString(125569))
      _clientCodeMap.Add(ResourceStrings.LookupString(125673), AmsControls(17).Name)
      AmsControls(18).TitleCheckBox.Text = ResourceStrings.LookupString(125652)
      AmsControls(18).LiMusterDocs.Add(ResourceStrings.LookupString(125642))
      _clientCodeMap.Add(ResourceStrings.LookupString(125485), AmsControls(18).Name)
      HintProvider.SetToolTip(AmsControls(18).TitleCheckBox, ResourceStrings.LookupString(125652))
      AmsControls(19).TitleCheckBox.Text = ResourceStrings.LookupString(125480)
      AmsControls(19).LiMusterDocs.Add(ResourceStrings.LookupString(125523))
      _clientCodeMap.Add(ResourceStrings.LookupString(125887), AmsControls(19).Name)
      HintProvider.SetToolTip(AmsControls(19).TitleCheckBox, ResourceStrings.LookupString(125480))
      AmsControls(20).TitleCheckBox.Text = ResourceStrings.LookupString(125882)
      AmsControls(20).LiMusterDocs.Add(ResourceStrings.LookupString(125834))
      _clientCodeMap.Add(ResourceStrings.LookupString(125923), AmsControls(20).Name)
      HintProvider.SetToolTip(AmsControls(20).TitleCheckBox, ResourceStrings.LookupString(125882))

      ' Control 14 is left out of this list, so it is the only control in section 3 that keeps a
      ' primary link. No secondary link is blanked in this section.
      For Each gr As Short In {10, 11, 12, 13, 15, 16, 17, 18, 19, 20}
         AmsControls(gr).PrimaryLink.Text = "" : AmsControls(gr).PrimaryLink.Enabled = False : AmsControls(gr).PrimaryIcon.Visible = False
      Next gr
      ArrangeStepControls(StepControlA3, StepControlB3, StepGrid3)
      _pendingCount += 1 : StepControlA3.TabIndex = _pendingCount
      _pendingCount += 1 : StepGrid3.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel4.Controls.Add(header)

      ' Section 4 covers AmsControls(21) to (27), starting at 10+11 = 21.
      CreateStepControls(7, 4, StepPanel4)
      'Checkboxen besetzen
      AmsControls(21).TitleCheckBox.Text = ResourceStrings.LookupString(125934)
      HintProvider.SetToolTip(AmsControls(21).TitleCheckBox, ResourceStrings.LookupString(125934))
      AmsControls(21).LiMusterDocs.Add(ResourceStrings.LookupString(125815))
      _clientCodeMap.Add(ResourceStrings.LookupString(125803), AmsControls(21).Name)
      ' Control 21 gets a second pair, so two keys lead to its Name.
      AmsControls(21).LiMusterDocs.Add(ResourceStrings.LookupString(125783))
      _clientCodeMap.Add(ResourceStrings.LookupString(125774), AmsControls(21).Name)
      AmsControls(22).TitleCheckBox.Text = ResourceStrings.LookupString(125770)
      HintProvider.SetToolTip(AmsControls(22).TitleCheckBox, ResourceStrings.LookupString(125770))
      AmsControls(23).TitleCheckBox.Text = ResourceStrings.LookupString(125057)
      HintProvider.SetToolTip(AmsControls(23).TitleCheckBox, ResourceStrings.LookupString(125057))
      AmsControls(23).LiMusterDocs.Add(ResourceStrings.LookupString(125157))
      _clientCodeMap.Add(ResourceStrings.LookupString(125125), AmsControls(23).Name)
      AmsControls(24).TitleCheckBox.Text = ResourceStrings.LookupString(125121)
      HintProvider.SetToolTip(AmsControls(24).TitleCheckBox, ResourceStrings.LookupString(125121))
      AmsControls(24).LiMusterDocs.Add(ResourceStrings.LookupString(124950))
      _clientCodeMap.Add(ResourceStrings.LookupString(125047), AmsControls(24).Name)
      AmsControls(25).TitleCheckBox.Text = ResourceStrings.LookupString(127440)
      HintProvider.SetToolTip(AmsControls(25).TitleCheckBox, ResourceStrings.LookupString(127440))
      AmsControls(26).TitleCheckBox.Text = ResourceStrings.LookupString(125043)
      HintProvider.SetToolTip(AmsControls(26).TitleCheckBox, ResourceStrings.LookupString(125043))
      AmsControls(26).LiMusterDocs.Add(ResourceStrings.LookupString(125344))
      _clientCodeMap.Add(ResourceStrings.LookupString(125314), AmsControls(26).Name)
      AmsControls(27).TitleCheckBox.Text = ResourceStrings.LookupString(125326)
      HintProvider.SetToolTip(AmsControls(27).TitleCheckBox, ResourceStrings.LookupString(125326))
      AmsControls(27).LiMusterDocs.Add(ResourceStrings.LookupString(125386))
      _clientCodeMap.Add(ResourceStrings.LookupString(125219), AmsControls(27).Name)
      ' Control 21 gets a working primary link: caption 68472 and an icon made from the vtp icon
      ' resource. ToBitmap converts that icon into a bitmap for the PictureBox, and StretchImage
      ' scales it to the box size. The link is also explicitly enabled.
      AmsControls(21).PrimaryLink.Text = ResourceStrings.LookupString(68472)
      AmsControls(21).PrimaryIcon.Image = My.Resources.vtp.ToBitmap
      AmsControls(21).PrimaryIcon.SizeMode = PictureBoxSizeMode.StretchImage
      AmsControls(21).PrimaryLink.Enabled = True

      ' Controls 22 to 27 are all blanked here, so 21 is the only control in section 4 with a
      ' primary link.
      For Each gr As Short In {22, 23, 24, 25, 26, 27}
         AmsControls(gr).PrimaryLink.Text = "" : AmsControls(gr).PrimaryLink.Enabled = False : AmsControls(gr).PrimaryIcon.Visible = False
      Next gr

      ' Only 22 and 25 lose their secondary link in section 4. Controls 21, 23, 24, 26 and 27 keep
      ' theirs.
      For Each gr As Short In {22, 25}
         AmsControls(gr).SecondaryLink.Text = "" : AmsControls(gr).SecondaryLink.Enabled = False : AmsControls(gr).SecondaryIcon.Visible = False
      Next gr
      ArrangeStepControls(StepControlA4, StepControlB4, StepGrid4)
      _pendingCount += 1 : StepControlA4.TabIndex = _pendingCount
      _pendingCount += 1 : StepGrid4.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel5.Controls.Add(header)

      ' Section 5 covers AmsControls(28) to (32), starting at 21+7 = 28.
      CreateStepControls(5, 5, StepPanel5)
      'Checkboxen besetzen
      AmsControls(28).TitleCheckBox.Text = ResourceStrings.LookupString(125231)
      HintProvider.SetToolTip(AmsControls(28).TitleCheckBox, ResourceStrings.LookupString(125231))
      AmsControls(29).TitleCheckBox.Text = ResourceStrings.LookupString(128810)
      HintProvider.SetToolTip(AmsControls(29).TitleCheckBox, ResourceStrings.LookupString(128810))
      ' Control 29 gets eight LiMusterDocs and _clientCodeMap pairs in a row, and every key maps
      ' to its Name.
      AmsControls(29).LiMusterDocs.Add(ResourceStrings.LookupString(126624))
      _clientCodeMap.Add(ResourceStrings.LookupString(126621), AmsControls(29).Name)
      AmsControls(29).LiMusterDocs.Add(ResourceStrings.LookupString(126617))
      _clientCodeMap.Add(ResourceStrings.LookupString(126714), AmsControls(29).Name)
      AmsControls(29).LiMusterDocs.Add(ResourceStrings.LookupString(126694))
      _clientCodeMap.Add(ResourceStrings.LookupString(126683), AmsControls(29).Name)
      AmsControls(29).LiMusterDocs.Add(ResourceStrings.LookupString(126663))
      _clientCodeMap.Add(ResourceStrings.LookupString(126521), AmsControls(29).Name)
      AmsControls(29).LiMusterDocs.Add(ResourceStrings.LookupString(126501))
      _clientCodeMap.Add(ResourceStrings.LookupString(126469), AmsControls(29).Name)
      AmsControls(29).LiMusterDocs.Add(ResourceStrings.LookupString(126465))
      _clientCodeMap.Add(ResourceStrings.LookupString(126569), AmsControls(29).Name)
      AmsControls(29).LiMusterDocs.Add(ResourceStrings.LookupString(126549))
      _clientCodeMap.Add(ResourceStrings.LookupString(126542), AmsControls(29).Name)
      AmsControls(29).LiMusterDocs.Add(ResourceStrings.LookupString(126538))
      _clientCodeMap.Add(ResourceStrings.LookupString(126867), AmsControls(29).Name)
      AmsControls(30).TitleCheckBox.Text = ResourceStrings.LookupString(128181)
      HintProvider.SetToolTip(AmsControls(30).TitleCheckBox, ResourceStrings.LookupString(128181))
      ' Control 30 gets three pairs, and controls 31 and 32 below get four each.
      AmsControls(30).LiMusterDocs.Add(ResourceStrings.LookupString(126879))
      _clientCodeMap.Add(ResourceStrings.LookupString(126968), AmsControls(30).Name)
      AmsControls(30).LiMusterDocs.Add(ResourceStrings.LookupString(126948))
      _clientCodeMap.Add(ResourceStrings.LookupString(126774), AmsControls(30).Name)
      AmsControls(30).LiMusterDocs.Add(ResourceStrings.LookupString(126769))
      _clientCodeMap.Add(ResourceStrings.LookupString(126742), AmsControls(30).Name)
      AmsControls(31).TitleCheckBox.Text = ResourceStrings.LookupString(128215)
      HintProvider.SetToolTip(AmsControls(31).TitleCheckBox, ResourceStrings.LookupString(128215))
      AmsControls(31).LiMusterDocs.Add(ResourceStrings.LookupString(126737))
      _clientCodeMap.Add(ResourceStrings.LookupString(126833), AmsControls(31).Name)
      AmsControls(31).LiMusterDocs.Add(ResourceStrings.LookupString(126844))
      _clientCodeMap.Add(ResourceStrings.LookupString(126810), AmsControls(31).Name)
      AmsControls(31).LiMusterDocs.Add(ResourceStrings.LookupString(126789))
      _clientCodeMap.Add(ResourceStrings.LookupString(126114), AmsControls(31).Name)
      AmsControls(31).LiMusterDocs.Add(ResourceStrings.LookupString(126125))
      _clientCodeMap.Add(ResourceStrings.LookupString(126081), AmsControls(31).Name)
      AmsControls(32).TitleCheckBox.Text = ResourceStrings.LookupString(128080)
      HintProvider.SetToolTip(AmsControls(32).TitleCheckBox, ResourceStrings.LookupString(128080))
      AmsControls(32).LiMusterDocs.Add(ResourceStrings.LookupString(126092))
      _clientCodeMap.Add(ResourceStrings.LookupString(126178), AmsControls(32).Name)
      AmsControls(32).LiMusterDocs.Add(ResourceStrings.LookupString(126189))
      _clientCodeMap.Add(ResourceStrings.LookupString(126147), AmsControls(32).Name)
      AmsControls(32).LiMusterDocs.Add(ResourceStrings.LookupString(126158))
      _clientCodeMap.Add(ResourceStrings.LookupString(126012), AmsControls(32).Name)
      AmsControls(32).LiMusterDocs.Add(ResourceStrings.LookupString(125991))
      _clientCodeMap.Add(ResourceStrings.LookupString(125968), AmsControls(32).Name)
      ' Control 28 shows caption 68460 with the vto icon stretched to fit. Unlike controls 21 and
      ' 30, its PrimaryLink.Enabled is not set here, so the link keeps the enabled state it was
      ' created with.
      AmsControls(28).PrimaryLink.Text = ResourceStrings.LookupString(68460)
      AmsControls(28).PrimaryIcon.Image = My.Resources.vto.ToBitmap
      AmsControls(28).PrimaryIcon.SizeMode = PictureBoxSizeMode.StretchImage
      ' Control 28 is the only control in section 5 whose secondary link is blanked.
      AmsControls(28).SecondaryLink.Text = "" : AmsControls(28).SecondaryLink.Enabled = False : AmsControls(28).SecondaryIcon.Visible = False

      ' Control 30 is skipped because it gets a real primary link just below.
      For Each gr As Short In {29, 31, 32}
         AmsControls(gr).PrimaryLink.Text = "" : AmsControls(gr).PrimaryLink.Enabled = False : AmsControls(gr).PrimaryIcon.Visible = False
      Next gr
      ' Control 30 is set up like control 21: caption 68472, the vtp icon converted and stretched,
      ' and the link enabled.
      AmsControls(30).PrimaryLink.Text = ResourceStrings.LookupString(68472)
      AmsControls(30).PrimaryIcon.Image = My.Resources.vtp.ToBitmap
      AmsControls(30).PrimaryIcon.SizeMode = PictureBoxSizeMode.StretchImage
      AmsControls(30).PrimaryLink.Enabled = True
      ArrangeStepControls(StepControlA5, StepControlB5, StepGrid5)
      _pendingCount += 1 : StepControlA5.TabIndex = _pendingCount
      _pendingCount += 1 : StepGrid5.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel6.Controls.Add(header)

      ' Section 6 covers AmsControls(33) to (41), starting at 28+5 = 33.
      CreateStepControls(9, 6, StepPanel6)
      'Checkboxen besetzen
      AmsControls(33).TitleCheckBox.Text = ResourceStrings.LookupString(125979)
      HintProvider.SetToolTip(AmsControls(33).TitleCheckBox, ResourceStrings.LookupString(125979))
      AmsControls(33).LiMusterDocs.Add(ResourceStrings.LookupString(126388))
      _clientCodeMap.Add(ResourceStrings.LookupString(126376), AmsControls(33).Name)
      AmsControls(34).TitleCheckBox.Text = ResourceStrings.LookupString(126356)
      ' The tooltip for control 34 comes from a different id than its caption, and the same holds
      ' for controls 39 and 41 below.
      HintProvider.SetToolTip(AmsControls(34).TitleCheckBox, ResourceStrings.LookupString(126237))
      AmsControls(34).LiMusterDocs.Add(ResourceStrings.LookupString(119431))
      _clientCodeMap.Add(ResourceStrings.LookupString(119522), AmsControls(34).Name)
      AmsControls(35).TitleCheckBox.Text = ResourceStrings.LookupString(119534)
      HintProvider.SetToolTip(AmsControls(35).TitleCheckBox, ResourceStrings.LookupString(119534))
      AmsControls(36).TitleCheckBox.Text = ResourceStrings.LookupString(119317)
      HintProvider.SetToolTip(AmsControls(36).TitleCheckBox, ResourceStrings.LookupString(119317))
      AmsControls(37).TitleCheckBox.Text = ResourceStrings.LookupString(119368)
      HintProvider.SetToolTip(AmsControls(37).TitleCheckBox, ResourceStrings.LookupString(119368))
      AmsControls(37).LiMusterDocs.Add(ResourceStrings.LookupString(119710))
      _clientCodeMap.Add(ResourceStrings.LookupString(119807), AmsControls(37).Name)
      AmsControls(38).TitleCheckBox.Text = ResourceStrings.LookupString(119803)
      HintProvider.SetToolTip(AmsControls(38).TitleCheckBox, ResourceStrings.LookupString(119803))
      AmsControls(39).TitleCheckBox.Text = ResourceStrings.LookupString(118967)
      HintProvider.SetToolTip(AmsControls(39).TitleCheckBox, ResourceStrings.LookupString(119036))
      AmsControls(39).LiMusterDocs.Add(ResourceStrings.LookupString(118816))
      _clientCodeMap.Add(ResourceStrings.LookupString(118897), AmsControls(39).Name)
      AmsControls(40).TitleCheckBox.Text = ResourceStrings.LookupString(118909)
      HintProvider.SetToolTip(AmsControls(40).TitleCheckBox, ResourceStrings.LookupString(118909))
      AmsControls(41).TitleCheckBox.Text = ResourceStrings.LookupString(118851)
      HintProvider.SetToolTip(AmsControls(41).TitleCheckBox, ResourceStrings.LookupString(119172))
      AmsControls(41).LiMusterDocs.Add(ResourceStrings.LookupString(119238))
      _clientCodeMap.Add(ResourceStrings.LookupString(119088), AmsControls(41).Name)
      AmsControls(41).LiMusterDocs.Add(ResourceStrings.LookupString(119100))
      _clientCodeMap.Add(ResourceStrings.LookupString(119059), AmsControls(41).Name)
      ' Controls 33 and 34 get caption 68467 without any icon or Enabled change, so their icon and
      ' enabled state remain as created.
      AmsControls(33).PrimaryLink.Text = ResourceStrings.LookupString(68467)
      AmsControls(34).PrimaryLink.Text = ResourceStrings.LookupString(68467)

      ' The primary link is blanked for 35 to 40, and the next loop blanks the secondary link for
      ' 35, 36, 38 and 40. As a result, 37 and 39 keep only their secondary link, and 33, 34 and
      ' 41 keep both links.
      For Each gr As Short In {35, 36, 37, 38, 39, 40}
         AmsControls(gr).PrimaryLink.Text = "" : AmsControls(gr).PrimaryLink.Enabled = False : AmsControls(gr).PrimaryIcon.Visible = False
      Next gr

      For Each gr As Short In {35, 36, 38, 40}
         AmsControls(gr).SecondaryLink.Text = "" : AmsControls(gr).SecondaryLink.Enabled = False : AmsControls(gr).SecondaryIcon.Visible = False
      Next gr
      ' Control 41 gets the same caption, 68467, as controls 33 and 34.
      AmsControls(41).PrimaryLink.Text = ResourceStrings.LookupString(68467)
      ' Section 6 is paired with FifthGrid instead of a numbered StepGrid, while tab order still
      ' puts the A control first and the grid second.
      ArrangeStepControls(StepControlA6, StepControlB6, FifthGrid)
      _pendingCount += 1 : StepControlA6.TabIndex = _pendingCount
      _pendingCount += 1 : FifthGrid.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel7.Controls.Add(header)

      ' Section 7 covers AmsControls(42) to (47), starting at 33+9 = 42.
      CreateStepControls(6, 7, StepPanel7)
      'Checkboxen besetzen
      AmsControls(42).TitleCheckBox.Text = ResourceStrings.LookupString(119071)
      ' Control 42 uses a tooltip id that differs from its caption id, as controls 45 and 47 do
      ' below.
      HintProvider.SetToolTip(AmsControls(42).TitleCheckBox, ResourceStrings.LookupString(129418))
      AmsControls(42).LiMusterDocs.Add(ResourceStrings.LookupString(119131))
      _clientCodeMap.Add(ResourceStrings.LookupString(120498), AmsControls(42).Name)
      AmsControls(43).TitleCheckBox.Text = ResourceStrings.LookupString(120510)
      HintProvider.SetToolTip(AmsControls(43).TitleCheckBox, ResourceStrings.LookupString(120510))
      AmsControls(43).LiMusterDocs.Add(ResourceStrings.LookupString(120564))
      _clientCodeMap.Add(ResourceStrings.LookupString(120552), AmsControls(43).Name)
      AmsControls(44).TitleCheckBox.Text = ResourceStrings.LookupString(129392)
      HintProvider.SetToolTip(AmsControls(44).TitleCheckBox, ResourceStrings.LookupString(129392))
      AmsControls(45).TitleCheckBox.Text = ResourceStrings.LookupString(120532)
      HintProvider.SetToolTip(AmsControls(45).TitleCheckBox, ResourceStrings.LookupString(120361))
      AmsControls(45).LiMusterDocs.Add(ResourceStrings.LookupString(120431))
      _clientCodeMap.Add(ResourceStrings.LookupString(120388), AmsControls(45).Name)
      AmsControls(46).TitleCheckBox.Text = ResourceStrings.LookupString(130775)
      HintProvider.SetToolTip(AmsControls(46).TitleCheckBox, ResourceStrings.LookupString(130775))
      AmsControls(46).LiMusterDocs.Add(ResourceStrings.LookupString(120384))
      _clientCodeMap.Add(ResourceStrings.LookupString(120739), AmsControls(46).Name)
      AmsControls(47).TitleCheckBox.Text = ResourceStrings.LookupString(120751)
      HintProvider.SetToolTip(AmsControls(47).TitleCheckBox, ResourceStrings.LookupString(120705))
      AmsControls(47).LiMusterDocs.Add(ResourceStrings.LookupString(120790))
      _clientCodeMap.Add(ResourceStrings.LookupString(120770), AmsControls(47).Name)

      ' Control 46 is left out because it gets caption 68467 further down.
      For Each gr As Short In {42, 43, 44, 45, 47}
         AmsControls(gr).PrimaryLink.Text = "" : AmsControls(gr).PrimaryLink.Enabled = False : AmsControls(gr).PrimaryIcon.Visible = False
      Next gr

      For Each gr As Short In {22, 25}
         AmsControls(gr).SecondaryLink.Text = "" : AmsControls(gr).SecondaryLink.Enabled = False : AmsControls(gr).SecondaryIcon.Visible = False
      Next gr
      ' Control 44 is the only control in section 7 that loses its secondary link here, so it ends
      ' with no visible links.
      AmsControls(44).SecondaryLink.Text = "" : AmsControls(44).SecondaryLink.Enabled = False : AmsControls(44).SecondaryIcon.Visible = False
      AmsControls(46).PrimaryLink.Text = ResourceStrings.LookupString(68467)

      ArrangeStepControls(StepControlA7, StepControlB7, StepGrid7)
      _pendingCount += 1 : StepControlA7.TabIndex = _pendingCount
      _pendingCount += 1 : StepGrid7.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel8.Controls.Add(header)

      ' Section 8 covers AmsControls(48) to (53), starting at 42+6 = 48.
      CreateStepControls(6, 8, StepPanel8)
      'Checkboxen besetzen
      AmsControls(48).TitleCheckBox.Text = ResourceStrings.LookupString(120782)
      HintProvider.SetToolTip(AmsControls(48).TitleCheckBox, ResourceStrings.LookupString(120782))
      AmsControls(48).LiMusterDocs.Add(ResourceStrings.LookupString(120594))
      _clientCodeMap.Add(ResourceStrings.LookupString(120586), AmsControls(48).Name)
      AmsControls(49).TitleCheckBox.Text = ResourceStrings.LookupString(120694)
      HintProvider.SetToolTip(AmsControls(49).TitleCheckBox, ResourceStrings.LookupString(120694))
      AmsControls(49).LiMusterDocs.Add(ResourceStrings.LookupString(120665))
      _clientCodeMap.Add(ResourceStrings.LookupString(119971), AmsControls(49).Name)
      AmsControls(50).TitleCheckBox.Text = ResourceStrings.LookupString(119983)
      HintProvider.SetToolTip(AmsControls(50).TitleCheckBox, ResourceStrings.LookupString(119983))
      AmsControls(50).LiMusterDocs.Add(ResourceStrings.LookupString(120046))
      _clientCodeMap.Add(ResourceStrings.LookupString(120015), AmsControls(50).Name)
      AmsControls(51).TitleCheckBox.Text = ResourceStrings.LookupString(120011)
      HintProvider.SetToolTip(AmsControls(51).TitleCheckBox, ResourceStrings.LookupString(120011))
      AmsControls(51).LiMusterDocs.Add(ResourceStrings.LookupString(119853))
      _clientCodeMap.Add(ResourceStrings.LookupString(119818), AmsControls(51).Name)
      AmsControls(52).TitleCheckBox.Text = ResourceStrings.LookupString(119926)
      HintProvider.SetToolTip(AmsControls(52).TitleCheckBox, ResourceStrings.LookupString(119926))
      AmsControls(52).LiMusterDocs.Add(ResourceStrings.LookupString(120245))
      _clientCodeMap.Add(ResourceStrings.LookupString(120232), AmsControls(52).Name)
      AmsControls(53).TitleCheckBox.Text = ResourceStrings.LookupString(120212)
      HintProvider.SetToolTip(AmsControls(53).TitleCheckBox, ResourceStrings.LookupString(120212))
      AmsControls(53).LiMusterDocs.Add(ResourceStrings.LookupString(120268))
      _clientCodeMap.Add(ResourceStrings.LookupString(120105), AmsControls(53).Name)
      ' The order of these two loops decides the result. This loop writes caption 68467 to
      ' controls 48 to 52, and the next one then blanks 49 to 53. Only control 48 ends up with the
      ' caption.
      For gr As Short = 48 To 52
         AmsControls(gr).PrimaryLink.Text = ResourceStrings.LookupString(68467)
      Next
      For Each gr As Short In {49, 50, 51, 52, 53}
         AmsControls(gr).PrimaryLink.Text = "" : AmsControls(gr).PrimaryLink.Enabled = False : AmsControls(gr).PrimaryIcon.Visible = False
      Next gr
      ' In this section MainGrid takes the lower tab index and StepControlA8 the next one, which
      ' is the reverse of the A-then-grid order used in every other section.
      ArrangeStepControls(StepControlA8, StepControlB8, MainGrid)
      _pendingCount += 1 : MainGrid.TabIndex = _pendingCount
      _pendingCount += 1 : StepControlA8.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel9.Controls.Add(header)

      ' Section 9 covers AmsControls(54) to (56), starting at 48+6 = 54.
      CreateStepControls(3, 9, StepPanel9)
      'Checkboxen besetzen
      AmsControls(54).TitleCheckBox.Text = ResourceStrings.LookupString(120085)
      HintProvider.SetToolTip(AmsControls(54).TitleCheckBox, ResourceStrings.LookupString(120085))
      AmsControls(54).LiMusterDocs.Add(ResourceStrings.LookupString(121535))
      _clientCodeMap.Add(ResourceStrings.LookupString(121498), AmsControls(54).Name)
      AmsControls(55).TitleCheckBox.Text = ResourceStrings.LookupString(121478)
      HintProvider.SetToolTip(AmsControls(55).TitleCheckBox, ResourceStrings.LookupString(121478))
      AmsControls(56).TitleCheckBox.Text = ResourceStrings.LookupString(130417)
      ' Control 56 takes its tooltip from a different id than its caption.
      HintProvider.SetToolTip(AmsControls(56).TitleCheckBox, ResourceStrings.LookupString(121440))
      AmsControls(56).LiMusterDocs.Add(ResourceStrings.LookupString(121790))
      _clientCodeMap.Add(ResourceStrings.LookupString(121751), AmsControls(56).Name)

      ' Control 54 loses its primary link, control 55 loses both links, and control 56 keeps both
      ' as created.
      AmsControls(54).PrimaryLink.Text = "" : AmsControls(54).PrimaryLink.Enabled = False : AmsControls(54).PrimaryIcon.Visible = False
      AmsControls(55).PrimaryLink.Text = "" : AmsControls(55).PrimaryLink.Enabled = False : AmsControls(55).PrimaryIcon.Visible = False
      AmsControls(55).SecondaryLink.Text = "" : AmsControls(55).SecondaryLink.Enabled = False : AmsControls(55).SecondaryIcon.Visible = False
      ' Section 9 is paired with SecondGrid.
      ArrangeStepControls(StepControlA9, StepControlB9, SecondGrid)
      _pendingCount += 1 : StepControlA9.TabIndex = _pendingCount
      _pendingCount += 1 : SecondGrid.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel10.Controls.Add(header)

      ' Section 10 covers AmsControls(57) to (62), starting at 54+3 = 57.
      CreateStepControls(6, 10, StepPanel10)
      'Checkboxen besetzen
      AmsControls(57).TitleCheckBox.Text = ResourceStrings.LookupString(130378)
      HintProvider.SetToolTip(AmsControls(57).TitleCheckBox, ResourceStrings.LookupString(130378))
      AmsControls(57).LiMusterDocs.Add(ResourceStrings.LookupString(121747))
      _clientCodeMap.Add(ResourceStrings.LookupString(121853), AmsControls(57).Name)
      AmsControls(58).TitleCheckBox.Text = ResourceStrings.LookupString(123638)
      HintProvider.SetToolTip(AmsControls(58).TitleCheckBox, ResourceStrings.LookupString(123638))
      AmsControls(58).LiMusterDocs.Add(ResourceStrings.LookupString(121848))
      _clientCodeMap.Add(ResourceStrings.LookupString(121808), AmsControls(58).Name)
      AmsControls(59).TitleCheckBox.Text = ResourceStrings.LookupString(123446)
      HintProvider.SetToolTip(AmsControls(59).TitleCheckBox, ResourceStrings.LookupString(123446))
      AmsControls(59).LiMusterDocs.Add(ResourceStrings.LookupString(121819))
      _clientCodeMap.Add(ResourceStrings.LookupString(121659), AmsControls(59).Name)
      AmsControls(60).TitleCheckBox.Text = ResourceStrings.LookupString(123421)
      HintProvider.SetToolTip(AmsControls(60).TitleCheckBox, ResourceStrings.LookupString(123421))
      AmsControls(61).TitleCheckBox.Text = ResourceStrings.LookupString(123824)
      HintProvider.SetToolTip(AmsControls(61).TitleCheckBox, ResourceStrings.LookupString(123824))
      AmsControls(61).LiMusterDocs.Add(ResourceStrings.LookupString(121638))
      _clientCodeMap.Add(ResourceStrings.LookupString(121626), AmsControls(61).Name)
      AmsControls(62).TitleCheckBox.Text = ResourceStrings.LookupString(121605)
      HintProvider.SetToolTip(AmsControls(62).TitleCheckBox, ResourceStrings.LookupString(121605))
      AmsControls(62).LiMusterDocs.Add(ResourceStrings.LookupString(121008))
      _clientCodeMap.Add(ResourceStrings.LookupString(121001), AmsControls(62).Name)

      ' Only control 60 loses its secondary link. Controls 57 to 60 keep their primary links,
      ' while 61 and 62 lose theirs on the next two lines.
      AmsControls(60).SecondaryLink.Text = "" : AmsControls(60).SecondaryLink.Enabled = False : AmsControls(60).SecondaryIcon.Visible = False

      AmsControls(61).PrimaryLink.Text = "" : AmsControls(61).PrimaryLink.Enabled = False : AmsControls(61).PrimaryIcon.Visible = False
      AmsControls(62).PrimaryLink.Text = "" : AmsControls(62).PrimaryLink.Enabled = False : AmsControls(62).PrimaryIcon.Visible = False
      ' Section 10 is paired with ThirdGrid.
      ArrangeStepControls(StepControlA10, StepControlB10, ThirdGrid)
      _pendingCount += 1 : StepControlA10.TabIndex = _pendingCount
      _pendingCount += 1 : ThirdGrid.TabIndex = _pendingCount

      header = New jvAMSOben()
      header.Location = New Point(CInt(15 * DatabaseUpdater.UiScale), CInt(35 * DatabaseUpdater.UiScale))
      _amsHeaders.Add(header)
      StepPanel11.Controls.Add(header)

      ' Section 11 covers AmsControls(63) to (66), starting at 57+6 = 63. Its last index, 66, is
      ' one less than the total count of 67.
      CreateStepControls(4, 11, StepPanel11)
      'Checkboxen besetzen
      AmsControls(63).TitleCheckBox.Text = ResourceStrings.LookupString(120980)
      HintProvider.SetToolTip(AmsControls(63).TitleCheckBox, ResourceStrings.LookupString(120980))
      AmsControls(63).LiMusterDocs.Add(ResourceStrings.LookupString(121052))
      _clientCodeMap.Add(ResourceStrings.LookupString(120892), AmsControls(63).Name)
      AmsControls(64).TitleCheckBox.Text = ResourceStrings.LookupString(120871)
      HintProvider.SetToolTip(AmsControls(64).TitleCheckBox, ResourceStrings.LookupString(120871))
      AmsControls(64).LiMusterDocs.Add(ResourceStrings.LookupString(120832))
      _clientCodeMap.Add(ResourceStrings.LookupString(120943), AmsControls(64).Name)
      AmsControls(65).TitleCheckBox.Text = ResourceStrings.LookupString(120938)
      HintProvider.SetToolTip(AmsControls(65).TitleCheckBox, ResourceStrings.LookupString(120938))
      AmsControls(65).LiMusterDocs.Add(ResourceStrings.LookupString(121268))
      _clientCodeMap.Add(ResourceStrings.LookupString(121222), AmsControls(65).Name)
      AmsControls(66).TitleCheckBox.Text = ResourceStrings.LookupString(121216)
      HintProvider.SetToolTip(AmsControls(66).TitleCheckBox, ResourceStrings.LookupString(121216))
      AmsControls(66).LiMusterDocs.Add(ResourceStrings.LookupString(121118))
      _clientCodeMap.Add(ResourceStrings.LookupString(121215), AmsControls(66).Name)

      ' All four controls in section 11 lose their primary link, and their secondary links stay as
      ' created.
      For Each gr As Short In {63, 64, 65, 66}
         AmsControls(gr).PrimaryLink.Text = "" : AmsControls(gr).PrimaryLink.Enabled = False : AmsControls(gr).PrimaryIcon.Visible = False
      Next gr
      ' This is the last pair of tab indices, bringing the total to 22 indices handed out by this
      ' method, two for each of the eleven sections.
      ArrangeStepControls(StepControlA11, StepControlB11, FourthGrid)
      _pendingCount += 1 : StepControlA11.TabIndex = _pendingCount
      _pendingCount += 1 : FourthGrid.TabIndex = _pendingCount

      ' Each control stores its own position in AmsControls in Tag, as a boxed Integer. The upper
      ' bound of 66 equals _stepCounts(11) minus one, so it covers every control created above
      ' exactly once.
      For gr As Integer = 0 To 66
         AmsControls(gr).Tag = gr
      Next

   End Sub

End Class
