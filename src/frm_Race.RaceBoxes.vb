' Builds, at run time, the race-selection controls of the form and handles the user actions that
' change race data. CreateRaceBoxes lays out a grid of drop-down lists with one column per
' session, semifinal and final and one row per possible race, plus "A" check boxes beside final
' columns and three tie-break lists. Define_gbox_NumRacesIndividualy adds a race-count list and a
' SWAP box above each column. Each action handler runs in stages: stop if PreFormsClosed(1) is
' true, confirm when a saved form would be dropped, apply the change, release open forms, then
' verify and write the comp file. A local DialogResult carries a Cancel forward, so a Cancel at
' any stage skips every later stage.
Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one race-count combo box and one SWAP check box per race column. It is created and
    ''' sized in Define_gbox_NumRacesIndividualy.
    ''' </summary>
    Private gbox_NumRacesIndividualy As GroupBox

    ''' <summary>
    ''' Indexed (column, row): the column runs from 1 to NumSessions + NumSemiFinals + NumFinals and
    ''' the row from 1 to sp_MaxNumRaces. Index 0 is never filled, and the ReDim in CreateRaceBoxes
    ''' caps the column at 6.
    ''' </summary>
    Private cbox_Race As ComboBox(,)
    ''' <summary>
    ''' Same (column, row) indexing as cbox_Race, but only entries in columns where isFinal is true
    ''' get a CheckBox. Every other entry stays Nothing.
    ''' </summary>
    Private chbox_AfinalOnly As CheckBox(,)

    Private gbox_TBRaces As GroupBox
    Private lbl_TieBreakRace As Label
    ''' <summary>
    ''' Used at indexes 1 to 3 only, one per possible tie-break race; index 0 stays Nothing.
    ''' </summary>
    Private cbox_TieBreakRace As ComboBox()

    ' Parameters that are compiled before the comp. window is rezised

    '#################################################

    '#################################################

    Public Sub CreateRaceBoxes()
        Dim SubTitleIndent As Integer
        ' Vertical pitch in pixels between race rows.
        Dim SemiRowInterval As Integer = 25
        Dim SubTitleInterval As Integer = 20
        ' Column headings sit this many pixels above the first race row.
        Dim ColHeaderIntent As Integer = 50

        Dim x, y, z As Integer
        Dim TBRaceY As Integer
        Dim NumBoxes As Integer
        Dim Adder As Integer

        SubTitleIndent = FirstRaceBoxIndentY

        ' Places the tie-break row below the last possible race row, with an extra gap. For
        ' example, with FirstRaceBoxIndentY 100 and sp_MaxNumRaces 10, it is 100 + 250 + 20 = 370.
        TBRaceY = SubTitleIndent + sp_MaxNumRaces * SemiRowInterval + SubTitleInterval

        z = SubTitleIndent - ColHeaderIntent

        ' Number of race columns. It must not exceed 6, because cbox_Race and chbox_AfinalOnly are
        ' sized with 6 columns below.
        NumBoxes = NumSessions + NumSemiFinals + NumFinals
        For r = 1 To NumBoxes

            ' Left edge of column r is FirstRaceBoxIndentX + (r - 1) * column pitch. The second
            ' double final is pushed further right by one check-box width plus its gap, so it
            ' clears the A check boxes of the final column before it.
            Adder = FirstRaceBoxIndentX + (RaceBoxLength + RaceBoxInterval) * (r - 1)
            If isSecondDblFinal(r) Then
                Adder = Adder + RaceboxChboxInterval + AfinalChboxLength
            End If

            lbl_RaceColumnHeading(r) = New Label
            lbl_RaceColumnHeading(r).Text = SessionDesc(r, False, False)
            lbl_RaceColumnHeading(r).Location = New Point(Adder, z)
            lbl_RaceColumnHeading(r).Font = New Font("Arial", 18, FontStyle.Bold Or FontStyle.Italic)
            lbl_RaceColumnHeading(r).AutoSize = True
            pnl_FormData.Controls.Add(lbl_RaceColumnHeading(r))
        Next

        ' Sized to sp_MaxNumRaces rows whatever the current race count is, so that any count up to
        ' the maximum can be shown later by changing visibility only.
        ReDim cbox_Race(6, sp_MaxNumRaces)
        ReDim chbox_AfinalOnly(6, sp_MaxNumRaces)

        NumBoxes = NumSessions + NumSemiFinals + NumFinals
        For r = 1 To NumBoxes

            ' Adder is reused here as the 1-based column index, not as a pixel offset as in the
            ' loop above.
            Adder = r

            ' Same x as the heading loop, written differently. For example, with RaceBoxLength 150
            ' and RaceBoxInterval 30, column 3 starts at FirstRaceBoxIndentX + 360.
            x = FirstRaceBoxIndentX + Adder * (RaceBoxLength + RaceBoxInterval) - (RaceBoxLength + RaceBoxInterval)

            If isSecondDblFinal(r) Then
                x = x + RaceboxChboxInterval + AfinalChboxLength
            End If

            For c = 1 To sp_MaxNumRaces
                ' Row c sits at SubTitleIndent + (c - 1) * 25, so row 1 is at SubTitleIndent
                ' itself.
                y = SubTitleIndent + c * SemiRowInterval - SemiRowInterval

                cbox_Race(r, c) = New ComboBox
                ' Name encodes column and row, e.g. column 2 row 5 becomes "2.5". All cells share
                ' the same two handlers, and this is the only value set here that tells their
                ' senders apart.
                cbox_Race(r, c).Name = CStr(r) & "." & CStr(c)
                cbox_Race(r, c).Location = New Point(x, y)
                cbox_Race(r, c).Size = New Size(RaceBoxLength, 10)
                cbox_Race(r, c).DropDownStyle = ComboBoxStyle.DropDownList
                AddHandler cbox_Race(r, c).SelectedIndexChanged, New System.EventHandler(AddressOf Handler_cbox_Race_RaceHasChanged2)
                AddHandler cbox_Race(r, c).MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Handler_cbox_Race_MouseDown)
                pnl_FormData.Controls.Add(CType(cbox_Race(r, c), Windows.Forms.Control))
                ' Every cell starts hidden and appears only when something else sets its Visible.
                cbox_Race(r, c).Visible = False

                If isFinal(r) Then

                    chbox_AfinalOnly(r, c) = New CheckBox
                    ' The A check box carries its "column.row" key in AccessibleName rather than
                    ' in Name.
                    chbox_AfinalOnly(r, c).AccessibleName = CStr(r) & "." & CStr(c)
                    ' Placed 10 pixels to the right of the combo box in the same row.
                    chbox_AfinalOnly(r, c).Location = New Point(x + cbox_Race(r, c).Width + 10, y)
                    chbox_AfinalOnly(r, c).Text = "A"
                    ' In auto-test mode the row number is appended, so row 3 reads "A3" and each
                    ' check box in a column has distinct text.
                    If tpAutoTest Then
                        chbox_AfinalOnly(r, c).Text = chbox_AfinalOnly(r, c).Text & CStr(c)
                    End If
                    chbox_AfinalOnly(r, c).Width = AfinalChboxLength
                    AddHandler chbox_AfinalOnly(r, c).MouseClick, New System.Windows.Forms.MouseEventHandler(AddressOf Handler_chbox_AfinalOnly_MouseClick)
                    pnl_FormData.Controls.Add(chbox_AfinalOnly(r, c))
                    chbox_AfinalOnly(r, c).Visible = False

                End If

            Next

        Next

        '#########################################################################

        gbox_TBRaces = New GroupBox
        ' Only the font is set on this group box here; no location or size is given in this
        ' method.
        gbox_TBRaces.Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        pnl_FormData.Controls.Add(gbox_TBRaces)

        lbl_TieBreakRace = New Label
        ' The tie-break label shares the x of the first race column and the y computed as TBRaceY.
        lbl_TieBreakRace.Location = New Point(FirstRaceBoxIndentX, TBRaceY)
        lbl_TieBreakRace.Text = txtF02T401
        lbl_TieBreakRace.AutoSize = True
        lbl_TieBreakRace.ForeColor = Color.Black
        lbl_TieBreakRace.Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)

        gbox_TBRaces.Controls.Add(lbl_TieBreakRace)
        lbl_TieBreakRace.Visible = False

        For r = 1 To 3
            ' The three sub-labels are created hidden, with no text or location set in this
            ' method.
            lbl_TieBreakRaceSub(r) = New Label
            lbl_TieBreakRaceSub(r).AutoSize = True
            lbl_TieBreakRaceSub(r).ForeColor = Color.Black
            lbl_TieBreakRaceSub(r).Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            gbox_TBRaces.Controls.Add(lbl_TieBreakRaceSub(r))
            lbl_TieBreakRaceSub(r).Visible = False
        Next

        ReDim cbox_TieBreakRace(3)
        For R = 1 To 3
            cbox_TieBreakRace(R) = New ComboBox
            cbox_TieBreakRace(R).Name = CStr(R)
            ' All three tie-break combo boxes get the same position, to the right of the label.
            ' Any separation between them has to come from code that moves them later.
            cbox_TieBreakRace(R).Location = New Point(FirstRaceBoxIndentX + lbl_TieBreakRace.Width + 20, TBRaceY)
            cbox_TieBreakRace(R).Size = New Size(RaceBoxLength, 10)
            cbox_TieBreakRace(R).Font = New System.Drawing.Font(spScreenFontName, 8.25!, FontStyle.Regular)
            cbox_TieBreakRace(R).DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler cbox_TieBreakRace(R).SelectedIndexChanged, New System.EventHandler(AddressOf Handler_cbox_RaceTB_RaceHasChanged2)
            AddHandler cbox_TieBreakRace(R).MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Handler_cbox_RaceTB_MouseDown)
            gbox_TBRaces.Controls.Add(cbox_TieBreakRace(R))
            cbox_TieBreakRace(R).Visible = False
        Next

    End Sub

    ''' <summary>
    ''' Builds the group box of per-column race-count lists and SWAP boxes in pnl_FormCtrl. Its
    ''' spacing is derived from the race-column pitch, so each control lines up above its race
    ''' column.
    ''' </summary>
    Private Sub Define_gbox_NumRacesIndividualy()

        Dim RowHeaderIndentX As Integer

        Dim ColIndent As Integer
        ' These locals deliberately shadow the fields of the same name. They are copied from Me
        ' just below, so later arithmetic uses the form's values.
        Dim RaceBoxLength As Integer
        Dim RaceBoxInterval As Integer
        Dim ComboBoxInterval As Integer

        Dim ComboBoxHeaderLabelIndentY As Integer
        Dim ComboBoxIntervalY As Integer
        Dim ComboBoxLength As Integer
        Dim ComboHeaderWidth As Integer = 50

        Dim x As Integer

        ColIndent = FirstRaceBoxIndentX
        RaceBoxLength = Me.RaceBoxLength
        RaceBoxInterval = Me.RaceBoxInterval

        ' Chosen so that a 50-pixel combo plus this gap equals one race-column pitch. For example,
        ' 150 + 30 - 50 = 130, and 50 + 130 = 180.
        ComboBoxInterval = RaceBoxLength + RaceBoxInterval - ComboHeaderWidth

        RowHeaderIndentX = ColIndent
        ComboBoxHeaderLabelIndentY = 30
        ComboBoxLength = 20
        ComboBoxIntervalY = 15

        '################################################################################################################

        gbox_NumRacesIndividualy = New GroupBox
        gbox_NumRacesIndividualy.Text = txtF02T301
        gbox_NumRacesIndividualy.Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        gbox_NumRacesIndividualy.ForeColor = Color.Black
        ' Fixed top at y = 225 inside pnl_FormCtrl.
        gbox_NumRacesIndividualy.Location = New Point(RowHeaderIndentX, 225)

        ' Width is the span of all race columns, but at least 1.1 times FindGroupboxWidth. For
        ' example, 3 columns of 150 with 30 gaps give 510. If FindGroupboxWidth returns 400, then
        ' 440 < 510 and 510 is used. If it returns 500, then 550 is used.
        If (NumSessions + NumSemiFinals + NumFinals) * (RaceBoxLength) + (NumSessions + NumSemiFinals + NumFinals - 1) * (RaceBoxInterval) < FindGroupboxWidth(gbox_NumRacesIndividualy) * 1.1 Then
            x = CInt(FindGroupboxWidth(gbox_NumRacesIndividualy) * 1.1)
        Else
            x = (NumSessions + NumSemiFinals + NumFinals) * (RaceBoxLength) + (NumSessions + NumSemiFinals + NumFinals - 1) * (RaceBoxInterval)
        End If

        ' Height is 30 + 20 + 15 = 65 pixels: header offset, combo height, and bottom margin.
        gbox_NumRacesIndividualy.Size = New Size(x, ComboBoxHeaderLabelIndentY + ComboBoxLength + ComboBoxIntervalY)
        pnl_FormCtrl.Controls.Add(gbox_NumRacesIndividualy)

        For c = 1 To NumSessions + NumSemiFinals + NumFinals
            cbox_NumRacesIndividualy(c) = New ComboBox
            cbox_NumRacesIndividualy(c).Name = CStr(c)
            cbox_NumRacesIndividualy(c).Font = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            ' x = 20 + (c - 1) * (50 + ComboBoxInterval), which equals 20 + (c - 1) * the
            ' race-column pitch.
            cbox_NumRacesIndividualy(c).Location = New Point(20 + (c - 1) * (ComboHeaderWidth + ComboBoxInterval), ComboBoxHeaderLabelIndentY)
            cbox_NumRacesIndividualy(c).Size = New Size(ComboHeaderWidth, ComboBoxLength)
            cbox_NumRacesIndividualy(c).DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler cbox_NumRacesIndividualy(c).MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Handler_cbox_NumRacesIndividualy_MouseDown)
            AddHandler cbox_NumRacesIndividualy(c).SelectedIndexChanged, New System.EventHandler(AddressOf Handler_cbox_NumRacesIndividualy_SelectedIndexChanged)
            gbox_NumRacesIndividualy.Controls.Add(cbox_NumRacesIndividualy(c))
            cbox_NumRacesIndividualy(c).Visible = False
            cbox_NumRacesIndividualy(c).Items.Clear()
            ' Items are the counts sp_MinNumRaces to sp_MaxNumRaces as text. MaxDropDownItems is
            ' set to that count so the whole list shows without scrolling; for example, 1 to 10
            ' gives 10. WinForms rejects values outside 1 to 100.
            For q = sp_MinNumRaces To sp_MaxNumRaces
                cbox_NumRacesIndividualy(c).Items.Add(q.ToString)
            Next
            cbox_NumRacesIndividualy(c).MaxDropDownItems = sp_MaxNumRaces - sp_MinNumRaces + 1

            chbox_SwapRacesInEvenHeats(c) = New CheckBox
            chbox_SwapRacesInEvenHeats(c).Name = CStr(c)
            chbox_SwapRacesInEvenHeats(c).Text = "SWAP"
            chbox_SwapRacesInEvenHeats(c).Font = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            ' The SWAP box starts 60 pixels right of its combo box, 10 pixels past the 50-pixel
            ' combo, and 4 pixels lower to align the text.
            chbox_SwapRacesInEvenHeats(c).Location = New Point(20 + 60 + (c - 1) * (ComboHeaderWidth + ComboBoxInterval), ComboBoxHeaderLabelIndentY + 4)
            chbox_SwapRacesInEvenHeats(c).AutoSize = True
            AddHandler chbox_SwapRacesInEvenHeats(c).MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Handler_chbox_SwapRacesInEvenHeats_MouseDown)
            AddHandler chbox_SwapRacesInEvenHeats(c).CheckedChanged, New System.EventHandler(AddressOf Handler_chbox_SwapRacesInEvenHeats_CheckedChanged)
            gbox_NumRacesIndividualy.Controls.Add(chbox_SwapRacesInEvenHeats(c))
            chbox_SwapRacesInEvenHeats(c).Visible = False

        Next

        ' In auto-test mode, writes the screen coordinates of the centre of each race-count combo
        ' box to a text file, one line per column. X is padded and cut to 10 characters, then Y
        ' follows. For example, X 412 and Y 300 give "412" plus 7 spaces plus "300".
        If tpAutoTest Then
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\AutoHotKeyInput1.txt")
                Dim Str As String
                Dim w As System.Drawing.Point

                For r = 1 To NumSessions + NumSemiFinals + NumFinals
                    w = New Point(CInt(cbox_NumRacesIndividualy(r).Width / 2), CInt(cbox_NumRacesIndividualy(r).Height / 2))
                    Str = cbox_NumRacesIndividualy(r).PointToScreen(w).X & "            "
                    Str = Microsoft.VisualBasic.Left(Str, 10) & cbox_NumRacesIndividualy(r).PointToScreen(w).Y
                    sw.WriteLine(Str)
                Next
            End Using
        End If

    End Sub

    '#################################################

    Private Sub btn_CreateRaceList_Click(sender As Object, e As EventArgs) Handles btn_CreateRaceList.Click

        ' Shadows the DialogResult type name. It starts at None, and once it is Cancel every later
        ' stage is skipped.
        Dim DialogResult As DialogResult = DialogResult.None

        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False

        ' Indexed by form number. Entries that are set are passed as notes to the confirmation
        ' dialog.
        Dim FormSavedMsg(sp_TotNumFormsInSlot) As String

        Dim Msg1 As String = "Generate a Race List"

        ' If PreFormsClosed(1) is true, a message is shown and the whole update is cancelled. Only
        ' the activity log at the end still runs.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            DialogResult = DialogResult.Cancel
        End If

        ' Arrays are references, so whatever frm_CreateRaceList writes into this array is what
        ' gets copied into RaceName below.
        Dim NewRaceName(6, sp_MaxNumRaces) As String

        If DialogResult <> DialogResult.Cancel Then

            Dim MyForm As New frm_CreateRaceList(NewRaceName)
            ' Any result other than Cancel lets the update go on.
            DialogResult = MyForm.ShowDialog()
            MyForm.Dispose()
        End If

        '################################################################################

        If DialogResult <> DialogResult.Cancel Then

            ' closeOss and dropOss are set only when form 6 has been saved. That also sets the
            ' note shown in the confirmation dialog.
            If FormIsSaved(6) Then
                closeOss = True
                dropOss = True
                FormSavedMsg(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' For form 14 only the close flag is raised; nothing is dropped.
            If FormIsSaved(14) Then
                closeTimeArena = True
            End If

            ' The confirmation dialog opens only if one of dropRace to dropOss is set. Its result
            ' can still cancel the update.
            If (dropRace = True) Or (dropTpi = True) Or (dropDraw = True) Or (dropFinals = True) Or (dropOss = True) Then

                Dim MyForm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, FormSavedMsg)
                DialogResult = MyForm.ShowDialog()
                MyForm.Dispose()

            End If

        End If

        '################################################################################

        If DialogResult <> DialogResult.Cancel Then

            ' Copies only rows 1 to NumRaces(rp) of each column. Rows beyond the current count
            ' keep their earlier names.
            For rp = 1 To TotNumSessions()
                For r = 1 To NumRaces(rp)
                    RaceName(rp, r) = NewRaceName(rp, r)
                    cbox_Race(rp, r).Text = RaceName(rp, r)
                Next
            Next

        End If

        '#########################################################################################

        If DialogResult <> DialogResult.Cancel Then

            ' The forms are released only after the new names are in place: first with the close
            ' flags, then with the drop flags.
            ReleaseOpenForms1(Me.Name, 1, _
                              closeRace, closeTpi, closeDraw, closeFinals, _
                              closeOss, closeSigns, closeWorkers, closeTimeArena)

            ReleaseOpenForms2(Me.Name, 1, _
                              dropRace, dropTpi, dropDraw, dropFinals, _
                              dropOss, dropSigns, dropWorkers, dropTimeArena)

        End If

        If DialogResult <> DialogResult.Cancel Then

            ' The verified data is written to the comp file only after the forms have been
            ' released.
            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

        End If


        ' Logged on every path, including a cancel, with the final DialogResult recorded.
        UA.AddNewUserActivity(Msg1, DialogResult)
    End Sub

    Private Sub btn_DeleteAll_Click(sender As Object, e As EventArgs) Handles btn_DeleteAll.Click

        Dim DialogResult As DialogResult = DialogResult.None

        Dim closeRace As Boolean
        Dim closeTpi As Boolean
        Dim closeDraw As Boolean
        Dim closeFinals As Boolean
        Dim closeOss As Boolean
        Dim closeSigns As Boolean
        Dim closeWorkers As Boolean
        Dim closeTimeArena As Boolean

        Dim dropRace As Boolean
        Dim dropTpi As Boolean
        Dim dropDraw As Boolean
        Dim dropFinals As Boolean
        Dim dropOss As Boolean
        Dim dropSigns As Boolean
        Dim dropWorkers As Boolean
        Dim dropTimeArena As Boolean
        Dim Form17IsOpen As Boolean

        Dim r, c As Integer

        Dim FormSavedMsg(sp_TotNumFormsInSlot) As String
        Dim Msg1 As String = "Delete all Races in Race List"

        closeRace = False
        closeTpi = False
        closeDraw = False
        closeFinals = False
        closeOss = False
        closeSigns = False
        closeWorkers = False
        closeTimeArena = False

        dropRace = False
        dropTpi = False
        dropDraw = False
        dropFinals = False
        dropOss = False
        dropSigns = False

        dropWorkers = False
        dropTimeArena = False
        Form17IsOpen = False

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            DialogResult = DialogResult.Cancel
        End If

        '############################################################################################

        If DialogResult <> DialogResult.Cancel Then

            Dim Msg0, Msg2 As String

            Msg0 = "Do you realy want to delete all races?"
            Msg2 = "Write 'YES' in the line below and press OK to confirm that you do want to delete all races."
            ' The answer is lower-cased before comparing, so any casing of "yes" confirms. Any
            ' other text, including an empty answer, cancels. The prompt is pre-filled with "Yes".
            If gpInputBox(Msg0 & vbNewLine & vbNewLine & Msg2, "Delete all races....", "Yes").ToLower <> "yes" Then DialogResult = DialogResult.Cancel

        End If

        If DialogResult <> DialogResult.Cancel Then

            If FormIsSaved(6) Then
                dropOss = True
                FormSavedMsg(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' Form17IsOpen is set to False above and not changed in this method, so closeOss here
            ' follows dropOss.
            If Form17IsOpen Or dropOss Then
                closeOss = True
            End If

            If FormIsSaved(14) Then
                closeTimeArena = True
            End If

            If (dropRace = True) Or (dropTpi = True) Or (dropDraw = True) Or (dropFinals = True) Or (dropOss = True) Then

                Dim MyForm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, FormSavedMsg)
                DialogResult = MyForm.ShowDialog()
                MyForm.Dispose()

            End If

        End If

        '#########################################################################################

        If DialogResult <> DialogResult.Cancel Then

            ' Unlike the create handler, this clears every row up to sp_MaxNumRaces in each
            ' column, not only the rows currently in use.
            For r = 1 To NumSessions + NumSemiFinals + NumFinals
                For c = 1 To sp_MaxNumRaces
                    cbox_Race(r, c).Text = ""
                    RaceName(r, c) = ""
                Next
            Next

            ' Clears only the first NumTBRaces tie-break lists. For example, NumTBRaces 2 clears
            ' lists 1 and 2 and leaves list 3 as it was.
            If NumTBRaces >= 1 Then

                cbox_TieBreakRace(1).Text = ""
                TB_Race(1) = ""
                If NumTBRaces >= 2 Then
                    cbox_TieBreakRace(2).Text = ""
                    TB_Race(2) = ""
                    If NumTBRaces >= 3 Then
                        cbox_TieBreakRace(3).Text = ""
                        TB_Race(3) = ""
                    End If
                End If
            End If

            ' Check boxes exist only in columns where isFinal held when the grid was built. This
            ' range must cover only those columns, or the loop reaches Nothing entries.
            For r = FirstFinal() To LastFinal()
                For c = 1 To sp_MaxNumRaces
                    chbox_AfinalOnly(r, c).Checked = False
                    AfinalOnly(r, c) = False
                Next
            Next
        End If

        '#####################################

        If DialogResult <> DialogResult.Cancel Then

            ReleaseOpenForms1(Me.Name, 1, _
                              closeRace, closeTpi, closeDraw, closeFinals, _
                              closeOss, closeSigns, closeWorkers, closeTimeArena)

            ReleaseOpenForms2(Me.Name, 1, _
                              dropRace, dropTpi, dropDraw, dropFinals, _
                              dropOss, dropSigns, dropWorkers, dropTimeArena)

        End If

        If DialogResult <> DialogResult.Cancel Then

            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

        End If

        UA.AddNewUserActivity(Msg1, DialogResult)

        ' These dumps run whether the deletion went ahead or was cancelled.
        DumpSnapShotFormInfo("DeleteAll")
        DumpNewUserInputControlInfoRace("AFTER")

    End Sub

    Private Sub rbtn_NumTBRaces_MouseClick(sender As Object, e As System.EventArgs) Handles rbtn_NumTBRaces3.MouseClick, rbtn_NumTBRaces2.MouseClick, rbtn_NumTBRaces1.MouseClick, rbtn_NumTBRaces0.MouseClick

        Dim RE As RadioButton
        Dim n As Integer

        ' If user click on the radio button that is already checked => do not execute code
        RE = CType(sender, RadioButton)
        ' AccessibleName holds the tie-break count, 0 to 3, as text, and it is compared with the
        ' current NumTBRaces.
        n = CInt(RE.AccessibleName)
        If n <> NumTBRaces Then

            For r = 1 To 4
                rbtn_NumTBRaces_ExecuteCode2(r) = False
            Next

            ' The flag array is 1-based: count n uses slot n + 1. The slot is raised only while
            ' ProcessUserInputNumTieBreakRaces runs.
            rbtn_NumTBRaces_ExecuteCode2(n + 1) = True    '1=0. 2=1, 3=2, 4=3.
            ProcessUserInputNumTieBreakRaces(n)
            rbtn_NumTBRaces_ExecuteCode2(n + 1) = False

        End If

        ' Raised even when the clicked button was already the current count.
        rbtnArrowPressedMsg = True

    End Sub

    Private Sub rbtn_NumTBRaces_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rbtn_NumTBRaces3.PreviewKeyDown, rbtn_NumTBRaces2.PreviewKeyDown, rbtn_NumTBRaces1.PreviewKeyDown, rbtn_NumTBRaces0.PreviewKeyDown

        Dim RE As RadioButton
        Dim n As Integer

        RE = CType(sender, RadioButton)
        n = CInt(RE.AccessibleName)

        ' Arrow keys never change the count here. They only show the arrow-key message, and only
        ' while rbtnArrowPressedMsg is raised.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then

            If rbtnArrowPressedMsg Then
                RadioButtonArrowKeyMessage(rbtnArrowPressedMsg)
            End If

        ElseIf e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then

            ' If user press Space or Enter while the radio button that is already checked => do not execute code
            If n = NumTBRaces Then
                Exit Sub
            End If

            For r = 1 To 4
                rbtn_NumTBRaces_ExecuteCode2(r) = False
            Next

            rbtn_NumTBRaces_ExecuteCode2(n + 1) = True    ' 1=0. 2=1, 3=2, 4=3.
            ProcessUserInputNumTieBreakRaces(n)
            rbtn_NumTBRaces_ExecuteCode2(n + 1) = False

            ' Set only after Space or Enter actually ran the update; an arrow key does not set it.
            rbtnArrowPressedMsg = True

        End If

    End Sub

    ''' <summary>
    ''' Applies a new tie-break count. The drop flags all start False and are not changed in this
    ''' method, so the confirmation dialog is skipped and a Cancel can come only from
    ''' PreFormsClosed(1).
    ''' </summary>
    Private Sub ProcessUserInputNumTieBreakRaces(ByVal NewValue As Integer)

        Dim DialogResult As DialogResult = DialogResult.None

        Dim closeRace As Boolean = False
        Dim closeTpi As Boolean = False
        Dim closeDraw As Boolean = False
        Dim closeFinals As Boolean = False
        Dim closeOss As Boolean = False
        Dim closeSigns As Boolean = False
        Dim closeWorkers As Boolean = False
        Dim closeTimeArena As Boolean = False
        Dim dropRace As Boolean = False
        Dim dropTpi As Boolean = False
        Dim dropDraw As Boolean = False
        Dim dropFinals As Boolean = False
        Dim dropOss As Boolean = False
        Dim dropSigns As Boolean = False
        Dim dropWorkers As Boolean = False
        Dim dropTimeArena As Boolean = False

        Dim FormSavedMsg(sp_TotNumFormsInSlot) As String

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            DialogResult = DialogResult.Cancel
        End If

        If DialogResult <> DialogResult.Cancel Then

            If FormIsSaved(14) Then
                closeTimeArena = True
            End If

            If (dropRace = True) Or (dropTpi = True) Or (dropDraw = True) Or (dropFinals = True) Or (dropOss = True) Then

                Dim MyForm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, FormSavedMsg)
                DialogResult = MyForm.ShowDialog()
                MyForm.Dispose()

            End If

        End If

        ' On cancel, re-checks the button for the unchanged NumTBRaces, because the user's click
        ' has already checked the new one. A count outside 0 to 3 matches no case.
        If DialogResult = DialogResult.Cancel Then
            Select Case NumTBRaces
                Case 0
                    rbtn_NumTBRaces0.Checked = True
                Case 1
                    rbtn_NumTBRaces1.Checked = True
                Case 2
                    rbtn_NumTBRaces2.Checked = True
                Case 3
                    rbtn_NumTBRaces3.Checked = True
            End Select
        End If


        '#########################################################################################

        If DialogResult <> DialogResult.Cancel Then

            ' NumTBRaces changes only after every check has passed.
            NumTBRaces = NewValue

        End If

        If DialogResult <> DialogResult.Cancel Then

            ReleaseOpenForms1(Me.Name, 1, _
                              closeRace, closeTpi, closeDraw, closeFinals, _
                              closeOss, closeSigns, closeWorkers, closeTimeArena)

            ReleaseOpenForms2(Me.Name, 1, _
                              dropRace, dropTpi, dropDraw, dropFinals, _
                              dropOss, dropSigns, dropWorkers, dropTimeArena)

        End If

        '#####################################

        If DialogResult <> DialogResult.Cancel Then

            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

            ' Called after the new count is saved, so visibility is set from the updated
            ' NumTBRaces.
            Sett_RaceBokser_Visible()

            DumpControlCoordinates()
            DumpSnapShotFormInfo("NumTBRace")
            DumpNewUserInputControlInfoRace("AFTER")

        End If

    End Sub

    Private Sub rbtn_RaceType_MouseClick(sender As Object, e As System.EventArgs) Handles rbtn_RaceType_Pony.MouseClick, rbtn_RaceType_Cust.MouseClick, rbtn_RaceType_Dom.MouseClick, rbtn_RaceType_Int.MouseClick

        ' Click with MOUSE
        Dim RE As RadioButton
        Dim RaceTypeName As String

        RE = CType(sender, RadioButton)
        ' AccessibleName holds one of "Int", "Dom", "Pony" or "Cust", compared with Comp.RaceType.
        RaceTypeName = RE.AccessibleName

        ' If user click on the radio button that is already checked => do not execute code
        If RaceTypeName = Comp.RaceType Then
            Exit Sub
        End If

        ' All four flags are cleared so that only the clicked type's flag is raised, and only for
        ' the length of its ProcessUserInputRaceType call.
        rbtn_RaceType_Dom_ExecuteCode2 = False
        rbtn_RaceType_Int_ExecuteCode2 = False
        rbtn_RaceType_Cust_ExecuteCode2 = False
        rbtn_RaceType_Pony_ExecuteCode2 = False

        ' A name outside the four cases runs nothing, but the arrow flag below is still raised.
        Select Case RaceTypeName

            Case "Int"
                rbtn_RaceType_Int_ExecuteCode2 = True
                ProcessUserInputRaceType(RaceTypeName)
                rbtn_RaceType_Int_ExecuteCode2 = False
            Case "Dom"
                rbtn_RaceType_Dom_ExecuteCode2 = True
                ProcessUserInputRaceType(RaceTypeName)
                rbtn_RaceType_Dom_ExecuteCode2 = False
            Case "Pony"
                rbtn_RaceType_Pony_ExecuteCode2 = True
                ProcessUserInputRaceType(RaceTypeName)
                rbtn_RaceType_Pony_ExecuteCode2 = False
            Case "Cust"
                rbtn_RaceType_Cust_ExecuteCode2 = True
                ProcessUserInputRaceType(RaceTypeName)
                rbtn_RaceType_Cust_ExecuteCode2 = False
        End Select

        ' Raise ArrowMsgFlag
        rbtnArrowPressedMsg = True

    End Sub

    Private Sub rbtn_RaceType_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rbtn_RaceType_Pony.PreviewKeyDown, rbtn_RaceType_Cust.PreviewKeyDown, rbtn_RaceType_Dom.PreviewKeyDown, rbtn_RaceType_Int.PreviewKeyDown

        ' Click with Keyboard
        Dim RE As RadioButton
        Dim RaceTypeName As String

        RE = CType(sender, RadioButton)
        RaceTypeName = RE.AccessibleName

        ' If user press Arrow-button => treat as navigation and show error message
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            ' With the flag raised, an arrow key shows the message and stops. With it lowered, the
            ' key falls through and does nothing, because it is neither Space nor Enter.
            If rbtnArrowPressedMsg Then
                RadioButtonArrowKeyMessage(rbtnArrowPressedMsg)
                Exit Sub
            End If
        End If

        ' User press Space or Enter
        ' If user press Space or Enter when the radio button is already checked => do not execute code
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            ' Space or Enter on the type that is already current does nothing, and it leaves the
            ' arrow flag unchanged.
            If RaceTypeName <> Comp.RaceType Then

                rbtn_RaceType_Dom_ExecuteCode2 = False
                rbtn_RaceType_Int_ExecuteCode2 = False
                rbtn_RaceType_Cust_ExecuteCode2 = False
                rbtn_RaceType_Pony_ExecuteCode2 = False

                Select Case RaceTypeName

                    Case "Int"
                        rbtn_RaceType_Int_ExecuteCode2 = True
                        ProcessUserInputRaceType(RaceTypeName)
                        rbtn_RaceType_Int_ExecuteCode2 = False
                    Case "Dom"
                        rbtn_RaceType_Dom_ExecuteCode2 = True
                        ProcessUserInputRaceType(RaceTypeName)
                        rbtn_RaceType_Dom_ExecuteCode2 = False
                    Case "Pony"
                        rbtn_RaceType_Pony_ExecuteCode2 = True
                        ProcessUserInputRaceType(RaceTypeName)
                        rbtn_RaceType_Pony_ExecuteCode2 = False
                    Case "Cust"
                        rbtn_RaceType_Cust_ExecuteCode2 = True
                        ProcessUserInputRaceType(RaceTypeName)
                        rbtn_RaceType_Cust_ExecuteCode2 = False
                End Select

                ' Raise ArrowMsgFlag
                rbtnArrowPressedMsg = True

            End If
        End If

    End Sub

End Class
