' Breaks ties in an ordered participant list by count back. The list is a session's pre-result
' list, the seeding list or a sorted heat's Draw. ExecuteCountBackSessionSeedingHeat reads the
' list and its sums, groups adjacent equal sums, and counts how often each tied participant took
' each finishing position in the races of the relevant sessions. It then hands each group to
' ResolveTBWithCB0 and writes the reordered group back into the same global array it read from.
' ResolveTBWithCB0 orders a group by first places, then calls itself on any still-tied run with
' the later position levels (second places, third places, and so on). Members still tied after the
' last level are not marked Done, which turns into AllOK = False and the failure message;
' WriteCompFile runs on every call that gets past the early exits.
Imports System.IO

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ' *** Needed for the Initialize Draw procedure ***
    Private TMPCallNum As Integer

    ' *** Seeding correction ***


    Private Sub ExecuteCountBackSessionSeedingHeat(ByVal TB0Type As String, ByVal cS As Integer, ByVal cH As Integer, _
            ByVal UpdateHeat As Boolean, ByVal Silent As Boolean)

        ' *** TB0Type can only be "Session" or "Seeding" or "Heat" ***

        Dim x As Integer                                ' *** Holds the number of groups with the same sum for given Session/Seeding if count back is used ***

        ' All per-participant arrays below are used from index 1 and index 0 stays empty, so each
        ' is sized with the count itself as its upper bound.
        Dim NumTPIs As Integer
        Dim AllUnitIDs() As String
        Dim AllSums() As Double
        Dim csL, csH As Integer
        Dim h, i, t As Integer
        Dim cGroupSize() As Integer
        Dim cUnitID(,) As String
        Dim cSum(,) As Double
        Dim cUsed(,) As String
        Dim sPos, ePos As Integer
        Dim i1, i2, cS1, cH1, cL1, cL As Integer
        Dim Sum As Single
        Dim Resolved As Boolean
        Dim ResolvedOK As Boolean
        Dim FileName As String
        Dim UnitIndex As Integer
        Dim tn As Integer
        Dim maxOldPos, NumberOfRacedParticipants As Integer
        Dim NumLX() As String, DoneLX() As Boolean
        Dim NumXPosLX As Integer
        Dim NumXPosLL(,) As Integer                ' *** Num of groups (see Num positions) ***

        Dim NumberPositions(,,) As Integer               ' *** Number of groups (see Num Positions) ***
        Dim FromLine, ToLine, NumLinesUsed As Integer
        Dim testdata2(,,) As String
        Dim DoneIt As Boolean

        ' *** Count Back data ***
        Dim CountBackString As String


        ' Every early exit below leaves the lists untouched and also skips the WriteCompFile call
        ' at the end.
        If tpTB0 = False Then Exit Sub
        If TB0Type <> "Session" And TB0Type <> "Seeding" And TB0Type <> "Heat" Then
            MsgBox("Internal Error. Invalied TB0Type!")
            Exit Sub
        End If

        If TotalsOnly = True Then Exit Sub      ' *** No TB0 difference ***

        ' *** Don't do anything here during initialization...
        If TB0Type = "Session" Then
            If isEF(cS) = True Then Exit Sub        ' *** Exit if no TB0 reolving is needed/allowed for this session ***
        End If

        ' Seeding is only corrected while Comp.DrawMode is "Seeding", isEF, isSemiFinal and
        ' isFinal are all False for cS, and session cS + 1 is neither OpenStarted nor Closed; it
        ' is also skipped for the last session unless CFtoFinals is set.
        If TB0Type = "Seeding" Then

            ' *** Check for Recover Seeding ***
            If Not (Comp.DrawMode = "Seeding" AndAlso isEF(cS) = False AndAlso (isSemiFinal(cS) Or isFinal(cS)) = False AndAlso _
                (SessionStatus(cS + 1) = "OpenStarted" Or SessionStatus(cS + 1) = "Closed") = False) Then Exit Sub

            ' *** Check for PlacingsOnly ***
            If isLastSession(cS) = True AndAlso CFtoFinals = False Then Exit Sub        ' *** Exit if no TB0 reolving is needed/allowed for this session ***

        End If

        If TB0Type = "Heat" Then
            ' Only a heat whose status is ClosedSorted is resolved; its Draw lines are the list
            ' that gets reordered further down.
            If OssHS(cS, cH) <> HeatStatus.ClosedSorted Then Exit Sub
            If isEF(cS) = True Then Exit Sub        ' *** Exit if no TB0 reolving is done using Heat sorting...
        End If

        ' Session and Seeding use NumTPI(cS) entries with sums from OssGTorTotal; the Heat branch
        ' uses the heat's line count instead.
        If TB0Type = "Session" Then

            ' *** Initialize arrays ***
            NumTPIs = NumTPI(cS)
            ReDim AllUnitIDs(NumTPIs)
            ReDim AllSums(NumTPIs)
            For i = 1 To NumTPIs
                AllUnitIDs(i) = SesPreResUnitID(cS, i)
                AllSums(i) = CDbl(OssGTorTotal(SesPreResUnitID(cS, i), cS))
            Next

        End If

        If TB0Type = "Seeding" Then

            ' *** Initialize arrays ***
            NumTPIs = NumTPI(cS)
            ReDim AllUnitIDs(NumTPIs)
            ReDim AllSums(NumTPIs)
            For i = 1 To NumTPIs
                AllUnitIDs(i) = SesSeedingUnitID(i)
                AllSums(i) = CDbl(OssGTorTotal(SesSeedingUnitID(i), cS))
            Next

        End If

        If TB0Type = "Heat" Then

            ' *** Initialize arrays ***
            NumTPIs = NumLines(cS, cH)
            ReDim AllUnitIDs(NumTPIs)
            ReDim AllSums(NumTPIs)
            For i = 1 To NumTPIs
                AllUnitIDs(i) = Draw(cS, cH, i)
                ' The sum for a heat depends on the mode: with CFtoFinals, session 1 uses OssTotal
                ' and later sessions use OssGT; without it, only a second double final uses OssGT
                ' and all others use OssTotal.
                If CFtoFinals = True Then
                    If cS = 1 Then
                        AllSums(i) = CDbl(OssTotal(AllUnitIDs(i), cS))
                    Else
                        AllSums(i) = CDbl(OssGT(AllUnitIDs(i), cS))
                    End If
                Else
                    If isSecondDblFinal(cS) = True Then
                        AllSums(i) = CDbl(OssGT(AllUnitIDs(i), cS))
                    Else
                        AllSums(i) = CDbl(OssTotal(AllUnitIDs(i), cS))
                    End If
                End If
            Next

        End If

        ' *** Initialize arrays ***
        ReDim cGroupSize(NumTPIs)
        ' Every tie group has at least two members, so there are at most ceil(NumTPIs / 2) groups.
        ' For example, 7 participants can form at most three pairs, and ceil(7 / 2) = 4 rows cover
        ' that, each with room for up to 7 members.
        ReDim cUnitID(CInt(Math.Ceiling(NumTPIs / 2)), NumTPIs)
        ReDim cSum(CInt(Math.Ceiling(NumTPIs / 2)), NumTPIs)
        ReDim cUsed(CInt(Math.Ceiling(NumTPIs / 2)), NumTPIs)
        x = 0

        ' Only neighbours are compared, so equal sums that are not adjacent are never grouped. On
        ' a match, the inner loop moves h to the last equal entry and Next resumes after the
        ' group. Example: sums 10, 8, 8, 8, 5, 5 give group 1 = positions 2..4 (size 3) and group
        ' 2 = positions 5..6 (size 2).
        For h = 1 To NumTPIs - 1
            If AllSums(h) = AllSums(h + 1) Then
                sPos = h
                ' The AndAlso short-circuit stops before AllSums(h + 1) would read past NumTPIs.
                Do While h <= NumTPIs - 1 AndAlso AllSums(h) = AllSums(h + 1)
                    h = h + 1
                Loop
                ePos = h
                x = x + 1
                cGroupSize(x) = ePos - sPos + 1
                For i = 1 To cGroupSize(x)
                    cUnitID(x, i) = AllUnitIDs(sPos - 1 + i)
                    cSum(x, i) = AllSums(sPos - 1 + i)
                    cUsed(x, i) = ""
                Next
            End If
        Next

        ' An empty result returns early only in auto-test mode when not Silent. Otherwise x = 0
        ' runs on, the group loops below do nothing, and the comp file is still written.
        If Silent = False Then
            If tpAutoTest = True Then
                If x = 0 Then       ' *** No TB0 exists ***
                    Select Case TB0Type
                        Case "Session", "Seeding"
                            MsgBox("No TB0 groups found for " & TB0Type & " (S" & cS & ").", MsgBoxStyle.Information, "No TB0 groups found for " & TB0Type & " (S" & cS & ")")
                        Case "Heat"
                            MsgBox("No TB0 groups found for " & TB0Type & " (S" & cS & "," & "H" & cH & ").", MsgBoxStyle.Information, "No TB0 groups found for a Sorted " & TB0Type & " (S" & cS & " H" & cH & ")")
                        Case Else

                    End Select
                    Exit Sub
                End If
            End If
        End If

        ' *** Find Start and end session ***
        If TB0Type = "Session" Then
            ' Session and Seeding count back over sessions 1..cS and compare as many positions as
            ' the smallest heat of cS has lines; heats of 8, 8 and 6 lines give 6.
            csL = 1
            csH = cS
            ' *** Find number of lines to be used ***
            NumLinesUsed = 9999
            For i = 1 To NumHeats(cS)
                If NumLinesUsed > NumLines(cS, i) Then NumLinesUsed = NumLines(cS, i)
            Next
        End If
        If TB0Type = "Seeding" Then
            csL = 1
            csH = cS
            ' *** Find number of lines to be used ***
            NumLinesUsed = 9999
            For i = 1 To NumHeats(cS)
                If NumLinesUsed > NumLines(cS, i) Then NumLinesUsed = NumLines(cS, i)
            Next
        End If
        If TB0Type = "Heat" Then
            ' A heat counts back over sessions 1..cS only with CFtoFinals, otherwise over its own
            ' session alone, and compares as many positions as the heat has lines.
            If CFtoFinals = True Then
                csL = 1
            Else
                csL = cS
            End If
            csH = cS
            NumLinesUsed = NumLines(cS, cH)
        End If

        Dim tmpCol As New ArrayList
        Dim AllOK As Boolean
        AllOK = True

        ' NumberPositions(group, member, position) counts how often a tied member finished in each
        ' position; ReDim zeroes it, so the increments below start from 0.
        ReDim NumberPositions(x, cUsed.GetUpperBound(1), MaxUsedLines)
        ReDim testdata2(x, cUsed.GetUpperBound(1), MaxUsedLines)

        ' *** Experimental correction to the problem of two participants with more that two tpi used for this session/heat ***
        Dim NumUsed As Integer
        ' NumUsed is only increased while handling the first member of the first group, so each
        ' race in range is counted once; it is only reported in the info file.
        NumUsed = 0
        For i1 = 1 To x
            For i = 1 To cGroupSize(i1)
                ' For each session in range, the member's first heat and line in Draw are found;
                ' FromLine ends up holding the heat index and ToLine the line index.
                For cS1 = csL To csH
                    DoneIt = False
                    For cH1 = 1 To NumHeats(cS1)
                        For cL1 = 1 To NumLines(cS1, cH1)
                            If cUnitID(i1, i) = Draw(cS1, cH1, cL1) Then
                                FromLine = cH1
                                ToLine = cL1
                                DoneIt = True
                            End If
                            If DoneIt = True Then Exit For
                        Next
                        If DoneIt = True Then Exit For
                    Next
                    For tn = 1 To OsxNumRaces(cS1, FromLine)
                        If i1 = 1 And i = 1 Then    ' *** Increase NumberOfRacedParticipants once for each race ***
                            NumUsed = NumUsed + 1
                        End If
                        ' Sum is the member's result in race tn; its position comes from ranking
                        ' every line's result in that race in descending order.
                        Sum = GPC_StrToSng(OssRRE(cS1, FromLine, tn, ToLine, False))
                        tmpCol.Clear()
                        ' The 999 entry sorts to index 0, so ArrayList index 1 is the best result
                        ' and indexes match 1-based positions while every result is below 999; all
                        ' entries are Single, so ArrayList.Sort can compare them. Example: results
                        ' 7, 9, 9, 3 become 999, 9, 9, 7, 3, so a 9 is position 1 and the 7 is
                        ' position 3.
                        tmpCol.Add(999.0!)
                        For cL1 = 1 To NumLines(cS1, FromLine)
                            tmpCol.Add(GPC_StrToSng(OssRRE(cS1, FromLine, tn, cL1, False)))
                        Next
                        ' *** Sort all vaules in descending order ***
                        tmpCol.Sort()
                        tmpCol.Reverse()
                        For cL1 = 1 To NumLines(cS1, FromLine)
                            ' The first match wins, so equal results share the better position.
                            If Sum = CSng(tmpCol.Item(cL1)) Then
                                NumberPositions(i1, i, cL1) = NumberPositions(i1, i, cL1) + 1
                                Exit For
                            End If
                        Next
                    Next
                Next
            Next

        Next

        ' In auto-test mode, writes a diagnostic text file per call that lists, for every group
        ' member, how many times it took each position.
        If tpAutoTest = True And tp_PrintCountBackInfo = True Then
            ' *** Create file here ***
            ' *** Test to see if file OSSupdate.txt exists to see if checks for valid info are done ***
            Try
                ' Any failure opening or reading this file is swallowed.
                Using filestr As New StreamReader("D:\AutoTestTemp\OSSupdate.txt")
                    CountBackString = filestr.ReadLine()
                End Using
            Catch ex As Exception
                ' *** Do nothing ***
            End Try
            Try
                System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            Catch Ex As Exception
                MsgBox(Ex.Message)
            End Try
            ' Tries _v1, _v2 and so on until a name is free, so each call adds a new file. The
            ' folder string is concatenated directly, so it must end with a path separator for the
            ' file to land inside that folder.
            Resolved = False
            i1 = 0
            Do While Resolved = False
                i1 = i1 + 1
                If TB0Type = "Session" Or TB0Type = "Seeding" Then
                    FileName = spFullPrintFolderName & "CountBackInfo0_" & TB0Type & "_s" & cS & "_v" & i1 & ".txt"
                End If
                If TB0Type = "Heat" Then
                    FileName = spFullPrintFolderName & "CountBackInfo0_" & TB0Type & "_s" & cS & "_h" & cH & "_v" & i1 & ".txt"
                End If
                Dim fi As New System.IO.FileInfo(FileName)
                If fi.Exists = False Then
                    ' *** This is a new version. Any older versions are left unchanged ***
                    Resolved = True
                End If
            Loop

            ' The name was just checked to be free, so CreateText starts a new file rather than
            ' replacing an older version.
            Dim wtf As StreamWriter = File.CreateText(FileName)
            If TB0Type = "Session" Or TB0Type = "Seeding" Then wtf.WriteLine("This is CountBackInfo (" & TB0Type & ") for " & "Session " & cS & ".")
            If TB0Type = "Heat" Then wtf.WriteLine("This is CountBackInfo (" & TB0Type & ") for " & "Session " & cS & ", Heat " & cH & ".")
            If x > 0 Then
                wtf.WriteLine(ControlChars.CrLf & "Start Session = " & csL & ", EndSession = " & csH & ".")
                wtf.WriteLine(ControlChars.CrLf & "Total number of Races used = " & NumUsed & ".")
                wtf.WriteLine(ControlChars.CrLf & "Number of Lines that will be used = " & NumLinesUsed)
            Else
                wtf.WriteLine(ControlChars.CrLf & "There was no TB0 info for this Session/Seeding/Heat.")
            End If
            ' Prints every position up to MaxUsedLines, not only the NumLinesUsed positions that
            ' count back compares.
            NumXPosLX = NumberPositions.GetUpperBound(2)

            For i = 1 To x
                wtf.WriteLine("")
                wtf.WriteLine("")
                wtf.WriteLine("**********************************************************")
                wtf.WriteLine("TB0 group " & i & ":")
                For i1 = 1 To cGroupSize(i)
                    wtf.WriteLine("")
                    wtf.WriteLine("  " & UnitName(cUnitID(i, i1)) & ":")
                    For i2 = 1 To NumXPosLX
                        wtf.WriteLine("    Number of " & i2 & ". positions = " & NumberPositions(i, i1, i2))
                    Next
                Next
            Next

            wtf.Close()
        End If

        ' Count back compares positions 1..NumLinesUsed only; counts tallied for positions beyond
        ' that are not passed on.
        maxOldPos = NumLinesUsed

        For i1 = 1 To x

            ReDim NumLX(cGroupSize(i1))
            For i = 1 To cGroupSize(i1)
                NumLX(i) = cUnitID(i1, i)
            Next
            ReDim DoneLX(cGroupSize(i1))
            ' NumXPosLL(position, member) is this group's slice of NumberPositions with the
            ' dimensions swapped, the layout ResolveTBWithCB0 reads: level 1 is first places,
            ' level 2 second places, and so on.
            ReDim NumXPosLL(maxOldPos, cGroupSize(i1))      ' *** See NumberPositionsX ***
            For cL = 1 To maxOldPos
                For i = 1 To cGroupSize(i1)
                    NumXPosLL(cL, i) = NumberPositions(i1, i, cL)
                Next
            Next
            ' ResolveTBWithCB0 reorders NumLX in place and sets DoneLX for each member it could
            ' separate.
            ResolveTBWithCB0(1, cGroupSize(i1), NumLX, DoneLX, NumXPosLL)
            For i = 1 To cGroupSize(i1)
                If DoneLX(i) = True Then
                    ' cUsed holds the member's index when resolved and an empty string when it
                    ' stayed tied; cUnitID takes the resolved order.
                    cUsed(i1, i) = CStr(i)
                Else
                    cUsed(i1, i) = ""
                End If
                cUnitID(i1, i) = NumLX(i)
            Next

            ' A single member left tied clears AllOK, which only selects the extra failure message
            ' below.
            For i = 1 To cGroupSize(i1)
                If DoneLX(i) = False Then
                    AllOK = False
                End If
            Next

        Next

        ' *** Update the appropriate Session/Seeding/Heat ***
        ' *** Find the line in the session to use to sort from ***
        NumberOfRacedParticipants = 1
        ' Writes each resolved group back into the list it came from, with
        ' NumberOfRacedParticipants acting as the index of the next group to place. Groups were
        ' found by a forward scan, so they occur in the list in group order, and the first
        ' position holding any member of the current group is where its block starts.
        For i1 = 1 To NumTPIs
            ' *** First find out if this participant belongs to the current group ***
            Dim tmp2 As Boolean
            Dim SPV As Integer
            tmp2 = False
            ' Compares the list's current entry at position i1 with every member of the current
            ' group.
            For i = 1 To cGroupSize(NumberOfRacedParticipants)
                Select Case TB0Type
                    Case "Session"
                        If cUnitID(NumberOfRacedParticipants, i) = SesPreResUnitID(cS, i1) Then tmp2 = True
                    Case "Seeding"
                        If cUnitID(NumberOfRacedParticipants, i) = SesSeedingUnitID(i1) Then tmp2 = True
                    Case "Heat"
                        If cUnitID(NumberOfRacedParticipants, i) = Draw(cS, cH, i1) Then tmp2 = True
                    Case Else
                        MsgBox("Internal Error!")
                End Select
            Next
            ' *** Write the resolved sequence of the group from this position on ***
            If tmp2 = True Then
                t = 0
                ' Overwrites the group's block, positions i1 to i1 + group size - 1, with the
                ' resolved order; a member that stayed tied goes wherever ResolveTBWithCB0 left
                ' it.
                For i2 = i1 To i1 + cGroupSize(NumberOfRacedParticipants) - 1
                    t = t + 1
                    Select Case TB0Type
                        Case "Session"
                            SPV = 0
                            ' *** For a Saeding session we want to keep the original Positions of the tpi's involved  ***
                            ResolvedOK = False
                            Do While ResolvedOK = False
                                SPV = SPV + 1
                                If cUnitID(NumberOfRacedParticipants, t) = AllUnitIDs(SPV) Then ResolvedOK = True
                            Loop
                            SesPreResUnitID(cS, i2) = cUnitID(NumberOfRacedParticipants, t)
                        Case "Seeding"
                            SesSeedingUnitID(i2) = cUnitID(NumberOfRacedParticipants, t)
                        Case "Heat"
                            SPV = 0
                            ' *** For a Saeding session we want to keep the original Positions of the tpi's involved  ***
                            ResolvedOK = False
                            Do While ResolvedOK = False
                                SPV = SPV + 1
                                If cUnitID(NumberOfRacedParticipants, t) = AllUnitIDs(SPV) Then ResolvedOK = True
                            Loop
                            ' Because Draw for this heat is rewritten, its line totals and
                            ' positions are recomputed after the loop.
                            Draw(cS, cH, i2) = cUnitID(NumberOfRacedParticipants, t)
                            For UnitIndex = 1 To OsxNumRaces(cS, cH)
                                ' *** Calculate position of all involed horses  ***
                            Next
                        Case Else
                            MsgBox("Internal Error!")
                    End Select
                Next
                NumberOfRacedParticipants = NumberOfRacedParticipants + 1
                i1 = t
            End If
        Next

        ' Runs AddUpOneLine on every line of the heat and then FillInPositions, in that order,
        ' once Draw holds the new sequence.
        If TB0Type = "Heat" Then
            ' *** Add up to the end of the races ***
            For i = 1 To NumTPIs
                AddUpOneLine(cS, cH, i, "Both")
            Next
            FillInPositions(cS, cH)
        End If

        ' Messages appear only when not Silent, at least one tie group existed, and auto-test mode
        ' is on; the second message is added when AllOK is False.
        If Silent = False Then
            If x > 0 Then
                If tpAutoTest = True Then
                    Dim MsgBoxTitleText, MsgBoxText1, MsgBoxText2, MsgBoxText3 As String
                    If TB0Type = "Session" Then
                        MsgBoxTitleText = "Automatic Count Back Resolving for Session (S" & cS & ")"
                        MsgBoxText1 = "The summary results for this session contained some participants that had the same points." & ControlChars.CrLf & ControlChars.CrLf
                        MsgBoxText2 = "This has been resolved using Count Back."
                        gpMsgBox(MsgBoxText1 & MsgBoxText2, MsgBoxTitleText, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                        If AllOK = False Then
                            MsgBoxTitleText = "Automatic Count Back Failed for Session (S" & cS & ")"
                            MsgBoxText1 = "The summary results for this session contained some participants that had the same points." & ControlChars.CrLf & ControlChars.CrLf
                            MsgBoxText2 = "Count Back was not able to resolve all issues." & ControlChars.CrLf & ControlChars.CrLf
                            MsgBoxText3 = "Failed issues was resolved using a random draw."
                            gpMsgBox(MsgBoxText1 & MsgBoxText2 & MsgBoxText3, MsgBoxTitleText, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                        End If
                    End If
                    If TB0Type = "Seeding" Then
                        MsgBoxTitleText = "Automatic Count Back Resolving for Seeding (S" & cS & ")"
                        MsgBoxText1 = "The sorted results for this session used for determining the sequence and population for the next session contained some participants that had the same points." & ControlChars.CrLf & ControlChars.CrLf
                        MsgBoxText2 = "This has been resolved using Count Back."
                        gpMsgBox(MsgBoxText1 & MsgBoxText2, MsgBoxTitleText, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                        If AllOK = False Then
                            MsgBoxTitleText = "Automatic Count Back Failed for Seeding (S" & cS & ")"
                            MsgBoxText1 = "The sorted results for this session contained some participants that had the same points." & ControlChars.CrLf & ControlChars.CrLf
                            MsgBoxText2 = "Count Back was not able to resolve all issues." & ControlChars.CrLf & ControlChars.CrLf
                            MsgBoxText3 = "Failed issues was resolved using a random draw."
                            gpMsgBox(MsgBoxText1 & MsgBoxText2 & MsgBoxText3, MsgBoxTitleText, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                        End If
                    End If
                    If TB0Type = "Heat" Then
                        MsgBoxTitleText = "Automatic Count Back Resolving for a Sorted Heat (S" & cS & " H" & cH & ")"
                        MsgBoxText1 = "The sorted results for this heat contained some participants that had the same points." & ControlChars.CrLf & ControlChars.CrLf
                        MsgBoxText2 = "This has been resolved using Count Back."
                        gpMsgBox(MsgBoxText1 & MsgBoxText2, MsgBoxTitleText, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                        If AllOK = False Then
                            MsgBoxTitleText = "Automatic Count Back Failed for a Sorted Heat (S" & cS & " H" & cH & ")"
                            MsgBoxText1 = "The sorted results for this heat contained some participants that had the same points." & ControlChars.CrLf & ControlChars.CrLf
                            MsgBoxText2 = "Count Back was not able to resolve all issues." & ControlChars.CrLf & ControlChars.CrLf
                            MsgBoxText3 = "Failed issues was resolved using a random draw."
                            gpMsgBox(MsgBoxText1 & MsgBoxText2 & MsgBoxText3, MsgBoxTitleText, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                        End If
                    End If

                End If

            End If

        End If

        ' *** Write CompFile (this is needed in case one of the above Count Back procedures have to be initialized by a random draw in Silent mode ***
        WriteCompFile(sp_CompFileName)

    End Sub

    ''' <summary>
    ''' Recursive count back for one tie group, where orgNumXPos(level, member) gives each member's
    ''' count per position level and level 1 is the position now being decided. The group is ordered
    ''' on level 1, a member whose count differs from both neighbours gets Done True, and each run
    ''' of equal counts is passed down with levels 2..n shifted to 1..n-1. Names return reordered in
    ''' orgTeamName, and Done is written directly.
    ''' </summary>
    Private Sub ResolveTBWithCB0(GroupStart As Integer, GroupSize As Integer, ByRef orgTeamName() As String, ByRef Done() As Boolean, _
                                ByVal orgNumXPos(,) As Integer)

        ' *** Laver en rekursiv løsning for at finde dem med flest 1. osv. Giver besked alle gange (alle niveauer) der fortsættes ***
        ' *** TMPCallNum not used. Just a test ***
        TMPCallNum = TMPCallNum + 1
        Dim i As Integer
        Dim msg As String
        '   Debug
        msg = msg & "Call Number = " & TMPCallNum & ControlChars.CrLf
        msg = msg & "Group Start = " & GroupStart & ControlChars.CrLf
        msg = msg & "Group Size = " & GroupSize & ControlChars.CrLf
        For i = 1 To GroupSize
            msg = msg & "Input TPI name (" & i & ") = " & orgTeamName(i) & ControlChars.CrLf
            msg = msg & "Input Num " & TMPCallNum & " Positions (" & i & ") = " & orgNumXPos(1, i) & ControlChars.CrLf
            msg = msg & ControlChars.CrLf
        Next

        ' *** Call recursively ***
        Dim r, t, rr, tt As Integer
        Dim t1, t2, r1 As Integer
        Dim NumXPos() As Integer
        Dim TeamName() As String
        Dim NumLX() As String
        Dim DoneLX() As Boolean
        Dim NumXPosLL(,) As Integer
        Dim NumXPosToBeUsed As Integer                      ' *** Possitions to be decided by NumberPositionsX ***
        t = GroupStart                                          ' *** Position to be decided (end of number of positions that have to be decided ***
        ' The upper bound of dimension 0 is the number of position levels left; at 1, no later
        ' level can break a tie, so tied members are not marked Done.
        NumXPosToBeUsed = orgNumXPos.GetUpperBound(0)            ' *** Used to scan the next number of positions used for the next level to determine a better position ***
        ReDim NumXPos(GroupSize)
        ReDim TeamName(GroupSize)
        If GroupSize < 2 Then
            MsgBox("Internal Error")
        End If
        '   Fill up tmp arrays
        For tt = 1 To GroupSize
            ' Works on copies so that orgTeamName only changes in the final copy-back.
            TeamName(tt) = orgTeamName(tt)
            NumXPos(tt) = orgNumXPos(1, tt)
        Next
        ' *** Sort one level here ***
        '   Sort arrays
        CountBackSort(GroupSize, NumXPos, TeamName)
        ' *** Goto next level ***
        For tt = 1 To GroupSize - 1
            ' The branches expect CountBackSort to leave NumXPos non-increasing with TeamName
            ' moved alongside; a rise between neighbours reaches the internal error branch. A
            ' member is Done when its count is above the next one and it is either first or below
            ' the previous one, which means its count is unique in the group.
            If NumXPos(tt) > NumXPos(tt + 1) Then
                If tt = 1 Then
                    ' *** No smaller before
                    Done(tt) = True
                Else
                    If NumXPos(tt) < NumXPos(tt - 1) Then
                        ' *** No bigger after
                        Done(tt) = True
                    End If
                End If
            ElseIf NumXPos(tt) = NumXPos(tt + 1) Then
                ' *** Dette skal løses opadgående ***
                If NumXPosToBeUsed > 1 Then
                    ' *** Vi kender til yderligere Num X Positions
                    ' *** Adjust group and call recursively
                    '   Mark start
                    rr = tt
                    '   Find groupsize
                    r = 0
                    ' Collects the run of equal counts that starts at rr; tt ends on the run's
                    ' last member, and the For's Next then moves past the run.
                    Do While tt <= GroupSize - 1 AndAlso NumXPos(tt) = NumXPos(tt + 1)
                        r = r + 1
                        ReDim Preserve NumLX(r)
                        NumLX(r) = TeamName(tt)
                        tt = tt + 1
                    Loop
                    r = r + 1
                    ReDim Preserve NumLX(r)
                    NumLX(r) = TeamName(tt)
                    ' The sub-group gets fresh False Done flags.
                    ReDim DoneLX(r)
                    '   Fill NumXPosLL - Only line L1
                    ReDim NumXPosLL(NumXPosToBeUsed - 1, r)
                    ' Level t1 of the sub-group is level t1 + 1 here, looked up by name with
                    ' FindLevelPos against the input arrays, because after the sort TeamName's
                    ' indexes no longer match orgNumXPos's columns. Example: A(firsts 2, seconds
                    ' 0), B(2, 3) and C(1, 1). A and B tie on firsts, so their seconds 0 and 3
                    ' become level 1 below. They return as B, A, both Done, and C is Done by the
                    ' last-member check, giving B, A, C.
                    For t1 = 1 To NumXPosToBeUsed - 1
                        For t2 = 1 To r
                            NumXPosLL(t1, t2) = FindLevelPos(t1 + 1, NumLX(t2), orgTeamName, orgNumXPos)
                        Next
                    Next
                    ResolveTBWithCB0(rr, r, NumLX, DoneLX, NumXPosLL)
                    '   Put back
                    t1 = 0
                    ' Copies the sub-group's order and Done flags back over the tied block,
                    ' positions rr..rr + r - 1.
                    For r1 = rr To rr + r - 1
                        t1 = t1 + 1
                        TeamName(r1) = NumLX(t1)
                        Done(r1) = DoneLX(t1)
                    Next
                Else
                    ' *** Nothing more
                    tt = tt + 1
                End If
            Else
                MsgBox("Count Back Internal ERROR 2", MsgBoxStyle.Critical, "Count Back Internal ERROR")
            End If
        Next
        ' *** Check last one ***
        If NumXPos(GroupSize) < NumXPos(GroupSize - 1) Then Done(GroupSize) = True
        ' *** Put back arrays
        For tt = 1 To GroupSize
            ' Only names are copied back; the Done flags were already set directly in the caller's
            ' array.
            orgTeamName(tt) = TeamName(tt)
        Next

    End Sub

End Class
