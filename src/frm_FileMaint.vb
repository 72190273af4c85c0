' Lets the user pick competition or race-list files from a folder and delete them from disk. The
' constructor stores the file type, and Load calls ReSetFileList, which reads the folder, splits
' each file name into fields, sorts the rows, builds one read-only text box and one delete check
' box per file, then clears all selections. Every per-file array is 1-based, with index 0 unused,
' and all arrays are kept parallel, so index i always refers to the same file. After a deletion
' the whole list is torn down and rebuilt from the folder.
Imports System.IO
Public Class frm_FileMaint
    Private btn_DeleteLocal As Button
    Private btn_DeSelectAll As Button
    Private btn_DeleteWeb As Button

    Private tbox_FileName() As TextBox          'Shows space for info about each file.
    Private chbox_DelThisFile() As CheckBox     'What to selected to be deleted.
    Private chbox_DelUploadedComp() As CheckBox 'Delete the most recently uploaded competitions from the web

    ''' <summary>
    ''' Read by every branching method; a value of 3 takes no action in most of them, so the rows
    ''' stay empty.
    ''' </summary>
    Private FileType As Integer      '1=Competion, 2=Race List, 3=Draw. Set in main form when button is clicked.
    ''' <summary>
    ''' Horizontal position of the current control; CreateAllRows declares its own local of the same
    ''' name, which hides this field.
    ''' </summary>
    Private StartX As Integer
    Private MarginX As Integer = 20     'Left margin
    Private TboxWidth As Integer = 800
    Private SpaceBetweenTboxAndChbox As Integer = 30
    Private SpaceBetweenChboxs As Integer = 30
    ''' <summary>
    ''' Top of the first file row; the action buttons sit 40 pixels above it.
    ''' </summary>
    Private StartY As Integer = 100
    Private SpaceBetweenLines As Integer = 10
    Private LineHeight As Integer = 25

    ''' <summary>
    ''' Also sets how many controls DeleteAllRows removes, so it must still hold the old count when
    ''' the old rows are cleared.
    ''' </summary>
    Private TotNumLines As Integer  'Total number lines to show, i.e. total number files read into FileName$ array.

    ''' <summary>
    ''' Full paths as returned by Directory.GetFiles, stored from index 1.
    ''' </summary>
    Private FileName$()     'Filename with any qualifiers (.cfg is now added)
    ''' <summary>
    ''' Parallel to FileName$; filled only for competitions and reordered by every swap in
    ''' SortAllComps.
    ''' </summary>
    Private CompFileName$()
    Private CompID$()
    Private CompName$()
    Private CompPlace$()
    Private CompDate$()

    ''' <summary>
    ''' Row text boxes go back to this color when their check box is cleared.
    ''' </summary>
    Private DefaultColor As Color = System.Drawing.Color.LightYellow
    Private SelectedColor As Color = System.Drawing.Color.Pink
    Private btn_Sort1 As Button
    Private btn_Sort2 As Button
    Private btn_Sort3 As Button
    Private btn_Sort4 As Button

    'Split the RaceFileNames into 4 parts
    Private RListCompType$()
    ''' <summary>
    ''' Parallel to FileName$ and to each other; each swap in SortAllRaceLists moves all of them
    ''' together.
    ''' </summary>
    Private RListRaceType$()
    Private RListNumSessions$()
    Private RListNumLines$()
    Private FullRaceListName$()


    'Sort according to key
    '1 Sort on CompType, second on RaceType, third on NumSessions, fourth on NumLines

    Private AllSelected As Boolean
    Private NoneSelected As Boolean
    ''' <summary>
    ''' The caller passes the file type here, before Load runs, because Load and ApplyLanguage read
    ''' it.
    ''' </summary>
    Public Sub New(ByVal newFileType As Integer)
        InitializeComponent()
        FileType = newFileType
    End Sub

    Private Sub frm_FileMaint_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ApplyLanguage()

        ' In auto-test mode an unknown file type ends the whole program instead of showing an
        ' empty form.
        If tpAutoTest Then
            If FileType < 1 Or FileType > 3 Then
                MsgBox("Internal Error. FileType = " & FileType)
                End
            End If
        End If

        Me.WindowState = FormWindowState.Normal
        Me.Location = New Drawing.Point(10, 10)
        ' The form is sized to F0's client area less 20 pixels in each direction.
        Me.Height = F0.ClientRectangle.Height - 20
        Me.Width = F0.ClientRectangle.Width - 20

        If tpAutoTest Then
            Me.Height = 700
        End If

        lbl_Heading.Location = New Point(25, 25)
        lbl_Heading.Font = New Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)

        ' The count label is placed 10 pixels below the heading, so the heading's font must be set
        ' before this line reads its height.
        lbl_TotNumFiles.Location = New Point(200, lbl_Heading.Location.Y + lbl_Heading.Height + 10)
        lbl_TotNumFiles.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)

        lbl_NoFilesToDisplay.Location = New Point(200, 200)
        lbl_NoFilesToDisplay.Font = New Font("Arial", 14, FontStyle.Italic)
        ' True means no rows exist yet, so there is nothing to remove.
        ReSetFileList(True)

    End Sub
    Private Sub frm_FileMaint_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Moving focus to the label keeps the first read-only text box from showing a caret or
        ' selection.
        Me.lbl_Heading.Focus()  '   So no tbox will be selected
    End Sub

    ''' <summary>
    ''' Sets the captions for competitions (1) and race lists (2); type 3 keeps the designer's text.
    ''' </summary>
    Private Sub ApplyLanguage()
        If FileType = 1 Then    'Comp maint
            Me.Text = "Competition Maintenance"
            Me.lbl_Heading.Text = "Delete Competitions"
            Me.lbl_NoFilesToDisplay.Text = "There are no Competitions to display."
        ElseIf FileType = 2 Then    'Race lists
            Me.Text = "Race List Maintenance"
            Me.lbl_Heading.Text = "Delete Race Lists"
            Me.lbl_NoFilesToDisplay.Text = "There are no Race Lists to display."
        End If


    End Sub

    ''' <summary>
    ''' Order matters: the old controls are removed while TotNumLines still has the old count, and
    ''' only then does ReadAllFiles overwrite that count. The file names must be split before
    ''' sorting, and sorted before the rows are filled. For an empty folder, only the "no files"
    ''' label is shown.
    ''' </summary>
    Private Sub ReSetFileList(ByVal FirstTime As Boolean)
        'used at start or after deletions.
        'Reads Files, resets

        Me.lbl_NoFilesToDisplay.Visible = False

        If FirstTime = False Then   'Only do that if we have created the rows earlier
            DeleteAllRows()
        End If

        ' Sets TotNumLines and FileName$ from the folder contents.
        ReadAllFiles()

        If TotNumLines > 0 Then
            If FileType = 1 Then  'For competitions only 
                SplitAllCompNames()
            ElseIf FileType = 2 Then
                SplitAllRaceLists()
            ElseIf FileType = 3 Then
                'No special processing needed bevor SortAllDrawings
            End If


            If FileType = 1 Then
                SortAllComps()
            ElseIf FileType = 2 Then
                SortAllRaceLists(1)
            ElseIf FileType = 3 Then
                'No special processing neede before SortAllDrawings
            End If

            CreateAllRows()
            If FileType = 1 Then
                AssignAllComps()
            ElseIf FileType = 2 Then
                AssignAllRaceLists(1)
            ElseIf FileType = 3 Then

            End If
            ' Clears every check box and disables the buttons, so a rebuilt list starts with
            ' nothing selected.
            DeSelectAll()
        Else
            Me.lbl_NoFilesToDisplay.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' Removes each row's controls from the form before disposing of them, then does the same for
    ''' the two buttons.
    ''' </summary>
    Private Sub DeleteAllRows()


        For i = 1 To TotNumLines
            Me.Controls.Remove(tbox_FileName(i))
            Me.Controls.Remove(chbox_DelThisFile(i))
        Next

        For i = 1 To TotNumLines
            tbox_FileName(i).Dispose()
            chbox_DelThisFile(i).Dispose()
        Next

        'Remove and dispose buttons
        Me.Controls.Remove(btn_DeleteLocal)

        btn_DeleteLocal.Dispose()

        Me.Controls.Remove(btn_DeSelectAll)
        btn_DeSelectAll.Dispose()

    End Sub

    ''' <summary>
    ''' Picks the folder for the current file type and lists its files. If listing fails, the count
    ''' is set to 0, so the copy loop is skipped and the rows stay empty.
    ''' </summary>
    Private Sub ReadAllFiles()

        Dim FileSpec$

        If FileType = 1 Then    'Competition.
            FileSpec = spCompFolder
        ElseIf FileType = 2 Then
            FileSpec = spRaceListFolder
        ElseIf FileType = 3 Then
        End If

        Dim AllFiles() As String
        Try
            AllFiles = System.IO.Directory.GetFiles(FileSpec)
            TotNumLines = AllFiles.Length
        Catch ex As Exception
            TotNumLines = 0
            MsgBox("Could not read any files")
        End Try

        ReDim FileName$(TotNumLines)
        ' Shifts the 0-based GetFiles result into the 1-based array, so FileName$(1) =
        ' AllFiles(0).
        For i = 1 To TotNumLines
            FileName$(i) = AllFiles(i - 1)
        Next

        'Update total num files 
        If FileType = 1 Then    'Competition.
            lbl_TotNumFiles.Text = "Total number of Competitions = " & TotNumLines
        ElseIf FileType = 2 Then    'Race List
            Me.lbl_TotNumFiles.Text = "Total number of Race Lists = " & TotNumLines
        ElseIf FileType = 3 Then    'Draw
        End If
    End Sub

    ''' <summary>
    ''' Builds one row per file. Each row's Y position is StartY + (i-1) * (LineHeight +
    ''' SpaceBetweenLines); for example, row 1 sits at 100 and row 3 at 100 + 2*35 = 170. The check
    ''' box's X is MarginX + 800 + 30 = 850.
    ''' </summary>
    Private Sub CreateAllRows()
        ReDim tbox_FileName(TotNumLines)
        ReDim chbox_DelUploadedComp(TotNumLines)
        ReDim chbox_DelThisFile(TotNumLines)

        Dim StartX As Integer
        Dim YPos As Integer

        Dim chType As String

        If FileType = 1 Then  'For competitions only 
            chType = "Delete this Competition"
        ElseIf FileType = 2 Then
            chType = "Delete this Race List"
        ElseIf FileType = 3 Then
        End If

        YPos = StartY
        For i = 1 To TotNumLines
            'setup tbox and chbox
            StartX = MarginX
            YPos = StartY + i * (LineHeight + SpaceBetweenLines) - (LineHeight + SpaceBetweenLines)

            'Creating of tbox_FileName
            tbox_FileName(i) = New TextBox
            tbox_FileName(i).Width = TboxWidth
            tbox_FileName(i).TabStop = False
            tbox_FileName(i).ReadOnly = True
            tbox_FileName(i).BackColor = DefaultColor
            tbox_FileName(i).Location = New Point(StartX, YPos)
            Me.Controls.Add(tbox_FileName(i))

            'Creating of chbox_DelThisFile
            StartX = StartX + tbox_FileName(1).Width + SpaceBetweenTboxAndChbox
            chbox_DelThisFile(i) = New CheckBox
            chbox_DelThisFile(i).Location = New Point(StartX, YPos)
            chbox_DelThisFile(i).Text = chType
            If tpAutoTest Then
                chbox_DelThisFile(i).Text = i & " " & chbox_DelThisFile(i).Text
            End If

            ' The row index is stored in the check box's Name, so the shared CheckedChanged
            ' handler can convert it back to find the matching text box.
            chbox_DelThisFile(i).Name = i
            chbox_DelThisFile(i).AutoSize = True
            AddHandler chbox_DelThisFile(i).CheckedChanged, AddressOf Handler_chbox_DelThisFile_CheckedChanged
            Me.Controls.Add(chbox_DelThisFile(i))


        Next

        'Creating of the buttons
        If TotNumLines > 0 Then


            StartX = MarginX + tbox_FileName(1).Width + SpaceBetweenTboxAndChbox
            YPos = StartY - 40
            btn_DeleteLocal = New Button
            btn_DeleteLocal.Location = New Point(StartX, YPos)
            btn_DeleteLocal.Text = "Delete selected"
            btn_DeleteLocal.AutoSize = True
            AddHandler btn_DeleteLocal.Click, AddressOf Handler_btn_DeleteSelected_Click
            Me.Controls.Add(btn_DeleteLocal)

            StartX = StartX - 150
            YPos = StartY - 40
            btn_DeSelectAll = New Button
            btn_DeSelectAll.Location = New Point(StartX, YPos)
            btn_DeSelectAll.Text = "Unselect All"
            btn_DeSelectAll.AutoSize = True
            AddHandler btn_DeSelectAll.Click, AddressOf Handler_btn_DeSelectAll_Click
            Me.Controls.Add(btn_DeSelectAll)


        End If
    End Sub

    ''' <summary>
    ''' Setting Checked to False raises CheckedChanged only for boxes that change, and that event
    ''' resets the row color. The buttons are disabled here directly, because when nothing was
    ''' checked no event fires.
    ''' </summary>
    Private Sub DeSelectAll()

        For i = 1 To TotNumLines

            chbox_DelThisFile(i).Checked = False


        Next
        btn_DeleteLocal.Enabled = False
        btn_DeSelectAll.Enabled = False
    End Sub

    Private Sub CreateSortButtons()
        btn_Sort1 = New Button
        btn_Sort1.Text = "Sort 1"
        btn_Sort1.Location = New Point(1070, 100)
        AddHandler btn_Sort1.Click, AddressOf Handler_btn_Sort1_Click
        Me.Controls.Add(btn_Sort1)

        btn_Sort2 = New Button
        btn_Sort2.Text = "Sort 2"
        btn_Sort2.Location = New Point(1070, 150)
        AddHandler btn_Sort2.Click, AddressOf Handler_btn_Sort2_Click
        Me.Controls.Add(btn_Sort2)

        btn_Sort3 = New Button
        btn_Sort3.Text = "Sort 3"
        btn_Sort3.Location = New Point(1070, 200)
        AddHandler btn_Sort3.Click, AddressOf Handler_btn_Sort3_Click
        Me.Controls.Add(btn_Sort3)

        btn_Sort4 = New Button
        btn_Sort4.Text = "Sort 4"
        btn_Sort4.Location = New Point(1070, 250)
        AddHandler btn_Sort4.Click, AddressOf Handler_btn_Sort4_Click
        Me.Controls.Add(btn_Sort4)

    End Sub

    ''' <summary>
    ''' Strips the folder from each path and hands the bare name, together with the slots for ID,
    ''' name, place and date, to SplitCompFileName2.
    ''' </summary>
    Private Sub SplitAllCompNames()
        ReDim CompFileName$(TotNumLines)
        ReDim CompID$(TotNumLines)
        ReDim CompName$(TotNumLines)
        ReDim CompPlace$(TotNumLines)
        ReDim CompDate$(TotNumLines)

        For i = 1 To TotNumLines

            CompFileName$(i) = Path.GetFileName(FileName$(i))
            SplitCompFileName2(CompFileName$(i), CompID$(i), CompName$(i), CompPlace$(i), CompDate$(i))
        Next
    End Sub

    ''' <summary>
    ''' Cuts each bare file name at fixed character positions. The first two characters are skipped;
    ''' character 3 is the comp type, 4 the race type, 5-7 the sessions, 8-13 the lines, and
    ''' everything from 14 on is the display name. Mid returns shorter or empty text when a name is
    ''' too short.
    ''' </summary>
    Private Sub SplitAllRaceLists()
        'Split the RaceFileNames into 4 parts

        ReDim RListCompType$(TotNumLines)
        ReDim RListRaceType$(TotNumLines)
        ReDim RListNumSessions$(TotNumLines)
        ReDim RListNumLines$(TotNumLines)
        ReDim FullRaceListName$(TotNumLines)

        For i = 1 To TotNumLines
            Dim FileInfo As New IO.FileInfo(FileName$(i))
            RListCompType$(i) = Mid(FileInfo.Name, 3, 1)
            RListRaceType$(i) = Mid(FileInfo.Name, 4, 1)
            RListNumSessions$(i) = Mid(FileInfo.Name, 5, 3)
            RListNumLines$(i) = Mid(FileInfo.Name, 8, 6)
            FullRaceListName$(i) = Mid(FileInfo.Name, 14)
        Next

    End Sub

    Private Sub SplitAllDraws()


        ReDim FullRaceListName$(TotNumLines)

        For i = 1 To TotNumLines
            Dim FileInfo As New IO.FileInfo(FileName$(i))
            FullRaceListName$(i) = Mid(FileInfo.Name, 14)
        Next

    End Sub

    ''' <summary>
    ''' A bubble sort on competition name that repeats full passes until a pass makes no swap. Each
    ''' swap exchanges positions i and i+1 in all six parallel arrays, so paths and fields stay
    ''' matched. Because only a strict "greater than" swaps, competitions with equal names keep
    ''' their read order.
    ''' </summary>
    Private Sub SortAllComps()
        Dim AllSorted As Boolean

        Do While AllSorted = False


            AllSorted = True
            For i = 1 To TotNumLines - 1
                If CompName$(i) > CompName$(i + 1) Then
                    AllSorted = False
                    SortString(FileName$, i)
                    SortString(CompFileName$, i)
                    SortString(CompName$, i)
                    SortString(CompPlace$, i)
                    SortString(CompDate$, i)
                    SortString(CompID$, i)
                End If
            Next
        Loop

    End Sub

    ''' <summary>
    ''' The chosen key column is copied into TempArr, which is then bubble sorted while every field
    ''' array is swapped along with it. Keys compare as text, so fixed-width fields order character
    ''' by character; with RaceType values "B","A" and key 2, the first pass swaps them and the
    ''' second pass finds nothing to swap.
    ''' </summary>
    Private Sub SortAllRaceLists(ByVal SortKey As Integer)
        Dim AllSorted As Boolean
        'Sort links equal in current col and write them back in sorted sequence

        If tpAutoTest Then
            If SortKey < 1 Or SortKey > 4 Then
                End
            End If
        End If

        Dim TempArr$(TotNumLines)   'Dim temp array for current sort sequence
        If SortKey = 1 Then
            For i = 1 To TotNumLines
                TempArr$(i) = RListCompType$(i)
            Next
        ElseIf SortKey = 2 Then
            For i = 1 To TotNumLines
                TempArr$(i) = RListRaceType$(i)
            Next
        ElseIf SortKey = 3 Then
            For i = 1 To TotNumLines
                TempArr$(i) = RListNumSessions$(i)
            Next
        ElseIf SortKey = 4 Then
            For i = 1 To TotNumLines
                TempArr$(i) = RListNumLines$(i)
            Next
        End If

        Do While AllSorted = False

            AllSorted = True
            For i = 1 To TotNumLines - 1
                If TempArr$(i) > TempArr$(i + 1) Then
                    AllSorted = False
                    SortString(TempArr$, i)
                    SortString(FileName$, i)
                    SortString(RListCompType$, i)
                    SortString(RListRaceType$, i)
                    SortString(RListNumSessions$, i)
                    SortString(RListNumLines$, i)
                    SortString(FullRaceListName$, i)
                End If
            Next
        Loop
    End Sub


    Private Sub AssignAllComps()
        For i = 1 To TotNumLines
            tbox_FileName(i).Text = CompName$(i) & " -- " & CompPlace$(i) & " -- " & CompDate$(i) & " - (" & CompID$(i) & ")"

        Next
    End Sub

    ''' <summary>
    ''' Writes the fields so that the sort key comes first and the remaining fields follow in
    ''' rotated order; for key 3 the order is sessions, lines, name, comp type, race type.
    ''' </summary>
    Private Sub AssignAllRaceLists(ByVal SortKey As Integer)

        If SortKey = 1 Then
            For i = 1 To TotNumLines
                tbox_FileName(i).Text = RListCompType$(i) & " - " & RListRaceType$(i) & " - " & RListNumSessions$(i) & " - " & RListNumLines$(i) _
                    & " - " & FullRaceListName$(i)
            Next
        ElseIf SortKey = 2 Then
            For i = 1 To TotNumLines
                tbox_FileName(i).Text = RListRaceType$(i) & " - " & RListNumSessions$(i) & " - " & RListNumLines$(i) & " - " & FullRaceListName$(i) _
                                        & " - " & RListCompType$(i)
            Next
        ElseIf SortKey = 3 Then
            For i = 1 To TotNumLines
                tbox_FileName(i).Text = RListNumSessions$(i) & " - " & RListNumLines$(i) & " - " & FullRaceListName$(i) & " - " & RListCompType$(i) _
                                        & " - " & RListRaceType$(i)
            Next
        ElseIf SortKey = 4 Then
            For i = 1 To TotNumLines
                tbox_FileName(i).Text = RListNumLines$(i) & " - " & FullRaceListName$(i) & " - " & RListCompType$(i) & " - " & RListRaceType$(i) _
                                & " - " & RListNumSessions$(i)
            Next
        End If


    End Sub

    ''' <summary>
    ''' Each sort handler sorts by its key and then repaints the rows with that key shown first; the
    ''' two keys must match for the display to look sorted.
    ''' </summary>
    Private Sub Handler_btn_Sort1_Click(sender As Object, e As EventArgs)
        SortAllRaceLists(1)
        AssignAllRaceLists(1)
    End Sub
    Private Sub Handler_btn_Sort2_Click(sender As Object, e As EventArgs)
        SortAllRaceLists(2)
        AssignAllRaceLists(2)
    End Sub

    Private Sub Handler_btn_Sort3_Click(sender As Object, e As EventArgs)
        SortAllRaceLists(3)
        AssignAllRaceLists(3)
    End Sub
    Private Sub Handler_btn_Sort4_Click(sender As Object, e As EventArgs)
        SortAllRaceLists(4)
        AssignAllRaceLists(4)
    End Sub

    ''' <summary>
    ''' The deletion runs only if the typed answer equals "yes" in any case; Cancel returns empty
    ''' text and is treated as no. Each checked file is deleted separately, and a failure only shows
    ''' its message, so the other files are still tried. On confirmation the list is rebuilt from
    ''' the folder; otherwise every check box is cleared, which also resets the row colors.
    ''' </summary>
    Private Sub Handler_btn_DeleteSelected_Click(sender As Object, e As EventArgs)
        Dim UserText$
        Dim Text$
        Text = "Du you want to delete the Competitions marked for deletion?" & vbNewLine & vbNewLine
        UserText$ = "If so write 'YES' in the text field below and press OK to delete the competitions."
        Dim DelFile As IO.FileInfo

        If InputBox(Text & UserText, "Deleting Competitions").ToLower = "yes" Then
            For i = 1 To TotNumLines
                If chbox_DelThisFile(i).Checked = True Then

                    Try
                        DelFile = New IO.FileInfo(FileName$(i))
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    Try
                        DelFile.Delete()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                End If
            Next
            ReSetFileList(False)

        Else
            For i = 1 To TotNumLines
                chbox_DelThisFile(i).Checked = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Recolors the clicked row, then scans every check box. The two buttons are enabled when at
    ''' least one file is checked.
    ''' </summary>
    Private Sub Handler_chbox_DelThisFile_CheckedChanged(sender As Object, e As EventArgs)
        Dim CurrIndx As Integer
        CurrIndx = CType(sender, CheckBox).Name()
        AllSelected = True
        NoneSelected = True


        If chbox_DelThisFile(CurrIndx).Checked Then
            tbox_FileName(CurrIndx).BackColor = SelectedColor
        Else
            tbox_FileName(CurrIndx).BackColor = DefaultColor
        End If

        For i = 1 To TotNumLines
            If chbox_DelThisFile(i).Checked Then
                NoneSelected = False
            End If
            If chbox_DelThisFile(i).Checked = False Then
                AllSelected = False
            End If
        Next

        If NoneSelected = True Then
            btn_DeleteLocal.Enabled = False
            btn_DeSelectAll.Enabled = False
        Else
            btn_DeleteLocal.Enabled = True

            btn_DeSelectAll.Enabled = True
        End If


        ' Keeps focus on the clicked box so the form does not scroll to another control.
        chbox_DelThisFile(CurrIndx).Focus()     'Avoid that tbox scrolls when default tbox receives focus
    End Sub

    Private Sub Handler_btn_DeSelectAll_Click(sender As Object, e As EventArgs)
        DeSelectAll()
    End Sub


    ''' <summary>
    ''' Swaps elements X and X+1; the callers pass X only up to TotNumLines-1, so X+1 stays within
    ''' bounds.
    ''' </summary>
    Private Sub SortString(ByRef Text() As String, ByVal X As Integer)
        Dim Temp$ = Text(X)
        Dim Temp2$ = Text(X + 1)

        Text(X) = Temp2$
        Text(X + 1) = Temp$
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        ' Before closing, GetTotNumSavedComps is called and its result is stored in
        ' sp_NumSavedComps.
        sp_NumSavedComps = GetTotNumSavedComps()
        Me.Close()

    End Sub


End Class
