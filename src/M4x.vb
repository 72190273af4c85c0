' Shared helpers kept in module-level state: they build time-stamped comp IDs, split a saved comp
' file name into name, place and date, count files in the comp folder, and write column-aligned
' trace lines to LogFileForms. Form windows live in the Frm(1, n) slots, and their saved and
' mandatory-data flags live in Comp. ReleaseOpenForms1 closes, disposes and clears chosen slots.
' ReleaseOpenForms2 does that first and then wipes the matching data in Comp, and both finish by
' refreshing F0's main menu. ReSetUserInfo lays out F0's info labels as fractions of the MDI
' client area, and when tpAutoTest is set each release step is appended to a text file.
Option Explicit On
Option Infer On

Imports System.IO


Module M4x
    ''' <summary>
    ''' Now is read once so every part of the ID comes from the same instant; reading the clock for
    ''' each part could mix values across a second or minute rollover. The result is "Comp", then
    ''' the year, then month, day, hour, minute and second, each passed to PrefixInteger with width
    ''' 2 and "0", then milliseconds with width 3. Two calls in the same millisecond therefore
    ''' return the same ID.
    ''' </summary>
    Function CreateCompID() As String
        Dim tpDT As Date = Now()
        CreateCompID = "Comp" & CStr(tpDT.Year) & PrefixInteger(tpDT.Month, 2, "0"c) & PrefixInteger(tpDT.Day, 2, "0"c) &
                                PrefixInteger(tpDT.Hour, 2, "0"c) & PrefixInteger(tpDT.Minute, 2, "0"c) & PrefixInteger(tpDT.Second, 2, "0"c) &
                                PrefixInteger(tpDT.Millisecond, 3, "0"c)
    End Function

    ''' <summary>
    ''' Splits CompFileName on underscores. The text before the first underscore is skipped, the
    ''' next two segments become CompName and CompPlace, and everything after the third underscore
    ''' up to the last dot becomes CompDate. Example: "X_Name_Place_D1_A.txt" gives "Name", "Place"
    ''' and "D1_A", because any later underscores stay in the date part.
    ''' </summary>
    Sub xFindCompInfoFromCompName(ByVal CompID As String, ByVal CompFileName As String,
                                    ByRef CompName As String, ByRef CompPlace As String, ByRef CompDate As String)
        ' An empty name is treated as a fatal caller error: two message boxes are shown and End
        ' stops the whole process, so control never returns to the caller.
        If CompFileName = "" Then
            MsgBox("Invalid call to xFindCompInfoFromCompID, CompFileName is empty.")
            MsgBox("SyveVel will now be terminated.")
            End
        End If

        Dim tpStr As String = CompFileName
        ' Precondition: the name must hold at least three underscores. If the second or third is
        ' missing, InStr returns 0 and Mid receives a length of -1, which throws.
        Dim tpInd As Integer = InStr(tpStr, "_")
        tpStr = Mid(tpStr, tpInd + 1)

        tpInd = InStr(tpStr, "_")
        CompName = Mid(tpStr, 1, tpInd - 1)
        tpStr = Mid(tpStr, tpInd + 1)

        tpInd = InStr(tpStr, "_")
        CompPlace = Mid(tpStr, 1, tpInd - 1)
        tpStr = Mid(tpStr, tpInd + 1)

        ' Searching the reversed string finds the last dot, so only the final extension is
        ' removed. For "D1.A.txt" the reversed string has its first dot at position 4, and 8 - 4
        ' keeps "D1.A". With no dot at all, InStr returns 0 and the whole remainder is kept.
        tpInd = InStr(1, StrReverse(tpStr), ".")
        CompDate = Mid(tpStr, 1, Len(tpStr) - tpInd)

    End Sub

    ''' <summary>
    ''' Counts every file directly inside spCompFolder, whatever its extension, without looking into
    ''' subfolders. Any failure, such as a missing folder, gives 0.
    ''' </summary>
    Function GetTotNumSavedComps() As Integer
        Try
            GetTotNumSavedComps = Directory.GetFiles(spCompFolder).Length
        Catch ex As Exception
            GetTotNumSavedComps = 0
        End Try
    End Function

    ''' <summary>
    ''' Tells whether a form checked below for CurrentForm already has saved data. Form 1 looks at
    ''' forms 2 to 6, but only while sp_CompFormRequiresDispose is set. Forms 2 and 4 look only at
    ''' form 6, and form 3 looks at forms 4 and 6. Any other CurrentForm returns False. Example:
    ''' CurrentForm 3 with only form 5 saved returns False, because form 5 is not checked.
    ''' </summary>
    Private Function PostFormsAreSaved(ByVal SN As Integer, ByVal CurrentForm As Integer) As Boolean
        PostFormsAreSaved = False

        Select Case CurrentForm
            Case 1
                If sp_CompFormRequiresDispose Then
                    ' Or does not short-circuit, so FormIsSaved is evaluated for all five forms
                    ' even after one is True.
                    If Comp.FormIsSaved(2) Or
                            Comp.FormIsSaved(3) Or
                            Comp.FormIsSaved(4) Or
                            Comp.FormIsSaved(5) Or
                            Comp.FormIsSaved(6) Then PostFormsAreSaved = True
                End If
            Case 2
                If Comp.FormIsSaved(6) Then PostFormsAreSaved = True
            Case 3
                If Comp.FormIsSaved(4) Or Comp.FormIsSaved(6) Then PostFormsAreSaved = True
            Case 4
                If Comp.FormIsSaved(6) Then PostFormsAreSaved = True
        End Select
    End Function

    ''' <summary>
    ''' Disposes and clears the window held in row 1 of Frm. The two steps have separate Try blocks
    ''' so the slot is still set to Nothing when Dispose throws, for example when the slot is
    ''' already empty.
    ''' </summary>
    Sub SetThisFormToNothing(ByVal formNum As Integer)
        Try
            Frm(1, formNum).Dispose()
        Catch ex As Exception
        End Try

        Try
            Frm(1, formNum) = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes one trace line made of the module name, dash padding, "&gt; " and the sub name.
    ''' Padding with 50 dashes and cutting to 22 characters puts the arrow in a fixed column: "M4x"
    ''' becomes "M4x", a space and 18 dashes, then "&gt; CreateCompID". Module names longer than 22
    ''' characters are cut short.
    ''' </summary>
    Sub LogActiveSub(ByVal CallingModule As String, ByVal CallingSub As String, ByVal NewSection As Boolean, ByVal NewSectionText As String)

        Dim tpStr1 As String = CallingModule & " " & StrDup(50, "-")
        tpStr1 = Left(tpStr1, 22) & "> " & CallingSub
        ' A new section writes ControlChars.NewLine through WriteLine, which leaves two blank
        ' lines. It then writes a header of 50 asterisks, the text and trailing asterisks, cut to
        ' 140 characters, so a long NewSectionText loses the trailing stars or its own end.
        If NewSection Then
            LogFileForms.WriteLine(ControlChars.NewLine)
            Dim tpstrX As String = Left(StrDup(50, "*") & " Start new user Session from --> " & NewSectionText &
                                 " " & StrDup(100, "*"), 140)
            LogFileForms.WriteLine(tpstrX)
        End If
        LogFileForms.WriteLine(tpStr1)
    End Sub

    ''' <summary>
    ''' Uses the same layout as LogActiveSub. For a function, the line is also padded with 70 dashes
    ''' and cut to 70 characters before "&gt; " and the upper-cased FunctionValue, so all results
    ''' line up in one column. A module-and-sub part longer than 70 characters is truncated at that
    ''' point.
    ''' </summary>
    Sub LogActiveSub2(ByVal CallingModule As String, ByVal CallingSub As String, ByVal NewSection As Boolean, ByVal NewSectionText As String,
                        ByVal IsFuncton As Boolean, ByVal FunctionValue As String)

        Dim tpStr1 As String = CallingModule & " " & StrDup(50, "-")
        tpStr1 = Left(tpStr1, 22) & "> " & CallingSub
        If IsFuncton Then
            tpStr1 = tpStr1 & " " & StrDup(70, "-")
            tpStr1 = Left(tpStr1, 70) & "> " & UCase(FunctionValue)
        End If
        If NewSection Then
            LogFileForms.WriteLine(ControlChars.NewLine)
            Dim tpstrX As String = Left(StrDup(50, "*") & " Start New User Session from --> " & NewSectionText &
                                 " " & StrDup(100, "*"), 140)
            LogFileForms.WriteLine(tpstrX)
        End If
        LogFileForms.WriteLine(tpStr1)

    End Sub

    ''' <summary>
    ''' Formats an entry or exit trace in fixed columns. The verb is cut to 10 characters:
    ''' "Entering" plus two spaces, or "Leaving" plus three. The sub name is padded with spaces and
    ''' cut so "CurHeat = " always starts at column 31, leaving 20 characters for the name. S and H
    ''' follow, separated by a comma, e.g. "CurHeat = 2,5".
    ''' </summary>
    Sub LogActiveSubOSS(ByVal Starting As Boolean, ByVal CallingModule As String, ByVal CallingSub As String, ByVal S As Integer, ByVal H As Integer)
        Dim tpStr As String
        If Starting Then tpStr = "Entering            "
        If Not Starting Then tpStr = "Leaving              "
        tpStr = Left(tpStr, 10) & CallingSub & StrDup(50, " ")
        tpStr = Left(tpStr, 30) & "CurHeat = " & S & "," & H
        ' An empty line is written before each entry into LoadHeat, so every LoadHeat call starts
        ' a new block in the log.
        If Starting And CallingSub = "LoadHeat" Then LogFileForms.WriteLine("")
        LogFileForms.WriteLine(tpStr)
    End Sub

    ''' <summary>
    ''' Shows one "Comp = True" or "Comp = False" line per form from 1 to sp_TotNumFormsInSlot. The
    ''' lines carry no form number, so a line's position identifies the form. tpstr starts as
    ''' Nothing, which concatenation treats as an empty string.
    ''' </summary>
    Sub DisplayMenuItemStatus()
        Dim tpstr As String
        For i As Integer = 1 To sp_TotNumFormsInSlot
            If Comp.FormIsSaved(i) Then
                tpstr = tpstr & "Comp = True" & vbCrLf
            Else
                tpstr = tpstr & "Comp = False" & vbCrLf
            End If
        Next
        MsgBox(tpstr)
    End Sub

    ''' <summary>
    ''' Hides every info label and the development text box first, so each call starts from a blank
    ''' screen and only the chosen layout's labels end up visible; with Visible False nothing is
    ''' shown again. Positions are fractions of MyMdiClient's size, and the Double results are
    ''' converted to Integer for Point. For example, 0.1 of a 1005-pixel width is 100.5, which
    ''' rounds to even and gives 100.
    ''' </summary>
    Sub ReSetUserInfo(ByVal Visible As Boolean, ByVal WhatToShow As String)
        F0.lbl_Info0.Visible = False
        F0.lbl_Info0vrf.Visible = False
        F0.lbl_Info1.Visible = False
        F0.lbl_Info2.Visible = False
        F0.lbl_Info3.Visible = False
        F0.lbl_Info4.Visible = False
        F0.lbl_Info5.Visible = False
        F0.lbl_Info6.Visible = False

        F0.tbox_DoNotUse.Visible = False

        If Visible Then
            Select Case WhatToShow
                Case "Welcome"
                    ' The development text box appears only in the Welcome layout and only while
                    ' tpShowDevelopmentVersion is set. It is placed at 10% of the client width and
                    ' height.
                    If tpShowDevelopmentVersion Then
                        F0.tbox_DoNotUse.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.1 * MyMdiClient.Height)
                        F0.tbox_DoNotUse.Visible = True
                        F0.tbox_DoNotUse.ForeColor = Color.Red
                    End If

                    F0.lbl_Info0.Visible = True
                    ' The text is assigned before lbl_Info0.Width is read below, so the horizontal
                    ' position, 5% of the space left beside the label, uses the width at this
                    ' point.
                    F0.lbl_Info0.Text = txtF00T520

                    F0.lbl_Info0.Location = New Point(0.05 * (MyMdiClient.Width - F0.lbl_Info0.Width),
                                                        0.6 * MyMdiClient.Height)

                    F0.lbl_Info0vrf.Visible = True
                    F0.lbl_Info0vrf.Text = "(version " & sp_thisGP_VersionDotReleaseDotFix & ")"
                    ' The version label sits 20 pixels to the right of lbl_Info0, with its top 1.2
                    ' of its own heights above lbl_Info0's bottom edge. Example: a 40-high main
                    ' label at Y 600 and a 20-high version label give Y 600 + 40 - 24 = 616.
                    F0.lbl_Info0vrf.Location = New Point(F0.lbl_Info0.Location.X + F0.lbl_Info0.Width + 20,
                                                    F0.lbl_Info0.Location.Y + F0.lbl_Info0.Height - CInt(1.2 * F0.lbl_Info0vrf.Height))
                    F0.lbl_Info1.Text = txtF00T523
                    F0.lbl_Info2.Text = txtF00T525
                    F0.lbl_Info3.Text = txtF00T526


                    ' The three lines sit at 5% of the width and at 75%, 80% and 85% of the
                    ' height.
                    F0.lbl_Info1.Location = New Point(0.05 * MyMdiClient.Width,
                                                        0.75 * MyMdiClient.Height)
                    F0.lbl_Info2.Location = New Point(0.05 * MyMdiClient.Width,
                                                        0.8 * MyMdiClient.Height)
                    F0.lbl_Info3.Location = New Point(0.05 * MyMdiClient.Width,
                                                        0.85 * MyMdiClient.Height)
                    F0.lbl_Info1.Visible = True
                    F0.lbl_Info2.Visible = True
                    F0.lbl_Info3.Visible = True

                ' This layout shows six lines at 10% of the width, stepping down from 10% to 35%
                ' of the height in 5% steps. lbl_Info0 and its version label stay hidden.
                Case "ChooseComp"
                    F0.lbl_Info1.Text = txtF00T521
                    F0.lbl_Info2.Text = txtF00T523
                    F0.lbl_Info3.Text = txtF00T524
                    F0.lbl_Info4.Text = txtF00T525
                    F0.lbl_Info5.Text = txtF00T526
                    F0.lbl_Info6.Text = txtF00T527

                    F0.lbl_Info1.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.1 * MyMdiClient.Height)
                    F0.lbl_Info2.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.15 * MyMdiClient.Height)
                    F0.lbl_Info3.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.2 * MyMdiClient.Height)
                    F0.lbl_Info4.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.25 * MyMdiClient.Height)
                    F0.lbl_Info5.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.3 * MyMdiClient.Height)
                    F0.lbl_Info6.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.35 * MyMdiClient.Height)
                    F0.lbl_Info1.Visible = True
                    F0.lbl_Info2.Visible = True
                    F0.lbl_Info3.Visible = True
                    F0.lbl_Info4.Visible = True
                    F0.lbl_Info5.Visible = True
                    F0.lbl_Info6.Visible = True

                ' Uses the same grid as ChooseComp but with five lines, so lbl_Info6 stays hidden
                ' from the reset above.
                Case "NoMoreComps"
                    F0.lbl_Info1.Text = txtF00T522
                    F0.lbl_Info2.Text = txtF00T523
                    F0.lbl_Info3.Text = txtF00T525
                    F0.lbl_Info4.Text = txtF00T526
                    F0.lbl_Info5.Text = txtF00T527

                    F0.lbl_Info1.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.1 * MyMdiClient.Height)
                    F0.lbl_Info2.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.15 * MyMdiClient.Height)
                    F0.lbl_Info3.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.2 * MyMdiClient.Height)
                    F0.lbl_Info4.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.25 * MyMdiClient.Height)
                    F0.lbl_Info5.Location = New Point(0.1 * MyMdiClient.Width,
                                                        0.3 * MyMdiClient.Height)
                    F0.lbl_Info1.Visible = True
                    F0.lbl_Info2.Visible = True
                    F0.lbl_Info3.Visible = True
                    F0.lbl_Info4.Visible = True
                    F0.lbl_Info5.Visible = True

                ' An unknown code only shows a message, and every label stays hidden from the
                ' reset above.
                Case Else
                    MsgBox("Invalid WhatToShow code!")
            End Select

        End If

    End Sub


    ''' <summary>
    ''' For each flag that is set, releases the window in row 1 of Frm at that form number: 2, 3, 4,
    ''' 5, 6, 11 or 14, and both 12 and 13 for F12F13. An empty slot is skipped. Close and Dispose
    ''' each run in their own Try so a failure in one does not stop the other, and the slot is then
    ''' set to Nothing regardless. A log entry is written only when a step succeeds, because each
    ''' DumpReleaseOpenForms call sits after that step inside the Try.
    ''' </summary>
    Sub ReleaseOpenForms1(ByVal caller As String, ByVal SN As Integer,
                            ByVal F2 As Boolean, ByVal F3 As Boolean, ByVal F4 As Boolean,
                            ByVal F5 As Boolean, ByVal F6 As Boolean, ByVal F11 As Boolean, ByVal F12F13 As Boolean, ByVal F14 As Boolean)
        Dim tpnum As Integer = 0
        If F2 Then
            If Not Frm(1, 2) Is Nothing Then
                Try
                    Frm(1, 2).Close()
                    DumpReleaseOpenForms(caller, "Race", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 2).Dispose()
                    DumpReleaseOpenForms(caller, "Race", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 2) = Nothing
            End If
        End If
        If F3 Then
            If Not Frm(1, 3) Is Nothing Then
                Try
                    Frm(1, 3).Close()
                    DumpReleaseOpenForms(caller, "TPI", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 3).Dispose()
                    DumpReleaseOpenForms(caller, "TPI", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 3) = Nothing
            End If
        End If
        If F4 Then
            If Not Frm(1, 4) Is Nothing Then
                Try
                    Frm(1, 4).Close()
                    DumpReleaseOpenForms(caller, "Draw", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 4).Dispose()
                    DumpReleaseOpenForms(caller, "Draw", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 4) = Nothing
            End If
        End If
        If F5 Then
            tpnum = 5
            If Not Frm(1, tpnum) Is Nothing Then
                Try
                    Frm(1, tpnum).Close()
                    DumpReleaseOpenForms(caller, "Final", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, tpnum).Dispose()
                    DumpReleaseOpenForms(caller, "Final", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, tpnum) = Nothing
            End If
        End If
        If F6 Then
            tpnum = 6
            If Not Frm(1, tpnum) Is Nothing Then
                Try
                    Frm(1, tpnum).Close()
                    DumpReleaseOpenForms(caller, "OSS", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, tpnum).Dispose()
                    DumpReleaseOpenForms(caller, "OSS", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, tpnum) = Nothing
            End If
        End If
        If F11 Then
            tpnum = 11
            If Not Frm(1, tpnum) Is Nothing Then
                Try
                    Frm(1, tpnum).Close()
                    DumpReleaseOpenForms(caller, "Signs", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, tpnum).Dispose()
                    DumpReleaseOpenForms(caller, "Signs", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, tpnum) = Nothing
            End If
        End If
        If F12F13 Then
            tpnum = 12
            If Not Frm(1, tpnum) Is Nothing Then
                Try
                    Frm(1, tpnum).Close()
                    DumpReleaseOpenForms(caller, "AP", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, tpnum).Dispose()
                    DumpReleaseOpenForms(caller, "AP", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, tpnum) = Nothing
            End If
        End If
        If F12F13 Then
            tpnum = 13
            If Not Frm(1, tpnum) Is Nothing Then
                Try
                    Frm(1, tpnum).Close()
                    DumpReleaseOpenForms(caller, "AR", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, tpnum).Dispose()
                    DumpReleaseOpenForms(caller, "AR", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, tpnum) = Nothing
            End If
        End If
        If F14 Then
            tpnum = 14
            If Not Frm(1, tpnum) Is Nothing Then
                Try
                    Frm(1, tpnum).Close()
                    DumpReleaseOpenForms(caller, "TimeArena", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, tpnum).Dispose()
                    DumpReleaseOpenForms(caller, "TimeArena", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, tpnum) = Nothing
            End If
        End If
        ' The main menu is refreshed once, after every flagged slot has been handled, so it sees
        ' all the cleared slots.
        F0.UpdateMainMenuItems9()
    End Sub

    ''' <summary>
    ''' Closes the flagged windows through ReleaseOpenForms1 first, then wipes the stored data of
    ''' each flagged form whose FormIsSaved or FormHasMandentoryData flag is set. For each such
    ''' form, the saved flag is cleared, the form's ClearComp460 routine runs and the mandatory-data
    ''' flag is cleared; forms with neither flag set are left untouched. F0.UpdateMainMenuItems9
    ''' therefore runs twice: once inside ReleaseOpenForms1 before any data is wiped, and once at
    ''' the end here.
    ''' </summary>
    Sub ReleaseOpenForms2(ByVal caller As String, ByVal SN As Integer, ByVal F2 As Boolean, ByVal F3 As Boolean, ByVal F4 As Boolean,
                            ByVal F5 As Boolean, ByVal F6 As Boolean, ByVal F11 As Boolean, ByVal F12F13 As Boolean, ByVal F14 As Boolean)
        ReleaseOpenForms1(caller, 1, F2, F3, F4, F5, F6, F11, F12F13, F14)

        Dim tpnum As Integer = 0
        If F2 Then
            ' Either flag alone triggers the clear, and both flags are reset to False afterward.
            If Comp.FormIsSaved(2) Or Comp.FormHasMandentoryData(1, 2) Then
                Comp.FormIsSaved(2) = False
                Comp.ClearComp460_Form2()
                Comp.FormHasMandentoryData(1, 2) = False
                DumpReleaseOpenForms(caller, "Race", "Deleted")
            End If
        End If
        If F3 Then
            If Comp.FormIsSaved(3) Or Comp.FormHasMandentoryData(1, 3) Then
                Comp.FormIsSaved(3) = False
                Comp.ClearComp460_Form3()
                Comp.FormHasMandentoryData(1, 3) = False
                DumpReleaseOpenForms(caller, "TPI", "Deleted")
            End If
        End If
        If F4 Then
            If Comp.FormIsSaved(4) Or Comp.FormHasMandentoryData(1, 4) Then
                Comp.FormIsSaved(4) = False
                Comp.ClearComp460_Form4()
                Comp.FormHasMandentoryData(1, 4) = False
                DumpReleaseOpenForms(caller, "Draw", "Deleted")
            End If
        End If
        If F5 Then
            tpnum = 5
            If Comp.FormIsSaved(tpnum) Or Comp.FormHasMandentoryData(1, tpnum) Then

                Comp.FormIsSaved(tpnum) = False
                Comp.ClearComp460_Form5()
                Comp.FormHasMandentoryData(1, tpnum) = False
                DumpReleaseOpenForms(caller, "Final", "Deleted")
            End If
        End If
        If F6 Then
            tpnum = 6
            If Comp.FormIsSaved(tpnum) Or Comp.FormHasMandentoryData(1, tpnum) Then
                Comp.FormIsSaved(tpnum) = False
                Comp.ClearComp460_Form6()
                Comp.FormHasMandentoryData(1, tpnum) = False
                DumpReleaseOpenForms(caller, "OSS", "Deleted")
            End If
        End If
        If F11 Then
            tpnum = 11
            If Comp.FormIsSaved(tpnum) Or Comp.FormHasMandentoryData(1, tpnum) Then
                Comp.FormIsSaved(tpnum) = False
                Comp.ClearComp460_Form11()
                Comp.FormHasMandentoryData(1, tpnum) = False
                DumpReleaseOpenForms(caller, "Signs", "Deleted")
            End If
        End If
        ' F12F13 covers both forms 12 and 13, and each is checked against its own flags.
        If F12F13 Then
            tpnum = 12
            If Comp.FormIsSaved(tpnum) Or Comp.FormHasMandentoryData(1, tpnum) Then
                Comp.FormIsSaved(tpnum) = False
                Comp.ClearComp460_Form12()
                Comp.FormHasMandentoryData(1, tpnum) = False
                DumpReleaseOpenForms(caller, "AP", "Deleted")
            End If
        End If
        If F12F13 Then
            tpnum = 13
            If Comp.FormIsSaved(tpnum) Or Comp.FormHasMandentoryData(1, tpnum) Then
                Comp.FormIsSaved(tpnum) = False
                Comp.ClearComp460_Form13()
                Comp.FormHasMandentoryData(1, tpnum) = False
                DumpReleaseOpenForms(caller, "AR", "Deleted")
            End If
        End If
        If F14 Then
            tpnum = 14
            If Comp.FormIsSaved(tpnum) Or Comp.FormHasMandentoryData(1, tpnum) Then
                Comp.FormIsSaved(tpnum) = False
                Comp.ClearComp460_Form14()
                Comp.FormHasMandentoryData(1, tpnum) = False
                DumpReleaseOpenForms(caller, "TimeArena", "Deleted")
            End If
        End If
        F0.UpdateMainMenuItems9()
    End Sub


    ''' <summary>
    ''' Appends one sentence per release step to DumpReleaseOpenForms.txt, but only while tpAutoTest
    ''' is set. The file name is joined directly onto spFullPrintFolderName, so that folder name
    ''' needs a trailing separator for the file to land inside the created folder. CreateDirectory
    ''' does nothing when the folder exists, AppendText creates the file on first use, and Using
    ''' closes it after each line. Any I/O error is swallowed, so logging never interrupts a
    ''' release.
    ''' </summary>
    Private Sub DumpReleaseOpenForms(ByVal caller As String, ByVal form As String, ByVal action As String)

        If tpAutoTest Then

            Try
                Dim tpNewFileLoc As String = spFullPrintFolderName & "DumpReleaseOpenForms.txt"

                System.IO.Directory.CreateDirectory(spFullPrintFolderName)

                Using sw As StreamWriter = File.AppendText(tpNewFileLoc)

                    ' "Closed" and "Disposed" describe the window, while "Deleted" describes the
                    ' form's data. Any other action string writes nothing, although the file is
                    ' still opened.
                    If action = "Closed" Or action = "Disposed" Then
                        sw.WriteLine("the " & form & " form was " & action & " from " & caller & ".")

                    ElseIf action = "Deleted" Then
                        sw.WriteLine("the " & form & " forms Data was " & action & " from " & caller & ".")
                    End If

                End Using
            Catch ex As Exception
            End Try
        End If
    End Sub


End Module
