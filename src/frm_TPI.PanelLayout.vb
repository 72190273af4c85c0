' Lays out the data-entry boxes and caption labels of frm_TPI's input panels from the competition
' settings held in Comp. ReDisplayPanels first decides which panels show, stacks them down
' pnl_FormDataInfo and gives them one common width beside the national flag panel. It then calls
' ReDisplayPanelsInternally, which reads each panel's resulting ClientSize.Width to size the boxes
' inside it. Every row of boxes follows the same recipe: default percentage shares that add to
' 100, hidden fields dropped and the rest rescaled back to 100, then pixels handed out left to
' right with a 5-pixel gap after each box. Rider, pony, parent and groom rows repeat once per
' rider, arena party and assistant referee rows twice, and captions are aligned with the first
' row's boxes. Option Strict Off lets the Double results of / and Int be stored straight into
' Integer variables, and that conversion rounds to the nearest whole number with ties going to
' even.
Option Strict Off
Option Explicit On
Partial Public Class frm_TPI
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Sizes, places and shows the boxes inside every panel that ReDisplayPanels has shown. The
	''' panel widths must already be set, because each row's pixel widths come from its panel's
	''' current ClientSize.Width. Control arrays are used from index 1. Each per-rider loop runs
	''' from 1 to Comp.NumRidersInUnit, so those arrays need at least that many entries. Caption
	''' positions are copied from the boxes of row 1, so a panel whose loop places no row leaves its
	''' captions lined up with wherever row 1 was before.
	''' </summary>
	Private Sub ReDisplayPanelsInternally()
        Dim Width As Integer = 0
        ' OtherGap is reserved after every box in a row, including the last one. A row that uses
        ' its whole share therefore ends 5 pixels short of the panel's right edge.
        Dim OtherGap As Integer = 5
        ' MinWidth ends up as the sum of the default shares of the fields actually shown in a row,
        ' and OtherWidth as the sum of the hidden ones. Every row's defaults below add to exactly
        ' 100, so the two always total 100.
        Dim MinWidth As Integer = 0
        Dim OtherWidth As Integer = 0
        ' NewWother is the running x position within the current row; it moves right by each
        ' placed box's width plus OtherGap.
        Dim NewWother As Integer = 0
        ' NumVisible counts the boxes in the current row, so one OtherGap per box can be taken off
        ' the width before shares are applied.
        Dim NumVisible As Integer = 0
        ' TotalFraction adds up the floored percentage shares; 100 minus this total is the amount
        ' lost to flooring, which is handed back to one field.
        Dim TotalFraction As Double = 0
        Dim LabelHeight As Integer = lbl2_PonyName.Height
        Dim TextHeight As Integer = tbox2_UnitName.Height
        ' Too, the height of the first pony name box, is the row pitch for every repeated row in
        ' this method. Each new rider, pony, parent, groom, arena party or assistant referee row
        ' starts Too + 5 pixels below the previous one.
        Dim Too As Integer = tbox2_PonyName(1).Height
        Dim NameLeft As Integer = 0
        ' OtherTop is the y at which the unit name box is placed in every unit-panel layout.
        Dim OtherTop As Integer = 5
        Dim NewLeft As Integer = 0
        Dim NewTop As Integer = 0
        ' TopNameRow is the y just below the unit name box (its top at 5, plus its height, plus
        ' 2). The Ind layouts put their second-row captions here, and the second-row boxes are
        ' pushed down by one label height to make room for them.
        Dim TopNameRow As Integer = ((5 + TextHeight) + 2)
        ' In individual competitions the rider's details live in the unit panel. The eight
        ' optional fields are counted, and that count selects one of three layouts below.
        If Comp.Type = "Ind" Then
            ' Counts the enabled fields among colour, club, licence, age, phone, email, height and
            ' weight, so the result is always between 0 and 8.
            Dim NumUnitInfo As Integer = 0
            If Comp.UseUnitPanelColor Then
                NumUnitInfo += 1
            End If
            If Comp.UseUnitPanelClub Then
                NumUnitInfo += 1
            End If
            If Comp.UseRiderPanelLicence Then
                NumUnitInfo += 1
            End If
            If Comp.UseRiderPanelAge Then
                NumUnitInfo += 1
            End If
            If Comp.UseUnitPanelPhone Then
                NumUnitInfo += 1
            End If
            If Comp.UseUnitPanelEmail Then
                NumUnitInfo += 1
            End If
            If Comp.UseRiderPanelHeight Then
                NumUnitInfo += 1
            End If
            If Comp.UseRiderPanelWeight Then
                NumUnitInfo += 1
            End If
            ' Visibility is set for all eight fields before choosing a layout, so a field that is
            ' turned off is hidden even in a branch that never places it, such as the name-only
            ' case.
            lbl2_UnitColor.Visible = Comp.UseUnitPanelColor
            lbl2_UnitClub.Visible = Comp.UseUnitPanelClub
            lbl2_RiderLicence.Visible = Comp.UseRiderPanelLicence
            lbl2_RiderAge.Visible = Comp.UseRiderPanelAge
            lbl2_UnitPhone.Visible = Comp.UseUnitPanelPhone
            lbl2_UnitEmail.Visible = Comp.UseUnitPanelEmail
            lbl2_RiderHeight.Visible = Comp.UseRiderPanelHeight
            lbl2_RiderWeight.Visible = Comp.UseRiderPanelWeight
            ' The start-number box is only shown or hidden here. No Ind branch below changes its
            ' location; only the name box's left edge allows for its width.
            tbox2_RiderStartNum(1).Visible = Comp.UseRiderStartNumbers
            tbox2_UnitColor.Visible = Comp.UseUnitPanelColor
            tbox2_UnitClub.Visible = Comp.UseUnitPanelClub
            tbox2_RiderLicence(1).Visible = Comp.UseRiderPanelLicence
            tbox2_RiderAge(1).Visible = Comp.UseRiderPanelAge
            tbox2_UnitPhone.Visible = Comp.UseUnitPanelPhone
            tbox2_UnitEmail.Visible = Comp.UseUnitPanelEmail
            tbox2_RiderHeight(1).Visible = Comp.UseRiderPanelHeight
            tbox2_RiderWeight(1).Visible = Comp.UseRiderPanelWeight
            ' 0 fields gives the name alone, 1 to 3 gives the name on the first row and the fields
            ' on a second row, and 4 to 8 gives name, colour and club on the first row with the
            ' rest on the second. Since the count comes from eight flags, no other value can
            ' occur.
            Select Case NumUnitInfo
                Case 0
                    If Not Comp.UseRiderStartNumbers Then
                        ' The name box starts after the unit label plus 15 pixels of margin (5
                        ' before it, 10 after). It moves further right by the start-number box
                        ' width when start numbers are used.
                        NameLeft = ((5 + lbl2_UnitName.Width) + 10)
                    Else
                        NameLeft = ((5 + lbl2_UnitName.Width) + 10 + tbox2_RiderStartNum(1).Width)
                    End If
                    ' With no other fields the name box fills the rest of the row, less one gap.
                    ' Example: ClientSize.Width 600 and a 60-pixel label without start numbers
                    ' give NameLeft 75 and Width 600 - 75 - 5 = 520.
                    Width = (pnl2_Unit.ClientSize.Width - NameLeft - OtherGap)
                    Dim MinNameWidth As Integer = 100
                    ' A 100 percent share leaves MinNameWidth equal to Width, so the name box ends
                    ' exactly OtherGap from the right edge.
                    MinNameWidth = ((Width * MinNameWidth) / 100)
                    tbox2_UnitName.Location = New System.Drawing.Point(NameLeft, OtherTop)
                    tbox2_UnitName.Width = MinNameWidth
                Case 1 To 3
                    If Not Comp.UseRiderStartNumbers Then
                        NameLeft = ((5 + lbl2_UnitName.Width) + 10)
                    Else
                        NameLeft = ((5 + lbl2_UnitName.Width) + 10 + tbox2_RiderStartNum(1).Width)
                    End If
                    Width = (pnl2_Unit.ClientSize.Width - NameLeft - OtherGap)
                    Dim NameFraction As Integer = 100
                    ' The name box gets the whole first row, computed the same way as in the
                    ' name-only case.
                    NameFraction = ((Width * NameFraction) / 100)
                    tbox2_UnitName.Location = New System.Drawing.Point(NameLeft, OtherTop)
                    tbox2_UnitName.Width = NameFraction
                    ' Second-row boxes start at the unit label's margin without the start-number
                    ' offset, so they can begin left of the name box when start numbers are on.
                    NewLeft = ((5 + lbl2_UnitName.Width) + 10)
                    ' The second row sits below the name box, 2 pixels plus one label height
                    ' lower, leaving space for the captions placed at TopNameRow.
                    NewTop = ((tbox2_UnitName.Location.Y + tbox2_UnitName.Height + 2) + LabelHeight)
                    ' Default shares here are colour 20, club 15, licence 10, age 10, phone 10,
                    ' email 15, height 10 and weight 10, which total 100. Each hidden field's
                    ' share is collected in OtherWidth.
                    OtherWidth = 0
                    Dim ColourFraction As Integer = 20
                    If Not Comp.UseUnitPanelColor Then
                        OtherWidth += ColourFraction
                    End If
                    Dim ClubFraction As Integer = 15
                    If Not Comp.UseUnitPanelClub Then
                        OtherWidth += ClubFraction
                    End If
                    Dim LicenceFraction As Integer = 10
                    If Not Comp.UseRiderPanelLicence Then
                        OtherWidth += LicenceFraction
                    End If
                    Dim AgeFraction As Integer = 10
                    If Not Comp.UseRiderPanelAge Then
                        OtherWidth += AgeFraction
                    End If
                    Dim PhoneFraction As Integer = 10
                    If Not Comp.UseUnitPanelPhone Then
                        OtherWidth += PhoneFraction
                    End If
                    Dim EmailFraction As Integer = 15
                    If Not Comp.UseUnitPanelEmail Then
                        OtherWidth += EmailFraction
                    End If
                    Dim HeightFraction As Integer = 10
                    If Not Comp.UseRiderPanelHeight Then
                        OtherWidth += HeightFraction
                    End If
                    Dim WeightFraction As Integer = 10
                    If Not Comp.UseRiderPanelWeight Then
                        OtherWidth += WeightFraction
                    End If
                    ' At least one field is on in this branch, so MinWidth is at least 10 and the
                    ' divisions below never divide by zero.
                    MinWidth = (100 - OtherWidth)
                    ' Each shown field's share becomes its part of MinWidth in percent, floored by
                    ' Int. Example with only colour and club on: MinWidth 35, colour Int(57.14) =
                    ' 57, club Int(42.86) = 42.
                    If Comp.UseUnitPanelColor Then
                        ColourFraction = Int((ColourFraction / MinWidth) * 100)
                    End If
                    If Comp.UseUnitPanelClub Then
                        ClubFraction = Int((ClubFraction / MinWidth) * 100)
                    End If
                    If Comp.UseRiderPanelLicence Then
                        LicenceFraction = Int((LicenceFraction / MinWidth) * 100)
                    End If
                    If Comp.UseRiderPanelAge Then
                        AgeFraction = Int((AgeFraction / MinWidth) * 100)
                    End If
                    If Comp.UseUnitPanelPhone Then
                        PhoneFraction = Int((PhoneFraction / MinWidth) * 100)
                    End If
                    If Comp.UseUnitPanelEmail Then
                        EmailFraction = Int((EmailFraction / MinWidth) * 100)
                    End If
                    If Comp.UseRiderPanelHeight Then
                        HeightFraction = Int((HeightFraction / MinWidth) * 100)
                    End If
                    If Comp.UseRiderPanelWeight Then
                        WeightFraction = Int((WeightFraction / MinWidth) * 100)
                    End If
                    ' Only shown fields are added, because hidden fields still hold their unscaled
                    ' defaults.
                    TotalFraction = 0
                    If Comp.UseUnitPanelColor Then
                        TotalFraction += ColourFraction
                    End If
                    If Comp.UseUnitPanelClub Then
                        TotalFraction += ClubFraction
                    End If
                    If Comp.UseRiderPanelLicence Then
                        TotalFraction += LicenceFraction
                    End If
                    If Comp.UseRiderPanelAge Then
                        TotalFraction += AgeFraction
                    End If
                    If Comp.UseUnitPanelPhone Then
                        TotalFraction += PhoneFraction
                    End If
                    If Comp.UseUnitPanelEmail Then
                        TotalFraction += EmailFraction
                    End If
                    If Comp.UseRiderPanelHeight Then
                        TotalFraction += HeightFraction
                    End If
                    If Comp.UseRiderPanelWeight Then
                        TotalFraction += WeightFraction
                    End If
                    ' The flooring loss goes to the first shown field in the fixed field order, so
                    ' the shares total exactly 100. Only one branch runs, so exactly one field
                    ' takes it. In the example TotalFraction is 99 and colour becomes 58.
                    If Comp.UseUnitPanelColor Then
                        ColourFraction = ColourFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseUnitPanelClub Then
                        ClubFraction = ClubFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseRiderPanelLicence Then
                        LicenceFraction = LicenceFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseRiderPanelAge Then
                        AgeFraction = AgeFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseUnitPanelPhone Then
                        PhoneFraction = PhoneFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseUnitPanelEmail Then
                        EmailFraction = EmailFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseRiderPanelHeight Then
                        HeightFraction = HeightFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseRiderPanelWeight Then
                        WeightFraction = WeightFraction + 100 - CInt(TotalFraction)
                    End If
                    ' Counts the boxes on the second row; the name box is on its own row, so it is
                    ' not counted.
                    NumVisible = 0
                    If Comp.UseUnitPanelColor Then
                        NumVisible += 1
                    End If
                    If Comp.UseUnitPanelClub Then
                        NumVisible += 1
                    End If
                    If Comp.UseRiderPanelLicence Then
                        NumVisible += 1
                    End If
                    If Comp.UseRiderPanelAge Then
                        NumVisible += 1
                    End If
                    If Comp.UseUnitPanelPhone Then
                        NumVisible += 1
                    End If
                    If Comp.UseUnitPanelEmail Then
                        NumVisible += 1
                    End If
                    If Comp.UseRiderPanelHeight Then
                        NumVisible += 1
                    End If
                    If Comp.UseRiderPanelWeight Then
                        NumVisible += 1
                    End If
                    ' Width is what remains after the left margin and one gap per box. In the
                    ' example with ClientSize.Width 600 and a 60-pixel label: NewLeft 75, Width
                    ' 600 - 75 - 10 = 515, colour 515 * 58 / 100 = 298.7 stored as 299, club 216.3
                    ' stored as 216.
                    Width = (pnl2_Unit.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
                    If Comp.UseUnitPanelColor Then
                        ColourFraction = ((Width * ColourFraction) / 100)
                    End If
                    If Comp.UseUnitPanelClub Then
                        ClubFraction = ((Width * ClubFraction) / 100)
                    End If
                    If Comp.UseRiderPanelLicence Then
                        LicenceFraction = ((Width * LicenceFraction) / 100)
                    End If
                    If Comp.UseRiderPanelAge Then
                        AgeFraction = ((Width * AgeFraction) / 100)
                    End If
                    If Comp.UseUnitPanelPhone Then
                        PhoneFraction = ((Width * PhoneFraction) / 100)
                    End If
                    If Comp.UseUnitPanelEmail Then
                        EmailFraction = ((Width * EmailFraction) / 100)
                    End If
                    If Comp.UseRiderPanelHeight Then
                        HeightFraction = ((Width * HeightFraction) / 100)
                    End If
                    If Comp.UseRiderPanelWeight Then
                        WeightFraction = ((Width * WeightFraction) / 100)
                    End If
                    ' Boxes are placed left to right in the fixed field order, each starting where
                    ' the last ended plus the gap. In the example colour sits at x 75 and club at
                    ' 75 + 299 + 5 = 379, ending at 595, which is 5 short of the edge.
                    NewWother = NewLeft
                    If Comp.UseUnitPanelColor Then
                        tbox2_UnitColor.Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_UnitColor.Width = ColourFraction
                        NewWother = (NewWother + ColourFraction + OtherGap)
                    End If
                    If Comp.UseUnitPanelClub Then
                        tbox2_UnitClub.Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_UnitClub.Width = ClubFraction
                        NewWother = (NewWother + ClubFraction + OtherGap)
                    End If
                    If Comp.UseRiderPanelLicence Then
                        tbox2_RiderLicence(1).Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_RiderLicence(1).Width = LicenceFraction
                        NewWother = (NewWother + LicenceFraction + OtherGap)
                    End If
                    If Comp.UseRiderPanelAge Then
                        tbox2_RiderAge(1).Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_RiderAge(1).Width = AgeFraction
                        NewWother = (NewWother + AgeFraction + OtherGap)
                    End If
                    If Comp.UseUnitPanelPhone Then
                        tbox2_UnitPhone.Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_UnitPhone.Width = PhoneFraction
                        NewWother = (NewWother + PhoneFraction + OtherGap)
                    End If
                    If Comp.UseUnitPanelEmail Then
                        tbox2_UnitEmail.Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_UnitEmail.Width = EmailFraction
                        NewWother = (NewWother + EmailFraction + OtherGap)
                    End If
                    If Comp.UseRiderPanelHeight Then
                        tbox2_RiderHeight(1).Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_RiderHeight(1).Width = HeightFraction
                        NewWother = (NewWother + HeightFraction + OtherGap)
                    End If
                    If Comp.UseRiderPanelWeight Then
                        tbox2_RiderWeight(1).Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_RiderWeight(1).Width = WeightFraction
                        NewWother = (NewWother + WeightFraction + OtherGap)
                    End If
                    ' Visibility is set again before the captions are moved, and each shown
                    ' caption takes its box's x at the TopNameRow height between the two rows.
                    lbl2_UnitColor.Visible = Comp.UseUnitPanelColor
                    lbl2_UnitClub.Visible = Comp.UseUnitPanelClub
                    lbl2_RiderLicence.Visible = Comp.UseRiderPanelLicence
                    lbl2_RiderAge.Visible = Comp.UseRiderPanelAge
                    lbl2_UnitPhone.Visible = Comp.UseUnitPanelPhone
                    lbl2_UnitEmail.Visible = Comp.UseUnitPanelEmail
                    lbl2_RiderHeight.Visible = Comp.UseRiderPanelHeight
                    lbl2_RiderWeight.Visible = Comp.UseRiderPanelWeight
                    If Comp.UseUnitPanelColor Then
                        lbl2_UnitColor.Location = New System.Drawing.Point(tbox2_UnitColor.Location.X, TopNameRow)
                    End If
                    If Comp.UseUnitPanelClub Then
                        lbl2_UnitClub.Location = New System.Drawing.Point(tbox2_UnitClub.Location.X, TopNameRow)
                    End If
                    If Comp.UseRiderPanelLicence Then
                        lbl2_RiderLicence.Location = New System.Drawing.Point(tbox2_RiderLicence(1).Location.X, TopNameRow)
                    End If
                    If Comp.UseRiderPanelAge Then
                        lbl2_RiderAge.Location = New System.Drawing.Point(tbox2_RiderAge(1).Location.X, TopNameRow)
                    End If
                    If Comp.UseUnitPanelPhone Then
                        lbl2_UnitPhone.Location = New System.Drawing.Point(tbox2_UnitPhone.Location.X, TopNameRow)
                    End If
                    If Comp.UseUnitPanelEmail Then
                        lbl2_UnitEmail.Location = New System.Drawing.Point(tbox2_UnitEmail.Location.X, TopNameRow)
                    End If
                    If Comp.UseRiderPanelHeight Then
                        lbl2_RiderHeight.Location = New System.Drawing.Point(tbox2_RiderHeight(1).Location.X, TopNameRow)
                    End If
                    If Comp.UseRiderPanelWeight Then
                        lbl2_RiderWeight.Location = New System.Drawing.Point(tbox2_RiderWeight(1).Location.X, TopNameRow)
                    End If
                    ' Raising the captions in the panel's z-order keeps each one drawn over any
                    ' box it overlaps. Hidden captions are raised too, which changes nothing on
                    ' screen.
                    lbl2_UnitColor.BringToFront()
                    lbl2_UnitClub.BringToFront()
                    lbl2_RiderLicence.BringToFront()
                    lbl2_RiderAge.BringToFront()
                    lbl2_UnitPhone.BringToFront()
                    lbl2_UnitEmail.BringToFront()
                    lbl2_RiderHeight.BringToFront()
                    lbl2_RiderWeight.BringToFront()
                ' First row: name 50, colour 30, club 20. The name is always counted, so MinWidth
                ' is at least 50 and never zero.
                Case 4 To 8
                    NewLeft = ((5 + lbl2_UnitName.Width) + 10)
                    ' Colour and club boxes sit one label height below the top so their captions
                    ' fit above them at y 2, while the name box stays at OtherTop.
                    NewTop = (2 + LabelHeight)
                    OtherWidth = 0
                    Dim NameFraction As Integer = 50
                    Dim ColourFraction As Integer = 30
                    If Not Comp.UseUnitPanelColor Then
                        OtherWidth += ColourFraction
                    End If
                    Dim ClubFraction As Integer = 20
                    If Not Comp.UseUnitPanelClub Then
                        OtherWidth += ClubFraction
                    End If
                    MinWidth = (100 - OtherWidth)
                    ' Example with colour on and club off: OtherWidth 20, MinWidth 80, name
                    ' Int(62.5) = 62, colour Int(37.5) = 37.
                    NameFraction = Int((NameFraction / MinWidth) * 100)
                    If Comp.UseUnitPanelColor Then
                        ColourFraction = Int((ColourFraction / MinWidth) * 100)
                    End If
                    If Comp.UseUnitPanelClub Then
                        ClubFraction = Int((ClubFraction / MinWidth) * 100)
                    End If
                    TotalFraction = NameFraction
                    If Comp.UseUnitPanelColor Then
                        TotalFraction += ColourFraction
                    End If
                    If Comp.UseUnitPanelClub Then
                        TotalFraction += ClubFraction
                    End If
                    ' On this row the flooring remainder always goes to the name share; in the
                    ' example TotalFraction is 99, so the name becomes 63.
                    NameFraction = NameFraction + 100 - CInt(TotalFraction)
                    ' NumVisible starts at 1 for the name box, which is always on this row.
                    NumVisible = 1
                    If Comp.UseUnitPanelColor Then
                        NumVisible += 1
                    End If
                    If Comp.UseUnitPanelClub Then
                        NumVisible += 1
                    End If
                    Width = (pnl2_Unit.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
                    NameFraction = ((Width * NameFraction) / 100)
                    If Comp.UseUnitPanelColor Then
                        ColourFraction = ((Width * ColourFraction) / 100)
                    End If
                    If Comp.UseUnitPanelClub Then
                        ClubFraction = ((Width * ClubFraction) / 100)
                    End If
                    ' The loop body touches only single, non-indexed controls, so every pass
                    ' writes the same positions and widths. When NumRidersInUnit is below 1 the
                    ' body never runs and the first row keeps its previous placement.
                    Dim UnitRow As Integer = 0
                    For UnitRow = 1 To Comp.NumRidersInUnit
                        tbox2_UnitName.Visible = True
                        tbox2_UnitName.Location = New System.Drawing.Point(NewLeft, OtherTop)
                        tbox2_UnitName.Width = NameFraction
                        ' The x after the name is taken from the name box itself, which equals
                        ' NewLeft plus the name width plus the gap.
                        NewWother = (tbox2_UnitName.Location.X + NameFraction + OtherGap)
                        lbl2_UnitColor.Visible = Comp.UseUnitPanelColor
                        tbox2_UnitColor.Visible = Comp.UseUnitPanelColor
                        If Comp.UseUnitPanelColor Then
                            tbox2_UnitColor.Location = New System.Drawing.Point(NewWother, NewTop)
                            tbox2_UnitColor.Width = ColourFraction
                            NewWother = (NewWother + ColourFraction + OtherGap)
                        End If
                        lbl2_UnitClub.Visible = Comp.UseUnitPanelClub
                        tbox2_UnitClub.Visible = Comp.UseUnitPanelClub
                        If Comp.UseUnitPanelClub Then
                            tbox2_UnitClub.Location = New System.Drawing.Point(NewWother, NewTop)
                            tbox2_UnitClub.Width = ClubFraction
                            NewWother = (NewWother + ClubFraction + OtherGap)
                        End If
                    Next UnitRow
                    lbl2_UnitColor.Visible = Comp.UseUnitPanelColor
                    lbl2_UnitClub.Visible = Comp.UseUnitPanelClub
                    If Comp.UseUnitPanelColor Then
                        ' Colour and club captions go at y 2, directly above their boxes; the name
                        ' box gets no caption in this layout.
                        lbl2_UnitColor.Location = New System.Drawing.Point(tbox2_UnitColor.Location.X, 2)
                    End If
                    If Comp.UseUnitPanelClub Then
                        lbl2_UnitClub.Location = New System.Drawing.Point(tbox2_UnitClub.Location.X, 2)
                    End If
                    lbl2_UnitColor.BringToFront()
                    lbl2_UnitClub.BringToFront()
                    NewLeft = ((5 + lbl2_UnitName.Width) + 10)
                    ' The second row is measured from where the first row left the name box, so it
                    ' depends on the placement above.
                    NewTop = ((tbox2_UnitName.Location.Y + tbox2_UnitName.Height + 2) + LabelHeight)
                    OtherWidth = 0
                    ' Second-row shares are licence 20, age 15, phone 15, email 30, height 10 and
                    ' weight 10, totalling 100. At least four of the eight fields are on and at
                    ' most two of them can be colour or club, so at least two of these six are on
                    ' and MinWidth is at least 20.
                    Dim LicenceFraction As Integer = 20
                    If Not Comp.UseRiderPanelLicence Then
                        OtherWidth += LicenceFraction
                    End If
                    Dim AgeFraction As Integer = 15
                    If Not Comp.UseRiderPanelAge Then
                        OtherWidth += AgeFraction
                    End If
                    Dim PhoneFraction As Integer = 15
                    If Not Comp.UseUnitPanelPhone Then
                        OtherWidth += PhoneFraction
                    End If
                    Dim EmailFraction As Integer = 30
                    If Not Comp.UseUnitPanelEmail Then
                        OtherWidth += EmailFraction
                    End If
                    Dim HeightFraction As Integer = 10
                    If Not Comp.UseRiderPanelHeight Then
                        OtherWidth += HeightFraction
                    End If
                    Dim WeightFraction As Integer = 10
                    If Not Comp.UseRiderPanelWeight Then
                        OtherWidth += WeightFraction
                    End If
                    MinWidth = (100 - OtherWidth)
                    ' Each shown share is rescaled to its percentage of MinWidth and floored, as
                    ' in the three-field layout. Example with age and email on: MinWidth 45, age
                    ' Int(33.33) = 33, email Int(66.67) = 66.
                    If Comp.UseRiderPanelLicence Then
                        LicenceFraction = Int((LicenceFraction / MinWidth) * 100)
                    End If
                    If Comp.UseRiderPanelAge Then
                        AgeFraction = Int((AgeFraction / MinWidth) * 100)
                    End If
                    If Comp.UseUnitPanelPhone Then
                        PhoneFraction = Int((PhoneFraction / MinWidth) * 100)
                    End If
                    If Comp.UseUnitPanelEmail Then
                        EmailFraction = Int((EmailFraction / MinWidth) * 100)
                    End If
                    If Comp.UseRiderPanelHeight Then
                        HeightFraction = Int((HeightFraction / MinWidth) * 100)
                    End If
                    If Comp.UseRiderPanelWeight Then
                        WeightFraction = Int((WeightFraction / MinWidth) * 100)
                    End If
                    TotalFraction = 0
                    If Comp.UseRiderPanelLicence Then
                        TotalFraction += LicenceFraction
                    End If
                    If Comp.UseRiderPanelAge Then
                        TotalFraction += AgeFraction
                    End If
                    If Comp.UseUnitPanelPhone Then
                        TotalFraction += PhoneFraction
                    End If
                    If Comp.UseUnitPanelEmail Then
                        TotalFraction += EmailFraction
                    End If
                    If Comp.UseRiderPanelHeight Then
                        TotalFraction += HeightFraction
                    End If
                    If Comp.UseRiderPanelWeight Then
                        TotalFraction += WeightFraction
                    End If
                    ' The remainder goes to the first shown field among licence, age, phone,
                    ' email, height and weight; in the age and email example TotalFraction is 99
                    ' and age becomes 34.
                    If Comp.UseRiderPanelLicence Then
                        LicenceFraction = LicenceFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseRiderPanelAge Then
                        AgeFraction = AgeFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseUnitPanelPhone Then
                        PhoneFraction = PhoneFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseUnitPanelEmail Then
                        EmailFraction = EmailFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseRiderPanelHeight Then
                        HeightFraction = HeightFraction + 100 - CInt(TotalFraction)
                    ElseIf Comp.UseRiderPanelWeight Then
                        WeightFraction = WeightFraction + 100 - CInt(TotalFraction)
                    End If
                    ' Only second-row boxes are counted, since colour and club were placed on the
                    ' first row with their own width calculation.
                    NumVisible = 0
                    If Comp.UseRiderPanelLicence Then
                        NumVisible += 1
                    End If
                    If Comp.UseRiderPanelAge Then
                        NumVisible += 1
                    End If
                    If Comp.UseUnitPanelPhone Then
                        NumVisible += 1
                    End If
                    If Comp.UseUnitPanelEmail Then
                        NumVisible += 1
                    End If
                    If Comp.UseRiderPanelHeight Then
                        NumVisible += 1
                    End If
                    If Comp.UseRiderPanelWeight Then
                        NumVisible += 1
                    End If
                    ' Width for the second row; the first row's Width was used up by the loop
                    ' above and is replaced here.
                    Width = (pnl2_Unit.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
                    If Comp.UseRiderPanelLicence Then
                        LicenceFraction = ((Width * LicenceFraction) / 100)
                    End If
                    If Comp.UseRiderPanelAge Then
                        AgeFraction = ((Width * AgeFraction) / 100)
                    End If
                    If Comp.UseUnitPanelPhone Then
                        PhoneFraction = ((Width * PhoneFraction) / 100)
                    End If
                    If Comp.UseUnitPanelEmail Then
                        EmailFraction = ((Width * EmailFraction) / 100)
                    End If
                    If Comp.UseRiderPanelHeight Then
                        HeightFraction = ((Width * HeightFraction) / 100)
                    End If
                    If Comp.UseRiderPanelWeight Then
                        WeightFraction = ((Width * WeightFraction) / 100)
                    End If
                    ' Boxes go left to right from the label margin in field order, each followed
                    ' by OtherGap.
                    NewWother = NewLeft
                    If Comp.UseRiderPanelLicence Then
                        tbox2_RiderLicence(1).Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_RiderLicence(1).Width = LicenceFraction
                        NewWother = (NewWother + LicenceFraction + OtherGap)
                    End If
                    If Comp.UseRiderPanelAge Then
                        tbox2_RiderAge(1).Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_RiderAge(1).Width = AgeFraction
                        NewWother = (NewWother + AgeFraction + OtherGap)
                    End If
                    If Comp.UseUnitPanelPhone Then
                        tbox2_UnitPhone.Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_UnitPhone.Width = PhoneFraction
                        NewWother = (NewWother + PhoneFraction + OtherGap)
                    End If
                    If Comp.UseUnitPanelEmail Then
                        tbox2_UnitEmail.Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_UnitEmail.Width = EmailFraction
                        NewWother = (NewWother + EmailFraction + OtherGap)
                    End If
                    If Comp.UseRiderPanelHeight Then
                        tbox2_RiderHeight(1).Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_RiderHeight(1).Width = HeightFraction
                        NewWother = (NewWother + HeightFraction + OtherGap)
                    End If
                    If Comp.UseRiderPanelWeight Then
                        tbox2_RiderWeight(1).Location = New System.Drawing.Point(NewWother, NewTop)
                        tbox2_RiderWeight(1).Width = WeightFraction
                        NewWother = (NewWother + WeightFraction + OtherGap)
                    End If
                    lbl2_RiderLicence.Visible = Comp.UseRiderPanelLicence
                    lbl2_RiderAge.Visible = Comp.UseRiderPanelAge
                    lbl2_UnitPhone.Visible = Comp.UseUnitPanelPhone
                    lbl2_UnitEmail.Visible = Comp.UseUnitPanelEmail
                    lbl2_RiderHeight.Visible = Comp.UseRiderPanelHeight
                    lbl2_RiderWeight.Visible = Comp.UseRiderPanelWeight
                    ' Second-row captions sit at TopNameRow, between the name box and the second
                    ' row.
                    If Comp.UseRiderPanelLicence Then
                        lbl2_RiderLicence.Location = New System.Drawing.Point(tbox2_RiderLicence(1).Location.X, TopNameRow)
                    End If
                    If Comp.UseRiderPanelAge Then
                        lbl2_RiderAge.Location = New System.Drawing.Point(tbox2_RiderAge(1).Location.X, TopNameRow)
                    End If
                    If Comp.UseUnitPanelPhone Then
                        lbl2_UnitPhone.Location = New System.Drawing.Point(tbox2_UnitPhone.Location.X, TopNameRow)
                    End If
                    If Comp.UseUnitPanelEmail Then
                        lbl2_UnitEmail.Location = New System.Drawing.Point(tbox2_UnitEmail.Location.X, TopNameRow)
                    End If
                    If Comp.UseRiderPanelHeight Then
                        lbl2_RiderHeight.Location = New System.Drawing.Point(tbox2_RiderHeight(1).Location.X, TopNameRow)
                    End If
                    If Comp.UseRiderPanelWeight Then
                        lbl2_RiderWeight.Location = New System.Drawing.Point(tbox2_RiderWeight(1).Location.X, TopNameRow)
                    End If
                    ' Raises only the second-row captions; the first-row captions were raised
                    ' before this part of the layout.
                    lbl2_RiderLicence.BringToFront()
                    lbl2_RiderAge.BringToFront()
                    lbl2_UnitPhone.BringToFront()
                    lbl2_UnitEmail.BringToFront()
                    lbl2_RiderHeight.BringToFront()
                    lbl2_RiderWeight.BringToFront()
            End Select
        End If
        ' Pair and Team units use one unit row: the name always, plus colour, club, phone and
        ' email as chosen, with defaults 40, 20, 10, 10 and 20. Because the name is always
        ' counted, MinWidth is at least 40.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            NewLeft = ((5 + lbl2_UnitName.Width) + 10)
            ' Boxes other than the name sit one label height down, below captions at y 2; the name
            ' box stays at OtherTop.
            NewTop = (2 + LabelHeight)
            OtherWidth = 0
            Dim NameFraction As Integer = 40
            Dim ColourFraction As Integer = 20
            If Not Comp.UseUnitPanelColor Then
                OtherWidth += ColourFraction
            End If
            Dim ClubFraction As Integer = 10
            If Not Comp.UseUnitPanelClub Then
                OtherWidth += ClubFraction
            End If
            Dim PhoneFraction As Integer = 10
            If Not Comp.UseUnitPanelPhone Then
                OtherWidth += PhoneFraction
            End If
            Dim EmailFraction As Integer = 20
            If Not Comp.UseUnitPanelEmail Then
                OtherWidth += EmailFraction
            End If
            MinWidth = (100 - OtherWidth)
            ' Example with only email on: MinWidth 60, name Int(66.67) = 66, email Int(33.33) =
            ' 33, TotalFraction 99, so the name becomes 67 on the remainder line below.
            NameFraction = Int((NameFraction / MinWidth) * 100)
            If Comp.UseUnitPanelColor Then
                ColourFraction = Int((ColourFraction / MinWidth) * 100)
            End If
            If Comp.UseUnitPanelClub Then
                ClubFraction = Int((ClubFraction / MinWidth) * 100)
            End If
            If Comp.UseUnitPanelPhone Then
                PhoneFraction = Int((PhoneFraction / MinWidth) * 100)
            End If
            If Comp.UseUnitPanelEmail Then
                EmailFraction = Int((EmailFraction / MinWidth) * 100)
            End If
            TotalFraction = NameFraction
            If Comp.UseUnitPanelColor Then
                TotalFraction += ColourFraction
            End If
            If Comp.UseUnitPanelClub Then
                TotalFraction += ClubFraction
            End If
            If Comp.UseUnitPanelPhone Then
                TotalFraction += PhoneFraction
            End If
            If Comp.UseUnitPanelEmail Then
                TotalFraction += EmailFraction
            End If
            ' The remainder from flooring always goes to the name share here, so the shares total
            ' exactly 100.
            NameFraction = NameFraction + 100 - CInt(TotalFraction)
            NumVisible = 1
            If Comp.UseUnitPanelColor Then
                NumVisible += 1
            End If
            If Comp.UseUnitPanelClub Then
                NumVisible += 1
            End If
            If Comp.UseUnitPanelPhone Then
                NumVisible += 1
            End If
            If Comp.UseUnitPanelEmail Then
                NumVisible += 1
            End If
            ' With ClientSize.Width 600 and a 60-pixel label: NewLeft 75, two boxes, Width 600 -
            ' 75 - 10 = 515. The name gets 515 * 67 / 100 = 345.05, stored as 345, and email gets
            ' 169.95, stored as 170. Email starts at 425 and ends at 595.
            Width = (pnl2_Unit.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
            NameFraction = ((Width * NameFraction) / 100)
            If Comp.UseUnitPanelColor Then
                ColourFraction = ((Width * ColourFraction) / 100)
            End If
            If Comp.UseUnitPanelClub Then
                ClubFraction = ((Width * ClubFraction) / 100)
            End If
            If Comp.UseUnitPanelPhone Then
                PhoneFraction = ((Width * PhoneFraction) / 100)
            End If
            If Comp.UseUnitPanelEmail Then
                EmailFraction = ((Width * EmailFraction) / 100)
            End If
            NewWother = NewLeft
            ' The unit name box is always shown for Pair and Team, even if an Ind layout hid or
            ' moved it earlier.
            tbox2_UnitName.Visible = True
            tbox2_UnitName.Location = New System.Drawing.Point(NewWother, OtherTop)
            tbox2_UnitName.Width = NameFraction
            NewWother = (NewWother + NameFraction + OtherGap)
            tbox2_UnitColor.Visible = Comp.UseUnitPanelColor
            If Comp.UseUnitPanelColor Then
                tbox2_UnitColor.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_UnitColor.Width = ColourFraction
                NewWother = (NewWother + ColourFraction + OtherGap)
            End If
            tbox2_UnitClub.Visible = Comp.UseUnitPanelClub
            If Comp.UseUnitPanelClub Then
                tbox2_UnitClub.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_UnitClub.Width = ClubFraction
                NewWother = (NewWother + ClubFraction + OtherGap)
            End If
            tbox2_UnitPhone.Visible = Comp.UseUnitPanelPhone
            If Comp.UseUnitPanelPhone Then
                tbox2_UnitPhone.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_UnitPhone.Width = PhoneFraction
                NewWother = (NewWother + PhoneFraction + OtherGap)
            End If
            tbox2_UnitEmail.Visible = Comp.UseUnitPanelEmail
            If Comp.UseUnitPanelEmail Then
                tbox2_UnitEmail.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_UnitEmail.Width = EmailFraction
                NewWother = (NewWother + EmailFraction + OtherGap)
            End If
            ' Captions are set for the optional unit fields only, at y 2 above their boxes.
            lbl2_UnitColor.Visible = Comp.UseUnitPanelColor
            lbl2_UnitClub.Visible = Comp.UseUnitPanelClub
            lbl2_UnitPhone.Visible = Comp.UseUnitPanelPhone
            lbl2_UnitEmail.Visible = Comp.UseUnitPanelEmail
            If Comp.UseUnitPanelColor Then
                lbl2_UnitColor.Location = New System.Drawing.Point(tbox2_UnitColor.Location.X, 2)
            End If
            If Comp.UseUnitPanelClub Then
                lbl2_UnitClub.Location = New System.Drawing.Point(tbox2_UnitClub.Location.X, 2)
            End If
            If Comp.UseUnitPanelPhone Then
                lbl2_UnitPhone.Location = New System.Drawing.Point(tbox2_UnitPhone.Location.X, 2)
            End If
            If Comp.UseUnitPanelEmail Then
                lbl2_UnitEmail.Location = New System.Drawing.Point(tbox2_UnitEmail.Location.X, 2)
            End If
            lbl2_UnitColor.BringToFront()
            lbl2_UnitClub.BringToFront()
            lbl2_UnitPhone.BringToFront()
            lbl2_UnitEmail.BringToFront()
        End If
        ' Riders panel: one row per rider in the unit. When start numbers are used, the
        ' start-number box takes the slot right after the riders label, and the rest of each row
        ' starts after that box plus a gap.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            If Not Comp.UseRiderStartNumbers Then
                NewLeft = ((5 + lbl2_Riders.Width) + 10)
            Else
                NewLeft = ((5 + lbl2_Riders.Width) + 10 + tbox2_RiderStartNum(1).Width + OtherGap)
            End If
            ' The first row sits one rider-caption height below the top, leaving y 2 for the
            ' column captions.
            NewTop = (2 + lbl2_RiderName.Height)
            OtherWidth = 0
            ' Name takes 30 and each of the seven optional fields 10, so MinWidth is 30 plus 10
            ' per shown field and never zero.
            Dim NameFraction As Integer = 30
            Dim ClubFraction As Integer = 10
            If Not Comp.UseRiderPanelClub Then
                OtherWidth += ClubFraction
            End If
            Dim LicenceFraction As Integer = 10
            If Not Comp.UseRiderPanelLicence Then
                OtherWidth += LicenceFraction
            End If
            Dim AgeFraction As Integer = 10
            If Not Comp.UseRiderPanelAge Then
                OtherWidth += AgeFraction
            End If
            Dim PhoneFraction As Integer = 10
            If Not Comp.UseRiderPanelPhone Then
                OtherWidth += PhoneFraction
            End If
            Dim EmailFraction As Integer = 10
            If Not Comp.UseRiderPanelEmail Then
                OtherWidth += EmailFraction
            End If
            Dim HeightFraction As Integer = 10
            If Not Comp.UseRiderPanelHeight Then
                OtherWidth += HeightFraction
            End If
            Dim WeightFraction As Integer = 10
            If Not Comp.UseRiderPanelWeight Then
                OtherWidth += WeightFraction
            End If
            MinWidth = (100 - OtherWidth)
            ' Example with club, licence and age on: MinWidth 60, name Int(50) = 50, each of the
            ' three Int(16.67) = 16.
            NameFraction = Int((NameFraction / MinWidth) * 100)
            If Comp.UseRiderPanelClub Then
                ClubFraction = Int((ClubFraction / MinWidth) * 100)
            End If
            If Comp.UseRiderPanelLicence Then
                LicenceFraction = Int((LicenceFraction / MinWidth) * 100)
            End If
            If Comp.UseRiderPanelAge Then
                AgeFraction = Int((AgeFraction / MinWidth) * 100)
            End If
            If Comp.UseRiderPanelPhone Then
                PhoneFraction = Int((PhoneFraction / MinWidth) * 100)
            End If
            If Comp.UseRiderPanelEmail Then
                EmailFraction = Int((EmailFraction / MinWidth) * 100)
            End If
            If Comp.UseRiderPanelHeight Then
                HeightFraction = Int((HeightFraction / MinWidth) * 100)
            End If
            If Comp.UseRiderPanelWeight Then
                WeightFraction = Int((WeightFraction / MinWidth) * 100)
            End If
            TotalFraction = NameFraction
            If Comp.UseRiderPanelClub Then
                TotalFraction += ClubFraction
            End If
            If Comp.UseRiderPanelLicence Then
                TotalFraction += LicenceFraction
            End If
            If Comp.UseRiderPanelAge Then
                TotalFraction += AgeFraction
            End If
            If Comp.UseRiderPanelPhone Then
                TotalFraction += PhoneFraction
            End If
            If Comp.UseRiderPanelEmail Then
                TotalFraction += EmailFraction
            End If
            If Comp.UseRiderPanelHeight Then
                TotalFraction += HeightFraction
            End If
            If Comp.UseRiderPanelWeight Then
                TotalFraction += WeightFraction
            End If
            ' The name takes the flooring remainder; in the example TotalFraction is 98, so the
            ' name becomes 52.
            NameFraction = NameFraction + 100 - CInt(TotalFraction)
            NumVisible = 1
            If Comp.UseRiderPanelClub Then
                NumVisible += 1
            End If
            If Comp.UseRiderPanelLicence Then
                NumVisible += 1
            End If
            If Comp.UseRiderPanelAge Then
                NumVisible += 1
            End If
            If Comp.UseRiderPanelPhone Then
                NumVisible += 1
            End If
            If Comp.UseRiderPanelEmail Then
                NumVisible += 1
            End If
            If Comp.UseRiderPanelHeight Then
                NumVisible += 1
            End If
            If Comp.UseRiderPanelWeight Then
                NumVisible += 1
            End If
            ' Widths come from the riders panel, which has the same width as the unit panel after
            ' ReDisplayPanels, but its left margin includes the start-number column when that
            ' column is used.
            Width = (pnl2_Riders.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
            NameFraction = ((Width * NameFraction) / 100)
            If Comp.UseRiderPanelClub Then
                ClubFraction = ((Width * ClubFraction) / 100)
            End If
            If Comp.UseRiderPanelLicence Then
                LicenceFraction = ((Width * LicenceFraction) / 100)
            End If
            If Comp.UseRiderPanelAge Then
                AgeFraction = ((Width * AgeFraction) / 100)
            End If
            If Comp.UseRiderPanelPhone Then
                PhoneFraction = ((Width * PhoneFraction) / 100)
            End If
            If Comp.UseRiderPanelEmail Then
                EmailFraction = ((Width * EmailFraction) / 100)
            End If
            If Comp.UseRiderPanelHeight Then
                HeightFraction = ((Width * HeightFraction) / 100)
            End If
            If Comp.UseRiderPanelWeight Then
                WeightFraction = ((Width * WeightFraction) / 100)
            End If
            Dim rider As Integer = 0
            ' Every rider row uses the same widths, so columns line up down the panel; only NewTop
            ' changes between rows. Boxes of riders above NumRidersInUnit are left as they are.
            For rider = 1 To Comp.NumRidersInUnit
                tbox2_RiderStartNum(rider).Visible = Comp.UseRiderStartNumbers
                If Comp.UseRiderStartNumbers Then
                    ' The start-number box sits at the label margin, which is exactly its width
                    ' plus one gap left of NewLeft.
                    tbox2_RiderStartNum(rider).Location = New System.Drawing.Point(5 + lbl2_Riders.Width + 10, NewTop)
                End If
                ' The x position restarts at the left margin for each rider row.
                NewWother = NewLeft
                tbox2_RiderName(rider).Visible = True
                tbox2_RiderName(rider).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_RiderName(rider).Width = NameFraction
                NewWother = (NewWother + NameFraction + OtherGap)
                tbox2_RiderClub(rider).Visible = Comp.UseRiderPanelClub
                If Comp.UseRiderPanelClub Then
                    tbox2_RiderClub(rider).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_RiderClub(rider).Width = ClubFraction
                    NewWother = (NewWother + ClubFraction + OtherGap)
                End If
                tbox2_RiderLicence(rider).Visible = Comp.UseRiderPanelLicence
                If Comp.UseRiderPanelLicence Then
                    tbox2_RiderLicence(rider).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_RiderLicence(rider).Width = LicenceFraction
                    NewWother = (NewWother + LicenceFraction + OtherGap)
                End If
                tbox2_RiderAge(rider).Visible = Comp.UseRiderPanelAge
                If Comp.UseRiderPanelAge Then
                    tbox2_RiderAge(rider).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_RiderAge(rider).Width = AgeFraction
                    NewWother = (NewWother + AgeFraction + OtherGap)
                End If
                tbox2_RiderPhone(rider).Visible = Comp.UseRiderPanelPhone
                If Comp.UseRiderPanelPhone Then
                    tbox2_RiderPhone(rider).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_RiderPhone(rider).Width = PhoneFraction
                    NewWother = (NewWother + PhoneFraction + OtherGap)
                End If
                tbox2_RiderEmail(rider).Visible = Comp.UseRiderPanelEmail
                If Comp.UseRiderPanelEmail Then
                    tbox2_RiderEmail(rider).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_RiderEmail(rider).Width = EmailFraction
                    NewWother = (NewWother + EmailFraction + OtherGap)
                End If
                tbox2_RiderHeight(rider).Visible = Comp.UseRiderPanelHeight
                If Comp.UseRiderPanelHeight Then
                    tbox2_RiderHeight(rider).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_RiderHeight(rider).Width = HeightFraction
                    NewWother = (NewWother + HeightFraction + OtherGap)
                End If
                tbox2_RiderWeight(rider).Visible = Comp.UseRiderPanelWeight
                If Comp.UseRiderPanelWeight Then
                    tbox2_RiderWeight(rider).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_RiderWeight(rider).Width = WeightFraction
                    NewWother = (NewWother + WeightFraction + OtherGap)
                End If
                ' Moves down one row pitch for the next rider.
                NewTop = (NewTop + Too + 5)
            Next rider
            lbl2_RiderName.Visible = True
            lbl2_RiderClub.Visible = Comp.UseRiderPanelClub
            lbl2_RiderLicence.Visible = Comp.UseRiderPanelLicence
            lbl2_RiderAge.Visible = Comp.UseRiderPanelAge
            lbl2_RiderPhone.Visible = Comp.UseRiderPanelPhone
            lbl2_RiderEmail.Visible = Comp.UseRiderPanelEmail
            lbl2_RiderHeight.Visible = Comp.UseRiderPanelHeight
            lbl2_RiderWeight.Visible = Comp.UseRiderPanelWeight
            ' Captions take the x of rider 1's boxes and sit at y 2 above the first row; the name
            ' caption is always shown.
            lbl2_RiderName.Location = New System.Drawing.Point(tbox2_RiderName(1).Location.X, 2)
            If Comp.UseRiderPanelClub Then
                lbl2_RiderClub.Location = New System.Drawing.Point(tbox2_RiderClub(1).Location.X, 2)
            End If
            If Comp.UseRiderPanelLicence Then
                lbl2_RiderLicence.Location = New System.Drawing.Point(tbox2_RiderLicence(1).Location.X, 2)
            End If
            If Comp.UseRiderPanelAge Then
                lbl2_RiderAge.Location = New System.Drawing.Point(tbox2_RiderAge(1).Location.X, 2)
            End If
            If Comp.UseRiderPanelPhone Then
                lbl2_RiderPhone.Location = New System.Drawing.Point(tbox2_RiderPhone(1).Location.X, 2)
            End If
            If Comp.UseRiderPanelEmail Then
                lbl2_RiderEmail.Location = New System.Drawing.Point(tbox2_RiderEmail(1).Location.X, 2)
            End If
            If Comp.UseRiderPanelHeight Then
                lbl2_RiderHeight.Location = New System.Drawing.Point(tbox2_RiderHeight(1).Location.X, 2)
            End If
            If Comp.UseRiderPanelWeight Then
                lbl2_RiderWeight.Location = New System.Drawing.Point(tbox2_RiderWeight(1).Location.X, 2)
            End If
            ' Raises every rider caption, including hidden ones, so visible captions draw above
            ' any overlapping boxes.
            lbl2_RiderName.BringToFront()
            lbl2_RiderClub.BringToFront()
            lbl2_RiderLicence.BringToFront()
            lbl2_RiderAge.BringToFront()
            lbl2_RiderPhone.BringToFront()
            lbl2_RiderEmail.BringToFront()
            lbl2_RiderHeight.BringToFront()
            lbl2_RiderWeight.BringToFront()
        End If
        ' Ponies panel, laid out for every competition type with one row per rider. Defaults are
        ' name 30, licence 10, age 10, height 10, gender 15 and owner 25. The name is always
        ' counted, so MinWidth is at least 30.
        NewLeft = ((5 + lbl2_Ponies.Width) + 10)
        NewTop = (2 + LabelHeight)
        OtherWidth = 0
        Dim NameFraction2 As Integer = 30
        Dim LicenceFraction2 As Integer = 10
        If Not Comp.UseF3PonyPanelLicence Then
            OtherWidth += LicenceFraction2
        End If
        Dim AgeFraction2 As Integer = 10
        If Not Comp.UseF3PonyPanelAge Then
            OtherWidth += AgeFraction2
        End If
        Dim HeightFraction2 As Integer = 10
        If Not Comp.UseF3PonyPanelHeight Then
            OtherWidth += HeightFraction2
        End If
        Dim GenderFraction2 As Integer = 15
        If Not Comp.UseF3PonyPanelGender Then
            OtherWidth += GenderFraction2
        End If
        Dim OwnerFraction2 As Integer = 25
        If Not Comp.UseF3PonyPanelOwner Then
            OtherWidth += OwnerFraction2
        End If
        MinWidth = (100 - OtherWidth)
        ' Example with only owner on: MinWidth 55, name Int(54.55) = 54, owner Int(45.45) = 45.
        NameFraction2 = Int((NameFraction2 / MinWidth) * 100)
        If Comp.UseF3PonyPanelLicence Then
            LicenceFraction2 = Int((LicenceFraction2 / MinWidth) * 100)
        End If
        If Comp.UseF3PonyPanelAge Then
            AgeFraction2 = Int((AgeFraction2 / MinWidth) * 100)
        End If
        If Comp.UseF3PonyPanelHeight Then
            HeightFraction2 = Int((HeightFraction2 / MinWidth) * 100)
        End If
        If Comp.UseF3PonyPanelGender Then
            GenderFraction2 = Int((GenderFraction2 / MinWidth) * 100)
        End If
        If Comp.UseF3PonyPanelOwner Then
            OwnerFraction2 = Int((OwnerFraction2 / MinWidth) * 100)
        End If
        TotalFraction = NameFraction2
        If Comp.UseF3PonyPanelLicence Then
            TotalFraction += LicenceFraction2
        End If
        If Comp.UseF3PonyPanelAge Then
            TotalFraction += AgeFraction2
        End If
        If Comp.UseF3PonyPanelHeight Then
            TotalFraction += HeightFraction2
        End If
        If Comp.UseF3PonyPanelGender Then
            TotalFraction += GenderFraction2
        End If
        If Comp.UseF3PonyPanelOwner Then
            TotalFraction += OwnerFraction2
        End If
        ' The name takes the flooring remainder; in the example 99 becomes 100 with the name at
        ' 55.
        NameFraction2 = NameFraction2 + 100 - CInt(TotalFraction)
        NumVisible = 1
        If Comp.UseF3PonyPanelLicence Then
            NumVisible += 1
        End If
        If Comp.UseF3PonyPanelAge Then
            NumVisible += 1
        End If
        If Comp.UseF3PonyPanelHeight Then
            NumVisible += 1
        End If
        If Comp.UseF3PonyPanelGender Then
            NumVisible += 1
        End If
        If Comp.UseF3PonyPanelOwner Then
            NumVisible += 1
        End If
        ' Width is the ponies panel's client width less the label margin and one gap per shown
        ' box.
        Width = (pnl2_Ponies.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
        NameFraction2 = ((Width * NameFraction2) / 100)
        If Comp.UseF3PonyPanelLicence Then
            LicenceFraction2 = ((Width * LicenceFraction2) / 100)
        End If
        If Comp.UseF3PonyPanelAge Then
            AgeFraction2 = ((Width * AgeFraction2) / 100)
        End If
        If Comp.UseF3PonyPanelHeight Then
            HeightFraction2 = ((Width * HeightFraction2) / 100)
        End If
        If Comp.UseF3PonyPanelGender Then
            GenderFraction2 = ((Width * GenderFraction2) / 100)
        End If
        If Comp.UseF3PonyPanelOwner Then
            OwnerFraction2 = ((Width * OwnerFraction2) / 100)
        End If
        Dim Pony As Integer = 0
        ' One pony row per rider, starting at 2 + LabelHeight and moving down by Too + 5 each
        ' time; pony boxes beyond NumRidersInUnit are not touched.
        For Pony = 1 To Comp.NumRidersInUnit
            tbox2_PonyName(Pony).Visible = True
            tbox2_PonyName(Pony).Location = New System.Drawing.Point(NewLeft, NewTop)
            tbox2_PonyName(Pony).Width = NameFraction2
            ' The next x is taken from the name box's own location, which is NewLeft for every
            ' row, so columns stay aligned.
            NewWother = (tbox2_PonyName(Pony).Location.X + NameFraction2 + OtherGap)
            tbox2_PonyLicence(Pony).Visible = Comp.UseF3PonyPanelLicence
            If Comp.UseF3PonyPanelLicence Then
                tbox2_PonyLicence(Pony).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_PonyLicence(Pony).Width = LicenceFraction2
                NewWother = (NewWother + LicenceFraction2 + OtherGap)
            End If
            tbox2_PonyAge(Pony).Visible = Comp.UseF3PonyPanelAge
            If Comp.UseF3PonyPanelAge Then
                tbox2_PonyAge(Pony).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_PonyAge(Pony).Width = AgeFraction2
                NewWother = (NewWother + AgeFraction2 + OtherGap)
            End If
            tbox2_PonyHeight(Pony).Visible = Comp.UseF3PonyPanelHeight
            If Comp.UseF3PonyPanelHeight Then
                tbox2_PonyHeight(Pony).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_PonyHeight(Pony).Width = HeightFraction2
                NewWother = (NewWother + HeightFraction2 + OtherGap)
            End If
            tbox2_PonySex(Pony).Visible = Comp.UseF3PonyPanelGender
            If Comp.UseF3PonyPanelGender Then
                tbox2_PonySex(Pony).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_PonySex(Pony).Width = GenderFraction2
                NewWother = (NewWother + GenderFraction2 + OtherGap)
            End If
            tbox2_PonyOwner(Pony).Visible = Comp.UseF3PonyPanelOwner
            If Comp.UseF3PonyPanelOwner Then
                tbox2_PonyOwner(Pony).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_PonyOwner(Pony).Width = OwnerFraction2
                NewWother = (NewWother + OwnerFraction2 + OtherGap)
            End If
            NewTop = (NewTop + Too + 5)
        Next Pony
        ' Captions sit at y 2 over the first pony row, using the x positions of pony 1's boxes.
        lbl2_PonyName.Visible = True
        lbl2_PonyLicence.Visible = Comp.UseF3PonyPanelLicence
        lbl2_PonyAge.Visible = Comp.UseF3PonyPanelAge
        lbl2_PonyHeight.Visible = Comp.UseF3PonyPanelHeight
        lbl2_PonySex.Visible = Comp.UseF3PonyPanelGender
        lbl2_PonyOwner.Visible = Comp.UseF3PonyPanelOwner
        lbl2_PonyName.Location = New System.Drawing.Point(tbox2_PonyName(1).Location.X, 2)
        If Comp.UseF3PonyPanelLicence Then
            lbl2_PonyLicence.Location = New System.Drawing.Point(tbox2_PonyLicence(1).Location.X, 2)
        End If
        If Comp.UseF3PonyPanelAge Then
            lbl2_PonyAge.Location = New System.Drawing.Point(tbox2_PonyAge(1).Location.X, 2)
        End If
        If Comp.UseF3PonyPanelHeight Then
            lbl2_PonyHeight.Location = New System.Drawing.Point(tbox2_PonyHeight(1).Location.X, 2)
        End If
        If Comp.UseF3PonyPanelGender Then
            lbl2_PonySex.Location = New System.Drawing.Point(tbox2_PonySex(1).Location.X, 2)
        End If
        If Comp.UseF3PonyPanelOwner Then
            lbl2_PonyOwner.Location = New System.Drawing.Point(tbox2_PonyOwner(1).Location.X, 2)
        End If
        lbl2_PonyName.BringToFront()
        lbl2_PonyLicence.BringToFront()
        lbl2_PonyAge.BringToFront()
        lbl2_PonyHeight.BringToFront()
        lbl2_PonySex.BringToFront()
        lbl2_PonyOwner.BringToFront()
        ' Trainer panel: one row only, with defaults name 30, club 20, licence 10, age 10, phone
        ' 10 and email 20. The name is always counted, so MinWidth is never zero.
        If Comp.UseF3TrainerPanel Then
            NewLeft = ((5 + lbl2_Trainer.Width) + 10)
            NewTop = (2 + LabelHeight)
            OtherWidth = 0
            Dim NameFraction3 As Integer = 30
            Dim ClubFraction3 As Integer = 20
            If Not Comp.UseTrainerPanelClub Then
                OtherWidth += ClubFraction3
            End If
            Dim LicenceFraction3 As Integer = 10
            If Not Comp.UseTrainerPanelLicence Then
                OtherWidth += LicenceFraction3
            End If
            Dim AgeFraction3 As Integer = 10
            If Not Comp.UseTrainerPanelAge Then
                OtherWidth += AgeFraction3
            End If
            Dim PhoneFraction3 As Integer = 10
            If Not Comp.UseTrainerPanelPhone Then
                OtherWidth += PhoneFraction3
            End If
            Dim EmailFraction3 As Integer = 20
            If Not Comp.UseTrainerPanelEmail Then
                OtherWidth += EmailFraction3
            End If
            MinWidth = (100 - OtherWidth)
            ' Example with club and email off: OtherWidth 40, MinWidth 60, name Int(50) = 50,
            ' licence, age and phone each Int(16.67) = 16.
            NameFraction3 = Int((NameFraction3 / MinWidth) * 100)
            If Comp.UseTrainerPanelClub Then
                ClubFraction3 = Int((ClubFraction3 / MinWidth) * 100)
            End If
            If Comp.UseTrainerPanelLicence Then
                LicenceFraction3 = Int((LicenceFraction3 / MinWidth) * 100)
            End If
            If Comp.UseTrainerPanelAge Then
                AgeFraction3 = Int((AgeFraction3 / MinWidth) * 100)
            End If
            If Comp.UseTrainerPanelPhone Then
                PhoneFraction3 = Int((PhoneFraction3 / MinWidth) * 100)
            End If
            If Comp.UseTrainerPanelEmail Then
                EmailFraction3 = Int((EmailFraction3 / MinWidth) * 100)
            End If
            TotalFraction = NameFraction3
            If Comp.UseTrainerPanelClub Then
                TotalFraction += ClubFraction3
            End If
            If Comp.UseTrainerPanelLicence Then
                TotalFraction += LicenceFraction3
            End If
            If Comp.UseTrainerPanelAge Then
                TotalFraction += AgeFraction3
            End If
            If Comp.UseTrainerPanelPhone Then
                TotalFraction += PhoneFraction3
            End If
            If Comp.UseTrainerPanelEmail Then
                TotalFraction += EmailFraction3
            End If
            ' The name takes the remainder; in the example TotalFraction is 98, so the name
            ' becomes 52.
            NameFraction3 = NameFraction3 + 100 - CInt(TotalFraction)
            NumVisible = 1
            If Comp.UseTrainerPanelClub Then
                NumVisible += 1
            End If
            If Comp.UseTrainerPanelLicence Then
                NumVisible += 1
            End If
            If Comp.UseTrainerPanelAge Then
                NumVisible += 1
            End If
            If Comp.UseTrainerPanelPhone Then
                NumVisible += 1
            End If
            If Comp.UseTrainerPanelEmail Then
                NumVisible += 1
            End If
            ' Width is the trainer panel's client width less the label margin and one gap per
            ' shown box.
            Width = (pnl2_Trainer.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
            NameFraction3 = ((Width * NameFraction3) / 100)
            If Comp.UseTrainerPanelClub Then
                ClubFraction3 = ((Width * ClubFraction3) / 100)
            End If
            If Comp.UseTrainerPanelLicence Then
                LicenceFraction3 = ((Width * LicenceFraction3) / 100)
            End If
            If Comp.UseTrainerPanelAge Then
                AgeFraction3 = ((Width * AgeFraction3) / 100)
            End If
            If Comp.UseTrainerPanelPhone Then
                PhoneFraction3 = ((Width * PhoneFraction3) / 100)
            End If
            If Comp.UseTrainerPanelEmail Then
                EmailFraction3 = ((Width * EmailFraction3) / 100)
            End If
            ' A single row with no loop, so the trainer boxes are plain controls rather than
            ' arrays.
            NewWother = NewLeft
            tbox2_TrainerName.Visible = True
            tbox2_TrainerName.Location = New System.Drawing.Point(NewWother, NewTop)
            tbox2_TrainerName.Width = NameFraction3
            NewWother = (NewWother + NameFraction3 + OtherGap)
            tbox2_TrainerClub.Visible = Comp.UseTrainerPanelClub
            If Comp.UseTrainerPanelClub Then
                tbox2_TrainerClub.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_TrainerClub.Width = ClubFraction3
                NewWother = (NewWother + ClubFraction3 + OtherGap)
            End If
            tbox2_TrainerLicence.Visible = Comp.UseTrainerPanelLicence
            If Comp.UseTrainerPanelLicence Then
                tbox2_TrainerLicence.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_TrainerLicence.Width = LicenceFraction3
                NewWother = (NewWother + LicenceFraction3 + OtherGap)
            End If
            tbox2_TrainerAge.Visible = Comp.UseTrainerPanelAge
            If Comp.UseTrainerPanelAge Then
                tbox2_TrainerAge.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_TrainerAge.Width = AgeFraction3
                NewWother = (NewWother + AgeFraction3 + OtherGap)
            End If
            tbox2_TrainerPhone.Visible = Comp.UseTrainerPanelPhone
            If Comp.UseTrainerPanelPhone Then
                tbox2_TrainerPhone.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_TrainerPhone.Width = PhoneFraction3
                NewWother = (NewWother + PhoneFraction3 + OtherGap)
            End If
            tbox2_TrainerEmail.Visible = Comp.UseTrainerPanelEmail
            If Comp.UseTrainerPanelEmail Then
                tbox2_TrainerEmail.Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_TrainerEmail.Width = EmailFraction3
                NewWother = (NewWother + EmailFraction3 + OtherGap)
            End If
            lbl2_TrainerName.Visible = True
            lbl2_TrainerClub.Visible = Comp.UseTrainerPanelClub
            lbl2_TrainerLicence.Visible = Comp.UseTrainerPanelLicence
            lbl2_TrainerAge.Visible = Comp.UseTrainerPanelAge
            lbl2_TrainerPhone.Visible = Comp.UseTrainerPanelPhone
            lbl2_TrainerEmail.Visible = Comp.UseTrainerPanelEmail
            ' Captions sit at y 2 directly above their boxes, which start at 2 + LabelHeight.
            lbl2_TrainerName.Location = New System.Drawing.Point(tbox2_TrainerName.Location.X, 2)
            If Comp.UseTrainerPanelClub Then
                lbl2_TrainerClub.Location = New System.Drawing.Point(tbox2_TrainerClub.Location.X, 2)
            End If
            If Comp.UseTrainerPanelLicence Then
                lbl2_TrainerLicence.Location = New System.Drawing.Point(tbox2_TrainerLicence.Location.X, 2)
            End If
            If Comp.UseTrainerPanelAge Then
                lbl2_TrainerAge.Location = New System.Drawing.Point(tbox2_TrainerAge.Location.X, 2)
            End If
            If Comp.UseTrainerPanelPhone Then
                lbl2_TrainerPhone.Location = New System.Drawing.Point(tbox2_TrainerPhone.Location.X, 2)
            End If
            If Comp.UseTrainerPanelEmail Then
                lbl2_TrainerEmail.Location = New System.Drawing.Point(tbox2_TrainerEmail.Location.X, 2)
            End If
            lbl2_TrainerName.BringToFront()
            lbl2_TrainerClub.BringToFront()
            lbl2_TrainerLicence.BringToFront()
            lbl2_TrainerAge.BringToFront()
            lbl2_TrainerPhone.BringToFront()
            lbl2_TrainerEmail.BringToFront()
        End If
        ' Parents panel: one row per rider, with defaults name 40, phone 20 and email 40. The
        ' first row sits one parent-caption height down.
        If Comp.UseF3ParentPanel Then
            NewLeft = ((5 + lbl2_Parents.Width) + 10)
            NewTop = (2 + lbl2_ParentName.Height)
            OtherWidth = 0
            Dim NameFraction4 As Integer = 40
            Dim PhoneFraction4 As Integer = 20
            If Not Comp.UseF3ParentPanelPhone Then
                OtherWidth += PhoneFraction4
            End If
            Dim EmailFraction4 As Integer = 40
            If Not Comp.UseF3ParentPanelEmail Then
                OtherWidth += EmailFraction4
            End If
            MinWidth = (100 - OtherWidth)
            ' Example with only phone on: OtherWidth 40, MinWidth 60, name Int(66.67) = 66, phone
            ' Int(33.33) = 33.
            NameFraction4 = Int((NameFraction4 / MinWidth) * 100)
            If Comp.UseF3ParentPanelPhone Then
                PhoneFraction4 = Int((PhoneFraction4 / MinWidth) * 100)
            End If
            If Comp.UseF3ParentPanelEmail Then
                EmailFraction4 = Int((EmailFraction4 / MinWidth) * 100)
            End If
            TotalFraction = NameFraction4
            If Comp.UseF3ParentPanelPhone Then
                TotalFraction += PhoneFraction4
            End If
            If Comp.UseF3ParentPanelEmail Then
                TotalFraction += EmailFraction4
            End If
            ' The name takes the remainder; in the example 99 becomes 100 with the name at 67.
            NameFraction4 = NameFraction4 + 100 - CInt(TotalFraction)
            NumVisible = 1
            If Comp.UseF3ParentPanelPhone Then
                NumVisible += 1
            End If
            If Comp.UseF3ParentPanelEmail Then
                NumVisible += 1
            End If
            ' Width is the parents panel's client width less the label margin and one gap per
            ' shown box.
            Width = (pnl2_Parents.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
            NameFraction4 = ((Width * NameFraction4) / 100)
            If Comp.UseF3ParentPanelPhone Then
                PhoneFraction4 = ((Width * PhoneFraction4) / 100)
            End If
            If Comp.UseF3ParentPanelEmail Then
                EmailFraction4 = ((Width * EmailFraction4) / 100)
            End If
            Dim Parent As Integer = 0
            ' One parent row per rider, moving down by Too + 5 after each row.
            For Parent = 1 To Comp.NumRidersInUnit
                tbox2_ParentName(Parent).Visible = True
                tbox2_ParentName(Parent).Location = New System.Drawing.Point(NewLeft, NewTop)
                tbox2_ParentName(Parent).Width = NameFraction4
                NewWother = (tbox2_ParentName(Parent).Location.X + NameFraction4 + OtherGap)
                tbox2_ParentPhone(Parent).Visible = Comp.UseF3ParentPanelPhone
                If Comp.UseF3ParentPanelPhone Then
                    tbox2_ParentPhone(Parent).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_ParentPhone(Parent).Width = PhoneFraction4
                    NewWother = (NewWother + PhoneFraction4 + OtherGap)
                End If
                tbox2_ParentEmail(Parent).Visible = Comp.UseF3ParentPanelEmail
                If Comp.UseF3ParentPanelEmail Then
                    tbox2_ParentEmail(Parent).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_ParentEmail(Parent).Width = EmailFraction4
                    NewWother = (NewWother + EmailFraction4 + OtherGap)
                End If
                NewTop = (NewTop + Too + 5)
            Next Parent
            lbl2_ParentName.Visible = True
            lbl2_ParentPhone.Visible = Comp.UseF3ParentPanelPhone
            lbl2_ParentEmail.Visible = Comp.UseF3ParentPanelEmail
            ' Captions align with parent 1's boxes at y 2.
            lbl2_ParentName.Location = New System.Drawing.Point(tbox2_ParentName(1).Location.X, 2)
            If Comp.UseF3ParentPanelPhone Then
                lbl2_ParentPhone.Location = New System.Drawing.Point(tbox2_ParentPhone(1).Location.X, 2)
            End If
            If Comp.UseF3ParentPanelEmail Then
                lbl2_ParentEmail.Location = New System.Drawing.Point(tbox2_ParentEmail(1).Location.X, 2)
            End If
            lbl2_ParentName.BringToFront()
            lbl2_ParentPhone.BringToFront()
            lbl2_ParentEmail.BringToFront()
        End If
        ' Grooms panel: one row per rider with the same 40, 20 and 40 defaults as the parents
        ' panel, but its first row sits one LabelHeight down.
        If Comp.UseGroom Then
            NewLeft = ((5 + lbl2_Grooms.Width) + 10)
            NewTop = (2 + LabelHeight)
            OtherWidth = 0
            Dim NameFraction5 As Integer = 40
            Dim PhoneFraction5 As Integer = 20
            If Not Comp.UseGroomPanelPhone Then
                OtherWidth += PhoneFraction5
            End If
            Dim EmailFraction5 As Integer = 40
            If Not Comp.UseGroomPanelEmail Then
                OtherWidth += EmailFraction5
            End If
            MinWidth = (100 - OtherWidth)
            ' Example with only email on: OtherWidth 20, MinWidth 80, name and email both Int(50)
            ' = 50, so nothing is left over.
            NameFraction5 = Int((NameFraction5 / MinWidth) * 100)
            If Comp.UseGroomPanelPhone Then
                PhoneFraction5 = Int((PhoneFraction5 / MinWidth) * 100)
            End If
            If Comp.UseGroomPanelEmail Then
                EmailFraction5 = Int((EmailFraction5 / MinWidth) * 100)
            End If
            TotalFraction = NameFraction5
            If Comp.UseGroomPanelPhone Then
                TotalFraction += PhoneFraction5
            End If
            If Comp.UseGroomPanelEmail Then
                TotalFraction += EmailFraction5
            End If
            ' The name takes any remainder, keeping the shares at exactly 100.
            NameFraction5 = NameFraction5 + 100 - CInt(TotalFraction)
            NumVisible = 1
            If Comp.UseGroomPanelPhone Then
                NumVisible += 1
            End If
            If Comp.UseGroomPanelEmail Then
                NumVisible += 1
            End If
            ' Width is the grooms panel's client width less the label margin and one gap per shown
            ' box.
            Width = (pnl2_Grooms.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
            NameFraction5 = ((Width * NameFraction5) / 100)
            If Comp.UseGroomPanelPhone Then
                PhoneFraction5 = ((Width * PhoneFraction5) / 100)
            End If
            If Comp.UseGroomPanelEmail Then
                EmailFraction5 = ((Width * EmailFraction5) / 100)
            End If
            Dim Groom As Integer = 0
            ' One groom row per rider; x restarts at the margin and NewTop moves down by Too + 5
            ' per row.
            For Groom = 1 To Comp.NumRidersInUnit
                NewWother = NewLeft
                tbox2_GroomName(Groom).Visible = True
                tbox2_GroomName(Groom).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_GroomName(Groom).Width = NameFraction5
                NewWother = (NewWother + NameFraction5 + OtherGap)
                tbox2_GroomPhone(Groom).Visible = Comp.UseGroomPanelPhone
                If Comp.UseGroomPanelPhone Then
                    tbox2_GroomPhone(Groom).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_GroomPhone(Groom).Width = PhoneFraction5
                    NewWother = (NewWother + PhoneFraction5 + OtherGap)
                End If
                tbox2_GroomEmail(Groom).Visible = Comp.UseGroomPanelEmail
                If Comp.UseGroomPanelEmail Then
                    tbox2_GroomEmail(Groom).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_GroomEmail(Groom).Width = EmailFraction5
                    NewWother = (NewWother + EmailFraction5 + OtherGap)
                End If
                NewTop = (NewTop + Too + 5)
            Next Groom
            lbl2_GroomName.Visible = True
            lbl2_GroomPhone.Visible = Comp.UseGroomPanelPhone
            lbl2_GroomEmail.Visible = Comp.UseGroomPanelEmail
            ' Captions align with groom 1's boxes at y 2.
            lbl2_GroomName.Location = New System.Drawing.Point(tbox2_GroomName(1).Location.X, 2)
            If Comp.UseGroomPanelPhone Then
                lbl2_GroomPhone.Location = New System.Drawing.Point(tbox2_GroomPhone(1).Location.X, 2)
            End If
            If Comp.UseGroomPanelEmail Then
                lbl2_GroomEmail.Location = New System.Drawing.Point(tbox2_GroomEmail(1).Location.X, 2)
            End If
            lbl2_GroomName.BringToFront()
            lbl2_GroomPhone.BringToFront()
            lbl2_GroomEmail.BringToFront()
        End If
        ' Arena party panel: always exactly two rows, whatever the number of riders, with name 60
        ' and club 40. With club off, MinWidth is 60 and the name gets Int(100) = 100, so the name
        ' box fills the row.
        If Comp.UseArenaParty Then
            NewLeft = ((5 + lbl2_ArenaParty.Width) + 10)
            NewTop = (2 + LabelHeight)
            OtherWidth = 0
            Dim NameFraction6 As Integer = 60
            Dim ClubFraction6 As Integer = 40
            If Not Comp.UseArenaPartyPanelClub Then
                OtherWidth += ClubFraction6
            End If
            MinWidth = (100 - OtherWidth)
            NameFraction6 = Int((NameFraction6 / MinWidth) * 100)
            If Comp.UseArenaPartyPanelClub Then
                ClubFraction6 = Int((ClubFraction6 / MinWidth) * 100)
            End If
            TotalFraction = NameFraction6
            If Comp.UseArenaPartyPanelClub Then
                TotalFraction += ClubFraction6
            End If
            ' The name takes any remainder; with club on the shares stay 60 and 40 and nothing is
            ' left over.
            NameFraction6 = NameFraction6 + 100 - CInt(TotalFraction)
            NumVisible = 1
            If Comp.UseArenaPartyPanelClub Then
                NumVisible += 1
            End If
            ' Width is the arena party panel's client width less the label margin and one gap per
            ' shown box.
            Width = (pnl2_ArenaParty.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
            NameFraction6 = ((Width * NameFraction6) / 100)
            If Comp.UseArenaPartyPanelClub Then
                ClubFraction6 = ((Width * ClubFraction6) / 100)
            End If
            ' The loop tests its condition after the body, so the body runs for Party 1 and Party
            ' 2 only.
            Dim Party As Integer = 1
            Do
                NewWother = NewLeft
                tbox2_ArenaPartyName(Party).Visible = True
                tbox2_ArenaPartyName(Party).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_ArenaPartyName(Party).Width = NameFraction6
                NewWother = (NewWother + NameFraction6 + OtherGap)
                tbox2_ArenaPartyClub(Party).Visible = Comp.UseArenaPartyPanelClub
                If Comp.UseArenaPartyPanelClub Then
                    tbox2_ArenaPartyClub(Party).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_ArenaPartyClub(Party).Width = ClubFraction6
                    NewWother = (NewWother + ClubFraction6 + OtherGap)
                End If
                NewTop = (NewTop + Too + 5)
                Party += 1
            Loop While Party <= 2
            lbl2_ArenaPartyName.Visible = True
            lbl2_ArenaPartyClub.Visible = Comp.UseArenaPartyPanelClub
            ' Captions align with the first arena party row at y 2.
            lbl2_ArenaPartyName.Location = New System.Drawing.Point(tbox2_ArenaPartyName(1).Location.X, 2)
            If Comp.UseArenaPartyPanelClub Then
                lbl2_ArenaPartyClub.Location = New System.Drawing.Point(tbox2_ArenaPartyClub(1).Location.X, 2)
            End If
            lbl2_ArenaPartyName.BringToFront()
            lbl2_ArenaPartyClub.BringToFront()
        End If
        ' Assistant referee panel: always two rows, with defaults name 45, club 30, grade 10 and
        ' age 15. The name is always counted, so MinWidth is at least 45.
        If Comp.UseAssRef Then
            NewLeft = ((5 + lbl2_AssRef.Width) + 10)
            NewTop = (2 + LabelHeight)
            OtherWidth = 0
            Dim NameFraction7 As Integer = 45
            Dim ClubFraction7 As Integer = 30
            If Not Comp.UseAssRefPanelClub Then
                OtherWidth += ClubFraction7
            End If
            Dim GradeFraction7 As Integer = 10
            If Not Comp.UseAssRefPanelGrade Then
                OtherWidth += GradeFraction7
            End If
            Dim AgeFraction7 As Integer = 15
            If Not Comp.UseAssRefPanelAge Then
                OtherWidth += AgeFraction7
            End If
            MinWidth = (100 - OtherWidth)
            ' Example with club off: OtherWidth 30, MinWidth 70, name Int(64.29) = 64, grade
            ' Int(14.29) = 14, age Int(21.43) = 21.
            NameFraction7 = Int((NameFraction7 / MinWidth) * 100)
            If Comp.UseAssRefPanelClub Then
                ClubFraction7 = Int((ClubFraction7 / MinWidth) * 100)
            End If
            If Comp.UseAssRefPanelGrade Then
                GradeFraction7 = Int((GradeFraction7 / MinWidth) * 100)
            End If
            If Comp.UseAssRefPanelAge Then
                AgeFraction7 = Int((AgeFraction7 / MinWidth) * 100)
            End If
            TotalFraction = NameFraction7
            If Comp.UseAssRefPanelClub Then
                TotalFraction += ClubFraction7
            End If
            If Comp.UseAssRefPanelGrade Then
                TotalFraction += GradeFraction7
            End If
            If Comp.UseAssRefPanelAge Then
                TotalFraction += AgeFraction7
            End If
            ' The name takes the remainder; in the example TotalFraction is 99, so the name
            ' becomes 65.
            NameFraction7 = NameFraction7 + 100 - CInt(TotalFraction)
            NumVisible = 1
            If Comp.UseAssRefPanelClub Then
                NumVisible += 1
            End If
            If Comp.UseAssRefPanelGrade Then
                NumVisible += 1
            End If
            If Comp.UseAssRefPanelAge Then
                NumVisible += 1
            End If
            ' Width is the assistant referee panel's client width less the label margin and one
            ' gap per shown box.
            Width = (pnl2_AssRef.ClientSize.Width - NewLeft - (NumVisible * OtherGap))
            NameFraction7 = ((Width * NameFraction7) / 100)
            If Comp.UseAssRefPanelClub Then
                ClubFraction7 = ((Width * ClubFraction7) / 100)
            End If
            If Comp.UseAssRefPanelGrade Then
                GradeFraction7 = ((Width * GradeFraction7) / 100)
            End If
            If Comp.UseAssRefPanelAge Then
                AgeFraction7 = ((Width * AgeFraction7) / 100)
            End If
            ' Post-tested loop: rows are laid out for AssRef 1 and 2 only.
            Dim AssRef As Integer = 1
            Do
                NewWother = NewLeft
                tbox2_AssRefName(AssRef).Visible = True
                tbox2_AssRefName(AssRef).Location = New System.Drawing.Point(NewWother, NewTop)
                tbox2_AssRefName(AssRef).Width = NameFraction7
                NewWother = (NewWother + NameFraction7 + OtherGap)
                tbox2_AssRefClub(AssRef).Visible = Comp.UseAssRefPanelClub
                If Comp.UseAssRefPanelClub Then
                    tbox2_AssRefClub(AssRef).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_AssRefClub(AssRef).Width = ClubFraction7
                    NewWother = (NewWother + ClubFraction7 + OtherGap)
                End If
                ' The grade setting controls the boxes and caption named Level.
                tbox2_AssRefLevel(AssRef).Visible = Comp.UseAssRefPanelGrade
                If Comp.UseAssRefPanelGrade Then
                    tbox2_AssRefLevel(AssRef).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_AssRefLevel(AssRef).Width = GradeFraction7
                    NewWother = (NewWother + GradeFraction7 + OtherGap)
                End If
                tbox2_AssRefAge(AssRef).Visible = Comp.UseAssRefPanelAge
                If Comp.UseAssRefPanelAge Then
                    tbox2_AssRefAge(AssRef).Location = New System.Drawing.Point(NewWother, NewTop)
                    tbox2_AssRefAge(AssRef).Width = AgeFraction7
                    NewWother = (NewWother + AgeFraction7 + OtherGap)
                End If
                NewTop = (NewTop + Too + 5)
                AssRef += 1
            Loop While AssRef <= 2
            lbl2_AssRefName.Visible = True
            lbl2_AssRefClub.Visible = Comp.UseAssRefPanelClub
            lbl2_AssRefLevel.Visible = Comp.UseAssRefPanelGrade
            lbl2_AssRefAge.Visible = Comp.UseAssRefPanelAge
            ' Captions align with the first assistant referee row at y 2.
            lbl2_AssRefName.Location = New System.Drawing.Point(tbox2_AssRefName(1).Location.X, 2)
            If Comp.UseAssRefPanelClub Then
                lbl2_AssRefClub.Location = New System.Drawing.Point(tbox2_AssRefClub(1).Location.X, 2)
            End If
            If Comp.UseAssRefPanelGrade Then
                lbl2_AssRefLevel.Location = New System.Drawing.Point(tbox2_AssRefLevel(1).Location.X, 2)
            End If
            If Comp.UseAssRefPanelAge Then
                lbl2_AssRefAge.Location = New System.Drawing.Point(tbox2_AssRefAge(1).Location.X, 2)
            End If
            lbl2_AssRefName.BringToFront()
            lbl2_AssRefClub.BringToFront()
            lbl2_AssRefLevel.BringToFront()
            lbl2_AssRefAge.BringToFront()
        End If
        ' Additional info is one box filling the row from the label margin to OtherGap before the
        ' right edge. Its height is set to the label's height, so it lines up with the label at y
        ' 5.
        If Comp.UseAddInfo Then
            NewLeft = ((5 + lbl2_AddInfo.Width) + 10)
            NewTop = 5
            Width = (pnl2_AddInfo.ClientSize.Width - NewLeft - OtherGap)
            tbox2_AddInfo.Location = New System.Drawing.Point(NewLeft, NewTop)
            tbox2_AddInfo.Width = Width
            tbox2_AddInfo.Height = lbl2_AddInfo.Height
        End If
        ' Pair competitions stack two flag slots, each a picture box scaled to the panel width
        ' with a text box under it. Example: panel 110 wide and picture 50 x 30 give maxwidth 100
        ' and amountslip 2, so the picture becomes 100 x 60 and its text box goes at y 5 + 60 + 5
        ' = 70.
        If Comp.Type = "Pair" Then
            Dim maxwidth As Integer = (pnl2_NationalFlag.Width - 5 - 5)
            ' amountslip is the ratio of the available width to the first picture's current width;
            ' scaling both sides by it keeps the picture's shape. After one call the width equals
            ' maxwidth, so later calls get 1 and leave the size unchanged while the panel width
            ' stays the same. The first picture's width must be non-zero for the ratio to be a
            ' finite number.
            Dim amountslip As Double = (maxwidth / pbox2_NationalFlag(1).Width)
            pbox2_NationalFlag(1).Location = New System.Drawing.Point(5, 5)
            pbox2_NationalFlag(1).Width = (pbox2_NationalFlag(1).Width * amountslip)
            pbox2_NationalFlag(1).Height = (pbox2_NationalFlag(1).Height * amountslip)
            tbox2_NationalFlag(1).Location = New System.Drawing.Point(5, (5 + pbox2_NationalFlag(1).Height + 5))
            tbox2_NationalFlag(1).Width = maxwidth
            ' The second slot starts 5 pixels below the first text box. Its picture is scaled by
            ' the first picture's ratio, so it reaches maxwidth only if it started at the same
            ' width as the first.
            pbox2_NationalFlag(2).Location = New System.Drawing.Point(5, (tbox2_NationalFlag(1).Location.Y + tbox2_NationalFlag(1).Height + 5))
            pbox2_NationalFlag(2).Width = (pbox2_NationalFlag(2).Width * amountslip)
            pbox2_NationalFlag(2).Height = (pbox2_NationalFlag(2).Height * amountslip)
            tbox2_NationalFlag(2).Location = New System.Drawing.Point(5, (pbox2_NationalFlag(2).Location.Y + pbox2_NationalFlag(2).Height + 5))
            tbox2_NationalFlag(2).Width = maxwidth
        End If
        ' Individual and Team competitions use one flag slot. Here the picture is resized but not
        ' moved, and its text box's y is computed as if the picture's top were at 5.
        If Comp.Type = "Ind" Or Comp.Type = "Team" Then
            Dim maxwidth As Integer = (pnl2_NationalFlag.Width - 5 - 5)
            Dim amountslip As Double = (maxwidth / pbox2_NationalFlag(1).Width)
            pbox2_NationalFlag(1).Width = (pbox2_NationalFlag(1).Width * amountslip)
            pbox2_NationalFlag(1).Height = (pbox2_NationalFlag(1).Height * amountslip)
            tbox2_NationalFlag(1).Location = New System.Drawing.Point(5, (5 + pbox2_NationalFlag(1).Height + 5))
            tbox2_NationalFlag(1).Width = maxwidth
        End If
	End Sub

	''' <summary>
	''' Shows the input panels the competition uses and stacks them from the top of
	''' pnl_FormDataInfo: unit and ponies always, riders for Pair and Team, and trainer, parents,
	''' grooms, arena party, assistant referees and additional info as chosen in frm_03TPIExt. The
	''' panels share the width left of the national flag panel, which sits at the top right and
	''' shows its flag boxes only while national flags are used. The boxes inside the panels are
	''' then laid out by ReDisplayPanelsInternally.
	''' </summary>
	Private Sub ReDisplayPanels()
        ' Gap is the margin around and between panels: left of each panel, between the panels and
        ' the flag panel, and after each stacked panel.
        Dim Gap As Integer = 5
        ' Panels and UsePanel are parallel arrays: entry p of UsePanel decides whether Panels(p)
        ' is shown, so both must keep the same length and order. That order is also the
        ' top-to-bottom stacking order.
        Dim Panels() As Panel = {pnl2_Unit, pnl2_Riders, pnl2_Ponies, pnl2_Trainer, pnl2_Parents, pnl2_Grooms, pnl2_ArenaParty, pnl2_AssRef, pnl2_AddInfo}
        ' These conditions match the ones ReDisplayPanelsInternally tests before laying out each
        ' panel. The exceptions are the unit panel, which is laid out only for the types Ind, Pair
        ' and Team, and the ponies panel, which is always laid out.
        Dim UsePanel() As Boolean = {True, Comp.Type = "Pair" Or Comp.Type = "Team", True, Comp.UseF3TrainerPanel, Comp.UseF3ParentPanel, Comp.UseGroom, Comp.UseArenaParty, Comp.UseAssRef, Comp.UseAddInfo}
        ' Three gaps are taken off: left margin, space before the flag panel, and right margin.
        ' Example: client width 900 and flag panel 150 give 900 - 150 - 15 = 735.
        Dim PanelWidth As Integer = pnl_FormDataInfo.ClientSize.Width - pnl2_NationalFlag.Width - 3 * Gap
        ' NextTop is the y for the next shown panel; it starts one gap below the top.
        Dim NextTop As Integer = Gap

        ' Child locations in a scrolled panel are relative to the scroll offset, so scroll back first.
        pnl_FormDataInfo.AutoScrollPosition = New Point(0, 0)
        ' Hidden panels take no vertical space. Each shown panel goes at NextTop, which then moves
        ' down by its height plus a gap; with heights 80 and 120 the first sits at 5, the second
        ' at 90 and the next at 215.
        For p As Integer = 0 To Panels.Length - 1
            Panels(p).Visible = UsePanel(p)
            If UsePanel(p) Then
                Panels(p).Location = New Point(Gap, NextTop)
                Panels(p).Width = PanelWidth
                NextTop = NextTop + Panels(p).Height + Gap
            End If
        Next

        ' The flag panel sits right of the shared column at y 5: 5 + 735 + 5 = 745 in the example,
        ' ending at 895 with a 5-pixel margin. It stays visible even when flags are off; only its
        ' contents are hidden.
        pnl2_NationalFlag.Location = New Point(Gap + PanelWidth + Gap, Gap)
        pnl2_NationalFlag.Visible = True
        ' The flag caption shows only for Pair and Team competitions that use national flags.
        lbl2_NationalFlag.Visible = Comp.UseNationalFlags And Comp.Type <> "Ind"
        tbox2_NationalFlag(1).Visible = Comp.UseNationalFlags
        pbox2_NationalFlag(1).Visible = Comp.UseNationalFlags
        ' On a single-line If, both statements after Then belong to the condition, so the second
        ' flag slot is changed only for Pair. For other types it keeps whatever visibility it had
        ' before.
        If Comp.Type = "Pair" Then tbox2_NationalFlag(2).Visible = Comp.UseNationalFlags : pbox2_NationalFlag(2).Visible = Comp.UseNationalFlags

        ' The inner layout must come last, because it reads the panel widths set above to size
        ' every box.
        ReDisplayPanelsInternally()
	End Sub
End Class
