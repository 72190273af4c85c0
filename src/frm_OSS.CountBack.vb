' Runs count back to break ties between units in one tie-break panel. For each unit in each
' tie-break group it finds the unit's heat and line in every session of the panel. It then counts
' how often the unit took each placing across that heat's races. The counts go to ResolveTBWithCB,
' which reorders the group by those counts and recurses into deeper placings while ties remain.
' Only units it separates get a position in the panel's controls and TB_Pos. The resolved order is
' then written back through WriteTB1TB2ToClass and WriteCompFile, and the panel is reloaded.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Count Back"
    Private Sub ExecuteCountBackTB1TB2(ByVal xPanel As Integer)
        '********************************************************
        Dim n As Integer
        Dim h, nH, nHeats, p, nP, nGr, nTP, nXpos As Integer
        Dim NumPos1 As Integer
        Dim TB_Temp As Single
        Dim TempList As New ArrayList
        Dim TBdone As Boolean
        Dim FullSuccess As Boolean = True
        Dim FromSession, ToSession As Integer
        Dim NumLinesToUse As Integer = 9999
        Dim NumXpositions(,,) As Integer
        Dim nL As Integer
        Dim orgTeamName() As String
        Dim orgNumXPos() As Boolean
        Dim orgNumXPosc(,) As Integer
        Dim str1, str2 As String
        '********************************************************
        ' Translate the xPanel (group 1 or 2) to Sessions (FromSession, ToSession)
        '********************************************************
        If Comp.TotalsOnly Then
            MsgBox("Count Back can't run with Totals Only.", MsgBoxStyle.Critical, "CB an TO error1")
            Exit Sub
        End If
        ' Panel 1 always spans the regular sessions. Panel 2 spans the semi-final sessions
        ' numbered after them, or the regular sessions when there are no semi-finals.
        Select Case xPanel
            Case 1
                FromSession = 1
                ToSession = Comp.NumSessions
            Case 2
                If Comp.NumSemiFinals = 0 Then
                    FromSession = 1
                    ToSession = Comp.NumSessions
                Else
                    FromSession = Comp.NumSessions + 1
                    ToSession = Comp.NumSessions + Comp.NumSemiFinals
                End If
            Case Else
                MsgBox("Invalied value for xPanel = " & xPanel)
        End Select
        '********************************************************
        ' Find The number of lines to use during Count back
        ' i.e. the smallest number of lines used in question.
        '********************************************************
        For n = FromSession To ToSession
            ' NumLinesToUse ends as the smallest line count over every heat in range, e.g. heats
            ' of 8, 6 and 7 lines give 6. Later only that many placing levels are handed to the
            ' count-back comparison.
            nHeats = Comp.NumHeats(n)
            For h = 1 To nHeats
                If NumLinesToUse > Comp.NumLines(n, h) Then NumLinesToUse = Comp.NumLines(n, h)
            Next h
        Next n
        ' Indexed as (group, unit slot within group, placing), so NumXpositions(g, u, 1) counts
        ' first places. The count arrays are never reset, so each slot starts at zero from this
        ' ReDim.
        ReDim NumXpositions(TB_NumGroups(xPanel), TB_Pos.GetUpperBound(2), MaxUsedLines)
        '********************************************************
        ' For each Team find the number of positions ends num positions
        ' xpositions(X, Y, Z) TB X, Unit Y, Placemen Z
        '********************************************************
        For nGr = 1 To TB_NumGroups(xPanel)
            For nTP = 1 To TB_NumTPIinGroups(xPanel, nGr)
                For n = FromSession To ToSession
                    ' Looks for the unit in this session's draw and stops at the first heat and
                    ' line where it appears. A session without the unit adds nothing to its
                    ' counts.
                    TBdone = False
                    For h = 1 To Comp.NumHeats(n)
                        For p = 1 To Comp.NumLines(n, h)
                            If TB_UnitID(xPanel, nGr, nTP) = Comp.Draw(n, h, p) Then
                                nH = h
                                nP = p
                                TBdone = True
                            End If
                            If TBdone Then Exit For
                        Next p
                        If TBdone Then Exit For
                    Next h
                    If Not TBdone Then Continue For
                    For NumPos1 = 1 To Comp.OsxNumRaces(n, nH)
                        ' Takes the unit's value in this race, then builds a list of every line's
                        ' value for the same race so the unit's rank can be read off.
                        TB_Temp = Comp.OssRRE(n, nH, NumPos1, nP, False)
                        TempList.Clear()
                        ' While real values stay below 999, this entry sorts to index 0 after the
                        ' descending reorder, so list index p holds the p-th best value.
                        TempList.Add(999.0F)
                        For p = 1 To Comp.NumLines(n, nH)
                            TempList.Add(CSng(Comp.OssRRE(n, nH, NumPos1, p, False)))
                        Next p
                        ' Sort then Reverse gives descending order, so a higher value counts as a
                        ' better placing.
                        TempList.Sort()
                        TempList.Reverse()
                        For p = 1 To Comp.NumLines(n, nH)
                            ' The first index whose value equals the unit's gives the placing, so
                            ' tied values share the better rank. E.g. values 5, 3, 3 give 999, 5,
                            ' 3, 3, and both units with 3 are counted as 2nd.
                            If TB_Temp = CSng(TempList(p)) Then
                                NumXpositions(nGr, nTP, p) += 1
                                Exit For
                            End If
                        Next p
                    Next NumPos1
                Next n
            Next nTP
        Next nGr
        '********************************************************
        ' Write CountBack Info to a File (CountBackInfo.txt)
        '********************************************************
        If (tpAutoTest AndAlso tp_PrintCountBackInfo) Then
            Dim sw As StreamWriter

            Try
                Using SR As StreamReader = New StreamReader("D:\AutoTestTemp\OSSupdate.txt")
                    Dim fline As String = SR.ReadLine()
                End Using
            Catch ex As Exception
            End Try
            ' *********************************************************************
            Try
                ' Per-race counts go to a text report only in auto-test mode with count-back
                ' printing switched on.
                System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            Dim FileOk As Boolean = False
            Dim FileVersion2 As Integer = 0
            ' *********************************************************************
            ' dont writeover old file  
            ' *********************************************************************
            Do Until FileOk
                FileVersion2 += 1
                Dim TestBatch As New IO.FileInfo(spFullPrintFolderName & "CountBackInfo" & xPanel & "_v" & FileVersion2 & ".txt")
                If TestBatch.Exists = False Then
                    ' file does not exist
                    FileOk = True
                End If
            Loop

            sw = File.CreateText(spFullPrintFolderName & "CountBackInfo" & xPanel & "_v" & FileVersion2 & ".txt")
            Dim tempMaxxPos As Integer
            tempMaxxPos = NumXpositions.GetUpperBound(2)
            For nGr = 1 To TB_NumGroups(xPanel)
                sw.WriteLine("")
                sw.WriteLine("")
                sw.WriteLine("**********************************************************")
                sw.WriteLine("TB group " & nGr & ":")
                For nTP = 1 To TB_NumTPIinGroups(xPanel, nGr)
                    sw.WriteLine("")
                    sw.WriteLine("  " & Comp.UnitName(TB_UnitID(xPanel, nGr, nTP)) & ":")
                    For nXpos = 1 To tempMaxxPos
                        sw.WriteLine("    Number of " & nXpos & ". positions = " & NumXpositions(nGr, nTP, nXpos))
                    Next nXpos
                Next nTP
            Next nGr
            sw.WriteLine(vbCrLf & "Number of Lines that will be used = " & NumLinesToUse)
            sw.Close()
        End If
        ' nL limits how many placing levels, starting at first places, are copied for each group
        ' below.
        nL = NumLinesToUse
        '********************************************************
        ' Resolve TB1 and TB2
        '********************************************************
        For nGr = 1 To TB_NumGroups(xPanel)
            ReDim orgTeamName(TB_NumTPIinGroups(xPanel, nGr))
            For nTP = 1 To TB_NumTPIinGroups(xPanel, nGr)
                orgTeamName(nTP) = TB_UnitID(xPanel, nGr, nTP)
            Next nTP

            ReDim orgNumXPos(TB_NumTPIinGroups(xPanel, nGr))
            ' The copied counts are laid out as (placing level, unit slot), the layout
            ' ResolveTBWithCB and FindLevelPos read.
            ReDim orgNumXPosc(nL, TB_NumTPIinGroups(xPanel, nGr))
            For n = 1 To nL
                For nTP = 1 To TB_NumTPIinGroups(xPanel, nGr)
                    orgNumXPosc(n, nTP) = NumXpositions(nGr, nTP, n)
                Next nTP
            Next n

            ' On return, orgTeamName holds the unit IDs in count-back order, and orgNumXPos(i)
            ' tells whether slot i was separated from its neighbours.
            ResolveTBWithCB(1, TB_NumTPIinGroups(xPanel, nGr), orgTeamName, orgNumXPos, orgNumXPosc)
            For nTP = 1 To TB_NumTPIinGroups(xPanel, nGr)
                ' Only separated slots get their slot number as tie-break position. Tied ones are
                ' left blank for manual entry, and the names are rewritten in the new order either
                ' way.
                If orgNumXPos(nTP) = True Then
                    cbox_TB_Pos(xPanel, nGr, nTP).Text = nTP
                    TB_Pos(xPanel, nGr, nTP) = nTP
                Else
                    cbox_TB_Pos(xPanel, nGr, nTP).Text = ""
                    TB_Pos(xPanel, nGr, nTP) = ""
                End If
                lbl_TB_Name(xPanel, nGr, nTP).Text = Comp.UnitName(orgTeamName(nTP))
                TB_UnitID(xPanel, nGr, nTP) = orgTeamName(nTP)
            Next nTP
            For nTP = 1 To TB_NumTPIinGroups(xPanel, nGr)
                ' One unresolved slot in any group makes the result a partial success.
                If orgNumXPos(nTP) = False Then FullSuccess = False
            Next nTP
        Next nGr
        If FullSuccess = True Then
            str1 = "Count Back Succeeded."
            str2 = "The Tie Break / Run Off has been resolved with use of Count Back." & vbCrLf & vbCrLf
            Dim str3 As String = "Please verify and close the Tie-Break(s) manually."
            gpMsgBox(str2 & str3, str1, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        Else
            str1 = "Count Back Error."
            str2 = "Not all the Lines in the Tie Break / Run Off could be resolved with use of Count Back. Please fill in the remaining manually." & vbCrLf & vbCrLf
            Dim str3 As String = "Please refer to the Documentation, chapter called 'Count Back - Count Back limitations'"
            gpMsgBox(str2 & str3, str1, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        End If
        ' Saves the new order and positions, then reloads the panel so the controls show the
        ' stored state.
        WriteTB1TB2ToClass()
        WriteCompFile(sp_CompFileName)
        LoadTieBreak(xPanel)
    End Sub

    ''' <summary>
    ''' Sorts the group by its level-1 counts and marks Done for entries strictly between their
    ''' neighbours. Each run of equal counts becomes a subgroup, re-ranked on the remaining levels
    ''' by a recursive call. Done(i) is only ever set to True, never cleared. On return orgTeamName
    ''' holds the final order for this group.
    ''' </summary>
    Private Sub ResolveTBWithCB(ByVal GroupStart As Integer, ByVal GroupSize As Integer, ByRef orgTeamName() As String, ByRef Done() As Boolean, ByVal orgNumXPos(,) As Integer)
        '****************************************************************************
        '  ResolveTB runs with two arrays:   TeamName  and  Place
        '  It ends with:                     TeamName will hold the order in which the teams line-up 
        '  TB_Draw will hold the Et Placement and needs to be filled in by the Playout
        '****************************************************************************
        Dim s, j, u, t As Integer
        Dim n As Integer
        Dim a As Integer = GroupStart
        Dim t2 As Integer
        Dim nPos As Integer = orgNumXPos.GetUpperBound(0)
        ' The arrays are 1-based, with element 0 unused, matching the callers' arrays.
        Dim nPositions(GroupSize) As Integer
        Dim Name(GroupSize) As String

        '****************************************************************************
        ' MOVES the array orgNumXPos INTO nPositions 
        ' AND the array orgTeamName INTO Name 
        ' BEFORE SORTING
        '****************************************************************************
        If GroupSize < 2 Then
            MsgBox("Internal Error")
        End If
        ' Works on copies so orgTeamName keeps its original column order until the end.
        ' FindLevelPos relies on that order to find each unit's counts at deeper levels.
        For n = 1 To GroupSize
            Name(n) = orgTeamName(n)
            nPositions(n) = orgNumXPos(1, n)
        Next n
        '****************************************************************************
        ' SORTS nPositions (the array with number of 1. positions) AND Name.
        '****************************************************************************
        CountBackSort(GroupSize, nPositions, Name)
        '****************************************************************************

        For n = 1 To GroupSize - 1
            ' An entry counts as resolved only if it beats the next entry and, except at the top,
            ' is beaten by the previous one.
            If nPositions(n) > nPositions(n + 1) Then
                If n = 1 Then
                    Done(n) = True
                Else
                    If nPositions(n) < nPositions(n - 1) Then
                        Done(n) = True
                    End If
                End If

            ElseIf nPositions(n) = nPositions(n + 1) Then
                If nPos > 1 Then    ' if Bronze medal at the moment
                    Dim nTPinNextLevel As String()
                    Dim DoneInNextLevel() As Boolean
                    Dim nPosNextLevel(,) As Integer
                    t = n
                    t2 = 0
                    ' Collects the whole run of equal counts from n on. n ends on the last member
                    ' of the run, and the For loop's Next then steps past the run.
                    While ((n <= GroupSize - 1) AndAlso (nPositions(n) = nPositions(n + 1)))
                        t2 = t2 + 1
                        ReDim Preserve nTPinNextLevel(t2)
                        nTPinNextLevel(t2) = Name(n)
                        n = n + 1
                    End While
                    t2 = t2 + 1
                    ReDim Preserve nTPinNextLevel(t2)
                    nTPinNextLevel(t2) = Name(n)
                    ReDim DoneInNextLevel(t2)

                    ' The subgroup's matrix drops the level just used, so its level s holds this
                    ' group's level s+1. The recursion therefore always compares the next placing
                    ' down.
                    ReDim nPosNextLevel(nPos - 1, t2)
                    For s = 1 To nPos - 1
                        For j = 1 To t2
                            nPosNextLevel(s, j) = FindLevelPos(s + 1, nTPinNextLevel(j), orgTeamName, orgNumXPos)
                        Next j
                    Next s
                    ' The subgroup's resolved order and Done flags are copied back over slots t to
                    ' t+t2-1, replacing the tied run in place.
                    ResolveTBWithCB(t, t2, nTPinNextLevel, DoneInNextLevel, nPosNextLevel)
                    a = 0
                    For u = t To t + t2 - 1
                        a += 1
                        Name(u) = nTPinNextLevel(a)
                        Done(u) = DoneInNextLevel(a)
                    Next u
                Else    ' else the winner i resolved
                    ' With no deeper level left, the tied pair cannot be separated. Skipping ahead
                    ' leaves both entries not Done.
                    n = n + 1
                End If

            Else    ' here at error if nPositions(n) < nPositions(n + 1)
                ' After the descending sort this branch is reached only if nPositions is out of
                ' order.
                MsgBox("Count Back Internal ERROR 2", MsgBoxStyle.Critical, "Count Back Internal ERROR")
            End If
        Next n

        '****************************************************************************
        ' decides if the last TP is resolved or not
        '****************************************************************************
        If nPositions(GroupSize) < nPositions(GroupSize - 1) Then
            Done(GroupSize) = True
        End If
        '****************************************************************************
        ' MOVES the array Name INTO orgTeamName
        '****************************************************************************
        For n = 1 To GroupSize
            orgTeamName(n) = Name(n)
        Next n
    End Sub

    ''' <summary>
    ''' Finds TeamName among slots 1 and up and returns its count at the given level. A name that is
    ''' not found returns 0, the Function default. When a name appears twice, the last match wins.
    ''' </summary>
    Private Function FindLevelPos(ByVal Level As Integer, ByVal TeamName As String, ByVal orgTeamName() As String, ByVal orgNumXPos(,) As Integer) As Integer
        Dim n As Integer
        For n = 1 To orgTeamName.Length - 1
            If TeamName = orgTeamName(n) Then
                FindLevelPos = orgNumXPos(Level, n)
            End If
        Next n
    End Function

    ''' <summary>
    ''' Bubble sort into descending counts, repeating passes until one makes no swap. Names move
    ''' with their counts, and equal counts keep their relative order because only strictly smaller
    ''' values are swapped.
    ''' </summary>
    Private Sub CountBackSort(ByVal NumToSort As Integer, ByRef NumXPos() As Integer, ByRef Name() As String)
        Dim s As Integer
        Dim TempN As String
        Dim TempS As String
        Dim TempP As Integer
        Dim TempO As Integer
        Dim AllSorted As Boolean = False

        While Not AllSorted
            AllSorted = True
            For s = 1 To NumToSort - 1
                If NumXPos(s) < NumXPos(s + 1) Then
                    AllSorted = False
                    TempS = Name(s)
                    TempN = Name(s + 1)
                    Name(s) = TempN
                    Name(s + 1) = TempS
                    TempO = NumXPos(s)
                    TempP = NumXPos(s + 1)
                    NumXPos(s) = TempP
                    NumXPos(s + 1) = TempO
                End If
            Next
        End While
    End Sub

    Private Sub PrintCountBackInfo(ByVal Type As String, ByVal NumLinesToUse As Integer, ByVal NumXPositions(,,) As Integer)
        '********************************************************
    End Sub
#End Region

End Class
