''' <summary>
''' Modal dialog that chooses which participant information panels a competition shows. The user
''' either ticks panel checkboxes and opens per-panel detail dialogs, or picks a predefined layout
''' with one click. The caller passes a layout array and one Boolean array per panel, and the form
''' writes its choices straight into those same arrays. The caller reads the outcome from the arrays
''' together with DialogResult: Yes for a predefined layout, OK for a manual selection, Cancel
''' otherwise. Save is enabled only while something differs from the settings on Comp, and flags set
''' on MouseDown or KeyDown separate user checkbox changes from programmatic ones.
''' </summary>
Public Class frm_03TPIExt
    ''' <summary>
    ''' Shared with the caller. Only element 0 is read or written here. It holds the chosen
    ''' predefined layout, or LayoutForm3.None once the manual selection no longer matches one.
    ''' </summary>
    Private useThisLayout() As LayoutForm3
    ''' <summary>
    ''' One flag array per panel kind, all shared with the caller. Element 0 is the panel on/off
    ''' switch written on Save. Elements from index 2 upward are individual fields that
    ''' EnableSaveButton compares with Comp. DeselectAll never clears elements 0 and 1.
    ''' </summary>
    Private useUnitInfo() As Boolean
    ''' <summary>
    ''' Only compared for Pair and Team competitions. For Ind the rider fields are read from
    ''' useUnitInfo instead.
    ''' </summary>
    Private useRiderInfo() As Boolean
    Private usePonyInfo() As Boolean
    Private useTrainerInfo() As Boolean
    Private useGuardianInfo() As Boolean
    Private useGroomInfo() As Boolean
    Private usePartyInfo() As Boolean
    Private useAssRefInfo() As Boolean
    ''' <summary>
    ''' Only element 0 of this array is touched, and only on Save. Select All and Deselect All
    ''' change just its checkbox, and EnableSaveButton never reads it.
    ''' </summary>
    Private useAddInfo() As Boolean


    ''' <summary>
    ''' Arrays are reference types, so even the ByVal parameters hand this form the caller's own
    ''' arrays rather than copies. Every later element write is therefore seen by the caller without
    ''' any return value.
    ''' </summary>
    Public Sub New(ByRef newUseThisLayout() As LayoutForm3, _
                   ByVal newUseUnitInfo() As Boolean, _
                   ByVal newUseRiderInfo() As Boolean, _
                   ByVal newUsePonyInfo() As Boolean, _
                   ByVal newUseTrainerInfo() As Boolean, _
                   ByVal newUseGuardianInfo() As Boolean, _
                   ByVal newUseGroomInfo() As Boolean, _
                   ByVal newUsePartyInfo() As Boolean, _
                   ByVal newUseAssRefInfo() As Boolean, _
                   ByVal newUseAddInfo() As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' The field refers to the caller's array, so a later write to useThisLayout(0) reaches the
        ' caller directly.
        Me.useThisLayout = newUseThisLayout

        Me.useUnitInfo = newUseUnitInfo
        Me.useRiderInfo = newUseRiderInfo
        Me.usePonyInfo = newUsePonyInfo
        Me.useTrainerInfo = newUseTrainerInfo
        Me.useGuardianInfo = newUseGuardianInfo
        Me.useGroomInfo = newUseGroomInfo
        Me.usePartyInfo = newUsePartyInfo
        Me.useAssRefInfo = newUseAssRefInfo
        Me.useAddInfo = newUseAddInfo
    End Sub

    Private Sub frm_03TPIExt_Load(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters. Controls are sized and positioned first, then the form height is taken
        ' from the lowest group box. After that, EnableSaveButton sets Save and detail-button
        ' visibility from the checkbox states that ConfigureControls has just loaded.
        ConfigurePopupWindow(Me, 0, 0)
        ConfigureControls()
        ' ConfigureControls places the predefined layouts box lowest, so its bottom edge plus a 60
        ' pixel margin gives the form height.
        Me.Height = gbox_PredefLayouts.Location.Y + gbox_PredefLayouts.Height + 60
        EnableSaveButton()
    End Sub

#Region "Configure Form"
    ''' <summary>
    ''' Loads the checkbox states from Comp and sets fonts and sizes. It then lays out two columns
    ''' of panel checkboxes, each with a detail button to its left, and finally stacks the top
    ''' buttons, the info text and the two group boxes downward.
    ''' </summary>
    Private Sub ConfigureControls()
        Dim mainButtonFont As New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)
        Dim expandButtonFont As New Font(spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)
        Dim expandButtonSize As New Size(100, 40)

        Dim headingX As Integer = 150
        Dim headingRight As Integer = 550
        Dim headingY As Integer = 60
        Dim ygap As Integer = 30

        'main
        lbl_Heading.Text = "Select Input Panels"
        lbl_Heading.Location = New Point(20, 20)
        lbl_Heading.Font = New Font("Microsoft Sans Serif", 26, FontStyle.Bold Or FontStyle.Italic)

        chbox_UseUnit.Text = Comp.DisplayTypeSingel(False)
        ' Unit, Riders and Ponies start checked regardless of Comp, while the optional panels
        ' mirror Comp. Setting Checked here raises CheckedChanged, but the ExecuteCode flags are
        ' still False, so the handlers neither show the mandatory message nor reset the layout.
        chbox_UseUnit.Checked = True
        chbox_UseRiders.Checked = True
        chbox_UsePonies.Checked = True
        chbox_UseTrainer.Checked = Comp.UseF3TrainerPanel
        chbox_UseParents.Checked = Comp.UseF3ParentPanel
        chbox_UseGrooms.Checked = Comp.UseGroom
        chbox_UseArenaParty.Checked = Comp.UseArenaParty
        chbox_UseAssistantReferee.Checked = Comp.UseAssRef
        chbox_UseAddInfo.Checked = Comp.UseAddInfo

        chbox_UseUnit.Text = Comp.DisplayTypeSingel(False)
        chbox_UseTrainer.Text = "Trainer"
        chbox_UseRiders.Text = "Riders"
        chbox_UsePonies.Text = "Ponies"
        chbox_UseParents.Text = "Parents/Guardians"
        chbox_UseGrooms.Text = "Grooms/Stable Boys"
        chbox_UseArenaParty.Text = "Arena Party"
        chbox_UseAssistantReferee.Text = "Assistant Referees"
        chbox_UseAddInfo.Text = "Additional Info"
        chbox_UseArenaParty.AutoSize = True  'This has an effect on width of checkbox

        chbox_UseUnit.Font = mainButtonFont
        chbox_UseTrainer.Font = mainButtonFont
        chbox_UseRiders.Font = mainButtonFont
        chbox_UsePonies.Font = mainButtonFont
        chbox_UseParents.Font = mainButtonFont
        chbox_UseGrooms.Font = mainButtonFont
        chbox_UseAssistantReferee.Font = mainButtonFont
        chbox_UseArenaParty.Font = mainButtonFont
        chbox_UseAddInfo.Font = mainButtonFont

        ' Only these three detail buttons are made visible here. Visibility of the optional
        ' panels' buttons is decided later by EnableSaveButton from their checkboxes.
        btn_UnitDetails.Visible = True
        btn_RidersDetails.Visible = True
        btn_PoniesDetails.Visible = True

        btn_UnitDetails.Font = expandButtonFont
        btn_RidersDetails.Font = expandButtonFont
        btn_PoniesDetails.Font = expandButtonFont
        btn_TrainerDetails.Font = expandButtonFont
        btn_ParentsDetails.Font = expandButtonFont
        btn_GroomsDetails.Font = expandButtonFont
        btn_ArenaPartyDetails.Font = expandButtonFont
        btn_AssRefDetails.Font = expandButtonFont

        ApplyButtonStyle(btn_UnitDetails)
        ApplyButtonStyle(btn_RidersDetails)
        ApplyButtonStyle(btn_PoniesDetails)
        ApplyButtonStyle(btn_TrainerDetails)
        ApplyButtonStyle(btn_ParentsDetails)
        ApplyButtonStyle(btn_GroomsDetails)
        ApplyButtonStyle(btn_ArenaPartyDetails)
        ApplyButtonStyle(btn_AssRefDetails)

        btn_UnitDetails.Size = expandButtonSize
        btn_RidersDetails.Size = expandButtonSize
        btn_PoniesDetails.Size = expandButtonSize
        btn_TrainerDetails.Size = expandButtonSize
        btn_ParentsDetails.Size = expandButtonSize
        btn_GroomsDetails.Size = expandButtonSize
        btn_ArenaPartyDetails.Size = expandButtonSize
        btn_AssRefDetails.Size = expandButtonSize

        ' Individual competitions have no separate riders panel, so the left column skips that row
        ' and hides the riders controls. For Pair and Team, the riders row sits between unit and
        ' ponies. For any other type, the left column keeps its designer positions.
        If Comp.Type = "Ind" Then
            'unit
            chbox_UseUnit.Location = New Point(headingX, headingY)
            ' Each detail button goes 10 pixels left of its checkbox and is shifted up by the
            ' height difference so both bottoms line up. Example: with a 100x40 button and, say, a
            ' 30 pixel checkbox at (150, 60), the button lands at x 150 - 10 - 100 = 40 and y 60 -
            ' 10 = 50, and both end at 90.
            btn_UnitDetails.Location = New Point(headingX - 10 - btn_UnitDetails.Width, headingY - (btn_UnitDetails.Height - chbox_UseUnit.Height))

            'ponies
            chbox_UsePonies.Location = New Point(headingX, chbox_UseUnit.Location.Y + chbox_UseUnit.Height + ygap)
            ' Each row starts ygap (30) pixels below the bottom of the row above, so rows stay
            ' evenly spaced whatever height the checkbox font produces.
            btn_PoniesDetails.Location = New Point(headingX - 10 - btn_PoniesDetails.Width, chbox_UsePonies.Location.Y - (btn_PoniesDetails.Height - chbox_UsePonies.Height))

            'trainer
            chbox_UseTrainer.Location = New Point(headingX, chbox_UsePonies.Location.Y + chbox_UsePonies.Height + ygap)
            btn_TrainerDetails.Location = New Point(headingX - 10 - btn_TrainerDetails.Width, chbox_UseTrainer.Location.Y - (btn_TrainerDetails.Height - chbox_UseTrainer.Height))

            'parent
            chbox_UseParents.Location = New Point(headingX, chbox_UseTrainer.Location.Y + chbox_UseTrainer.Height + ygap)
            btn_ParentsDetails.Location = New Point(headingX - 10 - btn_ParentsDetails.Width, chbox_UseParents.Location.Y - (btn_ParentsDetails.Height - chbox_UseParents.Height))

            'hide others
            chbox_UseRiders.Visible = False
            btn_RidersDetails.Visible = False

        ElseIf Comp.Type = "Pair" Or Comp.Type = "Team" Then
            'unit
            chbox_UseUnit.Location = New Point(headingX, headingY)
            btn_UnitDetails.Location = New Point(headingX - 10 - btn_UnitDetails.Width, headingY - (btn_UnitDetails.Height - chbox_UseUnit.Height))

            'riders
            chbox_UseRiders.Location = New Point(headingX, chbox_UseUnit.Location.Y + chbox_UseUnit.Height + ygap)
            btn_RidersDetails.Location = New Point(headingX - 10 - btn_RidersDetails.Width, chbox_UseRiders.Location.Y - (btn_RidersDetails.Height - chbox_UseRiders.Height))

            'ponies
            chbox_UsePonies.Location = New Point(headingX, chbox_UseRiders.Location.Y + chbox_UseRiders.Height + ygap)
            btn_PoniesDetails.Location = New Point(headingX - 10 - btn_PoniesDetails.Width, chbox_UsePonies.Location.Y - (btn_PoniesDetails.Height - chbox_UsePonies.Height))

            'trainer
            chbox_UseTrainer.Location = New Point(headingX, chbox_UsePonies.Location.Y + chbox_UsePonies.Height + ygap)
            btn_TrainerDetails.Location = New Point(headingX - 10 - btn_TrainerDetails.Width, chbox_UseTrainer.Location.Y - (btn_TrainerDetails.Height - chbox_UseTrainer.Height))

            'parent
            chbox_UseParents.Location = New Point(headingX, chbox_UseTrainer.Location.Y + chbox_UseTrainer.Height + ygap)
            btn_ParentsDetails.Location = New Point(headingX - 10 - btn_ParentsDetails.Width, chbox_UseParents.Location.Y - (btn_ParentsDetails.Height - chbox_UseParents.Height))


        End If

        'grooms
        chbox_UseGrooms.Location = New Point(headingRight, headingY)
        ' The right column starts at x 550 and at the same y 60 as the left column, so Grooms
        ' lines up with Unit. Its rows stack with the same 30 pixel gap.
        btn_GroomsDetails.Location = New Point(headingRight - 10 - btn_GroomsDetails.Width, headingY - (btn_GroomsDetails.Height - chbox_UseGrooms.Height))

        'arena party
        chbox_UseArenaParty.Location = New Point(headingRight, chbox_UseGrooms.Location.Y + chbox_UseGrooms.Height + ygap)
        btn_ArenaPartyDetails.Location = New Point(headingRight - 10 - btn_ArenaPartyDetails.Width, chbox_UseArenaParty.Location.Y - (btn_ArenaPartyDetails.Height - chbox_UseArenaParty.Height))

        'assistant referees
        chbox_UseAssistantReferee.Location = New Point(headingRight, chbox_UseArenaParty.Location.Y + chbox_UseArenaParty.Height + ygap)
        btn_AssRefDetails.Location = New Point(headingRight - 10 - btn_AssRefDetails.Width, chbox_UseAssistantReferee.Location.Y - (btn_AssRefDetails.Height - chbox_UseAssistantReferee.Height))

        ' Additional Info has no detail button, only a checkbox.
        chbox_UseAddInfo.Location = New Point(headingRight, chbox_UseAssistantReferee.Location.Y + chbox_UseAssistantReferee.Height + ygap)


        'Buttons
        Dim rightControlMargin As Integer = 20
        Dim mainButton50Font As New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)
        Dim mainButtonWidth As Integer = 190
        Dim mainButtonHeight As Integer = 50
        Dim mainButtonSize As New Size(mainButtonWidth, mainButtonHeight)
        Dim middleGap As Integer = Me.DisplayRectangle.Width - rightControlMargin - mainButtonWidth

        btn_SaveClose.Font = mainButton50Font
        btn_CancelClose.Font = mainButton50Font
        btn_SelectAll.Font = mainButton50Font
        btn_DeselectAll.Font = mainButton50Font
        btn_DefaultLayout.Font = mainButton50Font
        btn_NorwegianLayout.Font = mainButton50Font
        btn_MinLayout.Font = mainButton50Font
        btn_MaxLayout.Font = mainButton50Font

        btn_SaveClose.Size = mainButtonSize
        btn_CancelClose.Size = mainButtonSize
        btn_SelectAll.Size = mainButtonSize
        btn_DeselectAll.Size = mainButtonSize
        btn_DefaultLayout.Size = mainButtonSize
        btn_NorwegianLayout.Size = mainButtonSize
        btn_MinLayout.Size = mainButtonSize
        btn_MaxLayout.Size = mainButtonSize

        ApplyButtonStyle(btn_SaveClose)
        ApplyButtonStyle(btn_CancelClose)
        ApplyButtonStyle(btn_SelectAll)
        ApplyButtonStyle(btn_DeselectAll)
        ApplyButtonStyle(btn_DefaultLayout)
        ApplyButtonStyle(btn_NorwegianLayout)
        ApplyButtonStyle(btn_MinLayout)
        ApplyButtonStyle(btn_MaxLayout)

        ' Cancel is pinned 20 pixels from the right client edge at the top, and Save sits 20
        ' pixels to its left.
        btn_CancelClose.Location = New Point(Me.ClientSize.Width - btn_CancelClose.Width - 20, 20)
        btn_SaveClose.Location = New Point(btn_CancelClose.Location.X - 20 - btn_SaveClose.Width, 20)

        ' The predefined layout buttons run left to right with 50 pixels between them. With a 190
        ' pixel width they start at x 20, 260, 500 and 740.
        btn_DefaultLayout.Location = New Point(20, 40)
        btn_NorwegianLayout.Location = New Point(btn_DefaultLayout.Location.X + mainButtonSize.Width + 50, 40)
        btn_MinLayout.Location = New Point(btn_NorwegianLayout.Location.X + mainButtonSize.Width + 50, 40)
        btn_MaxLayout.Location = New Point(btn_MinLayout.Location.X + mainButtonSize.Width + 50, 40)

        'instructions and user info
        rtbox_UserInfo.TabStop = False
        rtbox_UserInfo.ReadOnly = True
        rtbox_UserInfo.BorderStyle = BorderStyle.None
        rtbox_UserInfo.BackColor = Me.BackColor
        rtbox_UserInfo.Font = New Font(spScreenFontName, 10, FontStyle.Bold Or FontStyle.Italic)

        rtbox_UserInfo.Width = Me.ClientRectangle.Width - 40
        rtbox_UserInfo.Height = 75
        ' The info text sits 40 pixels under the heading and spans the client width with a 20
        ' pixel margin on each side.
        rtbox_UserInfo.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 40)
        rtbox_UserInfo.Font = New Font(spScreenFontName, 10, FontStyle.Bold Or FontStyle.Italic)
        rtbox_UserInfo.Text = "You can add all sorts of information related to each participant into SyveVel, but some of it may not be relevant for all competitions." & vbNewLine
        rtbox_UserInfo.Text &= "Below you can specify what type of information that will be displayed for this competition." & vbNewLine
        rtbox_UserInfo.Text &= "You can also select some predefined Layouts." & vbNewLine
        ' Nothing in this form deletes entered data; it only writes the Boolean flag arrays.
        rtbox_UserInfo.Text &= "Information that have been entered, but is not displayed will not be deleted."

        'Manual Select
        gbox_ManualSelect.Text = "Include the Following Panels"
        gbox_ManualSelect.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        gbox_ManualSelect.BackColor = Color.Beige
        gbox_ManualSelect.Width = Me.ClientRectangle.Width - 40
        ' The height follows the bottom of the parents checkbox. Parents is the last row of the
        ' left column, which has four or five rows against the right column's four.
        gbox_ManualSelect.Height = chbox_UseParents.Location.Y + chbox_UseParents.Height + 20
        gbox_ManualSelect.Location = New Point(20, rtbox_UserInfo.Location.Y + rtbox_UserInfo.Height + 20)

        'Predef Layouts
        gbox_PredefLayouts.Text = "One-Click Predefined Layouts"
        gbox_PredefLayouts.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        gbox_PredefLayouts.BackColor = Color.Beige
        gbox_PredefLayouts.Width = Me.ClientRectangle.Width - 40
        ' Stacked 20 pixels under the manual selection box. Its own height is not set here, but
        ' Load uses its bottom edge to size the form.
        gbox_PredefLayouts.Location = New Point(20, gbox_ManualSelect.Location.Y + gbox_ManualSelect.Height + 20)

        ' Select All and Deselect All sit at y 20 and y 80, positioned against the manual
        ' selection box's client width with a 20 pixel right margin.
        btn_SelectAll.Location = New Point(gbox_ManualSelect.ClientSize.Width - btn_SelectAll.Width - 20, 20)
        btn_DeselectAll.Location = New Point(gbox_ManualSelect.ClientSize.Width - btn_DeselectAll.Width - 20, 80)


    End Sub

    Private Sub ConfigureControls_OLD()
    End Sub

