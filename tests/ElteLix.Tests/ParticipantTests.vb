Imports System.Windows.Forms

''' <summary>
''' Participants (Teams/Pairs/Riders): adding and managing them, reading registration forms from a folder,
''' the bulk read of one sheet through the column mapping, and the participant-list PDFs.
''' </summary>
Public Class ParticipantTests

    ''' <summary>
    ''' Field names of the individual registration form, separated by spaces. WriteXlsx and WriteXls
    ''' give each word its own named cell, one row after another, so the order of this string
    ''' decides which row each field lands in. The trainer fields appear here without a type prefix,
    ''' the same as in TrainerNames.
    ''' </summary>
    Private Const IndNames = "IndRiderName IndColor IndRiderClub IndRiderLicence IndRiderEmail IndRiderAge IndRiderPhone IndRiderHeight IndRiderWeight IndPonyName IndPonyID IndPonyYearBorn IndPonyHeight IndPonySex IndPonyOwner IndSupName IndSupPhone IndSupEmail TrainerName TrainerClub TrainerLicence TrainerEmail TrainerAge TrainerPhone IndGroomName IndGroomPhone IndGroomEmail IndAP1Name IndAP1Club IndAP2Name IndAP2Club IndAR1Name IndAR1Club IndAR1Grade IndAR1Age IndAR2Name IndAR2Club IndAR2Grade IndAR2Age IndRiderNationality IndAddInfo"
    ''' <summary>
    ''' Field suffixes shared by pair and team forms. PairTeamNames puts the type in front of each
    ''' one, so "Name" becomes "PairName" or "TeamName". Both "Color" and "Colour", and several
    ''' nationality fields, are listed so that a form defines a name for every one of them.
    ''' </summary>
    Private Const UnitNames = "Name Color Colour Club Phone Email AP1Name AP1Club AP2Name AP2Club AR1Name AR1Club AR1Grade AR1Age AR2Name AR2Club AR2Grade AR2Age Nationality Rider1Nationality Rider2Nationality AddInfo"
    Private Const TrainerNames = "TrainerName TrainerClub TrainerLicence TrainerEmail TrainerAge TrainerPhone"

    ''' <summary>Every named cell a pair or team form has, for riders 1 to n.</summary>
    Private Shared Function PairTeamNames(type As String, riders As Integer) As String
        ' Starts from the trainer names, which keep no type prefix on any form, then appends the
        ' prefixed unit fields. The result is one string separated by spaces, the same format as
        ' IndNames, so the writers can split it.
        Dim names = TrainerNames
        For Each f In UnitNames.Split(" "c) : names &= " " & type & f : Next
        For r = 1 To riders
            ' The rider number sits between the role word and the field. For type "Team" and r = 2
            ' this adds "TeamRider2Name", "TeamRider2Club" and so on. The pony fields follow the
            ' same pattern.
            For Each f In "Name Club Licence Email Age Phone Height Weight".Split(" "c) : names &= " " & type & "Rider" & r & f : Next
            For Each f In "Name ID YearBorn Height Sex Owner".Split(" "c) : names &= " " & type & "Pony" & r & f : Next
            ' Supporter and groom names alternate field by field. For "Pair" and r = 1 this gives
            ' PairSup1Name PairGroom1Name PairSup1Phone PairGroom1Phone PairSup1Email
            ' PairGroom1Email.
            For Each f In "Name Phone Email".Split(" "c) : names &= " " & type & "Sup" & r & f & " " & type & "Groom" & r & f : Next
        Next
        Return names
    End Function

    Private Shared Function Tpi() As frm_TPI
        ' Looked up on every call instead of cached, so it returns whatever form is registered at
        ' that moment, even after a competition is closed and reopened. The DirectCast throws if
        ' that entry is not a frm_TPI, so NewCompetition has to run first.
        Return DirectCast(M11.Frm(1, 3), frm_TPI)
    End Function

    ''' <summary>File -> Create New Competition, key data saved, then Teams|Pairs|Riders opens frm_TPI.</summary>
    Private Shared Sub NewCompetition(type As String)
        ' The whole creation sequence runs in one Program.Run call, in a fixed order: menu, key
        ' data, type, save, then the participants form.
        Program.Run(Sub()
                        Program.MainForm.tsmi_FileCreateNewComp.PerformClick()
                        Dim c = DirectCast(M11.Frm(1, 1), frm_Comp)
                        c.tbox_CompName.Text = "Spring Cup"
                        c.tbox_CompPlace.Text = "Oakfield"
                        ' Only "Ind", "Pair" and "Team" select a type. Any other string leaves the
                        ' radio buttons as the form set them.
                        Select Case type
                            Case "Ind" : c.rbtn_Individual.Checked = True
                            Case "Pair" : c.rbtn_Pair.Checked = True
                            Case "Team" : c.rbtn_Team.Checked = True
                        End Select
                        ' The key data is saved before the participants form opens, so the
                        ' competition and its type exist by the time that form is used.
                        c.btn_Save.PerformClick()
                        Program.MainForm.tsmi3.PerformClick()
                    End Sub)
        ' Throws away the messages produced while creating the competition. Later checks on
        ' Program.Messages then see only what the test's own steps produced.
        Program.Messages.Clear()
    End Sub

    Private Shared Sub CloseCompetition()
        ' Every test calls this in its Finally block, so a failed assertion does not leave a
        ' competition open for the next test.
        Program.CloseCompetition()
    End Sub

    Private Shared Function Names() As List(Of String)
        Dim result As New List(Of String)
        Program.Run(Sub()
                        ' Walks the indexes 1 to TotNumTPIs in order, so the names come out in the
                        ' competition's stored order. The sort and read-order tests depend on this
                        ' and compare the list directly.
                        For i = 1 To Comp.TotNumTPIs() : result.Add(Comp.UnitName(Comp.UnitIdFromIndex(i, 1))) : Next
                    End Sub)
        Return result
    End Function

    Private Shared Function UnitOf(name As String) As String
        Dim id As String = Nothing
        ' First throws InvalidOperationException when no unit has the name, so a missing
        ' participant fails the test right here. If two units share a name, the first in
        ' AllUnitIDs order is returned.
        Program.Run(Sub() id = Comp.AllUnitIDs.Cast(Of String).First(Function(u) Comp.UnitName(u) = name))
        Return id
    End Function

    Private Shared Function CompFileText() As String
        Dim text As String = Nothing
        ' Folder and file name are joined as plain strings with no separator added, so
        ' spCompFolder must already end in one. Reading the file from disk shows that a change was
        ' saved, not just held in memory.
        Program.Run(Sub() text = IO.File.ReadAllText(M12.spCompFolder & M12.sp_CompFileName))
        Return text
    End Function

    Private Shared Function NewFolder() As String
        ' A GUID in "N" format (32 hex digits, no dashes) makes each folder unique. A test that
        ' reads every file in a folder therefore sees only the files it wrote itself. The caller
        ' deletes the folder recursively in Finally.
        Dim d = Path.Combine(Path.GetTempPath(), "participants_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>A registration form as the readers take it: a sheet named after the type with the type in A2,
    ''' layout version 2 in B1, and one named cell per field (all named, some filled).</summary>
    Private Shared Sub WriteXlsx(file As String, sheetName As String, names As String, values As Dictionary(Of String, Object))
        ' The EPPlus package lives only in memory until SaveAs writes it.
        Using p As New OfficeOpenXml.ExcelPackage()
            Dim ws = p.Workbook.Worksheets.Add(sheetName)
            ws.Cells("A2").Value = sheetName
            ws.Cells("B1").Value = 2
            ' Fields start at C5 and take one row each. With IndNames, IndRiderName is at C5,
            ' IndColor at C6, and so on. Every name is defined even when it has no value, and only
            ' keys found in values get a value.
            Dim row = 5
            For Each n In names.Split(" "c)
                ' Values keep their type, so 12 is stored as a number. The individual-form test
                ' checks that it comes back as "12".
                If values.ContainsKey(n) Then ws.Cells(row, 3).Value = values(n)
                ' The names are added at workbook level, so a reader can find a field by name
                ' alone, without knowing the sheet.
                p.Workbook.Names.Add(n, ws.Cells(row, 3))
                row += 1
            Next
            p.SaveAs(New FileInfo(file))
        End Using
    End Sub

    ''' <summary>
    ''' Writes the same layout as WriteXlsx in the legacy .xls format through NPOI HSSF. Rows and
    ''' cells here count from zero: row 0, cell 1 is B1; row 1, cell 0 is A2; and the first field
    ''' goes to row 4, cell 2, which is C5.
    ''' </summary>
    Private Shared Sub WriteXls(file As String, sheetName As String, names As String, values As Dictionary(Of String, Object))
        Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim ws = wb.CreateSheet(sheetName)
        ws.CreateRow(0).CreateCell(1).SetCellValue(2)
        ws.CreateRow(1).CreateCell(0).SetCellValue(sheetName)
        Dim row = 4
        For Each n In names.Split(" "c)
            Dim r = ws.CreateRow(row)
            ' Here every value is written as a string through CStr, while WriteXlsx keeps the
            ' original type.
            If values.ContainsKey(n) Then r.CreateCell(2).SetCellValue(CStr(values(n)))
            Dim nm = wb.CreateName()
            nm.NameName = n
            ' The formula reference counts from one, hence row + 1: row index 4 becomes $C$5, the
            ' cell just filled.
            nm.RefersToFormula = sheetName & "!$C$" & (row + 1)
            row += 1
        Next
        ' IO.File.Create overwrites any existing file. The Using block closes the stream, so the
        ' workbook is complete on disk before the reader opens it.
        Using fs = IO.File.Create(file)
            wb.Write(fs)
        End Using
    End Sub

    ''' <summary>Teams -> Read Registration Forms, choosing the folder in the folder dialog.</summary>
    Private Shared Sub ReadRegForms(folder As String)
        ' The answer is registered before the click because the folder dialog appears during that
        ' click. The handler puts the path on the form's FolderBrowserDialog1 and then closes the
        ' shown dialog with OK, so the read goes ahead with that folder.
        Program.Answer(Sub(f As Form)
                           Tpi().FolderBrowserDialog1.SelectedPath = folder
                           f.DialogResult = DialogResult.OK
                       End Sub)
        Program.Run(Sub() Tpi().btn_ReadRegForms.PerformClick())
    End Sub

    ''' <summary>Chooses a file in the program's open-file dialog as a user would: name typed, Open pressed.</summary>
    Private Shared Sub ChooseFile(f As Form, file As String)
        ' The name box is taken to be the first ComboBox with DropDown style, and the button is
        ' found by its text "Open". Both lookups depend on how the dialog lays out its controls,
        ' and First throws if either is missing.
        f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
    End Sub

    ''' <summary>Teams -> Bulk read: the sheet is chosen, then mapping() is applied to the column-mapping dialog before OK.</summary>
    Private Shared Sub BulkRead(file As String, mapping As Action(Of frm_03TPIBulkRead))
        ' Two answers are queued in the order the dialogs appear: first the file dialog, then the
        ' column-mapping dialog.
        Program.Answer(Sub(f As Form) ChooseFile(f, file))
        Program.Answer(Sub(f As Form)
                           mapping(DirectCast(f, frm_03TPIBulkRead))
                           DirectCast(f, frm_03TPIBulkRead).btn_OK.PerformClick()
                       End Sub)
        Program.Run(Sub() Tpi().btn_ReadUKForm.PerformClick())
    End Sub

    Private Shared Sub Check(dialog As frm_03TPIBulkRead, infoType As String)
        ' Finds the field's checkbox by its visible text, such as "Rider Name". An unknown text
        ' makes First throw and the test fail.
        dialog.pnl_Fields.Controls.OfType(Of CheckBox)().First(Function(c) c.Text = infoType).Checked = True
    End Sub

    Private Shared Sub AddUnit(name As String)
        Program.Answer(Sub(f As Form)
                           ' The name is typed exactly as given, surrounding spaces included, so
                           ' any trimming is left to the program.
                           DirectCast(f, frm_TPIa).tbox_TPI.Text = name
                           DirectCast(f, frm_TPIa).btn_OK.PerformClick()
                       End Sub)
        Program.Run(Sub() Tpi().btn_AddNewUnit.PerformClick())
    End Sub

    Private Shared Function PdfFile(title As String) As String
        Dim folder As String = Nothing
        ' Trailing backslashes are removed before Path.Combine. A PDF titled "Short list" is then
        ' looked for as "Short list.pdf" in that folder.
        Program.Run(Sub() folder = M12.spFullPrintFolderName.TrimEnd("\"c))
        Return Path.Combine(folder, title & ".pdf")
    End Function

    Private Shared Function PdfText(title As String) As String
        Return Program.PdfText(PdfFile(title))
    End Function

    ' ---- Managing participants ----

    <Fact>
    Public Sub AddedParticipantIsSavedAndADuplicateNameIsRefused()
        NewCompetition("Team")
        ' Adding a unit is expected to write it straight to the competition file, with no separate
        ' save step.
        Try
            AddUnit("Cedar")
            Assert.Contains("Cedar", CompFileText())

            ' The same name again: the dialog refuses it and stays open until cancelled.
            Program.Answer(Sub(f As Form)
                               DirectCast(f, frm_TPIa).tbox_TPI.Text = "Cedar"
                               f.BeginInvoke(Sub()
                                                 DirectCast(f, frm_TPIa).btn_OK.PerformClick()
                                                 DirectCast(f, frm_TPIa).btn_Cancel.PerformClick()
                                             End Sub)
                           End Sub)
            Program.Run(Sub() Tpi().btn_AddNewUnit.PerformClick())
            Assert.Contains(Program.Messages, Function(m) m.Contains("New Name is not Unique"))
            ' Still exactly one entry, so the refused name was not added.
            Assert.Equal({"Cedar"}, Names())
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub ANameTypedWithSpacesAroundItIsStoredWithoutThem()
        NewCompetition("Team")
        Try
            ' The leading and trailing spaces go in through the dialog, and Names must return the
            ' name without them.
            AddUnit(" Cedar ")
            Assert.Equal({"Cedar"}, Names())
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub SortOrdersByNameAndDeleteRemovesTheDisplayedParticipant()
        NewCompetition("Team")
        Try
            AddUnit("Cedar") : AddUnit("Alder") : AddUnit("Birch")
            ' Sort rewrites the stored order. Names reads by index, so it sees the new order.
            Program.Run(Sub() Tpi().btn_Sort.PerformClick())
            Assert.Equal({"Alder", "Birch", "Cedar"}, Names())

            ' Birch, added last, is still the one displayed after the sort.
            Program.Answer(Sub(f As Form) f.DialogResult = DialogResult.OK)
            Program.Run(Sub() Tpi().btn_DeleteDisplayedTPI.PerformClick())
            Assert.Equal({"Alder", "Cedar"}, Names())
            ' The deleted participant is also gone from the saved file.
            Assert.DoesNotContain("Birch", CompFileText())
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub SortedOrderSurvivesReopeningTheCompetition()
        NewCompetition("Team")
        Try
            AddUnit("Cedar") : AddUnit("Alder")
            Program.Run(Sub() Tpi().btn_Sort.PerformClick())
            ' Closing and reopening through the file menu's drop-down item with key "1" shows that
            ' the sorted order was saved, not only displayed.
            CloseCompetition()
            Program.Run(Sub()
                            CompetitionTests.OpenFileMenu()
                            Program.MainForm.M0.DropDownItems("1").PerformClick()
                        End Sub)
            Assert.Equal({"Alder", "Cedar"}, Names())
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub MaxLayoutShowsTheAssistantRefereeAndAdditionalInfoPanels()
        NewCompetition("Pair")
        Try
            AddUnit("Swift Duo")
            Program.Answer(Sub(f As Form)
                               ' Chooses the maximum layout in the reconfigure dialog, then saves
                               ' and closes it.
                               DirectCast(f, frm_03TPIExt).btn_MaxLayout.PerformClick()
                               DirectCast(f, frm_03TPIExt).btn_SaveClose.PerformClick()
                           End Sub)
            Program.Run(Sub() Tpi().btn_ReconfigureInputPanels.PerformClick())
            Program.Run(Sub()
                            Assert.True(Comp.UseAssRef)
                            Assert.True(Comp.UseAddInfo)
                            ' Controls.Find with searchAllChildren True also searches nested
                            ' panels. Exactly one box for rider 2's assistant referee must exist,
                            ' and its parent must be visible.
                            Dim boxes = Tpi().pnl_FormDataInfo.Controls.Find("AssRefName.2", True)
                            Assert.True(boxes.Length = 1 AndAlso boxes(0).Parent.Visible)
                            ' The panels, the last of them Additional Info, can be scrolled to on the screen.
                            Assert.Empty(LayoutTests.OutOfReach(Tpi()))
                        End Sub)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub FlagsAreAttachedAutomaticallyToTeamsNamedAfterNations()
        NewCompetition("Team")
        Try
            AddUnit("Norway") : AddUnit("New Zealand") : AddUnit("Riders Club")
            ' Start-up takes the flags from the exe folder; under the test host that is the test folder.
            Dim installed = M12.spNationalFlagsFolder
            ' The current folder is kept in installed so it can be put back afterwards.
            Program.Run(Sub() M12.spNationalFlagsFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NationalFlags") & "\")
            ' Confirms the automatic attach.
            Program.Answer(Sub(f As Form) f.DialogResult = DialogResult.OK)
            Program.Run(Sub() Tpi().btn_AttachFlagsAutomatically.PerformClick())
            Program.Run(Sub()
                            ' A team whose name matches a nation gets that nationality for rider
                            ' 1. "New Zealand" checks a two-word name, and "Riders Club" matches
                            ' nothing and stays "".
                            Assert.Equal("Norway", Comp.Nationality(UnitOf("Norway"), 1))
                            Assert.Equal("New Zealand", Comp.Nationality(UnitOf("New Zealand"), 1))
                            Assert.Equal("", Comp.Nationality(UnitOf("Riders Club"), 1))
                        End Sub)
            ' The report lists unmatched participants by position. Riders Club, added third, shows
            ' as "3) Riders Club", and the matched New Zealand must not appear in it.
            Assert.Contains(Program.Messages, Function(m) m.Contains("3) Riders Club") AndAlso Not m.Contains("New Zealand"))
            Program.Run(Sub() M12.spNationalFlagsFolder = installed)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub FlagPickedByHandShowsOnScreenAndInThePdf()
        NewCompetition("Pair")
        ' Captured before Try so that Finally can restore it even when a step fails.
        Dim installed = M12.spNationalFlagsFolder
        Try
            AddUnit("Swift Duo")
            ' The flags beside the exe, in the form start-up gives the folder.
            Program.Run(Sub() M12.spNationalFlagsFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NationalFlags") & "/")
            Program.Run(Sub() Tpi().chbox_UseNationality.Checked = True)
            ' Norway is clicked in the flag dialog, then both riders are chosen.
            Program.Answer(Sub(f As Form)
                               Dim tile = DirectCast(f, frm_Flags).pnl_Flags.Controls.OfType(Of GroupBox)().First(Function(g) g.Text = "Norway")
                               ' OnClick is protected, so reflection invokes it on the tile's
                               ' first child control. This acts like a user clicking the flag
                               ' picture inside the GroupBox.
                               GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tile.Controls(0), {EventArgs.Empty})
                           End Sub)
            Program.Answer(Sub(f As Form)
                               ' "Both" applies the flag to rider 1 and rider 2. The next check
                               ' reads rider 2, which shows that the second rider got it too.
                               DirectCast(f, frm_03TPIb).rbtn_Both.Checked = True
                               DirectCast(f, frm_03TPIb).btn_OK.PerformClick()
                           End Sub)
            Program.Run(Sub() Tpi().btn_AttachFlagManually.PerformClick())
            Program.Run(Sub()
                            Assert.Equal("Norway", Comp.Nationality(UnitOf("Swift Duo"), 2))
                            ' pbox2_NationalFlag is a non-public field holding an array of
                            ' PictureBox. Only elements 1 and 2 are checked, and a PNG RawFormat
                            ' shows each holds an image read from the flag file.
                            Dim boxes = DirectCast(GetType(frm_TPI).GetField("pbox2_NationalFlag", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Tpi()), PictureBox())
                            Assert.Equal(Drawing.Imaging.ImageFormat.Png.Guid, boxes(1).Image.RawFormat.Guid)
                            Assert.Equal(Drawing.Imaging.ImageFormat.Png.Guid, boxes(2).Image.RawFormat.Guid)
                        End Sub)
            ' The paddock sign carries the flag, an image of 60 x 40 pixels.
            Program.Run(Sub() Program.MainForm.tsmi_M11.PerformClick())
            Program.Run(Sub()
                            CType(M11.Frm(1, 11), frm_Label).rbtn_P1.Checked = True
                            CType(M11.Frm(1, 11), frm_Label).btn_P1_PrintExample.PerformClick()
                        End Sub)
            ' The PDF is read as ASCII so its dictionary keys stay readable. "/Width 60" shows
            ' that the 60-pixel flag image was embedded.
            Assert.Contains("/Width 60", IO.File.ReadAllText(PdfFile("Paddock Stable Signs"), Text.Encoding.ASCII))
        Finally
            Program.Run(Sub() M12.spNationalFlagsFolder = installed)
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub UseNationalFlagsIsRefusedOnceWhenTheScoreSheetsHaveStarted()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            ' Entering race 1 puts the competition into the state where these settings can no
            ' longer be changed.
            ScoreSheetTests.EnterRace(oss, 1)
            Program.Run(Sub() Program.MainForm.tsmi3.PerformClick())
            ' Clears earlier messages so that Assert.Single counts only the refusal.
            Program.Messages.Clear()
            Program.Run(Sub() Tpi().chbox_UseNationality.Checked = True)
            ' Exactly one message: setting the checkbox back must not cause a second refusal.
            Assert.Single(Program.Messages, Function(m) m.Contains("This Form is Closed"))
            Program.Run(Sub() Assert.False(Tpi().chbox_UseNationality.Checked))
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub UseStartNumbersIsRefusedOnceWhenTheScoreSheetsHaveStarted()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Try
            ScoreSheetTests.EnterRace(oss, 1)
            Program.Run(Sub() Program.MainForm.tsmi3.PerformClick())
            Program.Messages.Clear()
            Program.Run(Sub() Tpi().chbox_UseStartNumbers.Checked = True)
            Assert.Single(Program.Messages, Function(m) m.Contains("This Form is Closed"))
            Program.Run(Sub()
                            Assert.False(Tpi().chbox_UseStartNumbers.Checked)
                            ' Both the checkbox and the stored setting stay off.
                            Assert.False(Comp.UseRiderStartNumbers)
                        End Sub)
        Finally
            CloseCompetition()
        End Try
    End Sub

    <Fact>
    Public Sub TickingUseNationalFlagsCanDeleteTheFlagsOfBothRiders()
        NewCompetition("Pair")
        Try
            AddUnit("Swift Duo")
            Program.Run(Sub()
                            ' Sets the nationalities directly on Comp, without using the flag
                            ' dialog.
                            Comp.Nationality(UnitOf("Swift Duo"), 1) = "Norway"
                            Comp.Nationality(UnitOf("Swift Duo"), 2) = "Sweden"
                        End Sub)
            ' Answers Yes to the question about deleting all flags.
            Program.Answer(Sub(f As Form) f.DialogResult = DialogResult.Yes)
            Program.Run(Sub() Tpi().chbox_UseNationality.Checked = True)
            Assert.Contains(Program.Messages, Function(m) m.Contains("delete all national flags"))
            Program.Run(Sub()
                            Assert.Equal("", Comp.Nationality(UnitOf("Swift Duo"), 1))
                            Assert.Equal("", Comp.Nationality(UnitOf("Swift Duo"), 2))
                        End Sub)
            ' The cleared flags are also gone from the saved file.
            Assert.DoesNotContain("Norway", CompFileText())
            Assert.DoesNotContain("Sweden", CompFileText())
        Finally
            CloseCompetition()
        End Try
    End Sub

    ' ---- Registration forms from a folder ----

    <Fact>
    Public Sub IndividualFormsInXlsxAndXlsAreReadFromAFolder()
        NewCompetition("Ind")
        Dim d = NewFolder()
        Try
            WriteXlsx(Path.Combine(d, "anna.xlsx"), "Individual", IndNames, New Dictionary(Of String, Object) From {{"IndRiderName", "Anna Berg"}, {"IndPonyName", "Comet"}, {"IndRiderAge", 12}, {"IndAR1Name", "Greta Ref"}})
            WriteXls(Path.Combine(d, "bo.xls"), "Individual", IndNames, New Dictionary(Of String, Object) From {{"IndRiderName", "Bo Lind"}, {"IndPonyName", "Pepper"}})
            ' A file that is not a form must be reported as unknown by name.
            IO.File.WriteAllText(Path.Combine(d, "notes.txt"), "not a form")
            ReadRegForms(d)

            ' The order in which files are read is not fixed, so the names are sorted before
            ' comparing.
            Assert.Equal({"Anna Berg", "Bo Lind"}, Names().OrderBy(Function(n) n))
            Program.Run(Sub()
                            Dim anna = UnitOf("Anna Berg")
                            Assert.Equal("Comet", Comp.PonyName(anna, 1))
                            ' The numeric 12 from the .xlsx form comes back as the string "12".
                            Assert.Equal("12", Comp.RiderAge(anna, 1))
                            Assert.Equal("Greta Ref", Comp.AssRefName(anna, 1))
                            Assert.Equal("Pepper", Comp.PonyName(UnitOf("Bo Lind"), 1))
                        End Sub)
            Assert.Contains("Pepper", CompFileText())
            ' The report of what was not read, then the unknown file by name.
            Assert.Contains(Program.Messages, Function(m) m.StartsWith("Read Registration Forms:") AndAlso m.Contains("were not imported"))
            Assert.Contains(Program.Messages, Function(m) m.Contains("unknown files") AndAlso m.Contains("notes.txt"))
        Finally
            CloseCompetition()
            Directory.Delete(d, True)
        End Try
    End Sub

    <Fact>
    Public Sub PairAndTeamFormsAreReadAndAFormOfAnotherTypeIsReported()
        For Each type In {"Pair", "Team"}
            NewCompetition(type)
            Dim d = NewFolder()
            Try
                ' A pair form gets two riders' fields and a team form five.
                WriteXlsx(Path.Combine(d, "a.xlsx"), type, PairTeamNames(type, If(type = "Pair", 2, 5)), New Dictionary(Of String, Object) From {
                          {type & "Name", type & " Alpha"}, {type & "Rider1Name", "Rider A1"}, {type & "Rider2Name", "Rider A2"}, {type & "AP1Name", "Arena Ann"}})
                ' A text-based .gprf form with "key = value" lines. Only the fields listed are
                ' given, and rider 1's name is deliberately left out.
                IO.File.WriteAllLines(Path.Combine(d, "b.gprf"), {"GPRF version = 1", "Competition Type = " & type, type & " Name = " & type & " Beta", "Rider 2 Name = Rider B2", "Pony 1 Name = Pony B1"})
                ' An individual form in a pair or team competition must be reported as a different
                ' type and not imported, which is why Names holds only two entries.
                IO.File.WriteAllLines(Path.Combine(d, "solo.gprf"), {"GPRF version = 1", "Competition Type = Individual", "Rider 1 Name = Solo"})
                ReadRegForms(d)

                Assert.Equal({type & " Alpha", type & " Beta"}, Names().OrderBy(Function(n) n))
                Program.Run(Sub()
                                Dim alpha = UnitOf(type & " Alpha"), beta = UnitOf(type & " Beta")
                                Assert.Equal("Rider A2", Comp.RiderName(alpha, 2))
                                Assert.Equal("Arena Ann", Comp.ArenaPartyName(alpha, 1))
                                Assert.Equal("Rider B2", Comp.RiderName(beta, 2))
                                Assert.Equal("Pony B1", Comp.PonyName(beta, 1))
                            End Sub)
                Assert.Contains(Program.Messages, Function(m) m.Contains("different competition type") AndAlso m.Contains("solo.gprf"))
            Finally
                CloseCompetition()
                Directory.Delete(d, True)
            End Try
        Next
    End Sub

    <Fact>
    Public Sub FormWithoutClubDoesNotTakeTheClubOfTheFormReadBefore()
        NewCompetition("Pair")
        ' Two folders make two separate reads, with the form that has a club read first.
        Dim d = NewFolder(), d2 = NewFolder()
        Try
            WriteXlsx(Path.Combine(d, "a.xlsx"), "Pair", PairTeamNames("Pair", 2), New Dictionary(Of String, Object) From {
                      {"PairName", "Alta Duo"}, {"PairRider1Name", "Ola Alta"}, {"PairRider1Club", "Alta PK"}, {"PairRider2Club", "Alta PK"}})
            IO.File.WriteAllLines(Path.Combine(d2, "b.gprf"), {"GPRF version = 1", "Competition Type = Pair", "Pair Name = Free Duo", "Rider 1 Name = Kari Fri"})
            ReadRegForms(d)
            ReadRegForms(d2)
            Program.Run(Sub()
                            Assert.Equal("Alta PK", Comp.RiderClub(UnitOf("Alta Duo"), 1))
                            ' Neither rider of Free Duo may carry over the club from the form read
                            ' before.
                            Assert.Equal("", Comp.RiderClub(UnitOf("Free Duo"), 1))
                            Assert.Equal("", Comp.RiderClub(UnitOf("Free Duo"), 2))
                        End Sub)
        Finally
            CloseCompetition()
            Directory.Delete(d, True)
            Directory.Delete(d2, True)
        End Try
    End Sub

    ' ---- Bulk read of one sheet ----

    <Fact>
    Public Sub BulkReadTakesTheMappedColumnsAndKeepsTheMapping()
        NewCompetition("Pair")
        Dim d = NewFolder()
        Try
            Dim x = Path.Combine(d, "entries.xlsx")
            Using p As New OfficeOpenXml.ExcelPackage()
                Dim ws = p.Workbook.Worksheets.Add("Entries")
                ' A header row followed by two data rows, with the columns in order Pair, Rider 1,
                ' Rider 2, Pony 1, Pony 2.
                ws.Cells("A1:E1").LoadFromArrays({New Object() {"Pair", "Rider 1", "Rider 2", "Pony 1", "Pony 2"}})
                ws.Cells("A2:E2").LoadFromArrays({New Object() {"Swift Duo", "Clara Holm", "Dan Ek", "Blaze", "Storm"}})
                ws.Cells("A3:E3").LoadFromArrays({New Object() {"Night Riders", "Eva Sand", "Finn Berg", "Dusty", "Misty"}})
                p.SaveAs(New FileInfo(x))
            End Using
            ' Name is in A by default; the rider and pony columns follow as the next free letters.
            BulkRead(x, Sub(dlg)
                            ' With the header option set, row 1 is not imported as a pair.
                            dlg.chbox_UseHeader.Checked = True
                            Check(dlg, "Rider Name")
                            Check(dlg, "Pony Name")
                        End Sub)

            ' The pairs are stored in sheet row order.
            Assert.Equal({"Swift Duo", "Night Riders"}, Names())
            Program.Run(Sub()
                            Dim u = UnitOf("Night Riders")
                            Assert.Equal("Finn Berg", Comp.RiderName(u, 2))
                            Assert.Equal("Misty", Comp.PonyName(u, 2))
                        End Sub)
            Assert.Contains("Clara Holm", CompFileText())
            ' Matches the program's own wording of the summary message.
            Assert.Contains(Program.Messages, Function(m) m.Contains("2 Pairs was found and Imported"))

            ' The mapping is offered again: reading rows 2 to 4, with row 3 blank, takes the same columns.
            Using p As New OfficeOpenXml.ExcelPackage(New FileInfo(x))
                Dim ws = p.Workbook.Worksheets(1)
                ' Overwrites row 2, blanks row 3 and adds row 4, so rows 2 to 4 contain exactly
                ' one empty row.
                ws.Cells("A2:E2").LoadFromArrays({New Object() {"Late Pair", "Gus Lo", "Hal Mo", "Ace", "Bee"}})
                ws.Cells("A3:E3").Clear()
                ws.Cells("A4:E4").LoadFromArrays({New Object() {"Last Pair", "Ida No", "Jo Po", "Cid", "Dot"}})
                p.Save()
            End Using
            Program.Messages.Clear()
            ' The harness answers a dialog form once; Mono's file dialog reuses its form, so a fresh one is used.
            Program.Run(Sub() Tpi().ofd_ReadUKSheet = New OpenFileDialog())
            BulkRead(x, Sub(dlg)
                            ' Only the row range is set; the mapping from the previous read is
                            ' expected to be offered again unchanged.
                            dlg.rbtn_ReadTheseLines.Checked = True
                            dlg.tbox_RowFrom.Text = "2"
                            dlg.tbox_RowTo.Text = "4"
                        End Sub)
            ' The new pairs are added after the existing ones.
            Assert.Equal({"Swift Duo", "Night Riders", "Late Pair", "Last Pair"}, Names())
            Program.Run(Sub() Assert.Equal("Dot", Comp.PonyName(UnitOf("Last Pair"), 2)))
            ' The blank row 3 is counted as the one invalid row.
            Assert.Contains(Program.Messages, Function(m) m.Contains("There where 1 invalid Rows"))
        Finally
            CloseCompetition()
            Directory.Delete(d, True)
        End Try
    End Sub

    ' ---- Participant lists to PDF ----

    <Fact>
    Public Sub ParticipantListsArePrintedWithTheNames()
        NewCompetition("Pair")
        Dim d = NewFolder()
        Try
            WriteXlsx(Path.Combine(d, "a.xlsx"), "Pair", PairTeamNames("Pair", 2), New Dictionary(Of String, Object) From {
                      {"PairName", "Swift Duo"}, {"PairRider1Name", "Clara Holm"}, {"PairRider2Name", "Dan Ek"}, {"PairPony1Name", "Blaze"},
                      {"PairSup1Name", "Mona Holm"}, {"PairAddInfo", "Arrives Saturday"}})
            ReadRegForms(d)
            Program.Messages.Clear()
            ' Each of the five print buttons is expected to produce one "created" message, which
            ' is why the count below is 5.
            Program.Run(Sub() Tpi().btn_PrintShort.PerformClick())
            Program.Run(Sub() Tpi().btn_PrintPDFLong.PerformClick())
            Program.Run(Sub() Tpi().btn_PrtParents.PerformClick())
            Program.Run(Sub() Tpi().btn_PrtAddInfo.PerformClick())
            Program.Run(Sub() Tpi().btn_PrintMasterList.PerformClick())
            Assert.Equal(5, Program.Messages.Where(Function(m) m.Contains("PDF Document has been Created")).Count())

            Assert.Contains("Swift Duo", PdfText("Short list"))
            ' The detailed list is titled with the type's plural, "Pairs".
            Dim long1 = PdfText("Pairs")
            Assert.Contains("Clara Holm", long1)
            Assert.Contains("Blaze", long1)
            Assert.Contains("Mona Holm", PdfText("Guardians"))
            Assert.Contains("Arrives Saturday", PdfText("Additional Info"))
            Assert.Contains("Dan Ek", PdfText("Master List"))
        Finally
            CloseCompetition()
            Directory.Delete(d, True)
        End Try
    End Sub

    <Fact>
    Public Sub DetailedRiderListOnA4DrawsTheNameSmallEnoughNotToRunIntoThePonyRow()
        NewCompetition("Ind")
        Dim d = NewFolder()
        Try
            WriteXlsx(Path.Combine(d, "anna.xlsx"), "Individual", IndNames, New Dictionary(Of String, Object) From {{"IndRiderName", "Anna Berg"}, {"IndPonyName", "Comet"}})
            ReadRegForms(d)
            ' Forces A4 paper, the size whose row spacing this test checks.
            Program.Run(Sub() GlobVar.PaperType = "A4")
            Program.Run(Sub() Tpi().btn_PrintPDFLong.PerformClick())
            ' Word boxes of the name row and of the pony row below it, in points from the page top.
            Dim boxes = Program.PdfText(PdfFile("Riders"), "-bbox ")
            ' Group 1 captures a word's yMin and group 2 its yMax. The pattern expects the
            ' attributes in the order yMin, xMax, yMax, directly followed by the word as element
            ' text.
            Dim box = Function(word As String) System.Text.RegularExpressions.Regex.Match(boxes, "yMin=""([\d.]+)"" xMax=""[\d.]+"" yMax=""([\d.]+)"">" & word & "<")
            Dim name = box("Anna"), pony = box("Comet")
            ' The midpoint of the pony word. For example, yMin 300 and yMax 310 give 305.
            Dim ponyMiddle = (CDbl(pony.Groups(1).Value) + CDbl(pony.Groups(2).Value)) / 2
            ' The name's bottom edge must lie above the pony row's midpoint, for example below 305
            ' in the case above. The word boxes are passed as the failure message to help diagnose
            ' a failure.
            Assert.True(CDbl(name.Groups(2).Value) < ponyMiddle, boxes)
        Finally
            CloseCompetition()
            Directory.Delete(d, True)
        End Try
    End Sub
End Class
