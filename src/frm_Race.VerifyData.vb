Imports GemBox.Spreadsheet               ' This provides Excel support
Imports System.IO
Imports ElteLix.M4
Imports ElteLix.M3
Imports ElteLix.Comp
Imports ElteLix.M12
Imports ElteLix.M3b
Imports ElteLix.M11
Imports ElteLix.M4x

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    ' NOTE: This module has been redesigned to take advantage of the new Array controls. All cbox_Race() used to be 
    '       individual controls, and needed IF NUM RACES >= m statements to determine if they were visible and part
    '       of this competition. Now the start of the array define which races are part of this competition and the 
    '       Enable/Disable funtions, now must manipulate the control in two dimensions - by phase and race number.
    '       The Enable/Disable states are maintained in memory arrays until the code is re-executed based on user aciton
    '       to change the state.

    '=========================================================================================================================
    ' The flowing group of vaiables are all used to maintain the state of the Text or Enabled properties of the object shown.
    ' These string should only be captured or changed inside the ExecuteCode variables include declarationsMODULE2.
    '=========================================================================================================================

    ''' <summary>
    ''' Applies a change to one A-final-only checkbox at session cS, race cR. The change can be
    ''' refused before anything is stored, and in that case the checkbox is reset to the stored
    ''' value.
    ''' </summary>
    Private Sub ProcessUserInputAfinalOnly(ByVal cS As Integer, ByVal cR As Integer, ByVal NewValue As Boolean)

        ' cS is session index, black if all the same for each Row.
        ' cR is Race index, this can vary with each AfinalOnly checkbox.
        Dim DoThis As DialogResult = Windows.Forms.DialogResult.None

        ' All flags start False. Only dropOss, closeOss and closeTimeArena can change below, and
        ' the rest reach the dialog and the release calls as False.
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
        Dim BringForewardChangesNeeded_DrawData As Boolean = False

        '----------------------------------------------------------------------------------------------------------------------------
        ' Set up array for any optional save prompts of forms that will be invalided or modified if DoThis is executed.
        '----------------------------------------------------------------------------------------------------------------------------
        Dim FormChangeRequested(M12.sp_TotNumFormsInSlot) As String
        Dim LastInputString As String = "Sepecify Races for the A-Final only"

        '----------------------------------------------------------------------------------------------------------------------------
        ' See if Cancel is warrented based on certain pre-condtions, if so give opportunity to save and set OK to continue.
        '----------------------------------------------------------------------------------------------------------------------------

        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            DoThis = Windows.Forms.DialogResult.Cancel
        End If

        '----------------------------------------------------------------------------------------------------------------------------
        ' See if Cancel or OK is warrented based on certain conditions within affected forms
        '----------------------------------------------------------------------------------------------------------------------------
        If DoThis <> Windows.Forms.DialogResult.Cancel Then
            ' A saved form 6 means the OSS slot is dropped. The text in slot 6 is handed to
            ' the confirm dialog as the reason shown for that entry.
            If Comp.FormIsSaved(6) Then
                dropOss = True
                FormChangeRequested(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            ' The OSS form is closed whenever its slot is dropped; closeOss is passed on
            ' to ReleaseOpenForms1.
            If BringForewardChangesNeeded_DrawData Or dropOss Then
                closeOss = True
            End If
            If Comp.FormIsSaved(14) Then
                closeTimeArena = True
            End If
            ' The confirm dialog appears only when at least one of these flags is set, and in this
            ' method that happens only when form 6 is saved. Its result replaces DoThis, so
            ' choosing Cancel there undoes the checkbox change below.
            If dropRace Or dropTpi Or dropDraw Or dropFinals Or dropOss Then
                Dim SaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, FormChangeRequested)
                DoThis = SaveConfirm.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here after its result has been read.
                SaveConfirm.Dispose()
            End If
        End If

        '----------------------------------------------------------------------------------------------------------------------------
        ' On Cancel restore the checkbox, otherwise keep the new value.
        '----------------------------------------------------------------------------------------------------------------------------
        If DoThis = Windows.Forms.DialogResult.Cancel Then
            ' On Cancel the checkbox is put back from Comp.AfinalOnly, which has not been changed
            ' yet, so the screen and the stored data agree again.
            Me.chbox_AfinalOnly(cS, cR).Checked = Comp.AfinalOnly(cS, cR)
        End If

        If DoThis <> Windows.Forms.DialogResult.Cancel Then
            ' Slot 0 of the session row is set True on every accepted change, even when NewValue
            ' is False, and nothing here clears it. Slot cR then takes the new value.
            Comp.AfinalOnly(cS, 0) = True
            Comp.AfinalOnly(cS, cR) = NewValue
        End If

        If DoThis <> Windows.Forms.DialogResult.Cancel Then
            ' Open forms are released only after the change is accepted. On Cancel nothing is
            ' released, verified or written.
            M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            M4x.ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If

        If DoThis <> Windows.Forms.DialogResult.Cancel Then
            ' VerifyData runs before the file is written and the main menu is refreshed, so the
            ' mandatory-data flag and the print and upload buttons already reflect the new value
            ' at that point.
            VerifyData()
            M3.WriteCompFile(M12.sp_CompFileName)
            M11.F0.UpdateMainMenuItems9()
        End If

        ' The activity is logged on every path, including Cancel, together with the final
        ' DialogResult, so the log shows whether the change was kept.
        M3b.UA.AddNewUserActivity(LastInputString, DoThis)

        '----------------------------------------------------------------------------------------------------------------------------
        ' write out snap-shot for AutoTest if applicable tracking page last determined by userinput.
        '----------------------------------------------------------------------------------------------------------------------------
        DumpSnapShotFormInfo("AFinalOnly")
        DumpNewUserInputControlInfoRace("AFTER")            ' Auto-test validation support.

    End Sub

    ''' <summary>
    ''' Resets all run-time state arrays to False. The arrays must already be sized for LastFinal
    ''' columns and the largest NumRaces, or the loops go out of range.
    ''' </summary>
    Private Sub ResetAllExecuteCode2()

        '----------------------------------------------------------------------------------------------------------------------------
        ' This routine is called on the InitializeFormControls of the form.
        '----------------------------------------------------------------------------------------------------------------------------
        ' Since the persistant data for each control in the form is in the COMP array, tied to each controls GroupNo, accessed by
        ' the Comp.ctbxt() or Comp.ctchk() function, the ExecuteCode2 version of this data is usually sufficent.
        ' Expection is where we are dealing with Form2 or Session-based data, where an additional Comp array is not provided.
        ' In these cases there are doubble dimmed arrays in MODULE Comp defined as Comp.xxxxxx(,).

        Dim s As Integer
        Dim R As Integer
        Dim iSL As Integer

        '----------------------------------------------------------------------------------------------------------------------------
        ' Initialize Control Run-Rime State Variables (m2). "_ExecuteCode2(x) -> Visible/Enabled"
        '------------------------------------------------------------------------------------------------------------------------
        ' This arrays are reset to their defalutl state every time the user clicks on an Action Box on a Countrol Box 
        ' in the forms tool bar. The action then sets a post condtion for the control to appear on the form. The Number 
        ' after the _ExecuteCode2 indicates how many times ExecuteCode() button is pressed. 
        ' This needs to be initialize before build theflow grid becuase the state of the controls can impact how many races
        ' there are in the grid.
        '------------------------------------------------------------------------------------------------------------------------

        ' Intialize the state of all of the comboboxes which are configured for the AVAILABEL number of sessions/race per session.
        iSL = Comp.LastFinal
        ' Only columns 1 to LastFinal and rows from 1 upward are reset. Index 0 of each dimension
        ' is left as it was.
        For S = 1 To iSL                                    ' Sessions
            For R = 1 To Comp.NumRaces(S)                             ' Races in Session
                cbox_Race_ExecuteCode2(S, R) = False        ' Set by ExcuteCodeMain (Setup) if LabelCount of race or before condition, 
                ' original or by user input action.
            Next
        Next

        ' Intialize the state of all of the tie break race comboboxes
        For R = 1 To 3
            cbox_RaceTB_ExecuteCode2(R) = False
        Next

        '----------------------------------------------------------------------------------------------------------------------------
        ' Initialize Control Run-Rime State Variables (chbox_AfinalOnly).
        '------------------------------------------------------------------------------------------------------------------------
        iSL = Comp.FirstFinal
        ' Only final columns, FirstFinal to LastFinal, carry A-final-only checkboxes, so earlier
        ' columns are not touched.
        For S = iSL To Comp.LastFinal                       ' Finals
            For R = 1 To Comp.NumRaces(S)                             ' Race in Finals
                chbox_AfinalOnly_ExecuteCode2(S, R) = False
            Next
        Next

        '----------------------------------------------------------------------------------------------------------------------------
        ' Initialize Control Run-Rime State Variables (NumTBRaces_Rb()). "_ExecuteCode2(x) -> Visible/Enabled"
        '------------------------------------------------------------------------------------------------------------------------
        For R = 0 To 3
            ' Indexes 0 to 3 match the four radio buttons rbtn_NumTBRaces0 to rbtn_NumTBRaces3.
            ' The tie-break combobox array above uses only 1 to 3.
            rbtn_NumTBRaces_ExecuteCode2(R) = False
        Next

    End Sub

    ''' <summary>
    ''' Seeds the smallest set of Comp values needed by this form, writes the file, then marks the
    ''' form as saved.
    ''' </summary>
    Private Sub SaveDefaultMandentoryValues()    ' Callsed by both main setup, and add Races click to seed defaul values.

        '----------------------------------------------------------------------------------------------------------------------------
        ' Put default data into Comp() arrays based on how the UI has been configured to this point.
        '------------------------------------------------------------------------------------------------------------------------

        Dim S As Integer                                    ' Sessions
        Dim R As Integer                                    ' Races

        ' Compute max number of races in any finals earily, so that it is available for Flight and draw form functions.
        Comp.MaxNumRaces = 0                                ' Init variable to zero.
        For S = 1 To Comp.LastFinal
            If Comp.NumRaces(S) > Comp.MaxNumRaces Then Comp.MaxNumRaces = Comp.NumRaces(S)        ' Accumulate higest number for Form 2
        Next

        ' This represents the smallest amount of infroamtion needed to complete the form and have and verfiable download
        For S = 1 To Comp.TotNumSessions
            Comp.SwapRacesInThisSession(S) = False          ' And Swap in each session to False.
        Next
        ' The file is written before FormIsSaved(2) is set, so the flag is set only once the write
        ' call has returned.
        WriteCompFile(M12.sp_CompFileName)                        ' Provide a COMP file that had what is needed to prequalify this form.

        Comp.FormIsSaved(2) = True                          ' Force sve on exit queston since we did make an initial save.
        '                                                   ' Note that specify IND is  not needed at setup since it was
        '                                                   ' defalulted to OFF, with NUM RACES IN FIANL = 1, and button is disabled
    End Sub

    Private Sub BringForewardChangesToOSS()

    End Sub

    ''' <summary>
    ''' The form counts as complete only when every race combobox in columns 1 to LastFinal, rows 1
    ''' to NumRaces of that column, has text, and each of the first NumTBRaces tie-break comboboxes
    ''' has text. A column with zero races, or zero tie-break races, always passes.
    ''' </summary>
    Private Sub VerifyData()
        ' s is declared in lower case but used as S below. Visual Basic names are not case
        ' sensitive, so both refer to the same variable.
        Dim s As Integer
        Dim R As Integer
        Dim StillOK As Boolean = True

        '------------------------------------------------------------------------------------------------------------------
        ' check that there are no blank entries in this form.
        ' There should only be blank entries for races in finals when the opperility to support races in a final than
        ' either the training or the semi final is in place later.
        '------------------------------------------------------------------------------------------------------------------
        For S = 1 To Comp.LastFinal
            For R = 1 To Comp.NumRaces(S)
                ' Only an empty Text counts as missing. A value made of spaces counts as filled.
                If Me.cbox_Race(s, r).Text = "" Then StillOK = False
                If Not StillOK Then Exit For
            Next
            ' The first blank entry ends both loops, and the tie-break check is then skipped.
            If Not StillOK Then Exit For
        Next

        If StillOK Then
            For R = 1 To Comp.NumTBRaces
                If Me.cbox_TieBreakRace(r).Text = "" Then StillOK = False
            Next
        End If

        '------------------------------------------------------------------------------------------------------------------
        ' Update state of main form buttons if they are not already updated.
        '------------------------------------------------------------------------------------------------------------------
        If StillOK Then
            ' This flag and the three buttons below always follow the same result, so they cannot
            ' get out of step with each other.
            Comp.FormHasMandentoryData(1, 2) = True
        Else
            Comp.FormHasMandentoryData(1, 2) = False
        End If

        '------------------------------------------------------------------------------------------------------------------
        ' Adjust PrintRace and EquipPrint button state.
        '------------------------------------------------------------------------------------------------------------------
        If StillOK Then
            ' Printing races, printing equipment and uploading the race list are enabled only for
            ' a complete form.
            Me.btn_PrintRaces.Enabled = True
            Me.btn_PrintEquipment.Enabled = True
            btn_UploadRaceList.Enabled = True
        Else
            Me.btn_PrintRaces.Enabled = False
            Me.btn_PrintEquipment.Enabled = False
            btn_UploadRaceList.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Writes a readable snapshot of the form only when tpAutoTest is set. ActionType selects the
    ''' trigger text and is also passed into the file name.
    ''' </summary>
    Private Sub DumpSnapShotFormInfo(ByVal ActionType As String)
        '----------------------------------------------------------------------------------------------------------------------------
        'Write a text file containing the current state of the form.  
        '----------------------------------------------------------------------------------------------------------------------------

        If Not tpAutoTest Then Exit Sub

        '----------------------------------------------------------------------------------------------------------------------------
        ' Writes out a status file at time of setup.
        '----------------------------------------------------------------------------------------------------------------------------
        Dim LastInputString As String = ""
        Dim SecondColumn As String
        Dim colNum As Integer
        Dim rowNum As Integer
        Dim CompType As String

        '----------------------------------------------------------------------------------------------------------------------------
        ' Set the X in the "TPI_X" string of the Race Lists, based on the current COMP.TYPE
        '----------------------------------------------------------------------------------------------------------------------------

        Select Case ActionType
            Case "ChooseRaceList"
                LastInputString = "A Previously saved Race List was selected."
            Case "UpdateRace"
                LastInputString = "A Race was updated."
            Case "UpdateTBRace"
                LastInputString = "A TB race was updated."
            Case "NumTBRace"
                LastInputString = "Number of TB Races was updated."
            Case "RaceType"
                LastInputString = "The Race Type was updated."
            Case "NumRaces"
                LastInputString = "The Number of Races was Updated."
            Case "UseSpecifyInd"
                LastInputString = "Use Specify Individually was Updated."
            Case "SpecifyInd"
                LastInputString = "Specify Individually was Updated for 1 Session."
            Case "UseSwap"
                LastInputString = "Use Swap or Reverse was Updated."
            Case "Swap"
                LastInputString = "Swap was Selected."
            Case "Reverse"
                LastInputString = "Reverse was Selected."
            Case "SwapReverse"
                LastInputString = "Swap or Reverse was Updated for 1 Session."
            Case "AFinalOnly"
                LastInputString = "A-Final Only was Updated for 1 Race."
            Case "DeleteAll"
                LastInputString = "All Races where Deleted."
            ' An unknown ActionType shows a message and writes no file, so each new caller needs a
            ' matching case here.
            Case Else
                MsgBox("Internal error in DumpSnapShotFormInfo. ActionType = " & ActionType)
                Exit Sub
        End Select

        Select Case Comp.Type
            Case "Ind"
                CompType = "TPI_I"
            Case "Pair"
                CompType = "TPI_P"
            Case "Team"
                CompType = "TPI_T"
        End Select

        Using sw As New StreamWriter(M4.NextFileName("SnapShotDump 2RaceForm TypeC", ActionType, 1))
            sw.WriteLine("This file containes a snapshot of the Data currently Displayed on the Races Form.")
            sw.WriteLine()
            sw.WriteLine("The User Action that triggered this dump was: " & LastInputString)
            sw.WriteLine()
            sw.WriteLine("DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA")
            sw.WriteLine()

            '----------------------------------------------------------------------------------------------------------------------------
            'Write out the info about the Race List selction and the currently on form Races.
            '----------------------------------------------------------------------------------------------------------------------------
            sw.WriteLine("Currrently selected Race List = " & Me.cbox_ChooseRaceList.Text)
            sw.WriteLine()

            ' If no race type is checked, SecondColumn stays Nothing, which concatenates as an
            ' empty string.
            If Me.rbtn_RaceType_Int.Checked Then SecondColumn = "International"
            If Me.rbtn_RaceType_Dom.Checked Then SecondColumn = "Domestic"
            If Me.rbtn_RaceType_Pony.Checked Then SecondColumn = "Pony Club"
            If Me.rbtn_RaceType_Cust.Checked Then SecondColumn = "Custom"

            sw.WriteLine("Type of Races = " & SecondColumn)
            sw.WriteLine()

            ' A race count is written only when its combobox is enabled, so the number of lines
            ' varies with the setup.
            If Me.cbox_NumRaceSes.Enabled Then sw.WriteLine("Number of Races in the Sessions = " & Me.cbox_NumRaceSes.Text)
            If Me.cbox_NumRaceSemiFin.Enabled Then sw.WriteLine("Number of Races in the Semi-Finals = " & Me.cbox_NumRaceSemiFin.Text)
            If Me.cbox_NumRaceFin.Enabled Then sw.WriteLine("Number of Races in the Finals = " & Me.cbox_NumRaceFin.Text)

            ' One count per column, 1 to LastFinal, written only when counts are set individually.
            If Me.chbox_SpecifyIndividualy.Checked Then
                For colNum = 1 To Comp.LastFinal
                    sw.WriteLine("Number of Races = " & Me.cbox_NumRacesIndividualy(colNum).Text)
                Next
            End If
            sw.WriteLine()

            '----------------------------------------------------------------------------------------------------------------------------
            'Write out the info about the Race Grid.
            '----------------------------------------------------------------------------------------------------------------------------
            For rowNum = 1 To Comp.MaxNumRaces
                SecondColumn = ""
                For colNum = 1 To Comp.LastFinal
                    If Me.cbox_Race(colNum, rowNum).Visible Then
                        ' Final columns get " (A)" or four spaces, so the A-final-only marks keep
                        ' the same width. Other columns get no suffix. LastInputString is reused
                        ' here because its header line has already been written.
                        If colNum >= Comp.FirstFinal Then
                            If Me.chbox_AfinalOnly(colNum, rowNum).Checked Then
                                LastInputString = " (A)"
                            Else
                                LastInputString = "    "
                            End If
                        Else
                            LastInputString = ""
                        End If
                        ' Replace changes every occurrence of the type word in the race text, not
                        ' only a leading one.
                        If Comp.Type = "Ind" Then CompType = Replace(Me.cbox_Race(colNum, rowNum).Text, "Ind", "TPI_I")
                        If Comp.Type = "Pair" Then CompType = Replace(Me.cbox_Race(colNum, rowNum).Text, "Pair", "TPI_P")
                        If Comp.Type = "Team" Then CompType = Replace(Me.cbox_Race(colNum, rowNum).Text, "Team", "TPI_T")
                        SecondColumn &= (CompType & LastInputString).PadRight(30, " "c)
                    Else
                        SecondColumn &= "".PadRight(30, " "c)
                    End If
                Next
                sw.WriteLine(SecondColumn)
            Next
            sw.WriteLine()

            '----------------------------------------------------------------------------------------------------------------------------
            'Write out the info about the Tie Breaker Races.
            '----------------------------------------------------------------------------------------------------------------------------
            If Me.rbtn_NumTBRaces0.Checked Then SecondColumn = "0 TBs"
            If Me.rbtn_NumTBRaces1.Checked Then SecondColumn = "1 TBs"
            If Me.rbtn_NumTBRaces2.Checked Then SecondColumn = "2 TBs"
            If Me.rbtn_NumTBRaces3.Checked Then SecondColumn = "3 TBs"

            sw.WriteLine("Number of TB Races = " & SecondColumn)

            SecondColumn = ""
            For colNum = 1 To Comp.NumTBRaces
                If Comp.Type = "Ind" Then SecondColumn &= Replace(Me.cbox_TieBreakRace(colNum).Text, "Ind", "TPI_I").PadRight(30, " "c)
                If Comp.Type = "Pair" Then SecondColumn &= Replace(Me.cbox_TieBreakRace(colNum).Text, "Pair", "TPI_P").PadRight(30, " "c)
                If Comp.Type = "Team" Then SecondColumn &= Replace(Me.cbox_TieBreakRace(colNum).Text, "Team", "TPI_T").PadRight(30, " "c)
            Next
            sw.WriteLine(SecondColumn)
            sw.WriteLine()

            '----------------------------------------------------------------------------------------------------------------------------
            'Write to teh file the state of the button on the Race Order Box
            '----------------------------------------------------------------------------------------------------------------------------
            If Me.chbox_UseSwapRacesInEvenHeats.Checked Then
                If Me.rbtn_Swap.Checked Then
                    sw.WriteLine("Races are Swapped")
                Else
                    sw.WriteLine("Races are Reversed")
                End If
                For colNum = 1 To Comp.LastFinal
                    sw.WriteLine("Swap or Reversed used for this Session = " & Me.chbox_SwapRacesInEvenHeats(colNum).Checked)
                Next
            End If
            sw.WriteLine()
        End Using

    End Sub

    ''' <summary>
    ''' Writes one small file per control, named "&lt;BeforeAfter&gt; &lt;control&gt;.txt", into a
    ''' fixed folder. It runs only under auto-test 912 or 913. Each StreamWriter replaces an
    ''' existing file of the same name, and the folder must already exist.
    ''' </summary>
    Private Sub DumpNewUserInputControlInfoRace(ByVal BeforeAfter As String)
        '----------------------------------------------------------------------------------------------------------------------------
        'Write a text file containing the current state of the form.  
        '----------------------------------------------------------------------------------------------------------------------------

        If Not tpAutoTest Then Exit Sub
        If tpAutoTestNumber <> "912" And tpAutoTestNumber <> "913" Then Exit Sub

        '----------------------------------------------------------------------------------------------------------------------------
        ' Writes out a status file at time of setup.
        '----------------------------------------------------------------------------------------------------------------------------
        Dim ColumnName As String
        Dim rowNum As Integer
        Dim colNum As Integer

        '----------------------------------------------------------------------------------------------------------------------------
        ' Write out each possable UI entry on the form.
        '----------------------------------------------------------------------------------------------------------------------------

        ColumnName = "btn_DeleteAll"                                        ' This should always be false, unless subform is set dirty
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            sw.Write("cbox_Race(1, 1).Text = " & cbox_Race(1, 1).Text)
        End Using

        '------------------------------------------------------------------------------------------------------------------------
        ' User Inputs
        '------------------------------------------------------------------------------------------------------------------------
        ColumnName = "rbtn_RaceType_Int"                                ' Race Types
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_RaceType_Int.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_RaceType_Dom"                                ' Race Types
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_RaceType_Dom.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_RaceType_Pony"                               ' Race Types
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_RaceType_Pony.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_RaceType_Cust"                               ' Race Types
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_RaceType_Cust.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_NumTBRaces0"                                 ' Num TB Races 0
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_NumTBRaces0.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_NumTBRaces1"                                 ' Num TB Races 1
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_NumTBRaces1.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_NumTBRaces2"                                 ' Num TB Races 2
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_NumTBRaces2.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_NumTBRaces3"                                 ' Num TB Races 3
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_NumTBRaces3.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        '----------------------------------------------------------------------------------------------------------------------------
        ' Create file about the state of the button on the Race Order Box.
        '----------------------------------------------------------------------------------------------------------------------------
        ColumnName = "chbox_UseSwapRacesInEvenHeats"                                 ' Use swap or reverse
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If chbox_UseSwapRacesInEvenHeats.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_ReverseOrder"                                 ' Use swap or reverse
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_ReverseOrder.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "rbtn_Swap"                                 ' Use swap or reverse
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If rbtn_Swap.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "chbox_SwapRacesInEvenHeats"
        ' This loop is bounded by the TotSessions field, not by a Comp value.
        For colNum = 1 To TotSessions
            Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & colNum & ".txt")
                If chbox_SwapRacesInEvenHeats(colNum).Checked Then
                    sw.Write(ColumnName & colNum & " = TRUE")
                Else
                    sw.Write(ColumnName & colNum & " = FALSE")
                End If
            End Using
        Next

        ColumnName = "chbox_AfinalOnly"                                              ' AfinalOnly Column
        ' Final columns come after the sessions and semi-finals. With 4 sessions, 2 semi-finals
        ' and 2 finals this covers columns 7 and 8.
        For colNum = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For rowNum = 1 To Comp.NumRaces(colNum)
                ' File names carry the column and row, for example "AFTER
                ' chbox_AfinalOnly7-2.txt".
                Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & colNum & "-" & rowNum & ".txt")
                    If chbox_AfinalOnly(colNum, rowNum).Checked Then
                        sw.Write(ColumnName & colNum & "-" & rowNum & " = TRUE")
                    Else
                        sw.Write(ColumnName & colNum & "-" & rowNum & " = FALSE")
                    End If
                End Using
            Next
        Next

        ColumnName = "cbox_NumRaceSes"                                 ' Number of Sessions
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            sw.Write(ColumnName & ".Text = " & cbox_NumRaceSes.Text)
        End Using

        ColumnName = "cbox_NumRaceSemiFin"                                 ' Num races in semis
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            sw.Write(ColumnName & ".Text = " & cbox_NumRaceSemiFin.Text)
        End Using

        ColumnName = "cbox_NumRaceFin"                                 ' Number of Finals
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            sw.Write(ColumnName & ".Text = " & cbox_NumRaceFin.Text)
        End Using

        ColumnName = "cbox_ChooseRaceList"                                 ' Chosen Race List
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            sw.Write(ColumnName & ".Text = " & cbox_ChooseRaceList.Text)
        End Using

        ColumnName = "cbox_Race"                                               ' Races List
        ' Covers every column from 1 to NumSessions + NumSemiFinals + NumFinals, which is 8 for
        ' the numbers above.
        For colNum = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For rowNum = 1 To Comp.NumRaces(colNum)
                ' Column and row go in parentheses, for example "BEFORE cbox_Race(3_1).txt".
                Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & "(" & colNum & "_" & rowNum & ")" & ".txt")
                    sw.Write(ColumnName & "(" & colNum & "_" & rowNum & ")" & ".Text = " & cbox_Race(colNum, rowNum).Text)
                End Using
            Next
        Next

        ColumnName = "chbox_SpecifyIndividualy"                                              ' Specify Individualy
        Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & ".txt")
            If chbox_SpecifyIndividualy.Checked Then
                sw.Write(ColumnName & " = TRUE")
            Else
                sw.Write(ColumnName & " = FALSE")
            End If
        End Using

        ColumnName = "cbox_NumRacesIndividualy"                                               ' Individual Num Races
        For colNum = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            Using sw As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & ColumnName & "(" & colNum & ")" & ".txt")
                sw.Write(ColumnName & "(" & colNum & ")" & ".Text = " & Me.cbox_NumRacesIndividualy(colNum).Text)
            End Using
        Next

    End Sub

End Class
