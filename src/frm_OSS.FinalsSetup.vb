' Controls which print, upload and option controls on the OSS form are enabled for a given
' session, and prepares race lists and lower-final heat sizes on the shared Comp object.
' EnablePrintButtons reads how Comp classifies a session (preliminary session, semi-final, final,
' first or second of a double final) and unlocks controls step by step. It only ever sets Enabled
' (and one Visible) to True, so it never locks anything. ConfigureOssArrays2 fills heats that have
' no races by copying from earlier heats, rebuilds the hat colour dictionaries from the predefined
' sequences, and clears race data for heats past each session's heat count. PrepareLowerFinals
' appends a B-final heat and further capacity-sized heats to session NumSessions + 2, then saves
' with WriteCompFile; several other routines show a message and then run End, which stops the
' application.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Session index of the heat on display; read together with CurrentlyDisplayedHeat as the
    ''' arguments passed to LoadHeat.
    ''' </summary>
    Private CurrentlyDisplayedSession As Integer
    Private CurrentlyDisplayedHeat As Integer

    ''' <summary>
    ''' S is the session index. With Initialize True, only the baseline controls, PSS-all and the
    ''' sessions add-info button are enabled, and the session-dependent print buttons and option
    ''' switches are skipped. Because nothing is ever disabled here, a control enabled by an earlier
    ''' call stays enabled after a call for a lower session.
    ''' </summary>
    Private Sub EnablePrintButtons(ByVal S As Integer, ByVal H As Integer, ByVal Initialize As Boolean)
        btn_CtrlHigh.Enabled = True
        gbox_PrintPreRes.Enabled = True
        If Initialize = False Then
            ' A preliminary session S enables the print buttons for sessions 1 through S plus
            ' Upload; for example, S = 3 enables Session1 to Session3. An S above 4 matches no
            ' branch, so only the group box is enabled.
            If Comp.isSession(S) Then 'Preliminary
                If S = 1 Then 'First Session, cannot print op (in OSS because OP is manual)
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_Upload.Enabled = True
                End If
                If S = 2 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_Upload.Enabled = True
                End If
                If S = 3 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                    btn_Upload.Enabled = True
                End If
                If S = 4 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                    btn_PrintSession4.Enabled = True
                    btn_Upload.Enabled = True
                End If
            ElseIf Comp.isSemiFinal(S) Then 'Semi-Final
                If Comp.NumSessions = 1 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                End If
                If Comp.NumSessions = 2 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                End If
                If Comp.NumSessions = 3 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                End If
                If Comp.NumSessions = 4 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                    btn_PrintSession4.Enabled = True
                End If
                btn_PrintSemiFinal.Enabled = True
                btn_Upload.Enabled = True
            ElseIf Comp.isFinal(S) Then 'Finals, special case for Double Finals
                If Comp.NumSessions = 1 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                End If
                If Comp.NumSessions = 2 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                End If
                If Comp.NumSessions = 3 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                End If
                If Comp.NumSessions = 4 Then
                    gbox_PrintPreRes.Enabled = True
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                    btn_PrintSession4.Enabled = True
                End If
                btn_PrintSemiFinal.Enabled = True
                btn_Upload.Enabled = True
                ' With a single final, only Finals1 is enabled. In a double final, the first final
                ' enables Finals1, and the second enables both Finals1 and FinalsAll.
                If Comp.hasDoubleFinal = False Then
                    If Comp.isFinal(S) Then
                        btn_PrintFinals1.Enabled = True
                    End If
                Else
                    If Comp.isFirstDblFinal(S) Then
                        If Comp.isFirstDblFinal(S) Then
                            btn_PrintFinals1.Enabled = True
                        End If
                    ElseIf Comp.isSecondDblFinal(S) Then
                        btn_PrintFinals1.Enabled = True
                        btn_PrintFinalsAll.Enabled = True
                    End If
                End If
            End If
            ' This test runs separately from the session-type chain above, so a session of any
            ' type that Comp reports as EF unlocks the individual end-results print.
            If Comp.isEF(S) Then
                btn_PrintIndividualEndResults.Enabled = True
            End If
        End If
        ' The option switches are unlocked only on a non-initialising call for a session that is
        ' not the last overall session, so they stay locked once the competition reaches its final
        ' session.
        If Initialize = False AndAlso Comp.isLastOverallSession(S) = False Then
            pnl_OssSwitches.Enabled = True
            chbox_TotalsOnly.Enabled = True
            chbox_PosMode.Enabled = True
            chbox_CountBack.Enabled = True
            chbox_AutoUploadCurHeat.Enabled = True
            chbox_AssistLiveStream.Enabled = True
            chbox_OSSTestMode.Enabled = True
        End If
        ' On initialisation, the PSS group and the All button are enabled and also made visible,
        ' whatever S is.
        If Initialize = True Then
            gbox_PrintPSS.Enabled = True
            btn_PrintPSSAll.Enabled = True
            btn_PrintPSSAll.Visible = True
        ElseIf Comp.isSession(S) Then
            gbox_PrintPSS.Enabled = True
            btn_PrintPSSAll.Enabled = True
            ' On the last preliminary session with exactly one semi-final, SemiFinalsOnly is
            ' enabled, and FinalsOnly is added only when LowerFinals is set. With any other
            ' semi-final count, for example zero, FinalsOnly is enabled directly.
            If Comp.isLastSession(S) Then
                If Comp.NumSemiFinals = 1 Then
                    btn_PrintPSSSemiFinalsOnly.Enabled = True
                    If Comp.LowerFinals Then
                        btn_PrintPSSFinalsOnly.Enabled = True
                    End If
                Else
                    btn_PrintPSSFinalsOnly.Enabled = True
                End If
            End If
        ElseIf Comp.isSemiFinal(S) Then
            gbox_PrintPSS.Enabled = True
            btn_PrintPSSAll.Enabled = True
            btn_PrintPSSSemiFinalsOnly.Enabled = True
            btn_PrintPSSFinalsOnly.Enabled = True
        ElseIf Comp.isFinal(S) Then
            gbox_PrintPSS.Enabled = True
            btn_PrintPSSAll.Enabled = True
            btn_PrintPSSSemiFinalsOnly.Enabled = True
            btn_PrintPSSFinalsOnly.Enabled = True
        End If

        ' Additional heat info follows the same pattern as the PSS group: sessions only on
        ' initialisation, then semi-final and final buttons once the last preliminary session or a
        ' later stage is reached.
        If Initialize = True Then
            gbox_PrintAddHeatInfo.Enabled = True
            btn_PrintAddInfoSessions.Enabled = True
        ElseIf Comp.isSession(S) Then
            gbox_PrintAddHeatInfo.Enabled = True
            btn_PrintAddInfoSessions.Enabled = True
            ' Example: on the last preliminary session with NumSemiFinals = 1 and LowerFinals
            ' False, Sessions and SemiFinals are enabled but Finals is not.
            If Comp.isLastSession(S) Then
                If Comp.NumSemiFinals = 1 Then
                    btn_PrintAddInfoSemiFinals.Enabled = True
                    If Comp.LowerFinals Then
                        btn_PrintAddInfoFinals.Enabled = True
                    End If
                Else
                    btn_PrintAddInfoFinals.Enabled = True
                End If
            End If
        ElseIf Comp.isSemiFinal(S) Then
            gbox_PrintAddHeatInfo.Enabled = True
            btn_PrintAddInfoSessions.Enabled = True
            btn_PrintAddInfoSemiFinals.Enabled = True
            btn_PrintAddInfoFinals.Enabled = True
        ElseIf Comp.isFinal(S) Then
            gbox_PrintAddHeatInfo.Enabled = True
            btn_PrintAddInfoSessions.Enabled = True
            btn_PrintAddInfoSemiFinals.Enabled = True
            btn_PrintAddInfoFinals.Enabled = True
        End If

        gbox_PrintAllResults.Enabled = True
        ' The full-results exports (PDF and Excel) are offered only on a non-initialising call for
        ' the last overall session.
        If Initialize = False AndAlso Comp.isLastOverallSession(S) Then
            btn_PrintAllResultsPDF.Enabled = True
            btn_PrintAllResultsExcel.Enabled = True
        End If
        ' These heat-management and utility controls are enabled on every call, including during
        ' initialisation.
        btn_CloseHeat.Enabled = True
        btn_SortHeat.Enabled = True
        pnl_Buttons.Enabled = True
        btn_DeleteAll.Enabled = True
        btn_TestUpload.Enabled = True
        btn_ChangeOSS.Enabled = True
        btn_WriterHelp.Enabled = True
        btn_ConfHatColor.Enabled = True
    End Sub

    Private Sub InitialMsg()

    End Sub

    Private Sub RePopulateColourRiderPony(ByVal S As Integer)
        'Does nothing at the moment
    End Sub

    ''' <summary>
    ''' Shows a message only when tpAutoTest is True; the End statement after it stops the
    ''' application in every case.
    ''' </summary>
    Private Sub CreateGroupboxHeatLinesFinals()
        If tpAutoTest = True Then
            MsgBox("Do not use CreateGroupboxHeatLinesFinals")
        End If
        End
    End Sub

    Private Sub btn_AddFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddFinal.Click

    End Sub

    ''' <summary>
    ''' Shows a message only in auto-test mode; End then stops the application whether or not the
    ''' message was shown.
    ''' </summary>
    Private Sub btn_GenerateOSS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GenerateOSS.Click
        If tpAutoTest = True Then
            MsgBox("Do not use btn_GenerateOSS.")
        End If
        End
    End Sub

    ''' <summary>
    ''' Always shows the message box, then End stops the application.
    ''' </summary>
    Private Sub btn_FinaleLines_Click_OLD2(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("DO NOT USE 1!!!")
        End
    End Sub

    ''' <summary>
    ''' Shows a warning, then End stops the application.
    ''' </summary>
    Private Sub FinalLines()
        Dim H, S, R, NR, NH As Integer
        MsgBox("Do Not Use 005")
        End
        If Comp.NumFinals > 0 Then
            ReCreateFinalLetters(Comp.FirstFinal)
        End If
        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        Comp.ClearDict("OSSTPIHatColor")
        For i = 1 To MaxUsedLines
            Comp.OSSTPIHatColName(i) = spPreDefHatColSeqName(i)
            Comp.OSSTPIHatColShortCode(i) = spPreDefHatColSeqShortCode(i)
            Comp.OSSTPIHatColor(i) = spPreDefHatColSeqColour(i)
        Next
        CreateSessionButtonPanel()
        RePositionSessionButtonPanel()

        '============================ OSS Arrays ===================================

        If FirstTimeLoad Then
            Comp.ClearDict("OssRRE")
            Comp.ClearDict("OssTRRE")
            Comp.ClearDict("OssRRS")
            Comp.ClearDict("OssPP")
            Comp.ClearDict("OssUsePP")
            Comp.ClearDict("OssTotal")
            Comp.ClearDict("OssCF")
            Comp.ClearDict("OssGT")
            Comp.ClearDict("OssPos")
            Comp.ClearDict("TBeFGroup")
            Comp.ClearDict("TBeFPos")

            'OSS Heat Status
            Comp.ClearDict("OssHS")
            Comp.OssHS(1, 1) = HeatStatus.Active

            'OSS Race Status
            Comp.ClearDict("OssRS")
            Comp.OssRS(1, 1, 1) = RaceStatus.Open

            'Set NumberRaces of all Heats in a semi-Final to the race number of the first heat 
            'as default, if heatrace number is zero. This is useful to avoid bothering the writer
            'repeatedly setting the race number for each heat
            If Comp.NumSemiFinals = 1 Then
                NH = Comp.NumHeats(Comp.FirstSemiFinal)
                For H = 1 To NH
                    If Comp.OsxNumRaces(Comp.FirstSemiFinal, H) = 0 Then
                        Comp.OsxNumRaces(Comp.FirstSemiFinal, H) = Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                        NR = Comp.OsxNumRaces(Comp.FirstSemiFinal, H)
                        For R = 1 To NR
                            Comp.OsxRaces(Comp.FirstSemiFinal, H, R) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, R)
                        Next
                    End If
                Next
            End If

            'Set NumberRaces of all Heats in a Finals to the race number of the second heat, provided there are more than 3 heats 
            'as default, if heatrace number is zero. This is useful to avoid bothering the writer
            'repeatedly setting the race number for each heat.
            For S = Comp.FirstFinal To Comp.LastFinal
                NH = Comp.NumHeats(S)
                For H = 1 To NH
                    If Comp.OsxNumRaces(S, H) = 0 Then
                        If Comp.NumHeats(S) > 3 Then
                            Comp.OsxNumRaces(S, H) = Comp.OsxNumRaces(S, 2)
                            NR = Comp.OsxNumRaces(S, H)
                            For R = 1 To NR
                                Comp.OsxRaces(S, H, R) = Comp.OsxRaces(S, 2, R)
                            Next
                        Else
                            Comp.OsxNumRaces(S, H) = Comp.OsxNumRaces(S, 1)
                            NR = Comp.OsxNumRaces(S, H)
                            For R = 1 To NR
                                Comp.OsxRaces(S, H, R) = Comp.OsxRaces(S, 1, R)
                            Next
                        End If
                    End If
                Next
            Next


            Comp.ClearDict("OSSTPICustomID")
            Select Case Comp.Type
                Case "Ind", "Pair"
                Case "Team"
            End Select

            Comp.ClearDict("TBeF")
        End If


        CreateOSSPanel()
        If FirstTimeLoad Then
            ConfigureOssSwitches(False, False)
        End If
        If tpAutoTest = True Then
            btn_PrintAllResultsExcel.Enabled = True
        End If

        WriteCompFile(sp_CompFileName)

    End Sub

    ''' <summary>
    ''' Shows a warning, then End stops the application.
    ''' </summary>
    Private Sub ConfigureOssArrays()
        Dim H, S, R, NR, NH As Integer
        MsgBox("DO NOT USE 2!!!")
        End

        Comp.ClearDict("OssRRE")
        Comp.ClearDict("OssRRS")
        Comp.ClearDict("OssTRRE")
        Comp.ClearDict("OssUsePP")
        Comp.ClearDict("OssPP")
        Comp.ClearDict("OssTotal")
        Comp.ClearDict("OssCF")
        Comp.ClearDict("OssGT")
        Comp.ClearDict("OssPos")
        Comp.ClearDict("TBeFGroup")
        Comp.ClearDict("TBeFPos")

        'OSS Heat Status
        Comp.ClearDict("OssHS")
        Comp.OssHS(1, 1) = HeatStatus.Active

        'OSS Race Status
        Comp.ClearDict("OssRS")
        Comp.OssRS(1, 1, 1) = RaceStatus.Open

        'Set NumberRaces of all Heats in a semi-Final to the race number of the first heat 
        'as default, if heatrace number is zero. This is useful to avoid bothering the writer
        'repeatedly setting the race number for each heat
        If Comp.NumSemiFinals = 1 Then
            NH = Comp.NumHeats(Comp.FirstSemiFinal)
            For H = 1 To NH
                If Comp.OsxNumRaces(Comp.FirstSemiFinal, H) = 0 Then
                    Comp.OsxNumRaces(Comp.FirstSemiFinal, H) = Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                    NR = Comp.OsxNumRaces(Comp.FirstSemiFinal, H)
                    For R = 1 To NR
                        Comp.OsxRaces(Comp.FirstSemiFinal, H, R) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, R)
                    Next
                End If
            Next
        End If

        'Set NumberRaces of all Heats in a Finals to the race number of the second heat, provided there are more than 3 heats 
        'as default, if heatrace number is zero. This is useful to avoid bothering the writer
        'repeatedly setting the race number for each heat.
        For S = Comp.FirstFinal To Comp.LastFinal
            NH = Comp.NumHeats(S)
            For H = 1 To NH
                If Comp.OsxNumRaces(S, H) = 0 Then
                    If Comp.NumHeats(S) > 3 Then
                        Comp.OsxNumRaces(S, H) = Comp.OsxNumRaces(S, 2)
                        NR = Comp.OsxNumRaces(S, H)
                        For R = 1 To NR
                            Comp.OsxRaces(S, H, R) = Comp.OsxRaces(S, 2, R)
                        Next
                    Else
                        Comp.OsxNumRaces(S, H) = Comp.OsxNumRaces(S, 1)
                        NR = Comp.OsxNumRaces(S, H)
                        For R = 1 To NR
                            Comp.OsxRaces(S, H, R) = Comp.OsxRaces(S, 1, R)
                        Next
                    End If
                End If
            Next
        Next


        Comp.ClearDict("OSSTPICustomID")
        Select Case Comp.Type
            Case "Ind", "Pair"
            Case "Team"
        End Select

        Comp.ClearDict("TBeF")

        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        Comp.ClearDict("OSSTPIHatColor")
        For i = 1 To MaxUsedLines
            Comp.OSSTPIHatColName(i) = spPreDefHatColSeqName(i)
            Comp.OSSTPIHatColShortCode(i) = spPreDefHatColSeqShortCode(i)
            Comp.OSSTPIHatColor(i) = spPreDefHatColSeqColour(i)
        Next

    End Sub

    ''' <summary>
    ''' Fills in race settings for semi-final and final heats that have none, tells the user once
    ''' per stage when it did so, and resets the per-line hat colour data. It also zeroes race data
    ''' for heats beyond each session's current heat count, so later reads of those heats see no
    ''' races.
    ''' </summary>
    Private Sub ConfigureOssArrays2()
        Dim H, S, R, NR, NH As Integer
        Dim AddedNew As Boolean = False
        ' Only on first load does it seed session 1, heat 1 as Active and its race 1 as Open; on
        ' later calls the existing statuses are kept.
        If FirstTimeLoad = True Then

            'OSS Heat Status
            Comp.OssHS(1, 1) = HeatStatus.Active

            'OSS Race Status
            Comp.OssRS(1, 1, 1) = RaceStatus.Open


        End If


        'Set NumberRaces of all Heats in a semi-Final to the race number of the first heat 
        'as default, if heatrace number is zero. This is useful to avoid bothering the writer
        'repeatedly setting the race number for each heat
        If Comp.NumSemiFinals = 1 Then
            ' Applies only when there is exactly one semi-final session. Each heat with zero races
            ' copies the race count and race names from heat 1, but only if heat 1 has at least
            ' one race. Example: heat 1 has 3 races and heat 4 has 0, so heat 4 gets 3 races with
            ' heat 1's names.
            NH = Comp.NumHeats(Comp.FirstSemiFinal)
            For H = 1 To NH
                If Comp.OsxNumRaces(Comp.FirstSemiFinal, H) = 0 AndAlso Comp.OsxNumRaces(Comp.FirstSemiFinal, 1) > 0 Then
                    AddedNew = True
                    Comp.OsxNumRaces(Comp.FirstSemiFinal, H) = Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                    NR = Comp.OsxNumRaces(Comp.FirstSemiFinal, H)
                    For R = 1 To NR
                        Comp.OsxRaces(Comp.FirstSemiFinal, H, R) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, R)
                    Next
                End If
            Next
            ' The notice appears once for the whole semi-final pass, however many heats were
            ' filled.
            If AddedNew = True Then
                Dim Dummy7 As MsgBoxResult
                Dummy7 = MessageBox.Show("New Semis added. Check the racenames.", "New Semi-Finals Added", MessageBoxButtons.OK)
            End If
        End If

        'Set NumberRaces of all Heats in a Finals to the race number of the previous heat
        'as default, if heatrace number is zero. This is useful to avoid bothering the writer
        'repeatedly setting the race number for each heat.
        AddedNew = False
        ' AddedNew was reset, so the finals notice reflects only this loop. Each empty heat from
        ' heat 2 onward copies its count and race names from the heat before it. Because H
        ' ascends, a copy can cascade: race counts 2, 0, 0, 5 become 2, 2, 2, 5. Heat 1 is never
        ' filled.
        For S = Comp.FirstFinal To Comp.LastFinal
            NH = Comp.NumHeats(S)
            For H = 1 To NH
                If Comp.OsxNumRaces(S, H) = 0 AndAlso H > 1 AndAlso Comp.OsxNumRaces(S, H - 1) > 0 Then
                    AddedNew = True
                    Comp.OsxNumRaces(S, H) = Comp.OsxNumRaces(S, H - 1)
                    NR = Comp.OsxNumRaces(S, H)
                    For R = 1 To NR
                        Comp.OsxRaces(S, H, R) = Comp.OsxRaces(S, H - 1, R)
                    Next
                End If
            Next
        Next

        If AddedNew = True Then
            Dim Dummy7 As MsgBoxResult
            Dummy7 = MessageBox.Show("New finals added. Check the racenames.", "New Finals Added", MessageBoxButtons.OK)
        End If

        Select Case Comp.Type
            Case "Ind", "Pair"
            Case "Team"
        End Select

        ' TBeF is cleared on every call, not just on first load.
        Comp.ClearDict("TBeF")

        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        Comp.ClearDict("OSSTPIHatColor")
        For i = 1 To MaxUsedLines
            Comp.OSSTPIHatColName(i) = spPreDefHatColSeqName(i)
            Comp.OSSTPIHatColShortCode(i) = spPreDefHatColSeqShortCode(i)
            Comp.OSSTPIHatColor(i) = spPreDefHatColSeqColour(i)
        Next
        ' For every session up to LastFinal, heats from NumHeats(S) + 1 to MaxUsedHeats are set to
        ' zero races with empty names. Heat data left over after a heat count shrinks is thereby
        ' cleared. When NumHeats(S) is at least MaxUsedHeats, the inner loop does nothing.
        For S = 1 To Comp.LastFinal
            For H = Comp.NumHeats(S) + 1 To MaxUsedHeats
                Comp.OsxNumRaces(S, H) = 0
                For R = 1 To MaxUsedRaces
                    Comp.OsxRaces(S, H, R) = ""
                Next
            Next
        Next

    End Sub
    '==================================================================
    Private Sub ResetFinals()
        ' Shows a warning, then End stops the application.
        Dim H, S, R, NR, NH As Integer
        MsgBox("DO NOT USE 3!!!")
        End
        'Set NumberRaces of all Heats in a semi-Final to the race number of the first heat 
        'as default, if heatrace number is zero. This is useful to avoid bothering the writer
        'repeatedly setting the race number for each heat
        If Comp.NumSemiFinals = 1 Then
            NH = Comp.NumHeats(Comp.FirstSemiFinal)
            For H = 1 To NH
                If Comp.OsxNumRaces(Comp.FirstSemiFinal, H) = 0 Then
                    Comp.OsxNumRaces(Comp.FirstSemiFinal, H) = Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                    NR = Comp.OsxNumRaces(Comp.FirstSemiFinal, H)
                    For R = 1 To NR
                        Comp.OsxRaces(Comp.FirstSemiFinal, H, R) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, R)
                    Next
                End If
            Next
        End If

        'Set NumberRaces of all Heats in a Finals to the race number of the second heat, provided there are more than 3 heats 
        'as default, if heatrace number is zero. This is useful to avoid bothering the writer
        'repeatedly setting the race number for each heat.
        For S = Comp.FirstFinal To Comp.LastFinal
            NH = Comp.NumHeats(S)
            For H = 1 To NH
                If Comp.OsxNumRaces(S, H) = 0 Then
                    If Comp.NumHeats(S) > 3 Then
                        Comp.OsxNumRaces(S, H) = Comp.OsxNumRaces(S, 2)
                        NR = Comp.OsxNumRaces(S, H)
                        For R = 1 To NR
                            Comp.OsxRaces(S, H, R) = Comp.OsxRaces(S, 2, R)
                        Next
                    Else
                        Comp.OsxNumRaces(S, H) = Comp.OsxNumRaces(S, 1)
                        NR = Comp.OsxNumRaces(S, H)
                        For R = 1 To NR
                            Comp.OsxRaces(S, H, R) = Comp.OsxRaces(S, 1, R)
                        Next
                    End If
                End If
            Next
        Next

        Select Case Comp.Type
            Case "Ind", "Pair"
            Case "Team"
        End Select

        Comp.ClearDict("TBeF")

        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        Comp.ClearDict("OSSTPIHatColor")
        For i = 1 To MaxUsedLines
            Comp.OSSTPIHatColName(i) = spPreDefHatColSeqName(i)
            Comp.OSSTPIHatColShortCode(i) = spPreDefHatColSeqShortCode(i)
            Comp.OSSTPIHatColor(i) = spPreDefHatColSeqColour(i)
        Next

        WriteCompFile(sp_CompFileName)
        CreateSessionButtonPanel()
        RePositionSessionButtonPanel()
        LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
    End Sub

    ''' <summary>
    ''' Lays out the heats of session NumSessions + 2: first a B-final heat for semi-final athletes
    ''' who did not fit in heat 1 of the first final, then as many heats as needed for the remaining
    ''' athletes of the last session. Each of those heats holds at most the line count of heat 1 of
    ''' session NumSessions.
    ''' </summary>
    Private Sub PrepareLowerFinals()
        Dim I, NumAthletesPreviousFinal, NewFinal, NumHeatsPreviousFinal As Integer
        Dim TotalRemainingAthlete, NumAthletesLastFullHeatLastFinal, NumRemainingAthleteBeforeLastFull As Integer
        ' Session number of the session that receives the new heats: two past the number of
        ' preliminary sessions.
        NewFinal = Comp.NumSessions + 1 + 1
        Dim Z As Boolean
        Dim Hat1, F, H, HeatNumber, NumAthletesSemiFinals, NumBFinalAthletes, NumFinalAthletes, NumAthletesLastSession As Integer

        'Upper Lines (Semi-Finals)
        Hat1 = Comp.NumLines(Comp.FirstFinal, 1)
        ' Hat1 is the number of lines in heat 1 of the first final, and NumAthletesSemiFinals is
        ' the participant count of the first semi-final. Their difference sizes the B final below.
        NumAthletesSemiFinals = Comp.NumTPI(Comp.FirstSemiFinal)
        'Lower Lines (Finals)
        'NumTPI of LastSession does not consider counter-back etc, which cannot be used
        NumFinalAthletes = Comp.NumTPI(Comp.LastSession) - NumAthletesSemiFinals
        ' Example: if the last session has 30 participants and the semi-final has 14, then 16
        ' athletes are left to place in the heats after the B final.
        NumAthletesLastSession = Comp.NumTPI(Comp.LastSession)
        ' Exactly one upper final is assumed. This value is part of the NumLowerFinals calculation
        ' in the loop.
        Comp.NumUpperFinals = 1

        ' Heat 2 of the first final takes its line count from heat 2 of the first semi-final.
        Comp.NumLines(Comp.FirstFinal, 2) = Comp.NumLines(Comp.FirstSemiFinal, 2)
        ' Per-heat capacity for the heats after the B final: the line count of heat 1 of session
        ' NumSessions.
        Dim NumLinesSession As Integer = Comp.NumLines(Comp.NumSessions, 1)
        Z = False
        Dim RemainingAthletesToAdd As Integer = NumFinalAthletes
        ' The loop runs only when at least one athlete remains. With zero or a negative number,
        ' only the B-final heat is added.
        If RemainingAthletesToAdd > 0 Then
            Z = True
        End If
        ' The B final is appended as the next heat of the new session, after any heats it already
        ' has. Example: 14 semi-final athletes and Hat1 = 8 give a B final of 6 lines.
        Comp.B_FinalNum = Comp.NumHeats(NewFinal) + 1
        Comp.NumHeats(NewFinal) = Comp.NumHeats(NewFinal) + 1
        Comp.NumLines(NewFinal, Comp.B_FinalNum) = NumAthletesSemiFinals - Hat1
        ' Each pass appends one heat, filled to full capacity or with the remainder. Example: 16
        ' remaining at capacity 8 gives heats of 8 and 8; 20 remaining gives 8, 8 and 4.
        While Z = True
            Comp.NumHeats(NewFinal) = Comp.NumHeats(NewFinal) + 1
            H = Comp.NumHeats(NewFinal)
            If RemainingAthletesToAdd < NumLinesSession Then
                Comp.NumLines(NewFinal, H) = RemainingAthletesToAdd
                RemainingAthletesToAdd = 0
            Else
                Comp.NumLines(NewFinal, H) = NumLinesSession
                RemainingAthletesToAdd = RemainingAthletesToAdd - NumLinesSession
            End If
            ' NumLowerFinals is the highest heat number minus the upper final and the B final,
            ' recomputed on each pass so the last heat decides it. Example: starting from no
            ' heats, the B final is heat 1 and three more heats are added, so 4 - 2 = 2.
            Comp.NumLowerFinals = H - (Comp.NumUpperFinals + 1)
            If RemainingAthletesToAdd = 0 Then
                Z = False
            End If
        End While

        ' The new heat counts and line sizes are saved to the competition file.
        WriteCompFile(sp_CompFileName)

    End Sub

End Class
