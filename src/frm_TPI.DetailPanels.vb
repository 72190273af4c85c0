' Builds the detail panels of the TPI form on load: ponies, trainer, parents or guardians, grooms,
' arena party, assistant referees and additional information, each a bordered panel placed inside
' pnl_FormDataInfo. Every builder follows the same steps: it styles its panel and adds it, gives
' it a left header label, adds column labels, then creates text boxes row by row. It names each
' box as a field key, a dot and a 1-based row number, and hooks every box to the same shared
' MouseDown, KeyPress and Leave handlers. Row counts come from Comp.NumRidersInUnit for the
' per-rider panels and are fixed for the rest, while Comp.Type picks singular or plural header
' text. Each builder ends by setting the panel height and the header's vertical position, which
' must come after the labels and boxes exist because both are computed from their heights; only
' these heights and header positions are set here.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form


#Region "Form Data Information (Panel) Subroutines for Creating Panels and Labels, and Textboxes on Form Load that are displayed on both the Organization TPI and Athlete TPI forms [Trainer, Ponies, Parents, Grooms, Arena Party]"

    ''' <summary>
    ''' Builds the ponies panel with one row of six boxes (name, licence, age, height, gender,
    ''' owner) per rider, using the caller's border, colour and three fonts. Each text-box array
    ''' must reach at least index NumRidersInUnit, and the count must be at least 1, because the
    ''' sizing at the end reads element 1, which the loop does not create when the count is 0.
    ''' </summary>
    Private Sub CreatePoniesPanel(ByVal myBorders As BorderStyle, ByVal myBackColor As Color, ByVal fontDefaultLeftHeaderLabel As Font, ByVal fontDefaultLabel As Font, _
                                  ByVal fontDefaultTextBox As Font)

        '   Panel:
        pnl2_Ponies.BorderStyle = myBorders
        pnl2_Ponies.BackColor = myBackColor
        ' The panel goes into pnl_FormDataInfo, while every label and box below goes into
        ' pnl2_Ponies, so moving or hiding pnl2_Ponies carries the whole block with it.
        pnl_FormDataInfo.Controls.Add(pnl2_Ponies)

        '      Panel Label:
        lbl2_Ponies.Font = fontDefaultLeftHeaderLabel
        ' Header wording follows Comp.Type: "Ind" gives the singular and "Pair" or "Team" the
        ' plural; any other value matches neither line and leaves the text as it was before this
        ' call.
        If Comp.Type = "Ind" Then lbl2_Ponies.Text = "Pony:"
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then lbl2_Ponies.Text = "Ponies:"
        ' AutoSize makes the header's Height follow its font and text, and the header position
        ' computed at the end of the method depends on that height.
        lbl2_Ponies.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_Ponies)

        '      Column Labels across top of Panel: "Name", "Licence", "Age", "Height", "Gender", "Owner"
        lbl2_PonyName.Font = fontDefaultLabel
        ' Column labels use the plain label font and the header uses the left-header font; all are
        ' AutoSize, so their sizes follow their text.
        lbl2_PonyName.Text = "Name:"
        lbl2_PonyName.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyName)

        lbl2_PonyLicence.Font = fontDefaultLabel
        lbl2_PonyLicence.Text = "Licence:"
        lbl2_PonyLicence.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyLicence)

        lbl2_PonyAge.Font = fontDefaultLabel
        lbl2_PonyAge.Text = "Age/Born:"
        lbl2_PonyAge.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyAge)

        lbl2_PonyHeight.Font = fontDefaultLabel
        lbl2_PonyHeight.Text = "Height:"
        lbl2_PonyHeight.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyHeight)

        lbl2_PonySex.Font = fontDefaultLabel
        lbl2_PonySex.Text = "Gender:"
        lbl2_PonySex.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonySex)

        lbl2_PonyOwner.Font = fontDefaultLabel
        lbl2_PonyOwner.Text = "Owner:"
        lbl2_PonyOwner.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyOwner)

        ' One row per rider: with a count of 3, indexes 1, 2 and 3 of each array are filled and
        ' index 0 is never touched. The upper bound is read once when the loop starts.
        For n As Integer = 1 To Comp.NumRidersInUnit()
            '      Textbox: Pony Name
            tbox2_PonyName(n) = New TextBox
            ' The name is a field key, a dot and the row number, e.g. "PonyName.2" for the second
            ' rider's pony. Every box shares the same handlers, so this name is the only per-box
            ' value set here that tells the boxes apart.
            tbox2_PonyName(n).Name = "PonyName." & n
            tbox2_PonyName(n).Font = fontDefaultTextBox
            ' AddHandler adds a handler rather than replacing one, so a box that is given these
            ' handlers twice raises each event twice.
            AddHandler tbox2_PonyName(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyName(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyName(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyName(n))

            '      Textbox: Pony Licence
            tbox2_PonyLicence(n) = New TextBox
            tbox2_PonyLicence(n).Name = "PonyLicence." & n
            tbox2_PonyLicence(n).Font = fontDefaultTextBox
            AddHandler tbox2_PonyLicence(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyLicence(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyLicence(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyLicence(n))

            '      Textbox: Pony Age/Colt (when born)
            tbox2_PonyAge(n) = New TextBox
            tbox2_PonyAge(n).Name = "PonyAge." & n
            tbox2_PonyAge(n).Font = fontDefaultTextBox
            AddHandler tbox2_PonyAge(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyAge(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyAge(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyAge(n))

            '      Textbox: Pony Height
            tbox2_PonyHeight(n) = New TextBox
            tbox2_PonyHeight(n).Name = "PonyHeight." & n
            tbox2_PonyHeight(n).Font = fontDefaultTextBox
            AddHandler tbox2_PonyHeight(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyHeight(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyHeight(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyHeight(n))

            '      Textbox: Pony Gender
            tbox2_PonySex(n) = New TextBox
            tbox2_PonySex(n).Name = "PonySex." & n
            tbox2_PonySex(n).Font = fontDefaultTextBox
            AddHandler tbox2_PonySex(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonySex(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonySex(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonySex(n))

            '      Textbox: Pony Owner
            tbox2_PonyOwner(n) = New TextBox
            tbox2_PonyOwner(n).Name = "PonyOwner." & n
            tbox2_PonyOwner(n).Font = fontDefaultTextBox
            AddHandler tbox2_PonyOwner(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyOwner(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyOwner(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyOwner(n))
        Next n

        ' The height is a 2-pixel top margin, the column label row, then one slot of box height
        ' plus a 5-pixel gap per rider. With a 13-pixel label, 20-pixel boxes and 3 riders it
        ' comes to 2 + 13 + 3 × 25 = 90.
        pnl2_Ponies.Height = 2 + lbl2_PonyName.Height + (Comp.NumRidersInUnit() * (tbox2_PonyName(1).Height + 5))
        ' The header sits at X 5, with its bottom edge at 2 + label height + box height, the foot
        ' of the first row's box when rows start under the column labels. With the numbers above
        ' and a 15-pixel header: 2 + 13 + 25 − 15 − 5 = 20, so the header spans 20 to 35.
        lbl2_Ponies.Location = New Point(5, 2 + lbl2_PonyName.Height + (1 * (tbox2_PonyName(1).Height + 5)) - lbl2_Ponies.Height - 5)

    End Sub

    ''' <summary>
    ''' Builds the single-row trainer panel (name, club, licence, age, phone, email). These boxes
    ''' are plain fields, not arrays, and each call makes new TextBox objects for them, so a second
    ''' call would leave the earlier boxes in the panel while the fields point only to the new ones.
    ''' </summary>
    Private Sub CreateTrainerPanel(ByVal myBorders As BorderStyle, ByVal myBackColor As Color, ByVal fontDefaultLeftHeaderLabel As Font, ByVal fontDefaultLabel As Font, _
                                   ByVal fontDefaultTextBox As Font)

        '   Panel:
        pnl2_Trainer.BorderStyle = myBorders
        pnl2_Trainer.BackColor = myBackColor
        pnl_FormDataInfo.Controls.Add(pnl2_Trainer)
        '      Panel Label:
        lbl2_Trainer.Font = fontDefaultLeftHeaderLabel
        lbl2_Trainer.Text = "Trainer:"
        lbl2_Trainer.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_Trainer)

        '   Column Labels across top of Panel: "Name", "Club", "Licence", "Age", "Phone", "Email"
        lbl2_TrainerName.Font = fontDefaultLabel
        lbl2_TrainerName.Text = "Name:"
        lbl2_TrainerName.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerName)

        lbl2_TrainerClub.Font = fontDefaultLabel
        lbl2_TrainerClub.Text = "Club:"
        lbl2_TrainerClub.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerClub)

        lbl2_TrainerLicence.Font = fontDefaultLabel
        lbl2_TrainerLicence.Text = "Licence:"
        lbl2_TrainerLicence.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerLicence)

        lbl2_TrainerAge.Font = fontDefaultLabel
        lbl2_TrainerAge.Text = "Age/Born:"
        lbl2_TrainerAge.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerAge)

        lbl2_TrainerPhone.Font = fontDefaultLabel
        lbl2_TrainerPhone.Text = "Phone:"
        lbl2_TrainerPhone.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerPhone)

        lbl2_TrainerEmail.Font = fontDefaultLabel
        lbl2_TrainerEmail.Text = "Email:"
        lbl2_TrainerEmail.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerEmail)

        '   Textboxes:
        '      Trainer name
        tbox2_TrainerName = New TextBox
        ' Using index 1 keeps the trainer names in the same "Key.n" form as the boxes of the
        ' multi-row panels.
        tbox2_TrainerName.Name = "TrainerName." & 1 'Single Trainer therefore index is always 1
        tbox2_TrainerName.Font = fontDefaultTextBox
        AddHandler tbox2_TrainerName.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerName.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerName.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerName)

        '      Trainer club
        tbox2_TrainerClub = New TextBox
        tbox2_TrainerClub.Name = "TrainerClub." & 1 'Single Trainer therefore index is always 1
        tbox2_TrainerClub.Font = fontDefaultTextBox
        AddHandler tbox2_TrainerClub.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerClub.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerClub.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerClub)

        '      Trainer licence
        tbox2_TrainerLicence = New TextBox
        tbox2_TrainerLicence.Name = "TrainerLicence." & 1 'Single Trainer therefore index is always 1
        tbox2_TrainerLicence.Font = fontDefaultTextBox
        AddHandler tbox2_TrainerLicence.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerLicence.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerLicence.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerLicence)

        '      Trainer age (when born)
        tbox2_TrainerAge = New TextBox
        tbox2_TrainerAge.Name = "TrainerAge." & 1 'Single Trainer therefore index is always 1
        tbox2_TrainerAge.Font = fontDefaultTextBox
        AddHandler tbox2_TrainerAge.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerAge.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerAge.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerAge)

        '      Trainer phone
        tbox2_TrainerPhone = New TextBox
        tbox2_TrainerPhone.Name = "TrainerPhone." & 1 'Single Trainer therefore index is always 1
        tbox2_TrainerPhone.Font = fontDefaultTextBox
        AddHandler tbox2_TrainerPhone.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerPhone.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerPhone.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerPhone)

        '      Trainer email
        tbox2_TrainerEmail = New TextBox
        tbox2_TrainerEmail.Name = "TrainerEmail." & 1 'Single Trainer therefore index is always 1
        tbox2_TrainerEmail.Font = fontDefaultTextBox
        AddHandler tbox2_TrainerEmail.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerEmail.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerEmail.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerEmail)
        ' One row only: 2 + label height + box height + 5, which is the multi-row formula with a
        ' count of 1, e.g. 2 + 13 + 20 + 5 = 40.
        pnl2_Trainer.Height = 2 + lbl2_TrainerName.Height + tbox2_TrainerName.Height + 5
        ' The factor 1 keeps this formula the same as the other panels' one-row case, so the
        ' header's bottom lines up with the bottom of the only row of boxes.
        lbl2_Trainer.Location = New Point(5, 2 + lbl2_TrainerName.Height + (1 * (tbox2_TrainerName.Height + 5)) - lbl2_Trainer.Height - 5)

    End Sub

    ''' <summary>
    ''' Builds the parent or guardian panel: one row of name, phone and email boxes per rider, under
    ''' the same count and array rules as the ponies panel.
    ''' </summary>
    Private Sub CreateParentsPanel(ByVal myBorders As BorderStyle, ByVal myBackColor As Color, ByVal fontDefaultLeftHeaderLabel As Font, ByVal fontDefaultLabel As Font, _
                                   ByVal fontDefaultTextBox As Font)

        '   Panel:
        pnl2_Parents.BorderStyle = myBorders
        pnl2_Parents.BackColor = myBackColor
        pnl_FormDataInfo.Controls.Add(pnl2_Parents)

        '      Panel Label:
        lbl2_Parents.Font = fontDefaultLeftHeaderLabel
        ' The singular header is one line and is aligned to the first row below.
        If Comp.Type = "Ind" Then lbl2_Parents.Text = "Parent/Guardian:"

        ' For pairs and teams the header is split over two lines, which makes it taller, and that
        ' is why its position is computed differently at the end.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then lbl2_Parents.Text = "Parents" & ControlChars.NewLine & "Guardians:"
        lbl2_Parents.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_Parents)

        '   Column Labels across top of Panel: "Name", "Phone", "Email"
        lbl2_ParentName.Font = fontDefaultLabel
        lbl2_ParentName.Text = "Name:"
        lbl2_ParentName.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentName)

        lbl2_ParentPhone.Font = fontDefaultLabel
        lbl2_ParentPhone.Text = "Phone:"
        lbl2_ParentPhone.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentPhone)

        lbl2_ParentEmail.Font = fontDefaultLabel
        lbl2_ParentEmail.Text = "Email:"
        lbl2_ParentEmail.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentEmail)

        '   For each Pony ("Rider") in the TPI create a set of Parents
        '   Textboxes:
        For n As Integer = 1 To Comp.NumRidersInUnit()
            '      Parent name
            tbox2_ParentName(n) = New TextBox
            ' These boxes carry the "Guardian" key, not "Parent", so anything that finds them by
            ' name must use GuardianName, GuardianPhone and GuardianEmail.
            tbox2_ParentName(n).Name = "GuardianName." & n
            tbox2_ParentName(n).Font = fontDefaultTextBox
            AddHandler tbox2_ParentName(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentName(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentName(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Parents.Controls.Add(tbox2_ParentName(n))

            '      Parent phone
            tbox2_ParentPhone(n) = New TextBox
            tbox2_ParentPhone(n).Name = "GuardianPhone." & n
            tbox2_ParentPhone(n).Font = fontDefaultTextBox
            AddHandler tbox2_ParentPhone(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentPhone(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentPhone(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Parents.Controls.Add(tbox2_ParentPhone(n))

            '      Parent email
            tbox2_ParentEmail(n) = New TextBox
            tbox2_ParentEmail(n).Name = "GuardianEmail." & n
            tbox2_ParentEmail(n).Font = fontDefaultTextBox
            AddHandler tbox2_ParentEmail(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentEmail(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentEmail(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Parents.Controls.Add(tbox2_ParentEmail(n))
        Next n

        ' Same sizing as the ponies panel: one box-plus-gap slot per rider under the 2-pixel
        ' margin and the column label row.
        pnl2_Parents.Height = 2 + lbl2_ParentName.Height + (Comp.NumRidersInUnit() * (tbox2_ParentName(1).Height + 5))
        If Comp.Type = "Ind" Then lbl2_Parents.Location = New Point(5, 2 + lbl2_ParentName.Height + (1 * (tbox2_ParentName(1).Height + 5)) - lbl2_Parents.Height - 5)
        ' The two-line header is aligned to the foot of the second row's box so that its extra
        ' line fits above. With a 13-pixel column label, 20-pixel boxes and a 30-pixel header: 2 +
        ' 13 + 50 − 30 − 5 = 30. If Comp.Type matches none of the three values, neither line runs
        ' and the header keeps its earlier location.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then lbl2_Parents.Location = New Point(5, 2 + lbl2_ParentName.Height + (2 * (tbox2_ParentName(1).Height + 5)) - lbl2_Parents.Height - 5)

    End Sub

    ''' <summary>
    ''' Builds the groom panel: one row of name, phone and email boxes per rider, with the same
    ''' array, count and sizing rules as the ponies panel.
    ''' </summary>
    Private Sub CreateGroomsPanel(ByVal myBorders As BorderStyle, ByVal myBackColor As Color, ByVal fontDefaultLeftHeaderLabel As Font, ByVal fontDefaultLabel As Font, _
                                  ByVal fontDefaultTextBox As Font)

        '   Panel:
        pnl2_Grooms.BorderStyle = myBorders
        pnl2_Grooms.BackColor = myBackColor
        pnl_FormDataInfo.Controls.Add(pnl2_Grooms)

        '      Panel Label:
        lbl2_Grooms.Font = fontDefaultLeftHeaderLabel
        ' Singular or plural wording follows Comp.Type, and any other value leaves the text
        ' unchanged.
        If Comp.Type = "Ind" Then lbl2_Grooms.Text = "Groom:"
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then lbl2_Grooms.Text = "Grooms:"
        lbl2_Grooms.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_Grooms)

        '      Column Labels across top of Panel: "Name", "Phone", "Email"
        lbl2_GroomName.Font = fontDefaultLabel
        lbl2_GroomName.Text = "Name:"
        lbl2_GroomName.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomName)

        lbl2_GroomPhone.Font = fontDefaultLabel
        lbl2_GroomPhone.Text = "Phone:"
        lbl2_GroomPhone.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomPhone)

        lbl2_GroomEmail.Font = fontDefaultLabel
        lbl2_GroomEmail.Text = "Email:"
        lbl2_GroomEmail.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomEmail)

        '   For each Pony ("Rider") in the TPI create a set of Grooms
        '   Textboxes:
        For n As Integer = 1 To Comp.NumRidersInUnit()
            '      Groom name
            tbox2_GroomName(n) = New TextBox
            ' Keys are "GroomName", "GroomPhone" and "GroomEmail" with the row number, e.g.
            ' "GroomPhone.1" for the first rider.
            tbox2_GroomName(n).Name = "GroomName." & n
            tbox2_GroomName(n).Font = fontDefaultTextBox
            AddHandler tbox2_GroomName(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomName(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomName(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomName(n))

            '      Groom phone
            tbox2_GroomPhone(n) = New TextBox
            tbox2_GroomPhone(n).Name = "GroomPhone." & n
            tbox2_GroomPhone(n).Font = fontDefaultTextBox
            AddHandler tbox2_GroomPhone(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomPhone(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomPhone(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomPhone(n))

            '      Groom email
            tbox2_GroomEmail(n) = New TextBox
            tbox2_GroomEmail(n).Name = "GroomEmail." & n
            tbox2_GroomEmail(n).Font = fontDefaultTextBox
            AddHandler tbox2_GroomEmail(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomEmail(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomEmail(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomEmail(n))
        Next n

        ' The formula matches the ponies panel, so with the same fonts and rider count both panels
        ' come out the same height.
        pnl2_Grooms.Height = 2 + lbl2_GroomName.Height + (Comp.NumRidersInUnit() * (tbox2_GroomName(1).Height + 5))
        ' The header is one line in both wordings, so it is always aligned to the first row.
        lbl2_Grooms.Location = New Point(5, 2 + lbl2_GroomName.Height + (1 * (tbox2_GroomName(1).Height + 5)) - lbl2_Grooms.Height - 5)

    End Sub


    'Create the Panel and Labels and Textboxes
    Private Sub CreatePartyPanel(ByVal myBorders As BorderStyle, ByVal myBackColor As Color, ByVal fontDefaultLeftHeaderLabel As Font, ByVal fontDefaultLabel As Font, _
                                 ByVal fontDefaultTextBox As Font)


        '   Panel:
        pnl2_ArenaParty.BorderStyle = myBorders
        ' The arena party has exactly two rows whatever Comp holds, so its arrays need index 2 and
        ' nothing in this method depends on NumRidersInUnit or Comp.Type.
        pnl2_ArenaParty.BackColor = myBackColor
        pnl_FormDataInfo.Controls.Add(pnl2_ArenaParty)
        '      Panel Label:
        lbl2_ArenaParty.Font = fontDefaultLeftHeaderLabel
        ' The header is always two lines, which is why it is aligned to the second row at the end.
        lbl2_ArenaParty.Text = "Arena" & ControlChars.NewLine & "Party:"
        lbl2_ArenaParty.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaParty)

        '   Column Labels across top of Panel: "Name", "Club"
        lbl2_ArenaPartyName.Font = fontDefaultLabel
        lbl2_ArenaPartyName.Text = "Name:"
        lbl2_ArenaPartyName.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaPartyName)

        lbl2_ArenaPartyClub.Font = fontDefaultLabel
        lbl2_ArenaPartyClub.Text = "Club:"
        lbl2_ArenaPartyClub.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaPartyClub)

        '   Textboxes:
        For n As Integer = 1 To 2
            '      Arena party name
            tbox2_ArenaPartyName(n) = New TextBox
            ' Rows 1 and 2 give "ArenaPartyName.1" and "ArenaPartyName.2", and the club boxes
            ' follow the same pattern.
            tbox2_ArenaPartyName(n).Name = "ArenaPartyName." & n
            tbox2_ArenaPartyName(n).Font = fontDefaultTextBox
            AddHandler tbox2_ArenaPartyName(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ArenaPartyName(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ArenaPartyName(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_ArenaParty.Controls.Add(tbox2_ArenaPartyName(n))

            '      Arena party club
            tbox2_ArenaPartyClub(n) = New TextBox
            tbox2_ArenaPartyClub(n).Name = "ArenaPartyClub." & n
            tbox2_ArenaPartyClub(n).Font = fontDefaultTextBox
            AddHandler tbox2_ArenaPartyClub(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ArenaPartyClub(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ArenaPartyClub(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_ArenaParty.Controls.Add(tbox2_ArenaPartyClub(n))

        Next n

        ' Fixed height for two rows: with a 13-pixel column label and 20-pixel boxes, 2 + 13 + 2 ×
        ' 25 = 65.
        pnl2_ArenaParty.Height = 2 + lbl2_ArenaPartyName.Height + (2 * (tbox2_ArenaPartyName(1).Height + 5))
        ' The header's bottom falls at the foot of the second row's box; a 30-pixel header would
        ' start at 2 + 13 + 50 − 30 − 5 = 30.
        lbl2_ArenaParty.Location = New Point(5, 2 + lbl2_ArenaPartyName.Height + (2 * (tbox2_ArenaPartyName(1).Height + 5)) - lbl2_ArenaParty.Height - 5)
    End Sub

    ''' <summary>
    ''' Builds the assistant referee panel: two fixed rows (referees 1 and 2) of name, club, grade
    ''' and age boxes, named "AssRefName.n", "AssRefClub.n", "AssRefLevel.n" and "AssRefAge.n".
    ''' Each call adds new boxes and handlers, so call it once per form.
    ''' </summary>
    Private Sub CreateAssRefPanel(ByVal myBorders As BorderStyle, ByVal myBackColor As Color, ByVal fontDefaultLeftHeaderLabel As Font, ByVal fontDefaultLabel As Font, _
                                  ByVal fontDefaultTextBox As Font)

        '   Panel:
        pnl2_AssRef.BorderStyle = myBorders
        pnl2_AssRef.BackColor = myBackColor
        pnl_FormDataInfo.Controls.Add(pnl2_AssRef)
        '      Panel Label:
        lbl2_AssRef.Font = fontDefaultLeftHeaderLabel
        ' The two-line header is what makes the second-row alignment at the end fit, as in the
        ' arena party panel.
        lbl2_AssRef.Text = "Assistant" & ControlChars.NewLine & "Referees:"
        lbl2_AssRef.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRef)

        '   Column Labels across top of Panel: "Name", "Club", "Grade", "Age"
        lbl2_AssRefName.Font = fontDefaultLabel
        lbl2_AssRefName.Text = "Name:"
        lbl2_AssRefName.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefName)

        lbl2_AssRefClub.Font = fontDefaultLabel
        lbl2_AssRefClub.Text = "Club:"
        lbl2_AssRefClub.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefClub)

        lbl2_AssRefLevel.Font = fontDefaultLabel
        lbl2_AssRefLevel.Text = "Grade:"
        lbl2_AssRefLevel.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefLevel)

        lbl2_AssRefAge.Font = fontDefaultLabel
        lbl2_AssRefAge.Text = "Age/Born:"
        lbl2_AssRefAge.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefAge)

        '   Textboxes:
        For n As Integer = 1 To 2
            '      Assistant referee name
            tbox2_AssRefName(n) = New TextBox
            ' Both rows are created on every call, so tbox2_AssRefName(1) always exists when the
            ' height is computed.
            tbox2_AssRefName(n).Name = "AssRefName." & n
            tbox2_AssRefName(n).Font = fontDefaultTextBox
            AddHandler tbox2_AssRefName(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefName(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefName(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefName(n))

            '      Assistant referee club
            tbox2_AssRefClub(n) = New TextBox
            tbox2_AssRefClub(n).Name = "AssRefClub." & n
            tbox2_AssRefClub(n).Font = fontDefaultTextBox
            AddHandler tbox2_AssRefClub(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefClub(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefClub(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefClub(n))

            '      Assistant referee grade
            tbox2_AssRefLevel(n) = New TextBox
            tbox2_AssRefLevel(n).Name = "AssRefLevel." & n
            tbox2_AssRefLevel(n).Font = fontDefaultTextBox
            AddHandler tbox2_AssRefLevel(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefLevel(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefLevel(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefLevel(n))

            '      Assistant referee age (when born)
            tbox2_AssRefAge(n) = New TextBox
            tbox2_AssRefAge(n).Name = "AssRefAge." & n
            tbox2_AssRefAge(n).Font = fontDefaultTextBox
            AddHandler tbox2_AssRefAge(n).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefAge(n).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefAge(n).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefAge(n))
        Next n

        ' Fixed at two rows, sized and header-aligned like the arena party panel.
        pnl2_AssRef.Height = 2 + lbl2_AssRefName.Height + (2 * (tbox2_AssRefName(1).Height + 5))
        ' With a 13-pixel column label, 20-pixel boxes and a 30-pixel header, the panel is 65
        ' pixels tall and the header starts at Y 30.
        lbl2_AssRef.Location = New Point(5, 2 + lbl2_AssRefName.Height + (2 * (tbox2_AssRefName(1).Height + 5)) - lbl2_AssRef.Height - 5)
    End Sub

    ''' <summary>
    ''' Builds the additional information panel: one multiline box named "AddInfo.1" after a
    ''' two-line header. The box is as tall as the header (ReDisplayPanelsInternally keeps it so).
    ''' Each call adds new handlers, so call it once per form.
    ''' </summary>
    Private Sub CreateAddInfoPanel(ByVal myBorders As BorderStyle, ByVal myBackColor As Color, ByVal fontDefaultLeftHeaderLabel As Font, ByVal fontDefaultLabel As Font, _
                                   ByVal fontDefaultTextBox As Font)

        '   Panel:
        pnl2_AddInfo.BorderStyle = myBorders
        pnl2_AddInfo.BackColor = myBackColor
        pnl_FormDataInfo.Controls.Add(pnl2_AddInfo)
        '      Panel Label:
        lbl2_AddInfo.Font = fontDefaultLeftHeaderLabel
        ' The header's two lines set the row height, because the box height is copied from this
        ' label further down.
        lbl2_AddInfo.Text = "Additional" & ControlChars.NewLine & "Info:"
        lbl2_AddInfo.AutoSize = True
        pnl2_AddInfo.Controls.Add(lbl2_AddInfo)

        '   Textbox: (Multiline, so that its height can follow the two-line header)
        tbox2_AddInfo.Name = "AddInfo." & 1 'Single box therefore index is always 1
        ' Unlike the other panels, no new box is created here: the existing tbox2_AddInfo is
        ' configured, so the field must already hold a TextBox when this runs.
        tbox2_AddInfo.Font = fontDefaultTextBox
        ' A single-line TextBox keeps a height fixed by its font, so Multiline has to be set
        ' before the height is assigned for that height to take effect.
        tbox2_AddInfo.Multiline = True
        ' The label's Height is read after its font, its text and AutoSize have been set, so it
        ' reflects the two-line header.
        tbox2_AddInfo.Height = lbl2_AddInfo.Height
        AddHandler tbox2_AddInfo.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_AddInfo.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_AddInfo.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_AddInfo.Controls.Add(tbox2_AddInfo)

        ' One row: 5 + box height + 5, with the header level with the box.
        pnl2_AddInfo.Height = 5 + tbox2_AddInfo.Height + 5
        ' With a 30-pixel header, the box is 30 pixels tall and the panel is 5 + 30 + 5 = 40, with
        ' the header's top level with the box's top.
        lbl2_AddInfo.Location = New Point(5, 5)
    End Sub

#End Region 'Form Data Information (Panel) Subroutines for Creating Panels and Labels, and Textboxes on Form Load that are displayed on both the Organization TPI and Athlete TPI forms [Trainer, Ponies, Parents, Grooms, Arena Party]

End Class
