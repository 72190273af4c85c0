' Answers status questions about a competition held in shared Shared arrays indexed by session,
' heat, race and line. Ordinary sessions come first, semi-final sessions start at NumSessions + 1,
' and final sessions start at NumSessions + NumSemiFinals + 1. An entry counts as present when
' OssRRE returns a non-empty string, or OssTRRE for per-line totals in TotalsOnly mode, and the
' predicates check these entries against race status (OssRS) and heat status (OssHS).
' RaceStatusVerified is a consistency check that some of the other functions run first, though its
' result never changes their answers. The rest sets the F3 panel visibility flags and decides
' whether empty race or draw sheets are printed.
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports System.Runtime.CompilerServices


Partial Public NotInheritable Class Comp

    ' ----------- RACE STATUS ----------------

    Public Shared Function AllSessionRacesClosed() As Boolean

        ' Runs the consistency check only for its side effect, which is a message box in auto-test
        ' mode; a mismatch does not change the answer below.
        Call RaceStatusVerified()

        ' Covers ordinary sessions only, so semi-final and final races do not need to be closed
        ' here; if there are no races, the function returns True.
        For tS = 1 To NumSessions
            For tH = 1 To NumHeats(tS)
                For tR = 1 To OsxNumRaces(tS, tH)
                    If OssRS(tS, tH, tR) <> RaceStatus.Closed Then Return False
                Next tR
            Next tH
        Next tS
        Return True

    End Function

    Public Shared Function SemiFinalsStarted() As Boolean
        ' 16 Jan 2017.

        ' Returns true if one or more semi-final points have been entered.

        If NumSemiFinals = 0 Then
            Return False
        End If

        ' Semi-finals occupy the first session after the ordinary sessions.
        Dim tS As Integer = NumSessions + 1

        For tH = 1 To NumHeats(tS)
            For tR = 1 To OsxNumRaces(tS, tH)
                For tL = 1 To NumLines(tS, tH)
                    ' Any single non-empty entry is enough, so a semi-final with one point entered
                    ' in one race already counts as started.
                    If OssRRE(tS, tH, tR, tL, False) <> "" Then
                        Return True
                    End If
                Next tL
            Next tR
        Next tH

        Return False

    End Function

    Public Shared Function SemiFinalClosed() As Boolean

        ' Returns true when the semi-final heats have been closed.

        If NumSemiFinals = 0 Then
            Return False
        End If

        Dim tS As Integer = NumSessions + 1

        For tH = 1 To NumHeats(tS)
            ' Any status other than NotOpenedYet or Active counts as closed; with zero semi-final
            ' heats the loop is skipped and the function returns True.
            If OssHS(tS, tH) = HeatStatus.NotOpenedYet Or OssHS(tS, tH) = HeatStatus.Active Then
                Return False
            End If
        Next tH

        Return True
    End Function

    Public Shared Function HeatHasNoPoints(cS As Integer, cH As Integer) As Boolean

        ' In totals-only mode the points are the totals entered per line.
        If TotalsOnly Then
            ' In totals-only mode each line holds one total, so the heat is empty only when every
            ' line's total is blank.
            For tL = 1 To NumLines(cS, cH)
                If OssTRRE(cS, cH, tL) <> "" Then Return False
            Next tL
            Return True
        End If

        ' With zero races or zero lines nothing is checked and the heat counts as having no
        ' points.
        For tR = 1 To OsxNumRaces(cS, cH)
            For tL = 1 To NumLines(cS, cH)
                If OssRRE(cS, cH, tR, tL, False) <> "" Then
                    Return False
                End If
            Next tL
        Next tR

        Return True

    End Function


    ''' <summary>
    ''' Is true only for a partly filled heat: a mix of blank and filled cells. For example, with 2
    ''' races of 3 lines and 4 cells filled the result is True, with all 6 filled it is False, and
    ''' with none filled it is also False.
    ''' </summary>
    Public Shared Function HeatHasSomePoints(cS As Integer, cH As Integer) As Boolean

        Dim someBlanks As Boolean = False
        Dim someDots As Boolean = False

        If TotalsOnly Then
            For columnNum As Integer = 1 To NumLines(cS, cH)
                If OssTRRE(cS, cH, columnNum) = "" Then someBlanks = True Else someDots = True
            Next columnNum
            ' A heat with no lines sets neither flag and so returns False.
            Return someBlanks And someDots
        End If

        ' Both flags are needed, so the whole grid is scanned rather than stopping at the first
        ' blank.
        For rowNum As Integer = 1 To OsxNumRaces(cS, cH)
            For columnNum As Integer = 1 To NumLines(cS, cH)
                If OssRRE(cS, cH, rowNum, columnNum, False) = "" Then
                    someBlanks = True
                End If
                If OssRRE(cS, cH, rowNum, columnNum, False) <> "" Then
                    someDots = True
                End If
            Next columnNum
        Next rowNum

        If someBlanks And someDots Then
            Return True
        Else
            Return False
        End If

    End Function


    Public Shared Function HeatHasAllPoints(cS As Integer, cH As Integer) As Boolean

        ' Stops at the first blank total; a heat with no lines passes as complete.
        If TotalsOnly Then
            For tL = 1 To NumLines(cS, cH)
                If OssTRRE(cS, cH, tL) = "" Then Return False
            Next tL
            Return True
        End If

        ' A heat with zero races has nothing to check and counts as having all points.
        For tR = 1 To OsxNumRaces(cS, cH)
            For tL = 1 To NumLines(cS, cH)
                If OssRRE(cS, cH, tR, tL, False) = "" Then
                    Return False
                End If
            Next tL
        Next tR

        Return True
    End Function

    ''' <summary>
    ''' Checks that each race status agrees with its entries. A Closed race must have every line
    ''' filled (code 1), a NotOpenedYet race must have every line empty (code 2), and an Open race
    ''' may be in any state.
    ''' </summary>
    Public Shared Function RaceStatusVerified() As Boolean

        Dim Error2 As Integer = 0

        ' Scans every session, including semi-finals and finals, unlike AllSessionRacesClosed.
        For tS = 1 To NumSessions + NumSemiFinals + NumFinals
            For tH = 1 To NumHeats(tS)
                For tR = 1 To OsxNumRaces(tS, tH)
                    Select Case OssRS(tS, tH, tR)
                        Case RaceStatus.Open
                        Case RaceStatus.Closed
                            For tL = 1 To NumLines(tS, tH)
                                If OssRRE(tS, tH, tR, tL, False) = "" Then
                                    ' A later mismatch overwrites an earlier code, so the code
                                    ' reported is the one from the last mismatch found.
                                    Error2 = 1
                                End If
                            Next tL
                        Case RaceStatus.NotOpenedYet
                            For tL = 1 To NumLines(tS, tH)
                                If OssRRE(tS, tH, tR, tL, False) <> "" Then
                                    Error2 = 2
                                End If
                            Next tL
                        Case Else
                            ' This message appears even outside auto-test mode, but it does not
                            ' set an error code, so the result can still be True.
                            MsgBox("Internal Error in RaceStatusVerified.")
                    End Select
                Next tR
            Next tH
        Next tS

        ' The out-of-sync warning is only shown during automated tests; in normal use callers see
        ' just the Boolean.
        If tpAutoTest Then
            If Error2 > 0 Then
                MsgBox("Race Status (comp.OssRS) is out of sync. " & "(Error Code = " & Error2 & " ).", MsgBoxStyle.Critical, "RaceStatus is corrupt")
            End If
        End If

        If Error2 = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns "N/A" for any heat that is not Active. For an Active heat it returns "OpenStarted"
    ''' once any race line has an entry, and "OpenNotStarted" otherwise.
    ''' </summary>
    Public Shared Function HeatOpenStatus(cS As Integer, cH As Integer) As String

        If OssHS(cS, cH) <> HeatStatus.Active Then
            Return "N/A"
        End If

        For tR = 1 To OsxNumRaces(cS, cH)
            For tL = 1 To NumLines(cS, cH)
                If OssRRE(cS, cH, tR, tL, False) <> "" Then
                    Return "OpenStarted"
                End If
            Next tL
        Next tR

        Return "OpenNotStarted"

    End Function

    ' --------------------- FINALS

    Public Shared Function FinalStarted() As Boolean()

        If NumFinals = 0 Then
            ' With no finals, returns an all-False array sized by the heat count of the last
            ' ordinary session.
            Return New Boolean(NumHeats(NumSessions)) {}
        End If

        ' Uses the first final session, right after the ordinary and semi-final sessions.
        Dim tS As Integer = NumSessions + NumSemiFinals + 1
        ' The array runs from 0 to the heat count, but index 0 is never set, so callers index by
        ' heat number from 1.
        Dim finalStart(NumHeats(tS)) As Boolean

        For tH = 1 To NumHeats(tS)
            For tR = 1 To OsxNumRaces(tS, tH)
                For tL = 1 To NumLines(tS, tH)
                    If OssRRE(tS, tH, tR, tL, False) <> "" Then
                        ' A heat counts as started as soon as any of its race lines holds an
                        ' entry.
                        finalStart(tH) = True
                    End If
                Next tL
            Next tR
        Next tH

        Return finalStart

    End Function

    Public Shared Function FinalsStarted() As Boolean

        ' 7 sept 2016. Bugfix: Process stopped because heat A_Final has no points.

        Dim finalSession As Integer

        If NumFinals = 0 Then
            ' Without finals, the answer comes from the OSS form: a return value of 0 from
            ' vOpenSession is treated as started.
            If CType(Frm(1, 6), frm_OSS).vOpenSession() = 0 Then
                Return True
            Else
                Return False
            End If
        Else
            finalSession = NumSessions + NumSemiFinals + 1
        End If

        ' Returns early for a final session with no heats, so the loop below has nothing to read.
        If NumHeats(finalSession) = 0 Then
            Return False
        End If

        Dim isStarted As Boolean = False
        Dim UpperOrLower As Boolean() = FinalStarted()

        For tH = 1 To NumHeats(finalSession)
            ' The B-final heat is ignored when LowerFinals is set. For example, if B_FinalNum = 2
            ' and only heat 2 has points, the result is False.
            If UpperOrLower(tH) And Not (LowerFinals And tH = B_FinalNum) Then
                isStarted = True
                Exit For
            End If
        Next tH

        Return isStarted

    End Function

    Public Shared Function FinalFinished() As Boolean()

        If NumFinals = 0 Then
            Return New Boolean(NumHeats(NumSessions)) {}
        End If

        ' Run for its consistency warning only; the returned value is discarded.
        RaceStatusVerified()

        ' Uses the last session, which is the same as the first final session when NumFinals is 1.
        Dim L As Integer = NumSessions + NumSemiFinals + NumFinals
        Dim finalEnd(NumHeats(L)) As Boolean

        For tH = 1 To NumHeats(L)
            ' Each heat starts as finished, so a heat with no races or lines stays True.
            finalEnd(tH) = True
        Next tH

        For tH = 1 To NumHeats(L)
            For tR = 1 To OsxNumRaces(L, tH)
                For tL = 1 To NumLines(L, tH)
                    If OssRRE(L, tH, tR, tL, False) = "" Then
                        finalEnd(tH) = False
                    End If
                Next tL
            Next tR
        Next tH

        ' Assigns the result through the function name, which in Visual Basic has the same effect
        ' as a Return.
        FinalFinished = finalEnd

    End Function

    ''' <summary>
    ''' Switches on every per-field panel flag so automated tests fill and show all fields.
    ''' </summary>
    Public Shared Sub AutoTest()

        _useUnitPanelColor = True
        _useUnitPanelClub = True
        _useUnitPanelPhone = True
        _useUnitPanelEmail = True
        _useRiderPanelClub = True
        _useRiderPanelLicence = True
        _useRiderPanelAge = True
        _useRiderPanelPhone = True
        _useRiderPanelEmail = True
        _useRiderPanelHeight = True
        _useRiderPanelWeight = True
        _useF3PonyPanelLicence = True
        _useF3PonyPanelAge = True
        _useF3PonyPanelHeight = True
        _useF3PonyPanelGender = True
        _useF3PonyPanelOwner = True
        _useTrainerPanelClub = True
        _useTrainerPanelLicence = True
        _useTrainerPanelAge = True
        _useTrainerPanelPhone = True
        _useTrainerPanelEmail = True
        _useF3ParentPanelPhone = True
        _useF3ParentPanelEmail = True
        _useGroomPanelPhone = True
        _useGroomPanelEmail = True
        _useArenaPartyPanelClub = True
        _useAssRefPanelClub = True
        _useAssRefPanelGrade = True
        _useAssRefPanelAge = True

    End Sub

    Public Shared Sub ResetF3Layout(ByVal newLayout As LayoutForm3)

        ' Returns at once for None, leaving both the flags and _layout3 as they were.
        If newLayout = LayoutForm3.None Then
            Exit Sub
        End If

        ' -------------------- UNIT SECTION

        ' The left panel in F3.

        _useUnitPanelColor = False
        ' All flags are cleared first, so each layout only turns on what it needs, and Minimum
        ' leaves everything off.
        _useUnitPanelClub = False
        _useUnitPanelPhone = False
        _useUnitPanelEmail = False

        ' -------------------- RIDER SECTION

        ' Second panel in F3.

        _useRiderPanelClub = False
        _useRiderPanelLicence = False
        _useRiderPanelAge = False
        _useRiderPanelPhone = False
        _useRiderPanelEmail = False
        _useRiderPanelHeight = False
        _useRiderPanelWeight = False

        ' -------------------- F3 PONY PANEL 

        _useF3PonyPanelLicence = False
        _useF3PonyPanelAge = False
        _useF3PonyPanelHeight = False
        _useF3PonyPanelGender = False
        _useF3PonyPanelOwner = False

        ' -------------------- TRAINER 

        _useF3TrainerPanel = False
        _useTrainerPanelClub = False
        _useTrainerPanelLicence = False
        _useTrainerPanelAge = False
        _useTrainerPanelPhone = False
        _useTrainerPanelEmail = False

        ' -------------------- OWNER SECTION

        _useF3ParentPanel = False
        _useF3ParentPanelPhone = False
        _useF3ParentPanelEmail = False

        ' -------------------- GROOM SECTION

        _useGroom = False
        _useGroomPanelPhone = False
        _useGroomPanelEmail = False

        ' -------------------- ARENAPARTY

        _useArenaParty = False
        _useArenaPartyPanelClub = False

        ' -------------------- ASSREF SECTION

        _useAssRef = False
        _useAssRefPanelClub = False
        _useAssRefPanelGrade = False
        _useAssRefPanelAge = False

        ' -------------------- ADD INFO

        _useAddInfo = False

        ' -------------------- NATIONAL FLAGS

        _useNationalFlags = False

        ' The new layout is stored before the Select, so even an unrecognised value is kept, with
        ' all flags cleared.
        _layout3 = newLayout

        Select Case _layout3

            Case LayoutForm3.Minimum

            Case LayoutForm3.Default

                ' Default depends on the competition type. "Ind" shows unit colour, phone and
                ' email plus rider age, while "Pair" and "Team" show unit colour plus rider age,
                ' phone and email.
                If _type = "Ind" Then

                    _useUnitPanelColor = True
                    _useRiderPanelAge = True
                    _useUnitPanelPhone = True
                    _useUnitPanelEmail = True

                ElseIf _type = "Pair" Or _type = "Team" Then

                    _useUnitPanelColor = True
                    _useRiderPanelAge = True
                    _useRiderPanelPhone = True
                    _useRiderPanelEmail = True

                End If

                ' Only teams get the trainer panel in the Default layout.
                If _type = "Team" Then

                    _useF3TrainerPanel = True
                    _useTrainerPanelAge = True
                    _useTrainerPanelPhone = True
                    _useTrainerPanelEmail = True

                End If

                ' The parent panel and additional info are shown for every type, including a type
                ' that matches none of the checks above.
                _useF3ParentPanel = True
                _useF3ParentPanelPhone = True
                _useF3ParentPanelEmail = True

                _useGroom = False
                _useArenaParty = False
                _useAssRef = False

                _useAddInfo = True

            Case LayoutForm3.All

                ' All and Norwegian turn on the same set of flags; neither switches national flags
                ' back on, so they stay off after any reset.
                _useUnitPanelColor = True
                _useUnitPanelClub = True
                _useUnitPanelPhone = True
                _useUnitPanelEmail = True

                _useRiderPanelClub = True
                _useRiderPanelLicence = True
                _useRiderPanelAge = True
                _useRiderPanelPhone = True
                _useRiderPanelEmail = True
                _useRiderPanelHeight = True
                _useRiderPanelWeight = True

                _useF3PonyPanelLicence = True
                _useF3PonyPanelAge = True
                _useF3PonyPanelHeight = True
                _useF3PonyPanelGender = True
                _useF3PonyPanelOwner = True

                _useF3TrainerPanel = True
                _useTrainerPanelClub = True
                _useTrainerPanelLicence = True
                _useTrainerPanelAge = True
                _useTrainerPanelPhone = True
                _useTrainerPanelEmail = True

                _useF3ParentPanel = True
                _useF3ParentPanelPhone = True
                _useF3ParentPanelEmail = True

                _useGroom = True
                _useGroomPanelPhone = True
                _useGroomPanelEmail = True

                _useArenaParty = True
                _useArenaPartyPanelClub = True

                _useAssRef = True
                _useAssRefPanelClub = True
                _useAssRefPanelGrade = True
                _useAssRefPanelAge = True

                _useAddInfo = True

            Case LayoutForm3.Norwegian

                _useUnitPanelColor = True
                _useUnitPanelClub = True
                _useUnitPanelPhone = True
                _useUnitPanelEmail = True

                _useRiderPanelClub = True
                _useRiderPanelLicence = True
                _useRiderPanelAge = True
                _useRiderPanelPhone = True
                _useRiderPanelEmail = True
                _useRiderPanelHeight = True
                _useRiderPanelWeight = True

                _useF3PonyPanelLicence = True
                _useF3PonyPanelAge = True
                _useF3PonyPanelHeight = True
                _useF3PonyPanelGender = True
                _useF3PonyPanelOwner = True

                _useF3TrainerPanel = True
                _useTrainerPanelClub = True
                _useTrainerPanelLicence = True
                _useTrainerPanelAge = True
                _useTrainerPanelPhone = True
                _useTrainerPanelEmail = True

                _useF3ParentPanel = True
                _useF3ParentPanelPhone = True
                _useF3ParentPanelEmail = True

                _useGroom = True
                _useGroomPanelPhone = True
                _useGroomPanelEmail = True

                _useArenaParty = True
                _useArenaPartyPanelClub = True

                _useAssRef = True
                _useAssRefPanelClub = True
                _useAssRefPanelGrade = True
                _useAssRefPanelAge = True

                _useAddInfo = True

            Case Else

                ' The message only appears during automated tests; otherwise an unknown layout
                ' silently leaves every panel hidden.
                If tpAutoTest Then MsgBox("Internal Error in ResetF3Layout!")

        End Select

    End Sub


#Region "PRINT"

    ''' <summary>
    ''' Returns True only when form 2 is saved and every race from heat 1 to LastFinal() has a name.
    ''' </summary>
    Public Shared Function xRaceOnlyPrintEmptySS() As Boolean

        ' 13 feb 2015. Determines whether to print or post SS

        ' OK 16 jan 2017

        If FormIsSaved(2) = False Then Return False

        ' Uses single-index NumRaces and RaceName per heat, not the session-and-heat arrays used
        ' above.
        For tH = 1 To LastFinal()
            For tR = 1 To NumRaces(tH)
                If String.IsNullOrEmpty(RaceName(tH, tR)) Then
                    Return False
                End If
            Next tR
        Next tH

        Return True

    End Function

    ''' <summary>
    ''' Returns True when form 4 is saved and at least one draw line is still blank. This is the
    ''' opposite of the race check, which needs every name filled.
    ''' </summary>
    Public Shared Function xDrawOnlyPrintEmptySS() As Boolean

        ' 12 feb 2015

        ' 10 März 2016. Fixed bug in tLast.

        ' OK 16 jan 2017

        If FormIsSaved(4) = False Then Return False

        Dim tLast As Integer = LastSession()

        ' In Seeding mode only the first session's draw is checked.
        Select Case DrawMode
            Case "Seeding"
                tLast = 1
        End Select

        For tS = 1 To tLast
            For tH = 1 To NumHeats(tS)
                For tL = 1 To NumLines(tS, tH)
                    If DrawName(tS, tH, tL) = "" Then
                        ' Stops at the first blank line. For example, with 2 heats of 4 lines and
                        ' one blank, the result is True; with all 8 filled it is False.
                        Return True
                    End If
                Next tL
            Next tH
        Next tS

        Return False
    End Function

#End Region

End Class