#End Region

#Region "1) PreDefLayouts"
    Private Sub btn_MinLayout_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btn_MinLayout.Click
        ' Each predefined layout button records its layout in element 0 and closes with
        ' DialogResult.Yes. That result lets the caller tell a one-click layout apart from a
        ' manual Save, which returns OK. No panel flag arrays are written on this path.
        useThisLayout(0) = LayoutForm3.Minimum
        ' Setting DialogResult on a modal form already ends ShowDialog; Close follows explicitly.
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
    Private Sub btn_MaxLayout_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btn_MaxLayout.Click
        useThisLayout(0) = LayoutForm3.All
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub btn_DefaultLayout_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btn_DefaultLayout.Click
        useThisLayout(0) = LayoutForm3.Default
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub btn_NorwegianLayout_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles btn_NorwegianLayout.Click
        useThisLayout(0) = LayoutForm3.Norwegian
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
#End Region

#Region "2) SaveClose CancelClose SelectALl DeselectAll"

    Private Sub btn_SaveClose_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btn_SaveClose.Click
        ' Must run before the flags are written. It compares the panel checkboxes with Comp's
        ' stored settings and drops the layout to None if any panel switch changed, so a
        ' predefined layout the user has edited is no longer reported.
        ResetCurrentLayout()

        ' Unit, riders and ponies are mandatory, so element 0 is forced on regardless of their
        ' checkboxes, while the rest copy their checkbox state. Only element 0 is written; field
        ' flags from index 2 upward stay as they already are in the shared arrays.
        useUnitInfo(0) = True
        useRiderInfo(0) = True
        usePonyInfo(0) = True
        useTrainerInfo(0) = chbox_UseTrainer.Checked
        useGuardianInfo(0) = chbox_UseParents.Checked
        useGroomInfo(0) = chbox_UseGrooms.Checked
        usePartyInfo(0) = chbox_UseArenaParty.Checked
        useAssRefInfo(0) = chbox_UseAssistantReferee.Checked
        useAddInfo(0) = chbox_UseAddInfo.Checked

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_CancelClose_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btn_CancelClose.Click
        ' Only sets the result. Flags already written into the shared arrays by Select All or
        ' Deselect All are not restored.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_SelectAll_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btn_SelectAll.Click
        ' Sets every element of each panel array to True, elements 0 and 1 included. Checking the
        ' optional boxes from code raises CheckedChanged, which does nothing unless a MouseDown or
        ' KeyDown flag is still set, so the layout is not reset here.
        For i As Integer = 0 To useUnitInfo.Count - 1
            useUnitInfo(i) = True
        Next
        For i As Integer = 0 To useRiderInfo.Count - 1
            useRiderInfo(i) = True
        Next
        For i As Integer = 0 To usePonyInfo.Count - 1
            usePonyInfo(i) = True
        Next
        chbox_UseTrainer.Checked = True
        For i As Integer = 0 To useTrainerInfo.Count - 1
            useTrainerInfo(i) = True
        Next
        chbox_UseParents.Checked = True
        For i As Integer = 0 To useGuardianInfo.Count - 1
            useGuardianInfo(i) = True
        Next
        chbox_UseGrooms.Checked = True
        For i As Integer = 0 To useGroomInfo.Count - 1
            useGroomInfo(i) = True
        Next

        chbox_UseArenaParty.Checked = True
        For i As Integer = 0 To usePartyInfo.Count - 1
            usePartyInfo(i) = True
        Next

        chbox_UseAssistantReferee.Checked = True
        For i As Integer = 0 To useAssRefInfo.Count - 1
            useAssRefInfo(i) = True
        Next

        ' There is no loop over useAddInfo. Only its checkbox is set, and Save later copies that
        ' into element 0.
        chbox_UseAddInfo.Checked = True
        ' Refreshes the Save button and detail-button visibility after the bulk change.
        EnableSaveButton()
    End Sub

    Private Sub btn_DeselectAll_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btn_DeselectAll.Click
        ' Starts at index 2, so elements 0 and 1 keep their values. An array with two or fewer
        ' elements is left untouched because the loop range is empty. The mandatory panel
        ' checkboxes are not unchecked.
        For i As Integer = 2 To useUnitInfo.Count - 1
            useUnitInfo(i) = False
        Next
        For i As Integer = 2 To useRiderInfo.Count - 1
            useRiderInfo(i) = False
        Next
        For i As Integer = 2 To usePonyInfo.Count - 1
            usePonyInfo(i) = False
        Next

        chbox_UseTrainer.Checked = False
        For i As Integer = 2 To useTrainerInfo.Count - 1
            useTrainerInfo(i) = False
        Next
        chbox_UseParents.Checked = False
        For i As Integer = 2 To useGuardianInfo.Count - 1
            useGuardianInfo(i) = False
        Next
        chbox_UseGrooms.Checked = False
        For i As Integer = 2 To useGroomInfo.Count - 1
            useGroomInfo(i) = False
        Next

        chbox_UseArenaParty.Checked = False
        For i As Integer = 2 To usePartyInfo.Count - 1
            usePartyInfo(i) = False
        Next

        chbox_UseAssistantReferee.Checked = False
        For i As Integer = 2 To useAssRefInfo.Count - 1
            useAssRefInfo(i) = False
        Next

        chbox_UseAddInfo.Checked = False
        EnableSaveButton()
    End Sub
