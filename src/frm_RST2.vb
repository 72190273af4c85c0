''' <summary>
''' Lets the user choose which entries of one kind, picked by fpvRstFileType, to restore by ticking
''' checkboxes on a paged panel. Load copies that kind's global flags and names into local 1-based
''' arrays and counts the ticked ones. Shown lays out the controls, builds as many
''' label-and-checkbox slots as fit in the panel, fills the first page and shows the counts. Slot i
''' on a page shows entry startEntry + i - 1, and Up and Down move startEntry by one page. Ticks and
''' the select buttons change only the local arrays and the running count; OK copies the flags back
''' to the global array for the kind, while Cancel closes without copying.
''' </summary>
Public Class frm_RST2


#Region "Private variables"

    ''' <summary>
    ''' Point size of the font given to every created entry label and checkbox.
    ''' </summary>
    Dim FontSize As Integer = 12

    ''' <summary>
    ''' Slots built by CreateCheckBoxes, indexed 1 to totNumCheckBoxes by position on the page, not
    ''' by entry number; element 0 is never assigned.
    ''' </summary>
    Dim lbl_RestoreEntry() As Label
    Dim chbox_RestoreEntry() As CheckBox
    ''' <summary>
    ''' Local copies of the restore flags and display names, indexed 1 to lcRstNumEntries by entry
    ''' number with element 0 unused; edits happen here so the global arrays change only when OK
    ''' copies them back.
    ''' </summary>
    Dim lcRstThisEntry() As Boolean
    Dim lcRstEntryName() As String
    Dim lcRstNumEntries As Integer
    ''' <summary>
    ''' Running count of true flags in lcRstThisEntry, set in Load and kept in step by the checkbox
    ''' handler and the select buttons; UpdateStatistics reads it instead of recounting.
    ''' </summary>
    Dim lcRstNumCheckedEntries As Integer
    ''' <summary>
    ''' While True, the checkbox handler ignores CheckedChanged, so code that sets Checked while
    ''' refilling or bulk-selecting does not change the flags or the count a second time.
    ''' </summary>
    Dim ReLoadOfCheckBoxesInProgres As Boolean
    ''' <summary>
    ''' Slots per page; CreateCheckBoxes replaces the 10 with the number that actually fits in the
    ''' panel.
    ''' </summary>
    Dim totNumCheckBoxes As Integer = 10
    ''' <summary>
    ''' Entry number shown in slot 1; stays 1 plus a multiple of totNumCheckBoxes because Up and
    ''' Down move it by whole pages.
    ''' </summary>
    Dim startEntry As Integer = 1
    Dim lastUsedCheckBox As Integer = 0

#End Region


#Region "Private Sub events"

    '---------------------------------
    '   Private Sub RST2_Load
    '---------------------------------
    Private Sub RST2_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim FileNumber As Integer

        ' Set up common properties of the popup window (Font size, style)
        ConfigurePopupWindow1(Me, 95, 95)

        ' Set static contained in the form
        ApplyLanguage()

        ' Each known kind takes its global count, sizes both local arrays to count + 1 so entries
        ' use indexes 1 to count, copies each flag and passes each name through FindFileName.
        Select Case fpvRstFileType
            Case "Comp"
                lcRstNumEntries = fpvNumRstCompEntries
                ReDim lcRstThisEntry(lcRstNumEntries)
                ReDim lcRstEntryName(lcRstNumEntries)

                For FileNumber = 1 To lcRstNumEntries
                    lcRstThisEntry(FileNumber) = fpvRstThisCompEntry(FileNumber)
                    lcRstEntryName(FileNumber) = FindFileName(fpvRstCompEntryName(FileNumber), True)
                Next FileNumber

            Case "Draw"
                lcRstNumEntries = fpvNumRstDrawEntries
                ReDim lcRstThisEntry(lcRstNumEntries)
                ReDim lcRstEntryName(lcRstNumEntries)

                For FileNumber = 1 To lcRstNumEntries
                    lcRstThisEntry(FileNumber) = fpvRstThisDrawEntry(FileNumber)
                    lcRstEntryName(FileNumber) = FindFileName(fpvRstDrawEntryName(FileNumber), True)
                Next FileNumber

            Case "RL"
                lcRstNumEntries = fpvNumRstRLEntries
                ReDim lcRstThisEntry(lcRstNumEntries)
                ReDim lcRstEntryName(lcRstNumEntries)

                For FileNumber = 1 To lcRstNumEntries
                    lcRstThisEntry(FileNumber) = fpvRstThisRLEntry(FileNumber)
                    lcRstEntryName(FileNumber) = FindFileName(fpvRstRLEntryName(FileNumber), True)
                Next FileNumber

            Case "RaceEqu"
                lcRstNumEntries = fpvNumRstRaceEquEntries
                ReDim lcRstThisEntry(lcRstNumEntries)
                ReDim lcRstEntryName(lcRstNumEntries)

                For FileNumber = 1 To lcRstNumEntries
                    lcRstThisEntry(FileNumber) = fpvRstThisRaceEquEntry(FileNumber)
                    lcRstEntryName(FileNumber) = FindFileName(fpvRstRaceEquEntryName(FileNumber), True)
                Next FileNumber

            Case "Sys"
                lcRstNumEntries = fpvNumRstSysEntries
                ReDim lcRstThisEntry(lcRstNumEntries)
                ReDim lcRstEntryName(lcRstNumEntries)

                For FileNumber = 1 To lcRstNumEntries
                    lcRstThisEntry(FileNumber) = fpvRstThisSysEntry(FileNumber)
                    lcRstEntryName(FileNumber) = FindFileName(fpvRstSysEntryName(FileNumber), True)
                Next FileNumber

            ' For an unknown kind the count stays 0 and the arrays are never sized, so the loop
            ' below does nothing and every slot is hidden when the page is filled.
            Case Else
                MsgBox("Invalid case value for fpvRstFileType: " & fpvRstFileType)
        End Select


        ' Adds one per true flag to the field, which starts at 0 in a new form.
        For FileNumber = 1 To lcRstNumEntries
            If lcRstThisEntry(FileNumber) Then lcRstNumCheckedEntries += 1
        Next FileNumber

    End Sub


    '---------------------------------
    '   Private Sub frm_RST2_Shown
    '---------------------------------
    Private Sub frm_RST2_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Layout runs in Shown rather than Load, so every position below is computed from
        ' ClientSize as it stands once the window is shown.
        ConfigurePopupWindow2(Me)

        ' Order matters: CreateCheckBoxes sizes its rows from the panel that
        ' ConfigureHeaderControls positions, and PopulateCheckBoxes needs those slots to exist.
        ConfigureHeaderControls()
        startEntry = 1
        CreateCheckBoxes()
        PopulateCheckBoxes()
        UpdateStatistics()

    End Sub

    Private Sub ApplyLanguage()

        Text = txtF48T101   ' "Restore Specifications"
        lbl_Heading.Text = txtF48T102
        ' "What To Restore"

        tbox_Info.Text = txtF48T111

        ' Replaces the text set on the line above; ConfigureHeaderControls later replaces it again
        ' when the form is shown.
        tbox_Info.Text = txtF48T112

        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011
        btn_SelectAll.Text = txtF48T121
        ' "Select All"
        btn_UnselectAll.Text = txtF48T122
        ' "UnSelect All"

    End Sub


    '---------------------------------
    '   Private Sub ConfigureHeaderControls
    '---------------------------------
    Private Sub ConfigureHeaderControls()

        Dim newFont As Font
        Dim newSize As Size

        lbl_Heading.Font = spPopupWindowHeaderFont
        lbl_Heading.Text = txtF48T102
        lbl_Heading.Location = New Point(15, 15)
        ' 15 - 1 gives the 14-point bold italic font shared by the four command buttons.
        newFont = New Font("Arial", 15 - 1, FontStyle.Bold Or FontStyle.Italic)

        ' Set a font for the buttons
        btn_Cancel.Font = newFont
        btn_OK.Font = newFont
        btn_SelectAll.Font = newFont
        btn_UnselectAll.Font = newFont

        ' Set a style for the buttons
        ApplyButtonStyle(btn_OK)
        ApplyButtonStyle(btn_Cancel)
        ApplyButtonStyle(btn_SelectAll)
        ApplyButtonStyle(btn_UnselectAll)

        ' Set size (They must have identical Sizes and Locations)
        newSize = New Size(200, 70)

        btn_Cancel.Size = newSize
        btn_OK.Size = newSize
        btn_SelectAll.Size = newSize
        btn_UnselectAll.Size = newSize

        ' Set location
        btn_Cancel.Location = New Point(ClientSize.Width - btn_Cancel.Width - 20, 20)
        ' Cancel sits 20 pixels in from the right edge and OK 20 pixels left of it, with Select
        ' All and Unselect All 20 pixels below them, forming a two-by-two block at the top right.
        ' With a 1000-pixel client width, Cancel is at x 780 and OK at x 560.
        btn_OK.Location = New Point(btn_Cancel.Location.X - btn_Cancel.Width - 20, 20)
        btn_SelectAll.Location = New Point(btn_OK.Location.X, btn_OK.Location.Y + btn_OK.Height + 20)
        btn_UnselectAll.Location = New Point(btn_Cancel.Location.X, btn_Cancel.Location.Y + btn_Cancel.Height + 20)

        newFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)

        tbox_Info.Font = newFont
        tbox_Info.ReadOnly = True
        tbox_Info.TabStop = False
        ' After a 20-pixel left margin the box stops 20 pixels short of OK, so with OK at x 560 it
        ' is 520 wide.
        tbox_Info.Width = btn_OK.Location.X - 20 - 20
        tbox_Info.BackColor = Me.BackColor
        tbox_Info.BorderStyle = BorderStyle.None
        ' Placed 20 pixels below the heading; the fixed text assigned next replaces what
        ' ApplyLanguage set in Load, because this runs later.
        tbox_Info.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        tbox_Info.Text = "Mark the files that you intend to restore. Then click OK." & vbCrLf &
            "" & vbCrLf &
            "To cancel the changes you did press Cancel."

        ' Same font, width and borderless read-only look as the info box, placed 20 pixels below
        ' it.
        tbox_Statistics.Font = newFont
        tbox_Statistics.ReadOnly = True
        tbox_Statistics.TabStop = False
        tbox_Statistics.Width = tbox_Info.Width
        tbox_Statistics.BackColor = Me.BackColor
        tbox_Statistics.BorderStyle = BorderStyle.None
        tbox_Statistics.Location = New Point(20, tbox_Info.Location.Y + tbox_Info.Height + 20)

        ' Size of the Up / Down buttons
        newSize = New Size(50, 75)

        ' The panel fills the height below the statistics box less a 20-pixel bottom margin, and
        ' its width leaves a right-hand column for the 50-wide Up and Down buttons with 20-pixel
        ' margins; with a 1000-pixel client width it is 890 wide.
        pnl_RestoreEntries.Location = New Point(20, tbox_Statistics.Location.Y + tbox_Statistics.Height + 20)
        pnl_RestoreEntries.Height = ClientSize.Height - pnl_RestoreEntries.Location.Y - 20
        pnl_RestoreEntries.Width = ClientSize.Width - 20 - 20 - newSize.Width - 20


        ' Set up for Up / Down buttons
        btn_Up.Size = newSize
        btn_Down.Size = newSize
        btn_Up.Text = "Up"
        btn_Down.Text = "Down"

        ApplyButtonStyle(btn_Up)
        ApplyButtonStyle(btn_Down)

        ' Up lines up with the panel's top and Down with its bottom, in the column right of the
        ' panel; with 1000 pixels both sit at x 930, 20 past the panel's right edge at 910.
        btn_Up.Location = New Point(ClientSize.Width - 20 - btn_Up.Width, pnl_RestoreEntries.Location.Y)
        btn_Down.Location = New Point(ClientSize.Width - 20 - btn_Down.Width, pnl_RestoreEntries.Location.Y + pnl_RestoreEntries.Height - newSize.Height)

    End Sub


    '---------------------------------
    '   Private Sub CreateCheckBoxes
    '---------------------------------
    Private Sub CreateCheckBoxes()

        ' This sub creates and populates Checkbox array
        Dim FileNumber As Integer
        Dim startNewColumnAt As Integer
        Dim startColLocation As Integer
        Dim yLocation As Integer
        Dim xInterval As Integer = 20
        Dim yInterval As Integer = 35
        Dim yGap As Integer = 10
        Dim EndOfCheckBoxes As Boolean

        pnl_RestoreEntries.BorderStyle = BorderStyle.FixedSingle

        ' The second column starts at half the panel's client width plus 20.
        startNewColumnAt = pnl_RestoreEntries.ClientSize.Width / 2

        EndOfCheckBoxes = False
        FileNumber = 0
        ' Room for up to 200 slots; the arrays are trimmed to the count actually built once the
        ' loop ends.
        ReDim lbl_RestoreEntry(200)
        ReDim chbox_RestoreEntry(200)

        While Not EndOfCheckBoxes

            startColLocation = xInterval
            ' The first row starts 20 pixels down; each later row moves down by the last built
            ' checkbox's height plus yGap of 10.
            If FileNumber = 0 Then
                yLocation = xInterval
            Else
                yLocation = yLocation + chbox_RestoreEntry(FileNumber).Height + yGap
            End If

            ' Each pass builds one row of two slots: a number label at the column start, then a
            ' checkbox placed yInterval (35) pixels past the label's width as measured at
            ' creation, before any text is assigned.
            For i = 1 To 2

                FileNumber += 1
                lbl_RestoreEntry(FileNumber) = New Label
                lbl_RestoreEntry(FileNumber).Location = New Point(startColLocation, yLocation)
                lbl_RestoreEntry(FileNumber).AutoSize = True
                lbl_RestoreEntry(FileNumber).Font = New Font(spScreenFontName, FontSize, FontStyle.Bold)
                pnl_RestoreEntries.Controls.Add(lbl_RestoreEntry(FileNumber))
                startColLocation = lbl_RestoreEntry(FileNumber).Location.X + lbl_RestoreEntry(FileNumber).Width + yInterval

                chbox_RestoreEntry(FileNumber) = New CheckBox
                ' The slot index is stored as text in AccessibleName so the shared handler can
                ' tell which slot raised the event.
                chbox_RestoreEntry(FileNumber).AccessibleName = FileNumber
                chbox_RestoreEntry(FileNumber).Location = New Point(startColLocation, yLocation)
                chbox_RestoreEntry(FileNumber).AutoSize = True
                chbox_RestoreEntry(FileNumber).Font = New Font(spScreenFontName, FontSize, FontStyle.Bold)
                AddHandler chbox_RestoreEntry(FileNumber).CheckedChanged, AddressOf Handler_chbox_CheckedChanged
                pnl_RestoreEntries.Controls.Add(chbox_RestoreEntry(FileNumber))
                chbox_RestoreEntry(FileNumber).BringToFront()

                ' The second pass of the row starts at the second column.
                startColLocation = startNewColumnAt + xInterval
            Next i

            ' Are we reached the bottom of the screen?
            If pnl_RestoreEntries.ClientSize.Height < (yLocation + 2 * chbox_RestoreEntry(FileNumber).Height + yGap) Then EndOfCheckBoxes = True

        End While

        ' The bottom test runs after each row is built, so at least one row exists and the count
        ' is even. With a 500-pixel panel and 24-pixel checkboxes, rows sit at y 20, 54, … 462; at
        ' 462 the test 462 + 48 + 10 = 520 exceeds 500, giving 14 rows and 28 slots.
        totNumCheckBoxes = FileNumber
        ' Preserve keeps the controls already built while dropping the unused spare slots.
        ReDim Preserve lbl_RestoreEntry(totNumCheckBoxes)
        ReDim Preserve chbox_RestoreEntry(totNumCheckBoxes)


    End Sub


    '------------------------------------------------------------
    '    Private Sub btn_Up_Click
    '------------------------------------------------------------
    Private Sub btn_Up_Click(sender As Object, e As EventArgs) Handles btn_Up.Click

        ' Refuses when stepping back a page would put startEntry below 1; with 28 slots, 29 goes
        ' back to 1, while 1 shows the message.
        If (startEntry - totNumCheckBoxes) < 1 Then
            gpMsgBox("This is the Beginning of the List", "This is the Beginning of the List", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        startEntry -= totNumCheckBoxes
        PopulateCheckBoxes()

    End Sub


    '------------------------------------------------------------
    '    Private Sub btn_Down_Click
    '------------------------------------------------------------
    Private Sub btn_Down_Click(sender As Object, e As EventArgs) Handles btn_Down.Click

        ' Refuses when the next page would start past the last entry. With 60 entries and 28
        ' slots, startEntry goes 1, 29, 57, and from 57 the sum 85 exceeds 60, so the page showing
        ' 57 to 60 is the last.
        If (startEntry + totNumCheckBoxes) > lcRstNumEntries Then
            gpMsgBox("This is the End of the List", "This is the End of the List", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        startEntry += totNumCheckBoxes
        PopulateCheckBoxes()

    End Sub


    '------------------------------------------------------------
    '    Private Sub PopulateCheckBoxes
    '------------------------------------------------------------
    Private Sub PopulateCheckBoxes()

        Dim currentEntry As Integer
        Dim CheckBoxIndex As Integer

        ' Setting Checked below raises CheckedChanged, so the flag stops the handler from treating
        ' refilled values as user ticks.
        ReLoadOfCheckBoxesInProgres = True

        currentEntry = startEntry
        For CheckBoxIndex = 1 To totNumCheckBoxes
            ' Slots past the last entry are cleared, unticked and hidden; on a page starting at 57
            ' of 60, slots 5 onward are hidden.
            If currentEntry <= lcRstNumEntries Then
                lbl_RestoreEntry(CheckBoxIndex).Visible = True
                lbl_RestoreEntry(CheckBoxIndex).Text = currentEntry.ToString & ")"
                chbox_RestoreEntry(CheckBoxIndex).Visible = True
                chbox_RestoreEntry(CheckBoxIndex).Text = lcRstEntryName(currentEntry)
                chbox_RestoreEntry(CheckBoxIndex).Checked = lcRstThisEntry(currentEntry)
                currentEntry += 1
            Else
                lbl_RestoreEntry(CheckBoxIndex).Text = ""
                lbl_RestoreEntry(CheckBoxIndex).Visible = False
                chbox_RestoreEntry(CheckBoxIndex).Text = ""
                chbox_RestoreEntry(CheckBoxIndex).Checked = False
                chbox_RestoreEntry(CheckBoxIndex).Visible = False
            End If

        Next CheckBoxIndex

        ReLoadOfCheckBoxesInProgres = False

    End Sub


    '------------------------------------------------------------
    '    Private Sub btn_SelectAll_Click
    '------------------------------------------------------------
    Private Sub btn_SelectAll_Click(sender As Object, e As EventArgs) Handles btn_SelectAll.Click

        Dim FileNumber As Integer

        ReLoadOfCheckBoxesInProgres = True

        ' Sets every local flag; checkboxes are addressed by entry number up to the slot count,
        ' which still reaches every visible slot, since a page never shows more than the smaller
        ' of the entry and slot counts.
        For FileNumber = 1 To lcRstNumEntries
            lcRstThisEntry(FileNumber) = True
            If FileNumber <= totNumCheckBoxes Then
                chbox_RestoreEntry(FileNumber).Checked = True
            End If
        Next FileNumber

        ' Set directly because the suppressed handler did not count the ticks.
        lcRstNumCheckedEntries = lcRstNumEntries
        ReLoadOfCheckBoxesInProgres = False
        UpdateStatistics()

    End Sub


    '------------------------------------------------------------
    '    Private Sub btn_UnselectAll_Click
    '------------------------------------------------------------
    Private Sub btn_UnselectAll_Click(sender As Object, e As EventArgs) Handles btn_UnselectAll.Click

        Dim FileNumber As Integer

        ReLoadOfCheckBoxesInProgres = True

        ' Mirror of Select All: every local flag cleared and the same slots unticked with the
        ' handler suppressed.
        For FileNumber = 1 To lcRstNumEntries
            lcRstThisEntry(FileNumber) = False
            If FileNumber <= totNumCheckBoxes Then
                chbox_RestoreEntry(FileNumber).Checked = False
            End If
        Next FileNumber

        lcRstNumCheckedEntries = 0
        ReLoadOfCheckBoxesInProgres = False
        UpdateStatistics()

    End Sub


    '------------------------------------------------------------
    '    Private Sub UpdateStatistics
    '------------------------------------------------------------
    Private Sub UpdateStatistics()

        Dim lsNumMarked As String
        Dim lsNumNotMarked As String


        ' The integer counts become text so they can be replaced; when all or none are marked, the
        ' txtF48T201 and txtF48T202 texts are used instead, in opposite order for the two cases.
        lsNumMarked = lcRstNumCheckedEntries
        lsNumNotMarked = lcRstNumEntries - lcRstNumCheckedEntries

        If lcRstNumCheckedEntries = lcRstNumEntries Then
            lsNumMarked = txtF48T201
            lsNumNotMarked = txtF48T202
        End If

        ' With zero entries both tests pass and this later one decides the texts.
        If lcRstNumCheckedEntries = 0 Then
            lsNumMarked = txtF48T202
            lsNumNotMarked = txtF48T201
        End If

        tbox_Statistics.Text =
            txtF48T211 & " " & lcRstNumEntries & "          " &  ' "Total Items: "
            txtF48T212 & " " & lsNumMarked & "          " &   ' "Marked for Restore: "
            txtF48T213 & " " & lsNumNotMarked     ' "Not Marked for Restore: "

    End Sub


    '------------------------------------------------------------
    '    Public Sub Handler_chbox_CheckedChanged
    '------------------------------------------------------------
    Public Sub Handler_chbox_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' This is fired each time the checkbox is updated

        Dim CheckBoxIndex As Integer
        Dim FileNumber As Integer


        ' Only user ticks get through; during refills and bulk selection the flag is set and the
        ' event is ignored.
        If ReLoadOfCheckBoxesInProgres = False Then


            CheckBoxIndex = DirectCast(Sender, CheckBox).AccessibleName
            ' The slot index maps back to the entry through startEntry: with startEntry 29, slot 3
            ' is entry 31. Each user tick flips one box, so the count moves by exactly one.
            FileNumber = startEntry + CheckBoxIndex - 1
            lcRstThisEntry(FileNumber) = chbox_RestoreEntry(CheckBoxIndex).Checked

            If chbox_RestoreEntry(CheckBoxIndex).Checked = True Then
                lcRstNumCheckedEntries += 1
            Else
                lcRstNumCheckedEntries -= 1
            End If

            UpdateStatistics()

        End If

    End Sub


    '------------------------------------------------------------
    '    Private Sub btn_OK_Click
    '------------------------------------------------------------
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click

        Dim FileNumber As Integer

        ' Save the status back into the global arrays ready for use by the restore
        Select Case fpvRstFileType
            ' Copies each local flag back into the global array for the current kind, looping over
            ' that kind's global count.
            Case "Comp"
                For FileNumber = 1 To fpvNumRstCompEntries
                    fpvRstThisCompEntry(FileNumber) = lcRstThisEntry(FileNumber)
                Next FileNumber

            Case "Draw"
                For FileNumber = 1 To fpvNumRstDrawEntries
                    fpvRstThisDrawEntry(FileNumber) = lcRstThisEntry(FileNumber)
                Next FileNumber

            Case "RL"
                For FileNumber = 1 To fpvNumRstRLEntries
                    fpvRstThisRLEntry(FileNumber) = lcRstThisEntry(FileNumber)
                Next FileNumber

            Case "RaceEqu"
                For FileNumber = 1 To fpvNumRstRaceEquEntries
                    fpvRstThisRaceEquEntry(FileNumber) = lcRstThisEntry(FileNumber)
                Next FileNumber

            Case "Sys"
                For FileNumber = 1 To fpvNumRstSysEntries
                    fpvRstThisSysEntry(FileNumber) = lcRstThisEntry(FileNumber)
                Next FileNumber

            Case "Race"
                For FileNumber = 1 To fpvNumRstRaceEntries
                    fpvRstThisRaceEntry(FileNumber) = lcRstThisEntry(FileNumber)
                Next FileNumber

            Case "Equ"
                For FileNumber = 1 To fpvNumRstEquEntries
                    fpvRstThisEquEntry(FileNumber) = lcRstThisEntry(FileNumber)
                Next FileNumber

            ' An unknown kind shows a message, but the form still closes below.
            Case Else
                MsgBox("Invalid case value for fpvRstFileType: " & fpvRstFileType)

        End Select

        Close()

    End Sub


    '------------------------------------------------------------
    '    Private Sub btn_Cancel_Click
    '------------------------------------------------------------
    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click

        ' Closes without copying, so the global flags keep the values they had when the form
        ' opened, since every edit went to the local arrays.
        Close()

    End Sub


#End Region


End Class
