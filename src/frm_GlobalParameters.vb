' Lets the user view, edit, reset and save the program-wide settings held in GlobVar, shown as
' group boxes on two tab pages. On load the form first sets the captions through ApplyLanguage. It
' then styles the group boxes, moves each one onto a tab page and stacks it under the previous
' one, and calls ReSizeEverything before copying the GlobVar values into the controls. Apart from
' the language choice, values reach GlobVar only when Save is clicked, which reads every control
' back and calls GlobVar.SaveAllGlobalValues. Reset only refills the controls from the FD fields.
Imports System.IO

Partial Public Class frm_GlobalParameters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gap in pixels between the form's client area and tctrl_Parms on the left, right and bottom,
    ''' used both when placing the tab control in Load and when sizing it in ReSizeEverything.
    ''' </summary>
    Private TabControlMargin As Integer = 10
    ''' <summary>
    ''' Space above tctrl_Parms for the heading and the buttons; with buttons 30 high, Save sits at
    ''' y 15 and Close runs from 55 to 85, both above this 100 line.
    ''' </summary>
    Private TabControlMarginTop As Integer = 100

    'First we set the properties we wnat to start with. The rest we do after this
    Private Sub frm_GlobalParameters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ApplyLanguage()
        ' The z-order is changed so that the tab control is drawn over the heading label wherever
        ' the two overlap.
        lbl_Heading.SendToBack()
        tctrl_Parms.BringToFront()
        '
        tpg_1.Text = "System parameters"
        tpg_1.BackColor = Color.LightBlue
        ' AutoScroll lets the user scroll to groups stacked below the visible height, because the
        ' stacking code below never limits how far down a page the groups go.
        tpg_1.AutoScroll = True
        tpg_2.Text = "Competition parameters"
        tpg_2.BackColor = Color.LightBlue
        tpg_2.AutoScroll = True
        '
        tctrl_Parms.Location = New System.Drawing.Point(TabControlMargin, TabControlMarginTop)
        ' This font applies to the tab control and its tab headers; the group boxes get their own
        ' fonts in the loop below.
        tctrl_Parms.Font = New System.Drawing.Font("Arial", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        '
        btn_ResetAll.Height = btn_SaveAll.Height + 10 + btn_Close.Height
        '
        Dim left As Integer = 20
        ' top1 is the y position of the first group on each page; topTab1 and topTab2 are separate
        ' running positions, so each page stacks from 20 on its own, and top holds the position of
        ' the group currently being placed.
        Dim top1 As Integer = 20
        Dim top As Integer = top1
        Dim topTab1 As Integer = top1
        Dim topTab2 As Integer = top1
        Dim thisHeight As Integer
        ' Vertical gap left between one group and the next on the same page.
        Const marginTop As Integer = 20
        '
        ' Set common properties for all GroupBoxes
        For Each ctl As Control In Me.Controls
            ' Me.Controls holds only the form's direct children, so this styling has to run before
            ' the groups are moved into tpg_1 and tpg_2; once moved they would no longer be found
            ' by this loop.
            If TypeOf ctl Is GroupBox Then
                ctl.BackColor = Color.FromArgb(230, 230, 230)
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
                For Each ctlGbox As Control In ctl.Controls
                    ' Child controls take their parent's font unless given one, so each control
                    ' inside a group gets its own regular 8.25 font instead of the bold italic 11
                    ' used for the group caption.
                    ctlGbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Regular), System.Drawing.FontStyle))
                Next
            End If
        Next
        '
        ' First we place the small gropus in the left colunm
        Dim thisGbox As GroupBox
        With gbox_FolderforPrintouts
            ' Every group below goes through the same steps: set the tab page as parent, set its
            ' height from GboxHeight, then take the running top of that page and advance it by the
            ' height plus marginTop. For example, a first group 80 high lands at y 20 and moves
            ' topTab1 to 120, where the next group starts.
            thisGbox = gbox_FolderforPrintouts
            thisGbox.Parent = tpg_1
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            ' Parent was set just above, so exactly one branch runs; the test lets the same block
            ' serve either page when only the Parent line is changed.
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            ' The x position is always left (20); only the y position differs from group to group.
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_FolderforBackupRestore
            thisGbox = gbox_FolderforBackupRestore
            thisGbox.Parent = tpg_1
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_GPInfoCenter
            thisGbox = gbox_GPInfoCenter
            thisGbox.Parent = tpg_1
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_PaperSize
            thisGbox = gbox_PaperSize
            thisGbox.Parent = tpg_1
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '

        With gbox_FtpOptions
            thisGbox = gbox_FtpOptions
            thisGbox.Parent = tpg_1
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        ' Next we place the small groups in the right column
        With gbox_LengthOfComp
            thisGbox = gbox_LengthOfComp
            ' This is the first group on tpg_2, and topTab2 is still 20, so it starts at the top
            ' of the second page however far the first page has grown.
            thisGbox.Parent = tpg_2
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            ' These groups also use x = left (20); they are kept apart from the earlier ones by
            ' being placed on tpg_2.
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_TypeOfComp
            thisGbox = gbox_TypeOfComp
            thisGbox.Parent = tpg_2
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_NoOfSessions
            thisGbox = gbox_NoOfSessions
            thisGbox.Parent = tpg_2
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_NoOfFinales
            thisGbox = gbox_NoOfFinales
            thisGbox.Parent = tpg_2
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_NoOfLanes
            thisGbox = gbox_NoOfLanes
            thisGbox.Parent = tpg_2
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_NoOfRaces
            thisGbox = gbox_NoOfRaces
            thisGbox.Parent = tpg_2
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        With gbox_TypeOfRaces
            thisGbox = gbox_TypeOfRaces
            thisGbox.Parent = tpg_2
            thisGbox.Height = GboxHeight(thisGbox)
            thisHeight = thisGbox.Height
            thisGbox.Visible = True
            If thisGbox.Parent Is tpg_1 Then
                top = topTab1
                topTab1 += thisHeight + marginTop
            ElseIf thisGbox.Parent Is tpg_2 Then
                top = topTab2
                topTab2 += thisHeight + marginTop
            End If
            ' This is the last group placed; ReSizeEverything runs only after it because it widens
            ' only the GroupBoxes it finds inside tpg_1 and tpg_2.
            thisGbox.Location = New System.Drawing.Point(left, top)
        End With
        '
        ReSizeEverything()
        ' Next we place the Global variable in its place
        tbox_PrintFolder.Text = GlobVar.PrintFolder
        '
        cbox_GPInfoCenter_Country.Text = GlobVar.Country
        ' Each stored code checks the matching radio button, and checking one button unchecks the
        ' others in the same group box. A value that matches none of the codes, such as a
        ' PaperType other than "A4" or "Letter", leaves that group as the designer set it.
        If GlobVar.PaperType = "A4" _
            Then rbtn_PaperSizeA4.Checked = True
        If GlobVar.PaperType = "Letter" _
            Then rbtn_PaperSizeLetter.Checked = True
        tbox_BackupFolder.Text = GlobVar.BackupFolder
        '
        If GlobVar.CompLength = "One" _
            Then rbtn_CompLength_OneDay.Checked = True
        If GlobVar.CompLength = "Two/Three" _
            Then rbtn_CompLength_TwoThreeDay.Checked = True
        If GlobVar.CompType = "Team" _
            Then rbtn_CompType_Team.Checked = True
        If GlobVar.CompType = "Pair" _
            Then rbtn_CompType_Pair.Checked = True
        If GlobVar.CompType = "Ind" _
            Then rbtn_CompType_Individuals.Checked = True
        ' Only session counts 1 to 4 have a button; any other NumSes value checks none of them.
        If GlobVar.NumSes = 1 _
            Then rbtn_NoofSes_1.Checked = True
        If GlobVar.NumSes = 2 _
            Then rbtn_NoofSes_2.Checked = True
        If GlobVar.NumSes = 3 _
            Then rbtn_NoofSes_3.Checked = True
        If GlobVar.NumSes = 4 _
            Then rbtn_NoofSes_4.Checked = True
        ' Only 0, 1 or 2 finales have a button; other values leave the group as it is.
        If GlobVar.NumFinales = 0 _
            Then rbtn_NumFinales_0.Checked = True
        If GlobVar.NumFinales = 1 _
            Then rbtn_NumFinales_1.Checked = True
        If GlobVar.NumFinales = 2 _
            Then rbtn_NumFinales_2.Checked = True
        '
        cbox_Pref_NoofLanes.Text = CStr(GlobVar.NumPreferedLanes)
        ' CStr turns the stored integers into text, for example 8 becomes "8"; Save turns the text
        ' back into numbers with CInt.
        cbox_Max_NoofLanes.Text = CStr(GlobVar.MaxNumLines)
        cbox_NumRacesSes.Text = CStr(GlobVar.NumRacesSes)
        cbox_NumRacesFin.Text = CStr(GlobVar.NumRacesFin)
        '
        If GlobVar.RaceType = "Dom" _
            Then rbtn_RaceType_Dom.Checked = True
        If GlobVar.RaceType = "Int" _
            Then rbtn_RaceType_Int.Checked = True
        If GlobVar.RaceType = "Cust" _
            Then rbtn_RaceType_Cust.Checked = True
        If GlobVar.RaceType = "Pony" _
            Then rbtn_RaceType_Pony.Checked = True
        '
        tbox_FtpPublicPath.Text = GlobVar.FtpPublicPath
        tbox_FtpSite.Text = GlobVar.FtpSite
        ' The password is shown as plain text from FtpPwdVisible; Save rebuilds the encrypted copy
        ' from whatever this box holds.
        tbox_FtpSitePwd.Text = GlobVar.FtpPwdVisible
        chbox_FtpOptions_EnableSsl.Checked = GlobVar.FtpEnableSsl
        chbox_FtpOptions_UsePassive.Checked = GlobVar.FtpUsePassive
        chbox_FtpOptions_UseBinary.Checked = GlobVar.FtpUseBinary
        chbox_FtpOptions_KeepAlive.Checked = GlobVar.FtpKeepAlive
        ' The stored timeout is in milliseconds and is shown in seconds: 30000 gives "30", and
        ' 2500 gives "2.5" because / divides as a Double.
        cbox_FtpOptions_TimeOut.Text = CStr(GlobVar.FtpTimeout / 1000)

        '
        If GlobVar.LanguageChoise = 1 Then
            rbtn_UseDefaultLanguage.Checked = True
            cbox_UseThisLanguage.Enabled = False
        End If
        '
        If GlobVar.LanguageChoise = 2 Then
            cbox_UseThisLanguage.Enabled = True
            Dim fileName As String()
            Dim iFile As Integer
            Dim iNumFiles As Integer
            ' First we find out how many language files we have
            fileName = Directory.GetFiles(spLanguageFolder)
            iNumFiles = fileName.Length
            If iNumFiles = 0 Then
                ' With no files to offer, the choice falls back to 1 in GlobVar at once rather
                ' than at save time, and the file option is disabled so that it cannot be picked.
                GlobVar.LanguageChoise = 1
                rbtn_UseDefaultLanguage.Checked = True
                rbtn_UseThisLanguage.Enabled = False
                cbox_UseThisLanguage.Enabled = False
                cbox_UseThisLanguage.Text = ""
            ElseIf iNumFiles > 0 Then

                ' Checking this button raises its CheckedChanged handler if it was not already
                ' checked, and that handler fills the list and blanks Text. The Clear and the Text
                ' assignment come after it so the list holds one entry per file and shows the
                ' stored file name.
                rbtn_UseThisLanguage.Checked = True
                cbox_UseThisLanguage.Items.Clear()
                For iFile = 0 To fileName.Length - 1
                    ' Each entry is the FindFileName result for one full path returned by
                    ' GetFiles.
                    cbox_UseThisLanguage.Items.Add(FindFileName(fileName(iFile), False).ToString())
                Next
                cbox_UseThisLanguage.Text = GlobVar.DefaultLanguageFile
            End If

        End If
        lbl_Heading.Focus()
    End Sub
    ''' <summary>
    ''' Only sets captions from the txt string fields; no setting is read or written here, so the
    ''' values shown in the controls are not affected.
    ''' </summary>
    Private Sub ApplyLanguage()
        Me.Text = txtF44T101
        lbl_Heading.Text = txtF44T102
        '
        btn_ResetAll.Text = txtF44T111
        btn_SaveAll.Text = txtF44T112
        btn_Close.Text = txtComT002
        '
        gbox_NoOfLanes.Text = txtF44T116
        Label6.Text = txtF44T117
        Label7.Text = txtF44T118
        '
        gbox_FolderforPrintouts.Text = txtF44T120
        btn_PrintFolder.Text = txtF44T121
        '
        gbox_FolderforBackupRestore.Text = txtF44T201
        btn_BackupFolder.Text = txtF44T202
        '
        gbox_NoOfRaces.Text = txtF44T126
        Label4.Text = txtF44T127
        Label5.Text = txtF44T128
        '
        gbox_GPInfoCenter.Text = txtF44T131
        Label9.Text = txtF44T132
        '
        gbox_NoOfSessions.Text = txtF44T141
        rbtn_NoofSes_1.Text = txtF44T142
        rbtn_NoofSes_2.Text = txtF44T143
        rbtn_NoofSes_3.Text = txtF44T144
        rbtn_NoofSes_4.Text = txtF44T145
        '
        gbox_TypeOfRaces.Text = txtF44T151
        rbtn_RaceType_Int.Text = txtF44T152
        rbtn_RaceType_Dom.Text = txtF44T153
        rbtn_RaceType_Pony.Text = txtF44T154
        rbtn_RaceType_Cust.Text = txtF44T155
        '
        gbox_NoOfFinales.Text = txtF44T161
        rbtn_NumFinales_0.Text = txtF44T162
        rbtn_NumFinales_1.Text = txtF44T163
        rbtn_NumFinales_2.Text = txtF44T164
        '
        gbox_PaperSize.Text = txtF44T166
        rbtn_PaperSizeA4.Text = txtF44T167
        rbtn_PaperSizeLetter.Text = txtF44T168
        '
        gbox_TypeOfComp.Text = txtF44T171
        rbtn_CompType_Individuals.Text = txtF44T172
        rbtn_CompType_Pair.Text = txtF44T173
        rbtn_CompType_Team.Text = txtF44T174
        '
        gbox_LengthOfComp.Text = txtF44T176
        rbtn_CompLength_OneDay.Text = txtF44T177
        rbtn_CompLength_TwoThreeDay.Text = txtF44T178
        '
        gbox_FtpOptions.Text = txtF44T181
        Label1.Text = txtF44T182
        Label2.Text = txtF44T183
        Label3.Text = txtF44T184
        chbox_FtpOptions_EnableSsl.Text = txtF44T185
        chbox_FtpOptions_UsePassive.Text = txtF44T186
        chbox_FtpOptions_UseBinary.Text = txtF44T187
        chbox_FtpOptions_KeepAlive.Text = txtF44T188
        Label8.Text = txtF44T189
        '

    End Sub
    ''' <summary>
    ''' Copies every control back into GlobVar, turning checked radio buttons into their codes and
    ''' combo box text into numbers, and then saves all the global values.
    ''' </summary>
    Private Sub btn_SaveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SaveAll.Click
        GlobVar.PrintFolder = tbox_PrintFolder.Text
        GlobVar.Country = cbox_GPInfoCenter_Country.Text
        GlobVar.BackupFolder = tbox_BackupFolder.Text
        '
        If rbtn_CompLength_OneDay.Checked _
            Then GlobVar.CompLength = "One"
        If rbtn_CompLength_TwoThreeDay.Checked _
            Then GlobVar.CompLength = "Two/Three"
        If rbtn_CompType_Team.Checked _
            Then GlobVar.CompType = "Team"
        If rbtn_CompType_Pair.Checked _
            Then GlobVar.CompType = "Pair"
        If rbtn_CompType_Individuals.Checked _
            Then GlobVar.CompType = "Ind"
        If rbtn_NoofSes_1.Checked _
            Then GlobVar.NumSes = 1
        If rbtn_NoofSes_2.Checked _
            Then GlobVar.NumSes = 2
        If rbtn_NoofSes_3.Checked _
            Then GlobVar.NumSes = 3
        If rbtn_NoofSes_4.Checked _
            Then GlobVar.NumSes = 4
        If rbtn_NumFinales_0.Checked _
            Then GlobVar.NumFinales = 0
        If rbtn_NumFinales_1.Checked _
            Then GlobVar.NumFinales = 1
        If rbtn_NumFinales_2.Checked _
            Then GlobVar.NumFinales = 2
        '
        GlobVar.NumPreferedLanes = CInt(cbox_Pref_NoofLanes.Text)
        GlobVar.MaxNumLines = CInt(cbox_Max_NoofLanes.Text)
        GlobVar.NumRacesSes = CInt(cbox_NumRacesSes.Text)
        GlobVar.NumRacesFin = CInt(cbox_NumRacesFin.Text)
        '
        If rbtn_RaceType_Dom.Checked _
            Then GlobVar.RaceType = "Dom"
        If rbtn_RaceType_Int.Checked _
            Then GlobVar.RaceType = "Int"
        If rbtn_RaceType_Cust.Checked _
            Then GlobVar.RaceType = "Cust"
        If rbtn_RaceType_Pony.Checked _
            Then GlobVar.RaceType = "Pony"
        '
        If rbtn_UseDefaultLanguage.Checked _
            Then GlobVar.LanguageChoise = 1
        ' The file name is taken from the combo box text exactly as shown, and only when the file
        ' option is checked.
        If rbtn_UseThisLanguage.Checked Then
            GlobVar.LanguageChoise = 2
            GlobVar.DefaultLanguageFile = cbox_UseThisLanguage.Text
        End If
        '
        If rbtn_PaperSizeA4.Checked _
            Then GlobVar.PaperType = "A4"
        If rbtn_PaperSizeLetter.Checked _
            Then GlobVar.PaperType = "Letter"
        GlobVar.FtpPublicPath = tbox_FtpPublicPath.Text
        GlobVar.FtpSite = tbox_FtpSite.Text
        GlobVar.FtpPwdVisible = tbox_FtpSitePwd.Text
        GlobVar.FtpEnableSsl = chbox_FtpOptions_EnableSsl.Checked
        GlobVar.FtpUsePassive = chbox_FtpOptions_UsePassive.Checked
        GlobVar.FtpUseBinary = chbox_FtpOptions_UseBinary.Checked
        GlobVar.FtpKeepAlive = chbox_FtpOptions_KeepAlive.Checked
        ' Seconds are turned back into milliseconds: "45" gives 45000, and "2.5" gives 2000, since
        ' CInt rounds halves to the even number.
        GlobVar.FtpTimeout = CInt(cbox_FtpOptions_TimeOut.Text) * 1000
        ' The encrypted copy is rebuilt from the password just read and before
        ' SaveAllGlobalValues, so both forms come from the same text.
        spFtpPwdEncrypted = EncryptFtpPassword(GlobVar.FtpPwdVisible)
        '
        GlobVar.SaveAllGlobalValues()
    End Sub
    ''' <summary>
    ''' Refills the controls from the FD fields using the same code mapping as Load; nothing is
    ''' saved, so the user still has to click Save to keep these values.
    ''' </summary>
    Private Sub btn_ResetAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ResetAll.Click
        tbox_PrintFolder.Text = GlobVar.PrintFolderFD
        cbox_GPInfoCenter_Country.Text = GlobVar.CountryFD
        tbox_BackupFolder.Text = GlobVar.BackupFolderFD
        '
        If GlobVar.CompLengthFD = "One" _
            Then rbtn_CompLength_OneDay.Checked = True
        If GlobVar.CompLengthFD = "Two/Three" _
            Then rbtn_CompLength_TwoThreeDay.Checked = True
        '
        If GlobVar.CompTypeFD = "Ind" _
            Then rbtn_CompType_Individuals.Checked = True
        If GlobVar.CompTypeFD = "Pair" _
            Then rbtn_CompType_Pair.Checked = True
        If GlobVar.CompTypeFD = "Team" _
            Then rbtn_CompType_Team.Checked = True
        '
        If GlobVar.NumSesFD = 1 _
            Then rbtn_NoofSes_1.Checked = True
        If GlobVar.NumSesFD = 2 _
            Then rbtn_NoofSes_2.Checked = True
        If GlobVar.NumSesFD = 3 _
            Then rbtn_NoofSes_3.Checked = True
        If GlobVar.NumSesFD = 4 _
            Then rbtn_NoofSes_4.Checked = True
        '
        If GlobVar.NumFinalesFD = 0 _
            Then rbtn_NumFinales_0.Checked = True
        If GlobVar.NumFinalesFD = 1 _
            Then rbtn_NumFinales_1.Checked = True
        If GlobVar.NumFinalesFD = 2 _
            Then rbtn_NumFinales_2.Checked = True
        '
        cbox_Pref_NoofLanes.Text = CStr(GlobVar.NumPreferedLanesFD)
        cbox_Max_NoofLanes.Text = CStr(GlobVar.MaxNumLinesFD)
        cbox_NumRacesSes.Text = CStr(GlobVar.NumRacesSesFD)
        cbox_NumRacesFin.Text = CStr(GlobVar.NumRacesFinFD)
        '
        If GlobVar.RaceTypeFD = "Dom" _
            Then rbtn_RaceType_Dom.Checked = True
        If GlobVar.RaceTypeFD = "Int" _
            Then rbtn_RaceType_Int.Checked = True
        If GlobVar.RaceTypeFD = "Cust" _
            Then rbtn_RaceType_Cust.Checked = True
        If GlobVar.RaceTypeFD = "Pony" _
            Then rbtn_RaceType_Pony.Checked = True
        '
        GlobVar.LanguageChoise = GlobVar.LanguageChoiseFD
        ' This raises the default-language handler if the button was not already checked, which
        ' empties and disables the language list.
        rbtn_UseDefaultLanguage.Checked = True
        '
        If GlobVar.PaperTypeFD = "A4" _
            Then rbtn_PaperSizeA4.Checked = True
        If GlobVar.PaperTypeFD = "Letter" _
            Then rbtn_PaperSizeLetter.Checked = True
        '
        tbox_FtpPublicPath.Text = GlobVar.FtpPublicPathFD
        tbox_FtpSite.Text = GlobVar.FtpSiteFD
        tbox_FtpSitePwd.Text = GlobVar.FtpPwdVisibleFD
        chbox_FtpOptions_EnableSsl.Checked = GlobVar.FtpEnableSslFD
        chbox_FtpOptions_UsePassive.Checked = GlobVar.FtpUsePassiveFD
        chbox_FtpOptions_UseBinary.Checked = GlobVar.FtpUseBinaryFD
        chbox_FtpOptions_KeepAlive.Checked = GlobVar.FtpKeepAliveFD
        ' The FD timeout is shown in seconds, using the same division by 1000 as Load.
        cbox_FtpOptions_TimeOut.Text = CStr(GlobVar.FtpTimeoutFD / 1000)
    End Sub

    ''' <summary>
    ''' Writes nothing to GlobVar, so edits made since the last Save are dropped when the form
    ''' closes.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
        FC2 = Nothing
    End Sub
    Private Sub btn_PrintFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrintFolder.Click
        ' Rooting the dialog at the desktop limits the folder tree it shows, and clearing
        ' SelectedPath means no earlier choice is preselected.
        fbd_Print.RootFolder = Environment.SpecialFolder.Desktop
        fbd_Print.SelectedPath = ""
        If (fbd_Print.ShowDialog = Windows.Forms.DialogResult.Cancel) _
            Then Exit Sub
        ' A trailing backslash is added, so that picking C:\Out stores C:\Out\; on Cancel the text
        ' box keeps its old value.
        tbox_PrintFolder.Text = fbd_Print.SelectedPath + "\"
    End Sub
    Private Sub btn_BackupFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_BackupFolder.Click
        fbd_Backup.RootFolder = Environment.SpecialFolder.Desktop
        fbd_Backup.SelectedPath = ""
        If (fbd_Backup.ShowDialog = Windows.Forms.DialogResult.Cancel) _
            Then Exit Sub
        ' The same steps as the print folder apply: Cancel keeps the old text, and a chosen folder
        ' gets a trailing backslash.
        tbox_BackupFolder.Text = fbd_Backup.SelectedPath + "\"
    End Sub
    ''' <summary>
    ''' CheckedChanged fires whenever Checked changes, in either direction; this handler empties and
    ''' disables the language list each time it runs.
    ''' </summary>
    Private Sub rbtn_UseDefaultLanguage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_UseDefaultLanguage.CheckedChanged
        cbox_UseThisLanguage.Items.Clear()
        cbox_UseThisLanguage.Text = ""
        cbox_UseThisLanguage.Enabled = False
    End Sub
    ''' <summary>
    ''' Enables the list, blanks its text and appends one entry per file found in spLanguageFolder;
    ''' the list itself is not cleared here.
    ''' </summary>
    Private Sub rbtn_UseThisLanguage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_UseThisLanguage.CheckedChanged
        Dim fileName As String()
        Dim iFile As Integer
        cbox_UseThisLanguage.Enabled = True
        cbox_UseThisLanguage.Text = ""
        fileName = Directory.GetFiles(spLanguageFolder)
        For iFile = 0 To fileName.Length - 1
            cbox_UseThisLanguage.Items.Add(FindFileName(fileName(iFile), False).ToString())
        Next
    End Sub
    ''' <summary>
    ''' The message appears only when sp_TestDataInput is True, and lets testers see that a
    ''' selection was registered.
    ''' </summary>
    Private Sub RegistrateUserInput()
        If sp_TestDataInput Then MsgBox("Data Change has been registrated")
        lbl_Heading.Focus()
    End Sub

    ''' <summary>
    ''' All four lane and race combo boxes send their selection changes to RegistrateUserInput; none
    ''' of them updates GlobVar, which happens only on Save.
    ''' </summary>
    Private Sub cbox_Pref_NoofLanes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_Pref_NoofLanes.SelectedIndexChanged
        RegistrateUserInput()
    End Sub
    Private Sub cbox_Max_NoofLanes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_Max_NoofLanes.SelectedIndexChanged
        RegistrateUserInput()
    End Sub
    Private Sub cbox_NumRacesSes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_NumRacesSes.SelectedIndexChanged
        RegistrateUserInput()
    End Sub
    Private Sub cbox_NumRacesFin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_NumRacesFin.SelectedIndexChanged
        RegistrateUserInput()
    End Sub

    ''' <summary>
    ''' Lays the form out again after a resize by calling the same routine Load uses.
    ''' </summary>
    Private Sub frm_GlobalParameters_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReSizeEverything()
    End Sub
    ''' <summary>
    ''' Keeps the buttons pinned to the right edge and fits the tab control and the group widths to
    ''' the current client area.
    ''' </summary>
    Private Sub ReSizeEverything()
        ' First the size of the Frame and the size of the priting
        Dim w As Integer
        '
        btn_SaveAll.Location = New System.Drawing.Point(Me.ClientRectangle.Width - btn_SaveAll.Width - 20, 15)
        btn_Close.Location = New Point(Me.ClientRectangle.Width - btn_Close.Width - 20, 15 + btn_SaveAll.Height + 10)
        ' Reset goes to the left of Save with a 20-pixel gap. Load set its height to Save plus 10
        ' plus Close, for example 30 + 10 + 30 = 70, so it spans the height of both buttons.
        btn_ResetAll.Location = New System.Drawing.Point(Me.ClientRectangle.Width - btn_ResetAll.Width - 20 - btn_SaveAll.Width - 20, 15)
        ' With a client area of 800 by 600, the tab control becomes 780 wide and 490 high (600 -
        ' 100 - 10).
        tctrl_Parms.Width = Me.ClientRectangle.Width - TabControlMargin - TabControlMargin
        tctrl_Parms.Height = Me.ClientRectangle.Height - TabControlMarginTop - TabControlMargin
        ' Half the width is used for each of the two tab headers; CInt rounds halves to even, so a
        ' width of 781 gives 390.5 and then 390, and 2 pixels are taken off so that both headers
        ' fit in one row.
        w = CInt(tctrl_Parms.Width / 2)
        tctrl_Parms.ItemSize = New Size(w - 2, 25)
        For Each parm As Control In tpg_1.Controls
            If TypeOf parm Is GroupBox Then
                ' Each group is made 40 pixels narrower than the tab control's client area, which
                ' leaves room for the 20-pixel left offset used when the groups were placed.
                parm.Width = tctrl_Parms.ClientRectangle.Width - 40
            End If
        Next
        For Each parm As Control In tpg_2.Controls
            If TypeOf parm Is GroupBox Then
                parm.Width = tctrl_Parms.ClientRectangle.Width - 40
            End If
        Next
    End Sub
End Class
