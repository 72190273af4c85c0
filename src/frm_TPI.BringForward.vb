' Keeps the competition draw arrays in step when a unit is added or removed, and checks and
' reflects this form's unit data. BringForewardChangesToDraw edits the shared Draw, DrawNumber and
' NumLines arrays in place for the three draw modes held in Comp.DrawMode, reading NumHeats and
' NumSessions and using 1-based session, heat and line indexes. VerifyData derives the form's
' mandatory-data flag from the unit count and enables or hides controls to match.
' VerifyUnitNamesIntegrity only warns about empty or repeated names and changes nothing.
' SaveDefaultMandentoryValues writes the competition file before marking the form saved.
Imports Microsoft.VisualBasic.ControlChars

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "Private Programspecific Subs and Functions"

    ''' <summary>
    ''' Applies one unit change to the draw arrays: for "Delete" the unit's line (or, in IMGA mode,
    ''' the line holding its IMGA number) is removed and later lines move up, and for "Add" one line
    ''' is added to the least filled heat of every session.
    ''' </summary>
    Private Sub BringForewardChangesToDraw( _
           ByVal ChangeType As String, _
           ByVal UnitIdToProcess As String, _
           ByVal NewName As String)

        ' An unknown ChangeType is reported but execution continues; it then reaches Case Else and
        ' leaves the draw untouched.
        If ChangeType <> "Delete" And ChangeType <> "Add" Then
            MsgBox("Internal Error, Invalied ChangeType = " & ChangeType)
        End If

        Dim SessionIX As Integer
        Dim HeatIX As Integer
        Dim LineIx As Integer
        Dim LineIx2 As Integer

        ' In Seeding mode only session 1 stores unit IDs, so the Delete search is limited to it;
        ' later sessions are adjusted by count alone further down.
        Dim TotSessions As Integer = NumSessions

        If Comp.DrawMode = "Seeding" Then
            TotSessions = 1
        End If


        Select Case ChangeType

            Case "Delete"
                ' Check if UnitIdToProcess exist i in the Draw,
                ' if so remove the uniId
                Dim IdFound As Boolean
                If Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding" Then
                    For SessionIX = 1 To TotSessions
                        ' IdFound is reset for each session, so the unit is removed at most once
                        ' from each session, at its first occurrence.
                        IdFound = False
                        For HeatIX = 1 To NumHeats(SessionIX)
                            For LineIx = 1 To NumLines(SessionIX, HeatIX)
                                If UnitIdToProcess = Draw(SessionIX, HeatIX, LineIx) Then
                                    ' Found unitId, now move all forward one line
                                    IdFound = True
                                    For LineIx2 = LineIx To NumLines(SessionIX, HeatIX) - 1
                                        Draw(SessionIX, HeatIX, LineIx2) = _
                                              Draw(SessionIX, HeatIX, LineIx2 + 1)
                                    Next LineIx2
                                    ' Set the highest Line in the heat as empty
                                    NumLines(SessionIX, HeatIX) = NumLines(SessionIX, HeatIX) - 1

                                End If
                                ' These exits leave only the line and heat loops; the session loop
                                ' goes on to the next session.
                                If IdFound Then Exit For
                            Next LineIx
                            If IdFound Then Exit For
                        Next HeatIX
                    Next SessionIX
                    ' Later seeding sessions hold no unit IDs, so one line is removed by count:
                    ' the last heat whose count equals heat 1's count loses one. Example: counts
                    ' 4,4,3 become 4,3,3, and 4,4,4 become 4,4,3. Heat 1 always matches itself, so
                    ' each session with a heat loses exactly one line.
                    If Comp.DrawMode = "Seeding" Then
                        For SessionIX = 2 To NumSessions
                            For HeatIX = NumHeats(SessionIX) To 1 Step -1
                                If NumLines(SessionIX, HeatIX) = NumLines(SessionIX, 1) Then
                                    ' Adjust for duplicated Heatlevel
                                    NumLines(SessionIX, HeatIX) = NumLines(SessionIX, HeatIX) - 1
                                    Exit For
                                End If

                            Next HeatIX
                        Next SessionIX
                    End If
                ElseIf Comp.DrawMode = "IMGADraw" Then
                    ' In this case only one session - the UnitId is allocated to a IMGA number
                    ' Home many are deleted?
                    Dim FoundImgADrawNumber As Integer = 0
                    ' Only session 1 is searched because the Add branch writes the same IMGA
                    ' number into every session.
                    IdFound = False
                    For HeatIX = 1 To NumHeats(1)
                        For LineIx = 1 To NumLines(1, HeatIX)
                            If UnitIdToProcess = Draw(1, HeatIX, LineIx) Then
                                FoundImgADrawNumber = DrawNumber(1, HeatIX, LineIx)
                                ' Exit For leaves only the line loop; the heat loop then stops on
                                ' the nonzero number, so a match is only recognised when its IMGA
                                ' number is nonzero.
                                Exit For
                            End If
                        Next LineIx
                        If FoundImgADrawNumber <> 0 Then Exit For
                    Next HeatIX
                    ' Display Message - is the deletion alright?

                    If FoundImgADrawNumber <> 0 Then
                        Dim Title As String = "IMGA Draw Information"
                        Dim Msg As String = "This " & DisplayTypeSingel & _
                                 " has already been allocated to the IMGA number " & _
                                 FoundImgADrawNumber & CrLf & CrLf
                        Msg = Msg & "This number and it's corresponding " & DisplayTypeSingel & _
                                 " will be deleted from the Draw."
                        gpMsgBox(Msg, Title, gpMsgBoxButtons.OK, _
                                             gpMsgBoxIcon.Information, 1)
                    End If

                    ' Without a number for the unit, the candidates are the numbers of session 1
                    ' lines holding no unit ID, and the highest is taken. Example: such lines
                    ' numbered 12, 7, 15 sort to 7,12,15, so 15 is removed. Last throws if there
                    ' is no such line.
                    If FoundImgADrawNumber = 0 Then
                        ' Unit has not yet been allocated a IMGA number
                        ' Get highest number not yet allocated - Even also future units !!!
                        Dim AlreadySelectedIMGAnumbers As New List(Of Integer)
                        For HeatIX = 1 To NumHeats(1)
                            For LineIx = 1 To NumLines(1, HeatIX)
                                If String.IsNullOrEmpty(Draw(1, HeatIX, LineIx)) Then
                                    AlreadySelectedIMGAnumbers.Add(DrawNumber(1, HeatIX, LineIx))
                                End If
                            Next LineIx
                        Next HeatIX
                        AlreadySelectedIMGAnumbers.Sort()
                        FoundImgADrawNumber = AlreadySelectedIMGAnumbers.Last

                        Dim Title As String = "IMGA Draw Information"
                        Dim Msg As String = "This " & DisplayTypeSingel & _
                                 " has not yet been allocated to an IMGA number." & CrLf & CrLf
                        Msg = Msg & "The highest IMGA number not already allocated to a " & DisplayTypeSingel & _
                                    " will be deleted from the Draw." & CrLf & CrLf
                        Msg = Msg & "Currently this is the IMGA number " & FoundImgADrawNumber & "."
                        gpMsgBox(Msg, Title, gpMsgBoxButtons.OK, _
                                             gpMsgBoxIcon.Information, 1)

                    End If
                    ' Remove ImgaNumber in all sessions
                    If tpAutoTest AndAlso FoundImgADrawNumber = 0 Then
                        MsgBox("Internal Error in BringForewardChangesToDraw()")
                    End If
                    ' TotSessions equals NumSessions in this mode, so the number is removed from
                    ' each session; DrawNumber and Draw shift together so every number keeps its
                    ' unit ID.
                    For SessionIX = 1 To TotSessions
                        IdFound = False
                        For HeatIX = 1 To NumHeats(SessionIX)
                            For LineIx = 1 To NumLines(SessionIX, HeatIX)
                                If FoundImgADrawNumber = DrawNumber(SessionIX, HeatIX, LineIx) Then
                                    ' Found unitId, now move all forward one line
                                    IdFound = True
                                    For LineIx2 = LineIx To NumLines(SessionIX, HeatIX) - 1
                                        DrawNumber(SessionIX, HeatIX, LineIx2) = DrawNumber(SessionIX, HeatIX, LineIx2 + 1)
                                        Draw(SessionIX, HeatIX, LineIx2) = Draw(SessionIX, HeatIX, LineIx2 + 1)
                                    Next LineIx2
                                    ' Set the highest Line in the heat as empty
                                    NumLines(SessionIX, HeatIX) = NumLines(SessionIX, HeatIX) - 1
                                End If
                                If IdFound Then Exit For
                            Next LineIx
                            If IdFound Then Exit For
                        Next HeatIX
                    Next SessionIX
                End If

            Case "Add"

                ' Assign one line presently not occupied in the heat with fewest created draw numbers
                Dim FewestOccupiedLines(NumSessions) As Integer
                ' LowestOccupied starts at 9999 so that, for line counts below that value, the
                ' first heat of each session is always taken before any comparison can fail.
                Dim LowestOccupied As Integer

                For SessionIX = 1 To NumSessions
                    LowestOccupied = 9999
                    For HeatIX = 1 To NumHeats(SessionIX)
                        ' Strict comparison keeps the first heat on ties: counts 3,2,2 choose heat
                        ' 2. FewestOccupiedLines is indexed by session, leaving index 0 unused.
                        If LowestOccupied > NumLines(SessionIX, HeatIX) Then
                            LowestOccupied = NumLines(SessionIX, HeatIX)
                            FewestOccupiedLines(SessionIX) = HeatIX
                        End If
                    Next HeatIX
                Next SessionIX
                ' Increase the NumLines in the each session with 1
                For SessionIX = 1 To NumSessions
                    NumLines(SessionIX, FewestOccupiedLines(SessionIX)) = _
                              NumLines(SessionIX, FewestOccupiedLines(SessionIX)) + 1
                Next SessionIX
                'Fill in the new players Unit ID in the new Heat if model normaldraw or Seeding
                If Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding" Then
                    For SessionIX = 1 To NumSessions
                        ' NormalDraw writes the unit ID into the new last line of each session;
                        ' Seeding writes it only into session 1, and the new lines of later
                        ' sessions receive no ID here.
                        If Comp.DrawMode <> "Seeding" Then
                            Draw(SessionIX, FewestOccupiedLines(SessionIX), _
                                          NumLines(SessionIX, FewestOccupiedLines(SessionIX))) = UnitIdToProcess
                        ElseIf Comp.DrawMode = "Seeding" AndAlso SessionIX = 1 Then
                            Draw(SessionIX, FewestOccupiedLines(SessionIX), _
                                          NumLines(SessionIX, FewestOccupiedLines(SessionIX))) = UnitIdToProcess
                        End If
                    Next SessionIX

                ElseIf Comp.DrawMode = "IMGADraw" Then
                    ' By definition the unit has not yet been alloted a IMGA number
                    ' Get highest number and add one.
                    Dim HighestImgADrawNumber As Integer = 0
                    ' The new number is the highest in session 1 plus one: a highest of 17 gives
                    ' 18, and with no lines at all it becomes 1.
                    For HeatIX = 1 To NumHeats(1)
                        For LineIx = 1 To NumLines(1, HeatIX)
                            If HighestImgADrawNumber < DrawNumber(1, HeatIX, LineIx) Then
                                HighestImgADrawNumber = DrawNumber(1, HeatIX, LineIx)
                            End If
                        Next LineIx
                    Next HeatIX
                    HighestImgADrawNumber = HighestImgADrawNumber + 1
                    Dim Title As String = "IMGA Draw Information"
                    Dim Msg1 As String = "The new " & DisplayTypeSingel & _
                            " will be assigned a new unique IMGA number." & CrLf & CrLf
                    Dim Msg2 As String = "This number will be one higher than the currently " & _
                            "highest number in use." & CrLf & CrLf
                    Dim Msg3 As String = "New IMGA number for this " & DisplayTypeSingel & _
                            " will be " & HighestImgADrawNumber & "."
                    gpMsgBox(Msg1 & Msg2 & Msg3, Title, gpMsgBoxButtons.OK, _
                                         gpMsgBoxIcon.Information, 1)
                    ' Same DrawNumber in all Sessions
                    For SessionIX = 1 To NumSessions
                        DrawNumber(SessionIX, FewestOccupiedLines(SessionIX), _
                                      NumLines(SessionIX, FewestOccupiedLines(SessionIX))) = HighestImgADrawNumber
                        Draw(SessionIX, FewestOccupiedLines(SessionIX), _
                                      NumLines(SessionIX, FewestOccupiedLines(SessionIX))) = ""
                    Next SessionIX
                End If


            Case Else
                ' Reached only for an invalid ChangeType, which is already reported above; this
                ' second message appears only under tpAutoTest.
                If tpAutoTest Then
                    MsgBox("Internal Error in BringForewardChangesToDraw")
                End If

        End Select

    End Sub

    Private Sub BringForewardChangesToOSS()
        ' No action, OSSs are saved when requested, but are
        ' recreated later instead of being updated.
    End Sub

    Private Sub BringForewardChangesToGrandPrix(ByVal slot As String)
        ' No action: the program has no Grand Prix form holding its own copy of the participants.
        ' Flags are read from Comp whenever they are displayed or printed.
    End Sub

    ''' <summary>
    ''' Writes the competition data to sp_CompFileName and only afterwards sets slot 3 of
    ''' FormIsSaved, the same index VerifyData uses in FormHasMandentoryData; if the write throws,
    ''' the flag stays as it was.
    ''' </summary>
    Private Sub SaveDefaultMandentoryValues()

        ' Save Session CompetitionData

        WriteCompFile(sp_CompFileName)
        ' Set this form's (tabpage's) IsSaved flag True
        FormIsSaved(3) = True
    End Sub

    ''' <summary>
    ''' Everything depends on whether TotNumTPIs() is positive: that sets this form's mandatory-data
    ''' flag, enables the delete, sort and print buttons and shows both data panels, or does the
    ''' reverse when the count is zero.
    ''' </summary>
    Private Sub VerifyData()
        ' set the form's stored mandentory field status
        'Form's Mandentory Fields: First Entered TPI
        Dim RetBo As Boolean = False
        If TotNumTPIs() > 0 Then
            RetBo = True
        End If

        If RetBo Then
            FormHasMandentoryData(1, 3) = True
        Else
            FormHasMandentoryData(1, 3) = False
        End If
        ' Define visibility of visual elements

        If RetBo Then
            ' Enable menu items
            btn_DeleteDisplayedTPI.Enabled = True
            btn_DeleteAll.Enabled = True
            btn_Sort.Enabled = True
            btn_PrintShort.Enabled = True
            btn_PrintPDFLong.Enabled = True
            btn_PrtParents.Enabled = True
            btn_PrtAddInfo.Enabled = True
            btn_PrintStartList.Enabled = True
            btn_PrintMasterList.Enabled = True
            ' The manual flag button is only touched when national flags are in use; otherwise its
            ' state is left unchanged.
            If UseNationalFlags Then btn_AttachFlagManually.Enabled = True

        Else
            ' Disable and ability to make changes
            btn_DeleteDisplayedTPI.Enabled = False
            btn_DeleteAll.Enabled = False
            btn_Sort.Enabled = False
            btn_PrintShort.Enabled = False
            btn_PrintPDFLong.Enabled = False
            btn_PrtParents.Enabled = False
            btn_PrtAddInfo.Enabled = False
            btn_PrintStartList.Enabled = False
            btn_PrintMasterList.Enabled = False
            If UseNationalFlags Then btn_AttachFlagManually.Enabled = False
        End If

        If RetBo Then
            ' Enable buttons and data fields
            pnl_FormDataButtons.Visible = True
            pnl_FormDataInfo.Visible = True
        Else
            ' Disable buttons and data fields
            ' Because the Selection of competitioinData does not exist.
            pnl_FormDataButtons.Visible = False
            pnl_FormDataInfo.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Only warns the user; no name is changed and the caller gets no result back.
    ''' </summary>
    Private Sub VerifyUnitNamesIntegrity()
        ' Check that there are no empty UnitNames
        ' Check that there are no duplicate UnitNames
        Dim NumEmpty As Integer = 0
        For Each UnitId In AllUnitIDs()
            If String.IsNullOrEmpty(UnitName(UnitId)) Then NumEmpty = NumEmpty + 1
        Next
        If NumEmpty > 0 Then
            Dim Title As String = "Empty UnitNames"
            Dim Msg1 As String = "There are " & NumEmpty & " " & _
                    DisplayTypePlural() & " that does not have names." & _
                     CrLf & CrLf
            Dim Msg2 As String = "It is important that these " & _
                     DisplayTypePlural() & " are given an unique name " & _
                    "before proceeding to the Draw and the Online Score Sheets."
            gpMsgBox(Msg1 & Msg2, Title, gpMsgBoxButtons.OK, _
                              gpMsgBoxIcon.Warning, 1)

        End If

        ' Every ordered pair of different IDs is compared, so two units sharing a name add it
        ' twice and three add it six times; Distinct below reduces these to one entry each. The
        ' work grows with the square of the unit count.
        Dim Diff As New List(Of String)
        For Each UnitId1 In AllUnitIDs()
            For Each UnitId2 In AllUnitIDs()
                If UnitId1 <> UnitId2 Then
                    If UnitName(UnitId1) = UnitName(UnitId2) Then
                        Diff.Add(UnitName(UnitId1))
                    End If
                End If
            Next
        Next
        If Diff.Count > 0 Then
            ' Distinct keeps first-seen order; no sort is applied.
            Dim SortedDiff As List(Of String) = Diff.Distinct.ToList

            ' Starts as Nothing; the & operator treats Nothing as an empty string, so the first
            ' name is appended directly.
            Dim DuplNames As String = Nothing
            For IX = 0 To SortedDiff.Count - 1
                DuplNames = DuplNames & SortedDiff(IX) & CrLf
            Next
            DuplNames = DuplNames & CrLf
            Dim Title As String = "Duplicate UnitNames"
            Dim Msg1 As String = "The following " & _
                    DisplayTypePlural() & " have one or more duplicate names." & _
                     CrLf & CrLf
            Dim Msg2 As String = "It is important that these duplicates are deleted or renamed " & _
                    "before proceeding to the Draw and the Online Score Sheets."

            gpMsgBox(Msg1 & DuplNames & Msg2, Title, gpMsgBoxButtons.OK, _
                              gpMsgBoxIcon.Warning, 1)

        End If


    End Sub
#End Region


    End Class
