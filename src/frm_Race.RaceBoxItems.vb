' Lays out and fills the race-selection part of the race form. ReLoadRaceBoxItems2 reads the race
' list and fills every race combo box and the three tie-break combo boxes with race names.
' Sett_RaceBokser_Visible then shows only the boxes the current competition uses and positions the
' tie-break group below them. DumpControlCoordinates writes the screen centre of each of these
' boxes to a text file for automated tests, so it gives useful numbers only once boxes are laid
' out and shown. ReLoadRaceEquipmentTables checks that race files and equipment files agree in
' length.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    'A Race defines what race will be run
    'A tick in Afinal Only means that this race Should only be performed in the A final, and
    'not in the B or C final. This is only valid if Race(i, j).Final = "A"

    Private Sub DumpControlCoordinates()
        'Code for dumping control coordinates to disk
        'I.e. used for AutoTest Selenium testing as autoTestID setting does not work.
        If M12.tpAutoTest = True AndAlso Not M12.sp_FormIsLoading(2) Then
            ' Runs only in auto-test mode and when the loading flag at index 2 is off. Each line
            ' holds a control name in columns 1–70, X in 71–80 and Y from 81.
            Using AutoTestCoords As New System.IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormRace.txt")
                Dim ctlScreenX, ctlScreenY As Integer
                Dim ClickLocation As Point
                Dim sString As String
                ' Each race box failure is caught and skipped, so a missing box in one session
                ' does not stop the rest of the file.
                For iSes = 1 To Comp.TotNumSessions
                    For iRace = 1 To Comp.NumRaces(iSes)
                        Try
                            ' Width / 2 gives a Double that is converted implicitly to Integer
                            ' with banker's rounding, e.g. width 121 gives 60.5, which becomes 60.
                            ClickLocation = New Point(cbox_Race(iSes, iRace).Width / 2, cbox_Race(iSes, iRace).Height / 2) 'should work...
                            ctlScreenX = cbox_Race(iSes, iRace).PointToScreen(ClickLocation).X
                            ctlScreenY = cbox_Race(iSes, iRace).PointToScreen(ClickLocation).Y
                            sString = "cbox_Race(" & iSes & "_" & iRace & ")".PadRight(70, " ")
                            ' VB.Left cuts the text to exactly 70 characters, so X always starts
                            ' in column 71 however long the name part was.
                            sString = VB.Left(sString, 70) & CStr(ctlScreenX).PadRight(10, " ")
                            ' Cutting to 80 characters fixes Y at column 81, e.g. X = 512 is
                            ' padded to "512" plus seven spaces before Y is appended.
                            sString = VB.Left(sString, 80) & CStr(ctlScreenY)
                            AutoTestCoords.WriteLine(sString)
                        Catch ex As Exception
                        End Try
                    Next iRace
                Next iSes
                'Now Do this for the cbox_TieBreakRace
                For i = 1 To Comp.NumTBRaces
                    ' Only the first Comp.NumTBRaces tie-break boxes are written, and errors are
                    ' swallowed as for the race boxes.
                    Try
                        ClickLocation = New Point(cbox_TieBreakRace(i).Width / 2, cbox_TieBreakRace(i).Height / 2) 'should work...
                        ctlScreenX = cbox_TieBreakRace(i).PointToScreen(ClickLocation).X
                        ctlScreenY = cbox_TieBreakRace(i).PointToScreen(ClickLocation).Y
                        sString = "cbox_TieBreakRace(" & i & ")".PadRight(70, " ")
                        sString = VB.Left(sString, 70) & CStr(ctlScreenX).PadRight(10, " ")
                        sString = VB.Left(sString, 80) & CStr(ctlScreenY)
                        AutoTestCoords.WriteLine(sString)
                    Catch ex As Exception

                    End Try
                Next i
                'Print the next few
                ClickLocation = New Point(cbox_NumRaceSes.Width / 2, cbox_NumRaceSes.Height / 2) 'should work...
                ' The three count boxes below are not wrapped in Try, so an exception here ends
                ' the method, and the Using block still closes the file.
                ctlScreenX = cbox_NumRaceSes.PointToScreen(ClickLocation).X
                ctlScreenY = cbox_NumRaceSes.PointToScreen(ClickLocation).Y
                sString = "cbox_NumRaceSes".PadRight(70, " ")
                sString = VB.Left(sString, 70) & CStr(ctlScreenX).PadRight(10, " ")
                sString = VB.Left(sString, 80) & CStr(ctlScreenY)
                AutoTestCoords.WriteLine(sString)
                'cbox_NumRaceSemiFin
                ClickLocation = New Point(cbox_NumRaceSemiFin.Width / 2, cbox_NumRaceSemiFin.Height / 2) 'should work...
                ctlScreenX = cbox_NumRaceSemiFin.PointToScreen(ClickLocation).X
                ctlScreenY = cbox_NumRaceSemiFin.PointToScreen(ClickLocation).Y
                sString = "cbox_NumRaceSemiFin".PadRight(70, " ")
                sString = VB.Left(sString, 70) & CStr(ctlScreenX).PadRight(10, " ")
                sString = VB.Left(sString, 80) & CStr(ctlScreenY)
                AutoTestCoords.WriteLine(sString)
                'cbox_NumRaceFin
                ClickLocation = New Point(cbox_NumRaceFin.Width / 2, cbox_NumRaceFin.Height / 2) 'should work...
                ctlScreenX = cbox_NumRaceFin.PointToScreen(ClickLocation).X
                ctlScreenY = cbox_NumRaceFin.PointToScreen(ClickLocation).Y
                sString = "cbox_NumRaceFin".PadRight(70, " ")
                sString = VB.Left(sString, 70) & CStr(ctlScreenX).PadRight(10, " ")
                sString = VB.Left(sString, 80) & CStr(ctlScreenY)
                AutoTestCoords.WriteLine(sString)
                'cbox_NumRacesIndividualy
                For i = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
                    ' One per-column count box for each session, semifinal and final, using the
                    ' same column count as the visibility loop in Sett_RaceBokser_Visible.
                    ClickLocation = New Point(cbox_NumRacesIndividualy(i).Width / 2, cbox_NumRacesIndividualy(i).Height / 2) 'should work...
                    ctlScreenX = cbox_NumRacesIndividualy(i).PointToScreen(ClickLocation).X
                    ctlScreenY = cbox_NumRacesIndividualy(i).PointToScreen(ClickLocation).Y
                    sString = "cbox_NumRacesIndividualy(" & i & ")".PadRight(70, " ")
                    sString = VB.Left(sString, 70) & CStr(ctlScreenX).PadRight(10, " ")
                    sString = VB.Left(sString, 80) & CStr(ctlScreenY)
                    AutoTestCoords.WriteLine(sString)
                Next i
            End Using
        End If
    End Sub
    Function SubfixString(InString As String, NewLength As Integer) As String
        '2017-04-04 (End Errors_Warnings)
    End Function
    Public Sub ReLoadRaceBoxItems(ByVal RaceType As String)
        MsgBox("Do Not Use!")
    End Sub
    Public Sub ReLoadRaceBoxItems2(ByVal RaceType As String)
        Dim RaceID(1) As String

        ' Reloads all races for the competition's race type and competition type before any box is
        ' filled, so every list below reflects that data. The RaceType parameter is not read;
        ' Comp.RaceType is used.
        Race.ReadAllRaces(Comp.RaceType, Comp.Type)

        For Ses = 1 To Comp.TotNumSessions()
            ' All boxes up to sp_MaxNumRaces are refilled, not only the visible ones, so boxes
            ' shown later by Sett_RaceBokser_Visible already hold the current list.
            For i = 1 To M12.sp_MaxNumRaces
                cbox_Race(Ses, i).Items.Clear()
                cbox_Race(Ses, i).Text = ""
                ' The blank entry goes first, at index 0, so a race box can be cleared back to no
                ' race.
                cbox_Race(Ses, i).Items.Add(CStr(""))
                For Each sRaceID As String In Race.AllRaceIDs()
                    cbox_Race(Ses, i).Items.Add(Race.Name(sRaceID))
                Next sRaceID
                ' Lets up to 30 race names show without scrolling.
                cbox_Race(Ses, i).MaxDropDownItems = 30
            Next i
        Next Ses
        ' All three tie-break boxes are always refilled, whatever Comp.NumTBRaces is.
        cbox_TieBreakRace(1).Items.Clear()
        cbox_TieBreakRace(2).Items.Clear()
        cbox_TieBreakRace(3).Items.Clear()
        For Each sRaceID As String In Race.AllRaceIDs()
            cbox_TieBreakRace(1).Items.Add(Race.Name(sRaceID))
            cbox_TieBreakRace(2).Items.Add(Race.Name(sRaceID))
            cbox_TieBreakRace(3).Items.Add(Race.Name(sRaceID))
        Next sRaceID
        ' Here the blank entry comes after the race names, so in tie-break boxes its index equals
        ' the race count, not 0.
        cbox_TieBreakRace(1).Items.Add(CStr(""))
        cbox_TieBreakRace(2).Items.Add(CStr(""))
        cbox_TieBreakRace(3).Items.Add(CStr(""))
        cbox_TieBreakRace(1).MaxDropDownItems = 30
        cbox_TieBreakRace(2).MaxDropDownItems = 30
        cbox_TieBreakRace(3).MaxDropDownItems = 30
    End Sub
    Public Sub Sett_RaceBokser_Visible()
        Dim i, j As Integer
        Dim RaceBoxIndentY As Integer = 25

        ' A value outside 0–3 only raises a message; execution continues, no Case below matches,
        ' and the tie-break boxes keep their previous layout.
        If Comp.NumTBRaces < 0 Or Comp.NumTBRaces > 3 Then 'Errormelding
            MsgBox("Internal Error in Sett_RaceBokser_Visible. NumTBRaces = " & Comp.NumTBRaces)
        End If

        'First ensure the appropriate race boxes are visible
        For i = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            ' Columns run sessions, then semifinals, then finals, and each column shows exactly
            ' Comp.NumRaces(i) boxes from the top.
            lbl_RaceColumnHeading(i).Visible = True
            For j = 1 To Comp.NumRaces(i)
                cbox_Race(i, j).Visible = True
                ' Some columns have no A-final-only check box, so each one is tested for Nothing
                ' before use.
                If chbox_AfinalOnly(i, j) IsNot Nothing Then
                    chbox_AfinalOnly(i, j).Visible = True
                End If
            Next j
            ' Boxes beyond the column's race count up to sp_MaxNumRaces are hidden, so lowering a
            ' count hides the boxes it no longer needs.
            For j = Comp.NumRaces(i) + 1 To sp_MaxNumRaces
                cbox_Race(i, j).Visible = False
                If chbox_AfinalOnly(i, j) IsNot Nothing Then
                    chbox_AfinalOnly(i, j).Visible = False
                End If
            Next j
        Next i

        Dim LeftBox As Integer
        Dim RightBox As Integer
        LeftBox = 30
        ' Tie-break boxes sit in the right part of the group, 30 px short of one race-box width
        ' plus interval, and their sub-labels sit at x = 30.
        RightBox = RaceBoxLength + RaceBoxInterval - 30
        'Now ensure that the tiebreak boxes are visible or not...
        lbl_TieBreakRace.Visible = False
        If Comp.NumTBRaces > 0 Then
            gbox_TBRaces.Visible = True
            'To find the max height of the races boxes... 
            j = cbox_Race(1, Comp.NumRaces(1)).Location.Y
            If Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals > 1 Then
                If cbox_Race(2, Comp.NumRaces(2)).Location.Y > j Then
                    j = cbox_Race(2, Comp.NumRaces(2)).Location.Y
                End If
            End If
            ' Placed at the same X indent as the first race column.
            gbox_TBRaces.Location = New Point(FirstRaceBoxIndentX, j + 60)
        Else
            gbox_TBRaces.Visible = False
        End If

        Select Case Comp.NumTBRaces
            Case 0 'Do nothing
            Case 1
                gbox_TBRaces.Text = txtF02T370
                cbox_TieBreakRace(1).Visible = True
                cbox_TieBreakRace(1).Location = New Point(LeftBox, 40)
                ' One box and no label: 30 px margin on each side, e.g. a box 150 wide gives a
                ' group 210 wide.
                gbox_TBRaces.Width = 30 + cbox_TieBreakRace(1).Width + 30
                ' Top offset 40 plus box height plus a 20 px bottom margin, e.g. height 21 gives
                ' 81.
                gbox_TBRaces.Height = 40 + cbox_TieBreakRace(1).Height + 20
                lbl_TieBreakRaceSub(1).Visible = False
                lbl_TieBreakRaceSub(2).Visible = False
                lbl_TieBreakRaceSub(3).Visible = False
                cbox_TieBreakRace(2).Visible = False
                cbox_TieBreakRace(3).Visible = False
            Case 2
                gbox_TBRaces.Text = txtF02T371
                'Put the fist label at rightmost position, with cbox underneath. then next label beneath left hand side with next cbox directly beneth
                cbox_TieBreakRace(1).Location = New Point(RightBox, 40)
                cbox_TieBreakRace(1).Visible = True
                lbl_TieBreakRaceSub(1).Location = New Point(LeftBox, 40)
                lbl_TieBreakRaceSub(1).Visible = True
                lbl_TieBreakRaceSub(1).Text = txtF02T372
                ' The second box is stacked RaceBoxIndentY (25 px) below the first, and its label
                ' copies its Y so each label lines up with its box.
                cbox_TieBreakRace(2).Location = New Point(RightBox, cbox_TieBreakRace(1).Location.Y + RaceBoxIndentY)
                cbox_TieBreakRace(2).Visible = True

                lbl_TieBreakRaceSub(2).Location = New Point(30, cbox_TieBreakRace(2).Location.Y)
                lbl_TieBreakRaceSub(2).Visible = True
                lbl_TieBreakRaceSub(2).Text = txtF02T375
                ' Wide enough for a label column and a box column: two race-box lengths plus one
                ' interval.
                gbox_TBRaces.Width = RaceBoxLength + RaceBoxInterval + RaceBoxLength
                ' One extra 25 px row compared with the single-box case, e.g. box height 21 gives
                ' 40 + 21 + 25 + 20 = 106.
                gbox_TBRaces.Height = 40 + cbox_TieBreakRace(1).Height + RaceBoxIndentY + 20
                lbl_TieBreakRaceSub(3).Visible = False
                cbox_TieBreakRace(3).Visible = False
            Case 3
                'Same structure as above, plus one box undernaeth.
                gbox_TBRaces.Text = txtF02T371
                'Put the fist label at rightmost position, with cbox underneath. then next label beneath left hand side with next cbox directly beneth
                cbox_TieBreakRace(1).Location = New Point(RightBox, 40)
                cbox_TieBreakRace(1).Visible = True
                lbl_TieBreakRaceSub(1).Location = New Point(LeftBox, 40)
                lbl_TieBreakRaceSub(1).Visible = True
                ' The sub-label texts differ from the two-box case; the third row reuses the text
                ' shown on the second row there.
                lbl_TieBreakRaceSub(1).Text = txtF02T373
                cbox_TieBreakRace(2).Location = New Point(RightBox, cbox_TieBreakRace(1).Location.Y + RaceBoxIndentY)
                cbox_TieBreakRace(2).Visible = True
                lbl_TieBreakRaceSub(2).Location = New Point(LeftBox, cbox_TieBreakRace(2).Location.Y)
                lbl_TieBreakRaceSub(2).Visible = True
                lbl_TieBreakRaceSub(2).Text = txtF02T374
                cbox_TieBreakRace(3).Location = New Point(RightBox, cbox_TieBreakRace(2).Location.Y + RaceBoxIndentY)
                cbox_TieBreakRace(3).Visible = True
                lbl_TieBreakRaceSub(3).Location = New Point(LeftBox, cbox_TieBreakRace(3).Location.Y)
                lbl_TieBreakRaceSub(3).Visible = True
                lbl_TieBreakRaceSub(3).Text = txtF02T375
                gbox_TBRaces.Width = RaceBoxLength + RaceBoxInterval + RaceBoxLength
                ' Two extra 25 px rows, e.g. box height 21 gives 131.
                gbox_TBRaces.Height = 40 + cbox_TieBreakRace(1).Height + RaceBoxIndentY + RaceBoxIndentY + 20
        End Select
    End Sub
    Private Sub ReLoadRaceEquipmentTables(ByVal CompType As String, ByVal RaceType As String)

        '2017-04-04 (End Errors_Warnings)
        'Appears never used, hence never tested!
        MsgBox("Do not use6")

        'Here, we must ensure that in all languages that the race and equipment vectors are the same length for the chosen race definition.

        Dim isOK As Boolean = True
        ' isOK starts true and any length mismatch below sets it false, so all files are read
        ' before one combined message is shown.
        Dim NumDomRace, NumCustRace, NumPonyRace, rl, re As Integer
        Dim CgfEqpFileName As Boolean = False

        Select Case RaceType
            Case "Int", "Dom"
                ' Domestic and international lists must have the same length, since print-language
                ' tables are sized from the domestic count.
                ReadAllRaces("Races_" & CompType & "_Dom.dat", M13.RT.Domestic, CgfEqpFileName)
                NumDomRace = M13.RT.Domestic.Length

                ReadAllRaces("Races_" & CompType & "_Int.dat", M13.RT.International, CgfEqpFileName)
                If M13.RT.International.Length <> NumDomRace Then isOK = False
                ' Sized by language and domestic race count, and filled one language at a time
                ' from that language's race file.
                ReDim M13.RT.PrintLanguage(M12.spNumPrintLanguages, NumDomRace)
                Dim TmpStringArray(0) As String
                For rl = 1 To M12.spNumPrintLanguages
                    ReadAllRaces("Races_" & CompType & "_PL_" & PL(rl).LanguageName & ".dat", TmpStringArray, CgfEqpFileName)
                    If TmpStringArray.Length <> NumDomRace Then isOK = False
                    ' Copies from index 1 up to count minus 1, so index 0 of each language row is
                    ' left empty.
                    For re = 1 To NumDomRace - 1
                        M13.RT.PrintLanguage(rl, re) = TmpStringArray(re)
                    Next re
                Next rl
                ReadAllEquipment("Equipment_" & CompType & "_ID.dat")
                ' Each race must match four Arena entries, e.g. 12 races need an Arena array of
                ' length 48; Length / 4 is a Double, so a length that is not a multiple of four
                ' also fails.
                If M13.EL.Arena.Length / 4 <> NumDomRace Then isOK = False
            Case "Cust"
                ReadAllRaces("Races_" & CompType & "_Cust.dat", M13.RT.Custom, CgfEqpFileName)
                NumCustRace = M13.RT.Custom.Length
                ReadAllEquipment("Equipment_" & CompType & "_Cust.dat")
                If M13.EL.Arena.Length / 4 <> NumCustRace Then isOK = False
            Case "Pony"
                ReadAllRaces("Races_" & CompType & "_Pony.dat", M13.RT.PonyClub, CgfEqpFileName)
                NumPonyRace = M13.RT.PonyClub.Length
                ReadAllEquipment("Equipment_" & CompType & "_Pony.dat")
                If M13.EL.Arena.Length / 4 <> NumPonyRace Then isOK = False
        End Select
        If Not isOK Then
            MsgBox("Feil i Races og Equipment")
        End If
    End Sub

    Private Sub btn_PrintRaces_Click(sender As System.Object, e As System.EventArgs) Handles btn_PrintRaces.Click
        ' Prints the race definitions, passing True to PrintRaces.
        PrintRaces(True)
    End Sub
End Class
