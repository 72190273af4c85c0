' Loads a saved competition from a text stream into a CompetitionData record, one value per line,
' in a fixed order that must match the order the file was written. Two flag lines of eight digits
' come first and record which of eight forms were saved and which hold mandatory data. Each form's
' block is read only when its saved flag is set, so a skipped or reordered block shifts every
' later read. Counts read early, such as sessions, races, heats and lines, size the arrays and
' bound the loops of later blocks. Option Strict Off lets each text line be assigned straight to
' numeric, Boolean and other typed fields through implicit conversion.
Option Strict Off
Option Explicit On

Partial Public Module M3
	
	''' <summary>
	''' Reads from the stream's current position and fills CC in place. It also overwrites the
	''' module-level sp_FormIsSaved flags and the first row of sp_FormHasMandentoryData, which the
	''' rest of the read depends on.
	''' </summary>
	Private Sub xReadCompFile451(ByVal FileStream As System.IO.StreamReader, ByRef CC As M13.CompetitionData)
		
		Dim s, x As Integer
		Dim xNumFullSessions, an As Integer
		
		' The first line of the file body is always the read-only setting, whichever forms were
		' saved.
		CC.Read_Only = FileStream.ReadLine
		
		'check which forms were saved
		Dim xIsSaved As String = FileStream.ReadLine
		For s = 1 To 8
			' Mid is 1-based and reads one digit per form, so "11010000" marks forms 1, 2 and 4 as
			' saved. Any non-zero digit counts as saved. A line shorter than eight characters
			' gives Mid an empty string, which CInt cannot convert.
			If CInt(Mid(xIsSaved, s, 1)) = 0 Then
				sp_FormIsSaved(s) = False
			Else
				sp_FormIsSaved(s) = True
			End If
		Next s
		
		'check which forms completed Mandentory data
		xIsSaved = FileStream.ReadLine
		For s = 1 To 8
			If CInt(Mid(xIsSaved, s, 1)) = 0 Then
				' Only row 1 of the two-dimensional mandatory-data table is filled here.
				sp_FormHasMandentoryData(1, s) = False
			Else
				sp_FormHasMandentoryData(1, s) = True
			End If
		Next s
		
		Dim h As Integer
		' xNumFullSessions is set only inside this block. If form 1 was not saved it stays 0, and
		' the per-session loops in forms 2 and 5 that use it read nothing.
		If sp_FormIsSaved(1) = True Then
			CC.CompID = FileStream.ReadLine
			CC.CompName = FileStream.ReadLine
			CC.CompPlace = FileStream.ReadLine
			CC.CompDate = FileStream.ReadLine
			CC.OneDayComp = FileStream.ReadLine
			CC.CompType = FileStream.ReadLine
			CC.NumSessions = FileStream.ReadLine
			CC.NumSemiFinals = FileStream.ReadLine
			CC.NumFinals = FileStream.ReadLine
			CC.UseMultiLguPrints = FileStream.ReadLine
			CC.CompStartDate = FileStream.ReadLine
			CC.CompEndDate = FileStream.ReadLine
			' Total of all session kinds, for example 3 sessions + 1 semi-final + 2 finals = 6.
			xNumFullSessions = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
		End If
		
		' Called whether or not form 1 was saved, so it then works from whatever session counts CC
		' already held. CC.LastFinal is read immediately afterwards.
		CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
		' an holds the last final's index and bounds most form-5 loops, while a few of them use
		' xNumFullSessions. The file layout depends on both counts.
		an = CC.LastFinal
		
		'Form 2
		Dim r, l As Integer
		Dim c, e As Integer
		
		If sp_FormIsSaved(2) = True Then
			CC.SpecifyRacesIndividualy = FileStream.ReadLine
            ' One race count per session, in session order. These counts bound the race-name loop
            ' below.
            For h = 1 To xNumFullSessions
                CC.NumRaces(h) = FileStream.ReadLine
            Next h
			CC.MaxNumRaces = FileStream.ReadLine
			CC.RaceType = FileStream.ReadLine
            For h = 1 To xNumFullSessions
                With CC
                    For r = 1 To .NumRaces(h)
                        .Races(h, r) = FileStream.ReadLine()
                    Next r
                End With
            Next h
			
            ' Only final sessions carry an A-final flag. With 3 sessions, 1 semi-final and 2
            ' finals, h runs over 5 and 6. The flag is stored at race index 0.
            For h = (CC.NumSessions + CC.NumSemiFinals + 1) To xNumFullSessions
                CC.AfinalOnly(h, 0) = FileStream.ReadLine
                ' The flag text is converted to Boolean here. Per-race flags follow in the file
                ' only when it is true.
                If CC.AfinalOnly(h, 0) Then
                    With CC
                        For r = 1 To .NumRaces(h)
                            .AfinalOnly(h, r) = FileStream.ReadLine()
                        Next r
                    End With
                End If
            Next h
			
			CC.NumTBRaces = FileStream.ReadLine
			' Index 0 is left unused. A count of 0 gives a one-element array and reads no lines.
			ReDim CC.TB_Race(CC.NumTBRaces)
            For c = 1 To CC.NumTBRaces
                CC.TB_Race(c) = FileStream.ReadLine
            Next c
			CC.UseSwapRacesInEvenHeats = FileStream.ReadLine
			' When the setting is 0, the file holds no per-session swap lines at all.
			If CC.UseSwapRacesInEvenHeats > 0 Then
                For h = 1 To xNumFullSessions
                    With CC
                        .SwapRacesInThisSession(h) = FileStream.ReadLine()
                    End With
                Next h
			End If
		End If 
		
		If sp_FormIsSaved(3) = True Then
			CC.NumTPI = FileStream.ReadLine
			
			With CC
			' The competition type picks the record layout. A type other than these three reads
			' nothing beyond NumTPI.
			Select Case .CompType
				Case "Ind"
					ReDim .IndColour(.NumTPI)
					ReDim .IndRider(.NumTPI)
					ReDim .IndAge(.NumTPI)
					ReDim .IndPony(.NumTPI)
					ReDim .IndPhone(.NumTPI)
					ReDim .IndEmail(.NumTPI)
					ReDim .IndGuardianName(.NumTPI)
					ReDim .IndGuardianPhone(.NumTPI)
					ReDim .IndGuardianEmail(.NumTPI)
					ReDim .IndAddInfo(.NumTPI)
					' Each individual entry takes ten consecutive lines, in the order below.
					For c = 1 To .NumTPI
						.IndColour(c) = FileStream.ReadLine
						.IndRider(c) = FileStream.ReadLine
						.IndAge(c) = FileStream.ReadLine
						.IndPony(c) = FileStream.ReadLine
						.IndPhone(c) = FileStream.ReadLine
						.IndEmail(c) = FileStream.ReadLine
						.IndGuardianName(c) = FileStream.ReadLine
						.IndGuardianPhone(c) = FileStream.ReadLine
						.IndGuardianEmail(c) = FileStream.ReadLine
						.IndAddInfo(c) = FileStream.ReadLine
					Next c
				Case "Pair"
					ReDim .PairName(.NumTPI)
					ReDim .PairColour(.NumTPI)
					' Pairs have members 1 and 2, with eight member fields interleaved per member.
					' Each pair takes 2 + 2×8 + 1 = 19 lines.
					ReDim .PairRider(.NumTPI, 2)
					ReDim .PairAge(.NumTPI, 2)
					ReDim .PairPony(.NumTPI, 2)
					ReDim .PairPhone(.NumTPI, 2)
					ReDim .PairEmail(.NumTPI, 2)
					ReDim .PairGuardianName(.NumTPI, 2)
					ReDim .PairGuardianPhone(.NumTPI, 2)
					ReDim .PairGuardianEmail(.NumTPI, 2)
					ReDim .PairAddInfo(.NumTPI)
					For c = 1 To .NumTPI
						.PairName(c) = FileStream.ReadLine
						.PairColour(c) = FileStream.ReadLine
						For e = 1 To 2
							.PairRider(c, e) = FileStream.ReadLine
							.PairAge(c, e) = FileStream.ReadLine
							.PairPony(c, e) = FileStream.ReadLine
							.PairPhone(c, e) = FileStream.ReadLine
							.PairEmail(c, e) = FileStream.ReadLine
							.PairGuardianName(c, e) = FileStream.ReadLine
							.PairGuardianPhone(c, e) = FileStream.ReadLine
							.PairGuardianEmail(c, e) = FileStream.ReadLine
						Next e
						.PairAddInfo(c) = FileStream.ReadLine
					Next c
				Case "Team"
					ReDim .TeamName(.NumTPI)
					ReDim .TeamColour(.NumTPI)
					' Teams always have six member slots. Each team takes 2 + 6×8 + 2 = 52 lines.
					ReDim .TeamRider(.NumTPI, 6)
					ReDim .TeamAge(.NumTPI, 6)
					ReDim .TeamPony(.NumTPI, 6)
					ReDim .TeamPhone(.NumTPI, 6)
					ReDim .TeamEmail(.NumTPI, 6)
					ReDim .TeamNumRiders(.NumTPI)
					ReDim .TeamGuardianName(.NumTPI, 6)
					ReDim .TeamGuardianPhone(.NumTPI, 6)
					ReDim .TeamGuardianEmail(.NumTPI, 6)
					ReDim .TeamAddInfo(.NumTPI)
					For c = 1 To .NumTPI
						.TeamName(c) = FileStream.ReadLine
						.TeamColour(c) = FileStream.ReadLine
						' All six slots are read even when a team has fewer riders. The actual
						' rider count comes after the member lines.
						For e = 1 To 6
							.TeamRider(c, e) = FileStream.ReadLine
							.TeamAge(c, e) = FileStream.ReadLine
							.TeamPony(c, e) = FileStream.ReadLine
							.TeamPhone(c, e) = FileStream.ReadLine
							.TeamEmail(c, e) = FileStream.ReadLine
							.TeamGuardianName(c, e) = FileStream.ReadLine
							.TeamGuardianPhone(c, e) = FileStream.ReadLine
							.TeamGuardianEmail(c, e) = FileStream.ReadLine
						Next e
						.TeamNumRiders(c) = FileStream.ReadLine
						.TeamAddInfo(c) = FileStream.ReadLine
					Next c
			End Select 
			End With 
			
		End If 
		
		Dim i As Integer
		Dim W, y As Integer
		If sp_FormIsSaved(4) = True Then
			CC.MaxDefLines = FileStream.ReadLine
			CC.MaxNumLines = FileStream.ReadLine
			CC.DrawMode = FileStream.ReadLine
			CC.DrawQuality = FileStream.ReadLine
			CC.DrawValidationType = FileStream.ReadLine
			' The parts-done value is present only in IMGADraw mode.
			If CC.DrawMode = "IMGADraw" Then
				CC.IMGADrawPartsDone = FileStream.ReadLine
			End If
			
			' Sized up to the last final, although heat counts are read only for the qualifying
			' sessions from spFirstSession to LastSession.
			ReDim CC.NumHeats(CC.LastFinal)
			Dim xMaxHeats As Integer = 0
			For h = spFirstSession To CC.LastSession
				CC.NumHeats(h) = FileStream.ReadLine
				' Keeps the largest heat count. For counts of 4, 6 and 5 this gives 6, which
				' becomes the heat dimension of the arrays below.
				If xMaxHeats < CC.NumHeats(h) Then xMaxHeats = CC.NumHeats(h)
			Next h
			
			' The heat bound is the largest heat count over the qualifying sessions. Line counts
			' must also fit GlobVar.MaxNumLines for the draw arrays.
			ReDim CC.NumLines(CC.LastFinal, xMaxHeats)
			For h = spFirstSession To CC.LastSession
				For l = 1 To CC.NumHeats(h)
					CC.NumLines(h, l) = FileStream.ReadLine
				Next l
			Next h
			
			' The session dimension is bounded by NumSessions, so LastSession must not exceed it
			' for the writes below to stay in range.
			ReDim CC.DrawNumber(CC.NumSessions, xMaxHeats, GlobVar.MaxNumLines)
			ReDim CC.DrawName(CC.NumSessions, xMaxHeats, GlobVar.MaxNumLines)
			For h = spFirstSession To CC.LastSession
				For l = 1 To CC.NumHeats(h)
					For i = 1 To CC.NumLines(h, l)
						' In IMGADraw mode each draw line is a number followed by a name.
						' Otherwise the line holds only the name.
						If CC.DrawMode = "IMGADraw" Then
							CC.DrawNumber(h, l, i) = FileStream.ReadLine
						End If
						CC.DrawName(h, l, i) = FileStream.ReadLine
					Next 
				Next 
			Next h
			
			'ASSISTANT JUDGES
			ReDim CC.AssistantRefereesType(3)
			ReDim CC.ArenaPartyType(3)
			' Three pairs are stored, each an assistant-referee type followed by an arena-party
			' type.
			For c = 1 To 3
				CC.AssistantRefereesType(c) = FileStream.ReadLine
				CC.ArenaPartyType(c) = FileStream.ReadLine
			Next c
		End If 
		
		Dim lf, mq As Integer
		Dim u As Integer
		Dim nt, nu, ns, nk As Integer
		Dim RemString As String
		
		' Each form-5 section begins with a label line that is read into RemString and discarded.
		' Only the Num Lines label is ever checked.
		If sp_FormIsSaved(5) = True Then
			lf = CC.LastFinal
			nt = 0
			nu = 0
			ns = 0
			
			RemString = FileStream.ReadLine
			CC.OssStatus = FileStream.ReadLine
			
			RemString = FileStream.ReadLine
			' Sized by lf and filled up to an. Both were copied from CC.LastFinal and nothing in
			' between changes it, so they cover the same sessions.
			ReDim CC.OssNumHeats(lf)
			For h = 1 To an
				CC.OssNumHeats(h) = FileStream.ReadLine
			Next h
			' nt becomes the largest heat count over all sessions, for example 6 for counts 4, 6
			' and 3. It is the heat dimension of every per-heat array in this block.
			For h = 1 To lf
				If nt < CC.OssNumHeats(h) Then
					nt = CC.OssNumHeats(h)
				End If 
			Next h
			
			RemString = FileStream.ReadLine
			ReDim CC.OsxNumRaces(lf, nt)
            For h = 1 To xNumFullSessions
                For l = 1 To CC.OssNumHeats(h)
                    CC.OsxNumRaces(h, l) = FileStream.ReadLine
                Next l
            Next h
			nu = 0
			' nu becomes the largest race count of any heat and sizes the race dimension of the
			' race-status, race-name and result arrays.
			For h = 1 To lf
				For l = 1 To CC.OssNumHeats(h)
					If nu < CC.OsxNumRaces(h, l) Then
						nu = CC.OsxNumRaces(h, l)
					End If 
				Next 
			Next h
			
			RemString = FileStream.ReadLine
			' Only under automatic testing, a label that does not start with "Num Lines" shows a
			' message to signal misalignment. Reading continues either way.
			If tpAutoTest AndAlso Left(RemString, 9) <> "Num Lines" Then
				MsgBox("Out Of Sync at Num Lines.", MsgBoxStyle.OkOnly)
			End If
			ReDim CC.OssNumLines(lf, nt)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    CC.OssNumLines(h, l) = FileStream.ReadLine
                Next l
            Next h
			' ns becomes the largest line count of any heat. It sizes the per-line arrays and also
			' fixes how many hat colours and custom IDs are read later.
			ns = 0
			For h = 1 To lf
				For l = 1 To CC.OssNumHeats(h)
					If ns < CC.OssNumLines(h, l) Then
						ns = CC.OssNumLines(h, l)
					End If 
				Next l
			Next h
			
			'Heat Status
			RemString = FileStream.ReadLine
			ReDim CC.OssHS(lf, nt)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    ' Each heat status is stored as text in the file and converted by
                    ' M4.String2HS.
                    CC.OssHS(h, l) = M4.String2HS(FileStream.ReadLine)
                Next l
            Next h
			
			'Race status
			RemString = FileStream.ReadLine
			ReDim CC.OssRS(lf, nt, nu)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    For mq = 1 To CC.OsxNumRaces(h, l)
                        ' One race status per race of each heat, ordered by session, then heat,
                        ' then race.
                        CC.OssRS(h, l, mq) = M4.String2RS(FileStream.ReadLine)
                    Next mq
                Next l
            Next h
			
			'Advanced Races Settings (Set to true if heats have different race names)
			RemString = FileStream.ReadLine
			ReDim CC.OsxAdvancedRacesMode(lf)
            For h = 1 To xNumFullSessions
                CC.OsxAdvancedRacesMode(h) = FileStream.ReadLine
            Next h
			
			'Races
			RemString = FileStream.ReadLine
			ReDim CC.OsxRaces(lf, nt, nu)
            For h = 1 To an
                ' When advanced mode is off, only heat 1's race names are stored. They are copied
                ' by race index into every other heat of the session.
                If CC.OsxAdvancedRacesMode(h) = False Then
                    For mq = 1 To CC.OsxNumRaces(h, 1)
                        CC.OsxRaces(h, 1, mq) = FileStream.ReadLine
                    Next mq
                    For l = 2 To CC.OssNumHeats(h)
                        For mq = 1 To CC.OsxNumRaces(h, l)
                            CC.OsxRaces(h, l, mq) = CC.OsxRaces(h, 1, mq)
                        Next mq
                    Next l
                Else
                    For l = 1 To CC.OssNumHeats(h)
                        For mq = 1 To CC.OsxNumRaces(h, l)
                            CC.OsxRaces(h, l, mq) = FileStream.ReadLine
                        Next mq
                    Next l
                End If
            Next h
			
			RemString = FileStream.ReadLine
			'Number of TPIs
			ReDim CC.OssNumTPI(lf)
            For h = 1 To an
                CC.OssNumTPI(h) = FileStream.ReadLine
            Next h
			
			'TPIDraws
			RemString = FileStream.ReadLine
			ReDim CC.OssDraw(lf, nt, ns)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    For i = 1 To CC.OssNumLines(h, l)
                        CC.OssDraw(h, l, i) = FileStream.ReadLine
                    Next i
                Next l
            Next h
			
			RemString = FileStream.ReadLine
			' Two values per line, RRE then RRS, ordered by session, heat, race, then line. A heat
			' with 2 races and 3 lines therefore takes 12 lines.
			ReDim CC.OssRRE(lf, nt, nu, ns)
			ReDim CC.OssRRS(lf, nt, nu, ns)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    For mq = 1 To CC.OsxNumRaces(h, l)
                        For i = 1 To CC.OssNumLines(h, l)
                            CC.OssRRE(h, l, mq, i) = FileStream.ReadLine
                            CC.OssRRS(h, l, mq, i) = FileStream.ReadLine
                        Next i
                    Next mq
                Next l
            Next h
			
			RemString = FileStream.ReadLine
			CC.TotalsOnly = M4.Text2Boolean(FileStream.ReadLine)
			' Allocated in every case but filled only when TotalsOnly is true. Otherwise no totals
			' lines are present.
			ReDim CC.OssTRRE(lf, nt, ns)
			
			If CC.TotalsOnly = True Then
                For h = 1 To an
                    For l = 1 To CC.OssNumHeats(h)
                        For i = 1 To CC.OssNumLines(h, l)
                            CC.OssTRRE(h, l, i) = FileStream.ReadLine
                        Next i
                    Next l
                Next h
			End If
			
			RemString = FileStream.ReadLine
			ReDim CC.OssUsePP(lf, nt)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    ' One PP-usage value per heat, across every heat of every session up to an.
                    CC.OssUsePP(h, l) = FileStream.ReadLine
                Next l
            Next h
			
			RemString = FileStream.ReadLine
			ReDim CC.OssPP(lf, nt, ns)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    For i = 1 To CC.OssNumLines(h, l)
                        CC.OssPP(h, l, i) = FileStream.ReadLine
                    Next i
                Next l
            Next h
			
			RemString = FileStream.ReadLine
			ReDim CC.OssTotal(lf, nt, ns)
			ReDim CC.OssCF(lf, nt, ns)
			ReDim CC.OssGT(lf, nt, ns)
			ReDim CC.OssPos(lf, nt, ns)
            ' Four values per line, always in the order total, CF, GT and position.
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    For i = 1 To CC.OssNumLines(h, l)
                        CC.OssTotal(h, l, i) = FileStream.ReadLine
                        CC.OssCF(h, l, i) = FileStream.ReadLine
                        CC.OssGT(h, l, i) = FileStream.ReadLine
                        CC.OssPos(h, l, i) = FileStream.ReadLine
                    Next i
                Next l
            Next h
			
			'TPI Info
			RemString = FileStream.ReadLine
			CC.TotNumTPIs = FileStream.ReadLine
			ReDim CC.OssTPIName(CC.TotNumTPIs)
			ReDim CC.OssTPIColour(CC.TotNumTPIs)
			
			With CC
			Select Case .CompType
				Case "Team"
					' The member dimension follows the type: 6 for teams, 2 for pairs, 1 for
					' individuals. Each TPI then takes 14, 6 or 4 lines.
					ReDim .OssTPIRiderName(.TotNumTPIs, 6)
					ReDim .OssTPIPonyName(.TotNumTPIs, 6)
				Case "Pair"
					ReDim .OssTPIRiderName(.TotNumTPIs, 2)
					ReDim .OssTPIPonyName(.TotNumTPIs, 2)
				Case "Ind"
					ReDim .OssTPIRiderName(.TotNumTPIs, 1)
					ReDim .OssTPIPonyName(.TotNumTPIs, 1)
			End Select 
			
			For c = 1 To .TotNumTPIs
				.OssTPIName(c) = FileStream.ReadLine
				.OssTPIColour(c) = FileStream.ReadLine
				Select Case .CompType
					Case "Team"
						For e = 1 To 6
							.OssTPIRiderName(c, e) = FileStream.ReadLine
							.OssTPIPonyName(c, e) = FileStream.ReadLine
						Next e
						
					Case "Pair"
						For e = 1 To 2
							.OssTPIRiderName(c, e) = FileStream.ReadLine
							.OssTPIPonyName(c, e) = FileStream.ReadLine
						Next e
						
					Case "Ind"
						.OssTPIRiderName(c, 1) = FileStream.ReadLine
						.OssTPIPonyName(c, 1) = FileStream.ReadLine
						
				End Select
			Next c
				
			End With
			
			'Tie Breakers
			RemString = FileStream.ReadLine
			' nk is reset so that the largest group size of each tie-breaker sizes only its own
			' arrays.
			nk = 0
			'TB1_Exists, TB1_Status, TB2_Exists, TB2_Status
			CC.TB1_Exists = M4.Text2Boolean(FileStream.ReadLine)

			' The rest of tie-breaker 1 is present only when it exists. Four header lines per
			' group come first, then position, name and points for each TPI in each group.
			If CC.TB1_Exists = True Then
				CC.TB1_Status = M4.String2TBS(FileStream.ReadLine)
				CC.TB1_NumGroups = FileStream.ReadLine
				ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
				ReDim CC.TB1_GroupDescription(CC.TB1_NumGroups)
				ReDim CC.TB1_StartLowestFinal(CC.TB1_NumGroups)
				ReDim CC.TB1_Processed(CC.TB1_NumGroups)
				For u = 1 To CC.TB1_NumGroups
					CC.TB1_NumTPIinGroups(u) = FileStream.ReadLine
					CC.TB1_GroupDescription(u) = FileStream.ReadLine
					CC.TB1_StartLowestFinal(u) = FileStream.ReadLine
					CC.TB1_Processed(u) = FileStream.ReadLine
				Next u
				For u = 1 To CC.TB1_NumGroups
					If nk < CC.TB1_NumTPIinGroups(u) Then
						nk = CC.TB1_NumTPIinGroups(u)
					End If 
				Next 
				ReDim CC.TB1_Pos(CC.TB1_NumGroups, nk)
				ReDim CC.TB1_Name(CC.TB1_NumGroups, nk)
				ReDim CC.TB1_Points(CC.TB1_NumGroups, nk)
				For u = 1 To CC.TB1_NumGroups
					For x = 1 To CC.TB1_NumTPIinGroups(u)
						CC.TB1_Pos(u, x) = FileStream.ReadLine
						CC.TB1_Name(u, x) = FileStream.ReadLine
						CC.TB1_Points(u, x) = FileStream.ReadLine
					Next x
				Next u
			End If

			RemString = FileStream.ReadLine
			nk = 0
			CC.TB2_Exists = M4.Text2Boolean(FileStream.ReadLine)
			' Tie-breaker 2 uses exactly the same layout as tie-breaker 1.
			If CC.TB2_Exists = True Then
				CC.TB2_Status = M4.String2TBS(FileStream.ReadLine)
				CC.TB2_NumGroups = FileStream.ReadLine
				ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
				ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
				ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
				ReDim CC.TB2_Processed(CC.TB2_NumGroups)
				For u = 1 To CC.TB2_NumGroups
					CC.TB2_NumTPIinGroups(u) = FileStream.ReadLine
					CC.TB2_GroupDescription(u) = FileStream.ReadLine
					CC.TB2_StartLowestFinal(u) = FileStream.ReadLine
					CC.TB2_Processed(u) = FileStream.ReadLine
				Next u
				For u = 1 To CC.TB2_NumGroups
					If nk < CC.TB2_NumTPIinGroups(u) Then
						nk = CC.TB2_NumTPIinGroups(u)
					End If 
				Next 
				ReDim CC.TB2_Pos(CC.TB2_NumGroups, nk)
				ReDim CC.TB2_Name(CC.TB2_NumGroups, nk)
				ReDim CC.TB2_Points(CC.TB2_NumGroups, nk)
				For u = 1 To CC.TB2_NumGroups
					For x = 1 To CC.TB2_NumTPIinGroups(u)
						CC.TB2_Pos(u, x) = FileStream.ReadLine
						CC.TB2_Name(u, x) = FileStream.ReadLine
						CC.TB2_Points(u, x) = FileStream.ReadLine
					Next x
				Next u
			End If

			RemString = FileStream.ReadLine
			'TB Efficiencies - to save redoing calculations
			ReDim CC.TBeF(nt)
			ReDim CC.TBeFPos(nt, ns)
			ReDim CC.TBeFGroup(nt, ns)
			
			' Stored only for the heats of session an, the last final. Each heat has one
			' efficiency value, then a position and a group for each of its lines.
			For W = 1 To CC.OssNumHeats(an)
				CC.TBeF(W) = FileStream.ReadLine
				For y = 1 To CC.OssNumLines(an, W)
					CC.TBeFPos(W, y) = FileStream.ReadLine
					CC.TBeFGroup(W, y) = FileStream.ReadLine
				Next y
			Next W
			
			'Last Updated
			RemString = FileStream.ReadLine
			CC.SesPreResCreated = FileStream.ReadLine
			CC.OSSTestMode = M4.Text2Boolean(FileStream.ReadLine)
			CC.OSSAutoUploadMode = M4.Text2Boolean(FileStream.ReadLine)
			' The semi-final population method is present only when there is exactly one
			' semi-final.
			If CC.NumSemiFinals = 1 Then
				CC.SFPopMethod = M4.GPC_SFPopMode(FileStream.ReadLine)
			End If 
			CC.OSSTPIIDType = FileStream.ReadLine
			CC.OSSCountBack = M4.Text2Boolean(FileStream.ReadLine)
			CC.CFtoFinals = M4.Text2Boolean(FileStream.ReadLine)
			CC.PosMode = M4.Text2Boolean(FileStream.ReadLine)
			CC.AssistLiveStream = M4.Text2Boolean(FileStream.ReadLine)
			CC.LowerFinals = M4.Text2Boolean(FileStream.ReadLine)
			'additional info for Lower Finals
			If CC.LowerFinals = True Then
				CC.NumUpperFinals = FileStream.ReadLine
				CC.NumLowerFinals = FileStream.ReadLine
				CC.B_FinalNum = FileStream.ReadLine
			End If 
			
			RemString = FileStream.ReadLine
			ReDim CC.OSSTPIHatColName(ns)
			ReDim CC.OSSTPIHatColShortCode(ns)
			ReDim CC.OSSTPIHatColor(ns)
			For r = 1 To ns
				CC.OSSTPIHatColName(r) = FileStream.ReadLine
				CC.OSSTPIHatColShortCode(r) = FileStream.ReadLine
				' Each hat colour takes three lines, consumed left to right as red, green and
				' blue.
				CC.OSSTPIHatColor(r) = System.Drawing.Color.FromArgb(FileStream.ReadLine, FileStream.ReadLine, FileStream.ReadLine)
			Next r
			
			RemString = FileStream.ReadLine
			' Allocated in every case. The IDs are read only when the used flag is true.
			ReDim CC.OSSTPICustomID(ns)
			CC.OSSTPICustomIDUsed = M4.Text2Boolean(FileStream.ReadLine)
			If CC.OSSTPICustomIDUsed = True Then
				For r = 1 To ns
					CC.OSSTPICustomID(r) = FileStream.ReadLine
				Next r
			End If 
			
			'HeatStartTime, HeatStartWeekday, HeatArena
			RemString = FileStream.ReadLine
			' The defaults use single-element arrays at index 0. DateTime.Parse uses the current
			' culture and throws if the stored text does not parse.
			ReDim CC.DefaultStartWeekday(0)
			ReDim CC.DefaultStartTime(0)
			ReDim CC.DefaultArena(0)
			CC.DefaultStartWeekday(0) = FileStream.ReadLine
			CC.DefaultStartTime(0) = DateTime.Parse(FileStream.ReadLine)
			CC.DefaultArena(0) = FileStream.ReadLine
			
			' Weekday, time and arena are each written as a separate full pass over all heats, not
			' interleaved per heat.
			ReDim CC.HeatStartWeekday(lf, nt)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    CC.HeatStartWeekday(h, l) = FileStream.ReadLine
                Next l
            Next h
			
			ReDim CC.HeatStartTime(lf, nt)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    CC.HeatStartTime(h, l) = DateTime.Parse(FileStream.ReadLine)
                Next l
            Next h
			
			ReDim CC.HeatArena(lf, nt)
            For h = 1 To an
                For l = 1 To CC.OssNumHeats(h)
                    CC.HeatArena(h, l) = FileStream.ReadLine
                Next l
            Next h
			
			'Race Name Overrides
			RemString = FileStream.ReadLine
			CC.NumRaceNameOverrides = FileStream.ReadLine
			' Each override holds four fields at columns 1 to 4. Row 0 and column 0 are left
			' unused.
			ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For c = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(c, 1) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(c, 2) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(c, 3) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(c, 4) = FileStream.ReadLine
            Next c
		End If
		
	End Sub
	
End Module
