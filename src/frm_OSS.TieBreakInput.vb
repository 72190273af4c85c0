' Drives the tie-break panels of the form, where the user gives each tied unit in a group a
' position through combo boxes. Each box and button carries its indices in its Name, as
' "panel.group.position" or "panel.group", and the handlers split that name to index the shared
' TB_ data arrays and control arrays. A position change is checked against the other boxes of its
' group, stored in TB_Pos, registered and saved to the competition file at once. Closing a group
' with ProcessTieBreakOK2 locks it and sorts its units by position. It then writes them into the
' session's pre-result order and refreshes the final lists that depend on it. Text snapshots of a
' panel can also be written to the print folder.
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports GemBox.Spreadsheet
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    'OSS new code 2011

    '**************************************************************************************************
    '**************************************************************************************************
    ' OSS TIE-BREAK
    '----------------------------  NEW VERSION ------------------------------------------------


    Dim cbox_TieBreakPosition_ExecuteCode As Boolean

    ''' <summary>
    ''' Scans the third dimension of OrgUnsortedNames from index 1 upward for TpiName within one
    ''' panel and group, and returns the index of the last match, since later matches overwrite j.
    ''' Index 0 is never checked. With no match it shows an internal error and returns 0, so callers
    ''' must read 0 as not found. Example: names "A","B","A" at indexes 1 to 3 and TpiName "A" give
    ''' 3.
    ''' </summary>
    Private Function FindOrgNameNum(ByVal xPanel As Integer, ByVal TBgroup As Integer, ByVal TpiName As String, ByVal OrgUnsortedNames(,,) As String) As Integer

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim HasMatch As Boolean = False
        Dim SourceArray_UpperBound As Integer

        SourceArray_UpperBound = OrgUnsortedNames.GetUpperBound(2)

        For i = 1 To SourceArray_UpperBound
            If TpiName = OrgUnsortedNames(xPanel, TBgroup, i) Then
                j = i
                HasMatch = True
            End If
        Next
        If HasMatch = False Then
            MsgBox("Internal Error 02 in CountBack validation loops!")
        End If
        Return j
    End Function

    ''' <summary>
    ''' Acts only in auto-test mode. When a position box loses focus holding text that is not empty
    ''' and is not one of its list items, a critical message is shown and End terminates the whole
    ''' application. Text equal to an item, or empty text, passes silently.
    ''' </summary>
    Private Sub Handler_cbox_TieBreakPosition_Leave(ByVal Sender As Object, ByVal e As EventArgs)
        If tpAutoTest = True Then
            Dim TBPos As String = DirectCast(Sender, ComboBox).Text

            For Each entry As String In DirectCast(Sender, ComboBox).Items
                If TBPos = entry Then
                    Exit Sub
                End If
            Next

            ' An empty box is allowed, so a position can be cleared without stopping the program.
            If Not TBPos = "" Then
                Dim HeadLine As String
                Dim Str1 As String
                Dim Str2 As String

                HeadLine = "ComboBox Input Error!"
                Str1 = "Illigal value " & TBPos & " entered for ComboBox " & DirectCast(Sender, ComboBox).Name & "." & vbCrLf + vbCrLf
                Str2 = "SyveVel will exit!"
                MsgBox(Str1 + Str2, MsgBoxStyle.Critical, HeadLine)
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Processes a change only while the flag is set by GotFocus and not yet cleared by LostFocus.
    ''' Changes made while the box lacks focus are therefore ignored and do not run the duplicate
    ''' check or the save below.
    ''' </summary>
    Private Sub Handler_cbox_TieBreakPosition_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        'Protection for accedental entering wrong data, then setting back to empty.
        If cbox_TieBreakPosition_ExecuteCode = True Then
            'Format on Sender.Name is: xPanel.TBgroup.PosNum (ex: 1.2.3)
            Dim TempStrArray() As String
            ' Example: a box named "2.1.3" gives panel 2, group 1, slot 3, and the parts are
            ' converted to Integer implicitly.
            TempStrArray = DirectCast(Sender, ComboBox).Name.Split("."c)
            Dim xPanel As Integer
            Dim TBG, PosNum As Integer
            xPanel = TempStrArray(0)
            TBG = TempStrArray(1)
            PosNum = TempStrArray(2)

            If Not cbox_TB_Pos(xPanel, TBG, PosNum).Text = "" Then

                Dim xPos As Integer
                ' Implicit string to Integer conversion; the text is expected to be a number taken
                ' from the box's item list.
                xPos = cbox_TB_Pos(xPanel, TBG, PosNum).Text
                Dim i As Integer

                For i = 1 To TB_NumTPIinGroups(xPanel, TBG)
                    ' Compares the new position with every other slot of the group. Val turns an
                    ' empty box into 0, so empty slots clash only with a position of 0. Example:
                    ' slot 1 holds "2" and the user picks "2" in slot 3, so slot 3 is emptied and
                    ' a message names position 2.
                    If i <> PosNum And xPos = CInt(Val(cbox_TB_Pos(xPanel, TBG, i).Text)) Then
                        cbox_TB_Pos(xPanel, TBG, PosNum).Text = ""
                        MsgBox("The position " & xPos & " is already in use!")
                    End If
                Next
            End If


            ' Read after the duplicate check, so a cleared box stores an empty string in TB_Pos.
            TB_Pos(xPanel, TBG, PosNum) = cbox_TB_Pos(xPanel, TBG, PosNum).Text

            ' Registers the panel's input, copies the tie-break arrays to the class and writes the
            ' competition file, so every accepted change is saved immediately.
            RegistrateTBUserInput(xPanel)

            WriteTB1TB2ToClass()
            WriteCompFile(sp_CompFileName)
        End If
    End Sub

    ''' <summary>
    ''' The focus flag gates the SelectedIndexChanged handler: true from entering a position box
    ''' until leaving it.
    ''' </summary>
    Private Sub Handler_cbox_TieBreakPosition_GotFocus(ByVal Sender As Object, ByVal e As EventArgs)
        cbox_TieBreakPosition_ExecuteCode = True
    End Sub
    Private Sub Handler_cbox_TieBreakPosition_LostFocus(ByVal Sender As Object, ByVal e As EventArgs)
        cbox_TieBreakPosition_ExecuteCode = False
    End Sub

    ''' <summary>
    ''' The button name is the bare panel number. After the message this calls ProcessTieBreakOK,
    ''' which terminates the application.
    ''' </summary>
    Private Sub Handler_btn_TieBreakOK(ByVal Sender As Object, ByVal e As EventArgs)
        'Format on Sender.Name is: xPanel
        MsgBox("Do Not Use!")
        Dim xPanel As Integer

        xPanel = DirectCast(Sender, Button).Name

        ProcessTieBreakOK(xPanel)
    End Sub
    Private Sub Handler_btn_TieBreakOK2(ByVal Sender As Object, ByVal e As EventArgs)
        'Format on Sender.Name is: xPanel.TBgroup
        Dim TempStrArray() As String
        ' Example: a button named "1.2" closes group 2 of panel 1.
        TempStrArray = DirectCast(Sender, Button).Name.Split("."c)
        Dim xPanel, TBgroup As Integer
        xPanel = TempStrArray(0)
        TBgroup = TempStrArray(1)

        ProcessTieBreakOK2(xPanel, TBgroup)
    End Sub
    ''' <summary>
    ''' Writes the displayed panel to TieBreakPanel&lt;panel&gt;.txt in the print folder, replacing
    ''' any earlier file of that name. It writes one block per group and one line per unit, taken
    ''' from the controls rather than from TB_Pos.
    ''' </summary>
    Private Sub Handler_btn_TieBreakPrint(ByVal Sender As Object, ByVal e As EventArgs)
        Dim xPanel As Integer
        xPanel = DirectCast(Sender, Button).Name

        'Create print-folder if non-existing
        Try 'print-folder
            Dim fdir As DirectoryInfo
            ' CreateDirectory leaves an existing folder untouched. A failure is only shown as a
            ' message, and the method goes on to create the file.
            fdir = Directory.CreateDirectory(spFullPrintFolderName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Dim PrintFile As StreamWriter
        PrintFile = File.CreateText(spFullPrintFolderName & "TieBreakPanel" & xPanel & ".txt")

        Dim xGroup, xTPI As Integer
        Dim strTemp As String
        For xGroup = 1 To TB_NumGroups(xPanel)
            PrintFile.WriteLine("")
            PrintFile.WriteLine("")
            PrintFile.WriteLine("**********************************")
            PrintFile.WriteLine("TB group " & xGroup & ":")
            For xTPI = 1 To TB_NumTPIinGroups(xPanel, xGroup)
                PrintFile.WriteLine("")
                ' Builds fixed-width columns by padding with spaces and cutting with Strings.Left:
                ' position in the first 8 characters, the name up to column 30, then two spaces
                ' and the points. Example: position "3" and name "Smith" give "  3     Smith"
                ' padded to 30 characters, then "  " and the points. Names longer than 22
                ' characters are cut.
                strTemp = "  " & cbox_TB_Pos(xPanel, xGroup, xTPI).Text & "           "
                strTemp = Strings.Left(strTemp, 8) & lbl_TB_Name(xPanel, xGroup, xTPI).Text & "                                 "
                strTemp = Strings.Left(strTemp, 30) & "  " & lbl_TB_Points(xPanel, xGroup, xTPI).Text


                PrintFile.WriteLine(strTemp)
            Next

        Next

        PrintFile.Close()
        MsgBox("The displayed TieBreak Panel has been printed", MsgBoxStyle.Information, "TB Panel " & xPanel & " printed")

    End Sub

    ''' <summary>
    ''' Acts only in auto-test mode. It writes a snapshot of the panel to a new file named
    ''' TieBreakPanel&lt;panel&gt;_Finished_v&lt;n&gt;.txt when WithResults is set, or
    ''' _Empty_v&lt;n&gt;.txt otherwise, so earlier snapshots are never overwritten.
    ''' </summary>
    Private Sub PrintTieBreakPanel(ByVal xPanel As Integer, ByVal WithResults As Boolean)
        If tpAutoTest = True Then
            'Auto-Test
            Dim xGroup, xTPI As Integer
            Dim strTemp As String

            Try
                Using OSSupdate As New StreamReader("D:\AutoTestTemp\OSSupdate.txt")
                    OSSupdate.ReadLine()
                End Using
            Catch ex As Exception
            End Try

            'First check out the file name...
            Dim FileAdded As Boolean = False
            Dim vechile As Integer = 0
            Dim strResultsOrEmpty As String
            If WithResults = True Then
                strResultsOrEmpty = "_Finished"
            Else
                strResultsOrEmpty = "_Empty"
            End If

            'Create print-folder if non-existing
            Try 'print-folder
                Dim fdir As DirectoryInfo
                fdir = Directory.CreateDirectory(spFullPrintFolderName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Probes v1, v2 and so on until a name is free. Example: with v1 and v2 present,
            ' vechile ends at 3.
            Do Until FileAdded = True
                vechile = vechile + 1
                Dim TBPrintFile As New FileInfo(spFullPrintFolderName & "TieBreakPanel" & xPanel & strResultsOrEmpty & "_v" & vechile & ".txt")
                If TBPrintFile.Exists = False Then
                    FileAdded = True
                End If
            Loop

            Dim TBPrintFile2 As StreamWriter
            TBPrintFile2 = File.CreateText(spFullPrintFolderName & "TieBreakPanel" & xPanel & strResultsOrEmpty & "_v" & vechile & ".txt")
            Dim HeaderText As String
            ' The header repeats the version number and whether the panel was resolved or empty.
            HeaderText = "This file containes a snapshot of Tie-Break panel " & xPanel & " - (v" & vechile
            If WithResults = True Then
                HeaderText = HeaderText & ", Resolved)."
            Else
                HeaderText = HeaderText & ", Empty)."
            End If

            TBPrintFile2.WriteLine(HeaderText)

            For xGroup = 1 To TB_NumGroups(xPanel)
                TBPrintFile2.WriteLine("")
                TBPrintFile2.WriteLine("")
                TBPrintFile2.WriteLine("**********************************")
                TBPrintFile2.WriteLine("TB group " & xGroup & ":")
                For xTPI = 1 To TB_NumTPIinGroups(xPanel, xGroup)
                    TBPrintFile2.WriteLine("")
                    ' Same column layout as the print button handler: position to 8 characters,
                    ' name to 30, then the points.
                    strTemp = "  " & cbox_TB_Pos(xPanel, xGroup, xTPI).Text & "           "
                    strTemp = Strings.Left(strTemp, 8) & lbl_TB_Name(xPanel, xGroup, xTPI).Text & "                                 "
                    strTemp = Strings.Left(strTemp, 30) & "  " & lbl_TB_Points(xPanel, xGroup, xTPI).Text
                    TBPrintFile2.WriteLine(strTemp)

                Next
            Next
            TBPrintFile2.Close()
        End If 'AutoTest
    End Sub

    ''' <summary>
    ''' Shows a message and then ends the application with End.
    ''' </summary>
    Private Sub ProcessTieBreakOK(ByVal xPanel As Integer)
        MsgBox("Do Not Run")
        End
    End Sub

    ''' <summary>
    ''' Closes one tie-break group. It requires every position box to be filled and asks for typed
    ''' confirmation unless the competition is in test mode. It then locks the group, orders its
    ''' units by position, inserts them into the session order and refreshes the dependent finals.
    ''' When every group of the panel is closed, the panel itself is closed and reloaded. State is
    ''' saved at the end whether or not the panel closed.
    ''' </summary>
    Private Sub ProcessTieBreakOK2(ByVal xPanel As Integer, ByVal TBG As Integer)

        Dim i As Integer

        ' Only panels 1 and 2 are handled by the session choice below.
        If xPanel <> 1 And xPanel <> 2 Then
            MsgBox("Internal ERROR in ProcessTieBreakOK!")
        End If

        'check in all tie break positions have been entered
        For i = 1 To TB_NumTPIinGroups(xPanel, TBG)
            ' Stops at the first empty box and moves focus to it, so nothing is locked or sorted
            ' until all positions are filled.
            If cbox_TB_Pos(xPanel, TBG, i).Text = "" Then
                MsgBox("You must fill in all the Tie-break positions before Closing this Tie Break group!")
                ' Under Mono a click gives no box its focus after the message box, so GotFocus must come from here.
                cbox_TB_Pos(xPanel, TBG, i).Focus()
                Exit Sub
            End If
        Next

        'close Tie break group

        '29 Jul 2012
        '------------------------------------
        'Tie Break has been run too many times so often Accidentally
        Dim AskCloseStr As String
        Dim HeadLineStr As String
        Dim WarningStr As String
        Dim WarningDotsStr As String
        Dim DidYouCheckStr As String
        Dim yesstr As String

        Dim Go As Boolean

        Go = False

        HeadLineStr = "Closing a Tie Break Group"
        WarningStr = "                                               **** WARNING! ****" & vbCr & vbCr
        WarningDotsStr = "You are about to close a Tie Break group" & vbCr & vbCr
        AskCloseStr = "Once this Tie Break group is closed you will not be able to do any changes to the Tie Break results." & vbCr & vbCr
        DidYouCheckStr = "Be certain that ALL info entered, are approved by the referee before closing." & vbCr & vbCr
        yesstr = "Write 'CLOSE' in the TextBox below and press OK to CLOSE the Tie Break group."

        ' Test mode skips the prompt. Otherwise the answer is compared case-insensitively with
        ' "close", so "CLOSE" or "Close" confirms, and anything else leaves the group open and
        ' unchanged.
        If Comp.OSSTestMode = True Then
            Go = True
        ElseIf gpInputBox(WarningStr & WarningDotsStr & AskCloseStr & DidYouCheckStr & yesstr, HeadLineStr, "close").ToLower = "close" Then
            Go = True
        End If

        If Go = True Then

            ' Registers the panel's input before the boxes are disabled, so the last entries are
            ' captured.
            RegistrateTBUserInput(xPanel)

            For i = 1 To TB_NumTPIinGroups(xPanel, TBG)
                cbox_TB_Pos(xPanel, TBG, i).Enabled = False
            Next

            ' TB_Processed marks the group as closed; the all-done check below reads this flag for
            ' every group.
            TB_Processed(xPanel, TBG) = True
            lbl_TBG_Status(xPanel, TBG).Text = "Closed"
            lbl_TBG_Status(xPanel, TBG).ForeColor = Color.Red

            ' Disabling the group's OK button keeps it from being closed a second time.
            btn_TieBreakOK2(xPanel, TBG).Enabled = False

            '30 Jun 2013
            'Sorting Positions (cbox_TB_Pos(xPanel, TBG) in left to right order
            Dim NotReady As Boolean = False
            Dim TempStr1, TempStr2 As String
            NotReady = False

            ' Bubble sort by numeric position that swaps TB_Pos and TB_UnitID together, so each
            ' unit keeps its position. NotReady is set True at the start of each pass and back to
            ' False on any swap, so the loop ends after a pass with no swap. Example: positions
            ' 3,1,2 become 1,3,2 and then 1,2,3 in the first pass, and a second pass confirms the
            ' order.
            Do While NotReady = False
                NotReady = True
                'Number of TPI in Tie-Break Group
                For i = 1 To TB_NumTPIinGroups(xPanel, TBG) - 1
                    If CInt(TB_Pos(xPanel, TBG, i)) > CInt(TB_Pos(xPanel, TBG, i + 1)) Then
                        NotReady = False
                        TempStr1 = TB_Pos(xPanel, TBG, i)
                        TempStr2 = TB_Pos(xPanel, TBG, i + 1)
                        TB_Pos(xPanel, TBG, i) = TempStr2
                        TB_Pos(xPanel, TBG, i + 1) = TempStr1
                        TempStr1 = TB_UnitID(xPanel, TBG, i)
                        TempStr2 = TB_UnitID(xPanel, TBG, i + 1)
                        TB_UnitID(xPanel, TBG, i) = TempStr2
                        TB_UnitID(xPanel, TBG, i + 1) = TempStr1
                    End If
                Next
            Loop

            ' Redisplays the sorted order in the boxes and name labels; the points labels are not
            ' rewritten.
            For i = 1 To TB_NumTPIinGroups(xPanel, TBG)
                cbox_TB_Pos(xPanel, TBG, i).Text = TB_Pos(xPanel, TBG, i)
                lbl_TB_Name(xPanel, TBG, i).Text = Comp.UnitName(TB_UnitID(xPanel, TBG, i))
            Next

            ' Picks the session whose pre-result order holds the tied units. Panel 1 uses the last
            ' regular session. Panel 2 uses that same session with no semifinals, or the session
            ' after it with one semifinal. Other semifinal counts only show a message.
            Dim xSession As Integer
            Select Case xPanel
                Case 1
                    xSession = Comp.NumSessions
                Case 2 'A final
                    Select Case Comp.NumSemiFinals
                        Case 0
                            xSession = Comp.NumSessions
                        Case 1
                            xSession = Comp.NumSessions + Comp.NumSemiFinals
                        Case Else
                            MsgBox("Error in ProcessTieBreakOK")
                    End Select
                Case Else
                    MsgBox("Error in ProcessTieBreakOK")
            End Select

            'Preperations
            Dim TempArray(Comp.NumTPI(xSession)) As String
            For i = 1 To Comp.NumTPI(xSession)
                TempArray(i) = SesPreResUnitID(xSession, i)
            Next

            'Add to SesPreResUnitID(,)
            For i = 1 To Comp.NumTPI(xSession)

                ' Finds the first unit in the session order whose score equals the group's points,
                ' read from its first label, and overwrites that slot and the following ones with
                ' the sorted group. This relies on the tied units sitting in consecutive slots.
                ' Example: a 3-unit group whose first match is at index 5 fills indexes 5, 6 and
                ' 7.
                If CDbl(Comp.OssGTorTotal(SesPreResUnitID(xSession, i), xSession)) = CDbl(lbl_TB_Points(xPanel, TBG, 1).Text) Then
                    For j = 1 To TB_NumTPIinGroups(xPanel, TBG)
                        SesPreResUnitID(xSession, (i + (j - 1))) = TB_UnitID(xPanel, TBG, j)
                    Next
                    Exit For
                End If
            Next

            ' Refreshes the lists built from this order. Panel 1 repopulates the semifinal names,
            ' which is skipped when lower finals exist and semifinals have started, and with lower
            ' finals also the final names. Panel 2 repopulates the final names and recalculates
            ' the B final when lower finals exist.
            If xPanel = 1 Then
                If Comp.LowerFinals = False Then
                    PopulateTPISemiFinalNames5()
                Else
                    If Comp.SemiFinalsStarted() = False Then
                        PopulateTPISemiFinalNames5()
                    End If
                    PopulateTPIFinalNames6(xPanel, TBG)
                End If
            ElseIf xPanel = 2 Then
                PopulateTPIFinalNames6(xPanel, TBG)
                If Comp.LowerFinals = True Then
                    CalculateBfinal()
                End If
            End If

            Dim AllDone As Boolean = True

            ' The panel counts as done only when every group from 1 to TB_NumGroups is marked
            ' processed.
            For i = 1 To TB_NumGroups(xPanel)
                If TB_Processed(xPanel, i) = False Then
                    AllDone = False
                End If
            Next
            If AllDone = True Then
                Select Case xPanel
                    Case 1
                        'Do nothing
                    Case 2
                        'Do nothing
                    Case Else
                        MsgBox("Invalied value for xPanel: " & xPanel)
                End Select
                ' TB_Status and the panel colour record that the whole panel is closed before it
                ' is reloaded.
                TB_Status(xPanel) = TBStatus.Closed
                pnl_TB(xPanel).BackColor = ColorPanelClosed

                LoadTieBreak(xPanel)

            End If

            'Write
            WriteTB1TB2ToClass()
            WriteCompFile(sp_CompFileName)

            'Auto-Test: Print if exists
            If tpAutoTest = True Then
                ' In auto-test mode a "_Finished" snapshot is written after the competition file
                ' is saved.
                PrintTieBreakPanel(xPanel, True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Grows the tie-break arrays so group index xTBGroup and unit index xNumTPI fit, keeping
    ''' existing values; the arrays are never shrunk. The first dimension stays at 2 panels. Each
    ''' new bound is the larger of the current and the requested bound. Example: current bounds of 3
    ''' groups by 8 units and a request for group 2 with 10 units give 3 by 10.
    ''' </summary>
    Private Sub ReDimPreserveTBArrays(ByVal xTBGroup As Integer, ByVal xNumTPI As Integer)

        Dim Dim1ArrayBound As Integer
        Dim Dim2ArrayBound As Integer

        'Find out the current upper bounds of dim 1 and 2 of arrays.
        Dim1ArrayBound = TB_Pos.GetUpperBound(1)
        Dim2ArrayBound = TB_Pos.GetUpperBound(2)

        Dim i, j, k As Integer
        'Ensure that all arrays originally were re-dimed in equal size
        If Dim1ArrayBound <> TB_UnitID.GetUpperBound(1) Or Dim1ArrayBound <> TB_UnitID.GetUpperBound(1) Or Dim1ArrayBound <> TB_NumTPIinGroups.GetUpperBound(1) Then
            MsgBox("Error in ReDimPreserveTB. Uneven Array in demention 1")
        End If
        If Dim2ArrayBound <> TB_UnitID.GetUpperBound(2) Or Dim2ArrayBound <> TB_UnitID.GetUpperBound(2) Then
            MsgBox("Error in ReDimPreserveTB. Uneven Array in demention 2")
        End If

        'Check if arrays need to be expanded or not, if so, re-dim and repopulate the array.
        If xTBGroup > Dim1ArrayBound Or xNumTPI > Dim2ArrayBound Then

            'DimNew1ArrayCount = the greater of the 2
            Dim xNewArrCount As Integer

            xNewArrCount = Dim1ArrayBound
            If xTBGroup > Dim1ArrayBound Then
                xNewArrCount = xTBGroup
            End If

            Dim xNewTPICount As Integer

            xNewTPICount = Dim2ArrayBound
            If xNumTPI > Dim2ArrayBound Then
                xNewTPICount = xNumTPI
            End If

            'In preparateion of repopulation of arrays: Copy all the array values into temporary tamp arrays of relevant dimentions.
            'Create array of the original values.
            Dim TempTB_NumTPIinGroups(2, xNewArrCount) As Integer
            Dim TempTB_GroupDescription(2, xNewArrCount) As String
            Dim TempTB_StartLowestFinal(2, xNewArrCount) As String
            Dim TempTB_Processed(2, xNewArrCount) As Boolean
            Dim TempTB_Pos(2, xNewArrCount, xNewTPICount) As String
            Dim TempTB_UnitID(2, xNewArrCount, xNewTPICount) As String

            'Copy the the Orig arrays values.
            For i = 1 To 2
                ' The copy starts at index 1 in every dimension, so entries at index 0 are not
                ' carried over.
                For j = 1 To Dim1ArrayBound
                    TempTB_NumTPIinGroups(i, j) = TB_NumTPIinGroups(i, j)
                    TempTB_GroupDescription(i, j) = TB_GroupDescription(i, j)
                    TempTB_StartLowestFinal(i, j) = TB_StartLowestFinal(i, j)
                    TempTB_Processed(i, j) = TB_Processed(i, j)
                    For k = 1 To Dim2ArrayBound
                        TempTB_Pos(i, j, k) = TB_Pos(i, j, k)
                        TempTB_UnitID(i, j, k) = TB_UnitID(i, j, k)
                    Next
                Next

            Next

            'Repopulation: Re-dimension the original empty array with new upper bound values.
            ReDim TB_NumTPIinGroups(2, xNewArrCount)
            ReDim TB_GroupDescription(2, xNewArrCount)
            ReDim TB_StartLowestFinal(2, xNewArrCount)
            ReDim TB_Processed(2, xNewArrCount)
            ReDim TB_Pos(2, xNewArrCount, xNewTPICount)
            ReDim TB_UnitID(2, xNewArrCount, xNewTPICount)


            'Repopulation: Copy the temp-array values into the newly dimentioned array.
            For i = 1 To 2
                For j = 1 To Dim1ArrayBound
                    TB_NumTPIinGroups(i, j) = TempTB_NumTPIinGroups(i, j)
                    TB_GroupDescription(i, j) = TempTB_GroupDescription(i, j)
                    TB_StartLowestFinal(i, j) = TempTB_StartLowestFinal(i, j)
                    TB_Processed(i, j) = TempTB_Processed(i, j)

                    For k = 1 To Dim2ArrayBound
                        TB_Pos(i, j, k) = TempTB_Pos(i, j, k)
                        TB_UnitID(i, j, k) = TempTB_UnitID(i, j, k)

                    Next
                Next
            Next

        End If

    End Sub

    Private Sub ReDimPreserveTBCtrlArrays(ByVal Dim1 As Integer, ByVal Dim2 As Integer)

    End Sub

    ''' <summary>
    ''' Builds a group title from the range of finals the tied places span, one letter per final
    ''' number: StartHeat sets the first word and EndHeat appends " - &lt;letter&gt; final". For
    ''' type 1 with lower finals, a start of 1 or 2 reads "SemiFinal". Example: StartHeat 2 and
    ''' EndHeat 3 give "B final - C final". Numbers above 20 use "xx" and "yy". A start not below
    ''' the end only shows a message.
    ''' </summary>
    Private Function BuildTBGTitle(ByVal TBtype As Integer, ByVal StartHeat As Integer, ByVal EndHeat As Integer) As String
        Dim ReturnStr As String

        If StartHeat = EndHeat Then MsgBox("Internal Error in BuildTBGTitle")
        If StartHeat >= EndHeat Then MsgBox("Internal Error in BuildTBGTitle")

        If StartHeat = 1 Then
            ReturnStr = "A final"
            If TBtype = 1 Then
                If Comp.LowerFinals = True Then
                    ReturnStr = "SemiFinal"
                End If
            End If
        End If
        If EndHeat = 1 Then
            ReturnStr = ReturnStr & " - A final"
        End If

        If StartHeat = 2 Then
            ReturnStr = "B final"
            If TBtype = 1 Then
                If Comp.LowerFinals = True Then
                    ReturnStr = "SemiFinal"
                End If
            End If
        End If
        If EndHeat = 2 Then
            ReturnStr = ReturnStr & " - B final"
        End If

        If StartHeat = 3 Then
            ReturnStr = "C final"
        End If
        If EndHeat = 3 Then
            ReturnStr = ReturnStr & " - C final"
        End If

        If StartHeat = 4 Then
            ReturnStr = "D final"
        End If
        If EndHeat = 4 Then
            ReturnStr = ReturnStr & " - D final"
        End If

        If StartHeat = 5 Then
            ReturnStr = "E final"
        End If
        If EndHeat = 5 Then
            ReturnStr = ReturnStr & " - E final"
        End If

        If StartHeat = 6 Then
            ReturnStr = "F final"
        End If
        If EndHeat = 6 Then
            ReturnStr = ReturnStr & " - F final"
        End If

        If StartHeat = 7 Then
            ReturnStr = "G final"
        End If
        If EndHeat = 7 Then
            ReturnStr = ReturnStr & " - G final"
        End If

        If StartHeat = 8 Then
            ReturnStr = "H final"
        End If
        If EndHeat = 8 Then
            ReturnStr = ReturnStr & " - H final"
        End If

        If StartHeat = 9 Then
            ReturnStr = "I final"
        End If
        If EndHeat = 9 Then
            ReturnStr = ReturnStr & " - I final"
        End If

        If StartHeat = 10 Then
            ReturnStr = "J final"
        End If
        If EndHeat = 10 Then
            ReturnStr = ReturnStr & " - J final"
        End If

        If StartHeat = 11 Then
            ReturnStr = "K final"
        End If
        If EndHeat = 11 Then
            ReturnStr = ReturnStr & " - K final"
        End If

        If StartHeat = 12 Then
            ReturnStr = "L final"
        End If
        If EndHeat = 12 Then
            ReturnStr = ReturnStr & " - L final"
        End If

        If StartHeat = 13 Then
            ReturnStr = "M final"
        End If
        If EndHeat = 13 Then
            ReturnStr = ReturnStr & " - M final"
        End If

        If StartHeat = 14 Then
            ReturnStr = "N final"
        End If
        If EndHeat = 14 Then
            ReturnStr = ReturnStr & " - N final"
        End If

        If StartHeat = 15 Then
            ReturnStr = "O final"
        End If
        If EndHeat = 15 Then
            ReturnStr = ReturnStr & " - O final"
        End If

        If StartHeat = 16 Then
            ReturnStr = "P final"
        End If
        If EndHeat = 16 Then
            ReturnStr = ReturnStr & " - P final"
        End If

        If StartHeat = 17 Then
            ReturnStr = "Q final"
        End If
        If EndHeat = 17 Then
            ReturnStr = ReturnStr & " - Q final"
        End If

        If StartHeat = 18 Then
            ReturnStr = "R final"
        End If
        If EndHeat = 18 Then
            ReturnStr = ReturnStr & " - R final"
        End If

        If StartHeat = 19 Then
            ReturnStr = "S final"
        End If
        If EndHeat = 19 Then
            ReturnStr = ReturnStr & " - S final"
        End If

        If StartHeat = 20 Then
            ReturnStr = "T final"
        End If
        If EndHeat = 20 Then
            ReturnStr = ReturnStr & " - T final"
        End If

        If StartHeat > 20 Then
            ReturnStr = "xx final"
        End If
        If EndHeat > 20 Then
            ReturnStr = ReturnStr & " - yy final"
        End If

        Return ReturnStr
    End Function
    ''' <summary>
    ''' Maps a group's processed flag to the same "Closed" or "Open" text that ProcessTieBreakOK2
    ''' sets when closing a group.
    ''' </summary>
    Private Function GetTBGStatus(ByVal TBGStatus As Boolean) As String
        Dim ReturnStr As String
        If TBGStatus = True Then
            ReturnStr = "Closed"
        End If
        If TBGStatus = False Then
            ReturnStr = "Open"
        End If
        Return ReturnStr
    End Function
    ''' <summary>
    ''' Red for closed and green for open, matching the colour ProcessTieBreakOK2 gives a closed
    ''' group's status label.
    ''' </summary>
    Private Function GetTBGStatusForeColor(ByVal TBGStatus As Boolean) As Color
        Dim ReturnColor As Color
        If TBGStatus = True Then
            ReturnColor = Color.Red
        End If
        If TBGStatus = False Then
            ReturnColor = Color.Green
        End If
        Return ReturnColor
    End Function

End Class