#End Region

#Region "3) Manual Select"
    ''' <summary>
    ''' Set by MouseDown or KeyDown on the unit checkbox so that CheckedChanged only reacts when the
    ''' user changes the box, not when Checked is set in code.
    ''' </summary>
    Dim chbox_UnitExecuteCode As Boolean = False
    Private Sub chbox_Unit_CheckedChanged(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) Handles chbox_UseUnit.CheckedChanged
        If chbox_UnitExecuteCode = True Then
            ' The flag is cleared before re-checking the box. Setting Checked back to True raises
            ' CheckedChanged again, and with the flag False that nested call does nothing, so the
            ' message appears only once.
            chbox_UnitExecuteCode = False
            chbox_UseUnit.Checked = True
            gpMsgBox("This option is mandentory and cannot be disabled.", _
                    "Mandentory Option", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        End If
    End Sub
    ''' <summary>
    ''' MouseDown fires before the click toggles Checked, so the flag is set in time for the
    ''' CheckedChanged that follows.
    ''' </summary>
    Private Sub chbox_Unit_MouseDown(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_UseUnit.MouseDown
        chbox_UnitExecuteCode = True
    End Sub

    ''' <summary>
    ''' KeyDown covers toggling with the keyboard; any key pressed while the box has focus also sets
    ''' the flag.
    ''' </summary>
    Private Sub chbox_Unit_KeyDown(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.KeyEventArgs) Handles chbox_UseUnit.KeyDown
        chbox_UnitExecuteCode = True
    End Sub

    'Riders
    Dim chbox_RidersExecuteCode As Boolean = False
    Private Sub chbox_Riders_MouseDown(ByVal sender As System.Object, _
                                       ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_UseRiders.MouseDown
        chbox_RidersExecuteCode = True
    End Sub

    Private Sub chbox_Riders_KeyDown(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyEventArgs) Handles chbox_UseRiders.KeyDown
        chbox_RidersExecuteCode = True
    End Sub

    Private Sub chbox_Riders_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles chbox_UseRiders.CheckedChanged
        If chbox_RidersExecuteCode = True Then
            chbox_RidersExecuteCode = False
            chbox_UseRiders.Checked = True
            gpMsgBox("This option is mandentory and cannot be disabled.", _
                    "Mandentory Option", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        End If
    End Sub
    'Ponies
    Dim chbox_PoniesExecuteCode As Boolean = False
    Private Sub chbox_Ponies_MouseDown(ByVal sender As System.Object, _
                                       ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_UsePonies.MouseDown
        chbox_PoniesExecuteCode = True
    End Sub

    Private Sub chbox_Ponies_KeyDown(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyEventArgs) Handles chbox_UsePonies.KeyDown
        chbox_PoniesExecuteCode = True
    End Sub

    Private Sub chbox_Ponies_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles chbox_UsePonies.CheckedChanged
        If chbox_PoniesExecuteCode = True Then
            chbox_PoniesExecuteCode = False
            chbox_UsePonies.Checked = True
            gpMsgBox("This option is mandentory and cannot be disabled.", _
                    "Mandentory Option", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        End If
    End Sub
    'Xxxxx
    Dim chbox_XxxxxExecuteCode As Boolean = False
    ''' <summary>
    ''' One flag and one set of handlers serve all six optional checkboxes. A mouse or key press on
    ''' any of them sets the flag for the next CheckedChanged.
    ''' </summary>
    Private Sub chbox_Xxxxx_MouseDown(ByVal sender As System.Object, _
                                      ByVal e As System.Windows.Forms.MouseEventArgs) _
            Handles chbox_UseTrainer.MouseDown, chbox_UseParents.MouseDown, chbox_UseGrooms.MouseDown, _
                    chbox_UseArenaParty.MouseDown, chbox_UseAssistantReferee.MouseDown, chbox_UseAddInfo.MouseDown
        chbox_XxxxxExecuteCode = True
    End Sub

    Private Sub chbox_Xxxxx_KeyDown(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles chbox_UseTrainer.KeyDown, chbox_UseParents.KeyDown, chbox_UseGrooms.KeyDown, _
                chbox_UseArenaParty.KeyDown, chbox_UseAssistantReferee.KeyDown, chbox_UseAddInfo.KeyDown

        chbox_XxxxxExecuteCode = True
    End Sub

    Private Sub chbox_Xxxxx_CheckedChanged(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) _
            Handles chbox_UseTrainer.CheckedChanged, chbox_UseParents.CheckedChanged, chbox_UseGrooms.CheckedChanged, _
                    chbox_UseArenaParty.CheckedChanged, chbox_UseAssistantReferee.CheckedChanged, chbox_UseAddInfo.CheckedChanged
        If chbox_XxxxxExecuteCode = True Then
            chbox_XxxxxExecuteCode = False
            ' A user toggle of an optional panel refreshes Save and the detail buttons. It also
            ' sets the layout to None, because the selection no longer matches a predefined one.
            EnableSaveButton()
            useThisLayout(0) = LayoutForm3.None
        End If
    End Sub

#End Region

#Region "Details"
    Private Sub btn_UnitDetails_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btn_UnitDetails.Click
        ' Opens the detail dialog modally with a kind string and the caller's shared unit array.
        ' Dispose is called explicitly because a form shown with ShowDialog is not disposed when
        ' it closes. Save is re-evaluated afterwards in case the dialog changed any flags.
        Dim f As New frm_03TPIExt2("Unit", useUnitInfo)
        f.ShowDialog()
        f.Dispose()
        EnableSaveButton()
    End Sub

    Private Sub btn_ParentsDetails_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles btn_ParentsDetails.Click
        Dim f As New frm_03TPIExt2("Parent", useGuardianInfo)
        f.ShowDialog()
        f.Dispose()
        EnableSaveButton()
    End Sub
    Private Sub btn_GroomsDetails_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btn_GroomsDetails.Click
        Dim f As New frm_03TPIExt2("Groom", useGroomInfo)
        f.ShowDialog()
        f.Dispose()
        EnableSaveButton()
    End Sub

    Private Sub btn_PoniesDetails_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btn_PoniesDetails.Click
        Dim f As New frm_03TPIExt2("Pony", usePonyInfo)
        f.ShowDialog()
        f.Dispose()
        EnableSaveButton()
    End Sub
    Private Sub btn_TrainerDetails_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles btn_TrainerDetails.Click
        Dim f As New frm_03TPIExt2("Trainer", useTrainerInfo)
        f.ShowDialog()
        f.Dispose()
        EnableSaveButton()
    End Sub

    Private Sub btn_PartyDetails_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles btn_ArenaPartyDetails.Click
        Dim f As New frm_03TPIExt2("Party", usePartyInfo)
        f.ShowDialog()
        f.Dispose()
        EnableSaveButton()
    End Sub
    Private Sub btn_AssRefDetails_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btn_AssRefDetails.Click
        Dim f As New frm_03TPIExt2("AssRef", useAssRefInfo)
        f.ShowDialog()
        f.Dispose()
        EnableSaveButton()
    End Sub
    Private Sub btn_RidersDetails_Click(sender As System.Object, e As System.EventArgs) Handles btn_RidersDetails.Click
        Dim f As New frm_03TPIExt2("Rider", useRiderInfo)
        f.ShowDialog()
        f.Dispose()
        EnableSaveButton()
    End Sub
#End Region

#Region "Functionality"
    Private Sub ResetCurrentLayout()
        ' Compares only the six optional panel switches with Comp, not the field arrays. Any
        ' difference sets the layout to None; if none differ, the layout is left as it was.
        If Comp.UseF3TrainerPanel <> chbox_UseTrainer.Checked Then useThisLayout(0) = LayoutForm3.None
        If Comp.UseF3ParentPanel <> chbox_UseParents.Checked Then useThisLayout(0) = LayoutForm3.None
        If Comp.UseGroom <> chbox_UseGrooms.Checked Then useThisLayout(0) = LayoutForm3.None
        If Comp.UseArenaParty <> chbox_UseArenaParty.Checked Then useThisLayout(0) = LayoutForm3.None
        If Comp.UseAssRef <> chbox_UseAssistantReferee.Checked Then useThisLayout(0) = LayoutForm3.None
        If Comp.UseAddInfo <> chbox_UseAddInfo.Checked Then useThisLayout(0) = LayoutForm3.None

    End Sub

    Private Sub EnableSaveButton()
        ' Save ends up enabled only when at least one panel switch or field flag differs from
        ' Comp. Example: Comp.UseGroom is False and the user ticks Grooms, so the grooms check
        ' sets this to True and Save enables. Unticking makes every comparison equal again, and
        ' Save disables.
        Dim trySaveButtonEnab As Boolean = False

        If Comp.UseF3TrainerPanel <> chbox_UseTrainer.Checked Then trySaveButtonEnab = True
        If Comp.UseF3ParentPanel <> chbox_UseParents.Checked Then trySaveButtonEnab = True
        If Comp.UseGroom <> chbox_UseGrooms.Checked Then trySaveButtonEnab = True
        If Comp.UseArenaParty <> chbox_UseArenaParty.Checked Then trySaveButtonEnab = True
        If Comp.UseAssRef <> chbox_UseAssistantReferee.Checked Then trySaveButtonEnab = True
        If Comp.UseAddInfo <> chbox_UseAddInfo.Checked Then trySaveButtonEnab = True

        ' Field indices depend on the competition type. For Ind, the unit array also carries rider
        ' licence, age, height and weight at indices 4, 5, 8 and 9, so it must have at least 10
        ' elements. Any type other than Ind, Pair or Team skips both the unit and rider checks.
        If Comp.Type = "Ind" Then
            If Comp.UseUnitPanelColor <> useUnitInfo(2) Then trySaveButtonEnab = True
            If Comp.UseUnitPanelClub <> useUnitInfo(3) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelLicence <> useUnitInfo(4) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelAge <> useUnitInfo(5) Then trySaveButtonEnab = True
            If Comp.UseUnitPanelPhone <> useUnitInfo(6) Then trySaveButtonEnab = True
            If Comp.UseUnitPanelEmail <> useUnitInfo(7) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelHeight <> useUnitInfo(8) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelWeight <> useUnitInfo(9) Then trySaveButtonEnab = True
        ElseIf Comp.Type = "Pair" Or Comp.Type = "Team" Then
            ' For Pair and Team, the unit array is read up to index 5 and the rider array up to
            ' index 8. A shorter array throws IndexOutOfRangeException.
            If Comp.UseUnitPanelColor <> useUnitInfo(2) Then trySaveButtonEnab = True
            If Comp.UseUnitPanelClub <> useUnitInfo(3) Then trySaveButtonEnab = True
            If Comp.UseUnitPanelPhone <> useUnitInfo(4) Then trySaveButtonEnab = True
            If Comp.UseUnitPanelEmail <> useUnitInfo(5) Then trySaveButtonEnab = True

            If Comp.UseRiderPanelClub <> useRiderInfo(2) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelLicence <> useRiderInfo(3) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelAge <> useRiderInfo(4) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelPhone <> useRiderInfo(5) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelEmail <> useRiderInfo(6) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelHeight <> useRiderInfo(7) Then trySaveButtonEnab = True
            If Comp.UseRiderPanelWeight <> useRiderInfo(8) Then trySaveButtonEnab = True
        End If

        ' The checks from here apply to every competition type. They read pony up to index 6,
        ' trainer 6, guardian 3, groom 3, party 2 and assistant referee 4, so each array must be
        ' at least that long.
        If Comp.UseF3PonyPanelLicence <> usePonyInfo(2) Then trySaveButtonEnab = True
        If Comp.UseF3PonyPanelAge <> usePonyInfo(3) Then trySaveButtonEnab = True
        If Comp.UseF3PonyPanelHeight <> usePonyInfo(4) Then trySaveButtonEnab = True
        If Comp.UseF3PonyPanelGender <> usePonyInfo(5) Then trySaveButtonEnab = True
        If Comp.UseF3PonyPanelOwner <> usePonyInfo(6) Then trySaveButtonEnab = True


        If Comp.UseTrainerPanelClub <> useTrainerInfo(2) Then trySaveButtonEnab = True
        If Comp.UseTrainerPanelLicence <> useTrainerInfo(3) Then trySaveButtonEnab = True
        If Comp.UseTrainerPanelAge <> useTrainerInfo(4) Then trySaveButtonEnab = True
        If Comp.UseTrainerPanelPhone <> useTrainerInfo(5) Then trySaveButtonEnab = True
        If Comp.UseTrainerPanelEmail <> useTrainerInfo(6) Then trySaveButtonEnab = True

        If Comp.UseF3ParentPanelPhone <> useGuardianInfo(2) Then trySaveButtonEnab = True
        If Comp.UseF3ParentPanelEmail <> useGuardianInfo(3) Then trySaveButtonEnab = True

        If Comp.UseGroomPanelPhone <> useGroomInfo(2) Then trySaveButtonEnab = True
        If Comp.UseGroomPanelEmail <> useGroomInfo(3) Then trySaveButtonEnab = True

        If Comp.UseArenaPartyPanelClub <> usePartyInfo(2) Then trySaveButtonEnab = True

        If Comp.UseAssRefPanelClub <> useAssRefInfo(2) Then trySaveButtonEnab = True
        If Comp.UseAssRefPanelGrade <> useAssRefInfo(3) Then trySaveButtonEnab = True
        If Comp.UseAssRefPanelAge <> useAssRefInfo(4) Then trySaveButtonEnab = True

        ' Detail buttons of the optional panels follow their checkboxes. The unit, riders and
        ' ponies buttons are not changed here.
        btn_SaveClose.Enabled = trySaveButtonEnab
        btn_TrainerDetails.Visible = chbox_UseTrainer.Checked
        btn_ParentsDetails.Visible = chbox_UseParents.Checked
        btn_GroomsDetails.Visible = chbox_UseGrooms.Checked
        btn_ArenaPartyDetails.Visible = chbox_UseArenaParty.Checked
        btn_AssRefDetails.Visible = chbox_UseAssistantReferee.Checked
    End Sub


#End Region

End Class
