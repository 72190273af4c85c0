' Builds display text for sessions, semi-finals, finals, heats and competition types, and answers
' status questions about sessions, heats and races from the shared state of Comp. The text
' builders test isSession, then isSemiFinal, then isFinal, and only then the double-final helpers.
' If none of these match, they show a message box when tpAutoTest is set and return "Error". The
' status functions walk heats, races and lines through NumHeats, OsxNumRaces and NumLines and read
' heat statuses (OssHS), race statuses (OssRS), entered results (OssRRE, OssTRRE) and the draw.
' ClearDict empties one named backing dictionary at a time.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public NotInheritable Class Comp

#Region " Function(s)/sub(s) Converted To ReadOnly Properties "

    Public Shared Function SessionDesc(ByVal cS As Integer, Optional ByVal mergeDoubleFinals As Boolean = False, Optional ByVal useDeterminer As Boolean = False) As String
        ' A competition whose only session is both first and last gets the single generic session
        ' text. Otherwise sessions 1 to 4 each have their own text.
        If isSession(cS) Then
            If isFirstSession(cS) And isLastSession(cS) Then
                Return txtComT200
            Else
                Select Case cS
                    Case 1
                        Return txtComT201
                    Case 2
                        Return txtComT202
                    Case 3
                        Return txtComT203
                    Case 4
                        Return txtComT204
                End Select
            End If
        ElseIf isSemiFinal(cS) Then
            ' useDeterminer selects a second set of texts for semi-finals and finals, and the
            ' session branch ignores it.
            If useDeterminer Then
                Return txtComT214
            Else
                Return txtComT205
            End If
        ElseIf isFinal(cS) Then
            If hasDoubleFinal() Then
                ' When mergeDoubleFinals is set, both legs of a double final share one text, so
                ' the first/second split below is used only when it is False.
                If mergeDoubleFinals Then
                    If useDeterminer Then
                        Return txtComT211
                    Else
                        Return txtComT209
                    End If
                ElseIf isFirstDblFinal(cS) Then
                    If useDeterminer Then
                        Return txtComT212
                    Else
                        Return txtComT207
                    End If
                ElseIf isSecondDblFinal(cS) Then
                    If useDeterminer Then
                        Return txtComT213
                    Else
                        Return txtComT208
                    End If
                End If
            Else
                If useDeterminer Then
                    Return txtComT210
                Else
                    Return txtComT206
                End If
            End If
        Else
            If tpAutoTest Then MsgBox("Internal Error. Session is not Session, SF or Final!")
            Return "Error"
        End If
    End Function


    ''' <summary>
    ''' Unlike SessionDesc, this appends the heat number h to session and semi-final text. For
    ''' finals, h selects a letter from FinalCharSequence instead of being printed as a number.
    ''' </summary>
    Public Shared Function HeatDesc(ByVal s As Integer, ByVal h As Integer, ByVal totNumHeats As Integer, ByVal foreward As Boolean, Optional ByVal standaloneSession As Boolean = False,
                             Optional ByVal standaloneDblFin As Boolean = False, Optional ByVal useDeterminer As Boolean = False) As String
        'use to get desc for a given heat
        'Works for sessions, SF and Finals
        'Works for lowerFinals
        'Will grow dynamically without any changes if more lin=es in doub;e-final

        'if Session: "Session 1, Heat 2" or "Heat 2" (then you can self call with standAlone=falise and add "Session 1, " front
        'if SF: "SF, Heat 2" (there is only one SF line)
        'if Final: 1st or 2nd or Plate or 5th or Salver-Final (if only one final) 
        '                if 1st or 2nd ans standAlone then add "1st. " or "2nd. " before return
        '                if standalone and useDeterminer then add "the " before return


        Dim result As String


        If isSession(s) Then
            ' With standaloneSession False only the heat part is produced, so a caller can prefix
            ' the session text itself.
            If standaloneSession Then
                result = txtComT200 & " " & s & ", " & txtComT112 & " " & h
            Else
                result = txtComT112 & " " & h
            End If
        ElseIf isSemiFinal(s) Then     'isSemiFinal = s = Sessions + 1
            result = txtComT205 & " " & h
        ElseIf isFinal(s) Then
            ' Mid is 1-based, so h picks the h-th character of the sequence built for totNumHeats
            ' in the direction given by foreward. For example, h = 2 takes the second character
            ' and yields that character, "-" and the final text.
            result = Mid(FinalCharSequence(foreward, totNumHeats), h, 1) & "-" & txtComT206

            If hasDoubleFinal() Then
                If isFirstDblFinal(s) Then
                    ' The "1st. " or "2nd. " prefix is added only when standaloneDblFin is set,
                    ' and the non-first branch is assumed to be the second leg without testing
                    ' isSecondDblFinal.
                    If standaloneDblFin Then
                        result = "1st. " & result
                    End If
                Else  'must be second dbl Final
                    If standaloneDblFin Then
                        result = "2nd. " & result
                    End If
                End If
            End If

            ' "the " goes in front of any ordinal prefix, so the output reads "the 1st. …" rather
            ' than "1st. the …".
            If useDeterminer Then result = "the " & result

        Else
            If tpAutoTest Then MsgBox("Internal Error. Session is not Session, SF or Final!")
            result = "Error"
        End If
        Return result
    End Function


    Public Shared Function DisplayFullRaceCategory(Optional ByVal allLowerCase As Boolean = False) As String

        'Display Type
        'Individual / Domestic

        'Do not use , for (Team for Pony Club)

        Dim s As String = Nothing


        ' RaceType must be one of the four exact codes below. Any other value leaves s as Nothing
        ' and only raises a message box under tpAutoTest.
        Select Case RaceType
            Case "Int"
                s = "Individual"
            Case "Dom"
                s = "Domestic"
            Case "Cust"
                s = "Custom"
            Case "Pony"
                s = "Pony Club"
            Case Else
                If tpAutoTest Then MsgBox("Internal Error in Comp.DisplayFullRaceCategory, Invalid RaceType = " & RaceType)
        End Select

        If allLowerCase = True Then
            Return s.ToLower
        Else
            Return s
        End If

    End Function


    ''' <summary>
    ''' Returns the singular unit name for the competition Type, or an empty string while Frm(1, 1)
    ''' is Nothing, in which case Type is never looked at.
    ''' </summary>
    Public Shared Function DisplayTypeSingel(Optional ByVal allLowerCase As Boolean = False) As String


        'Use: Can Create, "Pair" Combit, Claas Edit, Zip 5

        'Display Type
        'Rider / Pair / Team

        If Frm(1, 1) Is Nothing Then
            Return ""
        Else
            Dim s As String = Nothing

            Select Case Type
                Case "Ind"
                    s = "Rider"
                Case "Pair"
                    s = "Pair"
                Case "Team"
                    s = "Team"
                Case Else
                    If tpAutoTest Then MsgBox("Internal Error in Comp.DisplayTypeSingel, Invalid CompType = " & Type)
            End Select

            If allLowerCase = True Then
                Return s.ToLower
            Else
                Return s
            End If

        End If

    End Function


    ''' <summary>
    ''' Plural counterpart of DisplayTypeSingel with the same Frm(1, 1) guard. Known types return a
    ''' literal directly, so s is reached only in the Case Else branch.
    ''' </summary>
    Public Shared Function DisplayTypePlural(Optional ByVal allLowerCase As Boolean = False) As String

        'Use: Can Create, "Pair" Combit, Claas Edit, Zip 5

        'Display Type
        'Rider / Pair / Team

        If Frm(1, 1) Is Nothing Then
            Return ""
        Else
            Dim s As String = Nothing

            Select Case Type
                Case "Ind"
                    Return If(allLowerCase, "riders", "Riders")
                Case "Pair"
                    Return If(allLowerCase, "pairs", "Pairs")
                Case "Team"
                    Return If(allLowerCase, "teams", "Teams")
                Case Else
                    If tpAutoTest Then MsgBox("Internal Error in Comp.DisplayTypePlural, Invalid CompType = " & Type)
                    If allLowerCase = True Then
                        Return s.ToLower
                    Else
                        Return s
                    End If
            End Select

        End If

    End Function


    ''' <summary>
    ''' Gives the adjective form of Type ("Individual" rather than "Rider"), with the same guard and
    ''' fallback shape as DisplayTypePlural.
    ''' </summary>
    Public Shared Function DisplayTypeAsText(Optional ByVal allLowerCase As Boolean = False) As String

        'Use: Can Create, "Pair" Combit, Claas Edit, Zip 5

        'Display Type
        'Rider / Pair / Team

        If Frm(1, 1) Is Nothing Then
            Return ""
        Else
            Dim s As String = Nothing

            Select Case Type
                Case "Ind"
                    Return If(allLowerCase, "individual", "Individual")
                Case "Pair"
                    Return If(allLowerCase, "pair", "Pair")
                Case "Team"
                    Return If(allLowerCase, "team", "Team")
                Case Else
                    If tpAutoTest Then MsgBox("Internal Error in Comp.DisplayTypeAsText, Invalid CompType = " & Type)
                    If allLowerCase = True Then
                        Return s.ToLower
                    Else
                        Return s
                    End If
            End Select

        End If

    End Function


    ''' <summary>
    ''' myDict must match one of these literal keys exactly. An unknown key clears nothing and is
    ''' reported only when tpAutoTest is on, so a misspelt key fails silently in normal use.
    ''' </summary>
    Public Shared Sub ClearDict(ByVal myDict As String)


        Select Case myDict

            Case "Nationality" : _nationality.Clear()

            Case "UnitName" : _unitName.Clear()

            Case "NumHeats" : _numHeats.Clear()
            Case "NumLines" : _numLines.Clear()
            Case "Draw" : _draw.Clear()
            Case "DrawNumber" : _drawNumber.Clear()

            Case "AssistantRefereesType" : _assistantRefereesType.Clear()
            Case "ArenaPartyType" : _arenaPartyType.Clear()

            Case "OssNumHeats" : _ossNumHeats.Clear()
            Case "OsxNumRaces" : _osxNumRaces.Clear()
            Case "OssNumLines" : _ossNumLines.Clear()
            Case "OssHS" : _ossHS.Clear()
            Case "OssRS" : _ossRS.Clear()
            Case "OsxAdvancedRacesMode" : _osxAdvancedRacesMode.Clear()
            Case "OsxRaces" : _osxRaces.Clear()
            Case "OssDraw" : _ossDraw.Clear()
            Case "OssRRE" : _ossRRE.Clear()
            Case "OssTRRE" : _ossTRRE.Clear()
            Case "OssUsePP" : _ossUsePP.Clear()
            Case "OssPP" : _ossPP.Clear()
            Case "OssTotal" : _ossTotal.Clear()
            Case "OssCF" : _ossCF.Clear()
            Case "OssGT" : _ossGT.Clear()
            Case "OssPos" : _ossPos.Clear()
            Case "OssTPIName" : _ossTPIName.Clear()

            Case "TB1_NumTPIinGroups" : _tb1_NumTPIinGroups.Clear()
            Case "TB1_GroupDescription" : _tb1_GroupDescription.Clear()
            Case "TB1_StartLowestFinal" : _tb1_StartLowestFinal.Clear()
            Case "TB1_Processed" : _tb1_Processed.Clear()
            Case "TB1_Pos" : _tb1_Pos.Clear()
            Case "TB1_UnitID" : _tb1_UnitID.Clear()

            Case "TB2_NumTPIinGroups" : _tb2_NumTPIinGroups.Clear()
            Case "TB2_GroupDescription" : _tb2_GroupDescription.Clear()
            Case "TB2_StartLowestFinal" : _tb2_StartLowestFinal.Clear()
            Case "TB2_Processed" : _tb2_Processed.Clear()
            Case "TB2_Pos" : _tb2_Pos.Clear()
            Case "TB2_UnitID" : _tb2_UnitID.Clear()

            Case "TBeF" : _tbeF.Clear()
            Case "TBeFPos" : _tbeFPos.Clear()
            Case "TBeFGroup" : _tbeFGroup.Clear()


            Case "OSSTPIHatColName" : _ossTPIHatColName.Clear()
            Case "OSSTPIHatColShortCode" : _ossTPIHatColShortCode.Clear()
            Case "OSSTPIHatColor" : _ossTPIHatColor.Clear()
            Case "OSSTPICustomID" : _ossTPICustomID.Clear()

            Case "HeatStartWeekday" : _heatStartWeekday.Clear()
            Case "HeatStartTime" : _heatStartTime.Clear()
            Case "HeatArena" : _heatArena.Clear()

            Case "AP" : _ap.Clear()
            Case "ApNumHeats" : _apNumHeats.Clear()
            Case "ApNumLines" : _apNumLines.Clear()

            Case "AR" : _ar.Clear()
            Case "ArNumHeats" : _arNumHeats.Clear()
            Case "ArNumLines" : _arNumLines.Clear()

            Case Else : If tpAutoTest Then MsgBox("Sub Comp.ClearDict can't Clear " & myDict)

        End Select

    End Sub


    Public Shared Function AllRacesClosed(ByVal cS As Integer, ByVal cH As Integer) As Boolean

        Dim myMax As Integer

        ' Loop bound comes from OsxNumRaces for this session and heat. When it is 0 the loop never
        ' runs and the heat counts as having all races closed.
        myMax = OsxNumRaces(cS, cH)

        For lR = 1 To myMax
            ' Returns on the first race whose OssRS value differs from RaceStatus.Closed. Every
            ' other status, whatever it is, counts as still open.
            If OssRS(cS, cH, lR) <> RaceStatus.Closed Then
                Return False
            End If
        Next

        Return True

    End Function


    Public Shared Function UnitToReCalculate() As Integer

        'Returns 
        '   0  Nothing
        '   1  Session
        '   2  SF
        '   3  Final

        Dim s As String = ""

        ' Without semi-finals, the latest started stage wins. Finals are checked before sessions,
        ' so a started final hides started sessions.
        If NumSemiFinals = 0 Then
            If FinalsStarted() Then
                Return 3
            ElseIf SessionsStarted() Then
                Return 1
            Else
                Return 0
            End If

        ElseIf NumSemiFinals = 1 Then
            ' With one semi-final and no lower finals, the stages are checked from last to first,
            ' so only the most advanced started stage is returned.
            If LowerFinals = False Then
                If FinalsStarted() Then
                    Return 3
                ElseIf SemiFinalsStarted() Then
                    Return 2
                ElseIf SessionsStarted() Then
                    Return 1
                Else
                    Return 0
                End If

            ElseIf LowerFinals = True Then
                ' With lower finals, sessions alone give 1. Semi-finals count only while
                ' FinalStarted()(1) is False, and finals add a "3" digit. For example, started
                ' semi-finals, an unstarted first final and other finals started give s = "23", so
                ' 23 is returned.
                If SessionsStarted() = True And (SemiFinalsStarted() = False And FinalsStarted() = False) Then
                    Return 1
                ElseIf SemiFinalsStarted() = True And FinalStarted()(1) = False Then
                    s = "2"
                End If
                If FinalsStarted() Then s = s & "3"
                If s = "" Then s = "0"
                Return CInt(s)
            End If

        End If


    End Function

    Public Shared Function SessionStatus(ByVal cS As Integer) As String

        'Returns 
        '   "Closed"
        '   "OpenNotStarted"
        '   "OpenStarted"
        '   "NotOpenedYet"

        Dim rtn As String = "NotOpenedYet"  'must be this, dont change
        Dim ch As Integer
        Dim lr As Integer
        Dim ll As Integer

        Dim activeHeat As Boolean = False
        Dim notOpenedYetHeat As Boolean = False
        Dim closedHeat As Boolean = False

        ' Each heat sets at most three flags. One Active heat makes the session "Open", and
        ' unopened heats mixed with closed ones also make it "Open".
        For ch = 1 To NumHeats(cS)

            If OssHS(cS, ch) = HeatStatus.Active Then activeHeat = True
            If OssHS(cS, ch) = 0 Then notOpenedYetHeat = True
            If OssHS(cS, ch) = HeatStatus.Closed Or OssHS(cS, ch) = HeatStatus.ClosedSorted Then closedHeat = True

        Next

        If activeHeat = True Then
            rtn = "Open"
        ElseIf notOpenedYetHeat = True And (activeHeat = True Or closedHeat = True) Then
            rtn = "Open"
        ElseIf closedHeat = True And (activeHeat <> True And notOpenedYetHeat <> True) Then
            rtn = "Closed"
        Else
            rtn = "NotOpenedYet"
        End If

        ' "Open" is never returned as is. It is refined into "OpenStarted" if any result cell is
        ' non-empty, otherwise "OpenNotStarted".
        If rtn = "Open" Then
            rtn = "OpenNotStarted"

            ' With TotalsOnly only the per-line totals (OssTRRE) are checked, otherwise every race
            ' result per line (OssRRE).
            If TotalsOnly = True Then
                For ch = 1 To NumHeats(cS)
                    For ll = 1 To NumLines(cS, ch)
                        If OssTRRE(cS, ch, ll) <> "" Then rtn = "OpenStarted"
                    Next ll
                Next ch
            Else
                For ch = 1 To NumHeats(cS)
                    For lr = 1 To OsxNumRaces(cS, ch)
                        For ll = 1 To NumLines(cS, ch)
                            If OssRRE(cS, ch, lr, ll, False) <> "" Then rtn = "OpenStarted"
                        Next ll
                    Next lr
                Next ch
            End If

        End If

        If rtn = "Closed" And rtn = "OpenNotStarted" And rtn = "OpenStarted" And rtn = "NotOpenedYet" Then MsgBox("Internal Error!")

        Return rtn

    End Function

    ''' <summary>
    ''' Like SessionStatus, this checks the entered totals as well when TotalsOnly is True. A session
    ''' with no heats or races returns False.
    ''' </summary>
    Public Shared Function SessionStarted(ByVal cS As Integer) As Boolean

        Dim ch As Integer
        Dim lr As Integer
        Dim ll As Integer

        For ch = 1 To NumHeats(cS)
            For ll = 1 To NumLines(cS, ch)
                ' Totals are checked only under TotalsOnly, but race results are checked in both
                ' modes, so a race entry also starts a totals-only session.
                If TotalsOnly AndAlso OssTRRE(cS, ch, ll) <> "" Then Return True
            Next
            For lr = 1 To OsxNumRaces(cS, ch)
                For ll = 1 To NumLines(cS, ch)
                    If OssRRE(cS, ch, lr, ll, False) <> "" Then
                        Return True
                    End If
                Next
            Next
        Next

        Return False

    End Function


    ''' <summary>
    ''' Only session 1 is examined, and the function-name variable carries the result. Each Exit For
    ''' leaves one loop level, and the flag checks after the inner loops break out of the outer
    ''' ones.
    ''' </summary>
    Public Shared Function SessionsStarted() As Boolean

        Dim cH As Integer
        Dim cR As Integer
        Dim cL As Integer

        SessionsStarted = False
        For cH = 1 To NumHeats(1)
            For cR = 1 To OsxNumRaces(1, cH)
                For cL = 1 To NumLines(1, cH)
                    If OssRRE(1, cH, cR, cL, False) <> "" Then
                        SessionsStarted = True
                        Exit For
                    End If
                Next cL
                If SessionsStarted = True Then Exit For
            Next cR
            If SessionsStarted = True Then Exit For
        Next cH

    End Function


    Public Shared Function SessionPopulated(ByVal cS As Integer) As Boolean

        Dim ch As Integer
        Dim ll As Integer

        ' Called for a non-session stage, it shows a message box and returns False whether or not
        ' tpAutoTest is set.
        If isSession(cS) = False Then
            MsgBox("This is not a session")
            Return False
        Else
            For ch = 1 To NumHeats(cS)
                For ll = 1 To NumLines(cS, ch)
                    ' The first empty Draw entry for any line means the session is not fully
                    ' populated. A session with no heats or lines returns True.
                    If Draw(cS, ch, ll) = "" Then
                        Return False
                    End If
                Next
            Next
        End If
        Return True

    End Function


    Public Shared Function SessionClosed(ByVal cS As Integer) As Boolean

        Dim ch As Integer
        Dim flg As Boolean

        ' Starts True and is cleared by any heat that is neither Closed nor ClosedSorted. The loop
        ' does not stop early, and zero heats give True.
        flg = True
        For ch = 1 To NumHeats(cS)
            If OssHS(cS, ch) <> HeatStatus.Closed And OssHS(cS, ch) <> HeatStatus.ClosedSorted Then
                flg = False
            End If

        Next
        Return flg


    End Function


    Public Shared Function AllSessionsClosed() As Boolean

        Dim ch As Integer
        Dim cs As Integer

        'If a Singal session then 
        For cs = 1 To NumSessions
            For ch = 1 To NumHeats(cs)
                ' Only NotOpenedYet and Active make a heat count as open here, so every other
                ' status passes as closed. All sessions from 1 to NumSessions are scanned, and the
                ' first open heat returns False.
                If OssHS(cs, ch) = HeatStatus.NotOpenedYet Or OssHS(cs, ch) = HeatStatus.Active Then
                    Return False
                End If
            Next
        Next

        Return True

    End Function

#End Region


End Class
