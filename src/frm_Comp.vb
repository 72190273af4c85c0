Public Class frm_Comp

    ''' <summary>
    ''' The competition screen lives in slot Frm(1, 1). Its key data are the name, place, dates,
    ''' type, number of sessions and finals, and the multi-language print flag of Comp.
    ''' </summary>
    Private Const iComp As Integer = 1

    ''' <summary>
    ''' True for a one-day competition. Changed by btn_1Day and btn_23Day and saved to
    ''' Comp.OneDayComp.
    ''' </summary>
    Private lcOneDayComp As Boolean

    ' ====== FORM LOADING ==========

    Private Sub frm_Comp_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        If sp_FormIsLoading(iComp) = False Then
            MsgBox("Internal ERROR, sp_FormIsLoading = False while loading!")
        End If

        Me.Text = ""
        ApplyLanguage()
        ConfigureMainFormHeading(lbl_Heading)

        ApplyButtonStyle(btn_Save)
        ApplyButtonStyle(btn_Close)
        ApplyButtonStyle(btn_EraseAll)
        ApplyButtonStyle(btn_DeleteCompetition)
        ApplyButtonStyle(btn_1Day)
        ApplyButtonStyle(btn_23Day)

        DisplayCompData()

    End Sub

    Private Sub frm_Comp_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Me.WindowState = FormWindowState.Maximized

        sp_FormIsLoading(iComp) = False

        tbox_CompName.Focus()

    End Sub

    ''' <summary>
    ''' Activated fires each time the form comes to the front, so everything here must be safe to
    ''' repeat.
    ''' </summary>
    Private Sub frm_Comp_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

        sp_ActiveFormNum = iComp

        F0.UpdateMainMenuItems9()

        If tpAutoTest Then
            spDumpWhenBroughtToFront = False
        End If

        spSuppressRebuildOfPanels = False

    End Sub

    Private Sub frm_Comp_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        M4x.SetThisFormToNothing(iComp)
    End Sub

    ' ====== FORM LOADING   END ==========

    Private Sub ApplyLanguage()

        lbl_Heading.Text = CurrentLanguage.F1_lbl_Heading_Text
        lbl_CompName.Text = CurrentLanguage.F1_lbl_CompName_Text
        lbl_CompPlace.Text = CurrentLanguage.F1_lbl_CompPlace_Text
        lbl_CompDate.Text = CurrentLanguage.F1_lbl_CompDate_Text
        lbl_StartDate.Text = CurrentLanguage.F1_lbl_StartDate_Text
        lbl_EndDate.Text = CurrentLanguage.F1_lbl_EndDate_Text
        btn_DeleteCompetition.Text = CurrentLanguage.F1_btn_DeleteCompetition_Text
        btn_EraseAll.Text = CurrentLanguage.F1_btn_EraseAll_Text
        btn_1Day.Text = CurrentLanguage.F1_btn_1Day_Text
        btn_23Day.Text = CurrentLanguage.F1_btn_23Day_Text
        gbox_CompKeyInfo.Text = CurrentLanguage.F1_gbox_CompKeyInfo_Text
        chbox_UseMultiLanguagePrints.Text = CurrentLanguage.F1_chbox_UseMultiLanguagePrints_Text
        gbox_TypeOfCompetition.Text = CurrentLanguage.F1_gbox_TypeOfCompetition_Text
        rbtn_Team.Text = CurrentLanguage.F1_rbtn_Team_Text
        rbtn_Pair.Text = CurrentLanguage.F1_rbtn_Pair_Text
        rbtn_Individual.Text = CurrentLanguage.F1_rbtn_Individual_Text
        gbox_NumSessions.Text = CurrentLanguage.F1_gbox_NumSessions_Text
        rbtn_1sessions.Text = CurrentLanguage.F1_rbtn_1sessions_Text
        rbtn_2sessions.Text = CurrentLanguage.F1_rbtn_2sessions_Text
        rbtn_3sessions.Text = CurrentLanguage.F1_rbtn_3sessions_Text
        rbtn_4sessions.Text = CurrentLanguage.F1_rbtn_4sessions_Text
        gbox_NumFinals.Text = CurrentLanguage.F1_gbox_NumFinals_Text
        rbtn_0finals.Text = CurrentLanguage.F1_rbtn_0finals_Text
        rbtn_1finals.Text = CurrentLanguage.F1_rbtn_1finals_Text
        rbtn_2finals.Text = CurrentLanguage.F1_rbtn_2finals_Text
        btn_Save.Text = CurrentLanguage.CV_btn_Save_Text
        btn_Close.Text = CurrentLanguage.CV_btn_Close_Text

    End Sub

    ''' <summary>
    ''' Fills the controls from Comp. A date that cannot be read shows today.
    ''' </summary>
    Private Sub DisplayCompData()

        tbox_CompName.Text = Comp.Name
        tbox_CompPlace.Text = Comp.Location

        If IsDate(Comp.StartDate) Then
            dtp_StartDate.Value = CDate(Comp.StartDate)
        Else
            dtp_StartDate.Value = Today
        End If
        If IsDate(Comp.EndDate) Then
            dtp_EndDate.Value = CDate(Comp.EndDate)
        Else
            dtp_EndDate.Value = dtp_StartDate.Value
        End If
        SetOneDayComp(Comp.OneDayComp)

        Select Case Comp.Type
            Case "Team" : rbtn_Team.Checked = True
            Case "Pair" : rbtn_Pair.Checked = True
            Case "Ind" : rbtn_Individual.Checked = True
        End Select

        Select Case Comp.NumSessions
            Case 1 : rbtn_1sessions.Checked = True
            Case 2 : rbtn_2sessions.Checked = True
            Case 3 : rbtn_3sessions.Checked = True
            Case 4 : rbtn_4sessions.Checked = True
        End Select

        Select Case Comp.NumFinals
            Case 0 : rbtn_0finals.Checked = True
            Case 1 : rbtn_1finals.Checked = True
            Case 2 : rbtn_2finals.Checked = True
        End Select

        chbox_UseMultiLanguagePrints.Checked = Comp.UseMultiLguPrints

        ' Erasing the other screens' data only makes sense once the competition is saved.
        btn_EraseAll.Enabled = Not sp_CompNotYetSaved1stTime

    End Sub

    ''' <summary>
    ''' The end date is shown only for a competition of more than one day. The chosen button is
    ''' marked with a white background.
    ''' </summary>
    Private Sub SetOneDayComp(ByVal oneDay As Boolean)
        lcOneDayComp = oneDay
        lbl_EndDate.Visible = Not oneDay
        dtp_EndDate.Visible = Not oneDay
        If oneDay Then
            btn_1Day.BackColor = Color.White
            btn_23Day.BackColor = Color.LightGray
        Else
            btn_1Day.BackColor = Color.LightGray
            btn_23Day.BackColor = Color.White
            If dtp_EndDate.Value.Date <= dtp_StartDate.Value.Date Then dtp_EndDate.Value = dtp_StartDate.Value.AddDays(1)
        End If
    End Sub

    Private Sub btn_1Day_Click(sender As Object, e As EventArgs) Handles btn_1Day.Click
        SetOneDayComp(True)
    End Sub

    Private Sub btn_23Day_Click(sender As Object, e As EventArgs) Handles btn_23Day.Click
        SetOneDayComp(False)
    End Sub

    Private Function SelectedCompType() As String
        If rbtn_Pair.Checked Then Return "Pair"
        If rbtn_Individual.Checked Then Return "Ind"
        Return "Team"
    End Function

    Private Function SelectedNumSessions() As Integer
        If rbtn_1sessions.Checked Then Return 1
        If rbtn_2sessions.Checked Then Return 2
        If rbtn_4sessions.Checked Then Return 4
        Return 3
    End Function

    Private Function SelectedNumFinals() As Integer
        If rbtn_0finals.Checked Then Return 0
        If rbtn_2finals.Checked Then Return 2
        Return 1
    End Function

    Private Function MonthText(ByVal m As Integer, ByVal longName As Boolean) As String
        Select Case m
            Case 1 : If longName Then Return CurrentLanguage.CV_Month01_Long Else Return CurrentLanguage.CV_Month01_Short
            Case 2 : If longName Then Return CurrentLanguage.CV_Month02_Long Else Return CurrentLanguage.CV_Month02_Short
            Case 3 : If longName Then Return CurrentLanguage.CV_Month03_Long Else Return CurrentLanguage.CV_Month03_Short
            Case 4 : If longName Then Return CurrentLanguage.CV_Month04_Long Else Return CurrentLanguage.CV_Month04_Short
            Case 5 : If longName Then Return CurrentLanguage.CV_Month05_Long Else Return CurrentLanguage.CV_Month05_Short
            Case 6 : If longName Then Return CurrentLanguage.CV_Month06_Long Else Return CurrentLanguage.CV_Month06_Short
            Case 7 : If longName Then Return CurrentLanguage.CV_Month07_Long Else Return CurrentLanguage.CV_Month07_Short
            Case 8 : If longName Then Return CurrentLanguage.CV_Month08_Long Else Return CurrentLanguage.CV_Month08_Short
            Case 9 : If longName Then Return CurrentLanguage.CV_Month09_Long Else Return CurrentLanguage.CV_Month09_Short
            Case 10 : If longName Then Return CurrentLanguage.CV_Month10_Long Else Return CurrentLanguage.CV_Month10_Short
            Case 11 : If longName Then Return CurrentLanguage.CV_Month11_Long Else Return CurrentLanguage.CV_Month11_Short
            Case Else : If longName Then Return CurrentLanguage.CV_Month12_Long Else Return CurrentLanguage.CV_Month12_Short
        End Select
    End Function

    ''' <summary>
    ''' The date text shown in the headers (Comp.Duration), e.g. "14 June 2025", "14-15 June 2025"
    ''' or "30 Jun - 1 Jul 2025".
    ''' </summary>
    Private Function BuildDuration(ByVal oneDay As Boolean, ByVal d1 As Date, ByVal d2 As Date) As String
        If oneDay Then
            Return d1.Day & " " & MonthText(d1.Month, True) & " " & d1.Year
        ElseIf d1.Month = d2.Month And d1.Year = d2.Year Then
            Return d1.Day & "-" & d2.Day & " " & MonthText(d2.Month, True) & " " & d2.Year
        ElseIf d1.Year = d2.Year Then
            Return d1.Day & " " & MonthText(d1.Month, False) & " - " & d2.Day & " " & MonthText(d2.Month, False) & " " & d2.Year
        Else
            Return d1.Day & " " & MonthText(d1.Month, False) & " " & d1.Year & " - " & d2.Day & " " & MonthText(d2.Month, False) & " " & d2.Year
        End If
    End Function

    ''' <summary>
    ''' The parts of the comp file name are split at sp_FileNameSeparator, so that character and
    ''' any character not allowed in a file name are replaced by "-".
    ''' </summary>
    Private Function FileNamePart(ByVal part As String) As String
        For Each c As Char In IO.Path.GetInvalidFileNameChars()
            part = part.Replace(c, "-"c)
        Next
        Return part.Replace(sp_FileNameSeparator, "-"c)
    End Function

    ' ====== SAVE ==========

    ''' <summary>
    ''' Saves the key data to the comp file. The file is named
    ''' CompID_Name_Place_yyyyMMdd.dat; when name, place or start date change, the saved file and
    ''' its print folder are renamed. A change of type, sessions or finals invalidates the later
    ''' screens, so their data is released after confirmation.
    ''' </summary>
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click

        Dim newName As String = Trim(tbox_CompName.Text)
        Dim newPlace As String = Trim(tbox_CompPlace.Text)
        Dim startDate As Date = dtp_StartDate.Value.Date
        Dim endDate As Date = dtp_EndDate.Value.Date
        Dim newType As String = SelectedCompType()
        Dim newNumSes As Integer = SelectedNumSessions()
        Dim newNumFin As Integer = SelectedNumFinals()

        If newName = "" Or newPlace = "" Then
            gpMsgBox("Please enter the name and the place of the competition.", "Competition not saved", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If
        If lcOneDayComp Then
            endDate = startDate
        ElseIf endDate <= startDate Then
            gpMsgBox("The end date must be later than the start date.", "Competition not saved", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        '       Which later screens does a change of the key data invalidate
        Dim typeChanged As Boolean = Comp.FormIsSaved(iComp) AndAlso newType <> Comp.Type
        Dim formatChanged As Boolean = Comp.FormIsSaved(iComp) AndAlso (newNumSes <> Comp.NumSessions Or newNumFin <> Comp.NumFinals)
        Dim rel(sp_TotNumFormsInSlot) As Boolean
        If typeChanged Or formatChanged Then
            rel(2) = True : rel(4) = True : rel(5) = True : rel(6) = True
            rel(12) = True : rel(13) = True : rel(14) = True
            If typeChanged Then
                rel(3) = True : rel(11) = True
            End If
        End If

        Dim anySaved As Boolean = False
        For i As Integer = 2 To 6
            If rel(i) And Comp.FormIsSaved(i) Then anySaved = True
        Next
        If anySaved Then
            Dim reasonText As String
            If typeChanged Then
                reasonText = "The type of competition is changed."
            Else
                reasonText = "The number of sessions or finals is changed."
            End If
            Dim deleteReason(6) As String
            For i As Integer = 2 To 6
                deleteReason(i) = reasonText
            Next
            Dim saveConfirm As New frm_SaveConfirm1a(Me.Name, rel(2) And Comp.FormIsSaved(2), rel(3) And Comp.FormIsSaved(3),
                                                     rel(4) And Comp.FormIsSaved(4), rel(5) And Comp.FormIsSaved(5),
                                                     rel(6) And Comp.FormIsSaved(6), deleteReason)
            Dim result As DialogResult = saveConfirm.ShowDialog()
            saveConfirm.Dispose()
            If result <> DialogResult.OK Then Exit Sub
        End If

        If typeChanged Or formatChanged Then
            ReleaseOpenForms2(Me.Name, 1, rel(2), rel(3), rel(4), rel(5), rel(6), rel(11), rel(12) Or rel(13), rel(14))
        End If

        Comp.ID = sp_CompID
        Comp.Name = newName
        Comp.Location = newPlace
        Comp.OneDayComp = lcOneDayComp
        Comp.StartDate = startDate.ToString("yyyy-MM-dd")
        Comp.EndDate = endDate.ToString("yyyy-MM-dd")
        Comp.Duration = BuildDuration(lcOneDayComp, startDate, endDate)
        Comp.Type = newType
        Comp.NumSessions = newNumSes
        Comp.NumFinals = newNumFin
        Comp.UseMultiLguPrints = chbox_UseMultiLanguagePrints.Checked

        '       Name the comp file, renaming the saved file and its print folder if needed
        Dim firstSave As Boolean = sp_CompNotYetSaved1stTime
        Dim renamed As Boolean = False
        Dim newFileName As String = sp_CompID & sp_FileNameSeparator & FileNamePart(newName) & sp_FileNameSeparator &
                                    FileNamePart(newPlace) & sp_FileNameSeparator & startDate.ToString("yyyyMMdd") & ".dat"
        If firstSave Then
            sp_CompFileName = newFileName
        ElseIf newFileName <> sp_CompFileName Then
            Try
                RenameOneFile(spCompFolder & sp_CompFileName, spCompFolder & newFileName)
                Dim oldPrintFolder As String = GlobVar.PrintFolder & FindFileName(sp_CompFileName, True)
                Dim newPrintFolder As String = GlobVar.PrintFolder & FindFileName(newFileName, True)
                If IO.Directory.Exists(oldPrintFolder) And Not IO.Directory.Exists(newPrintFolder) Then
                    IO.Directory.Move(oldPrintFolder, newPrintFolder)
                End If
                sp_CompFileName = newFileName
                renamed = True
            Catch ex As Exception
                gpMsgBox("The competition file could not be renamed. The data is saved under the old file name." & vbCrLf & vbCrLf & ex.Message, "Rename failed", gpMsgBoxButtons.OK, gpMsgBoxIcon.Warning, 1)
            End Try
        End If

        Comp.FormIsSaved(iComp) = True
        Comp.FormHasMandentoryData(1, iComp) = True
        WriteCompFile(sp_CompFileName)

        sp_CompNotYetSaved1stTime = False
        sp_CompDisplayName = Comp.Name & ", " & Comp.Location & ", " & Comp.Duration
        spFullPrintFolderName = GlobVar.PrintFolder & FindFileName(sp_CompFileName, True) & "\"

        If firstSave Then
            sp_NumSavedComps = GetTotNumSavedComps()
            F0.Create_LUC_MenuItems2("InsertNewEntryAtTop")
        ElseIf renamed Then
            F0.Create_LUC_MenuItems2("RenameTopEntry")
        End If

        ' frm_Finals sits in slot 5 but UpdateFormHeaders casts that slot to frm_Draw, so the call
        ' is guarded.
        Try
            UpdateFormHeaders(1, Comp.Name, Comp.Location, Comp.Duration)
        Catch ex As Exception
        End Try

        btn_EraseAll.Enabled = True
        F0.UpdateMainMenuItems9()

        ' Same reduced print font size as set when an existing competition is opened.
        Dim fontText As String = ""
        spPaperFontSizeCompNameReduced = FontSizeToUse(Comp.Name, spPaperFontName, spPaperFontSizeCompName, True, True, fontText)
        If spPaperFontSizeCompNameReduced < 20 Then
            spPaperFontSizeCompNameReduced = 20
        End If

    End Sub

    ' ====== CLOSE, ERASE, DELETE ==========

    ''' <summary>
    ''' The competition screen is open for as long as the competition is, so closing it closes the
    ''' competition (File -> Close Competition). Unsaved changes are not kept.
    ''' </summary>
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        CloseCompetition()
    End Sub

    Private Sub CloseCompetition()
        ' The menu item is enabled by the File menu's DropDownOpening, which may not have run since
        ' this competition was opened.
        F0.tsmi_FileCloseComp.Enabled = True
        F0.tsmi_FileCloseComp.PerformClick()
    End Sub

    ''' <summary>
    ''' Erases the data of every later screen (races, participants, draw, finals, score sheets,
    ''' signs, arena party, assistant referees, start times) and keeps the key data.
    ''' </summary>
    Private Sub btn_EraseAll_Click(sender As Object, e As EventArgs) Handles btn_EraseAll.Click

        If gpMsgBox("All data entered for this competition on the other screens (races, participants, draw, finals, score sheets, signs, arena party, assistant referees and start times) will be erased." & vbCrLf & vbCrLf &
                    "The key information on this screen is kept." & vbCrLf & vbCrLf & "Do you want to erase all this data?",
                    "Erase All", gpMsgBoxButtons.YesNo, gpMsgBoxIcon.Warning, 2) <> DialogResult.Yes Then Exit Sub

        ReleaseOpenForms2(Me.Name, 1, True, True, True, True, True, True, True, True)
        WriteCompFile(sp_CompFileName)
        F0.UpdateMainMenuItems9()

    End Sub

    ''' <summary>
    ''' Closes the competition and deletes its comp file. Its print folder is kept.
    ''' </summary>
    Private Sub btn_DeleteCompetition_Click(sender As Object, e As EventArgs) Handles btn_DeleteCompetition.Click

        If gpMsgBox("The competition '" & tbox_CompName.Text & "' and all its data will be deleted." & vbCrLf & vbCrLf & "Do you want to delete this competition?",
                    "Delete Competition", gpMsgBoxButtons.YesNo, gpMsgBoxIcon.Warning, 2) <> DialogResult.Yes Then Exit Sub

        ' Taken before closing, because closing the competition resets the file name.
        Dim fileToDelete As String = ""
        If sp_CompNotYetSaved1stTime = False Then fileToDelete = spCompFolder & sp_CompFileName

        ' This form is closed and disposed here, so nothing below may use it.
        CloseCompetition()

        If fileToDelete <> "" Then
            Try
                DeleteOneFile(fileToDelete)
            Catch ex As Exception
                gpMsgBox("The competition file could not be deleted." & vbCrLf & vbCrLf & ex.Message, "Delete Competition", gpMsgBoxButtons.OK, gpMsgBoxIcon.Warning, 1)
            End Try
        End If
        sp_NumSavedComps = GetTotNumSavedComps()

    End Sub

End Class
