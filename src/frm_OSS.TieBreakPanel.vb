' Builds and records the tie-break (run off) groups for an online score sheet and shows them on up
' to two scrollable panels, numbered 1 and 2, on the form. CalculateTieBreaks walks a ranked list
' of unit IDs and points and finds runs of equal points that cross heat boundaries. It stores each
' run as a group in the shared TB_ arrays and then persists them to the competition file.
' BuildTieBreakPanel reads those same arrays to create one column of position combo boxes, names
' and points per group, so the calculation for a panel has to run before its panel is built.
' DumpOssInfo writes a plain-text snapshot of one heat in auto-test mode, and ResetCustomTPIIDs
' clears custom unit IDs and saves.
Imports System.IO
Imports M13.clsTPI

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------

    Dim NumAdds As Integer              ' # of Added Components to this form
    Dim NumCtrls As Integer
    Dim CtrlInitialVisibleState As Boolean

    ''' <summary>
    ''' The first index of these control arrays is the panel (1 or 2) and the second is the
    ''' tie-break group; the three-dimensional ones add the unit's line within the group.
    ''' BuildTieBreakPanel resizes all of them.
    ''' </summary>
    Dim lbl_TBG_Status(,) As System.Windows.Forms.Label         ' Holds the Status of the TBG (PanelTieBreak)
    Dim lbl_TBG_Title(,) As System.Windows.Forms.Label          ' Holds the TBG Title (PanelTieBreak)
    Dim lbl_TB_Name(,,) As System.Windows.Forms.Label           ' Holds the Unit Name (PanelTieBreak)
    Dim lbl_TB_Points(,,) As System.Windows.Forms.Label         ' Holds the Scored Points (PanelTieBreak)
    ''' <summary>
    ''' Indexed by panel number 1 or 2; index 0 is not used by the code here.
    ''' </summary>
    Dim btn_TieBreakPrint(2) As System.Windows.Forms.Button
    Dim lbl_TieBreak1(2) As System.Windows.Forms.Label           ' Holds the Title (PanelTieBreak)
    Dim lbl_TieBreak2(2) As System.Windows.Forms.Label           ' Holds the Title (PanelTieBreak)

    '----------------------------------------------------------------------------------

    Dim X1 As Integer = 10
    ''' <summary>
    ''' X1 and Y1 give the top-left offset of the panel heading labels, and X1 is also the right
    ''' margin used when lbl_TieBreak2 is right-aligned.
    ''' </summary>
    Dim Y1 As Integer = 10
    Dim X2 As Integer = 10, X3 As Integer = 100, X5 As Integer = 22, X6 As Integer = 6
    Dim Y2 As Integer = 30, Y3 As Integer = 40, Y4 As Integer = 40, Y5 As Integer = 25
    Dim YCL As Integer = 120
    ''' <summary>
    ''' Z1 is the point size for the panel headings and the status label, and Z3 is the size for the
    ''' group labels; the position combo boxes use Z3 - 4, which is 6 pt.
    ''' </summary>
    Dim Z1 As Integer = 14
    Dim Z3 As Integer = 10

    '----------------------------------------------------------------------------------

    Private Sub ResetCustomTPIIDs(ByVal cS As Integer, ByVal cH As Integer)
        rbtn_TeamID1(1).Checked = True
        Comp.OSSTPIIDType = 1
        Comp.OSSTPICustomIDUsed = False
        For C2 = 1 To Comp.NumLines(cS, cH)
            Comp.OSSTPICustomID(C2) = ""
        Next
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    ''' <summary>
    ''' Does nothing unless auto-test mode is on. The output is one header block followed by a
    ''' fixed-width row per line, with race, position and tie-break columns.
    ''' </summary>
    Private Sub DumpOssInfo(ByVal DumpReason As String, ByVal cS As Integer, ByVal cH As Integer)

        If M12.tpAutoTest Then

            ' This sub writes out the entire Online Score Sheet for the given heat.

            Dim sp1 As String       ' Temporary String
            Dim MaxLen As Integer = 0 ' Max Length of Unit ID
            Dim C1 As Integer       ' Temp Counter
            Dim C2 As Integer       ' Temp Counter

            Dim xPPFile As String
            Dim xCFOpen As Boolean = False
            Dim xk As Integer = -1

            ' Maps the three short reason keys to readable sentences. Any other value is written
            ' to the file unchanged.
            If DumpReason = "Sort" Then DumpReason = "Heat has been Sorted"
            If DumpReason = "Update" Then DumpReason = "Heat has been Updated within the OSS Change functions"
            If DumpReason = "Close" Then DumpReason = "Heat has been Closed"

            ' The file-name suffix records whether the heat was ClosedSorted when the dump was
            ' taken.
            If Comp.OssHS(cS, cH) = M14.HeatStatus.ClosedSorted Then
                xPPFile = "Sorted"
            Else
                xPPFile = "Unsorted"
            End If

            Try
                ' CreateDirectory does nothing if the folder already exists. Any failure is only
                ' shown in a message box, and the method then carries on.
                Directory.CreateDirectory(spFullPrintFolderName)
            Catch e As Exception
                MsgBox(e.Message)
            End Try

            Dim ossInfoFU As FileInfo
            Dim ossInfoFS As FileInfo

            ' Picks the first version number whose file exists under neither the _Unsorted nor the
            ' _Sorted suffix, so one version number is never shared by the two kinds. xk starts at
            ' -1, so the first dump is v0. For example, if only v0_Sorted exists, this dump
            ' becomes v1.
            Do Until xCFOpen

                xk += 1

                ossInfoFU = New FileInfo(spFullPrintFolderName & "OssHeatDump_s" & CStr(cS) & "_h" & CStr(cH) & "_v" & CStr(xk) & "_Unsorted.txt")
                ossInfoFS = New FileInfo(spFullPrintFolderName & "OssHeatDump_s" & CStr(cS) & "_h" & CStr(cH) & "_v" & CStr(xk) & "_Sorted.txt")
                If Not (ossInfoFU.Exists Or ossInfoFS.Exists) Then xCFOpen = True

            Loop

            Using sw1 As StreamWriter = File.CreateText(spFullPrintFolderName & "OssHeatDump_s" & CStr(cS) & "_h" & CStr(cH) & "_v" & CStr(xk) & "_" & xPPFile & ".txt")

            sw1.WriteLine("This file containes a snapshot of Session " & CStr(cS) & ", Heat " & CStr(cH))
            sw1.WriteLine("Reason for this dump: " & DumpReason)
            sw1.WriteLine()

            ' MaxLen is the longest unit name in the heat. It sets the width of the name column,
            ' so every row's numeric columns line up.
            For C2 = 1 To Comp.NumLines(cS, cH)
                If Len(Comp.OssUnitName(cS, cH, C2)) > MaxLen Then MaxLen = Len(Comp.OssUnitName(cS, cH, C2))
            Next

            ' Adds an extra header line above the tie-break columns, but only when both isEF for
            ' the session and TBeF for the heat are true. The same test guards the Pos/Grp header
            ' and the Pos/Grp data cells below.
            If Comp.isEF(cS) AndAlso Comp.TBeF(cH) Then

                sp1 = StrDup(MaxLen - 2, " "c)

                For C1 = 1 To Comp.OsxNumRaces(cS, cH)
                    If C1 < 10 Then
                        sp1 = sp1 & "           "
                    Else
                        sp1 = sp1 & "         "
                    End If
                Next

                sp1 = sp1 & "                              TB   TB"
                sw1.WriteLine(sp1)

            End If

            sp1 = StrDup(MaxLen - 2, " "c)

            ' Each race takes 11 characters in a data row: the R cell is 5 wide and the S cell is
            ' 6 wide. "   R1    S1" is 11 characters, and from race 10 on the header drops one
            ' space before each label so "  R10   S10" stays 11 wide.
            For C1 = 1 To Comp.OsxNumRaces(cS, cH)
                If C1 < 10 Then
                    sp1 = sp1 & "   R" & CStr(C1) & "    S" & CStr(C1)
                Else
                    sp1 = sp1 & "  R" & CStr(C1) & "   S" & CStr(C1)
                End If
            Next

            ' These headings match the widths of the cells that follow: PP is 5, Tot, CF and GT
            ' are 6 each, and Pos is 5.
            sp1 = sp1 & "   PP   Tot    CF    GT  Pos"

            If Comp.isEF(cS) AndAlso Comp.TBeF(cH) Then

                sp1 = sp1 & "  Pos  Grp"

            End If

            sw1.WriteLine(sp1)

            For C2 = 1 To Comp.NumLines(cS, cH)
                ' Padding with MaxLen spaces and then taking the left MaxLen characters gives
                ' every name exactly MaxLen characters, so short names are filled and none run
                ' into the numbers.
                sp1 = Comp.OssUnitName(cS, cH, C2) & StrDup(MaxLen, " "c)
                sp1 = Strings.Left(sp1, MaxLen)
                For C1 = 1 To Comp.OsxNumRaces(cS, cH)
                    ' Each stored value is a string. It is converted with GPC_StrToDbl and then
                    ' formatted to a fixed width (5 for results, 6 for scores), which keeps the
                    ' rows in step with the header.
                    sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.OssRRE(cS, cH, C1, C2, False)), " "c, 1, True, 5, False)
                    sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.OssRRS(cS, cH, C1, C2, False)), " "c, 1, True, 6, False)
                Next
                sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.OssPP(cS, cH, C2, False)), " "c, 1, True, 5, False)
                sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.OssTotal(cS, cH, C2, False)), " "c, 1, True, 6, False)
                sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.OssCF(cS, cH, C2, False)), " "c, 1, True, 6, False)
                sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.OssGT(cS, cH, C2, False)), " "c, 1, True, 6, False)
                ' Position is the only column formatted with 0 in place of the 1 used by the other
                ' cells.
                sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.OssPos(cS, cH, C2, False)), " "c, 0, True, 5, False)

                If Comp.isEF(cS) AndAlso Comp.TBeF(cH) Then
                    sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.TBeFPos(cH, C2)), " "c, 1, True, 5, False)
                    sp1 = sp1 & PrepareNumForPrint2(GPC_StrToDbl(Comp.TBeFGroup(cH, C2)), " "c, 1, True, 5, False)
                End If

                sw1.WriteLine(sp1)

            Next

            sw1.Close()
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Finds groups of units with equal points in session S's ranking
    ''' (SesPreResUnitID/SesPreResPoints). Only groups that span different heats and meet the rules
    ''' for panel xPanel are kept, and they are stored as tie-break groups for that panel. The
    ''' results always go to WriteTB1TB2ToClass and the competition file, even when no groups are
    ''' found.
    ''' </summary>
    Private Sub CalculateTieBreaks(ByVal xPanel As Integer, ByVal S As Integer)

        Dim H1 As Integer               ' Loop Counter: Heat
        Dim L1 As Integer               ' Loop Counter: Line
        Dim T1 As Integer               ' Loop Counter: TPI

        ' The arrays have one slot more than MaxUsedTPIs so that the scan below can read index C1
        ' + 1 when C1 reaches MaxUsedTPIs. Any slots that are never filled keep the default value
        ' of 0 or False.
        Dim tie_UnitID(Comp.MaxUsedTPIs + 1) As String      ' Holds the UnitID for all Units with the same points
        Dim tie_Points(Comp.MaxUsedTPIs + 1) As Double      ' Holds the points of all Units with the same points
        Dim tie_OH(Comp.MaxUsedTPIs + 1) As Integer         ' Holds the Orig Heat (not Sorted !!!) of all Units with the same points
        Dim tie_OKtoAdd(Comp.MaxUsedTPIs + 1) As Boolean      ' Says if the Unit is in the Proper Heat of the Session >> Preliminary or first SemiFinals
        Dim tie_OKtoAddLF(Comp.MaxUsedTPIs + 1) As Boolean      ' Says if the Unit is in the Proper Heat of the Session >> LastFinals
        Dim Count As Integer = 0    ' Number of units in the tie break

        Dim tbStart As Integer
        Dim tbEnd As Integer
        Dim AddFlag As Boolean

        ' Get Preliminary Round Data

        ' FIRST enter the data for the heats of the current session then enter the data for the heats of previous sessions !

        Dim HeatOffset As Integer = S + 1 ' Lower Finals has to look for Tiebreaks in the Last Final otherwise in Preliminary or Semifinals

        ' Enter data of heats in the current session
        For H1 = 1 To Comp.NumHeats(HeatOffset)
            ' Ranking positions 1..n are taken to be the units of session S + 1's heats, read heat
            ' by heat. Each one is marked as addable and tagged with its heat number. For example,
            ' heats of 6 and 5 lines fill positions 1-6 with heat 1 and 7-11 with heat 2.
            For L1 = 1 To Comp.NumLines(HeatOffset, H1)
                Count += 1
                tie_UnitID(Count) = SesPreResUnitID(S, Count)
                tie_Points(Count) = SesPreResPoints(S, Count)
                tie_OH(Count) = H1
                tie_OKtoAdd(Count) = True
            Next
        Next

        ' Add data of heats of the previous sessions
        For T1 = (Comp.NumTPI(S + 1) + 1) To Comp.NumTPI(S)
            tie_UnitID(T1) = SesPreResUnitID(S, T1)
            tie_Points(T1) = SesPreResPoints(S, T1)
            tie_OH(T1) = H1
            tie_OKtoAdd(T1) = False
        Next

        Count += -1

        ' Enter LastFinals data if Tiebreaks should be searched for in there
        If Comp.LowerFinals And xPanel = 1 And Comp.NumSemiFinals = 1 And S = Comp.NumSessions Then

            ' Enter the data of the LastFinals
            Count = Comp.NumLines(Comp.LastFinal, 1) + Comp.NumLines(Comp.LastFinal, 2)

            For H1 = 3 To Comp.NumHeats(Comp.LastFinal)
                For L1 = 1 To Comp.NumLines(Comp.LastFinal, H1)
                    Count += 1
                    tie_OH(Count) = H1
                    tie_OKtoAddLF(Count) = True
                Next
            Next

        End If

        ' Enter LowerFinals data if Tiebreaks should be searched for in there
        If Comp.LowerFinals And xPanel = 2 And S = Comp.NumSessions + 1 Then

            ' Enter the data of the UpperFinals
            Count = 0
            ' For panel 2 the addable flags are rebuilt from scratch. Only the positions covering
            ' the lines of the first NumUpperFinals heats count as addable.
            Array.Clear(tie_OKtoAdd, 0, tie_OKtoAdd.Length)

            For H1 = 1 To Comp.NumUpperFinals
                For L1 = 1 To Comp.NumLines(HeatOffset, H1)
                    Count += 1
                    tie_OKtoAdd(Count) = True
                Next
            Next

        End If

        TB_NumGroups(xPanel) = 0

        ' Scans neighbouring points for runs of equal values. The inner loop moves C1 to the last
        ' unit of the run, and the For step then continues just past it. For example, points 50,
        ' 48, 48, 48, 45 give tbStart = 2 and tbEnd = 4, which is a group of 3.
        For C1 = 1 To Comp.MaxUsedTPIs - 1
            If tie_Points(C1) = tie_Points(C1 + 1) Then

                ' These units have the same number of Points.

                tbStart = C1

                ' And evaluates both operands. This still stays in bounds, because C1 never goes
                ' past MaxUsedTPIs and the array has MaxUsedTPIs + 1 as its top index.
                Do While tie_Points(C1) = tie_Points(C1 + 1) And C1 <= Comp.MaxUsedTPIs - 1
                    C1 += 1
                Loop

                tbEnd = C1

                ' Check if processing for this Panel and this Heat is done already
                AddFlag = False

                ' Only the first and last units of a run are compared. A run whose ends share a
                ' heat tag is not treated as a tie break here.
                If tie_OH(tbStart) <> tie_OH(tbEnd) Then

                    ' The start of the run must be an addable unit, or, for panel 1 with lower
                    ' finals, a flagged Last Final unit.
                    If tie_OKtoAdd(tbStart) Or (Comp.LowerFinals And xPanel = 1 And tie_OKtoAddLF(tbStart)) Then

                        Select Case xPanel

                            ' tbStart Heat is in Last Final !!!
                            Case 1

                                ' Add Tiebreaks between various Heats in the Upper Finals/Preliminaries/Semifinals
                                If tie_OKtoAdd(tbStart) And Not tie_OKtoAdd(tbEnd) Then AddFlag = True

                                ' Add Tiebreaks between upper and Lower Finals which is in the Last Final
                                If Comp.LowerFinals Then
                                    If Not tie_OKtoAdd(tbStart) Then AddFlag = True
                                End If
                            Case 2
                                AddFlag = True
                            Case Else
                                MsgBox("Invalid value for xPanel: " & xPanel)
                        End Select

                    End If

                End If

                If AddFlag Then

                    TB_NumGroups(xPanel) += 1

                    ' Makes room for the new group and its size before any writes. The group count
                    ' has already been raised, so the new group's index is TB_NumGroups(xPanel).
                    ReDimPreserveTBArrays(TB_NumGroups(xPanel), tbEnd - tbStart + 1)

                    TB_NumTPIinGroups(xPanel, TB_NumGroups(xPanel)) = tbEnd - tbStart + 1

                    ' Blanks every unit slot up to the third-dimension bound, not only this
                    ' group's size. This keeps leftover units from an earlier calculation or a
                    ' larger group out of the new group.
                    For T1 = 1 To TB_UnitID.GetUpperBound(2)
                        TB_UnitID(xPanel, TB_NumGroups(xPanel), T1) = Nothing
                        TB_Pos(xPanel, TB_NumGroups(xPanel), T1) = Nothing
                    Next

                    TB_GroupDescription(xPanel, TB_NumGroups(xPanel)) = BuildTBGTitle(xPanel, tie_OH(tbStart), tie_OH(tbEnd))

                    ' Copies ranking positions tbStart..tbEnd into slots 1..n in order. The
                    ' positions start blank so the user can fill in the run-off order.
                    For T1 = 1 To tbEnd - tbStart + 1
                        TB_UnitID(xPanel, TB_NumGroups(xPanel), T1) = tie_UnitID(tbStart - 1 + T1)
                        TB_Pos(xPanel, TB_NumGroups(xPanel), T1) = ""
                    Next

                End If

            End If

        Next

        ' When there are no groups, the panel's flag is cleared and any panel already built for it
        ' is disposed. Otherwise the user is told that positions must be entered.
        If TB_NumGroups(xPanel) = 0 Then

            TB_Exists(xPanel) = False

            If Not pnl_TB(xPanel) Is Nothing Then pnl_TB(xPanel).Dispose()

        Else

            TB_Exists(xPanel) = True

            Dim smallString As String = "Tie Break / Run Off!"
            Dim bigString As String = "There is a Tie Break / Run Off."
            Dim bigString2 As String = "Please fill in the correct sequence or if Count Back is active they will be filled in automatically."

            gpMsgBox(bigString & vbCrLf & vbCrLf & bigString2, smallString, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

        End If

        WriteTB1TB2ToClass()
        M3.WriteCompFile(M12.sp_CompFileName)

    End Sub

    ''' <summary>
    ''' Builds panel xPanel from the groups recorded for it. The panel 2 build keeps the panel 1
    ''' controls in row 1 of the shared control arrays, because those arrays hold both panels.
    ''' </summary>
    Private Sub BuildTieBreakPanel(ByVal xPanel As Integer)

        Dim C1 As Integer               ' Temp Counter
        Dim L1 As Integer               ' Loop Counter
        Dim xTBGG As Integer            ' Loop through TieBreak SubGroups (group of 6 units)

        Dim XoffsetStart As Integer = 20
        Dim XoffsetTitle As Integer = XoffsetStart
        Dim XoffsetWBox As Integer = 40
        ' These starting column offsets are recalculated for each group in the layout loop, using
        ' the measured widths.
        Dim XoffsetPosition As Integer = XoffsetTitle + XoffsetWBox + XoffsetStart
        Dim XoffsetName As Integer = 120
        Dim XoffsetID As Integer = XoffsetPosition + XoffsetName + XoffsetStart
        Dim XoffsetScorePoints As Integer = 30
        Dim XoffsetNextTPI As Integer = XoffsetID + XoffsetScorePoints + XoffsetStart
        Dim YoffsetStart As Integer = 100
        Dim Ystep As Integer = 30

        ' Per-group widths of the widest position box, name label and points label, indexed by
        ' group. They decide each column's width in the layout loop.
        Dim XoffsetMaxPos(TB_NumGroups(xPanel)) As Integer
        Dim XoffsetMaxName(TB_NumGroups(xPanel)) As Integer
        Dim XoffsetMaxPoints(TB_NumGroups(xPanel)) As Integer

        Dim MaxTBG1, MaxTBG2 As Integer
        Dim MaxTPI1, MaxTPI2 As Integer
        Dim TBGcount1, TBGcount2 As Integer
        Dim MaxTBG, MaxTPI As Integer
        Dim CI2 As Integer

        Dim YoffsetMax As Integer = 0 ' temp variable

        MaxTBG1 = TB_NumGroups(1)           ' TBGs in Run for Panel 1

        '-----------------------------------------------------------------------------------------------------------------

        ' First Find the Maximum number of TPIs in one TBG of Panel 1
        MaxTPI1 = 0

        For TBGcount1 = 1 To MaxTBG1
            If MaxTPI1 < TB_NumTPIinGroups(1, TBGcount1) Then MaxTPI1 = TB_NumTPIinGroups(1, TBGcount1)
        Next

        If xPanel = 1 Then

            ' A panel 1 build sizes the arrays for both panel rows from panel 1's counts alone.
            ' Plain ReDim discards any earlier control references, including panel 2's.
            ReDim lbl_TBG_Status(2, MaxTBG1)
            ReDim lbl_TBG_Title(2, MaxTBG1)
            ReDim cbox_TB_Pos(2, MaxTBG1, MaxTPI1)
            ReDim lbl_TB_Name(2, MaxTBG1, MaxTPI1)
            ReDim lbl_TB_Points(2, MaxTBG1, MaxTPI1)
            ReDim btn_TieBreakOK2(2, MaxTBG1)

        End If

        If xPanel = 2 Then

            ' Visual Basic's ReDim Preserve can only change the last dimension, so panel 1's
            ' controls are copied out here. The arrays are then re-created at the larger of the
            ' two panels' sizes, and the controls are copied back into row 1. The copy reads
            ' indices up to MaxTBG1 and MaxTPI1, so the arrays must already be at least that large
            ' from a panel 1 build.
            Dim Hlp_lbl_TBG_Status(MaxTBG1) As System.Windows.Forms.Label
            Dim Hlp_lbl_TBG_Title(MaxTBG1) As System.Windows.Forms.Label
            Dim hlp_cbox_TB_Pos(MaxTBG1, MaxTPI1) As System.Windows.Forms.ComboBox
            Dim Hlp_lbl_TB_Name(MaxTBG1, MaxTPI1) As System.Windows.Forms.Label
            Dim Hlp_lbl_TB_Points(MaxTBG1, MaxTPI1) As System.Windows.Forms.Label
            Dim Hlp_btn_TieBreakOK(MaxTBG1) As System.Windows.Forms.Button

            For xTBGG = 1 To MaxTBG1

                Hlp_lbl_TBG_Status(xTBGG) = lbl_TBG_Status(1, xTBGG)
                Hlp_lbl_TBG_Title(xTBGG) = lbl_TBG_Title(1, xTBGG)

                For L1 = 1 To MaxTPI1
                    hlp_cbox_TB_Pos(xTBGG, L1) = cbox_TB_Pos(1, xTBGG, L1)
                    Hlp_lbl_TB_Name(xTBGG, L1) = lbl_TB_Name(1, xTBGG, L1)
                    Hlp_lbl_TB_Points(xTBGG, L1) = lbl_TB_Points(1, xTBGG, L1)
                Next

                Hlp_btn_TieBreakOK(xTBGG) = btn_TieBreakOK2(1, xTBGG)

            Next

            ' Second Find the Maximum number of TBGs and TPIs of both Panels

            ' get the # of TBGs of Panel 2
            MaxTBG2 = TB_NumGroups(2)

            ' Find the Maximum TBG between MaxTBG of Panel 1 and the # of TBGs of Panel 2
            If MaxTBG1 > MaxTBG2 Then MaxTBG = MaxTBG1 Else MaxTBG = MaxTBG2

            ' Find the Maximum number of TPIs in one TBG of Panel 2
            MaxTPI2 = 0

            For TBGcount2 = 1 To MaxTBG2
                If MaxTPI2 < TB_NumTPIinGroups(2, TBGcount2) Then MaxTPI2 = TB_NumTPIinGroups(2, TBGcount2)
            Next

            ' Find the Maximum number of TPIs in one TBG between the number of TPIs of Panel 1 and 2
            If MaxTPI1 > MaxTPI2 Then MaxTPI = MaxTPI1 Else MaxTPI = MaxTPI2

            ReDim lbl_TBG_Status(2, MaxTBG)
            ReDim lbl_TBG_Title(2, MaxTBG)
            ReDim cbox_TB_Pos(2, MaxTBG, MaxTPI)
            ReDim lbl_TB_Name(2, MaxTBG, MaxTPI)
            ReDim lbl_TB_Points(2, MaxTBG, MaxTPI)
            ReDim btn_TieBreakOK2(2, MaxTBG)

            For xTBGG = 1 To MaxTBG1

                lbl_TBG_Status(1, xTBGG) = Hlp_lbl_TBG_Status(xTBGG)
                lbl_TBG_Title(1, xTBGG) = Hlp_lbl_TBG_Title(xTBGG)

                For L1 = 1 To MaxTPI1
                    cbox_TB_Pos(1, xTBGG, L1) = hlp_cbox_TB_Pos(xTBGG, L1)
                    lbl_TB_Name(1, xTBGG, L1) = Hlp_lbl_TB_Name(xTBGG, L1)
                    lbl_TB_Points(1, xTBGG, L1) = Hlp_lbl_TB_Points(xTBGG, L1)
                Next

                btn_TieBreakOK2(1, xTBGG) = Hlp_btn_TieBreakOK(xTBGG)

            Next

        End If

        '-----------------------------------------------------------------------------------------------------------------
        If Not pnl_TB(xPanel) Is Nothing Then pnl_TB(xPanel).Dispose()
        ' A new auto-scrolling panel replaces any existing one. It is added to pnl_FormData,
        ' placed by RePositionTBPanel and kept hidden until something shows it.
        pnl_TB(xPanel) = New Panel
        pnl_TB(xPanel).AutoScroll = True
        AddHandler pnl_TB(xPanel).Click, AddressOf Handler_pnl_TB_Click             ' Add Component's Click Handler
        AddHandler pnl_TB(xPanel).Scroll, AddressOf Handler_pnl_TB_Scroll           ' Add Component's Scroll Handler
        pnl_FormData.Controls.Add(pnl_TB(xPanel))
        RePositionTBPanel(xPanel)

        pnl_TB(xPanel).Visible = False

        ' Both heading labels show the same text. lbl_TieBreak2 is moved to the right edge later.
        ' NumAdds counts each control added to the panel.
        lbl_TieBreak1(xPanel) = New System.Windows.Forms.Label
        lbl_TieBreak1(xPanel).Text = "Tie Break / Run Off"
        lbl_TieBreak1(xPanel).Location = New System.Drawing.Point(10, 10)
        pnl_TB(xPanel).Controls.Add(lbl_TieBreak1(xPanel))
        NumAdds += 1

        lbl_TieBreak2(xPanel) = New System.Windows.Forms.Label
        lbl_TieBreak2(xPanel).Text = "Tie Break / Run Off"
        lbl_TieBreak2(xPanel).Location = New System.Drawing.Point(10, 10)
        pnl_TB(xPanel).Controls.Add(lbl_TieBreak2(xPanel))
        NumAdds += 1

        lbl_TB_Status(xPanel) = New System.Windows.Forms.Label
        lbl_TB_Status(xPanel).Location = New System.Drawing.Point(10, 10)
        pnl_TB(xPanel).Controls.Add(lbl_TB_Status(xPanel))
        NumAdds += 1

        btn_TieBreakPrint(xPanel) = New System.Windows.Forms.Button
        btn_TieBreakPrint(xPanel).Location = New System.Drawing.Point(10, 10)
        btn_TieBreakPrint(xPanel).Text = "Print_TB"
        ' The button's Name holds the panel number as text, for example "2". The handler is shared
        ' by both panels.
        btn_TieBreakPrint(xPanel).Name = xPanel
        AddHandler btn_TieBreakPrint(xPanel).Click, AddressOf Handler_btn_TieBreakPrint
        pnl_TB(xPanel).Controls.Add(btn_TieBreakPrint(xPanel))
        NumAdds += 1

        If Not tpAutoTest Then btn_TieBreakPrint(xPanel).Visible = False

        '-----------------------------------------------------------------------------------------------------------------

        Dim UnitCount As Integer
        Dim UnitSession As Integer = 0

        ' This is the session whose grand total or total is shown as each unit's points:
        ' NumSessions for panel 1 and NumSessions + NumSemiFinals for panel 2.
        If xPanel = 1 Then
            UnitSession = Comp.NumSessions
        ElseIf xPanel = 2 Then
            UnitSession = Comp.NumSessions + Comp.NumSemiFinals
        End If

        For xTBGG = 1 To TB_NumGroups(xPanel)

            lbl_TBG_Status(xPanel, xTBGG) = New System.Windows.Forms.Label
            lbl_TBG_Status(xPanel, xTBGG).AutoSize = True
            ' The status text and colour come from whether the group is already processed.
            lbl_TBG_Status(xPanel, xTBGG).Text = GetTBGStatus(TB_Processed(xPanel, xTBGG))
            lbl_TBG_Status(xPanel, xTBGG).ForeColor = GetTBGStatusForeColor(TB_Processed(xPanel, xTBGG))
            lbl_TBG_Status(xPanel, xTBGG).Font = New System.Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            pnl_TB(xPanel).Controls.Add(lbl_TBG_Status(xPanel, xTBGG))
            NumAdds += 1

            lbl_TBG_Title(xPanel, xTBGG) = New System.Windows.Forms.Label
            lbl_TBG_Title(xPanel, xTBGG).AutoSize = True
            lbl_TBG_Title(xPanel, xTBGG).Text = TB_GroupDescription(xPanel, xTBGG)
            lbl_TBG_Title(xPanel, xTBGG).Font = New System.Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            pnl_TB(xPanel).Controls.Add(lbl_TBG_Title(xPanel, xTBGG))
            NumAdds += 1

            UnitCount = 0

            For L1 = 1 To TB_NumTPIinGroups(xPanel, xTBGG)

                UnitCount += 1

                cbox_TB_Pos(xPanel, xTBGG, L1) = New System.Windows.Forms.ComboBox
                ' The name encodes panel, group and line, such as "2.3.1". This lets the shared
                ' handlers find the matching TB_ entry.
                cbox_TB_Pos(xPanel, xTBGG, L1).Name = xPanel & "." & xTBGG & "." & L1
                cbox_TB_Pos(xPanel, xTBGG, L1).Width = XoffsetWBox
                cbox_TB_Pos(xPanel, xTBGG, L1).DropDownStyle = ComboBoxStyle.DropDownList
                cbox_TB_Pos(xPanel, xTBGG, L1).Font = New System.Drawing.Font("Arial", Z3 - 4, FontStyle.Bold Or FontStyle.Italic)
                pnl_TB(xPanel).Controls.Add(cbox_TB_Pos(xPanel, xTBGG, L1))
                NumAdds += 1
                ' A processed group's boxes and close button are disabled, so its positions cannot
                ' be changed.
                cbox_TB_Pos(xPanel, xTBGG, L1).Enabled = Not (TB_Processed(xPanel, xTBGG))

                XoffsetMaxPos(xTBGG) = XoffsetWBox
                AddHandler cbox_TB_Pos(xPanel, xTBGG, L1).SelectedIndexChanged, AddressOf Handler_cbox_TieBreakPosition_SelectedIndexChanged
                AddHandler cbox_TB_Pos(xPanel, xTBGG, L1).GotFocus, AddressOf Handler_cbox_TieBreakPosition_GotFocus
                AddHandler cbox_TB_Pos(xPanel, xTBGG, L1).LostFocus, AddressOf Handler_cbox_TieBreakPosition_LostFocus

                ' Fill in the possible choices
                cbox_TB_Pos(xPanel, xTBGG, L1).Items.Add("".ToString)

                For C1 = 1 To TB_NumTPIinGroups(xPanel, xTBGG)
                    cbox_TB_Pos(xPanel, xTBGG, L1).Items.Add(C1.ToString)
                Next

                ' Set the current choice
                cbox_TB_Pos(xPanel, xTBGG, L1).Text = TB_Pos(xPanel, xTBGG, L1)


                ' In auto-test mode the box becomes editable, with append-style autocompletion
                ' from its own items, and gets a Leave handler as well.
                If tpAutoTest Then

                    ' Add handler to only copy valid data to memory:
                    AddHandler cbox_TB_Pos(xPanel, xTBGG, L1).Leave, AddressOf Handler_cbox_TieBreakPosition_Leave

                    ' Set ComboBox to 'Append' for automatic completion:
                    cbox_TB_Pos(xPanel, xTBGG, L1).AutoCompleteSource = AutoCompleteSource.ListItems
                    cbox_TB_Pos(xPanel, xTBGG, L1).DropDownStyle = ComboBoxStyle.DropDown
                    cbox_TB_Pos(xPanel, xTBGG, L1).AutoCompleteMode = AutoCompleteMode.Append

                End If

                lbl_TB_Name(xPanel, xTBGG, L1) = New System.Windows.Forms.Label
                lbl_TB_Name(xPanel, xTBGG, L1).AutoSize = True
                lbl_TB_Name(xPanel, xTBGG, L1).Text = Comp.UnitName(TB_UnitID(xPanel, xTBGG, L1))
                lbl_TB_Name(xPanel, xTBGG, L1).Font = New System.Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
                pnl_TB(xPanel).Controls.Add(lbl_TB_Name(xPanel, xTBGG, L1))
                NumAdds += 1

                ' The label's AutoSize width is read here to find the widest name in the group,
                ' which sets where the points column starts.
                If XoffsetMaxName(xTBGG) < lbl_TB_Name(xPanel, xTBGG, L1).Width Then XoffsetMaxName(xTBGG) = lbl_TB_Name(xPanel, xTBGG, L1).Width

                lbl_TB_Points(xPanel, xTBGG, L1) = New System.Windows.Forms.Label
                lbl_TB_Points(xPanel, xTBGG, L1).AutoSize = True
                lbl_TB_Points(xPanel, xTBGG, L1).Text = Comp.OssGTorTotal(TB_UnitID(xPanel, xTBGG, L1), UnitSession)
                lbl_TB_Points(xPanel, xTBGG, L1).Font = New System.Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
                pnl_TB(xPanel).Controls.Add(lbl_TB_Points(xPanel, xTBGG, L1))
                NumAdds += 1

                If XoffsetMaxPoints(xTBGG) < lbl_TB_Points(xPanel, xTBGG, L1).Width Then XoffsetMaxPoints(xTBGG) = lbl_TB_Points(xPanel, xTBGG, L1).Width

                cbox_TB_Pos(xPanel, xTBGG, L1).MaxDropDownItems = TB_NumTPIinGroups(xPanel, xTBGG) + 1

            Next

            ' Each group gets one close button. Its Name is "panel.group", such as "1.2", and in
            ' auto-test mode the group number is added to its text.
            btn_TieBreakOK2(xPanel, xTBGG) = New System.Windows.Forms.Button
            btn_TieBreakOK2(xPanel, xTBGG).Location = New System.Drawing.Point(10, 10)
            btn_TieBreakOK2(xPanel, xTBGG).AutoSize = True
            btn_TieBreakOK2(xPanel, xTBGG).Text = System.Text.RegularExpressions.Regex.Unescape("Close this TB group")
            If tpAutoTest Then
                btn_TieBreakOK2(xPanel, xTBGG).Text = btn_TieBreakOK2(xPanel, xTBGG).Text & " " & xTBGG
            End If
            btn_TieBreakOK2(xPanel, xTBGG).Name = xPanel & "." & xTBGG
            AddHandler btn_TieBreakOK2(xPanel, xTBGG).Click, AddressOf Handler_btn_TieBreakOK2
            pnl_TB(xPanel).Controls.Add(btn_TieBreakOK2(xPanel, xTBGG))
            NumAdds += 1
            btn_TieBreakOK2(xPanel, xTBGG).Enabled = Not (TB_Processed(xPanel, xTBGG))

        Next

        Dim TBGGPos As Integer = 0

        ' Lays the groups out as side-by-side columns. The status label is at y = 65, the title at
        ' y = 90 and row k at y = 100 + 30k, with the close button 45 below the last row. With a
        ' name width of 100 and a points width of 30, XoffsetID = 20 + 40 + 20 + 100 + 20 = 200,
        ' so the next group starts 250 further right.
        For xTBGG = 1 To TB_NumGroups(xPanel)

            lbl_TBG_Status(xPanel, xTBGG).Location = New System.Drawing.Point(XoffsetStart + TBGGPos, YoffsetStart - 35)
            lbl_TBG_Title(xPanel, xTBGG).Location = New System.Drawing.Point(XoffsetStart + TBGGPos, YoffsetStart - 10)

            UnitCount = 0
            YoffsetMax = 0

            XoffsetPosition = XoffsetTitle + XoffsetMaxPos(xTBGG) + XoffsetStart
            XoffsetID = XoffsetPosition + XoffsetMaxName(xTBGG) + XoffsetStart

            For L1 = 1 To TB_NumTPIinGroups(xPanel, xTBGG)

                UnitCount += 1
                cbox_TB_Pos(xPanel, xTBGG, L1).Location = New System.Drawing.Point(XoffsetStart + TBGGPos, YoffsetStart + UnitCount * Ystep)
                lbl_TB_Name(xPanel, xTBGG, L1).Location = New System.Drawing.Point(XoffsetPosition + TBGGPos, YoffsetStart + UnitCount * Ystep)
                lbl_TB_Points(xPanel, xTBGG, L1).Location = New System.Drawing.Point(XoffsetID + TBGGPos, YoffsetStart + UnitCount * Ystep)
                If YoffsetMax < YoffsetStart + UnitCount * Ystep Then YoffsetMax = YoffsetStart + UnitCount * Ystep
                If CI2 < YoffsetStart + UnitCount * Ystep Then CI2 = YoffsetStart + UnitCount * Ystep

            Next

            btn_TieBreakOK2(xPanel, xTBGG).Location = New System.Drawing.Point(XoffsetStart + TBGGPos, YoffsetMax + CInt(1.5 * Ystep))
            TBGGPos += XoffsetID + XoffsetMaxPoints(xTBGG) + XoffsetStart

        Next

        ' The print button goes 50 pixels below the first group's close button.
        btn_TieBreakPrint(xPanel).Location = New System.Drawing.Point(btn_TieBreakOK2(xPanel, 1).Location.X, btn_TieBreakOK2(xPanel, 1).Location.Y + 50)

        '-----------------------------------------------------------------------------------------------------------------
        lbl_TieBreak1(xPanel).Location = New System.Drawing.Point(X1, Y1)
        lbl_TieBreak1(xPanel).AutoSize = True
        lbl_TieBreak1(xPanel).Font = New System.Drawing.Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)

        lbl_TieBreak2(xPanel).AutoSize = True
        lbl_TieBreak2(xPanel).Font = New System.Drawing.Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)

        ' The right heading is placed with lbl_TieBreak1's width. The two labels share the same
        ' text and font, so the right heading ends X1 pixels from the panel's right edge.
        lbl_TieBreak2(xPanel).Location = New System.Drawing.Point(pnl_TB(xPanel).Width - lbl_TieBreak1(xPanel).Width - X1, Y1)
        '-----------------------------------------------------------------------------------------------------------------

        lbl_TB_Status(xPanel).AutoSize = True
        lbl_TB_Status(xPanel).Font = New System.Drawing.Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        ' The status label starts halfway to the right heading's x position, near the middle of
        ' the panel.
        lbl_TB_Status(xPanel).Location = New System.Drawing.Point(CInt((pnl_TB(xPanel).Width - lbl_TieBreak1(xPanel).Width - X1) / 2), Y1)

        ' In auto-test mode the finished panel is printed straight away.
        If tpAutoTest Then
            PrintTieBreakPanel(xPanel, False)
        End If

    End Sub

End Class
