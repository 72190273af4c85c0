' Builds a plain-text detailed-results document from the competition in Comp, uploads it on a
' background worker, and, in test mode, writes a keyed JSON-style file. CreateDetailedResults
' walks every session and heat and writes one value per CrLf line. Part 1 holds the counts a
' reader needs, Part 2 holds each heat's headers and values, and heats up to the one passed in are
' sorted by position. The DoWork handler turns that text into bytes and sends it by one of two M4
' routines, chosen by CountryCompHasBeenValidated, which it sets after a successful upload.
' RunWorkerCompleted shows any failure text left in e.Result, and CreateJSON uses NumExtraColumns
' and NamesExtraColumns for each heat's extra columns.
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports ElteLix.Initialisation
Imports GemBox.Spreadsheet
Imports Microsoft.VisualBasic.ControlChars


Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Output is a flat list of values with no field names, so a reader can only split it using the
    ''' counts written earlier. For that reason every section walks the sessions in the same order:
    ''' ordinary sessions and semi-finals with heats ascending, then finals with heats descending.
    ''' thisS and thisH name the reference heat: heats up to and including it get their lines sorted
    ''' by position, and later heats are left in Comp's order.
    ''' </summary>
    Private Function CreateDetailedResults(thisS As Integer, thisH As Integer) As String
        Dim thisStr As String
        Dim LastSession As Integer
        Dim LastSemiFinal As Integer
        Dim LastFinal As Integer
        Dim FirstSemiFinal As Integer
        Dim FirstFinal As Integer
        Dim LastHeat As Integer
        Dim session As Integer
        Dim heat As Integer
        Dim line As Integer
        Dim NoOfLines As Integer
        Dim race As Integer
        Dim numRaces As Integer
        Dim UnitName() As String
        Dim UnitRRE(,) As String
        Dim UnitPP() As String
        Dim UnitTot() As String
        Dim UnitCF() As String
        Dim UnitGT() As String
        Dim UnitPos() As String
        Dim switch As Boolean
        Dim helpStr1 As String
        Dim helpStr2 As String
        Dim HeatReverse As Integer
        Dim NumCols(,) As Integer
        Dim NoS As Integer
        Dim MaxHeat As Integer

        ' LastHeat is the heat count of session thisS. For finals, thisH is turned round so it can
        ' be compared with HeatReverse in the finals loop. For example, with 4 heats, thisH 1
        ' becomes 4 and thisH 2 becomes 3.
        LastHeat = Comp.NumHeats(thisS)
        If (Comp.isSession(thisS) Or Comp.isSemiFinal(thisS)) Then
            thisH = thisH
        Else
            thisH = LastHeat - thisH + 1
        End If
        ' NoS is the total number of sessions of every kind, and MaxHeat is the largest heat count
        ' among them. Together they size NumCols. Row and column 0 are never used.
        NoS = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
        MaxHeat = 0
        For session = 1 To NoS
            If MaxHeat < Comp.NumHeats(session) Then MaxHeat = Comp.NumHeats(session)
        Next
        ReDim NumCols(NoS, MaxHeat)
        ' NumCols counts the non-race columns of each heat. It starts at 2 for the Totals and Pos.
        ' columns that Part 2 always writes, then adds one each for penalty points, carried
        ' forward and grand totals. For example, PP and GT on with CF off gives 4.
        For session = 1 To NoS
            For heat = 1 To Comp.NumHeats(session)
                NumCols(session, heat) = 2
                If Comp.OssUsePP(session, heat) Then
                    NumCols(session, heat) = NumCols(session, heat) + 1
                End If
                If Comp.hasCF(session) Then
                    NumCols(session, heat) = NumCols(session, heat) + 1
                End If
                If Comp.hasGT(session) Then
                    NumCols(session, heat) = NumCols(session, heat) + 1
                End If
            Next heat
        Next session

        ' The document starts with the version string and the Part 1 marker. Each following value
        ' takes a line of its own.
        thisStr = thisStr & M12.sp_thisGP_VersionReleaseFix & CrLf
        thisStr = thisStr & "Part 1 **********" & CrLf

        ' thisS and thisH are joined with no separator, so session 2 heat 3 is written as "23".
        ' For finals, thisH here is already the turned-round number.
        thisStr = thisStr & thisS & thisH & CrLf

        ' These are the three session counts, then the heat count of every session in plain index
        ' order 1 to NoS.
        thisStr = thisStr & Comp.NumSessions & CrLf
        thisStr = thisStr & Comp.NumSemiFinals & CrLf
        thisStr = thisStr & Comp.NumFinals & CrLf
        For session = 1 To NoS
            thisStr = thisStr & Comp.NumHeats(session) & CrLf
        Next session

        ' These are the race counts per heat: sessions, then semi-finals, then finals with their
        ' heats in descending order. This matches the order of the heat blocks in Part 2.
        LastSession = Comp.LastSession
        For session = 1 To LastSession
            For heat = 1 To Comp.NumHeats(session)
                thisStr = thisStr & Comp.OsxNumRaces(session, heat) & CrLf
            Next heat
        Next session
        FirstSemiFinal = Comp.FirstSemiFinal
        LastSemiFinal = Comp.LastSemiFinal
        For session = FirstSemiFinal To LastSemiFinal
            For heat = 1 To Comp.NumHeats(session)
                thisStr = thisStr & Comp.OsxNumRaces(session, heat) & CrLf
            Next heat
        Next session
        FirstFinal = Comp.FirstFinal
        LastFinal = Comp.LastFinal
        For session = FirstFinal To LastFinal
            For heat = Comp.NumHeats(session) To 1 Step -1
                thisStr = thisStr & Comp.OsxNumRaces(session, heat) & CrLf
            Next heat
        Next session
        ' The column counts and then the line counts use the same walk as the race counts, so the
        ' nth value in each list belongs to the same heat.
        For session = 1 To Comp.NumSessions + Comp.NumSemiFinals
            For heat = 1 To Comp.NumHeats(session)
                thisStr = thisStr & NumCols(session, heat) & CrLf
            Next heat
        Next session
        For session = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For heat = Comp.NumHeats(session) To 1 Step -1
                thisStr = thisStr & NumCols(session, heat) & CrLf
            Next heat
        Next session
        For session = 1 To Comp.NumSessions + Comp.NumSemiFinals
            For heat = 1 To Comp.NumHeats(session)
                thisStr = thisStr & Comp.NumLines(session, heat) & CrLf
            Next heat
        Next session
        For session = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For heat = Comp.NumHeats(session) To 1 Step -1
                thisStr = thisStr & Comp.NumLines(session, heat) & CrLf
            Next heat
        Next session

        ' Part 2 holds one block per heat, in the same order as the counts above.
        thisStr = thisStr & "Part 2 **********" & CrLf


        For session = 1 To Comp.NumSessions + Comp.NumSemiFinals
            For heat = 1 To Comp.NumHeats(session)
                ' Each block has the session text, the heat text, the race names, and the extra
                ' column headers. Then come the values column by column: every name, then each
                ' race's values for every line, then PP, totals, CF, GT and positions. The number
                ' of header lines equals races plus NumCols for that heat.
                thisStr = thisStr & Comp.SessionDesc(session, False, False) & CrLf
                thisStr = thisStr & Comp.HeatDesc(session, heat, Comp.NumHeats(session), True, False, True, False) & CrLf
                numRaces = Comp.OsxNumRaces(session, heat)
                For race = 1 To numRaces
                    thisStr = thisStr & Comp.OsxRaces(session, heat, race) & CrLf
                Next race
                If Comp.OssUsePP(session, heat) Then
                    thisStr = thisStr & "Penalty Points" & CrLf
                End If
                thisStr = thisStr & "Totals" & CrLf
                If Comp.hasCF(session) Then thisStr = thisStr & "Carried Forward" & CrLf
                If Comp.hasGT(session) Then thisStr = thisStr & "Grand Totals" & CrLf
                thisStr = thisStr & "Pos." & CrLf

                ' ReDim clears out the previous heat's data and sizes each array so that indices 1
                ' to NumLines can be used. Index 0 stays empty.
                ReDim UnitName(Comp.NumLines(session, heat))
                ReDim UnitRRE(Comp.OsxNumRaces(session, heat), Comp.NumLines(session, heat))
                ReDim UnitPP(Comp.NumLines(session, heat))
                ReDim UnitTot(Comp.NumLines(session, heat))
                ReDim UnitCF(Comp.NumLines(session, heat))
                ReDim UnitGT(Comp.NumLines(session, heat))
                ReDim UnitPos(Comp.NumLines(session, heat))
                NoOfLines = Comp.NumLines(session, heat)
                For line = 1 To NoOfLines
                    UnitName(line) = Comp.OssUnitName(session, heat, line)
                    For race = 1 To Comp.OsxNumRaces(session, heat)
                        ' UnitRRE is indexed race first, then line. The values are fetched from
                        ' Comp as strings, with False as the last argument.
                        UnitRRE(race, line) = Comp.OssRRE(session, heat, race, line, False)
                    Next race
                    UnitPP(line) = Comp.OssPP(session, heat, line, False)
                    UnitTot(line) = Comp.OssTotal(session, heat, line, False)
                    UnitCF(line) = Comp.OssCF(session, heat, line, False)
                    UnitGT(line) = Comp.OssGT(session, heat, line, False)
                    UnitPos(line) = Comp.OssPos(session, heat, line, False)
                Next line

                ' Sorting happens for every heat of an earlier session and for heats up to thisH
                ' in the reference session. Heats after that are written in the line order Comp
                ' returns.
                If session < thisS Or (session = thisS And heat <= thisH) Then
                    'we have to sort the lines
                    switch = False
                    ' This is a bubble sort by numeric position. switch stays True only when a
                    ' full pass makes no swap, which ends the loop. Positions go through
                    ' M4.GPC_StrToInt, so "10" sorts after "9". Strict > leaves equal positions in
                    ' their order. Every parallel array is swapped in the same step, so each
                    ' line's values stay with its name. With zero or one line, one pass ends the
                    ' loop.
                    Do While switch = False
                        switch = True
                        For line = 1 To Comp.NumLines(session, heat) - 1
                            If M4.GPC_StrToInt(UnitPos(line)) > M4.GPC_StrToInt(UnitPos(line + 1)) Then
                                switch = False
                                helpStr1 = UnitName(line)
                                helpStr2 = UnitName(line + 1)
                                UnitName(line) = helpStr2
                                UnitName(line + 1) = helpStr1
                                For race = 1 To Comp.OsxNumRaces(session, heat)
                                    helpStr1 = UnitRRE(race, line)
                                    helpStr2 = UnitRRE(race, line + 1)
                                    UnitRRE(race, line) = helpStr2
                                    UnitRRE(race, line + 1) = helpStr1
                                Next race
                                helpStr1 = UnitPP(line)
                                helpStr2 = UnitPP(line + 1)
                                UnitPP(line) = helpStr2
                                UnitPP(line + 1) = helpStr1
                                helpStr1 = UnitTot(line)
                                helpStr2 = UnitTot(line + 1)
                                UnitTot(line) = helpStr2
                                UnitTot(line + 1) = helpStr1
                                helpStr1 = UnitCF(line)
                                helpStr2 = UnitCF(line + 1)
                                UnitCF(line) = helpStr2
                                UnitCF(line + 1) = helpStr1
                                helpStr1 = UnitGT(line)
                                helpStr2 = UnitGT(line + 1)
                                UnitGT(line) = helpStr2
                                UnitGT(line + 1) = helpStr1
                                helpStr1 = UnitPos(line)
                                helpStr2 = UnitPos(line + 1)
                                UnitPos(line) = helpStr2
                                UnitPos(line + 1) = helpStr1
                            End If
                        Next line
                    Loop
                End If
                ' The names column comes first, one line each, in the sorted order if sorting took
                ' place.
                For line = 1 To Comp.NumLines(session, heat)
                    thisStr = thisStr & UnitName(line) & CrLf
                Next line
                ' Race values are written race by race, with all lines of race 1 and then all
                ' lines of race 2. This matches the UnitRRE indexing.
                For race = 1 To Comp.OsxNumRaces(session, heat)
                    For line = 1 To Comp.NumLines(session, heat)
                        thisStr = thisStr & UnitRRE(race, line) & CrLf
                    Next line
                Next race
                ' The PP, CF and GT values are written under the same conditions as their headers,
                ' so the header count and the value columns stay in step.
                If Comp.OssUsePP(session, heat) Then
                    For line = 1 To Comp.NumLines(session, heat)
                        thisStr = thisStr & UnitPP(line) & CrLf
                    Next line
                End If
                For line = 1 To Comp.NumLines(session, heat)
                    thisStr = thisStr & UnitTot(line) & CrLf
                Next line
                If Comp.hasCF(session) Then
                    For line = 1 To Comp.NumLines(session, heat)
                        thisStr = thisStr & UnitCF(line) & CrLf
                    Next line
                End If
                If Comp.hasGT(session) Then
                    For line = 1 To Comp.NumLines(session, heat)
                        thisStr = thisStr & UnitGT(line) & CrLf
                    Next line
                End If
                For line = 1 To Comp.NumLines(session, heat)
                    thisStr = thisStr & UnitPos(line) & CrLf
                Next line
            Next heat
        Next session

        ' Finals use the same block layout, but their heats are walked from highest to lowest, as
        ' in Part 1.
        For session = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For heat = Comp.NumHeats(session) To 1 Step -1
                thisStr = thisStr & Comp.SessionDesc(session, False, False) & CrLf
                thisStr = thisStr & Comp.HeatDesc(session, heat, Comp.NumHeats(session), True, False, True, False) & CrLf
                numRaces = Comp.OsxNumRaces(session, heat)
                For race = 1 To numRaces
                    thisStr = thisStr & Comp.OsxRaces(session, heat, race) & CrLf
                Next race
                If Comp.OssUsePP(session, heat) Then
                    thisStr = thisStr & "Penalty Points" & CrLf
                End If
                thisStr = thisStr & "Totals" & CrLf
                If Comp.hasCF(session) Then thisStr = thisStr & "Carried Forward" & CrLf
                If Comp.hasGT(session) Then thisStr = thisStr & "Grand Totals" & CrLf
                thisStr = thisStr & "Pos." & CrLf

                ReDim UnitName(Comp.NumLines(session, heat))
                ReDim UnitRRE(Comp.OsxNumRaces(session, heat), Comp.NumLines(session, heat))
                ReDim UnitPP(Comp.NumLines(session, heat))
                ReDim UnitTot(Comp.NumLines(session, heat))
                ReDim UnitCF(Comp.NumLines(session, heat))
                ReDim UnitGT(Comp.NumLines(session, heat))
                ReDim UnitPos(Comp.NumLines(session, heat))
                For line = 1 To Comp.NumLines(session, heat)
                    UnitName(line) = Comp.OssUnitName(session, heat, line)
                    For race = 1 To Comp.OsxNumRaces(session, heat)
                        UnitRRE(race, line) = Comp.OssRRE(session, heat, race, line, False)
                    Next race
                    UnitPP(line) = Comp.OssPP(session, heat, line, False)
                    UnitTot(line) = Comp.OssTotal(session, heat, line, False)
                    UnitCF(line) = Comp.OssCF(session, heat, line, False)
                    UnitGT(line) = Comp.OssGT(session, heat, line, False)
                    UnitPos(line) = Comp.OssPos(session, heat, line, False)
                Next line

                ' HeatReverse numbers the heats in the order they are walked, so it is comparable
                ' with the turned-round thisH. For example, with 4 heats and thisH passed as 2
                ' (now 3), heats 4, 3 and 2 map to 1, 2 and 3 and are sorted, while heat 1 maps to
                ' 4 and is not. For any session before thisS, every heat is sorted regardless.
                HeatReverse = LastHeat - heat + 1
                If session < thisS Or (session = thisS And HeatReverse <= thisH) Then
                    'we have to sort the lines
                    switch = False
                    Do While switch = False
                        switch = True
                        For line = 1 To Comp.NumLines(session, heat) - 1
                            If M4.GPC_StrToInt(UnitPos(line)) > M4.GPC_StrToInt(UnitPos(line + 1)) Then
                                switch = False
                                helpStr1 = UnitName(line)
                                helpStr2 = UnitName(line + 1)
                                UnitName(line) = helpStr2
                                UnitName(line + 1) = helpStr1
                                For race = 1 To Comp.OsxNumRaces(session, heat)
                                    helpStr1 = UnitRRE(race, line)
                                    helpStr2 = UnitRRE(race, line + 1)
                                    UnitRRE(race, line) = helpStr2
                                    UnitRRE(race, line + 1) = helpStr1
                                Next race
                                helpStr1 = UnitPP(line)
                                helpStr2 = UnitPP(line + 1)
                                UnitPP(line) = helpStr2
                                UnitPP(line + 1) = helpStr1
                                helpStr1 = UnitTot(line)
                                helpStr2 = UnitTot(line + 1)
                                UnitTot(line) = helpStr2
                                UnitTot(line + 1) = helpStr1
                                helpStr1 = UnitCF(line)
                                helpStr2 = UnitCF(line + 1)
                                UnitCF(line) = helpStr2
                                UnitCF(line + 1) = helpStr1
                                helpStr1 = UnitGT(line)
                                helpStr2 = UnitGT(line + 1)
                                UnitGT(line) = helpStr2
                                UnitGT(line + 1) = helpStr1
                                helpStr1 = UnitPos(line)
                                helpStr2 = UnitPos(line + 1)
                                UnitPos(line) = helpStr2
                                UnitPos(line + 1) = helpStr1
                            End If
                        Next line
                    Loop
                End If
                For line = 1 To Comp.NumLines(session, heat)
                    thisStr = thisStr & UnitName(line) & CrLf
                Next line
                For race = 1 To Comp.OsxNumRaces(session, heat)
                    For line = 1 To Comp.NumLines(session, heat)
                        thisStr = thisStr & UnitRRE(race, line) & CrLf
                    Next line
                Next race
                If Comp.OssUsePP(session, heat) Then
                    For line = 1 To Comp.NumLines(session, heat)
                        thisStr = thisStr & UnitPP(line) & CrLf
                    Next line
                End If
                For line = 1 To Comp.NumLines(session, heat)
                    thisStr = thisStr & UnitTot(line) & CrLf
                Next line
                If Comp.hasCF(session) Then
                    For line = 1 To Comp.NumLines(session, heat)
                        thisStr = thisStr & UnitCF(line) & CrLf
                    Next line
                End If
                If Comp.hasGT(session) Then
                    For line = 1 To Comp.NumLines(session, heat)
                        thisStr = thisStr & UnitGT(line) & CrLf
                    Next line
                End If
                For line = 1 To Comp.NumLines(session, heat)
                    thisStr = thisStr & UnitPos(line) & CrLf
                Next line
            Next heat
        Next session

        ' Part 3 is fixed text with no trailing CrLf, so it is the last line of the document.
        thisStr = thisStr & "Part 3 **********" & CrLf
        thisStr = thisStr & "Tie-Break info not uploaded for this version/release"

        ' The whole document is returned as one string, which DoWork converts to bytes.
        CreateDetailedResults = thisStr

    End Function

    ''' <summary>
    ''' This runs on the worker thread, and e.Argument must be a DetailedResultsArgs. Both byte
    ''' payloads are built before the path is chosen. The FtpUpload path sends the web competition
    ''' info together with the results and the PDF name "NoPdfFile". The UpdateDetailedResults path
    ''' sends only the results, and it also fills ErrMsg.
    ''' </summary>
    Private Sub bgw_UpdateDetailedResults_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgw_UpdateDetailedResults.DoWork

        Dim thisArgs As DetailedResultsArgs = e.Argument
        Dim webCompInfoByte() As Byte = M4.String2ByteArray(M4.CreateWebCompInfo(1))
        Dim DetailedResultsByte() As Byte = M4.String2ByteArray(Me.CreateDetailedResults(thisArgs.ThisSession, thisArgs.ThisHeat))
        Dim SaveAs As String = "DetailedResults"

        Dim Failed As Boolean = False
        Dim ErrMsg As String = ""

        Dim PdfFileName As String = "NoPdfFile"
        ' Until one upload has succeeded, the full FtpUpload path is used.
        If Not CountryCompHasBeenValidated Then
            M4.FtpUpload(False, 1, GlobVar.Country, Comp.ID, webCompInfoByte, DetailedResultsByte, PdfFileName, SaveAs, Failed)
        Else
            M4.UpdateDetailedResults(GlobVar.Country, Comp.ID, DetailedResultsByte, SaveAs, Failed, ErrMsg)
        End If

        ' Both paths set Failed when the upload did not go through.
        If Not Failed Then
            ' After any success, later runs send only the detailed results. e.Result stays Nothing
            ' here, so the completed handler shows nothing.
            CountryCompHasBeenValidated = True
        Else
            ' On failure the flag keeps its value, so the next run takes the same path again.
            e.Result = "It is currently not possible to connect to the web. Detaild Results including the last heat was not updated!"
        End If
    End Sub

    ''' <summary>
    ''' This runs once DoWork ends. The box appears only if DoWork threw no exception, was not
    ''' cancelled, and left a result, which in the code above happens only after a failed upload.
    ''' </summary>
    Private Sub bgw_UpdateDetailedResults_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgw_UpdateDetailedResults.RunWorkerCompleted
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso e.Result IsNot Nothing Then
            MsgBox(e.Result, MsgBoxStyle.Information, "Detailed Results update status...")
        End If
    End Sub

    ''' <summary>
    ''' The whole body runs only when M12.tpAutoTest is set; otherwise the call does nothing. The
    ''' output is a single object of string values under short keys: NS, NH, NR, NL, optionally NC,
    ''' then H, R, optionally C, then T, and with points also P and S. Lists are comma-joined inside
    ''' one quoted string. Unlike CreateDetailedResults, every session here, finals included, walks
    ''' its heats in ascending order.
    ''' </summary>
    Private Sub CreateJSON(ByVal IncludePoints As Boolean)

        ' For testing in new Web site
        If M12.tpAutoTest Then

            Dim session As Integer
            Dim heat As Integer
            Dim race As Integer
            Dim line As Integer

            Dim heat_str As String
            Dim race_str As String
            Dim line_str As String

            ' DQ is the double-quote character, used to wrap every key and value.
            Dim DQ As String = Chr(34)
            Dim Sep As String = ","

            Dim JSONstring As String
            Dim thisline As String
            Dim IsLastLine As Boolean
            Dim TitleDesc As String

            Dim NumSess As Integer = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            Dim FileName As String

            ' The file name depends on IncludePoints. The Using block writes to a fixed folder and
            ' closes the file even if an exception occurs.
            If Not IncludePoints Then
                FileName = "scoresheets2.json"
            Else
                FileName = "detailedresults2.json"
            End If


            Using OFile As New StreamWriter("D:\Testing\Temp\JSON2\" & FileName)

                OFile.WriteLine("{")
                ' NS is the total count of sessions, semi-finals and finals.
                OFile.WriteLine(DQ & "NS" & DQ & " : " & DQ & NumSess & DQ & Sep)

                ' para 4 questions about numbers of races, lines, heats and columns

                ' Num Heats
                JSONstring = Comp.NumHeats(1)
                ' Each list is seeded with its first element, and the loop adds a comma before
                ' each later one, so there is no trailing comma. For example, heats 3, 2 and 1
                ' give "3,2,1".
                For session = 2 To NumSess
                    JSONstring = JSONstring & "," & Comp.NumHeats(session)
                Next session
                OFile.WriteLine(DQ & "NH" & DQ & " : " & DQ & JSONstring & DQ & Sep)

                ' Num Races
                JSONstring = Comp.OsxNumRaces(1, 1)
                ' NR is seeded with session 1 heat 1, so the loop skips that pair to avoid writing
                ' it twice. NL and NC are built the same way.
                For session = 1 To NumSess
                    For heat = 1 To Comp.NumHeats(session)
                        If session <> 1 Or heat <> 1 Then
                            JSONstring = JSONstring & "," & Comp.OsxNumRaces(session, heat)
                        End If
                    Next heat
                Next session
                OFile.WriteLine(DQ & "NR" & DQ & " : " & DQ & JSONstring & DQ & Sep)

                ' Num Lines
                JSONstring = Comp.NumLines(1, 1)
                For session = 1 To NumSess
                    For heat = 1 To Comp.NumHeats(session)
                        If session <> 1 Or heat <> 1 Then
                            JSONstring = JSONstring & "," & Comp.NumLines(session, heat)
                        End If
                    Next heat
                Next session
                OFile.WriteLine(DQ & "NL" & DQ & " : " & DQ & JSONstring & DQ & Sep)

                ' Num Columns (only if IncludePoints)
                If IncludePoints Then
                    ' NC is written only with points, and its values come from NumExtraColumns.
                    JSONstring = NumExtraColumns(1, 1)
                    For session = 1 To NumSess
                        For heat = 1 To Comp.NumHeats(session)
                            If session <> 1 Or heat <> 1 Then
                                JSONstring = JSONstring & "," & NumExtraColumns(session, heat)
                            End If
                        Next heat
                    Next session
                    OFile.WriteLine(DQ & "NC" & DQ & " : " & DQ & JSONstring & DQ & Sep)
                End If

                ' The name of each heat
                For session = 1 To NumSess
                    For heat = 1 To Comp.NumHeats(session)
                        ' The heat number is padded to two digits, but the session number is not.
                        ' So session 2 heat 3 gives key "H203", and session 12 heat 3 gives
                        ' "H1203".
                        If heat < 10 Then
                            heat_str = "0" & heat
                        Else
                            heat_str = CStr(heat)
                        End If
                        TitleDesc = Comp.HeatDesc(session, heat, Comp.NumHeats(session), True, True, True, False)
                        OFile.WriteLine(DQ & "H" & session & heat_str & DQ & " : " & DQ & TitleDesc & DQ & Sep)
                    Next heat
                Next session

                ' The Race Names
                For session = 1 To NumSess
                    For heat = 1 To Comp.NumHeats(session)
                        If heat < 10 Then
                            heat_str = "0" & heat
                        Else
                            heat_str = CStr(heat)
                        End If
                        ' R keys add a two-digit race number. For example, session 1 heat 2 race 5
                        ' gives "R10205".
                        For race = 1 To Comp.OsxNumRaces(session, heat)
                            If race < 10 Then
                                race_str = "0" & race
                            Else
                                race_str = CStr(race)
                            End If
                            OFile.WriteLine(DQ & "R" & session & heat_str & race_str & DQ & " : " & DQ & Comp.OsxRaces(session, heat, race) & DQ & Sep)
                        Next race
                    Next heat
                Next session

                If IncludePoints Then
                    ' The name of each Extra Column
                    For session = 1 To NumSess
                        For heat = 1 To Comp.NumHeats(session)
                            If heat < 10 Then
                                heat_str = "0" & heat
                            Else
                                heat_str = CStr(heat)
                            End If
                            ' A C value holds a heat's extra column names in one string, such as
                            ' "PP,Tot,CF".
                            OFile.WriteLine(DQ & "C" & session & heat_str & DQ & " : " & DQ & NamesExtraColumns(session, heat) & DQ & Sep)
                        Next heat
                    Next session
                End If


                ' Now the big one - individual Score Sheets
                For session = 1 To NumSess
                    For heat = 1 To Comp.NumHeats(session)
                        If heat < 10 Then
                            heat_str = "0" & heat
                        Else
                            heat_str = CStr(heat)
                        End If
                        For line = 1 To Comp.NumLines(session, heat)
                            If line < 10 Then
                                line_str = "0" & line
                            Else
                                line_str = CStr(line)
                            End If
                            ' IsLastLine marks the final line of the final heat of the final
                            ' session. Without points, the T entries close the object, so that
                            ' entry gets no separator. With points, P and S entries follow, so
                            ' every T entry keeps its separator.
                            If session = NumSess And heat = Comp.NumHeats(session) And line = Comp.NumLines(session, heat) Then
                                IsLastLine = True
                            Else
                                IsLastLine = False
                            End If
                            thisline = DQ & "T" & session & heat_str & line_str & DQ & " : " & DQ & Comp.OssUnitName(session, heat, line) & DQ
                            If Not IncludePoints Then
                                ' this is only a differnce if IncludePoints is False - there is not Sep on the very last line
                                If Not IsLastLine Then
                                    thisline = thisline & Sep
                                End If
                            Else
                                ' IncludePoints is True - Sep on every line
                                thisline = thisline & Sep
                            End If
                            OFile.WriteLine(thisline)
                        Next line
                    Next heat
                Next session

                ' Points can come at the end so that a client can choose not to read them
                If IncludePoints Then
                    For session = 1 To NumSess
                        For heat = 1 To Comp.NumHeats(session)
                            If heat < 10 Then
                                heat_str = "0" & heat
                            Else
                                heat_str = CStr(heat)
                            End If
                            JSONstring = Comp.OssRRE(session, heat, 1, 1, False)
                            For race = 1 To Comp.OsxNumRaces(session, heat)
                                For line = 1 To Comp.NumLines(session, heat)
                                    If race <> 1 Or line <> 1 Then
                                        JSONstring = JSONstring & "," & Comp.OssRRE(session, heat, race, line, False)
                                    End If
                                Next line
                            Next race
                            OFile.WriteLine(DQ & "P" & session & heat_str & DQ & " : " & DQ & JSONstring & DQ & Sep)
                        Next heat
                    Next session
                End If

                If IncludePoints Then
                    For session = 1 To NumSess
                        For heat = 1 To Comp.NumHeats(session)
                            If heat < 10 Then
                                heat_str = "0" & heat
                            Else
                                heat_str = CStr(heat)
                            End If
                            ' An S value holds PP (when used), totals, CF and GT, each column
                            ' listed line by line. Every value is followed by a comma and the last
                            ' comma is cut off. For example, totals 12 and 15 with no PP, CF or GT
                            ' give "12,15".
                            JSONstring = ""
                            If Comp.OssUsePP(session, heat) Then
                                For line = 1 To Comp.NumLines(session, heat)
                                    JSONstring = JSONstring & Comp.OssPP(session, heat, line, False) & ","
                                Next line
                            End If
                            For line = 1 To Comp.NumLines(session, heat)
                                JSONstring = JSONstring & Comp.OssTotal(session, heat, line, False) & ","
                            Next line
                            If Comp.hasCF(session) Then
                                For line = 1 To Comp.NumLines(session, heat)
                                    JSONstring = JSONstring & Comp.OssCF(session, heat, line, False) & ","
                                Next line
                            End If
                            If Comp.hasGT(session) Then
                                For line = 1 To Comp.NumLines(session, heat)
                                    JSONstring = JSONstring & Comp.OssGT(session, heat, line, False) & ","
                                Next line
                            End If
                            JSONstring = Strings.Left(JSONstring, Len(JSONstring) - 1)
                            JSONstring = DQ & "S" & session & heat_str & DQ & " : " & DQ & JSONstring & DQ
                            ' Only the S entry for the last heat of the last session omits the
                            ' separator, because it is the final entry before the closing brace.
                            If session = NumSess And heat = Comp.NumHeats(session) Then
                                IsLastLine = True
                            Else
                                IsLastLine = False
                            End If
                            If Not IsLastLine Then
                                JSONstring = JSONstring & Sep
                            End If
                            OFile.WriteLine(JSONstring)
                        Next heat
                    Next session
                End If


                OFile.WriteLine("}")

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Returns the number of extra columns as a string: 1 for totals, plus one each for CF, GT and
    ''' PP. For example, PP and CF on gives "3". This matches the count of names from
    ''' NamesExtraColumns. It is one lower than NumCols in CreateDetailedResults, which also counts
    ''' Pos.
    ''' </summary>
    Private Function NumExtraColumns(ByVal cS As Integer, ByVal cH As Integer) As String
        Dim tot As Integer
        tot = 1
        If Comp.hasCF(cS) Then
            tot = tot + 1
        End If
        If Comp.hasGT(cS) Then
            tot = tot + 1
        End If
        If Comp.OssUsePP(cS, cH) Then
            tot = tot + 1
        End If
        Return CStr(tot)
    End Function
    ''' <summary>
    ''' Returns the extra column names joined by commas, in the order PP, Tot, CF, GT. This is the
    ''' same order the S values use. With all three options on, the result is "PP,Tot,CF,GT"; with
    ''' none, it is "Tot".
    ''' </summary>
    Private Function NamesExtraColumns(ByVal cS As Integer, ByVal cH As Integer) As String
        Dim ExtraColumnsheads As String
        ExtraColumnsheads = ""
        If Comp.OssUsePP(cS, cH) Then
            ExtraColumnsheads = "PP,"
        End If
        ExtraColumnsheads = ExtraColumnsheads & "Tot"
        If Comp.hasCF(cS) Then
            ExtraColumnsheads = ExtraColumnsheads & ",CF"
        End If
        If Comp.hasGT(cS) Then
            ExtraColumnsheads = ExtraColumnsheads & ",GT"
        End If
        Return ExtraColumnsheads
    End Function
    Private Function PointsExtraColumns(ByVal cS As Integer, ByVal cH As Integer, ByVal cC As Integer, ByVal cL As Integer) As String

    End Function


    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached at run time. It passes straight on to
    ''' ViewResults.
    ''' </summary>
    Private Sub Handler_btn_ViewResults_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        Call ViewResults()

    End Sub

End Class
