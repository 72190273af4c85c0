Option Explicit On
Option Infer Off
Imports GemBox.Spreadsheet
Imports System.IO
Imports System.Math
Imports System.Linq

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Member Variable Declarations"

#End Region

#Region "OSS Forms PostProcess (Recalc) Coding Version 6"

    ''' <summary>
    ''' Reloads the competition arrays from ChOss and recalculates whichever units have saved
    ''' updates (sessions, semi-final, finals, or all of them when CFtoFinals is set). It then
    ''' redoes tie-breaks and countbacks, refreshes the screen and saves the competition file.
    ''' </summary>
    Private Sub ChOssFormsPostProcess()

        Dim HeatNum, SessionNum, LineNum As Integer

        ReleaseOpenForms1("N/A", 1, False, False, False, False, False, False, True, True)

        Comp.ApWarnUserAboutTpiUpdates = True
        Comp.ArWarnUserAboutTpiUpdates = True

        ' Store the current T/B info (before it is reset to zero below)
        Dim CompTBstring(Comp.NumHeats(Comp.LastFinal())) As String
        Dim HNum, GNum As Integer
        For HNum = 1 To Comp.NumHeats(Comp.LastFinal())
            For GNum = 1 To Comp.NumLines(Comp.LastFinal(), HNum)
                CompTBstring(HNum) = CompTBstring(HNum) & GPC_StrToInt(Comp.TBeFGroup(HNum, GNum))
            Next
        Next

        ' Next up copy the unit ID arrays from the calendar into the comp file so they can be used in OSS calcs.
        Comp.ResetUnitIDs(ChOss.AllUnitIDs())
        Comp.ResetUnitNames(ChOss.AllUnitNames())
        Comp.ResetUnitDrawNumbers(ChOss.AllUnitDrawNumbers())
        Comp.ResetNumHeats(ChOss.AllNumHeats())
        Comp.ResetOsxNumRaces(ChOss.AllNumRaces())
        Comp.ResetNumLines(ChOss.AllNumLines())
        Comp.ResetDraw(ChOss.AllDraw())
        Comp.ResetOssRRE(ChOss.AllRRE())
        Comp.ResetOssRRS(ChOss.AllRRS())
        Comp.ResetOssPP(ChOss.AllPP())
        Comp.ResetOssTotal(ChOss.AllTotal())
        Comp.ResetOssCF(ChOss.AllCF())
        Comp.ResetOssGT(ChOss.AllGT())
        Comp.ResetOssPos(ChOss.AllPos())
        Comp.ResetTBeF(ChOss.AllTBeF())
        Comp.ResetTBeFPos(ChOss.AllTBeFPos())
        Comp.ResetTBeFGroup(ChOss.AllTBeFGroup())
        Comp.ResetOsxAdvancedRacesMode(ChOss.AllAdvancedRacesMode())
        Comp.ResetOsxRaces(ChOss.AllRaces())
        Comp.ResetOssHS(ChOss.AllHS())
        Comp.ResetOssRS(ChOss.AllRS())

        ' Then look for the max usage of heats, races and lines so that by repainting screen (later)
        ' we only have to show "the minimum " on screen (ie. just enough to cater for what has currently been used).
        MaxUsedHeats = ChOss.MaxUsedHeats()
        MaxUsedRaces = ChOss.MaxUsedRaces()
        MaxUsedLines = ChOss.MaxUsedLines()


        If Comp.NumFinals > 0 Then
            ' ReSet finals letters 
            ReCreateFinalLetters(Comp.FirstFinal())
        End If

        ' Make room for storing session pre result points (seeding & random) and unit ID
        ReDim Preserve SesPreResUnitID(Comp.TotNumSessions(), Comp.MaxUsedTPIs())
        ' ReDim Preserve can only resize the last dimension, so once these arrays exist,
        ' Comp.TotNumSessions() must equal the current first bound or the ReDim throws.
        ReDim Preserve SesPreResPoints(Comp.TotNumSessions(), Comp.MaxUsedTPIs())


        Comp.ClearDict("OSSTPICustomID")

        Dim NumH, NumL, SesNum As Integer
        For SesNum = 1 To MaxUsedSessions

            NumH = Comp.NumHeats(SesNum)
            For HeatNum = 1 To NumH

                ' ReSet, may be used if PP option is on
                Comp.OssUsePP(SesNum, HeatNum) = False

                NumL = Comp.NumLines(SesNum, HeatNum)
                For LineNum = 1 To NumL

                    ' A "0" entry is blanked so that a zero does not count as a PP entry in the
                    ' check below.
                    If Comp.OssPP(SesNum, HeatNum, LineNum, False) = "0" Then
                        Comp.OssPP(SesNum, HeatNum, LineNum, False) = ""
                    End If

                    ' One non-empty PP line is enough to flag the whole heat, since OssUsePP was
                    ' reset to False above.
                    If Comp.OssPP(SesNum, HeatNum, LineNum, False) <> "" Then
                        ' PP field has an entry in one of the Lines so determine later that PP option was used.
                        Comp.OssUsePP(SesNum, HeatNum) = True
                    End If

                Next

            Next

        Next

        UploadLiveStream1()

        ' Next up set hatColours etc into the OSS Class
        Comp.ClearDict("OSSTPIHatColor")
        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        For LineNum = 1 To MaxUsedLines
            Comp.OSSTPIHatColor(LineNum) = spPreDefHatColSeqColour(LineNum)
            Comp.OSSTPIHatColName(LineNum) = spPreDefHatColSeqName(LineNum)
            Comp.OSSTPIHatColShortCode(LineNum) = spPreDefHatColSeqShortCode(LineNum)
        Next

        ' Now do the recalc

        Dim calculateSes As Boolean = False
        Dim calculateSFi As Boolean = False
        Dim calculateFin As Boolean = False

        ' A unit is recalculated only if its digit appears in UnitToReCalculate and it also has
        ' saved updates. For example, "13" with updates in units 1 and 3 recalculates sessions and
        ' finals but not the semi-final.
        If CStr(Comp.UnitToReCalculate()).Contains("1") And ChOss.SavedUpdatesInUnit(1) Then calculateSes = True
        If CStr(Comp.UnitToReCalculate()).Contains("2") And ChOss.SavedUpdatesInUnit(2) Then calculateSFi = True
        If CStr(Comp.UnitToReCalculate()).Contains("3") And ChOss.SavedUpdatesInUnit(3) Then calculateFin = True

        Dim SesStatus As String

        ' When CFtoFinals is set, the single loop below runs from the first session through the
        ' last final, and the per-unit branches in the Else are skipped.
        If Comp.CFtoFinals Or calculateSes Or calculateSFi Or calculateFin Then

            If Comp.CFtoFinals Then

                ' All sessions closed but not semi-finals if any
                If tpAutoTest Then MsgBox("Recalculating all Sessions and Finals", vbOKOnly, "Recalc_Sessions_Finals")

                For SesNum = Comp.FirstSession() To Comp.LastFinal()
                    ' We need to recalc if the session is at closed or open and only partially closed...
                    SesStatus = Comp.SessionStatus(SesNum)
                    Select Case SesStatus
                        Case "Closed", "OpenNotStarted", "OpenStarted"
                            For HeatNum = 1 To Comp.NumHeats(SesNum)
                                ' Heats that are not Closed, ClosedSorted or Active are left
                                ' untouched.
                                If Comp.OssHS(SesNum, HeatNum) = HeatStatus.Closed Or
                                     Comp.OssHS(SesNum, HeatNum) = HeatStatus.ClosedSorted Or
                                     Comp.OssHS(SesNum, HeatNum) = HeatStatus.Active Then
                                    ' Need to call UpdateCF before changing HeatStatus!
                                    If Comp.hasCF(SesNum) Then UpdateCF(SesNum, HeatNum)

                                    ' At least some changes has been made in current heat hence add it up
                                    If Comp.HeatOpenStatus(SesNum, HeatNum) <> "OpenNotStarted" Then
                                        ' Race(s) or changes have been made in current heat hence add it up

                                        For LineNum = 1 To Comp.NumLines(SesNum, HeatNum)
                                            AddUpOneLine(SesNum, HeatNum, LineNum, "BackGroundOnly")
                                        Next

                                        FillInPositions(SesNum, HeatNum)

                                        ' A ClosedSorted heat is re-sorted after its positions are
                                        ' refilled, so its displayed order follows the new
                                        ' positions.
                                        If tpTB0 AndAlso Comp.OssHS(SesNum, HeatNum) = HeatStatus.ClosedSorted Then SortHeat(SesNum, HeatNum)

                                    End If

                                End If

                            Next

                            ' Only a fully closed session produces session results; open sessions
                            ' just get their heats re-added.
                            If SesStatus = "Closed" Then FindSessionResults(SesNum)

                            ' The code barrier clause below has been inserted to recalc seeds if a session has just had it's results 
                            ' corrected (following error discovery). But, ONLY if the next session is created as a first time event and NOT if it is
                            ' just exists because the user is doing a BROWSE of pre-recalculated sessions.
                            If Comp.DrawMode = "Seeding" AndAlso
                         SesStatus = "Closed" AndAlso
                         SesNum < Comp.NumSessions AndAlso
                         Comp.SessionStatus(SesNum + 1) = "OpenNotStarted" Then
                                If Comp.isSession(SesNum + 1) Then
                                    ' Reseeding is limited to a next session that is populated but
                                    ' not started, so a session already under way keeps its draw.
                                    If Comp.SessionPopulated(SesNum + 1) And Not Comp.SessionStarted(SesNum + 1) Then
                                        If ChOss.ReSeed Then
                                            PopulateSeedingNextSession(SesNum + 1)
                                        End If
                                    End If
                                End If
                            End If

                    End Select

                Next

            Else

                ' Calculate Session(s)
                If calculateSes Then

                    If tpAutoTest Then MsgBox("Recalculating the Sessions only", vbOKOnly, "Recalc_Sessions")
                    ' This loop does the same session-level work as the CFtoFinals loop, but stops
                    ' at the last session.
                    For SesNum = Comp.FirstSession() To Comp.LastSession()
                        ' We need to recalc if the session is at closed or open and only partially closed...
                        SesStatus = Comp.SessionStatus(SesNum)
                        Select Case SesStatus
                            Case "Closed", "OpenNotStarted", "OpenStarted"
                                For HeatNum = 1 To Comp.NumHeats(SesNum)
                                    If Comp.OssHS(SesNum, HeatNum) = HeatStatus.Closed Or
                                         Comp.OssHS(SesNum, HeatNum) = HeatStatus.ClosedSorted Or
                                         Comp.OssHS(SesNum, HeatNum) = HeatStatus.Active Then
                                        ' Need to call UpdateCF before changing HeatStatus!
                                        If Comp.hasCF(SesNum) Then UpdateCF(SesNum, HeatNum)

                                        ' At least some changes has been made in current heat hence add it up
                                        If Comp.HeatOpenStatus(SesNum, HeatNum) <> "OpenNotStarted" Then
                                            ' Race(s) or changes have been made in current heat hence add it up

                                            For LineNum = 1 To Comp.NumLines(SesNum, HeatNum)
                                                AddUpOneLine(SesNum, HeatNum, LineNum, "BackGroundOnly")
                                            Next

                                            FillInPositions(SesNum, HeatNum)

                                            If tpTB0 AndAlso Comp.OssHS(SesNum, HeatNum) = HeatStatus.ClosedSorted Then SortHeat(SesNum, HeatNum)

                                        End If

                                    End If

                                Next

                                If SesStatus = "Closed" Then FindSessionResults(SesNum)

                                ' The code barrier clause below has been inserted to recalc seeds if a session has just had it's results 
                                ' corrected (following error discovery). But, ONLY if the next session is created as a first time event and NOT if it is
                                ' just exists because the user is doing a BROWSE of pre-recalculated sessions.
                                If Comp.DrawMode = "Seeding" AndAlso
                                 SesStatus = "Closed" AndAlso
                                 SesNum < Comp.NumSessions AndAlso
                                 Comp.SessionStatus(SesNum + 1) = "OpenNotStarted" Then
                                    If Comp.isSession(SesNum + 1) Then
                                        If Comp.SessionPopulated(SesNum + 1) And Not Comp.SessionStarted(SesNum + 1) Then
                                            If ChOss.ReSeed Then
                                                PopulateSeedingNextSession(SesNum + 1)
                                            End If
                                        End If
                                    End If
                                End If


                        End Select

                    Next

                End If

                ' Calculate Semi Final(s)
                If calculateSFi Then

                    If tpAutoTest Then MsgBox("Recalculating the Semi-Finals only", vbOKOnly, "Recalc_Semi-Finals")

                    ' The semi-final status is read once, before its heats are recalculated, and
                    ' decides whether results are located afterwards.
                    SesStatus = Comp.SessionStatus(Comp.FirstSemiFinal())
                    ' Unlike sessions, every semi-final heat is recalculated whatever its heat
                    ' status.
                    For HeatNum = 1 To Comp.NumHeats(Comp.FirstSemiFinal())
                        If Comp.hasCF(Comp.FirstSemiFinal()) Then UpdateCF(Comp.FirstSemiFinal(), HeatNum)

                        For LineNum = 1 To Comp.NumLines(Comp.FirstSemiFinal(), HeatNum)
                            AddUpOneLine(Comp.FirstSemiFinal(), HeatNum, LineNum, "BackGroundOnly")
                        Next

                        FillInPositions(Comp.FirstSemiFinal(), HeatNum)

                        If tpTB0 AndAlso Comp.OssHS(Comp.FirstSemiFinal(), HeatNum) = HeatStatus.ClosedSorted Then SortHeat(Comp.FirstSemiFinal(), HeatNum)

                    Next

                    ' Locates the top 8 etc from semi-final (for the Final)
                    If SesStatus = "Closed" Then
                        FindSessionResults(Comp.FirstSemiFinal())
                    End If

                End If

                ' Calculate Final(s)
                If calculateFin Then

                    Dim DidFin As Boolean = False

                    For SesNum = Comp.FirstFinal() To Comp.LastFinal()
                        ' FinalStarted() is indexed by heat number, one entry per final heat.
                        Dim Started() As Boolean = Comp.FinalStarted()
                        SesStatus = Comp.SessionStatus(SesNum)

                        ' need to get ALL finals fixed now
                        For HeatNum = 1 To Comp.NumHeats(SesNum)

                            ' All three conditions must hold, so a final heat that has not
                            ' started, has no saved updates, or is not marked for recalc keeps its
                            ' current totals.
                            If Started(HeatNum) And ChOss.SavedUpdatesInFinal(HeatNum) And ChOss.RecalcFinal(HeatNum) Then

                                ' Included .RecalcFinal(HeatNum) in the test above because otherwise all finals will 
                                ' be recalculated when importing late score updates (doubled amount of updates).
                                ' This causes TB2 to mess up!

                                If Comp.hasCF(SesNum) Then UpdateCF(SesNum, HeatNum)

                                For LineNum = 1 To Comp.NumLines(SesNum, HeatNum)
                                    AddUpOneLine(SesNum, HeatNum, LineNum, "BackGroundOnly")
                                Next

                                FillInPositions(SesNum, HeatNum)

                                If tpTB0 AndAlso Comp.OssHS(SesNum, HeatNum) = HeatStatus.ClosedSorted Then SortHeat(SesNum, HeatNum)

                                If tpAutoTest Then
                                    DidFin = True
                                    Dim HeatName As String = Comp.HeatDesc(SesNum, HeatNum, Comp.NumHeats(SesNum), True, False, False, False)
                                    If Comp.NumFinals = 1 Then
                                        MsgBox("Recalculating the " & HeatName & ".", vbOKOnly, "Recalc_" & HeatName)
                                    ElseIf Comp.NumFinals = 2 Then
                                        ' need to add "1." or "2." to the string
                                        Dim FinNum As Integer = SesNum - Comp.NumSessions - Comp.NumSemiFinals
                                        MsgBox("Recalculating the " & FinNum & ". " & HeatName & ".", vbOKOnly, "Recalc_" & FinNum & "." & HeatName)
                                    End If
                                End If

                            End If
                        Next

                        ' Locates all the results for current session
                        If SesStatus = "Closed" Then
                            FindSessionResults(SesNum)
                        End If

                    Next

                    If tpAutoTest AndAlso DidFin = False Then MsgBox("No Recalculating done (Fin)", vbOKOnly, "Recalc_Nothing")
                End If

            End If

            ' And binds tighter than Or, so this reads (calculateSes And AllSessionsClosed) Or
            ' (calculateSFi And SemiFinalClosed), and it is skipped entirely under CFtoFinals.
            If Not Comp.CFtoFinals AndAlso (calculateSes And Comp.AllSessionsClosed() Or
                calculateSFi And Comp.SemiFinalClosed()) Then

                ' Tiebreaks to be recalculated...

                If tpAutoTest Then
                    ' should never happen
                    If calculateFin Then
                        MsgBox("Inside TB1 & TB2 recalc, but calculateFinals are True!")
                    End If
                End If

                Dim TieBreakingSesNum As Integer
                Dim TieBreakingLastSesNum As Integer
                Dim CountBackStr As String

                ' Only do the TB2 recalc (2nd time round) if the final is lower down the tree (ie. not top 8 stage)
                If calculateSes Then ' = Sessions has just been recalculated
                    CountBackStr = "SessionsEnded"
                    ' With a semi-final, TB1 covers sessions 1 to NumSessions; without one, TB2
                    ' covers up to NumSessions + NumSemiFinals. For example, with 3 sessions and
                    ' no semi-final, the range ends at 3.
                    If Comp.NumSemiFinals = 1 Then
                        ' That is there is semi-finals
                        TieBreakingSesNum = 1
                        TieBreakingLastSesNum = Comp.NumSessions
                        If tpAutoTest Then MsgBox("Recalculating TB1 for Sessions", vbOKOnly, "Recalc_Sessions_TB1")
                    ElseIf Comp.NumSemiFinals = 0 Then
                        TieBreakingSesNum = 2
                        TieBreakingLastSesNum = Comp.NumSessions + Comp.NumSemiFinals
                        If tpAutoTest Then MsgBox("Recalculating TB2 for Sessions", vbOKOnly, "Recalc_Sessions_TB2")
                    Else
                        ' Only zero or one semi-final is handled here.
                        MsgBox("Internal TB ERROR 1!", vbCritical, "Internal ERROR")
                    End If
                ElseIf calculateSFi Then
                    CountBackStr = "SemiFinalEnded"
                    TieBreakingSesNum = 2
                    TieBreakingLastSesNum = Comp.NumSessions + Comp.NumSemiFinals
                    If tpAutoTest Then MsgBox("Recalculating TB2 for SFs", vbOKOnly, "Recalc_SFs_TB2")
                End If

                ' Store the current T/B info (before it is reset to zero below)
                Dim Info1(2, TB_Pos.GetUpperBound(1), TB_Pos.GetUpperBound(2)) As String
                Dim Info2(2, TB_UnitID.GetUpperBound(1), TB_UnitID.GetUpperBound(2)) As String
                Dim T, G, TPI As Integer
                If (calculateSes Or calculateSFi) AndAlso TB_Exists(TieBreakingSesNum) Then
                    For T = 1 To 2
                        For G = 1 To TB_NumGroups(TieBreakingSesNum)
                            For TPI = 1 To TB_NumTPIinGroups(TieBreakingSesNum, G)
                                Info1(T, G, TPI) = TB_Pos(T, G, TPI)
                                Info2(T, G, TPI) = TB_UnitID(T, G, TPI)
                            Next
                        Next
                    Next
                End If

                ' This recomputes the tie-break groups over the session range chosen above.
                CalculateTieBreaks(TieBreakingSesNum, TieBreakingLastSesNum)

                If TB_Exists(TieBreakingSesNum) Then
                    ' The tie-break is set back to Active and every group is marked unprocessed,
                    ' so each group has to be resolved again.
                    TB_Status(TieBreakingSesNum) = TBStatus.Active

                    ' open up for recalc
                    For G = 1 To TB_NumGroups(TieBreakingSesNum)
                        TB_Processed(TieBreakingSesNum, G) = False
                    Next

                    ' Semi-final names depend on TB1 only; final names are refreshed for both TB1
                    ' and TB2.
                    If TieBreakingSesNum = 1 Then
                        PopulateTPISemiFinalNames5()
                    End If
                    PopulateTPIFinalNames5(CountBackStr)

                    BuildTieBreakPanel(TieBreakingSesNum)

                    ' This make sure any Final races (if exist) are recalculated if a TB is recalculated
                    For SesNum = TieBreakingLastSesNum + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals

                        NumH = Comp.NumHeats(SesNum)
                        For HeatNum = 1 To NumH

                            If Comp.OssHS(SesNum, HeatNum) = HeatStatus.Active And Not Comp.FinalStarted()(HeatNum) Then
                                Comp.OssHS(SesNum, HeatNum) = HeatStatus.NotOpenedYet
                            End If

                        Next

                    Next


                    ' if CountBack is ON then ReCalc all countback
                    If Comp.OSSCountBack Then
                        ExecuteCountBackTB1TB2(TieBreakingSesNum)
                    End If

                    ' A displayed session of 0 makes the reshow step at the end load the tie-break
                    ' panel instead of a heat.
                    CurrentlyDisplayedSession = 0
                    CurrentlyDisplayedTB = TieBreakingSesNum

                Else
                    ' Need to open up the quarter or semi-final depending on status for closed(and updated)

                    If Comp.NumSemiFinals = 0 Then
                        ' there is NO semi finals as all teams in Quarter or Semi-Final 

                        If (Comp.AllSessionsClosed() And Not Comp.FinalsStarted()) = False Then MsgBox("XXX1", vbCritical, "XXX1")
                        PopulateTPIFinalNames5(CountBackStr)
                        ' The last heat of the round after the sessions goes back to NotOpenedYet,
                        ' so it opens again once the names are repopulated.
                        Comp.OssHS(Comp.NumSessions + 1, Comp.NumHeats(Comp.NumSessions + 1)) = HeatStatus.NotOpenedYet

                        CurrentlyDisplayedSession = Comp.NumSessions
                        CurrentlyDisplayedHeat = Comp.NumHeats(Comp.NumSessions)

                    ElseIf Comp.NumSemiFinals = 1 And Not Comp.SemiFinalsStarted() Then
                        ' ReCal above required at this point below, 1st time in

                        If (Comp.AllSessionsClosed() And Not Comp.SemiFinalsStarted()) = False Then MsgBox("XXX2", vbCritical, "XXX2")

                        PopulateTPISemiFinalNames5()

                        CurrentlyDisplayedSession = Comp.NumSessions + 1
                        CurrentlyDisplayedHeat = 1

                        ' Populate TPI names for finals
                        If Comp.LowerFinals Then
                            PopulateTPIFinalNames5(CountBackStr)
                        End If

                    ElseIf Comp.NumSemiFinals = 1 And Comp.SemiFinalClosed() And Not Comp.FinalsStarted() Then
                        ' One semi-final so 2 sessions plus one semi-final now after the updates to all are closed 

                        If (Comp.AllSessionsClosed() And Comp.SemiFinalClosed() And Not Comp.FinalsStarted()) = False Then
                            MsgBox("XXX3", vbCritical, "XXX3")
                        End If

                        ' Populate TPI names for finals
                        PopulateTPIFinalNames5(CountBackStr)
                        ' The last heat of the first final is reset the same way after the final
                        ' names are refreshed.
                        Comp.OssHS(Comp.NumSessions + Comp.NumSemiFinals + 1, Comp.NumHeats(Comp.NumSessions + Comp.NumSemiFinals + 1)) = HeatStatus.NotOpenedYet

                        CurrentlyDisplayedSession = Comp.NumSessions + 1
                        CurrentlyDisplayedHeat = Comp.NumHeats(Comp.NumSessions + 1)

                        If Comp.LowerFinals Then

                            CalculateBfinal()

                        End If

                    Else
                        MsgBox("Internal TB ERROR 3!", vbCritical, "Internal ERROR")
                    End If
                    ' With no tie-break, 0 here pairs with a non-zero displayed session, so a heat
                    ' is reloaded.
                    CurrentlyDisplayedTB = 0

                End If

                ' Earlier manual tie-break choices are restored only when the array bounds are
                ' unchanged and every group slot holds the same unit as before the recalc.
                ' Otherwise the freshly calculated positions stand.
                If TB_Exists(TieBreakingSesNum) Then

                    ' Now try on reassignment of the original T/B values...
                    Dim CanReassign As Boolean = True
                    If TB_UnitID.GetUpperBound(1) <> Info2.GetUpperBound(1) Then CanReassign = False
                    If TB_UnitID.GetUpperBound(2) <> Info2.GetUpperBound(2) Then CanReassign = False
                    If CanReassign Then
                        For G = 1 To TB_NumGroups(TieBreakingSesNum)
                            For TPI = 1 To TB_NumTPIinGroups(TieBreakingSesNum, G)
                                If TB_UnitID(TieBreakingSesNum, G, TPI) <> Info2(TieBreakingSesNum, G, TPI) Then CanReassign = False
                            Next
                        Next
                    End If

                    If Not CanReassign Then

                        ' OK, we better not attempt a reasignment

                    Else

                        ' Re-assign the original T/B assignments
                        For G = 1 To TB_NumGroups(TieBreakingSesNum)
                            For TPI = 1 To TB_NumTPIinGroups(TieBreakingSesNum, G)
                                TB_Pos(TieBreakingSesNum, G, TPI) = Info1(TieBreakingSesNum, G, TPI)
                                ' The combo box text is set along with TB_Pos so that the panel
                                ' shows the restored choice.
                                cbox_TB_Pos(TieBreakingSesNum, G, TPI).Text = Info1(TieBreakingSesNum, G, TPI)
                            Next
                        Next

                    End If

                End If

            End If

            ' Then recalc finals
            Dim DoFinNoFinals As Boolean = False
            Dim DoFinFinals As Boolean = False
            ' Without finals, end-of-competition tie-breaks are checked once all session races are
            ' closed; with finals, once the first final heat has finished.
            If Comp.CFtoFinals And Comp.NumFinals = 0 And Comp.AllSessionRacesClosed() Then
                DoFinNoFinals = True
            End If
            If Comp.CFtoFinals And Comp.NumFinals > 0 And Comp.FinalFinished()(1) Then
                DoFinFinals = True
            End If

            If DoFinNoFinals Or DoFinFinals Or calculateFin Then

                If tpAutoTest Then
                    ' should never happen
                    If calculateSes Or calculateSFi Then
                        MsgBox("Inside TBeF recalc, but calculateSessions Or calculateSemiFinal are True!")
                    End If
                End If

                ' A final group may have race(s) that has been updated hence changed, update all, inc. NOT finished part
                Dim lastHeatNum As Integer = Comp.NumHeats(Comp.LastFinal())
                ' Every heat of the last final is checked for a tie on first place, including
                ' heats not yet finished when one of the CFtoFinals cases applies.
                For HeatNum = 1 To lastHeatNum

                    If DoFinNoFinals Or DoFinFinals Or
             (ChOss.SavedUpdatesInFinal(HeatNum) And Comp.FinalFinished()(HeatNum) And ChOss.RecalcFinal(HeatNum)) Then

                        ' Same clause was added here as was added above (search .RecalcFinal(HeatNum)), added at the same time!

                        If tpAutoTest Then
                            Dim HeatName As String = Comp.HeatDesc(Comp.LastFinal(), HeatNum, Comp.NumHeats(Comp.LastFinal()), True, False, False, False)
                            MsgBox("Recalculating TBeF for " & HeatName & ".", vbOKOnly, "Recalc_TBeF_" & HeatName)
                        End If

                        ' Old TBeF flags and groups are cleared first so that a tie removed by the
                        ' new scores does not linger.
                        Comp.TBeF(HeatNum) = False
                        For LineNum = 1 To Comp.NumLines(Comp.LastFinal(), HeatNum)
                            Comp.TBeFPos(HeatNum, LineNum) = ""
                            Comp.TBeFGroup(HeatNum, LineNum) = ""
                        Next
                        Dim Gstr As String = Nothing
                        Dim TBeFGroupNums(Comp.NumLines(Comp.LastFinal(), HeatNum)) As Integer
                        CheckForTBeF(Comp.LastFinal(), HeatNum, "Not Used", Gstr, TBeFGroupNums)
                        ' Gstr holds one digit per line, and all zeros means no tie. For example,
                        ' 6 lines give "000000".
                        If StrDup(Comp.NumLines(Comp.LastFinal(), HeatNum), "0") <> Gstr Then
                            ' TB detected to determine first team in next round!
                            Comp.TBeF(HeatNum) = True
                            For LineNum = 1 To Comp.NumLines(Comp.LastFinal(), HeatNum)
                                Comp.TBeFGroup(HeatNum, LineNum) = TBeFGroupNums(LineNum)
                            Next

                            ' Countback settles the tie automatically only when both OSSCountBack
                            ' and tpTB0 are on; otherwise the heat is made Active for the operator
                            ' to resolve.
                            If Comp.TBeF(HeatNum) AndAlso Comp.OSSCountBack AndAlso tpTB0 Then

                                ExecuteCountBackTBeF(HeatNum)

                            Else

                                ' countback not set up so make sure session status = active

                                Comp.OssHS(Comp.LastFinal(), HeatNum) = HeatStatus.Active

                                If Comp.TBeF(HeatNum) Then

                                    ' The part here needs to be resolved by TBeF's operator first!!!
                                    gpMsgBox("A Tie-Break has occurred in this final." _
                            , "Tie-Break in Final", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

                                End If

                            End If

                        End If

                    End If

                Next

            End If

        Else

            If tpAutoTest Then
                ' no recalc has been done
                MsgBox("No Recalculating done (All)", vbOKOnly, "Recalc_Nothing")
            End If
        End If

        ' Next up "restreem positions" for nextround
        CreateSessionButtonPanel()
        RePositionSessionButtonPanel()

        RegistrateUserInput()

        ' Only closed heats are dumped, so open heats are not exported with partial results.
        For SessionNum = 1 To TotNumSessions
            For HeatNum = 1 To Comp.NumHeats(SessionNum)
                If Comp.OssHS(SessionNum, HeatNum) = HeatStatus.Closed Or
         Comp.OssHS(SessionNum, HeatNum) = HeatStatus.ClosedSorted Then

                    DumpOssInfo("Update", SessionNum, HeatNum)
                End If
            Next
        Next

        ' Next up reShow the current Session/Heat so that the OSS page (at 25,25) will look right
        If CurrentlyDisplayedSession > 0 Then
            ' Just in case a heat disappeared
            If CurrentlyDisplayedHeat > Comp.NumHeats(CurrentlyDisplayedSession) Then CurrentlyDisplayedHeat = Comp.NumHeats(CurrentlyDisplayedSession)
            LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
        Else
            LoadTieBreak(CurrentlyDisplayedTB)
        End If

        If tpAutoTest Then
            ' Any failure to delete the test file is swallowed so that it cannot stop the
            ' tie-break write and the file save below.
            Try
                File.Delete("D:\AutoTestTemp\OSSupdate.txt")
            Catch ex As Exception

            End Try
        End If

        ' Tie-break data must be written to the class before the file is saved, or the saved file
        ' would lack the new TB1/TB2 values.
        WriteTB1TB2ToClass()

        WriteCompFile(sp_CompFileName)

    End Sub

    ''' <summary>
    ''' Reopens only the first heat and race that still has an empty RRE entry, then saves. Sessions
    ''' and semi-finals are scanned from heat 1 upwards; finals are scanned from their last heat
    ''' downwards.
    ''' </summary>
    Private Sub ReSetHeatStatus()
        Dim Break As Boolean = False
        Dim SesNum, HeatNum, RNum, LNum, startNum, endNum, stepSize As Integer
        For SesNum = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            Select Case SesNum
                ' Case clauses are tested in order, so every session and semi-final takes the
                ' first branch and only finals take the second.
                Case Is <= Comp.NumSessions + Comp.NumSemiFinals
                    startNum = 1
                    endNum = Comp.NumHeats(SesNum)
                    stepSize = 1
                Case Is > Comp.NumSessions + Comp.NumSemiFinals
                    startNum = Comp.NumHeats(SesNum)
                    endNum = 1
                    stepSize = -1
            End Select

            For HeatNum = startNum To endNum Step stepSize
                For RNum = 1 To Comp.OsxNumRaces(SesNum, HeatNum)
                    For LNum = 1 To Comp.NumLines(SesNum, HeatNum)
                        If Comp.OssRRE(SesNum, HeatNum, RNum, LNum, False) = "" Then
                            Break = True
                            Comp.OssHS(SesNum, HeatNum) = HeatStatus.Active
                            Comp.OssRS(SesNum, HeatNum, RNum) = RaceStatus.Open
                        End If

                        ' Exit For leaves just one loop level, so Break is re-checked at each
                        ' level to stop the whole scan at the first empty entry.
                        If Break = True Then Exit For
                    Next
                    If Break = True Then Exit For
                Next
                If Break = True Then Exit For
            Next
            If Break = True Then Exit For
        Next
        ' The file is saved even when no empty entry was found and nothing changed.
        WriteCompFile(sp_CompFileName)
    End Sub
#End Region

End Class
