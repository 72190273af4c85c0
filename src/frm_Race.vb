' Sets up the race page of a competition. It lays out the control area, fills the per-class race
' boxes and tie-break boxes from Comp, and saves, lists, loads and deletes race-list files on
' disk. Load fills every control and collects stored races missing from the race lists. Shown
' shows the window and reports those missing races. A race-list file name starts with a
' seven-character code from GetRacelistFileNamePrefix, then one ConvertToHex character per class,
' padded to 13 characters, then the user's name. ReSetNumRaces copies the race counts from the
' count boxes back into Comp and recomputes MaxNumRaces.
Imports System.IO

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works together with rbtn_ReverseOrder. Load disables both buttons when
    ''' Comp.UseSwapRacesInEvenHeats is 0 and checks one of them otherwise.
    ''' </summary>
    Friend WithEvents rbtn_Swap As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' A balloon tooltip only for the two control buttons, kept apart from ttip_ToolTip so it can
    ''' carry its own title and a 20-second display time, both set in ApplyLanguage.
    ''' </summary>
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Private WithEvents btn_CreateRaceList As System.Windows.Forms.Button
    Friend WithEvents pnl_Buttons As System.Windows.Forms.Panel
    Friend WithEvents bgw_DownloadUpdateOfficialRaces As System.ComponentModel.BackgroundWorker
    Friend WithEvents btn_CtrlLow As System.Windows.Forms.Button
    Friend WithEvents lbl_FormID As System.Windows.Forms.Label

    ''' <summary>
    ''' Builds the race grid and the control area, then shows the stored race setup. A race form
    ''' never saved is first given the start-up defaults (race type and races per class) and saved
    ''' once through SaveDefaultMandentoryValues. Redraw of the MDI area stays off until Shown.
    ''' </summary>
    Private Sub frm_Race_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'frm_Race_Load
        Dim RC, RN As Integer

        ' Sent before any font, layout or box creation, so none of the work below is painted
        ' piecemeal.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)

        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)
        ' KeyPreview lets the form's own key handlers see keystrokes before the focused control
        ' does.
        Me.KeyPreview = True
        Me.Text = ""

        InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

        ApplyLanguage()

        ' Defaults apply only to a form that was never saved; a saved form keeps what Comp already
        ' holds. The defaults are written after ClearComp460_Form2 runs, so they are what remains.
        If Comp.FormIsSaved(2) = False Then
            Comp.ClearComp460_Form2()
            Comp.RaceType = GlobVar.RaceType
            Comp.SpecifyRacesIndividualy = GlobConst.SpecifyRacesIndividualy
            ' Sessions, semi-finals and finals occupy consecutive class indexes in Comp.NumRaces,
            ' and each range gets its own default count.
            For RC = Comp.FirstSession To Comp.LastSession
                Comp.NumRaces(RC) = GlobVar.NumRacesSes
            Next
            For RC = Comp.FirstSemiFinal To Comp.LastSemiFinal
                Comp.NumRaces(RC) = GlobConst.NumRacesSemiFin
            Next
            For RC = Comp.FirstFinal To Comp.LastFinal
                Comp.NumRaces(RC) = GlobVar.NumRacesFin
            Next
        End If
        ' Copied to the form's own flag only after any defaults are written, so it holds either
        ' the stored or the default setting.
        SpecifyRacesIndividualy = Comp.SpecifyRacesIndividualy

        ' The boxes must be created first, because every loop below indexes cbox_Race,
        ' cbox_NumRacesIndividualy, chbox_AfinalOnly and chbox_SwapRacesInEvenHeats.
        CreateRaceBoxes()
        Define_gbox_NumRacesIndividualy()
        ReLoadRaceBoxItems2(Comp.RaceType)

        ' The general boxes offer the same counts as the per-class boxes.
        For Each cbox As ComboBox In New ComboBox() {cbox_NumRaceSes, cbox_NumRaceSemiFin, cbox_NumRaceFin}
            cbox.Items.Clear()
            ' For example, with sp_MinNumRaces 1 and sp_MaxNumRaces 12, each box lists 1 to 12 and
            ' MaxDropDownItems is 12, so the whole list shows without scrolling.
            For q As Integer = sp_MinNumRaces To sp_MaxNumRaces
                cbox.Items.Add(q.ToString)
            Next
            cbox.MaxDropDownItems = sp_MaxNumRaces - sp_MinNumRaces + 1
        Next
        ' The session box reads class 1. The semi-final and final boxes are filled only when such
        ' classes exist, each from the first class of its range.
        cbox_NumRaceSes.Text = CStr(Comp.NumRaces(1))
        If Comp.NumSemiFinals > 0 Then cbox_NumRaceSemiFin.Text = CStr(Comp.NumRaces(Comp.FirstSemiFinal))
        If Comp.NumFinals > 0 Then cbox_NumRaceFin.Text = CStr(Comp.NumRaces(Comp.FirstFinal))
        ' No ExecuteCode2 flag is raised here, so setting the controls below processes nothing.
        chbox_SpecifyIndividualy.Checked = Comp.SpecifyRacesIndividualy
        ' In individual mode, one count box per class is shown, from class 1 to TotSessions, and
        ' the three general boxes are disabled so they cannot be changed alongside.
        If Comp.SpecifyRacesIndividualy Then
            For RC = 1 To TotSessions
                cbox_NumRacesIndividualy(RC).Visible = True
                cbox_NumRacesIndividualy(RC).Text = CStr(Comp.NumRaces(RC))
            Next
            cbox_NumRaceSes.Enabled = False
            cbox_NumRaceSemiFin.Enabled = False
            cbox_NumRaceFin.Enabled = False
        End If

        ' A race type outside these four strings leaves all four buttons unchecked. The same holds
        ' below for a tie-break count outside 0 to 3.
        Select Case Comp.RaceType
            Case "Int" : rbtn_RaceType_Int.Checked = True
            Case "Dom" : rbtn_RaceType_Dom.Checked = True
            Case "Pony" : rbtn_RaceType_Pony.Checked = True
            Case "Cust" : rbtn_RaceType_Cust.Checked = True
        End Select

        Select Case Comp.NumTBRaces
            Case 0 : rbtn_NumTBRaces0.Checked = True
            Case 1 : rbtn_NumTBRaces1.Checked = True
            Case 2 : rbtn_NumTBRaces2.Checked = True
            Case 3 : rbtn_NumTBRaces3.Checked = True
        End Select

        ' A stored race that is no longer in the race file is added to its box and reported in Shown.
        For RC = 1 To TotSessions
            ' Only the first NumRaces(RC) boxes of each class are filled. An empty stored name is
            ' still written to its box, but it is never checked against the box's list.
            For RN = 1 To Comp.NumRaces(RC)
                If Comp.RaceName(RC, RN) <> "" Then AddMissingRaceToDropDownListPart1(cbox_Race(RC, RN), Comp.RaceName(RC, RN), AnyMissingRaces, MissingRaces)
                cbox_Race(RC, RN).Text = Comp.RaceName(RC, RN)
                ' Not every race slot has an A-final-only check box; slots without one are
                ' skipped.
                If chbox_AfinalOnly(RC, RN) IsNot Nothing Then chbox_AfinalOnly(RC, RN).Checked = Comp.AfinalOnly(RC, RN)
            Next
        Next
        ' Tie-break boxes are 1-based. Only the first NumTBRaces of them are filled, with the same
        ' missing-race check as the race boxes.
        For RN = 1 To Comp.NumTBRaces
            If Comp.TB_Race(RN) <> "" Then AddMissingRaceToDropDownListPart1(cbox_TieBreakRace(RN), Comp.TB_Race(RN), AnyMissingRaces, MissingRaces)
            cbox_TieBreakRace(RN).Text = Comp.TB_Race(RN)
        Next

        If Comp.UseSwapRacesInEvenHeats = 0 Then
            rbtn_Swap.Enabled = False
            rbtn_ReverseOrder.Enabled = False
        Else
            chbox_UseSwapRacesInEvenHeats.Checked = True
            ' A value of 1 means swapping per class: each class shows a check box that reflects
            ' SwapRacesInThisSession. Any other non-zero value selects reverse order, and the
            ' per-class boxes stay as they were.
            If Comp.UseSwapRacesInEvenHeats = 1 Then
                rbtn_Swap.Checked = True
                For RC = 1 To TotSessions
                    chbox_SwapRacesInEvenHeats(RC).Visible = True
                    chbox_SwapRacesInEvenHeats(RC).Checked = Comp.SwapRacesInThisSession(RC)
                    ' In auto-test runs, each box gets a numbered caption such as Swap1 instead of
                    ' the shared translated text, which makes every box's text unique.
                    If tpAutoTest Then
                        chbox_SwapRacesInEvenHeats(RC).Text = "Swap" & RC
                    Else
                        chbox_SwapRacesInEvenHeats(RC).Text = txtF02T162
                    End If
                Next
            Else
                rbtn_ReverseOrder.Checked = True
            End If
        End If

        ' These steps run only after all values are in place. ApplyLanguage2 needs the
        ' A-final-only boxes to exist, and the stored race-list names are filtered on the current
        ' race type and class counts.
        Sett_RaceBokser_Visible()
        ApplyLanguage2()
        ConfigCtrlArea()
        Read_All_Stored_RaceList_Names()
        VerifyData()

        ' This is the second check of the same flag. The first save comes last, after the controls
        ' show the defaults and VerifyData has run.
        If Comp.FormIsSaved(2) = False Then
            SaveDefaultMandentoryValues()
        End If

        ' Tagged BEFORE, this dump is taken once every control holds its loaded value.
        DumpNewUserInputControlInfoRace("BEFORE")
    End Sub

    Private Sub frm_Race_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        'frm_Race_Shown

        ApplyButtonStyle(btn_CtrlHigh)
        ApplyButtonStyle(btn_CtrlLow)
        btn_CtrlHigh.Font = GlobConst.CtrlButtonFont
        btn_CtrlLow.Font = GlobConst.CtrlButtonFont

        ' The timer handlers are attached in Shown, which a form raises only the first time it is
        ' displayed, so each handler is attached once.
        AddHandler tmr_MoveDataPanelUp.Tick, AddressOf handler_MoveDataPanelUp_Tick
        AddHandler tmr_MoveDataPanelDown.Tick, AddressOf handler_MoveDataPanelDown_Tick
        AddHandler tmr_Blink.Tick, AddressOf MovePanel.Blink


        ' Setting Minimized before Maximized makes the maximize a real state change, even if the
        ' form was already maximized.
        Me.ControlBox = False
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized

        ' The loading flag is cleared after the window-state changes and before the MDI client is
        ' repainted.
        sp_FormIsLoading(FormNum.Race) = False

        SendMessage(MyMdiClient.Handle, 11, -1, 0)

        MyMdiClient.Refresh()

        ' The missing-race message appears only now, once the form is visible and painted.
        ' MissingRaces holds one race per line, as built during Load.
        If AnyMissingRaces Then
            AddMissingRaceToDropDownListPart2(MissingRaces)
        End If
    End Sub

    Private Sub frm_Race_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        'frm_Race_Activated
        sp_ActiveFormNum = FormNum.Race
        F0.UpdateMainMenuItems9()
        If tpAutoTest Then spDumpWhenBroughtToFront = False
        spSuppressRebuildOfPanels = False

        ' In auto-test runs, a marker file is overwritten with the form code 02 each time the form
        ' is activated.
        If tpAutoTest Then
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False)
                sw.WriteLine("02")
            End Using
        End If
    End Sub


    Private Sub ApplyLanguage()
        'ApplyLanguage

        ConfigureMainFormHeading(lbl_Heading)

        lbl_Heading.Text = txtF02T100

        gbox_RaceListStore.Text = txtF02T110
        lbl_ChooseRaceList.Text = txtF02T111
        ' In auto-test runs, the save button keeps whatever caption it already had, and the finals
        ' label gets a fixed text instead of the translated one.
        If Not tpAutoTest Then btn_SaveRaceList.Text = txtComT001
        btn_RenameRaceList.Text = txtComT014
        btn_DeleteRaceList.Text = txtComT015

        gbox_NumRaces.Text = txtF02T120
        lbl_NumRaceSes.Text = txtF02T121
        lbl_NumRaceSemiFin.Text = txtF02T122
        If Not tpAutoTest Then
            lbl_NumRaceFin.Text = txtF02T123
        Else
            lbl_NumRaceFin.Text = "Finalx:"
        End If
        chbox_SpecifyIndividualy.Text = txtF02T124
        gbox_RaceType.Text = txtF02T130
        rbtn_RaceType_Int.Text = txtF02T131
        rbtn_RaceType_Dom.Text = txtF02T132
        rbtn_RaceType_Pony.Text = txtF02T133
        rbtn_RaceType_Cust.Text = txtF02T134
        btn_PrintRaces.Text = txtF02T140
        btn_PrintEquipment.Text = txtF02T141
        btn_UploadRaceList.Text = txtF02T142
        btn_DeleteAll.Text = txtF02T143

        gbox_NumTBRaces.Text = txtF02T150
        rbtn_NumTBRaces0.Text = txtF02T151
        rbtn_NumTBRaces1.Text = txtComT101
        rbtn_NumTBRaces2.Text = txtComT102
        rbtn_NumTBRaces3.Text = txtComT103

        gbox_RaceSwapping.Text = "Race Swapping"
        chbox_UseSwapRacesInEvenHeats.Text = txtF02T161
        rbtn_Swap.Text = txtF02T162
        rbtn_ReverseOrder.Text = txtF02T163


        ' AutoPopDelay is in milliseconds: the tie-break tooltips stay for 30 seconds and the
        ' control-button tooltips for 20.
        ttip_ToolTip.IsBalloon = True
        ttip_ToolTip.AutoPopDelay = 30000
        ttip_ToolTip.SetToolTip(rbtn_NumTBRaces0, txtF02T700)
        ttip_ToolTip.SetToolTip(rbtn_NumTBRaces1, txtF02T701)
        ttip_ToolTip.SetToolTip(rbtn_NumTBRaces2, txtF02T702)
        ttip_ToolTip.SetToolTip(rbtn_NumTBRaces3, txtF02T703)

        ttip_CtrlButton.IsBalloon = True
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"
        ttip_CtrlButton.SetToolTip(btn_CtrlHigh, ShowControlsMsgHigh)
        ttip_CtrlButton.SetToolTip(btn_CtrlLow, ShowControlsMsgLow)

    End Sub

    Private Sub ApplyLanguage2()
        'ApplyLanguage2
        For RC As Integer = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            ' Final classes start after the sessions and semi-finals. For example, with 3
            ' sessions, 1 semi-final and 2 finals, these are classes 5 and 6. Each race slot in
            ' those classes gets the A-final-only tooltip.
            For RN As Integer = 1 To Comp.NumRaces(RC)
                ttip_ToolTip.SetToolTip(chbox_AfinalOnly(RC, RN), txtF02T704)
            Next
        Next
    End Sub


    Private Sub ConfigCtrlArea()
        'ConfigCtrlArea 
        'Configure everything in the control area

        If tpAutoTest Then
            btn_CreateRaceList.Visible = True
        Else
            btn_CreateRaceList.Visible = False
        End If

        Dim TitleFont As System.Drawing.Font
        Dim RaceHeadingFont As System.Drawing.Font
        Dim ButtonFont As System.Drawing.Font
        TitleFont = New Drawing.Font("Arial", 12, (FontStyle.Bold Or FontStyle.Italic))
        RaceHeadingFont = New Drawing.Font("Arial", 10, (FontStyle.Bold Or FontStyle.Italic))
        ButtonFont = New Drawing.Font("Arial", 12, (FontStyle.Bold Or FontStyle.Italic))

        Dim Margin As Integer = 15
        Dim Sep As Integer = 15
        Dim ColProp_01 As Integer = 32
        Dim ColProp_02 As Integer = 19
        Dim ColProp_03 As Integer = 16
        Dim ColProp_04 As Integer = 14
        Dim ColProp_05 As Integer = 19
        ' The five column shares are percentages and must total 100 (32+19+16+14+19 = 100).
        ' Auto-test runs warn if an edit breaks this.
        Dim ColPropTotSum As Integer = ColProp_01 + ColProp_02 + ColProp_03 + ColProp_04 + ColProp_05
        If tpAutoTest And Not (ColPropTotSum = 100) Then
            MsgBox("Internal Error: Total is not 100, TotSum = " & ColPropTotSum)
        End If
        ' Worked example: a 1000-pixel control panel leaves 1000 - 30 - 75 = 895 pixels. The
        ' race-list box then gets Floor(895*32/100) = 286 and the race-count box gets
        ' Floor(895*19/100) = 170.
        Dim AvailHorzSize As Integer = pnl_FormCtrl.Width - 2 * Margin - 5 * Sep
        gbox_RaceListStore.Width = Math.Floor(AvailHorzSize * ColProp_01 / 100)
        gbox_NumRaces.Width = Math.Floor(AvailHorzSize * ColProp_02 / 100)
        gbox_RaceType.Width = Math.Floor(AvailHorzSize * ColProp_03 / 100)
        gbox_NumTBRaces.Width = Math.Floor(AvailHorzSize * ColProp_04 / 100)
        gbox_RaceSwapping.Width = Math.Floor(AvailHorzSize * ColProp_05 / 100)

        ' Only the race-list box sits below the heading. The other four groups start Margin pixels
        ' from the top, each placed Sep pixels to the right of the previous one.
        gbox_RaceListStore.Location = New Point(Margin, lbl_Heading.Location.Y + lbl_Heading.Height + Sep)
        gbox_NumRaces.Location = New Point(gbox_RaceListStore.Location.X + gbox_RaceListStore.Width + Sep, Margin)
        gbox_RaceType.Location = New Point(gbox_NumRaces.Location.X + gbox_NumRaces.Width + Sep, Margin)
        gbox_NumTBRaces.Location = New Point(gbox_RaceType.Location.X + gbox_RaceType.Width + Sep, Margin)
        gbox_RaceSwapping.Location = New Point(gbox_NumTBRaces.Location.X + gbox_NumTBRaces.Width + Sep, Margin)
        ' The per-class count box goes under the race-list box. The button panel fills the row
        ' under the race-type box, out to the control panel's right margin.
        gbox_NumRacesIndividualy.Location = New Point(Margin, gbox_RaceListStore.Location.Y + gbox_RaceListStore.Height + Sep)
        pnl_Buttons.Width = pnl_FormCtrl.Width - gbox_RaceType.Location.X - Margin
        pnl_Buttons.Height = 40
        pnl_Buttons.Location = New Point(gbox_RaceType.Location.X, gbox_RaceType.Location.Y + gbox_RaceType.Height + Sep)

        'Set the Font of group boxes.
        gbox_RaceListStore.Font = TitleFont
        lbl_ChooseRaceList.Font = RaceHeadingFont
        cbox_ChooseRaceList.Font = RaceHeadingFont
        btn_SaveRaceList.Font = RaceHeadingFont
        btn_RenameRaceList.Font = RaceHeadingFont
        btn_DeleteRaceList.Font = RaceHeadingFont

        gbox_NumRaces.Font = TitleFont
        lbl_NumRaceSes.Font = RaceHeadingFont
        cbox_NumRaceSes.Font = RaceHeadingFont
        lbl_NumRaceSemiFin.Font = RaceHeadingFont
        cbox_NumRaceSemiFin.Font = RaceHeadingFont
        lbl_NumRaceFin.Font = RaceHeadingFont
        cbox_NumRaceFin.Font = RaceHeadingFont
        chbox_SpecifyIndividualy.Font = RaceHeadingFont
        gbox_RaceType.Font = TitleFont
        rbtn_RaceType_Int.Font = RaceHeadingFont
        rbtn_RaceType_Dom.Font = RaceHeadingFont
        rbtn_RaceType_Cust.Font = RaceHeadingFont
        rbtn_RaceType_Pony.Font = RaceHeadingFont

        gbox_NumTBRaces.Font = TitleFont
        rbtn_NumTBRaces0.Font = RaceHeadingFont
        rbtn_NumTBRaces1.Font = RaceHeadingFont
        rbtn_NumTBRaces2.Font = RaceHeadingFont
        rbtn_NumTBRaces3.Font = RaceHeadingFont

        gbox_RaceSwapping.Font = TitleFont
        chbox_UseSwapRacesInEvenHeats.Font = RaceHeadingFont
        rbtn_Swap.Font = RaceHeadingFont
        rbtn_ReverseOrder.Font = RaceHeadingFont

        pnl_Buttons.BorderStyle = BorderStyle.None
        btn_PrintRaces.Font = ButtonFont
        btn_PrintEquipment.Font = ButtonFont
        btn_DeleteAll.Font = ButtonFont
        btn_UploadRaceList.Font = ButtonFont

        ' The four buttons are equal, with 10-pixel gaps; the three gaps take 30 pixels. A
        ' 600-pixel panel gives (600-30)/4 = 142.5, which becomes 142 when stored in an Integer.
        Dim NewButtonWidth As Integer = (pnl_Buttons.Width - 30) / 4
        Dim NewButtonHeight As Integer = pnl_Buttons.Height
        btn_PrintRaces.Size = New Size(NewButtonWidth, NewButtonHeight)
        btn_PrintEquipment.Size = New Size(NewButtonWidth, NewButtonHeight)
        btn_DeleteAll.Size = New Size(NewButtonWidth, NewButtonHeight)
        btn_UploadRaceList.Size = New Size(NewButtonWidth, NewButtonHeight)
        btn_PrintRaces.Location = New Point(0, 0)
        btn_PrintEquipment.Location = New Point(NewButtonWidth + 10, 0)
        btn_DeleteAll.Location = New Point(NewButtonWidth + 10 + NewButtonWidth + 10, 0)
        btn_UploadRaceList.Location = New Point(NewButtonWidth + 10 + NewButtonWidth + 10 + NewButtonWidth + 10, 0)
        ApplyButtonStyle(btn_PrintRaces)
        ApplyButtonStyle(btn_PrintEquipment)
        ApplyButtonStyle(btn_DeleteAll)
        ApplyButtonStyle(btn_UploadRaceList)

        'This is for race numbers when specified individually.
        gbox_NumRacesIndividualy.Font = TitleFont
        For RC As Integer = 1 To Comp.TotNumSessions()
            cbox_NumRacesIndividualy(RC).Font = RaceHeadingFont
            chbox_SwapRacesInEvenHeats(RC).Font = RaceHeadingFont
        Next
    End Sub

    Private Sub ConfigCtrlArea_OLD()
        'Do not use this anymore.
        MsgBox("Do not use")
    End Sub

    Private Sub btn_SaveRaceList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SaveRaceList.Click
        'btn_SaveRaceList_Click Save a Racelist

        Dim NewCompNameRead As String
        Dim aShortName As String
        ' InputBox returns an empty string on Cancel, so Cancel or a blank name saves nothing. The
        ' folder list is reread in every case.
        NewCompNameRead = InputBox("Enter the name of this new Race List and press OK...", "Save Race List")
        If NewCompNameRead.Trim() <> "" Then
            ' The entered name plus .dat becomes the part after the 13-character code that
            ' SaveRacesToFile builds.
            aShortName = NewCompNameRead & ".dat"
            SaveRacesToFile(aShortName)
        End If
        Read_All_Stored_RaceList_Names()
    End Sub

    Private Sub btn_RenameRaceList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_RenameRaceList.Click
        'btn_RenameRaceList_Click
        MsgBox("Race lists can not be renamed in this version.")
    End Sub

    Private Sub btn_DeleteRaceList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DeleteRaceList.Click
        'btn_DeleteRaceList_Click
        If DeleteOneFile(RaceListStoreCurFilename) Then
            Read_All_Stored_RaceList_Names()
            MsgBox("Race List (" & RaceListStoreCurFilename & ") has been deleted.")
            cbox_ChooseRaceList.Text = ""
        Else
            MsgBox("Not possible to delet the Race List file.")
        End If
    End Sub

    Private Sub Read_All_Stored_RaceList_Names()
        'Read_All_Stored_RaceList_Names
        'Read all stored race list file names that match the current competition.

        Dim NumRecordsTot As Integer = 0
        Dim i As Integer
        Dim RacelistStoreAllFilenamesShort As String()

        Dim NumRecordsTot2 As Integer = 0
        Dim NumFilesFound As Integer = 0

        Dim ReturnedFileNames(0) As String
        If gbox_RaceListStore.Enabled Then
            cbox_ChooseRaceList.Items.Clear()
            cbox_ChooseRaceList.Text = ""
        End If

        Dim FileNamePrefix As String
        Try
            ' NumFilesFound holds the last index, not the count: 3 files give 2. A failed read
            ' gives -1, so the matching loop below does not run.
            ReturnedFileNames = Directory.GetFiles(spRaceListFolder)
            NumFilesFound = ReturnedFileNames.Length - 1
        Catch ex As Exception
            NumFilesFound = -1
            MsgBox("Not possible to read the Race List folder (" & spRaceListFolder & "): " & ex.Message)
        End Try
        ' The array is first sized for every file in the folder, then cut down to the matches
        ' after the loop.
        ReDim RaceListStoreAllFilenames(NumFilesFound)
        FileNamePrefix = GetRacelistFileNamePrefix(Comp.Type, Comp.RaceType, Comp.NumSessions, Comp.NumSemiFinals, Comp.NumFinals)
        'Get prefix string for the corrent CompName.
        For i = 0 To NumFilesFound
            ' A file matches when the first seven characters of its name equal the code for the
            ' current competition type, race type and class counts. The race counts that follow
            ' are not compared, so lists with other per-class counts are offered too.
            If Microsoft.VisualBasic.Left$(FindFileName(ReturnedFileNames(i), True), 7) = FileNamePrefix Then
                RaceListStoreAllFilenames(NumRecordsTot) = ReturnedFileNames(i)
                NumRecordsTot = NumRecordsTot + 1
            End If
        Next
        NumRecordsTot2 = NumRecordsTot
        ReDim Preserve RaceListStoreAllFilenames(NumRecordsTot2 - 1)
        'Sorting
        Array.Sort(RaceListStoreAllFilenames)

        If NumRecordsTot2 > 0 Then
            RacelistStoreAllFilenamesShort = New String(NumRecordsTot2 - 1) {}
            For i = 0 To (NumRecordsTot2 - 1)
                RacelistStoreAllFilenamesShort(i) = FindFileName(RaceListStoreAllFilenames(i), True)
                ' Characters 1 to 13 are the coded part, so the box shows only the user's name
                ' with its .dat ending. For example, a file whose name ends in Club.dat after its
                ' 13 coded characters is listed as Club.dat.
                RacelistStoreAllFilenamesShort(i) = Mid(RacelistStoreAllFilenamesShort(i), 14)
                cbox_ChooseRaceList.Items.Add(RacelistStoreAllFilenamesShort(i).ToString)
            Next
            cbox_ChooseRaceList.MaxDropDownItems = 20
            gbox_RaceListStore.Enabled = True
        Else
            gbox_RaceListStore.Enabled = True
            btn_SaveRaceList.Enabled = True
        End If
    End Sub

    Public Sub ReadRacesFromFile_OLD(ByVal FileName As String)
        'ReadRacesFromFile_OLD
    End Sub

    ''' <summary>
    ''' Loads a race list written by SaveRacesToFile back into the race boxes and the first
    ''' tie-break box. FileName is a full path from RaceListStoreAllFilenames; xReadRaceListStore
    ''' looks in spRaceListFolder, so only the name is passed on. A stored list may hold another
    ''' race count per class than the competition; only races present in both are shown.
    ''' Comp.NumTBRaces is set to the list's count of tie-break races (one or none).
    ''' </summary>
    Public Sub ReadRacesFromFile(ByVal FileName As String)
        'ReadRacesFromFile
        Dim RC As Integer
        Dim RN As Integer
        Dim RaceIndex As Integer = 0
        Dim xFS As New xRaceListStore
        Dim ReadOK As Boolean

        xReadRaceListStore(FindFileName(FileName, False), xFS, ReadOK)
        If Not ReadOK Then Exit Sub

        ' Races are stored in one flat, 1-based array, class by class, as SaveRacesToFile wrote them.
        For RC = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For RN = 1 To xFS.NumRaces(RC)
                RaceIndex = RaceIndex + 1
                ' RaceIndex advances for every stored race even when its box is skipped, which
                ' keeps later classes aligned. For example, stored counts of 8 and 6 against
                ' competition counts of 6 and 6 skip stored races 7 and 8, and class 2 starts at
                ' index 9.
                If RN <= Comp.NumRaces(RC) Then cbox_Race(RC, RN).Text = xFS.Races(RaceIndex)
            Next
        Next
        ' The slot after the last race holds the tie-break race, empty when the list has none.
        RaceIndex = RaceIndex + 1
        cbox_TieBreakRace(1).Text = xFS.Races(RaceIndex)
        Comp.NumTBRaces = If(xFS.Races(RaceIndex) = "", 0, 1)
        ' Run last, once NumTBRaces reflects the loaded list.
        Sett_RaceBokser_Visible()
    End Sub

    Public Sub SaveRacesToFile(ByVal FileNameSuffix As String)
        'SaveRacesToFile
        'Save all sessions and race info to file.
        Dim RC As Integer
        Dim RN As Integer
        Dim RaceIndex As Integer = 0
        Dim xFS As New xRaceListStore
        Dim ErrMsg As Boolean
        ' The session, semi-final and final counts are joined as text; for example, 3, 1 and 2
        ' give 312.
        xFS.SessionsFinals = Comp.NumSessions & Comp.NumSemiFinals & Comp.NumFinals

        ' Read NumRacesIndividualy into the file.
        For RC = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            ' The race counts come from Comp, not from the count boxes.
            xFS.NumRaces(RC) = Comp.NumRaces(RC)
        Next
        ' Read Race and Tie Break names  into the file.
        For RC = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For RN = 1 To Comp.NumRaces(RC)
                ' Flat layout: with counts of 6, 6 and 4, the races go to indexes 1-6, 7-12 and
                ' 13-16, and the tie-break race goes to 17.
                RaceIndex = RaceIndex + 1
                xFS.Races(RaceIndex) = cbox_Race(RC, RN).Text
            Next
        Next
        RaceIndex = RaceIndex + 1
        ' Only the first tie-break box is stored, whatever NumTBRaces is.
        xFS.Races(RaceIndex) = cbox_TieBreakRace(1).Text

        Dim FirstSevenCharsInSaveName As String
        FirstSevenCharsInSaveName = GetRacelistFileNamePrefix(Comp.Type, Comp.RaceType, Comp.NumSessions, Comp.NumSemiFinals, Comp.NumFinals)
        For RC = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            ' Adds one character per class; ConvertToHex maps 0 to 35 onto digits and then
            ' letters.
            FirstSevenCharsInSaveName = FirstSevenCharsInSaveName & ConvertToHex(Comp.NumRaces(RC))
        Next
        'Convert number of races to Hex to save one character.
        xWriteRaceListStore(Microsoft.VisualBasic.Left(FirstSevenCharsInSaveName & "______", 13) & FileNameSuffix, xFS, ErrMsg)

    End Sub

    Public Sub SaveRacesToFile_OLD(ByVal FileNameSuffix As String)
        ' Do not use anymore.
    End Sub

    Private Function GetRacelistFileNamePrefix(ByVal CompType As String, ByVal RaceType As String, ByVal NumSes As String, ByVal NumSemFin As String, ByVal NumFin As String) As String
        'GetRacelistFileNamePrefix
        'First seven characters:
        '1. Literal "RL" (two characters)
        '2. Competition type, such as I, C, D, ...
        '3. Race type, I, D, ...
        '4. Number of sessions, one character 0-9, A-Z
        '5. Number of semi-finals, one character 0-9, A-Z
        '6. Number of finals, one character 0-9, A-Z
        'Then after these seven characters in the actual FileName follows the Number of races in hex.
        'By adding a set of 6 underscore after and then take out the 13 first characters.
        'Finally the CompName is Added.
        Dim Temp As String = "RL" & Microsoft.VisualBasic.Left(CompType, 1) & Microsoft.VisualBasic.Left(RaceType, 1) & NumSes & NumSemFin & NumFin
        Return Temp
    End Function

    Private Function ConvertToHex(ByVal Number As Integer) As String
        'ConvertToHex
        Dim ReturnValue As String
        ' Maps 0-35 to one character, digits first and then A-Z; for example, 12 gives C and 20
        ' gives K. Any other value shows an error box.
        Select Case Number
            Case 0 To 9
                ReturnValue = CStr(Number)
            Case 10
                ReturnValue = "A"
            Case 11
                ReturnValue = "B"
            Case 12
                ReturnValue = "C"
            Case 13
                ReturnValue = "D"
            Case 14
                ReturnValue = "E"
            Case 15
                ReturnValue = "F"
            Case 16
                ReturnValue = "G"
            Case 17
                ReturnValue = "H"
            Case 18
                ReturnValue = "I"
            Case 19
                ReturnValue = "J"
            Case 20
                ReturnValue = "K"
            Case 21
                ReturnValue = "L"
            Case 22
                ReturnValue = "M"
            Case 23
                ReturnValue = "N"
            Case 24
                ReturnValue = "O"
            Case 25
                ReturnValue = "P"
            Case 26
                ReturnValue = "Q"
            Case 27
                ReturnValue = "R"
            Case 28
                ReturnValue = "S"
            Case 29
                ReturnValue = "T"
            Case 30
                ReturnValue = "U"
            Case 31
                ReturnValue = "V"
            Case 32
                ReturnValue = "W"
            Case 33
                ReturnValue = "X"
            Case 34
                ReturnValue = "Y"
            Case 35
                ReturnValue = "Z"
            Case Else
                MsgBox("Error in ConvertToHex")
        End Select
        'Temp only
        If Number >= 0 And Number <= 9 Then
            ReturnValue = CStr(Number)
        End If
        If Number = 10 Then ReturnValue = "A"
        If Number = 11 Then ReturnValue = "B"
        If Number = 12 Then ReturnValue = "C"
        If Number = 13 Then ReturnValue = "D"
        If Number = 14 Then ReturnValue = "E"
        If Number = 15 Then ReturnValue = "F"
        Return ReturnValue
    End Function

    Private Function EvenRaces(ByVal NumRaces() As Integer) As Boolean
        'NumSesEvenOdd
        'Return TRUE if even
        Dim i As Integer
        ' True only when every session has the same count as session 1 and, with exactly two
        ' finals, the two classes right after the sessions also match. For example, sessions with
        ' 6, 6 and 5 races give False.
        EvenRaces = True
        i = NumRaces(1)
        For i = 2 To Comp.NumSessions
            If NumRaces(1) <> NumRaces(i) Then EvenRaces = False
        Next i
        If Comp.NumFinals = 2 Then
            If NumRaces(Comp.NumSessions + 1) <> NumRaces(Comp.NumSessions + 2) Then
                EvenRaces = False
            End If
        End If
    End Function

    Private Sub AddMissingRaceToDropDownListPart1(ByRef raceBox As System.Windows.Forms.ComboBox, ByVal newRace As String, ByRef foundMissingRaces As Boolean, ByRef missingRaceList As String)
        Dim strTemp As String
        Dim match As Boolean = False
        'First find out that its really is a missing race.
        For Each item In raceBox.Items 'find in the string array of names, temp needed!
            strTemp = item
            If strTemp = newRace Then
                match = True
                Exit For
            End If
        Next
        'Add the missing race to the list of possible race to choose from.
        If match = False Then
            raceBox.Items.Add(newRace)
            foundMissingRaces = True
            missingRaceList = missingRaceList & newRace & vbCrLf
        End If
    End Sub

    Private Sub AddMissingRaceToDropDownListPart2(ByVal missingRaceList As String)
        Dim Caption As String = "Missing Races"
        Dim MsgTemp1 As String = "The following race(s) read from file is/are missing in your official race list." & vbCrLf & vbCrLf
        Dim MsgTemp2 As String = "The missing races are:" & vbCrLf
        Dim MsgTemp3 As String = missingRaceList & vbCrLf
        Dim MsgTemp4 As String = "Please consider to add these race(s) to your official race list," & vbCrLf & _
                                 "(Main Menu: File - Configure Races)."
        ' All collected missing races are shown together in one message with an OK button.
        gpMsgBox(MsgTemp1 & MsgTemp2 & MsgTemp3 & MsgTemp4, Caption, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
    End Sub

    Private Sub ReSetNumRaces()
        Dim RC As Integer
        ' In general mode, all sessions share the session box, the semi-final class takes the
        ' semi-final box only when there is exactly one, and every final class takes the final
        ' box. Box text is converted to Integer on assignment, so the boxes must hold numbers.
        If chbox_SpecifyIndividualy.Checked = False Then
            'General spefified number.
            For RC = 1 To Comp.NumSessions
                Comp.NumRaces(RC) = cbox_NumRaceSes.Text
            Next
            If Comp.NumSemiFinals = 1 Then Comp.NumRaces(Comp.NumSessions + 1) = cbox_NumRaceSemiFin.Text
            If Comp.NumFinals >= 1 Then
                For RC = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
                    Comp.NumRaces(RC) = cbox_NumRaceFin.Text
                Next
            End If
        Else
            'Individualy specifed number 
            For RC = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
                Comp.NumRaces(RC) = cbox_NumRacesIndividualy(RC).Text
            Next
        End If
        'Find maximum number of races for all sessions in the competition.
        Comp.MaxNumRaces = Comp.NumRaces(1)
        For RC = 2 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            If Comp.MaxNumRaces < Comp.NumRaces(RC) Then Comp.MaxNumRaces = Comp.NumRaces(RC)
        Next
    End Sub
End Class
