' Builds newline-separated text payloads that describe a competition's layout and a heat's ranked
' results, and uploads them on BackgroundWorkers so the form stays responsive. For a finished
' heat, AutoUploadCurrentHeat starts bgw_UploadLastRace, whose DoWork builds and sends the
' LastHeat text and then the LiveStream2 text. If that worker is still busy, the heat is parked in
' the pending fields and restarted from RunWorkerCompleted. Both upload workers share
' CountryCompHasBeenValidated: until an upload reports no connection problem they send through
' FtpUpload with the competition info, and afterwards through UploadLastHeat. Separate workers
' push a one-character heat-in-progress flag and start detailed-results uploads.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts False and is set True by either upload worker, on its worker thread, after the first
    ''' upload whose connection flag stays False. From then on both workers skip FtpUpload and send
    ''' through UploadLastHeat. Nothing here sets it back to False.
    ''' </summary>
    Dim CountryCompHasBeenValidated As Boolean

    ''' <summary>
    ''' The latest heat that finished while a last-heat upload was still running. It is sent when
    ''' that upload completes.
    ''' </summary>
    Dim PendingUploadS, PendingUploadH As Integer
    ''' <summary>
    ''' Set when a heat could not start because bgw_UploadLastRace was busy, and cleared in its
    ''' RunWorkerCompleted. Only one heat is held, so a later parked heat overwrites an earlier one.
    ''' </summary>
    Dim HasPendingUpload As Boolean

    ''' <summary>
    ''' Writes the whole competition structure, one value per line, in a fixed order: count lines
    ''' always come before the lists they size. Example: two sessions with 3 and 1 heats give "2",
    ''' then "3" and "1", then four race-count lines, then four line-count lines.
    ''' </summary>
    Private Function CreateWebLiveStream1() As String
        Dim Str As String
        Dim S, H, R, L As Integer

        Str = ""

        Str = Str & sp_thisGP_VersionReleaseFix & vbNewLine
        Str = Str & Comp.Type & vbNewLine
        Str = Str & TotNumSessions & vbNewLine
        For S = 1 To TotNumSessions
            Str = Str & Comp.NumHeats(S) & vbNewLine
        Next S

        For S = 1 To TotNumSessions
            For H = 1 To Comp.NumHeats(S)
                Str = Str & Comp.OsxNumRaces(S, H) & vbNewLine
            Next H
        Next S

        For S = 1 To TotNumSessions
            For H = 1 To Comp.NumHeats(S)
                Str = Str & Comp.NumLines(S, H) & vbNewLine
            Next H
        Next S

        ' CFtoFinals is written once, as Boolean text.
        Str = Str & Comp.CFtoFinals.ToString & vbNewLine

        For S = 1 To TotNumSessions
            For H = 1 To Comp.NumHeats(S)
                ' hasCF is stored per session but written once per heat, so the reader gets one
                ' flag line for every heat, the same as for the counts above.
                Str = Str & Comp.hasCF(S).ToString & vbNewLine
            Next H
        Next S

        For S = 1 To TotNumSessions
            For H = 1 To Comp.NumHeats(S)
                For R = 1 To Comp.OsxNumRaces(S, H)
                    ' Race names run session by session, heat by heat, race by race. Their number
                    ' matches the race counts written earlier.
                    Str = Str & Comp.OsxRaces(S, H, R) & vbNewLine
                Next R
            Next H
        Next S

        ' The entrant block depends on Type. Ind writes 3 lines per line (unit, colour, pony 1).
        ' Pair writes 2 plus 2 riders × 2 = 6 lines. Team writes unit, colour and trainer plus 5
        ' riders × 2 = 13 lines.
        If Comp.Type = "Ind" Then
            For S = 1 To TotNumSessions
                For H = 1 To Comp.NumHeats(S)
                    For L = 1 To Comp.NumLines(S, H)
                        Str = Str & Comp.OssUnitName(S, H, L) & vbNewLine
                        Str = Str & Comp.OssRidingColor(S, H, L) & vbNewLine
                        Str = Str & Comp.OssPonyName(S, H, L, 1) & vbNewLine
                    Next L
                Next H
            Next S

        ElseIf Comp.Type = "Pair" Then

            For S = 1 To TotNumSessions
                For H = 1 To Comp.NumHeats(S)
                    For L = 1 To Comp.NumLines(S, H)
                        Str = Str & Comp.OssUnitName(S, H, L) & vbNewLine
                        Str = Str & Comp.OssRidingColor(S, H, L) & vbNewLine
                        For R = 1 To 2
                            Str = Str & Comp.OssRiderName(S, H, L, R) & vbNewLine
                            Str = Str & Comp.OssPonyName(S, H, L, R) & vbNewLine
                        Next R
                    Next L
                Next H
            Next S

        ElseIf Comp.Type = "Team" Then
            For S = 1 To TotNumSessions
                For H = 1 To Comp.NumHeats(S)
                    For L = 1 To Comp.NumLines(S, H)
                        Str = Str & Comp.OssUnitName(S, H, L) & vbNewLine
                        Str = Str & Comp.OssRidingColor(S, H, L) & vbNewLine
                        Str = Str & Comp.OssTrainerName(S, H, L) & vbNewLine
                        For R = 1 To 5
                            Str = Str & Comp.OssRiderName(S, H, L, R) & vbNewLine
                            Str = Str & Comp.OssPonyName(S, H, L, R) & vbNewLine
                        Next R
                    Next L
                Next H
            Next S
        Else
            ' Any other Type shows this box and still returns the text built so far, without an
            ' entrant block.
            MsgBox("Error")
        End If


        Return Str
    End Function

    ''' <summary>
    ''' Runs on the worker thread. Both payloads are built, but compInfo is only sent when the
    ''' FtpUpload path is taken.
    ''' </summary>
    Private Sub bgw_UploadLiveStream1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_UploadLiveStream1.DoWork
        Dim compInfo() As Byte
        Dim scoreInfo() As Byte
        Dim pdfFile, remoteFilename As String
        Dim Connect_WebSite As Boolean
        Dim ConnectMsg As String

        compInfo = String2ByteArray(CreateWebCompInfo(1))
        scoreInfo = String2ByteArray(CreateWebLiveStream1)
        pdfFile = "NoPdfFile"
        remoteFilename = "LiveStream1"
        Connect_WebSite = False

        ConnectMsg = ""

        ' Until a first upload succeeds, FtpUpload sends the competition info along with the
        ' scores. Afterwards only the scores go through UploadLastHeat.
        If CountryCompHasBeenValidated Then
            UploadLastHeat(GlobVar.Country, Comp.ID, scoreInfo, remoteFilename, Connect_WebSite, ConnectMsg)
        Else
            FtpUpload(False, 1, GlobVar.Country, Comp.ID, compInfo, scoreInfo, pdfFile, remoteFilename, Connect_WebSite)
        End If


        ' A connection flag still False after the call counts as success. It marks the competition
        ' validated for both workers. The result text is filled only in auto-test mode.
        If Not Connect_WebSite Then
            CountryCompHasBeenValidated = True
            If tpAutoTest Then
                e.Result = "LiveStream1.txt was successfully uploded...."
            End If
        Else
            If tpAutoTest Then
                e.Result = "It is currently not possible to connect to the web. LiveStream1.txt was NOT uploded!"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Queues an upload of heat S/H's results. It returns at once for totals-only competitions or
    ''' when auto-upload mode is off.
    ''' </summary>
    Private Sub AutoUploadCurrentHeat(ByVal S As Integer, ByVal H As Integer)
        Dim MyArgs As ArgumentType
        If Comp.TotalsOnly Then Exit Sub
        If Not Comp.OSSAutoUploadMode Then Exit Sub

        ' Unlike AutoUploadDetailedResults, the upload is still started after this warning.
        If GlobVar.Country = "" Then
            MsgBox("Area/Country is not set. Please close this competition and choose 'File - Start-up Parameters' from the main menu. Then update the Country field in the 'SyveVel Info Center' box.")
        End If

        Try
            MyArgs = New ArgumentType
            MyArgs._S = S
            MyArgs._H = H
            ' RunWorkerAsync throws if the worker is still busy. The heat is then kept and sent
            ' once the running upload completes.
            bgw_UploadLastRace.RunWorkerAsync(MyArgs)
        Catch ex As Exception
            ' A busy worker is the expected cause, so the heat is parked rather than reported. Any
            ' other exception is shown to the user.
            If bgw_UploadLastRace.IsBusy Then
                PendingUploadS = S
                PendingUploadH = H
                HasPendingUpload = True
            Else
                MsgBox(ex.Message)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the LastHeat text for heat S/H: per-line values are read into parallel 1-based arrays
    ''' (index 0 unused), sorted by position, and written as a table with headings.
    ''' </summary>
    Private Function CreateWebLastHeat(ByVal S As Integer, ByVal H As Integer) As String
        Dim Str As String
        Dim R, L, PP As Integer
        Dim Race(Comp.NumLines(S, H)) As String
        Dim RaceRes(Comp.OsxNumRaces(S, H), Comp.NumLines(S, H)) As String
        Dim PenaltyPoints(Comp.NumLines(S, H)) As String
        Dim TotalScore(Comp.NumLines(S, H)) As String
        Dim CF(Comp.NumLines(S, H)) As String
        Dim GT(Comp.NumLines(S, H)) As String
        Dim Pos(Comp.NumLines(S, H)) As String
        Dim Finished As Boolean
        Dim Temp1, Temp2, HeatDescription As String
        Dim RaceToDisplayStart As Integer

        For L = 1 To Comp.NumLines(S, H)
            Race(L) = Comp.OssUnitName(S, H, L)
            For R = 1 To Comp.OsxNumRaces(S, H)
                ' RaceRes is indexed (race, line), so one race's results for all lines can be
                ' written together later.
                RaceRes(R, L) = Comp.OssRRE(S, H, R, L, False)
            Next R

            ' Penalty points are read only when the heat uses them. CF and GT are read for every
            ' line here, even when the session has none.
            If Comp.OssUsePP(S, H) Then PenaltyPoints(L) = Comp.OssPP(S, H, L, False)
            TotalScore(L) = Comp.OssTotal(S, H, L, False)
            CF(L) = Comp.OssCF(S, H, L, False)
            GT(L) = Comp.OssGT(S, H, L, False)
            Pos(L) = Comp.OssPos(S, H, L, False)
        Next L

        ' Bubble sort, ascending by the numeric value of Pos. Every parallel array is swapped
        ' together so each row stays with its unit. Example: Pos "3","1","2" becomes "1","3","2",
        ' then "1","2","3"; the next pass makes no swap and ends. Ties are never swapped, so they
        ' keep input order. A Pos that does not convert to a number makes Int throw.
        Finished = False
        While Not Finished
            Finished = True
            ' With zero or one line the inner loop does not run, so the sort ends after one pass.
            For L = 1 To Comp.NumLines(S, H) - 1
                If Int(Pos(L)) > Int(Pos(L + 1)) Then
                    Finished = False
                    Temp1 = Race(L)
                    Temp2 = Race(L + 1)
                    Race(L) = Temp2
                    Race(L + 1) = Temp1

                    For R = 1 To Comp.OsxNumRaces(S, H)
                        Temp1 = RaceRes(R, L)
                        Temp2 = RaceRes(R, L + 1)
                        RaceRes(R, L) = Temp2
                        RaceRes(R, L + 1) = Temp1
                    Next R

                    Temp1 = PenaltyPoints(L)
                    Temp2 = PenaltyPoints(L + 1)
                    PenaltyPoints(L) = Temp2
                    PenaltyPoints(L + 1) = Temp1

                    Temp1 = TotalScore(L)
                    Temp2 = TotalScore(L + 1)
                    TotalScore(L) = Temp2
                    TotalScore(L + 1) = Temp1

                    Temp1 = CF(L)
                    Temp2 = CF(L + 1)
                    CF(L) = Temp2
                    CF(L + 1) = Temp1

                    Temp1 = GT(L)
                    Temp2 = GT(L + 1)
                    GT(L) = Temp2
                    GT(L + 1) = Temp1

                    Temp1 = Pos(L)
                    Temp2 = Pos(L + 1)
                    Pos(L) = Temp2
                    Pos(L + 1) = Temp1
                End If
            Next L
        End While

        ' The heading depends on the stage: session heats, semi-finals, or finals. Finals get a
        ' letter from FinalLetter and, with double finals, a "1" or "2" suffix.
        If Comp.isSession(S) Then
            If Comp.isFirstSession(S) Then
                HeatDescription = "Session 1, Heat " & H
            Else
                HeatDescription = "Session " & S & ", Heat " & H
            End If
        ElseIf Comp.isSemiFinal(S) Then
            HeatDescription = "Semi-final " & H
        Else
            If Not Comp.hasDoubleFinal Then
                HeatDescription = FinalLetter(H) & " Final"
            Else
                If Comp.isFirstDblFinal(S) Then
                    HeatDescription = FinalLetter(H) & " Final 1"
                Else
                    HeatDescription = FinalLetter(H) & " Final 2"
                End If
            End If
        End If

        ' Counts the non-race columns: Totals and Pos always, plus Penalty Points, Carried Forward
        ' and Grand Totals when they apply.
        RaceToDisplayStart = 2
        If Comp.OssUsePP(S, H) Then RaceToDisplayStart = RaceToDisplayStart + 1
        If Comp.hasCF(S) Then RaceToDisplayStart = RaceToDisplayStart + 1
        If Comp.hasGT(S) Then RaceToDisplayStart = RaceToDisplayStart + 1

        Str = ""
        Str = Str & "452" & vbNewLine
        Str = Str & Comp.NumLines(S, H) & vbNewLine
        Str = Str & HeatDescription & vbNewLine
        ' The column count is 1 + races + those columns, where the 1 is the blank heading line
        ' written next for the unit-name column. Example: 4 races with penalty points and CF but
        ' no GT give 1 + 4 + 4 = 9 headings.
        Str = Str & (1 + Comp.OsxNumRaces(S, H) + RaceToDisplayStart) & vbNewLine

        Str = Str & vbNewLine
        For R = 1 To Comp.OsxNumRaces(S, H)
            Str = Str & Comp.OsxRaces(S, H, R) & vbNewLine
        Next R

        If Comp.OssUsePP(S, H) Then Str = Str & "Penalty Points" & vbNewLine
        Str = Str & "Totals" & vbNewLine
        If Comp.hasCF(S) Then Str = Str & "Carried Forward" & vbNewLine
        If Comp.hasGT(S) Then Str = Str & "Grand Totals" & vbNewLine
        Str = Str & "Pos." & vbNewLine

        ' The body is written column by column: every unit name, then each race for every line,
        ' then each optional and total column. Its order must match the headings above.
        For L = 1 To Comp.NumLines(S, H)
            Str = Str & Race(L) & vbNewLine
        Next L
        For R = 1 To Comp.OsxNumRaces(S, H)
            For L = 1 To Comp.NumLines(S, H)
                Str = Str & RaceRes(R, L) & vbNewLine
            Next L
        Next R
        If Comp.OssUsePP(S, H) Then
            For L = 1 To Comp.NumLines(S, H)
                Str = Str & PenaltyPoints(L) & vbNewLine
            Next L
        End If

        For L = 1 To Comp.NumLines(S, H)
            Str = Str & TotalScore(L) & vbNewLine
        Next L

        If Comp.hasCF(S) Then
            For L = 1 To Comp.NumLines(S, H)
                Str = Str & CF(L) & vbNewLine
            Next L
        End If

        If Comp.hasGT(S) Then
            For L = 1 To Comp.NumLines(S, H)
                Str = Str & GT(L) & vbNewLine
            Next L
        End If

        For L = 1 To Comp.NumLines(S, H)
            Str = Str & Pos(L) & vbNewLine
        Next L


        Return Str
    End Function
    ''' <summary>
    ''' Builds the LiveStream2 text for heat cS/cH with the same gather and sort as
    ''' CreateWebLastHeat. CF and GT are read and swapped only when the session has them. Part 1
    ''' holds the heat's size, flags and per-race OssRS values. Part 2 holds the sorted table
    ''' without headings. Part 3 is only its marker line.
    ''' </summary>
    Private Function CreateWebLiveStream2(ByVal cS As Integer, ByVal cH As Integer) As String
        Dim Str As String
        Dim L, R As Integer
        Dim Race(Comp.NumLines(cS, cH)) As String
        Dim RaceRes(Comp.OsxNumRaces(cS, cH), Comp.NumLines(cS, cH)) As String
        Dim PenaltyPoints(Comp.NumLines(cS, cH)) As String
        Dim TotalScore(Comp.NumLines(cS, cH)) As String
        Dim CF(Comp.NumLines(cS, cH)) As String
        Dim GT(Comp.NumLines(cS, cH)) As String
        Dim Pos(Comp.NumLines(cS, cH)) As String
        Dim Finished As Boolean
        Dim Temp1, Temp2 As String

        For L = 1 To Comp.NumLines(cS, cH)
            Race(L) = Comp.OssUnitName(cS, cH, L)
            For R = 1 To Comp.OsxNumRaces(cS, cH)
                RaceRes(R, L) = Comp.OssRRE(cS, cH, R, L, False)
            Next R

            If Comp.OssUsePP(cS, cH) Then PenaltyPoints(L) = Comp.OssPP(cS, cH, L, False)

            TotalScore(L) = Comp.OssTotal(cS, cH, L, False)
            If Comp.hasCF(cS) Then CF(L) = Comp.OssCF(cS, cH, L, False)
            If Comp.hasGT(cS) Then GT(L) = Comp.OssGT(cS, cH, L, False)
            Pos(L) = Comp.OssPos(cS, cH, L, False)
        Next L

        Finished = False
        While Not Finished
            Finished = True
            For L = 1 To Comp.NumLines(cS, cH) - 1
                ' Same ascending numeric sort as in CreateWebLastHeat. The optional swaps are
                ' guarded by the same conditions that filled those arrays.
                If Int(Pos(L)) > Int(Pos(L + 1)) Then
                    Finished = False
                    Temp1 = Race(L)
                    Temp2 = Race(L + 1)
                    Race(L) = Temp2
                    Race(L + 1) = Temp1

                    For R = 1 To Comp.OsxNumRaces(cS, cH)
                        Temp1 = RaceRes(R, L)
                        Temp2 = RaceRes(R, L + 1)
                        RaceRes(R, L) = Temp2
                        RaceRes(R, L + 1) = Temp1
                    Next R

                    If Comp.OssUsePP(cS, cH) Then
                        Temp1 = PenaltyPoints(L)
                        Temp2 = PenaltyPoints(L + 1)
                        PenaltyPoints(L) = Temp2
                        PenaltyPoints(L + 1) = Temp1
                    End If

                    Temp1 = TotalScore(L)
                    Temp2 = TotalScore(L + 1)
                    TotalScore(L) = Temp2
                    TotalScore(L + 1) = Temp1

                    If Comp.hasCF(cS) Then
                        Temp1 = CF(L)
                        Temp2 = CF(L + 1)
                        CF(L) = Temp2
                        CF(L + 1) = Temp1
                    End If

                    If Comp.hasGT(cS) Then
                        Temp1 = GT(L)
                        Temp2 = GT(L + 1)
                        GT(L) = Temp2
                        GT(L + 1) = Temp1
                    End If

                    Temp1 = Pos(L)
                    Temp2 = Pos(L + 1)
                    Pos(L) = Temp2
                    Pos(L + 1) = Temp1
                End If
            Next L
        End While

        Str = ""
        Str = Str & sp_thisGP_VersionReleaseFix & vbNewLine
        Str = Str & "Part 1 **********" & vbNewLine
        Str = Str & cS & vbNewLine
        Str = Str & cH & vbNewLine
        Str = Str & Comp.OsxNumRaces(cS, cH) & vbNewLine
        Str = Str & Comp.NumLines(cS, cH) & vbNewLine
        ' The Boolean flags concatenate as "True"/"False". The reader uses them to know which
        ' optional columns follow in Part 2.
        Str = Str & Comp.OssUsePP(cS, cH) & vbNewLine
        Str = Str & Comp.hasCF(cS) & vbNewLine
        Str = Str & Comp.hasGT(cS) & vbNewLine
        For R = 1 To Comp.OsxNumRaces(cS, cH)
            ' One OssRS value per race, in race order, matching the race names at the start of
            ' Part 2.
            Str = Str & Comp.OssRS(cS, cH, R).ToString & vbNewLine
        Next R

        Str = Str & "Part 2 **********" & vbNewLine
        For R = 1 To Comp.OsxNumRaces(cS, cH)
            Str = Str & Comp.OsxRaces(cS, cH, R) & vbNewLine
        Next R
        For L = 1 To Comp.NumLines(cS, cH)
            Str = Str & Race(L) & vbNewLine
        Next L
        For R = 1 To Comp.OsxNumRaces(cS, cH)
            For L = 1 To Comp.NumLines(cS, cH)
                Str = Str & RaceRes(R, L) & vbNewLine
            Next L
        Next R
        If Comp.OssUsePP(cS, cH) Then
            For L = 1 To Comp.NumLines(cS, cH)
                Str = Str & PenaltyPoints(L) & vbNewLine
            Next L
        End If

        For L = 1 To Comp.NumLines(cS, cH)
            Str = Str & TotalScore(L) & vbNewLine
        Next L

        If Comp.hasCF(cS) Then
            For L = 1 To Comp.NumLines(cS, cH)
                Str = Str & CF(L) & vbNewLine
            Next L
        End If

        If Comp.hasGT(cS) Then
            For L = 1 To Comp.NumLines(cS, cH)
                Str = Str & GT(L) & vbNewLine
            Next L
        End If

        For L = 1 To Comp.NumLines(cS, cH)
            Str = Str & Pos(L) & vbNewLine
        Next L

        Str = Str & "Part 3 **********" & vbNewLine

        Return Str
    End Function
    ''' <summary>
    ''' e.Argument is the ArgumentType built in AutoUploadCurrentHeat. Two files are sent in order:
    ''' LastHeat, and then LiveStream2, which is always sent through UploadLastHeat.
    ''' </summary>
    Private Sub bgw_UploadLastRace_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_UploadLastRace.DoWork
        Dim MyArgs As ArgumentType
        Dim compInfo() As Byte
        Dim scoreInfo() As Byte
        Dim pdfFile, remoteFilename As String
        Dim Connect_WebSite As Boolean
        Dim ConnectMsg As String

        MyArgs = e.Argument

        compInfo = String2ByteArray(CreateWebCompInfo(1))
        scoreInfo = String2ByteArray(CreateWebLastHeat(MyArgs._S, MyArgs._H))
        pdfFile = "NoPdfFile"
        remoteFilename = "LastHeat"
        Connect_WebSite = False

        ConnectMsg = ""

        If CountryCompHasBeenValidated Then
            UploadLastHeat(GlobVar.Country, Comp.ID, scoreInfo, remoteFilename, Connect_WebSite, ConnectMsg)
        Else
            FtpUpload(False, 1, GlobVar.Country, Comp.ID, compInfo, scoreInfo, pdfFile, remoteFilename, Connect_WebSite)
        End If


        ' Success marks the competition validated. Only a failed connection sets e.Result, so
        ' RunWorkerCompleted stays silent after a good upload.
        If Not Connect_WebSite Then
            CountryCompHasBeenValidated = True
        Else
            e.Result = "It is currently not possible to connect to the web. Results for the last race was NOT uploded!"
        End If

        ' The second upload runs whatever the first one's outcome. Its connection flag is not
        ' checked, so e.Result reflects only the LastHeat upload.
        scoreInfo = String2ByteArray(CreateWebLiveStream2(MyArgs._S, MyArgs._H))
        pdfFile = "NoPdfFile"
        remoteFilename = "LiveStream2"
        Connect_WebSite = False
        ConnectMsg = ""

        UploadLastHeat(GlobVar.Country, Comp.ID, scoreInfo, remoteFilename, Connect_WebSite, ConnectMsg)
    End Sub

    ''' <summary>
    ''' Runs when bgw_UploadLastRace finishes. The parked heat is restarted before the status
    ''' message is shown.
    ''' </summary>
    Private Sub bgw_UploadLastRace_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_UploadLastRace.RunWorkerCompleted
        If HasPendingUpload Then
            ' The flag is cleared before the call, so a heat parked again by that call is not
            ' lost.
            HasPendingUpload = False
            AutoUploadCurrentHeat(PendingUploadS, PendingUploadH)
        End If
        ' Shows a message only for a normal finish that left a result, which in DoWork happens
        ' only on a failed connection.
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso e.Result IsNot Nothing Then
            MsgBox(e.Result, MsgBoxStyle.Information, "Last race upload status...")
        End If
    End Sub

    '*****************************************************************************************************
    '*****************************************************************************************************
    '*****************************************************************************************************
    Private Sub AutoUpdateWideScreen(ByVal HeatInProgress As Boolean)
        Dim MyArgs As WSArguments
        ' Does nothing unless AssistLiveStream is set.
        If Not AssistLiveStream Then Exit Sub
        ' A status change arriving while the worker is busy is dropped, not kept for later as
        ' last-heat uploads are.
        If bgw_UpdateWideScreen.IsBusy Then Exit Sub

        MyArgs = New WSArguments
        MyArgs.HeatInProgress = HeatInProgress
        bgw_UpdateWideScreen.RunWorkerAsync(MyArgs)
    End Sub

    ''' <summary>
    ''' Encodes the heat-in-progress flag as "1" or "0".
    ''' </summary>
    Private Function CreateNewStatus(ByVal HeatInProgress As Boolean) As String
        If HeatInProgress Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' Sends the status character as the WideScreen file. Unlike the score uploads, it sets a
    ''' result message for success as well as failure.
    ''' </summary>
    Private Sub bgw_UpdateWideScreen_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_UpdateWideScreen.DoWork
        Dim MyArgs As WSArguments
        Dim statusInfo() As Byte
        Dim remoteFilename As String
        Dim Connect_WebSite As Boolean
        Dim ConnectMsg As String

        MyArgs = e.Argument

        statusInfo = String2ByteArray(CreateNewStatus(MyArgs.HeatInProgress))
        remoteFilename = "WideScreen"
        Connect_WebSite = False
        ConnectMsg = ""

        UpdateWideScreen(GlobVar.Country, Comp.ID, statusInfo, remoteFilename, Connect_WebSite, ConnectMsg)

        If Not Connect_WebSite Then
            e.Result = "WideScreen successfully updated with new status...."
        Else
            e.Result = "It is currently not possible to connect to the web. WideScreen was not updated with the latest status!"
        End If
    End Sub

    Private Sub bgw_UpdateWideScreen_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_UpdateWideScreen.RunWorkerCompleted
        ' Shows a message after every update, including successful ones.
        MsgBox(e.Result, MsgBoxStyle.Information, "Wide Screen update status...")
    End Sub

    '****************************************************************************


    Private Sub btn_TestUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TestUpload.Click
        ' Uploads the session and heat currently shown on the form.
        AutoUploadDetailedResults(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
    End Sub

    ''' <summary>
    ''' Starts bgw_UpdateDetailedResults for the given heat. Without a country set it warns and
    ''' returns without uploading.
    ''' </summary>
    Private Sub AutoUploadDetailedResults(ByVal thisS As Integer, ByVal thisH As Integer)
        Dim MyArgs As DetailedResultsArgs
        If GlobVar.Country = "" Then
            MsgBox("Area/Country is not set. Please close this competition and choose 'File - Start-up Parameters' from the main menu. Then update the Country field in the 'SyveVel Info Center' box.")
            Exit Sub
        End If

        Try
            MyArgs = New DetailedResultsArgs
            MyArgs.ThisSession = thisS
            MyArgs.ThisHeat = thisH
            ' If the worker is still busy, RunWorkerAsync throws and the message is shown. No
            ' pending copy is kept here.
            bgw_UpdateDetailedResults.RunWorkerAsync(MyArgs)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
