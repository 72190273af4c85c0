' Builds a set of hidden entry panels for a team record in code and nests each one inside
' pnl_FormDataInfo. The panels cover unit, trainer, riders, ponies, parents or guardians, grooms,
' arena party, AssRef, additional info and national flags. Every section follows the same path:
' style the panel to match its host, give its labels fonts and captions, create or configure the
' text boxes, attach the same three shared handlers to each data box, then place every control by
' chaining coordinates off controls already placed, and finally size the panel to fit and hide it.
' Per-person panels repeat a row of boxes for each person, counted by Comp.NumRidersInUnit or
' fixed at two, and each box's Name carries a field tag plus a one-based index after a dot.
' Positions are read from earlier controls, so the steps inside each section must keep the order
' written.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Configures and lays out every team panel in one pass, leaving each one added to
    ''' pnl_FormDataInfo but invisible. Nothing here sets the panels' own Location inside the host,
    ''' and nothing makes them visible again, so both are left to other code.
    ''' </summary>
    Private Sub CreateControlsTEAM()
        MsgBox("Not Use!")

        'Variables needed for creating appropriate font, size, spacing columns and rows
        'and default color of panel (label,textboxes)
        Dim thisPanel As Panel
        ' One border setting is shared by every panel so none of them draws a frame and they read
        ' as part of the host area.
        Dim thisBorderStyle As BorderStyle = BorderStyle.None
        ' The host's colour is read once and copied onto each panel; because BackColor is then set
        ' explicitly, a later change to pnl_FormDataInfo's colour will not flow through to these
        ' panels.
        Dim thisDefaultColor As Color = Me.pnl_FormDataInfo.BackColor
        Dim fontType As String = "Microsoft Sans Serif"
        ' A single Font object is assigned to many controls below, so every heading that uses it
        ' shares the same instance rather than a copy per label.
        Dim lblPanelfont As New Font(fontType, 16, FontStyle.Bold Or FontStyle.Italic)
        Dim titlefont As New Font(fontType, 16, FontStyle.Bold Or FontStyle.Italic)
        ' The 20-point font makes the team name box taller than the other boxes, which is why the
        ' unit section realigns that box against the panel height at the end.
        Dim UnitfullnameFont As New Font(fontType, 20, FontStyle.Bold Or FontStyle.Italic)
        ' Column captions above each box use this small bold italic font, while the text typed
        ' into boxes uses the regular 10-point font on the next line.
        Dim structurefont As New Font(fontType, 10, FontStyle.Bold Or FontStyle.Italic)
        Dim datafont As New Font(fontType, 10, FontStyle.Regular)
        ' Widths are in pixels and feed straight into TextBox.Width; the names ending in S are
        ' narrower variants (80 or 100 instead of 150) used for club, licence and phone columns.
        Dim namelength As Integer = 400
        Dim colourlength As Integer = 150
        Dim agelength As Integer = 100
        Dim clublength As Integer = 150
        Dim licencelength As Integer = 150
        Dim phonelength As Integer = 150
        Dim clublengthS As Integer = 80
        Dim licencelengthS As Integer = 80
        Dim phonelengthS As Integer = 100
        Dim emaillength As Integer = 200
        Dim heightlength As Integer = 60
        Dim weightlength As Integer = 60
        ' Width and height of the single multiline box in the additional info panel; the height
        ' only matters because that box is made multiline.
        Dim insertinfolength As Integer = 500
        Dim insertinfoheight As Integer = 50

        '
        'pnl2_Unit
        '
        thisPanel = pnl2_Unit
        ' The border and colour are set through the shared variable, which at this point refers to
        ' pnl2_Unit, so the panel object itself is changed.
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        ' Adding the panel to the host's Controls collection makes pnl_FormDataInfo its parent;
        ' the panel's position inside the host is not assigned anywhere in this method.
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_UnitName
        '
        lbl2_UnitName.Font = lblPanelfont
        ' The heading label uses the large panel font; its measured width decides where the team
        ' name box starts.
        lbl2_UnitName.Text = "Team Name:"
        ' AutoSize lets the label compute its own Width and Height from text and font, and the
        ' arrangement block reads those values, so AutoSize must be on before positions are
        ' calculated.
        lbl2_UnitName.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitName)
        '
        ' lbl2_UnitClub
        '
        lbl2_UnitClub.Font = structurefont
        ' Column captions for the unit row all use the small bold font and sit at the top of their
        ' column.
        lbl2_UnitClub.Text = "Club:"
        lbl2_UnitClub.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitClub)
        '
        ' lbl2_UnitColor
        '
        lbl2_UnitColor.Font = structurefont
        lbl2_UnitColor.Text = "Riding Colour:"
        lbl2_UnitColor.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitColor)
        '
        ' lbl2_UnitPhone
        '
        lbl2_UnitPhone.Font = structurefont
        lbl2_UnitPhone.Text = "Phone:"
        lbl2_UnitPhone.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitPhone)
        '
        ' lbl2_UnitEmail
        '
        lbl2_UnitEmail.Font = structurefont
        lbl2_UnitEmail.Text = "Email:"
        lbl2_UnitEmail.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitEmail)
        '
        ' tbox2_UnitName
        '
        tbox2_UnitName.Name = "UnitName.1"
        ' The unit text boxes are configured on the instances the fields already hold; unlike
        ' later sections, no new TextBox is created for them here.
        tbox2_UnitName.Font = UnitfullnameFont
        tbox2_UnitName.Width = namelength
        ' Every data box gets the same MouseDown, KeyPress and Leave handlers, so those handlers
        ' see all boxes alike and can only tell them apart through the sender, for example by its
        ' Name.
        AddHandler tbox2_UnitName.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitName.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitName.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        ' The box is parented to pnl2_Unit, so its Location below is measured from the panel's
        ' top-left corner, not the host's.
        pnl2_Unit.Controls.Add(tbox2_UnitName)
        '
        ' tbox2_UnitClub
        '
        tbox2_UnitClub.Name = "UnitClub.1"
        tbox2_UnitClub.Font = datafont
        ' The club box uses the short 80-pixel width, making it the narrowest column in the unit
        ' row.
        tbox2_UnitClub.Width = clublengthS
        AddHandler tbox2_UnitClub.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitClub.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitClub.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitClub)
        '
        ' tbox2_UnitColor
        '
        tbox2_UnitColor.Name = "UnitColor.1"
        tbox2_UnitColor.Font = datafont
        ' The colour box takes the standard 150-pixel width.
        tbox2_UnitColor.Width = colourlength
        AddHandler tbox2_UnitColor.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitColor.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitColor.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitColor)
        '
        ' tbox2_UnitPhone
        '
        tbox2_UnitPhone.Name = "UnitPhone.1"
        tbox2_UnitPhone.Font = datafont
        ' The phone box uses the 100-pixel short phone width.
        tbox2_UnitPhone.Width = phonelengthS
        AddHandler tbox2_UnitPhone.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitPhone.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitPhone.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitPhone)
        '
        ' tbox2_UnitEmail
        '
        tbox2_UnitEmail.Name = "UnitEmail.1"
        tbox2_UnitEmail.Font = datafont
        ' The email box is the widest column at 200 pixels, and it is the last one, so the panel
        ' width is derived from it.
        tbox2_UnitEmail.Width = emaillength
        AddHandler tbox2_UnitEmail.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitEmail.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitEmail.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitEmail)
        'Arrange position
        lbl2_UnitName.Location = New Point(5, 5)
        ' Example: if the heading label measures 130 pixels wide, the name box starts at 5 + 130 +
        ' 10 = 145 and, being 400 wide, ends at 545.
        tbox2_UnitName.Location = New Point(lbl2_UnitName.Location.X + lbl2_UnitName.Width + 10, 5)
        ' Each caption starts 10 pixels right of the previous box's right edge and 2 pixels from
        ' the top; continuing the example, the colour column begins at 145 + 400 + 10 = 555.
        lbl2_UnitColor.Location = New Point(tbox2_UnitName.Location.X + tbox2_UnitName.Width + 10, 2)
        ' The box sits directly under its caption, at the caption's Y plus its measured height,
        ' with no gap.
        tbox2_UnitColor.Location = New Point(tbox2_UnitName.Location.X + tbox2_UnitName.Width + 10, lbl2_UnitColor.Location.Y + lbl2_UnitColor.Height)
        ' Continuing the example, the club column starts at 555 + 150 + 10 = 715.
        lbl2_UnitClub.Location = New Point(tbox2_UnitColor.Location.X + tbox2_UnitColor.Width + 10, 2)
        tbox2_UnitClub.Location = New Point(tbox2_UnitColor.Location.X + tbox2_UnitColor.Width + 10, lbl2_UnitClub.Location.Y + lbl2_UnitClub.Height)
        ' The phone column then starts at 715 + 80 + 10 = 805.
        lbl2_UnitPhone.Location = New Point(tbox2_UnitClub.Location.X + tbox2_UnitClub.Width + 10, 2)
        tbox2_UnitPhone.Location = New Point(tbox2_UnitClub.Location.X + tbox2_UnitClub.Width + 10, lbl2_UnitPhone.Location.Y + lbl2_UnitPhone.Height)
        ' The email column starts at 805 + 100 + 10 = 915.
        lbl2_UnitEmail.Location = New Point(tbox2_UnitPhone.Location.X + tbox2_UnitPhone.Width + 10, 2)
        tbox2_UnitEmail.Location = New Point(tbox2_UnitPhone.Location.X + tbox2_UnitPhone.Width + 10, lbl2_UnitEmail.Location.Y + lbl2_UnitEmail.Height)
        ' The panel is 5 pixels wider than the email box's right edge; in the example 915 + 200 +
        ' 5 = 1120 pixels.
        pnl2_Unit.Width = tbox2_UnitEmail.Location.X + tbox2_UnitEmail.Width + 5
        ' Height is taken from the bottom of the email box plus a 5-pixel margin, so the
        ' caption-and-box stack in the last column sets the panel height.
        pnl2_Unit.Height = tbox2_UnitEmail.Location.Y + tbox2_UnitEmail.Height + 5
        ' Once the panel height is known, the heading is moved down so its bottom sits 5 pixels
        ' above the panel's bottom edge, level with the bottom of the row of boxes.
        lbl2_UnitName.Location = New Point(lbl2_UnitName.Location.X, ((pnl2_Unit.Height) - (lbl2_UnitName.Height) - 5))
        ' The name box is recomputed from the moved heading and pushed down the same way, so its
        ' bottom edge lines up with the bottoms of the smaller boxes beside it; this must follow
        ' the panel height line above.
        tbox2_UnitName.Location = New Point((lbl2_UnitName.Location.X + lbl2_UnitName.Width + 10), ((pnl2_Unit.Height) - (tbox2_UnitName.Height) - 5))

        'pnl2_Unit
        '
        thisPanel.Visible = False
        '
        'pnl2_Trainer
        '
        thisPanel = pnl2_Trainer
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_Trainer
        '
        lbl2_Trainer.Font = lblPanelfont
        ' The trainer heading uses the large panel font and occupies the left margin, with all
        ' data columns to its right.
        lbl2_Trainer.Text = "Trainer:"
        lbl2_Trainer.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_Trainer)
        '
        ' lbl2_TrainerName
        '
        lbl2_TrainerName.Font = structurefont
        ' Column captions for the trainer row; each one is placed later above its box.
        lbl2_TrainerName.Text = "Name:"
        lbl2_TrainerName.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerName)
        '
        ' lbl2_TrainerClub
        '
        lbl2_TrainerClub.Font = structurefont
        lbl2_TrainerClub.Text = "Club:"
        lbl2_TrainerClub.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerClub)
        '
        ' lbl2_TrainerLicence
        '
        lbl2_TrainerLicence.Font = structurefont
        lbl2_TrainerLicence.Text = "Licence:"
        lbl2_TrainerLicence.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerLicence)
        '
        ' lbl2_TrainerAge
        '
        lbl2_TrainerAge.Font = structurefont
        lbl2_TrainerAge.Text = "Age/Born:"
        lbl2_TrainerAge.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerAge)
        '
        ' lbl2_TrainerPhone
        '
        lbl2_TrainerPhone.Font = structurefont
        lbl2_TrainerPhone.Text = "Phone:"
        lbl2_TrainerPhone.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerPhone)
        '
        ' lbl2_TrainerEmail
        '
        lbl2_TrainerEmail.Font = structurefont
        lbl2_TrainerEmail.Text = "Email:"
        lbl2_TrainerEmail.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerEmail)
        '
        ' tbox2_TrainerName
        '
        tbox2_TrainerName = New TextBox
        ' The Name follows the tag-dot-index pattern with index 1, as there is only one trainer.
        tbox2_TrainerName.Name = "TrainerName.1"
        tbox2_TrainerName.Font = datafont
        ' The trainer name box uses the 150-pixel width shared with the colour field, much
        ' narrower than the 400-pixel team name box.
        tbox2_TrainerName.Width = colourlength
        AddHandler tbox2_TrainerName.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerName.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerName.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerName)
        '
        ' tbox2_TrainerClub
        '
        tbox2_TrainerClub = New TextBox
        tbox2_TrainerClub.Name = "TrainerClub.1"
        tbox2_TrainerClub.Font = datafont
        ' Club and licence boxes use the 80-pixel short widths.
        tbox2_TrainerClub.Width = clublengthS
        AddHandler tbox2_TrainerClub.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerClub.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerClub.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerClub)
        '
        ' tbox2_TrainerLicence
        '
        tbox2_TrainerLicence = New TextBox
        tbox2_TrainerLicence.Name = "TrainerLicence.1"
        tbox2_TrainerLicence.Font = datafont
        tbox2_TrainerLicence.Width = licencelengthS
        AddHandler tbox2_TrainerLicence.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerLicence.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerLicence.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerLicence)
        '
        ' tbox2_TrainerAge
        '
        tbox2_TrainerAge = New TextBox
        tbox2_TrainerAge.Name = "TrainerAge.1"
        tbox2_TrainerAge.Font = datafont
        ' The age box is 100 pixels wide.
        tbox2_TrainerAge.Width = agelength
        AddHandler tbox2_TrainerAge.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerAge.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerAge.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerAge)
        '
        ' tbox2_TrainerPhone
        '
        tbox2_TrainerPhone = New TextBox
        tbox2_TrainerPhone.Name = "TrainerPhone.1"
        tbox2_TrainerPhone.Font = datafont
        tbox2_TrainerPhone.Width = phonelengthS
        AddHandler tbox2_TrainerPhone.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerPhone.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerPhone.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerPhone)
        '
        ' tbox2_TrainerEmail
        '
        tbox2_TrainerEmail = New TextBox
        tbox2_TrainerEmail.Name = "TrainerEmail.1"
        tbox2_TrainerEmail.Font = datafont
        tbox2_TrainerEmail.Width = emaillength
        AddHandler tbox2_TrainerEmail.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerEmail.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerEmail.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerEmail)
        'Arrange position
        lbl2_Trainer.Location = New Point(5, 5)
        ' Unlike the unit row, the first caption starts after the heading label and each box takes
        ' its caption's X, so caption and box share a left edge in every column.
        lbl2_TrainerName.Location = New Point(lbl2_Trainer.Location.X + lbl2_Trainer.Width + 10, 2)
        ' The box's top is the caption's bottom, so with a caption at Y 2 that is 16 pixels tall
        ' the box starts at Y 18.
        tbox2_TrainerName.Location = New Point(lbl2_TrainerName.Location.X, lbl2_TrainerName.Location.Y + lbl2_TrainerName.Height)
        ' Each following caption starts 10 pixels past the right edge of the box to its left,
        ' giving the same column spacing as in the unit panel.
        lbl2_TrainerClub.Location = New Point(tbox2_TrainerName.Location.X + tbox2_TrainerName.Width + 10, 2)
        tbox2_TrainerClub.Location = New Point(lbl2_TrainerClub.Location.X, lbl2_TrainerClub.Location.Y + lbl2_TrainerClub.Height)
        lbl2_TrainerLicence.Location = New Point(tbox2_TrainerClub.Location.X + tbox2_TrainerClub.Width + 10, 2)
        tbox2_TrainerLicence.Location = New Point(lbl2_TrainerLicence.Location.X, lbl2_TrainerLicence.Location.Y + lbl2_TrainerLicence.Height)
        lbl2_TrainerAge.Location = New Point(tbox2_TrainerLicence.Location.X + tbox2_TrainerLicence.Width + 10, 2)
        tbox2_TrainerAge.Location = New Point(lbl2_TrainerAge.Location.X, lbl2_TrainerAge.Location.Y + lbl2_TrainerAge.Height)
        lbl2_TrainerPhone.Location = New Point(tbox2_TrainerAge.Location.X + tbox2_TrainerAge.Width + 10, 2)
        tbox2_TrainerPhone.Location = New Point(lbl2_TrainerPhone.Location.X, lbl2_TrainerPhone.Location.Y + lbl2_TrainerPhone.Height)
        lbl2_TrainerEmail.Location = New Point(tbox2_TrainerPhone.Location.X + tbox2_TrainerPhone.Width + 10, 2)
        tbox2_TrainerEmail.Location = New Point(lbl2_TrainerEmail.Location.X, lbl2_TrainerEmail.Location.Y + lbl2_TrainerEmail.Height)
        ' The panel's width ends 5 pixels past the email box, the rightmost column.
        pnl2_Trainer.Width = tbox2_TrainerEmail.Location.X + tbox2_TrainerEmail.Width + 5
        ' The height uses the email box as well; all trainer boxes share the same font and top
        ' position, so any of them gives the same bottom.
        pnl2_Trainer.Height = tbox2_TrainerEmail.Location.Y + tbox2_TrainerEmail.Height + 5
        ' The heading is moved so its bottom edge matches the bottom of the name box, which lines
        ' it up with the data row instead of the captions.
        lbl2_Trainer.Location = New Point(lbl2_Trainer.Location.X, tbox2_TrainerName.Location.Y + tbox2_TrainerName.Height - lbl2_Trainer.Height)

        'pnl2_Trainer
        '
        thisPanel = pnl2_Trainer
        ' The shared variable is set back to the trainer panel before hiding it, so the hide
        ' applies to pnl2_Trainer.
        thisPanel.Visible = False
        '
        'pnl2_Riders
        '
        thisPanel = pnl2_Riders
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_Riders
        '
        lbl2_Riders.Font = lblPanelfont
        ' The riders heading sits to the left of a grid with one row per rider and eight columns.
        lbl2_Riders.Text = "Riders:"
        lbl2_Riders.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_Riders)
        '
        ' lbl2_RiderName
        '
        lbl2_RiderName.Font = structurefont
        lbl2_RiderName.Text = "Name:"
        lbl2_RiderName.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderName)
        '
        ' lbl2_RiderClub
        '
        lbl2_RiderClub.Font = structurefont
        lbl2_RiderClub.Text = "Club:"
        lbl2_RiderClub.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderClub)
        '
        ' lbl2_RiderLicence
        '
        lbl2_RiderLicence.Font = structurefont
        lbl2_RiderLicence.Text = "Licence:"
        lbl2_RiderLicence.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderLicence)
        '
        ' lbl2_RiderAge
        '
        lbl2_RiderAge.Font = structurefont
        lbl2_RiderAge.Text = "Age/Born:"
        lbl2_RiderAge.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderAge)
        '
        ' lbl2_RiderPhone
        '
        lbl2_RiderPhone.Font = structurefont
        lbl2_RiderPhone.Text = "Phone:"
        lbl2_RiderPhone.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderPhone)
        '
        ' lbl2_RiderEmail
        '
        lbl2_RiderEmail.Font = structurefont
        lbl2_RiderEmail.Text = "Email:"
        lbl2_RiderEmail.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderEmail)
        '
        ' lbl2_RiderHeight
        '
        lbl2_RiderHeight.Font = structurefont
        ' Height and weight captions head the two narrowest columns of the rider grid.
        lbl2_RiderHeight.Text = "Height:"
        lbl2_RiderHeight.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderHeight)
        '
        ' lbl2_RiderWeight
        '
        lbl2_RiderWeight.Font = structurefont
        lbl2_RiderWeight.Text = "Weight:"
        lbl2_RiderWeight.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderWeight)
        '
        'add textname
        '
        For i = 1 To Comp.NumRidersInUnit
            ' One row of eight boxes is created for each rider from 1 to Comp.NumRidersInUnit, so
            ' the array fields need upper bounds of at least that count; if the count is zero or
            ' less the loop body does not run.
            tbox2_RiderName(i) = New TextBox
            ' The rider index is appended to the tag, giving names such as RiderName.1 to
            ' RiderName.5, which keeps every box's Name distinct across rows.
            tbox2_RiderName(i).Name = "RiderName." & i
            tbox2_RiderName(i).Font = datafont
            tbox2_RiderName(i).Width = colourlength
            AddHandler tbox2_RiderName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            ' All boxes of a row are added to the riders panel in field order, so the panel's
            ' Controls collection holds them rider by rider.
            pnl2_Riders.Controls.Add(tbox2_RiderName(i))
            '
            'add textclub
            '
            tbox2_RiderClub(i) = New TextBox
            tbox2_RiderClub(i).Name = "RiderClub." & i
            tbox2_RiderClub(i).Font = datafont
            tbox2_RiderClub(i).Width = clublengthS
            AddHandler tbox2_RiderClub(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderClub(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderClub(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderClub(i))
            '
            'add textlicence
            '
            tbox2_RiderLicence(i) = New TextBox
            tbox2_RiderLicence(i).Name = "RiderLicence." & i
            tbox2_RiderLicence(i).Font = datafont
            tbox2_RiderLicence(i).Width = licencelengthS
            AddHandler tbox2_RiderLicence(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderLicence(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderLicence(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderLicence(i))
            '
            'add textage
            '
            tbox2_RiderAge(i) = New TextBox
            tbox2_RiderAge(i).Name = "RiderAge." & i
            tbox2_RiderAge(i).Font = datafont
            tbox2_RiderAge(i).Width = agelength
            AddHandler tbox2_RiderAge(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderAge(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderAge(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderAge(i))
            '
            'add textphone
            '
            tbox2_RiderPhone(i) = New TextBox
            tbox2_RiderPhone(i).Name = "RiderPhone." & i
            tbox2_RiderPhone(i).Font = datafont
            tbox2_RiderPhone(i).Width = phonelengthS
            AddHandler tbox2_RiderPhone(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderPhone(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderPhone(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderPhone(i))
            '
            'add textemail
            '
            tbox2_RiderEmail(i) = New TextBox
            tbox2_RiderEmail(i).Name = "RiderEmail." & i
            tbox2_RiderEmail(i).Font = datafont
            tbox2_RiderEmail(i).Width = emaillength
            AddHandler tbox2_RiderEmail(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderEmail(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderEmail(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderEmail(i))

            'add textheight
            '
            tbox2_RiderHeight(i) = New TextBox
            tbox2_RiderHeight(i).Name = "RiderHeight." & i
            tbox2_RiderHeight(i).Font = datafont
            ' Height and weight boxes are only 60 pixels wide, the smallest data boxes in the
            ' form.
            tbox2_RiderHeight(i).Width = heightlength
            AddHandler tbox2_RiderHeight(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderHeight(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderHeight(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderHeight(i))

            'add textweight
            '
            tbox2_RiderWeight(i) = New TextBox
            tbox2_RiderWeight(i).Name = "RiderWeight." & i
            tbox2_RiderWeight(i).Font = datafont
            tbox2_RiderWeight(i).Width = weightlength
            AddHandler tbox2_RiderWeight(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderWeight(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderWeight(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderWeight(i))
        Next
        'Arrange position
        lbl2_Riders.Location = New Point(5, 5)

        ' The name column starts 10 pixels after the heading label, and later columns key their X
        ' off the row-1 box of the column before them.
        lbl2_RiderName.Location = New Point(lbl2_Riders.Location.X + lbl2_Riders.Width + 10, 2)
        ' Row 1 sits directly under the caption; later rows are stacked beneath it.
        tbox2_RiderName(1).Location = New Point(lbl2_RiderName.Location.X, lbl2_RiderName.Location.Y + lbl2_RiderName.Height)
        For i = 2 To Comp.NumRidersInUnit
            ' Each further row starts 5 pixels below the previous box's bottom; for example with
            ' captions at Y 2 and 16 tall and boxes 23 tall, rows begin at 18, 46, 74, 102 and
            ' 130.
            tbox2_RiderName(i).Location = New Point(lbl2_RiderName.Location.X, tbox2_RiderName(i - 1).Location.Y + tbox2_RiderName(i - 1).Height + 5)
        Next
        ' The remaining columns address elements 1 through 5 by number, so each of those elements
        ' must already hold a TextBox when these lines run.
        lbl2_RiderClub.Location = New Point(tbox2_RiderName(1).Location.X + tbox2_RiderName(1).Width + 10, 2)
        ' Every column repeats the same stacking rule as the name column, so rows line up
        ' horizontally because all boxes share one font and therefore one height.
        tbox2_RiderClub(1).Location = New Point(lbl2_RiderClub.Location.X, lbl2_RiderClub.Location.Y + lbl2_RiderClub.Height)
        tbox2_RiderClub(2).Location = New Point(lbl2_RiderClub.Location.X, tbox2_RiderClub(1).Location.Y + tbox2_RiderClub(1).Height + 5)
        tbox2_RiderClub(3).Location = New Point(lbl2_RiderClub.Location.X, tbox2_RiderClub(2).Location.Y + tbox2_RiderClub(2).Height + 5)
        tbox2_RiderClub(4).Location = New Point(lbl2_RiderClub.Location.X, tbox2_RiderClub(3).Location.Y + tbox2_RiderClub(3).Height + 5)
        tbox2_RiderClub(5).Location = New Point(lbl2_RiderClub.Location.X, tbox2_RiderClub(4).Location.Y + tbox2_RiderClub(4).Height + 5)

        ' Column X positions chain left to right: club after name, licence after club, then age,
        ' phone, email, height and weight, each 10 pixels past the previous column's row-1 box.
        lbl2_RiderLicence.Location = New Point(tbox2_RiderClub(1).Location.X + tbox2_RiderClub(1).Width + 10, 2)
        tbox2_RiderLicence(1).Location = New Point(lbl2_RiderLicence.Location.X, lbl2_RiderLicence.Location.Y + lbl2_RiderLicence.Height)
        tbox2_RiderLicence(2).Location = New Point(lbl2_RiderLicence.Location.X, tbox2_RiderLicence(1).Location.Y + tbox2_RiderLicence(1).Height + 5)
        tbox2_RiderLicence(3).Location = New Point(lbl2_RiderLicence.Location.X, tbox2_RiderLicence(2).Location.Y + tbox2_RiderLicence(2).Height + 5)
        tbox2_RiderLicence(4).Location = New Point(lbl2_RiderLicence.Location.X, tbox2_RiderLicence(3).Location.Y + tbox2_RiderLicence(3).Height + 5)
        tbox2_RiderLicence(5).Location = New Point(lbl2_RiderLicence.Location.X, tbox2_RiderLicence(4).Location.Y + tbox2_RiderLicence(4).Height + 5)

        lbl2_RiderAge.Location = New Point(tbox2_RiderLicence(1).Location.X + tbox2_RiderLicence(1).Width + 10, 2)
        tbox2_RiderAge(1).Location = New Point(lbl2_RiderAge.Location.X, lbl2_RiderAge.Location.Y + lbl2_RiderAge.Height)
        tbox2_RiderAge(2).Location = New Point(lbl2_RiderAge.Location.X, tbox2_RiderAge(1).Location.Y + tbox2_RiderAge(1).Height + 5)
        tbox2_RiderAge(3).Location = New Point(lbl2_RiderAge.Location.X, tbox2_RiderAge(2).Location.Y + tbox2_RiderAge(2).Height + 5)
        tbox2_RiderAge(4).Location = New Point(lbl2_RiderAge.Location.X, tbox2_RiderAge(3).Location.Y + tbox2_RiderAge(3).Height + 5)
        tbox2_RiderAge(5).Location = New Point(lbl2_RiderAge.Location.X, tbox2_RiderAge(4).Location.Y + tbox2_RiderAge(4).Height + 5)

        lbl2_RiderPhone.Location = New Point(tbox2_RiderAge(1).Location.X + tbox2_RiderAge(1).Width + 10, 2)
        tbox2_RiderPhone(1).Location = New Point(lbl2_RiderPhone.Location.X, lbl2_RiderPhone.Location.Y + lbl2_RiderPhone.Height)
        tbox2_RiderPhone(2).Location = New Point(lbl2_RiderPhone.Location.X, tbox2_RiderPhone(1).Location.Y + tbox2_RiderPhone(1).Height + 5)
        tbox2_RiderPhone(3).Location = New Point(lbl2_RiderPhone.Location.X, tbox2_RiderPhone(2).Location.Y + tbox2_RiderPhone(2).Height + 5)
        tbox2_RiderPhone(4).Location = New Point(lbl2_RiderPhone.Location.X, tbox2_RiderPhone(3).Location.Y + tbox2_RiderPhone(3).Height + 5)
        tbox2_RiderPhone(5).Location = New Point(lbl2_RiderPhone.Location.X, tbox2_RiderPhone(4).Location.Y + tbox2_RiderPhone(4).Height + 5)

        lbl2_RiderEmail.Location = New Point(tbox2_RiderPhone(1).Location.X + tbox2_RiderPhone(1).Width + 10, 2)
        tbox2_RiderEmail(1).Location = New Point(lbl2_RiderEmail.Location.X, lbl2_RiderEmail.Location.Y + lbl2_RiderEmail.Height)
        tbox2_RiderEmail(2).Location = New Point(lbl2_RiderEmail.Location.X, tbox2_RiderEmail(1).Location.Y + tbox2_RiderEmail(1).Height + 5)
        tbox2_RiderEmail(3).Location = New Point(lbl2_RiderEmail.Location.X, tbox2_RiderEmail(2).Location.Y + tbox2_RiderEmail(2).Height + 5)
        tbox2_RiderEmail(4).Location = New Point(lbl2_RiderEmail.Location.X, tbox2_RiderEmail(3).Location.Y + tbox2_RiderEmail(3).Height + 5)
        tbox2_RiderEmail(5).Location = New Point(lbl2_RiderEmail.Location.X, tbox2_RiderEmail(4).Location.Y + tbox2_RiderEmail(4).Height + 5)

        ' The height column follows the 200-pixel email column.
        lbl2_RiderHeight.Location = New Point(tbox2_RiderEmail(1).Location.X + tbox2_RiderEmail(1).Width + 10, 2)
        tbox2_RiderHeight(1).Location = New Point(lbl2_RiderHeight.Location.X, lbl2_RiderHeight.Location.Y + lbl2_RiderHeight.Height)
        tbox2_RiderHeight(2).Location = New Point(lbl2_RiderHeight.Location.X, tbox2_RiderHeight(1).Location.Y + tbox2_RiderHeight(1).Height + 5)
        tbox2_RiderHeight(3).Location = New Point(lbl2_RiderHeight.Location.X, tbox2_RiderHeight(2).Location.Y + tbox2_RiderHeight(2).Height + 5)
        tbox2_RiderHeight(4).Location = New Point(lbl2_RiderHeight.Location.X, tbox2_RiderHeight(3).Location.Y + tbox2_RiderHeight(3).Height + 5)
        tbox2_RiderHeight(5).Location = New Point(lbl2_RiderHeight.Location.X, tbox2_RiderHeight(4).Location.Y + tbox2_RiderHeight(4).Height + 5)

        lbl2_RiderWeight.Location = New Point(tbox2_RiderHeight(1).Location.X + tbox2_RiderHeight(1).Width + 10, 2)
        tbox2_RiderWeight(1).Location = New Point(lbl2_RiderWeight.Location.X, lbl2_RiderWeight.Location.Y + lbl2_RiderWeight.Height)
        tbox2_RiderWeight(2).Location = New Point(lbl2_RiderWeight.Location.X, tbox2_RiderWeight(1).Location.Y + tbox2_RiderWeight(1).Height + 5)
        tbox2_RiderWeight(3).Location = New Point(lbl2_RiderWeight.Location.X, tbox2_RiderWeight(2).Location.Y + tbox2_RiderWeight(2).Height + 5)
        tbox2_RiderWeight(4).Location = New Point(lbl2_RiderWeight.Location.X, tbox2_RiderWeight(3).Location.Y + tbox2_RiderWeight(3).Height + 5)
        tbox2_RiderWeight(5).Location = New Point(lbl2_RiderWeight.Location.X, tbox2_RiderWeight(4).Location.Y + tbox2_RiderWeight(4).Height + 5)


        ' The panel width ends 5 pixels past the weight column, the rightmost column of the grid.
        pnl2_Riders.Width = tbox2_RiderWeight(1).Location.X + tbox2_RiderWeight(1).Width + 5
        ' The height comes from the fifth row of weight boxes; with the example figures above that
        ' is 130 + 23 + 5 = 158 pixels.
        pnl2_Riders.Height = tbox2_RiderWeight(5).Location.Y + tbox2_RiderWeight(5).Height + 5
        ' The heading is lowered so its bottom matches the bottom of the first rider row.
        lbl2_Riders.Location = New Point(lbl2_Riders.Location.X, tbox2_RiderName(1).Location.Y + tbox2_RiderName(1).Height - lbl2_Riders.Height)

        ' The riders panel is hidden like the others once its layout is fixed.
        pnl2_Riders.Visible = False
        '
        'pnl2_Ponies
        '
        thisPanel = pnl2_Ponies
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_Ponies
        '
        lbl2_Ponies.Font = lblPanelfont
        ' The ponies panel has four columns, name, licence, age and height, with one row per pony.
        lbl2_Ponies.Text = "Ponies:"
        lbl2_Ponies.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_Ponies)
        '
        ' lbl2_PonyName
        '
        lbl2_PonyName.Font = structurefont
        lbl2_PonyName.Text = "Name:"
        lbl2_PonyName.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyName)
        '
        ' lbl2_PonyLicence
        '
        lbl2_PonyLicence.Font = structurefont
        lbl2_PonyLicence.Text = "Licence:"
        lbl2_PonyLicence.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyLicence)
        '
        ' lbl2_PonyAge
        '
        lbl2_PonyAge.Font = structurefont
        lbl2_PonyAge.Text = "Age/Born:"
        lbl2_PonyAge.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyAge)
        '
        ' lbl2_PonyHeight
        '
        lbl2_PonyHeight.Font = structurefont
        lbl2_PonyHeight.Text = "Height:"
        lbl2_PonyHeight.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyHeight)
        '
        'add textname

        For i = 1 To Comp.NumRidersInUnit
            ' One row of pony boxes is made for each index up to Comp.NumRidersInUnit, the same
            ' count as the rider rows.
            tbox2_PonyName(i) = New TextBox
            tbox2_PonyName(i).Name = "PonyName." & i
            tbox2_PonyName(i).Font = datafont
            ' The pony name box uses the 150-pixel licencelength value, wider than the 80-pixel
            ' licence box in the next column.
            tbox2_PonyName(i).Width = licencelength
            AddHandler tbox2_PonyName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyName(i))
            '
            'add textlicence
            '
            tbox2_PonyLicence(i) = New TextBox
            tbox2_PonyLicence(i).Name = "PonyLicence." & i
            tbox2_PonyLicence(i).Font = datafont
            tbox2_PonyLicence(i).Width = licencelengthS
            AddHandler tbox2_PonyLicence(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyLicence(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyLicence(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyLicence(i))
            '
            'add textage
            '
            tbox2_PonyAge(i) = New TextBox
            tbox2_PonyAge(i).Name = "PonyAge." & i
            tbox2_PonyAge(i).Font = datafont
            tbox2_PonyAge(i).Width = agelength
            AddHandler tbox2_PonyAge(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyAge(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyAge(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyAge(i))
            '
            'add textheight
            '
            tbox2_PonyHeight(i) = New TextBox
            ' Pony height boxes share the 60-pixel width used for rider height.
            tbox2_PonyHeight(i).Name = "PonyHeight." & i
            tbox2_PonyHeight(i).Font = datafont
            tbox2_PonyHeight(i).Width = heightlength
            AddHandler tbox2_PonyHeight(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyHeight(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyHeight(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyHeight(i))

        Next
        'Arrange position
        lbl2_Ponies.Location = New Point(5, 5)

        ' The pony grid is laid out the same way as the rider grid: columns chained by row-1 boxes
        ' and rows stacked with a 5-pixel gap.
        lbl2_PonyName.Location = New Point(lbl2_Ponies.Location.X + lbl2_Ponies.Width + 10, 2)
        ' Row 1 of the name column sits directly beneath its caption, and rows 2 to 5 below are
        ' addressed by explicit index.
        tbox2_PonyName(1).Location = New Point(lbl2_PonyName.Location.X, lbl2_PonyName.Location.Y + lbl2_PonyName.Height)
        tbox2_PonyName(2).Location = New Point(lbl2_PonyName.Location.X, tbox2_PonyName(1).Location.Y + tbox2_PonyName(1).Height + 5)
        tbox2_PonyName(3).Location = New Point(lbl2_PonyName.Location.X, tbox2_PonyName(2).Location.Y + tbox2_PonyName(2).Height + 5)
        tbox2_PonyName(4).Location = New Point(lbl2_PonyName.Location.X, tbox2_PonyName(3).Location.Y + tbox2_PonyName(3).Height + 5)
        tbox2_PonyName(5).Location = New Point(lbl2_PonyName.Location.X, tbox2_PonyName(4).Location.Y + tbox2_PonyName(4).Height + 5)

        lbl2_PonyLicence.Location = New Point(tbox2_PonyName(1).Location.X + tbox2_PonyName(1).Width + 10, 2)
        tbox2_PonyLicence(1).Location = New Point(lbl2_PonyLicence.Location.X, lbl2_PonyLicence.Location.Y + lbl2_PonyLicence.Height)
        tbox2_PonyLicence(2).Location = New Point(lbl2_PonyLicence.Location.X, tbox2_PonyLicence(1).Location.Y + tbox2_PonyLicence(1).Height + 5)
        tbox2_PonyLicence(3).Location = New Point(lbl2_PonyLicence.Location.X, tbox2_PonyLicence(2).Location.Y + tbox2_PonyLicence(2).Height + 5)
        tbox2_PonyLicence(4).Location = New Point(lbl2_PonyLicence.Location.X, tbox2_PonyLicence(3).Location.Y + tbox2_PonyLicence(3).Height + 5)
        tbox2_PonyLicence(5).Location = New Point(lbl2_PonyLicence.Location.X, tbox2_PonyLicence(4).Location.Y + tbox2_PonyLicence(4).Height + 5)

        lbl2_PonyAge.Location = New Point(tbox2_PonyLicence(1).Location.X + tbox2_PonyLicence(1).Width + 10, 2)
        tbox2_PonyAge(1).Location = New Point(lbl2_PonyAge.Location.X, lbl2_PonyAge.Location.Y + lbl2_PonyAge.Height)
        tbox2_PonyAge(2).Location = New Point(lbl2_PonyAge.Location.X, tbox2_PonyAge(1).Location.Y + tbox2_PonyAge(1).Height + 5)
        tbox2_PonyAge(3).Location = New Point(lbl2_PonyAge.Location.X, tbox2_PonyAge(2).Location.Y + tbox2_PonyAge(2).Height + 5)
        tbox2_PonyAge(4).Location = New Point(lbl2_PonyAge.Location.X, tbox2_PonyAge(3).Location.Y + tbox2_PonyAge(3).Height + 5)
        tbox2_PonyAge(5).Location = New Point(lbl2_PonyAge.Location.X, tbox2_PonyAge(4).Location.Y + tbox2_PonyAge(4).Height + 5)

        lbl2_PonyHeight.Location = New Point(tbox2_PonyAge(1).Location.X + tbox2_PonyAge(1).Width + 10, 2)
        tbox2_PonyHeight(1).Location = New Point(lbl2_PonyHeight.Location.X, lbl2_PonyHeight.Location.Y + lbl2_PonyHeight.Height)
        tbox2_PonyHeight(2).Location = New Point(lbl2_PonyHeight.Location.X, tbox2_PonyHeight(1).Location.Y + tbox2_PonyHeight(1).Height + 5)
        tbox2_PonyHeight(3).Location = New Point(lbl2_PonyHeight.Location.X, tbox2_PonyHeight(2).Location.Y + tbox2_PonyHeight(2).Height + 5)
        tbox2_PonyHeight(4).Location = New Point(lbl2_PonyHeight.Location.X, tbox2_PonyHeight(3).Location.Y + tbox2_PonyHeight(3).Height + 5)
        tbox2_PonyHeight(5).Location = New Point(lbl2_PonyHeight.Location.X, tbox2_PonyHeight(4).Location.Y + tbox2_PonyHeight(4).Height + 5)

        ' Width is measured to the height column, the last of the four pony columns.
        pnl2_Ponies.Width = tbox2_PonyHeight(1).Location.X + tbox2_PonyHeight(1).Width + 5
        ' The panel bottom is 5 pixels below the fifth pony row.
        pnl2_Ponies.Height = tbox2_PonyHeight(5).Location.Y + tbox2_PonyHeight(5).Height + 5
        ' The heading's bottom is aligned with the bottom of the first pony row.
        lbl2_Ponies.Location = New Point(lbl2_Ponies.Location.X, tbox2_PonyName(1).Location.Y + tbox2_PonyName(1).Height - lbl2_Ponies.Height)

        pnl2_Ponies.Visible = False
        '
        'pnl2_Parents
        '
        thisPanel = pnl2_Parents
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_Parents
        '
        lbl2_Parents.Font = lblPanelfont
        ' The heading spans two lines via a CR LF pair, so the AutoSize label is about twice as
        ' tall as the single-line headings.
        lbl2_Parents.Text = "Parents" & vbCrLf & "Guardians:"
        lbl2_Parents.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_Parents)
        '
        ' lbl2_ParentName
        '
        lbl2_ParentName.Font = structurefont
        lbl2_ParentName.Text = "Name:"
        lbl2_ParentName.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentName)

        ' lbl2_ParentPhone
        '
        lbl2_ParentPhone.Font = structurefont
        lbl2_ParentPhone.Text = "Phone:"
        lbl2_ParentPhone.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentPhone)
        '
        ' lbl2_ParentEmail
        '
        lbl2_ParentEmail.Font = structurefont
        lbl2_ParentEmail.Text = "Email:"
        lbl2_ParentEmail.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentEmail)
        '
        'add textname
        '
        For i = 1 To Comp.NumRidersInUnit
            tbox2_ParentName(i) = New TextBox
            ' These boxes are stored in the Parent fields but named with the Guardian tag, so the
            ' Name string, not the field name, reads GuardianName.1 and onward.
            tbox2_ParentName(i).Name = "GuardianName." & i
            tbox2_ParentName(i).Font = datafont
            tbox2_ParentName(i).Width = colourlength
            AddHandler tbox2_ParentName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            ' One row of name, phone and email boxes is created per index up to
            ' Comp.NumRidersInUnit.
            pnl2_Parents.Controls.Add(tbox2_ParentName(i))
            '
            'add textphone
            '
            tbox2_ParentPhone(i) = New TextBox
            tbox2_ParentPhone(i).Name = "GuardianPhone." & i
            tbox2_ParentPhone(i).Font = datafont
            ' Parent phone boxes use the 100-pixel short phone width, and emails the 200-pixel
            ' email width.
            tbox2_ParentPhone(i).Width = phonelengthS
            AddHandler tbox2_ParentPhone(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentPhone(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentPhone(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Parents.Controls.Add(tbox2_ParentPhone(i))
            '
            'add textemail
            '
            tbox2_ParentEmail(i) = New TextBox
            tbox2_ParentEmail(i).Name = "GuardianEmail." & i
            tbox2_ParentEmail(i).Font = datafont
            tbox2_ParentEmail(i).Width = emaillength
            AddHandler tbox2_ParentEmail(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentEmail(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentEmail(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Parents.Controls.Add(tbox2_ParentEmail(i))

        Next
        'Arrange position
        lbl2_Parents.Location = New Point(5, 5)
        ' The name column begins 10 pixels to the right of the two-line heading.
        lbl2_ParentName.Location = New Point(lbl2_Parents.Location.X + lbl2_Parents.Width + 10, 2)
        ' Rows are stacked with the same 5-pixel gap used in the rider and pony grids.
        tbox2_ParentName(1).Location = New Point(lbl2_ParentName.Location.X, lbl2_ParentName.Location.Y + lbl2_ParentName.Height)
        tbox2_ParentName(2).Location = New Point(lbl2_ParentName.Location.X, tbox2_ParentName(1).Location.Y + tbox2_ParentName(1).Height + 5)
        tbox2_ParentName(3).Location = New Point(lbl2_ParentName.Location.X, tbox2_ParentName(2).Location.Y + tbox2_ParentName(2).Height + 5)
        tbox2_ParentName(4).Location = New Point(lbl2_ParentName.Location.X, tbox2_ParentName(3).Location.Y + tbox2_ParentName(3).Height + 5)
        tbox2_ParentName(5).Location = New Point(lbl2_ParentName.Location.X, tbox2_ParentName(4).Location.Y + tbox2_ParentName(4).Height + 5)

        lbl2_ParentPhone.Location = New Point(tbox2_ParentName(1).Location.X + tbox2_ParentName(1).Width + 10, 2)
        tbox2_ParentPhone(1).Location = New Point(lbl2_ParentPhone.Location.X, lbl2_ParentPhone.Location.Y + lbl2_ParentPhone.Height)
        tbox2_ParentPhone(2).Location = New Point(lbl2_ParentPhone.Location.X, tbox2_ParentPhone(1).Location.Y + tbox2_ParentPhone(1).Height + 5)
        tbox2_ParentPhone(3).Location = New Point(lbl2_ParentPhone.Location.X, tbox2_ParentPhone(2).Location.Y + tbox2_ParentPhone(2).Height + 5)
        tbox2_ParentPhone(4).Location = New Point(lbl2_ParentPhone.Location.X, tbox2_ParentPhone(3).Location.Y + tbox2_ParentPhone(3).Height + 5)
        tbox2_ParentPhone(5).Location = New Point(lbl2_ParentPhone.Location.X, tbox2_ParentPhone(4).Location.Y + tbox2_ParentPhone(4).Height + 5)

        lbl2_ParentEmail.Location = New Point(tbox2_ParentPhone(1).Location.X + tbox2_ParentPhone(1).Width + 10, 2)
        tbox2_ParentEmail(1).Location = New Point(lbl2_ParentEmail.Location.X, lbl2_ParentEmail.Location.Y + lbl2_ParentEmail.Height)
        tbox2_ParentEmail(2).Location = New Point(lbl2_ParentEmail.Location.X, tbox2_ParentEmail(1).Location.Y + tbox2_ParentEmail(1).Height + 5)
        tbox2_ParentEmail(3).Location = New Point(lbl2_ParentEmail.Location.X, tbox2_ParentEmail(2).Location.Y + tbox2_ParentEmail(2).Height + 5)
        tbox2_ParentEmail(4).Location = New Point(lbl2_ParentEmail.Location.X, tbox2_ParentEmail(3).Location.Y + tbox2_ParentEmail(3).Height + 5)
        tbox2_ParentEmail(5).Location = New Point(lbl2_ParentEmail.Location.X, tbox2_ParentEmail(4).Location.Y + tbox2_ParentEmail(4).Height + 5)
        ' The parents panel width is taken from the email column, its last column.
        pnl2_Parents.Width = tbox2_ParentEmail(1).Location.X + tbox2_ParentEmail(1).Width + 5
        ' The bottom edge is 5 pixels under the fifth email box.
        pnl2_Parents.Height = tbox2_ParentEmail(5).Location.Y + tbox2_ParentEmail(5).Height + 5
        ' Unlike the other panels, the heading's bottom is aligned with the second row rather than
        ' the first, so its two lines sit beside the first two rows.
        lbl2_Parents.Location = New Point(lbl2_Parents.Location.X, tbox2_ParentName(2).Location.Y + tbox2_ParentName(2).Height - lbl2_Parents.Height)

        pnl2_Parents.Visible = False
        '
        'pnl2_Grooms
        '
        thisPanel = pnl2_Grooms
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_Grooms
        '
        lbl2_Grooms.Font = lblPanelfont
        ' The grooms panel mirrors the parents panel: three columns, name, phone and email, with
        ' one row per index.
        lbl2_Grooms.Text = "Grooms:"
        lbl2_Grooms.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_Grooms)
        '
        ' lbl2_GroomName
        '
        lbl2_GroomName.Font = structurefont
        lbl2_GroomName.Text = "Name:"
        lbl2_GroomName.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomName)

        ' lbl2_GroomPhone
        '
        lbl2_GroomPhone.Font = structurefont
        lbl2_GroomPhone.Text = "Phone:"
        lbl2_GroomPhone.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomPhone)
        '
        ' lbl2_GroomEmail
        '
        lbl2_GroomEmail.Font = structurefont
        lbl2_GroomEmail.Text = "Email:"
        lbl2_GroomEmail.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomEmail)
        '
        'add textname
        '
        For i = 1 To Comp.NumRidersInUnit
            tbox2_GroomName(i) = New TextBox
            ' Groom boxes are named GroomName, GroomPhone and GroomEmail with the row index after
            ' the dot.
            tbox2_GroomName(i).Name = "GroomName." & i
            tbox2_GroomName(i).Font = datafont
            tbox2_GroomName(i).Width = colourlength
            AddHandler tbox2_GroomName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomName(i))
            '
            'add textphone
            '
            tbox2_GroomPhone(i) = New TextBox
            tbox2_GroomPhone(i).Name = "GroomPhone." & i
            tbox2_GroomPhone(i).Font = datafont
            tbox2_GroomPhone(i).Width = phonelengthS
            AddHandler tbox2_GroomPhone(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomPhone(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomPhone(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomPhone(i))
            '
            'add textemail
            '
            tbox2_GroomEmail(i) = New TextBox
            tbox2_GroomEmail(i).Name = "GroomEmail." & i
            tbox2_GroomEmail(i).Font = datafont
            tbox2_GroomEmail(i).Width = emaillength
            AddHandler tbox2_GroomEmail(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomEmail(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomEmail(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomEmail(i))

        Next
        'Arrange position
        lbl2_Grooms.Location = New Point(5, 5)
        ' Layout repeats the parents pattern: name column after the heading, then phone and email
        ' chained off the row-1 boxes.
        lbl2_GroomName.Location = New Point(lbl2_Grooms.Location.X + lbl2_Grooms.Width + 10, 2)
        tbox2_GroomName(1).Location = New Point(lbl2_GroomName.Location.X, lbl2_GroomName.Location.Y + lbl2_GroomName.Height)
        tbox2_GroomName(2).Location = New Point(lbl2_GroomName.Location.X, tbox2_GroomName(1).Location.Y + tbox2_GroomName(1).Height + 5)
        tbox2_GroomName(3).Location = New Point(lbl2_GroomName.Location.X, tbox2_GroomName(2).Location.Y + tbox2_GroomName(2).Height + 5)
        tbox2_GroomName(4).Location = New Point(lbl2_GroomName.Location.X, tbox2_GroomName(3).Location.Y + tbox2_GroomName(3).Height + 5)
        tbox2_GroomName(5).Location = New Point(lbl2_GroomName.Location.X, tbox2_GroomName(4).Location.Y + tbox2_GroomName(4).Height + 5)

        lbl2_GroomPhone.Location = New Point(tbox2_GroomName(1).Location.X + tbox2_GroomName(1).Width + 10, 2)
        tbox2_GroomPhone(1).Location = New Point(lbl2_GroomPhone.Location.X, lbl2_GroomPhone.Location.Y + lbl2_GroomPhone.Height)
        tbox2_GroomPhone(2).Location = New Point(lbl2_GroomPhone.Location.X, tbox2_GroomPhone(1).Location.Y + tbox2_GroomPhone(1).Height + 5)
        tbox2_GroomPhone(3).Location = New Point(lbl2_GroomPhone.Location.X, tbox2_GroomPhone(2).Location.Y + tbox2_GroomPhone(2).Height + 5)
        tbox2_GroomPhone(4).Location = New Point(lbl2_GroomPhone.Location.X, tbox2_GroomPhone(3).Location.Y + tbox2_GroomPhone(3).Height + 5)
        tbox2_GroomPhone(5).Location = New Point(lbl2_GroomPhone.Location.X, tbox2_GroomPhone(4).Location.Y + tbox2_GroomPhone(4).Height + 5)

        lbl2_GroomEmail.Location = New Point(tbox2_GroomPhone(1).Location.X + tbox2_GroomPhone(1).Width + 10, 2)
        tbox2_GroomEmail(1).Location = New Point(lbl2_GroomEmail.Location.X, lbl2_GroomEmail.Location.Y + lbl2_GroomEmail.Height)
        tbox2_GroomEmail(2).Location = New Point(lbl2_GroomEmail.Location.X, tbox2_GroomEmail(1).Location.Y + tbox2_GroomEmail(1).Height + 5)
        tbox2_GroomEmail(3).Location = New Point(lbl2_GroomEmail.Location.X, tbox2_GroomEmail(2).Location.Y + tbox2_GroomEmail(2).Height + 5)
        tbox2_GroomEmail(4).Location = New Point(lbl2_GroomEmail.Location.X, tbox2_GroomEmail(3).Location.Y + tbox2_GroomEmail(3).Height + 5)
        tbox2_GroomEmail(5).Location = New Point(lbl2_GroomEmail.Location.X, tbox2_GroomEmail(4).Location.Y + tbox2_GroomEmail(4).Height + 5)

        ' Width ends 5 pixels past the email column.
        pnl2_Grooms.Width = tbox2_GroomEmail(1).Location.X + tbox2_GroomEmail(1).Width + 5
        ' Height ends 5 pixels below the fifth email row.
        pnl2_Grooms.Height = tbox2_GroomEmail(5).Location.Y + tbox2_GroomEmail(5).Height + 5
        ' The single-line heading aligns with the bottom of the first row.
        lbl2_Grooms.Location = New Point(lbl2_Grooms.Location.X, tbox2_GroomName(1).Location.Y + tbox2_GroomName(1).Height - lbl2_Grooms.Height)

        pnl2_Grooms.Visible = False
        '
        'pnl2_ArenaParty
        '
        thisPanel = pnl2_ArenaParty
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_ArenaParty
        '
        lbl2_ArenaParty.Font = lblPanelfont
        ' The arena party panel has two columns, name and club.
        lbl2_ArenaParty.Text = "Arena Party:"
        lbl2_ArenaParty.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaParty)
        '
        ' lbl2_ArenaPartyName
        '
        lbl2_ArenaPartyName.Font = structurefont
        lbl2_ArenaPartyName.Text = "Name:"
        lbl2_ArenaPartyName.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaPartyName)
        '
        ' lbl2_ArenaPartyClub
        '
        lbl2_ArenaPartyClub.Font = structurefont
        lbl2_ArenaPartyClub.Text = "Club:"
        lbl2_ArenaPartyClub.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaPartyClub)
        '
        'add textname
        '
        For i = 1 To 2
            ' Arena party rows are fixed at two, independent of Comp.NumRidersInUnit, so only
            ' indices 1 and 2 of these arrays are filled.
            tbox2_ArenaPartyName(i) = New TextBox
            tbox2_ArenaPartyName(i).Name = "ArenaPartyName." & i
            tbox2_ArenaPartyName(i).Font = datafont
            tbox2_ArenaPartyName(i).Width = colourlength
            AddHandler tbox2_ArenaPartyName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ArenaPartyName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ArenaPartyName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_ArenaParty.Controls.Add(tbox2_ArenaPartyName(i))
            '
            'add textclub
            '
            tbox2_ArenaPartyClub(i) = New TextBox
            tbox2_ArenaPartyClub(i).Name = "ArenaPartyClub." & i
            tbox2_ArenaPartyClub(i).Font = datafont
            ' The club column takes the 80-pixel short club width.
            tbox2_ArenaPartyClub(i).Width = clublengthS
            AddHandler tbox2_ArenaPartyClub(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ArenaPartyClub(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ArenaPartyClub(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_ArenaParty.Controls.Add(tbox2_ArenaPartyClub(i))

        Next
        'Arrange position
        lbl2_ArenaParty.Location = New Point(5, 5)
        ' The name caption starts 10 pixels after the heading label, and its two boxes stack 5
        ' pixels apart.
        lbl2_ArenaPartyName.Location = New Point(lbl2_ArenaParty.Location.X + lbl2_ArenaParty.Width + 10, 2)
        tbox2_ArenaPartyName(1).Location = New Point(lbl2_ArenaPartyName.Location.X, lbl2_ArenaPartyName.Location.Y + lbl2_ArenaPartyName.Height)
        tbox2_ArenaPartyName(2).Location = New Point(lbl2_ArenaPartyName.Location.X, tbox2_ArenaPartyName(1).Location.Y + tbox2_ArenaPartyName(1).Height + 5)
        ' The club column starts 10 pixels past the row-1 name box.
        lbl2_ArenaPartyClub.Location = New Point(tbox2_ArenaPartyName(1).Location.X + tbox2_ArenaPartyName(1).Width + 10, 2)
        tbox2_ArenaPartyClub(1).Location = New Point(lbl2_ArenaPartyClub.Location.X, lbl2_ArenaPartyClub.Location.Y + lbl2_ArenaPartyClub.Height)
        tbox2_ArenaPartyClub(2).Location = New Point(lbl2_ArenaPartyClub.Location.X, tbox2_ArenaPartyClub(1).Location.Y + tbox2_ArenaPartyClub(1).Height + 5)
        ' The panel ends 5 pixels right of the club column.
        pnl2_ArenaParty.Width = tbox2_ArenaPartyClub(1).Location.X + tbox2_ArenaPartyClub(1).Width + 5
        ' The panel ends 5 pixels below the second club box.
        pnl2_ArenaParty.Height = tbox2_ArenaPartyClub(2).Location.Y + tbox2_ArenaPartyClub(2).Height + 5
        ' The heading is dropped so its bottom matches the first name box's bottom.
        lbl2_ArenaParty.Location = New Point(lbl2_ArenaParty.Location.X, tbox2_ArenaPartyName(1).Location.Y + tbox2_ArenaPartyName(1).Height - lbl2_ArenaParty.Height)

        pnl2_ArenaParty.Visible = False
        '
        'pnl2_AssRef
        '
        thisPanel = pnl2_AssRef
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_AssRef
        '
        lbl2_AssRef.Font = lblPanelfont
        ' The AssRef panel has four columns, name, club, grade and age, with two fixed rows.
        lbl2_AssRef.Text = "AssRef:"
        lbl2_AssRef.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRef)
        '
        ' lbl2_AssRefName
        '
        lbl2_AssRefName.Font = structurefont
        lbl2_AssRefName.Text = "Name:"
        lbl2_AssRefName.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefName)
        '
        ' lbl2_AssRefClub
        '
        lbl2_AssRefClub.Font = structurefont
        lbl2_AssRefClub.Text = "Club:"
        lbl2_AssRefClub.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefClub)
        '
        ' lbl2_AssRefLevel
        '
        lbl2_AssRefLevel.Font = structurefont
        ' The caption reads Grade while the boxes under it are named with the AssRefLevel tag.
        lbl2_AssRefLevel.Text = "Grade:"
        lbl2_AssRefLevel.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefLevel)
        '
        ' lbl2_AssRefAge
        '
        lbl2_AssRefAge.Font = structurefont
        lbl2_AssRefAge.Text = "Age/Born:"
        lbl2_AssRefAge.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefAge)
        '
        'add textname
        '
        For i = 1 To 2
            ' Only two AssRef rows are built, indices 1 and 2.
            tbox2_AssRefName(i) = New TextBox
            tbox2_AssRefName(i).Name = "AssRefName." & i
            tbox2_AssRefName(i).Font = datafont
            tbox2_AssRefName(i).Width = colourlength
            AddHandler tbox2_AssRefName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefName(i))
            '
            'add textclub
            '
            tbox2_AssRefClub(i) = New TextBox
            tbox2_AssRefClub(i).Name = "AssRefClub." & i
            tbox2_AssRefClub(i).Font = datafont
            tbox2_AssRefClub(i).Width = clublengthS
            AddHandler tbox2_AssRefClub(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefClub(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefClub(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefClub(i))
            '
            'add textlevel
            '
            tbox2_AssRefLevel(i) = New TextBox
            tbox2_AssRefLevel(i).Name = "AssRefLevel." & i
            tbox2_AssRefLevel(i).Font = datafont
            ' The grade box uses the 80-pixel short licence width.
            tbox2_AssRefLevel(i).Width = licencelengthS
            AddHandler tbox2_AssRefLevel(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefLevel(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefLevel(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefLevel(i))
            '
            'add textage
            '
            tbox2_AssRefAge(i) = New TextBox
            tbox2_AssRefAge(i).Name = "AssRefAge." & i
            tbox2_AssRefAge(i).Font = datafont
            tbox2_AssRefAge(i).Width = agelength
            AddHandler tbox2_AssRefAge(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefAge(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefAge(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefAge(i))

        Next
        'Arrange position
        lbl2_AssRef.Location = New Point(5, 5)
        ' Columns chain left to right from the heading: name, club, grade, age, each 10 pixels
        ' after the row-1 box of the column before.
        lbl2_AssRefName.Location = New Point(lbl2_AssRef.Location.X + lbl2_AssRef.Width + 10, 2)
        tbox2_AssRefName(1).Location = New Point(lbl2_AssRefName.Location.X, lbl2_AssRefName.Location.Y + lbl2_AssRefName.Height)
        tbox2_AssRefName(2).Location = New Point(lbl2_AssRefName.Location.X, tbox2_AssRefName(1).Location.Y + tbox2_AssRefName(1).Height + 5)
        lbl2_AssRefClub.Location = New Point(tbox2_AssRefName(1).Location.X + tbox2_AssRefName(1).Width + 10, 2)
        tbox2_AssRefClub(1).Location = New Point(lbl2_AssRefClub.Location.X, lbl2_AssRefClub.Location.Y + lbl2_AssRefClub.Height)
        tbox2_AssRefClub(2).Location = New Point(lbl2_AssRefClub.Location.X, tbox2_AssRefClub(1).Location.Y + tbox2_AssRefClub(1).Height + 5)
        lbl2_AssRefLevel.Location = New Point(tbox2_AssRefClub(1).Location.X + tbox2_AssRefClub(1).Width + 10, 2)
        tbox2_AssRefLevel(1).Location = New Point(lbl2_AssRefLevel.Location.X, lbl2_AssRefLevel.Location.Y + lbl2_AssRefLevel.Height)
        tbox2_AssRefLevel(2).Location = New Point(lbl2_AssRefLevel.Location.X, tbox2_AssRefLevel(1).Location.Y + tbox2_AssRefLevel(1).Height + 5)
        lbl2_AssRefAge.Location = New Point(tbox2_AssRefLevel(1).Location.X + tbox2_AssRefLevel(1).Width + 10, 2)
        tbox2_AssRefAge(1).Location = New Point(lbl2_AssRefAge.Location.X, lbl2_AssRefAge.Location.Y + lbl2_AssRefAge.Height)
        tbox2_AssRefAge(2).Location = New Point(lbl2_AssRefAge.Location.X, tbox2_AssRefAge(1).Location.Y + tbox2_AssRefAge(1).Height + 5)
        ' The panel ends 5 pixels past the age column, the rightmost.
        pnl2_AssRef.Width = tbox2_AssRefAge(1).Location.X + tbox2_AssRefAge(1).Width + 5
        ' The bottom is taken from the second age box's top plus a box height; all AssRef boxes
        ' share one font, so the grade box's height equals the age box's height.
        pnl2_AssRef.Height = tbox2_AssRefAge(2).Location.Y + tbox2_AssRefLevel(2).Height + 5
        ' The heading's bottom lines up with the first name box's bottom.
        lbl2_AssRef.Location = New Point(lbl2_AssRef.Location.X, tbox2_AssRefName(1).Location.Y + tbox2_AssRefName(1).Height - lbl2_AssRef.Height)

        pnl2_AssRef.Visible = False

        'pnl2_AddInfo
        '
        thisPanel = pnl2_AddInfo
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_AddInfo
        '
        lbl2_AddInfo.Font = lblPanelfont
        ' The heading spans two lines like the parents heading.
        lbl2_AddInfo.Text = "Additional" & vbCrLf & "Info:"
        lbl2_AddInfo.AutoSize = True
        pnl2_AddInfo.Controls.Add(lbl2_AddInfo)
        '
        ' tbox2_AddInfo
        '
        tbox2_AddInfo.Name = "AddInfo.1"
        tbox2_AddInfo.Font = datafont
        tbox2_AddInfo.Width = insertinfolength
        ' The box is given a 50-pixel height and set to Multiline, which lets it hold more than
        ' one line of text in that space.
        tbox2_AddInfo.Height = insertinfoheight
        tbox2_AddInfo.Multiline = True
        AddHandler tbox2_AddInfo.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_AddInfo.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_AddInfo.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        pnl2_AddInfo.Controls.Add(tbox2_AddInfo)
        'Arrange position
        lbl2_AddInfo.Location = New Point(5, 5)
        ' The box starts 10 pixels right of the heading and 5 from the top.
        tbox2_AddInfo.Location = New Point(lbl2_AddInfo.Location.X + lbl2_AddInfo.Width + 10, 5)
        ' The panel width ends 5 pixels past the box; with a 500-pixel box that is its X plus 505.
        pnl2_AddInfo.Width = tbox2_AddInfo.Location.X + tbox2_AddInfo.Width + 5
        ' With the box at Y 5 and 50 tall the panel is 5 + 50 + 5 = 60 pixels high.
        pnl2_AddInfo.Height = tbox2_AddInfo.Location.Y + tbox2_AddInfo.Height + 5
        ' The heading is moved to a fixed Y of 15, after the panel size is set, so the label's
        ' position does not affect the panel height.
        lbl2_AddInfo.Location = New Point(lbl2_AddInfo.Location.X, 15)

        ' The additional info panel is hidden like the rest.
        pnl2_AddInfo.Visible = False

        'pnl2_NationalFlag
        '
        thisPanel = pnl2_NationalFlag
        thisPanel.BorderStyle = thisBorderStyle
        thisPanel.BackColor = thisDefaultColor
        pnl_FormDataInfo.Controls.Add(thisPanel)
        '
        ' lbl2_NationalFlag
        '
        lbl2_NationalFlag.Font = lblPanelfont
        ' The flag panel holds two picture boxes, each with a text box under it as a caption.
        lbl2_NationalFlag.Text = "National Flag:"
        lbl2_NationalFlag.AutoSize = True
        pnl2_NationalFlag.Controls.Add(lbl2_NationalFlag)
        '
        ' pbox2_NationalFlag
        '
        For i = 1 To 2
            ' Two flag slots are created, each a new PictureBox and a new TextBox stored at the
            ' same index.
            pbox2_NationalFlag(i) = New PictureBox
            ' Each picture box is fixed at 143 by 84 pixels.
            pbox2_NationalFlag(i).Size = New System.Drawing.Size(143, 84)

            pbox2_NationalFlag(i).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            ' StretchImage scales whatever image is assigned to fill the 143 by 84 frame, so
            ' images of any size fit without changing the layout.
            pbox2_NationalFlag(i).SizeMode = PictureBoxSizeMode.StretchImage
            pnl2_NationalFlag.Controls.Add(pbox2_NationalFlag(i))
            ' Unlike the data boxes in other panels, these caption boxes get no Name and none of
            ' the shared handlers here.
            tbox2_NationalFlag(i) = New TextBox
            tbox2_NationalFlag(i).Font = datafont
            ' Each caption starts with the text Australia and is 150 pixels wide, taken from
            ' phonelength.
            tbox2_NationalFlag(i).Text = "Australia"
            tbox2_NationalFlag(i).Width = phonelength
            pnl2_NationalFlag.Controls.Add(tbox2_NationalFlag(i))
        Next
        'Arrange position
        lbl2_NationalFlag.Location = New Point(5, 5)
        ' The first picture starts 10 pixels right of the heading and 5 pixels from the top.
        pbox2_NationalFlag(1).Location = New Point(lbl2_NationalFlag.Location.X + lbl2_NationalFlag.Width + 10, 5)
        ' The caption box sits 5 px under the picture and uses its left edge. The panel is sized
        ' from the second caption box, so the picture's width must not exceed the box's width.
        tbox2_NationalFlag(1).Location = New Point(pbox2_NationalFlag(1).Location.X, pbox2_NationalFlag(1).Location.Y + pbox2_NationalFlag(1).Height + 5)
        ' The second picture starts 10 pixels past the first caption box's right edge, so the
        ' caption width, not the picture width, sets the spacing between slots.
        pbox2_NationalFlag(2).Location = New Point(tbox2_NationalFlag(1).Location.X + tbox2_NationalFlag(1).Width + 10, 5)
        ' The second caption sits under the second picture using the same 5-pixel gap; with the
        ' picture at Y 5 and 84 tall, both captions start at Y 94.
        tbox2_NationalFlag(2).Location = New Point(pbox2_NationalFlag(2).Location.X, pbox2_NationalFlag(2).Location.Y + pbox2_NationalFlag(2).Height + 5)
        ' The panel width ends 5 pixels past the second caption box's right edge.
        pnl2_NationalFlag.Width = tbox2_NationalFlag(2).Location.X + tbox2_NationalFlag(2).Width + 5
        ' The height uses the first caption; both captions share one Y and font, so either gives
        ' the same bottom, namely 94 plus the caption's height plus 5.
        pnl2_NationalFlag.Height = tbox2_NationalFlag(1).Location.Y + tbox2_NationalFlag(1).Height + 5
        ' As in the additional info panel, the heading is then set to a fixed Y of 15.
        lbl2_NationalFlag.Location = New Point(lbl2_NationalFlag.Location.X, 15)

        ' The flag panel is hidden last, so every panel built by this method ends up invisible.
        pnl2_NationalFlag.Visible = False
    End Sub


End Class
