' Builds the pair and team entry layout inside pnl_FormDataInfo. It fills the unit panel and a
' riders grid with one row per rider from Comp.NumRidersInUnit(). The ponies, trainer, parents,
' grooms, party, assistant-referee and additional-info panels are built by their own Create
' methods, in that fixed order, and a national-flag panel comes last. Panels, header labels and
' unit text boxes already exist as fields and are only configured here, while rider rows and flag
' slots are created anew in 1-based arrays. Editable boxes are named "Field.N" and mostly share
' the CommonHandler_tbox_SubData MouseDown, KeyPress and Leave handlers, so the Name is the
' per-box value that tells them apart.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The panel fields and label fields must exist before the call, and the rider arrays must hold
    ''' index Comp.NumRidersInUnit() and the flag arrays index 2, because every loop starts at 1 and
    ''' slot 0 is left untouched. Each panel gets myBorders and myBackColor, and header labels use
    ''' fontDefaultLeftHeaderLabel. Only heights and some child locations are set here; each panel's
    ''' place inside pnl_FormDataInfo is not.
    ''' </summary>
    Private Sub CreateControlsPairTeam(ByVal myBorders As BorderStyle, ByVal myBackColor As System.Drawing.Color, ByVal fontDefaultLeftHeaderLabel As System.Drawing.Font, ByVal fontUnitNameLabel As System.Drawing.Font, ByVal fontUnitNameTextBox As Font, ByVal fontDefaultLabel As Font, ByVal fontDefaultTextBox As Font)

		'
		'   UNIT / RADFAHRERNENNUNG
		'
		Dim MODUS_RiderStartNumberLitMaxLength As Integer = 28
		' Pixel widths: 28 for the start-number boxes and 150 for the nationality boxes. Both flag
		' layouts below replace the 150 with the picture width for every visible nationality box.
		Dim MODUS_NationalFlagMaxLength As Integer = 150

		' create new unit panel
		pnl2_Unit.BorderStyle = myBorders
		pnl2_Unit.BackColor = myBackColor
		' Adding the panel to pnl_FormDataInfo makes the form's data area its parent; the labels
		' and boxes below go into pnl2_Unit itself.
		Me.pnl_FormDataInfo.Controls.Add(pnl2_Unit)
		' create new unit's Type label
		lbl2_UnitName.Font = fontDefaultLeftHeaderLabel
		' The header text comes from the competition object with a colon appended, so it follows
		' whatever singular type name Comp reports.
		lbl2_UnitName.Text = Comp.DisplayTypeSingel(False) & ":"
		lbl2_UnitName.AutoSize = True
		pnl2_Unit.Controls.Add(lbl2_UnitName)
		' create new unit's Club label
		lbl2_UnitClub.Font = fontDefaultLabel
		lbl2_UnitClub.Text = "Club:"
		lbl2_UnitClub.AutoSize = True
		pnl2_Unit.Controls.Add(lbl2_UnitClub)
		' create new unit's riding color/jacket color label 
		lbl2_UnitColor.Font = fontDefaultLabel
		lbl2_UnitColor.Text = "Riding Colour:"
		lbl2_UnitColor.AutoSize = True
		pnl2_Unit.Controls.Add(lbl2_UnitColor)
		' create new unit's phone number label
		lbl2_UnitPhone.Font = fontDefaultLabel
		lbl2_UnitPhone.Text = "Phone:"
		lbl2_UnitPhone.AutoSize = True
		pnl2_Unit.Controls.Add(lbl2_UnitPhone)
		' create new unit's email label
		lbl2_UnitEmail.Font = fontDefaultLabel
		lbl2_UnitEmail.Text = "Email:"
		lbl2_UnitEmail.AutoSize = True
		pnl2_Unit.Controls.Add(lbl2_UnitEmail)

		' create new unit's Type value = name of the Team
		tbox2_UnitName.Name = "UnitName.1"
		tbox2_UnitName.Font = fontUnitNameTextBox
		' The unit name box uses its own Handler_tbox_Unit pair and gets no Leave handler, unlike
		' the other unit boxes, which all use the shared SubData trio.
		AddHandler tbox2_UnitName.MouseDown, AddressOf Handler_tbox_Unit_MouseDown
		AddHandler tbox2_UnitName.KeyPress, AddressOf Handler_tbox_Unit_KeyPress
		pnl2_Unit.Controls.Add(tbox2_UnitName)
		' create new unit's color value = jacket color
		tbox2_UnitColor.Name = "UnitColor.1"
		tbox2_UnitColor.Font = fontDefaultTextBox
		' There is a single unit, so every unit box carries the index 1 in its Name.
		AddHandler tbox2_UnitColor.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
		AddHandler tbox2_UnitColor.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
		AddHandler tbox2_UnitColor.Leave, AddressOf CommonHandler_tbox_SubData_Leave
		pnl2_Unit.Controls.Add(tbox2_UnitColor)
		' create new unit's Club value
		tbox2_UnitClub.Name = "UnitClub.1"
		tbox2_UnitClub.Font = fontDefaultTextBox
		AddHandler tbox2_UnitClub.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
		AddHandler tbox2_UnitClub.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
		AddHandler tbox2_UnitClub.Leave, AddressOf CommonHandler_tbox_SubData_Leave
		pnl2_Unit.Controls.Add(tbox2_UnitClub)
		' create new unit's phone number value
		tbox2_UnitPhone.Name = "UnitPhone.1"
		tbox2_UnitPhone.Font = fontDefaultTextBox
		AddHandler tbox2_UnitPhone.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
		AddHandler tbox2_UnitPhone.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
		AddHandler tbox2_UnitPhone.Leave, AddressOf CommonHandler_tbox_SubData_Leave
		pnl2_Unit.Controls.Add(tbox2_UnitPhone)
		' create new unit's email value
		tbox2_UnitEmail.Name = "UnitEmail.1"
		tbox2_UnitEmail.Font = fontDefaultTextBox
		AddHandler tbox2_UnitEmail.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
		AddHandler tbox2_UnitEmail.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
		AddHandler tbox2_UnitEmail.Leave, AddressOf CommonHandler_tbox_SubData_Leave
		pnl2_Unit.Controls.Add(tbox2_UnitEmail)

		' calculate the panels new height
		pnl2_Unit.Height = (5 + tbox2_UnitName.Height + 5)
		' The header label is bottom-aligned with the name box, for example Y = 5 + 20 - 16 = 9
		' for a 16 px label. The other unit labels and boxes get no location here.
		lbl2_UnitName.Location = New System.Drawing.Point(5, 5 + tbox2_UnitName.Height - lbl2_UnitName.Height)

		'
		'	RIDERS
		'
		' create new Riders panel 
		pnl2_Riders.BorderStyle = myBorders
		pnl2_Riders.BackColor = myBackColor
		Me.pnl_FormDataInfo.Controls.Add(pnl2_Riders)
		' create new Riders's label
		lbl2_Riders.Font = fontDefaultLeftHeaderLabel
		lbl2_Riders.Text = "Riders:"
		lbl2_Riders.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_Riders)
		'	Riders column's names
		' create new Riders starting number column name label
		lbl2_RiderStartNum.Font = fontDefaultLabel
		lbl2_RiderStartNum.Text = "#:"
		lbl2_RiderStartNum.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderStartNum)
		' The "#:" column header is hidden, but the start-number boxes below are still built for
		' every row.
		lbl2_RiderStartNum.Visible = False
		' create new Riders's name column name label
		lbl2_RiderName.Font = fontDefaultLabel
		lbl2_RiderName.Text = "Name:"
		lbl2_RiderName.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderName)
		' create new Riders's club column name label
		lbl2_RiderClub.Font = fontDefaultLabel
		lbl2_RiderClub.Text = "Club:"
		lbl2_RiderClub.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderClub)
		' create new Riders's licence number column name label
		lbl2_RiderLicence.Font = fontDefaultLabel
		lbl2_RiderLicence.Text = "Licence:"
		lbl2_RiderLicence.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderLicence)
		' create new Riders's age column name label
		lbl2_RiderAge.Font = fontDefaultLabel
		lbl2_RiderAge.Text = "Age/Born:"
		lbl2_RiderAge.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderAge)
		' create new Riders's phone number column name label
		lbl2_RiderPhone.Font = fontDefaultLabel
		lbl2_RiderPhone.Text = "Phone:"
		lbl2_RiderPhone.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderPhone)
		' create new Riders's email column name label
		lbl2_RiderEmail.Font = fontDefaultLabel
		lbl2_RiderEmail.Text = "Email:"
		lbl2_RiderEmail.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderEmail)
		' create new Riders's height column name label
		lbl2_RiderHeight.Font = fontDefaultLabel
		lbl2_RiderHeight.Text = "Height:"
		lbl2_RiderHeight.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderHeight)
		' create new Riders's weight column name label
		lbl2_RiderWeight.Font = fontDefaultLabel
		lbl2_RiderWeight.Text = "Weight:"
		lbl2_RiderWeight.AutoSize = True
		pnl2_Riders.Controls.Add(lbl2_RiderWeight)

		' create new Riders frame's columns
		For i_RiderNum As Integer = 1 To Comp.NumRidersInUnit()
			' create new Riders starting number value
			tbox2_RiderStartNum(i_RiderNum) = New TextBox
			' Each pass builds one complete row for rider i_RiderNum. The height calculation after
			' the loop reads row 1, so at least one rider is required.
			tbox2_RiderStartNum(i_RiderNum).Font = fontDefaultTextBox
			' Start-number boxes are display-only: 28 px wide, read-only, skipped by Tab, and
			' given no Name and no handlers.
			tbox2_RiderStartNum(i_RiderNum).Width = MODUS_RiderStartNumberLitMaxLength
			tbox2_RiderStartNum(i_RiderNum).ReadOnly = True
			tbox2_RiderStartNum(i_RiderNum).TabStop = False
			tbox2_RiderStartNum(i_RiderNum).TextAlign = HorizontalAlignment.Center
			pnl2_Riders.Controls.Add(tbox2_RiderStartNum(i_RiderNum))
			' create new Riders's name value
			tbox2_RiderName(i_RiderNum) = New TextBox
			' For example, rider 3's box is named "RiderName.3". The index suffix is the only
			' difference between rows that share the same three handlers.
			tbox2_RiderName(i_RiderNum).Name = "RiderName." & i_RiderNum
			tbox2_RiderName(i_RiderNum).Font = fontDefaultTextBox
			AddHandler tbox2_RiderName(i_RiderNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_RiderName(i_RiderNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_RiderName(i_RiderNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_Riders.Controls.Add(tbox2_RiderName(i_RiderNum))
			' create new Riders's club value
			tbox2_RiderClub(i_RiderNum) = New TextBox
			tbox2_RiderClub(i_RiderNum).Name = "RiderClub." & i_RiderNum
			tbox2_RiderClub(i_RiderNum).Font = fontDefaultTextBox
			AddHandler tbox2_RiderClub(i_RiderNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_RiderClub(i_RiderNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_RiderClub(i_RiderNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_Riders.Controls.Add(tbox2_RiderClub(i_RiderNum))
			' create new Riders's licence number value
			tbox2_RiderLicence(i_RiderNum) = New TextBox
			tbox2_RiderLicence(i_RiderNum).Name = "RiderLicence." & i_RiderNum
			tbox2_RiderLicence(i_RiderNum).Font = fontDefaultTextBox
			AddHandler tbox2_RiderLicence(i_RiderNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_RiderLicence(i_RiderNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_RiderLicence(i_RiderNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_Riders.Controls.Add(tbox2_RiderLicence(i_RiderNum))
			' create new Riders's age value
			tbox2_RiderAge(i_RiderNum) = New TextBox
			tbox2_RiderAge(i_RiderNum).Name = "RiderAge." & i_RiderNum
			tbox2_RiderAge(i_RiderNum).Font = fontDefaultTextBox
			AddHandler tbox2_RiderAge(i_RiderNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_RiderAge(i_RiderNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_RiderAge(i_RiderNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_Riders.Controls.Add(tbox2_RiderAge(i_RiderNum))
			' create new Riders's phone number value
			tbox2_RiderPhone(i_RiderNum) = New TextBox
			tbox2_RiderPhone(i_RiderNum).Name = "RiderPhone." & i_RiderNum
			tbox2_RiderPhone(i_RiderNum).Font = fontDefaultTextBox
			AddHandler tbox2_RiderPhone(i_RiderNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_RiderPhone(i_RiderNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_RiderPhone(i_RiderNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_Riders.Controls.Add(tbox2_RiderPhone(i_RiderNum))
			' create new Riders's email value
			tbox2_RiderEmail(i_RiderNum) = New TextBox
			tbox2_RiderEmail(i_RiderNum).Name = "RiderEmail." & i_RiderNum
			tbox2_RiderEmail(i_RiderNum).Font = fontDefaultTextBox
			AddHandler tbox2_RiderEmail(i_RiderNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_RiderEmail(i_RiderNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_RiderEmail(i_RiderNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_Riders.Controls.Add(tbox2_RiderEmail(i_RiderNum))
			' create new Riders's height value
			tbox2_RiderHeight(i_RiderNum) = New TextBox
			tbox2_RiderHeight(i_RiderNum).Name = "RiderHeight." & i_RiderNum
			tbox2_RiderHeight(i_RiderNum).Font = fontDefaultTextBox
			AddHandler tbox2_RiderHeight(i_RiderNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_RiderHeight(i_RiderNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_RiderHeight(i_RiderNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_Riders.Controls.Add(tbox2_RiderHeight(i_RiderNum))
			' create new Riders's weight value
			tbox2_RiderWeight(i_RiderNum) = New TextBox
			tbox2_RiderWeight(i_RiderNum).Name = "RiderWeight." & i_RiderNum
			tbox2_RiderWeight(i_RiderNum).Font = fontDefaultTextBox
			AddHandler tbox2_RiderWeight(i_RiderNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_RiderWeight(i_RiderNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_RiderWeight(i_RiderNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_Riders.Controls.Add(tbox2_RiderWeight(i_RiderNum))
		Next i_RiderNum
		' calculate the panels new height = # heders + # riders* heaight of them.
		pnl2_Riders.Height = (2 + lbl2_RiderName.Height + (Comp.NumRidersInUnit() * (tbox2_RiderName(1).Height + 5)))
		' "Riders:" is bottom-aligned to the end of the first row band. For example, 2 + 13 + 25 -
		' 16 = 24 for a 16 px label, so it stays beside rider 1 whatever the rider count.
		lbl2_Riders.Location = New System.Drawing.Point(5, 2 + lbl2_RiderName.Height + (1 * (tbox2_RiderName(1).Height + 5)) - lbl2_Riders.Height)


		'
		'UNIT'S PONIES
		'
		Me.CreatePoniesPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

		'
		'UNIT'S TRAINER
		'
		Me.CreateTrainerPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

		'
		'UNIT'S PARENTS / KAPITANS PERSON
		'
		Me.CreateParentsPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

		'
		' UNIT'S GROOMS / KAPITANS GOFERS /HELFER
		' 
		Me.CreateGroomsPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

		'
		'UNIT'S PARTY PERSON
		'
		Me.CreatePartyPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

		'
		'ASSISTANT REFEREE 
		'
		Me.CreateAssRefPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

		'
		'   ADDITIONAL INFO'S
		'
		Me.CreateAddInfoPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

		'
		' ATTACHED FLAGS
		'
		' create new pnl2_NationalFlag panel 
		pnl2_NationalFlag.BorderStyle = myBorders
		' The flag panel is set up with the same border and colour, after all the delegated panels
		' have been added.
		pnl2_NationalFlag.BackColor = myBackColor
		Me.pnl_FormDataInfo.Controls.Add(pnl2_NationalFlag)
		' create new NationalFlag's nationality label
		lbl2_NationalFlag.Font = fontDefaultLeftHeaderLabel
		' Pair puts the heading on one line, and Team splits it with vbCrLf. Any other Comp.Type
		' keeps the label's existing text. Both layouts below hide this label anyway.
		If Comp.Type = "Pair" Then lbl2_NationalFlag.Text = "National Flag:"
		If Comp.Type = "Team" Then lbl2_NationalFlag.Text = "National" & vbCrLf & "Flag:"
		lbl2_NationalFlag.AutoSize = True
		pnl2_NationalFlag.Controls.Add(lbl2_NationalFlag)
		' create new NationalFlag's nationality button 
		btn2_AttachFlagManually.Text = "Attach Flag"
		pnl2_NationalFlag.Controls.Add(btn2_AttachFlagManually)

		' create new NationalFlag Textbox
		For i_NatioFlagNum As Integer = 1 To 2
			' create new national flag's value = PictureBox
			pbox2_NationalFlag(i_NatioFlagNum) = New PictureBox
			' Each slot has a fixed 143 × 84 frame, and StretchImage scales any loaded flag to
			' fill it, regardless of the image's proportions.
			pbox2_NationalFlag(i_NatioFlagNum).Size = New Size(143, 84)
			pbox2_NationalFlag(i_NatioFlagNum).BorderStyle = BorderStyle.FixedSingle
			pbox2_NationalFlag(i_NatioFlagNum).SizeMode = PictureBoxSizeMode.StretchImage
			pnl2_NationalFlag.Controls.Add(pbox2_NationalFlag(i_NatioFlagNum))
			' create new national flag's value = country's name
			tbox2_NationalFlag(i_NatioFlagNum) = New TextBox
			' The boxes become "Nationality.1" and "Nationality.2". Both are created, wired and
			' added for every competition type, and the type-specific blocks only arrange or hide
			' them.
			tbox2_NationalFlag(i_NatioFlagNum).Name = "Nationality." & i_NatioFlagNum
			tbox2_NationalFlag(i_NatioFlagNum).Font = fontDefaultTextBox
			' The 150 px width holds only for a box that neither layout resizes, which here is the
			' hidden second box in Team.
			tbox2_NationalFlag(i_NatioFlagNum).Width = MODUS_NationalFlagMaxLength
			AddHandler tbox2_NationalFlag(i_NatioFlagNum).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
			AddHandler tbox2_NationalFlag(i_NatioFlagNum).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
			AddHandler tbox2_NationalFlag(i_NatioFlagNum).Leave, AddressOf CommonHandler_tbox_SubData_Leave
			pnl2_NationalFlag.Controls.Add(tbox2_NationalFlag(i_NatioFlagNum))
		Next

		' Pair stacks two slots vertically, each a picture with its text box 5 px below, and 15 px
		' between the slots. With 20 px boxes: picture 1 at Y 5, box 1 at Y 94, picture 2 at Y
		' 129, box 2 at Y 218, giving a panel 5 + 143 + 5 = 153 wide and 243 high. For any type
		' other than Pair or Team, no positions are set and the panel stays visible.
		If Comp.Type = "Pair" Then
			lbl2_NationalFlag.Visible = False
			btn2_AttachFlagManually.Visible = False
			' Each position is computed from the control laid out just before it, so this order of
			' assignments must be kept.
			pbox2_NationalFlag(1).Location = New System.Drawing.Point(5, 5)
			tbox2_NationalFlag(1).Location = New System.Drawing.Point(5, pbox2_NationalFlag(1).Location.Y + pbox2_NationalFlag(1).Height + 5)
			' The text box takes the picture's 143 px width so the name sits exactly under its
			' flag.
			tbox2_NationalFlag(1).Width = pbox2_NationalFlag(1).Width
			pbox2_NationalFlag(2).Location = New System.Drawing.Point(5, tbox2_NationalFlag(1).Location.Y + tbox2_NationalFlag(1).Height + 15)
			tbox2_NationalFlag(2).Location = New System.Drawing.Point(5, pbox2_NationalFlag(2).Location.Y + pbox2_NationalFlag(2).Height + 5)
			tbox2_NationalFlag(2).Width = pbox2_NationalFlag(2).Width
			' The panel size is derived from the last text box, the lowest and widest control,
			' plus a 5 px margin.
			pnl2_NationalFlag.Width = tbox2_NationalFlag(2).Location.X + tbox2_NationalFlag(2).Width + 5
			pnl2_NationalFlag.Height = tbox2_NationalFlag(2).Location.Y + tbox2_NationalFlag(2).Height + 5
			' In both layouts the label, the button and the whole panel end up hidden, so the
			' flags do not show until Visible is set to True again.
			pnl2_NationalFlag.Visible = False
		End If

		' Team uses only slot 1: picture at (5, 5) and its box 5 px below. With a 20 px box the
		' panel is 153 × 119.
		If Comp.Type = "Team" Then
			lbl2_NationalFlag.Visible = False
			btn2_AttachFlagManually.Visible = False
			pbox2_NationalFlag(1).Location = New System.Drawing.Point(5, 5)
			tbox2_NationalFlag(1).Location = New System.Drawing.Point(pbox2_NationalFlag(1).Location.X, pbox2_NationalFlag(1).Location.Y + pbox2_NationalFlag(1).Height + 5)
			tbox2_NationalFlag(1).Width = pbox2_NationalFlag(1).Width
			' Slot 2 stays in the panel's Controls and keeps its handlers; it is only made
			' invisible, so the array entries at index 2 are still valid objects.
			pbox2_NationalFlag(2).Visible = False
			tbox2_NationalFlag(2).Visible = False
			pnl2_NationalFlag.Width = tbox2_NationalFlag(1).Location.X + tbox2_NationalFlag(1).Width + 5
			' Height is taken from box 1, because the hidden slot 2 must not add space.
			pnl2_NationalFlag.Height = tbox2_NationalFlag(1).Location.Y + tbox2_NationalFlag(1).Height + 5
			pnl2_NationalFlag.Visible = False
		End If

	End Sub
End Class
