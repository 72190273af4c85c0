' Prepares and shows the draw form: it sizes heats and lines, fills the name and number text boxes
' from the shared Comp object, and reports the competition layout in an info box. Load runs with
' MDI painting switched off and relies on a loading flag set beforehand. It first seeds defaults
' when slot 4 of Comp.FormIsSaved is False, or restores the saved draw otherwise, then builds the
' controls. Shown clears that loading flag, turns painting back on and hides the draw-progress
' groups. Activated marks slot 4 as the active form. Every step reads and writes the same Comp
' state, which other forms share by slot number.
Imports ElteLix.M2
Imports ElteLix.M3b
Imports ElteLix.M4
Imports ElteLix.M10
Imports ElteLix.M11
Imports ElteLix.M12
Imports ElteLix.M15
Imports ElteLix.M20

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_Background As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Foreground As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Update As System.Windows.Forms.Button
    Friend WithEvents gbox_Weighting As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_2times As System.Windows.Forms.Label
    Friend WithEvents lbl_3times As System.Windows.Forms.Label
    Friend WithEvents lbl_4times As System.Windows.Forms.Label
    Friend WithEvents cbox_2times As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_3times As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_4times As System.Windows.Forms.ComboBox
    Friend WithEvents tbox_HelpDrawQuality As System.Windows.Forms.TextBox
    Friend WithEvents tbox_HelpDrawRules As System.Windows.Forms.TextBox
    Friend WithEvents gbox_ValPriority As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_PriBalanced As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_PriRule2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_PriRule1 As System.Windows.Forms.RadioButton
    Friend WithEvents tmr_NewDrawCompleted As System.Windows.Forms.Timer
    Friend WithEvents btn_AnalyseDraw As System.Windows.Forms.Button
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents btn_SelectHighQualityDraw As System.Windows.Forms.Button
    Friend WithEvents lbl_FormID As System.Windows.Forms.Label
    Friend WithEvents pnl_Buttons As System.Windows.Forms.Panel
    Friend WithEvents btn_CtrlLow As System.Windows.Forms.Button
    Friend WithEvents btn_CtrlHigh As System.Windows.Forms.Button

    ''' <summary>
    ''' Participant names indexed from 1, so element 0 stays unused. Load fills it in the order of
    ''' Comp.AllUnitIDs.
    ''' </summary>
    Private PartisipantName() As String

    ''' <summary>
    ''' Text boxes keyed by cKey(session, heat, line). The dictionary indexer throws
    ''' KeyNotFoundException for a missing key, so a box must exist for every slot before saved
    ''' values are written into it.
    ''' </summary>
    Private tbox2_DrawNumber As New Dictionary(Of String, TextBox)
    Private tbox2_DrawName As New Dictionary(Of String, TextBox)

    Private btn_AHK1 As Button
    Private btn_AHK2 As Button

    Private List As ArrayList

    ''' <summary>
    ''' True when the saved draw has heats with different line counts. It is only recomputed on the
    ''' saved path of Load.
    ''' </summary>
    Private EasyHeats As Boolean

    Private WithEvents DrawClass As BackgroundDrawClass


    ''' <summary>
    ''' Local copy of Comp.IMGADrawPartsDone, taken when a saved IMGA draw is restored.
    ''' </summary>
    Private lcIMGADrawPartsDone As Integer

    Private tmr_MoveDataPanelUp As New Timer
    Private tmr_MoveDataPanelDown As New Timer


    Private Sub frm_Draw_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim sX As String
        Dim I As Integer
        Dim J As Integer

        Dim I1 As Integer
        Dim I2 As Integer
        Dim I3 As Integer
        Dim I4 As Integer
        Dim I5 As Integer
        Dim I6 As Integer

        ' Stops the MDI client from repainting while controls are built and filled. Shown sends
        ' the matching True message and refreshes, so both handlers must run for the screen to
        ' draw again.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, False, 0)

        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)

        Me.KeyPreview = True

        Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Normal

        ' Callers set this loading flag before the form loads. Shown clears it, so a False value
        ' here means the expected order was not kept.
        If sp_FormIsLoading(4) = False Then
            MsgBox("Internal ERROR, sp_FormIsLoading = False while loading!")
        End If
        Me.Text = ""

        InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

        '=====================================================
        ' Translate from selected language to the current language on all FORM objects 
        '=====================================================

        ApplyLanguage()


        '=====================================================
        ' Initialize the global class if the competition has not been previously saved !
        '=====================================================
        If Comp.FormIsSaved(4) = False Then
            ' Runs only for a competition whose draw form has not been saved, so stored draw data
            ' is kept.
            Comp.ClearComp460_Form4()
        End If


        '=====================================================
        ' Initialize the global class if the COMPETITION has not been previously saved !
        '=====================================================
        If Comp.FormIsSaved(4) = False Then ' This will probably never happen, but do it again, for safty
            For I = 1 To 3 ' Lvl is 1=Elimiantion, 2=Semifinal, 3=Final
                Comp.AssistantRefereesType(I) = "-1"
                Comp.ArenaPartyType(I) = "-1"
            Next I
        End If

        '=====================================================
        ReDim PartisipantName(Comp.TotNumTPIs)

        ' Requires AllUnitIDs to yield no more than TotNumTPIs entries; otherwise the array index
        ' goes out of range.
        I = 1
        For Each sC In Comp.AllUnitIDs
            PartisipantName(I) = Comp.UnitName(sC)
            I = I + 1
        Next

        '=====================================================
        ' Initialize the global class if the COMPETITION has not been previously saved !
        '=====================================================
        If Comp.FormIsSaved(4) = False Then
            Comp.DrawMode = "NormalDraw"
        End If

        '=====================================================

        If Comp.FormIsSaved(4) = False Then
            For I = 1 To Comp.NumSessions
                ' Divides with "/" so the result is a Double before Ceiling. For example, 22 units
                ' with 4 preferred lanes gives 5.5, then 6 heats, each with Min(4, 22) = 4 lines.
                Comp.NumHeats(I) = Math.Ceiling(Comp.TotNumTPIs / GlobVar.NumPreferedLanes)
                For J = 1 To Comp.NumHeats(1)
                    Comp.NumLines(I, J) = Math.Min(GlobVar.NumPreferedLanes, Comp.TotNumTPIs)
                Next
            Next

            InitializeNumLines()

        Else
            ' Finds the largest (I5) and smallest (I6) line count over all sessions and heats. I6
            ' starts at the sentinel 9999. With counts 4, 4, 3, max is 4 and min is 3, so
            ' EasyHeats becomes True. With no sessions, 0 and 9999 differ, which also sets True.
            EasyHeats = False
            I5 = 0
            I6 = 9999
            For I = 1 To Comp.NumSessions
                For I3 = 1 To Comp.NumHeats(1)       ' Woops, assit referee bug - OK
                    If I5 < Comp.NumLines(I, I3) Then
                        I5 = Comp.NumLines(I, I3)
                    End If
                    If I6 > Comp.NumLines(I, I3) Then
                        I6 = Comp.NumLines(I, I3)
                    End If
                Next
            Next

            If I6 <> I5 Then
                EasyHeats = True
            End If
        End If

        '=====================================================
        ' CREATE THE COMBO BOXES, at first select last saved value
        '=====================================================
        Define_ComboBoxes()

        ' Must follow Define_ComboBoxes. The boxes show the first heat of the first session as the
        ' representative values.
        cbox_NumHeats.Text = CStr(Comp.NumHeats(1))
        cbox_NumLines.Text = CStr(Comp.NumLines(1, 1))


        '=====================================================
        '        Check if DRAW EXISTS: THEN SET RADIOBUTTONS
        '=====================================================
        Select Case Comp.DrawMode

            Case "NormalDraw"
                rbtn_DrawModeNormalDraw.Checked = True

            Case "Seeding"
                rbtn_DrawModeSeeding.Checked = True

            Case "IMGADraw"
                ' The local count is copied before the radio button is checked.
                lcIMGADrawPartsDone = Comp.IMGADrawPartsDone
                rbtn_DrawModeIMGADraw.Checked = True
            Case Else
                MsgBox("Wrong value in lcDrawMode: " + Comp.DrawMode)
        End Select

        '=====================================================
        '        Check status of DrawQuality and Change Text in Button 
        '=====================================================
        ConfigureCreateDrawButtonText()

        '=====================================================
        '        CREATE LABLES
        '=====================================================
        CreateLables()

        ' Label creation and redisplay come before the saved names are written into the text boxes
        ' below. That order is what makes the dictionary keys exist in time.
        ReDisplayDraw()

        EnableDisableControls2()

        '=====================================================

        If Comp.FormIsSaved(4) = True Then
            Select Case Comp.DrawMode
                Case "NormalDraw"
                    For I = Comp.FirstSession To Comp.LastSession
                        For J = 1 To Comp.NumHeats(1)
                            For I1 = 1 To Comp.NumLines(I, J)
                                tbox2_DrawName(cKey(I, J, I1)).Text = Comp.DrawName(I, J, I1)
                            Next
                        Next
                    Next

                ' Seeding only stores session 1, so session 1 alone is restored.
                Case "Seeding"

                    For J = 1 To Comp.NumHeats(1)
                        For I1 = 1 To Comp.NumLines(1, J)
                            tbox2_DrawName(cKey(1, J, I1)).Text = Comp.DrawName(1, J, I1)
                        Next
                    Next

                ' IMGA mode restores both the draw number and the name for each slot. The number
                ' goes through GPC_IntegerToString.
                Case "IMGADraw"

                    For I = Comp.FirstSession To Comp.LastSession
                        For J = 1 To Comp.NumHeats(1)
                            For I1 = 1 To Comp.NumLines(I, J)
                                tbox2_DrawNumber(cKey(I, J, I1)).Text = GPC_IntegerToString(Comp.DrawNumber(I, J, I1))
                                tbox2_DrawName(cKey(I, J, I1)).Text = Comp.DrawName(I, J, I1)
                            Next
                        Next
                    Next
                Case Else
                    MsgBox("Wrong value in lcDrawMode: " + Comp.DrawMode)
            End Select
        End If

        If Comp.FormIsSaved(4) = True Then
        End If
        If Comp.FormIsSaved(4) = True Then
        End If

        ' Assigning to the WithEvents field connects any handlers declared with Handles for this
        ' object.
        DrawClass = New BackgroundDrawClass()

        ' Test-mode buttons are wired to handlers in M4. This method does not add them to any
        ' Controls collection.
        If tpAutoTest Then
            btn_AHK1 = New Button
            btn_AHK1.Text = "btn_AHK1"
            btn_AHK1.Width = 20
            AddHandler btn_AHK1.Click, AddressOf M4.Handler_btn_AHK1_Click

            btn_AHK2 = New Button
            btn_AHK2.Text = "btn_AHK2"
            btn_AHK2.Width = 20
            AddHandler btn_AHK2.Click, AddressOf M4.Handler_btn_AHK2_Click

        End If

        If tpAutoTest = True Then
            gbox_ValPriority.Visible = True
        End If

        ApplyLanguage2()
        ConfigCtrlArea()

        ' Default values are saved only on the first visit, after all controls hold their initial
        ' state.
        If Comp.FormIsSaved(4) = False Then
            SaveDefaultMandentoryValues()
        End If

        ' Records the control state under the tag BEFORE.
        DumpNewUserInputControlInfoDraw("BEFORE")

    End Sub

    Private Sub frm_Draw_Shown(sender As Object, e As EventArgs)

        ApplyButtonStyle(btn_CtrlHigh)
        ApplyButtonStyle(btn_CtrlLow)
        btn_CtrlHigh.Font = GlobConst.CtrlButtonFont
        btn_CtrlLow.Font = GlobConst.CtrlButtonFont


        ' Tick handlers are attached once, here. Neither timer is started in this handler.
        AddHandler tmr_MoveDataPanelUp.Tick, AddressOf handler_MoveDataPanelUp_Tick
        AddHandler tmr_MoveDataPanelDown.Tick, AddressOf handler_MoveDataPanelDown_Tick

        ' Draw quality, store, progress and cancel controls start hidden, whatever Load set,
        ' including the test-mode priority box.
        gbox_DrawQuality.Visible = False
        gbox_DrawStore.Visible = False
        gbox_DrawProgress.Visible = False
        gbox_ValPriority.Visible = False
        btn_CancelDraw.Visible = False
        btn_SelectHighQualityDraw.Visible = False

        ConfigureCreateDrawButtonText()

        Me.ControlBox = False
        ' Going to Minimized and then Maximized leaves the form maximized through a real state
        ' change, while painting is still off.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized
        ' Ends the loading phase that Load checked at its start.
        sp_FormIsLoading(4) = False

        ' Re-enables painting that Load disabled, then refreshes so everything built while it was
        ' off is drawn at once.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, True, 0)
        MyMdiClient.Refresh()
        EnableDisableControls2()

        DumpControlCoordinates()

        pnl_FormData.Focus()

    End Sub

    Private Sub frm_Draw_Activated(ByVal sender As Object, ByVal e As System.EventArgs)


        ' Other code uses this number to know the draw form is in front. UpdateMainMenuItems9 runs
        ' after it, so it can see the new value.
        sp_ActiveFormNum = 4

        F0.UpdateMainMenuItems9()

        If tpAutoTest = True Then
            spDumpWhenBroughtToFront = False
        End If

        spSuppressRebuildOfPanels = False

        ' In auto-test mode, overwrites a marker file with "04" so an external script can tell
        ' this form has opened.
        If tpAutoTest Then
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\ThisFormHasOpened.txt", False)
                sw.WriteLine("04")
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Sets fixed captions from the current language's text variables. Load calls it before any
    ''' control is filled.
    ''' </summary>
    Private Sub ApplyLanguage()

        lbl_Heading.Text = txtF04T100

        gbox_DrawQuality.Text = txtF04T110
        rbtn_DrawFast.Text = txtF04T111
        rbtn_DrawExtensive.Text = txtF04T112
        lbl_Million.Text = txtF04T113


        gbox_DrawMode.Text = txtF04T120
        rbtn_DrawModeNormalDraw.Text = txtF04T121
        rbtn_DrawModeSeeding.Text = txtF04T122
        rbtn_DrawModeIMGADraw.Text = txtF04T123


        gbox_Noof.Text = txtF04T130
        lbl_NumHeats.Text = txtF04T131
        lbl_NumLines.Text = txtF04T132


        gbox_DrawStore.Text = txtF04T140
        lbl_ChooseDraw.Text = txtF04T141
        ' Auto-test gets a fixed caption that does not change with the language.
        If tpAutoTest = False Then
            btn_SaveDrawToFile.Text = txtComT001
        Else
            btn_SaveDrawToFile.Text = "Save_Store"
        End If

        btn_RenameSavedDraw.Text = txtComT014
        btn_DeleteSavedDraw.Text = txtComT015

        gbox_DrawProgress.Text = txtF04T150

        btn_CancelDraw.Text = txtF04T203
        btn_DeleteAll.Text = txtF04T205
        btn_Rearrange.Text = txtF04T206
        btn_AllocateNames.Text = txtF04T208
        btn_PrintDraw.Text = txtF04T209
        btn_UploadDraw.Text = txtF04T210

        ttip_CtrlButton.IsBalloon = True
        ' The value is in milliseconds, so each tooltip stays up for 20 seconds.
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"

    End Sub

    ''' <summary>
    ''' Builds the info line from the competition type, the unit count and the line count of each
    ''' heat in session 1. For a "Pair" competition with 10 units and heats of 4, 3 and 3 lines, the
    ''' result is txtF04T311 followed by " 10, ", then txtF04T313 followed by " 4 3 3 ".
    ''' </summary>
    Private Sub ApplyLanguage2()

        Dim I As Integer


        ' Only these three types reset the text. For any other value, the earlier contents stay
        ' and the heat counts are appended to them.
        Select Case Comp.Type


            Case "Ind"
                tbox_DrawInfo.Text = txtF04T310 + " " + CStr(Comp.TotNumTPIs) + ", "
            Case "Pair"
                tbox_DrawInfo.Text = txtF04T311 + " " + CStr(Comp.TotNumTPIs) + ", "
            Case "Team"
                tbox_DrawInfo.Text = txtF04T312 + " " + CStr(Comp.TotNumTPIs) + ", "

        End Select


        tbox_DrawInfo.Text = tbox_DrawInfo.Text + txtF04T313 + " "

        For I = 1 To Comp.NumHeats(1)
            tbox_DrawInfo.Text = tbox_DrawInfo.Text + CStr(Comp.NumLines(1, I)) + " "

        Next I


    End Sub

End Class
' END CLASS frm_Draw
' END NAMESPACE
