' Imports participant units in bulk from an .xlsx worksheet into the competition held in Comp. The
' button handler first checks, through PreFormsClosed and the saved state of forms 4 to 6, whether
' the import may go ahead. When a saved Draw, (Semi-)Final Configuration or Online Score Sheets
' would be released, it asks the user to confirm. It then lets the user pick a file, and
' frm_03TPIBulkRead fills the Fields, ColumnLetter and row-range arrays that drive the row loop.
' Each accepted row becomes a new unit whose mapped cells are copied into Comp, after which panels
' are rebuilt, forms released and the competition file written.
Imports System.IO
Imports OfficeOpenXml
Imports System.Drawing.Printing
Imports ElteLix.M12
Imports ElteLix.M11
Imports ElteLix.M3
Imports ElteLix.M4
Imports ElteLix.M4x
Imports ElteLix.M13
Imports ElteLix.m15
Imports ElteLix.M3b
Imports ElteLix.M15f
Imports ElteLix.M14
Imports ElteLix.m157
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ResponseFromSaveConfirmBox is the single go/no-go flag for the whole handler. Each dialog
    ''' stores its result there, and every stage after the checks runs only while it is not Cancel.
    ''' The activity log, the unit-name check and the focus change at the end run in every case.
    ''' </summary>
    Private Sub btn_ReadUKForm_Click(sender As Object, e As System.EventArgs) Handles btn_ReadUKForm.Click

        Dim RowNumber As Integer
        ' Starts as None rather than OK, so when no confirm dialog is needed the later "<> Cancel"
        ' tests still pass.
        Dim ResponseFromSaveConfirmBox As DialogResult = Windows.Forms.DialogResult.None

        ' The close flags go to ReleaseOpenForms1 and the drop flags to ReleaseOpenForms2. Only
        ' the Draw, Finals and Oss pairs can become True in this method; the rest are always
        ' passed as False.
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

        Dim NumNewEntries As Integer
        Dim NumNewEntriesLastPage As Integer
        Dim NewUnitID As String

        Dim Found As Boolean
        Dim AnyInvalidRows As Integer

        Dim LastNonBlankRow As Integer
        Dim ReadOn As Boolean

        Dim idx As Integer
        Dim Fields() As Boolean
        Dim ColumnLetter() As String

        Dim ExcelFirstDataRow_Dialogue_Parent_Level() As Integer
        Dim SpreadSheetRow As Integer

        Dim FunctionName As String = "Bulk Read of Partisipants"
        ' When PreFormsClosed(1) is True, the response is forced to Cancel, so no file is read and
        ' nothing is saved.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ResponseFromSaveConfirmBox = Windows.Forms.DialogResult.Cancel
        End If

        ' Only entries 4, 5 and 6 are ever filled here; the other entries stay Nothing when the
        ' array is handed to the confirm dialog.
        Dim ChangeOrder(sp_TotNumFormsInSlot) As String

        If ResponseFromSaveConfirmBox <> Windows.Forms.DialogResult.Cancel Then

            ' A saved form 4 sets closeDraw and dropDraw, so the Draw is released below and the
            ' user is warned first.
            If Comp.FormIsSaved(4) Then
                dropDraw = True
                closeDraw = True
                ChangeOrder(4) = "Bringing forward bulk reading of participants to the Draw is currently not supported."
            End If

            If Comp.FormIsSaved(5) Then
                closeFinals = True
                dropFinals = True
                ChangeOrder(5) = "Bringing forward updates to the (Semi-)Final Configuration is currently not supported."
            End If

            If Comp.FormIsSaved(6) Then
                closeOss = True
                dropOss = True
                ChangeOrder(6) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' The confirm box only appears when one of dropRace to dropOss is set. Choosing Cancel
            ' there stops the import.
            If dropRace Or dropTpi Or dropDraw Or dropFinals Or dropOss Then
                ' The modal form is disposed explicitly because a form shown with ShowDialog is
                ' not disposed when it closes.
                Dim FormSaveConfirm As New frm_SaveConfirm1a(Me.Name, dropRace, dropTpi, dropDraw, dropFinals, dropOss, ChangeOrder)
                ResponseFromSaveConfirmBox = FormSaveConfirm.ShowDialog
                FormSaveConfirm.Dispose()
            End If

        End If

        If ResponseFromSaveConfirmBox <> Windows.Forms.DialogResult.Cancel Then

            AnyInvalidRows = 0

            ' Stored before any row is added, so the import count shown later is the difference of
            ' the unit totals. For example, 12 before and 20 after reports 8.
            NumTpisBeforeBulkRead = Comp.TotNumTPIs()
            ReadOn = True
            ' The name is cleared so the dialog does not reuse the file picked on an earlier run.
            ofd_ReadUKSheet.FileName = ""
            ofd_ReadUKSheet.Title = "Please select the Excel Sheet to use"
            ofd_ReadUKSheet.Filter = "Mounted Games Spreadsheet|*.xlsx"
            ofd_ReadUKSheet.ReadOnlyChecked = True

            ofd_ReadUKSheet.Multiselect = False

            ofd_ReadUKSheet.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\SyveVel\Example Registration Spreadsheets"
            ' In auto-test mode a fixed folder replaces the documents-folder default set just
            ' above.
            If tpAutoTest Then ofd_ReadUKSheet.InitialDirectory = "C:\1 Example Bulk Forms Extended"

            If ofd_ReadUKSheet.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try

                    ' Field codes read below reach 931, so indexes 0 to 1000 cover them. Only the
                    ' array references go to the dialog, so whatever it writes into them is what
                    ' the row loop later reads.
                    ReDim Fields(1000)
                    ReDim ColumnLetter(1000)

                    ' Index 1 selects the read mode (1 or 2) and index 2 the start setting. Index
                    ' 3 is the last row to read, used only in mode 2.
                    ReDim ExcelFirstDataRow_Dialogue_Parent_Level(3)

                    Dim Dialog As New frm_03TPIBulkRead(Fields, ColumnLetter, ExcelFirstDataRow_Dialogue_Parent_Level)

                    ResponseFromSaveConfirmBox = Dialog.ShowDialog
                    Dialog.Dispose()


                    If ResponseFromSaveConfirmBox = Windows.Forms.DialogResult.OK Then
                        Dim ExcelWorkbook As New FileInfo(ofd_ReadUKSheet.FileName)
                        Using xls As New ExcelPackage(ExcelWorkbook)
                            ' Only the worksheet at index 1 of the workbook's collection is read;
                            ' any other sheets are ignored.
                            Dim ws = xls.Workbook.Worksheets(1)


                            ' In mode 1, a start setting of 0 begins at row 1, and any other value
                            ' begins at row 2, so row 1 is skipped. In mode 2, index 2 is taken as
                            ' the literal first row number.
                            If ExcelFirstDataRow_Dialogue_Parent_Level(1) = 1 Then
                                If ExcelFirstDataRow_Dialogue_Parent_Level(2) = 0 Then
                                    SpreadSheetRow = 1
                                Else
                                    SpreadSheetRow = 2
                                End If
                            ElseIf ExcelFirstDataRow_Dialogue_Parent_Level(1) = 2 Then
                                SpreadSheetRow = ExcelFirstDataRow_Dialogue_Parent_Level(2)
                            Else
                                MsgBox("Internal ERROR")
                            End If

                            Try

                                If ExcelFirstDataRow_Dialogue_Parent_Level(1) = 1 Then

                                    ' Mode 1 stops before the loop if column A of the first data
                                    ' row is empty, so zero units are added. VB's CStr turns
                                    ' Nothing into an empty string, so the non-short-circuit Or
                                    ' does not throw on an empty cell.
                                    If (ws.Cells(SpreadSheetRow, 1).Value Is Nothing Or Trim(CStr(ws.Cells(SpreadSheetRow, 1).Value)) = "") Then 'Empty Cel
                                        ReadOn = False
                                    End If

                                End If

                                Do While ReadOn

                                    ' In mode 2, a row with empty column A is counted as invalid
                                    ' and skipped rather than ending the read. Column A is tested
                                    ' whatever columns the user mapped.
                                    If ExcelFirstDataRow_Dialogue_Parent_Level(1) = 2 AndAlso (ws.Cells(SpreadSheetRow, 1).Value Is Nothing Or Trim(CStr(ws.Cells(SpreadSheetRow, 1).Value)) = "") Then 'Empty Cel

                                        AnyInvalidRows = AnyInvalidRows + 1

                                        ' Reaching the last row while it is blank exits here,
                                        ' because the end check further down is never reached for
                                        ' a skipped row.
                                        If SpreadSheetRow = ExcelFirstDataRow_Dialogue_Parent_Level(3) Then
                                            Exit Do
                                        Else
                                            SpreadSheetRow = SpreadSheetRow + 1
                                        End If

                                    Else

                                        ' While the Draw (form 4) is saved, each imported unit
                                        ' also records an "Add" action in slot 1 of sp_xAction at
                                        ' a fresh index.
                                        If Comp.FormIsSaved(4) Then
                                            idx = GetNewActionIndex()
                                            sp_xAction(1, idx).Action = "Add"
                                        End If

                                        ' A new unit is created for every non-blank row, even when
                                        ' none of the mapped cells hold data.
                                        NewUnitID = Comp.NextFreeUnitID()
                                        Comp.AddNewUniqueUnitID(NewUnitID)
                                        ' Each rider slot of the new unit receives its own start
                                        ' number from NextFreeRiderStartNumber, one call per
                                        ' rider.
                                        If Comp.UseRiderStartNumbers Then
                                            For RiderIdx = 1 To Comp.NumRidersInUnit()
                                                Comp.RiderStartNumber(NewUnitID, RiderIdx) = Comp.NextFreeRiderStartNumber()
                                            Next
                                        End If


                                        ' Comp.Type decides what codes 141 to 191 mean. For "Ind"
                                        ' they fill rider 1's licence, age, height, weight and the
                                        ' unit phone and email. For "Pair" or "Team", 141 and 151
                                        ' are the unit phone and email. For any other type neither
                                        ' branch runs, and these fields stay unset.
                                        If Comp.Type = "Ind" Then

                                            'Parent Level
                                            If Fields(111) Then Comp.UnitName(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(111) & CStr(SpreadSheetRow)).Value))
                                            If Fields(121) Then Comp.RidingColor(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(121) & CStr(SpreadSheetRow)).Value))
                                            If Fields(131) Then Comp.UnitClub(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(131) & CStr(SpreadSheetRow)).Value))
                                            If Fields(141) Then Comp.RiderLicence(NewUnitID, 1) = _
       ConvertFromOne(toStr(ws.Cells(ColumnLetter(141) & CStr(SpreadSheetRow)).Value))
                                            If Fields(151) Then Comp.RiderAge(NewUnitID, 1) = _
                                            ConvertFromOne(toStr(ws.Cells(ColumnLetter(151) & CStr(SpreadSheetRow)).Value))
                                            If Fields(161) Then Comp.RiderHeight(NewUnitID, 1) = _
                                            ConvertFromOne(toStr(ws.Cells(ColumnLetter(161) & CStr(SpreadSheetRow)).Value))
                                            If Fields(171) Then Comp.RiderWeight(NewUnitID, 1) = _
                                             ConvertFromOne(toStr(ws.Cells(ColumnLetter(171) & CStr(SpreadSheetRow)).Value))
                                            If Fields(181) Then Comp.UnitPhone(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(181) & CStr(SpreadSheetRow)).Value))
                                            If Fields(191) Then Comp.UnitEmail(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(191) & CStr(SpreadSheetRow)).Value))

                                        ElseIf Comp.Type = "Pair" Or Comp.Type = "Team" Then

                                            'Parent Level
                                            If Fields(111) Then Comp.UnitName(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(111) & CStr(SpreadSheetRow)).Value))
                                            If Fields(121) Then Comp.RidingColor(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(121) & CStr(SpreadSheetRow)).Value))
                                            If Fields(131) Then Comp.UnitClub(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(131) & CStr(SpreadSheetRow)).Value))
                                            If Fields(141) Then Comp.UnitPhone(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(141) & CStr(SpreadSheetRow)).Value))
                                            If Fields(151) Then Comp.UnitEmail(NewUnitID) = _
                                            ConvertFromTPI(toStr(ws.Cells(ColumnLetter(151) & CStr(SpreadSheetRow)).Value))

                                            'Child Level
                                            For RiderIdx = 1 To Comp.NumRidersInUnit()
                                                ' Only the rider-1 flag (211, 221, ...) decides
                                                ' whether a field is read for every rider. The
                                                ' column comes from the code built by appending the
                                                ' rider index. For example, rider 2 on row 7 with
                                                ' ColumnLetter(212) = "F" reads cell "F7".
                                                If Fields(211) Then Comp.RiderName(NewUnitID, RiderIdx) = toStr(ws.Cells(ColumnLetter(CInt("21" & CStr(RiderIdx))) & CStr(SpreadSheetRow)).Value)
                                                If Fields(221) Then Comp.RiderClub(NewUnitID, RiderIdx) = toStr(ws.Cells(ColumnLetter(CInt("22" & CStr(RiderIdx))) & CStr(SpreadSheetRow)).Value)
                                                If Fields(231) Then Comp.RiderLicence(NewUnitID, RiderIdx) = toStr((ws.Cells(ColumnLetter(CInt("23" & CStr(RiderIdx))) & CStr(SpreadSheetRow)).Value))
                                                If Fields(241) Then Comp.RiderAge(NewUnitID, RiderIdx) = toStr(ws.Cells(ColumnLetter(CInt("24" & CStr(RiderIdx))) & CStr(SpreadSheetRow)).Value)
                                                If Fields(251) Then Comp.RiderPhone(NewUnitID, RiderIdx) = toStr(ws.Cells(ColumnLetter(CInt("25" & CStr(RiderIdx))) & CStr(SpreadSheetRow)).Value)
                                                If Fields(261) Then Comp.RiderEmail(NewUnitID, RiderIdx) = toStr(ws.Cells(ColumnLetter(CInt("26" & CStr(RiderIdx))) & CStr(SpreadSheetRow)).Value)
                                                If Fields(271) Then Comp.RiderHeight(NewUnitID, RiderIdx) = toStr(ws.Cells(ColumnLetter(CInt("27" & CStr(RiderIdx))) & CStr(SpreadSheetRow)).Value)
                                                If Fields(281) Then Comp.RiderWeight(NewUnitID, RiderIdx) = toStr(ws.Cells(ColumnLetter(CInt("28" & CStr(RiderIdx))) & CStr(SpreadSheetRow)).Value)

                                            Next

                                        End If

                                        'Pony Level
                                        For cnt = 1 To Comp.NumRidersInUnit()
                                            ' Pony fields follow the same pattern, one pony per
                                            ' rider slot. For rider 3, code 313 gives the PonyName
                                            ' column, gated by flag 311.
                                            If Fields(311) Then Comp.PonyName(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("31" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(321) Then Comp.PonyLicence(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("32" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(331) Then Comp.PonyAge(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("33" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(341) Then Comp.PonyHeight(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("34" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(351) Then Comp.PonySex(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("35" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(361) Then Comp.PonyOwner(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("36" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                        Next

                                        ' Trainer fields are one per unit, so each comes from a
                                        ' single fixed code and column.
                                        If Fields(411) Then Comp.TrainerName(NewUnitID) = toStr(ws.Cells(ColumnLetter(411) & CStr(SpreadSheetRow)).Value)
                                        If Fields(421) Then Comp.TrainerClub(NewUnitID) = toStr(ws.Cells(ColumnLetter(421) & CStr(SpreadSheetRow)).Value)
                                        If Fields(431) Then Comp.TrainerLicence(NewUnitID) = toStr(ws.Cells(ColumnLetter(431) & CStr(SpreadSheetRow)).Value)
                                        If Fields(441) Then Comp.TrainerAge(NewUnitID) = toStr(ws.Cells(ColumnLetter(441) & CStr(SpreadSheetRow)).Value)
                                        If Fields(451) Then Comp.TrainerPhone(NewUnitID) = toStr(ws.Cells(ColumnLetter(451) & CStr(SpreadSheetRow)).Value)
                                        If Fields(461) Then Comp.TrainerEmail(NewUnitID) = toStr(ws.Cells(ColumnLetter(461) & CStr(SpreadSheetRow)).Value)

                                        ' Guardian data is read per rider slot with codes 51n to
                                        ' 53n, gated by the rider-1 flags 511 to 531.
                                        For cnt = 1 To Comp.NumRidersInUnit()
                                            If Fields(511) Then Comp.GuardianName(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("51" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(521) Then Comp.GuardianPhone(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("52" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(531) Then Comp.GuardianEmail(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("53" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                        Next

                                        ' Groom data is read per rider slot with codes 61n to 63n,
                                        ' in the same way.
                                        For cnt = 1 To Comp.NumRidersInUnit()
                                            If Fields(611) Then Comp.GroomName(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("61" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(621) Then Comp.GroomPhone(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("62" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                            If Fields(631) Then Comp.GroomEmail(NewUnitID, cnt) = ConvertFromOne(toStr(ws.Cells(ColumnLetter(CInt("63" & CStr(cnt))) & CStr(SpreadSheetRow)).Value))
                                        Next

                                        ' Two arena-party slots are filled from fixed codes: 711
                                        ' and 721 give slot 1, and 731 and 741 give slot 2.
                                        If Fields(711) Then Comp.ArenaPartyName(NewUnitID, 1) = toStr(ws.Cells(ColumnLetter(CInt("711")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(721) Then Comp.ArenaPartyClub(NewUnitID, 1) = toStr(ws.Cells(ColumnLetter(CInt("721")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(731) Then Comp.ArenaPartyName(NewUnitID, 2) = toStr(ws.Cells(ColumnLetter(CInt("731")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(741) Then Comp.ArenaPartyClub(NewUnitID, 2) = toStr(ws.Cells(ColumnLetter(CInt("741")) & CStr(SpreadSheetRow)).Value)

                                        ' Two assistant-referee slots: codes 811 to 841 fill slot
                                        ' 1 and 851 to 881 fill slot 2.
                                        If Fields(811) Then Comp.AssRefName(NewUnitID, 1) = toStr(ws.Cells(ColumnLetter(CInt("811")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(821) Then Comp.AssRefClub(NewUnitID, 1) = toStr(ws.Cells(ColumnLetter(CInt("821")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(831) Then Comp.AssRefLevel(NewUnitID, 1) = toStr(ws.Cells(ColumnLetter(CInt("831")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(841) Then Comp.AssRefAge(NewUnitID, 1) = toStr(ws.Cells(ColumnLetter(CInt("841")) & CStr(SpreadSheetRow)).Value)

                                        If Fields(851) Then Comp.AssRefName(NewUnitID, 2) = toStr(ws.Cells(ColumnLetter(CInt("851")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(861) Then Comp.AssRefClub(NewUnitID, 2) = toStr(ws.Cells(ColumnLetter(CInt("861")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(871) Then Comp.AssRefLevel(NewUnitID, 2) = toStr(ws.Cells(ColumnLetter(CInt("871")) & CStr(SpreadSheetRow)).Value)
                                        If Fields(881) Then Comp.AssRefAge(NewUnitID, 2) = toStr(ws.Cells(ColumnLetter(CInt("881")) & CStr(SpreadSheetRow)).Value)

                                        If Fields(911) Then Comp.Nationality(NewUnitID, 1) = toStr(ws.Cells(ColumnLetter(CInt("911")) & CStr(SpreadSheetRow)).Value)

                                        ' A second nationality is read only for Pair competitions;
                                        ' Ind and Team units get at most the first.
                                        If Comp.Type = "Pair" Then
                                            If Fields(921) Then Comp.Nationality(NewUnitID, 2) = toStr(ws.Cells(ColumnLetter(CInt("921")) & CStr(SpreadSheetRow)).Value)
                                        End If

                                        ' Additional information is passed through LineFeedToBells
                                        ' before storage, unlike the neighbouring fields.
                                        If Fields(931) Then Comp.AddInfo(NewUnitID) = LineFeedToBells(toStr(ws.Cells(ColumnLetter(CInt("931")) & CStr(SpreadSheetRow)).Value))

                                        ' The row advances only after a row is imported; a skipped
                                        ' blank row in mode 2 advances above instead.
                                        SpreadSheetRow = SpreadSheetRow + 1

                                        ' Mode 1 ends at the first row whose column A is empty.
                                        If ExcelFirstDataRow_Dialogue_Parent_Level(1) = 1 Then
                                            If (ws.Cells(SpreadSheetRow, 1).Value Is Nothing Or Trim(CStr(ws.Cells(SpreadSheetRow, 1).Value)) = "") Then 'Empty Cel
                                                ReadOn = False
                                            End If
                                        ElseIf ExcelFirstDataRow_Dialogue_Parent_Level(1) = 2 Then
                                            ' Mode 2 ends once the row just read was the last row.
                                            ' For example, start 5 and end 7 read rows 5, 6 and 7;
                                            ' after row 7 the counter is 8, and 8 - 1 = 7 stops
                                            ' the loop.
                                            If (SpreadSheetRow - 1) = ExcelFirstDataRow_Dialogue_Parent_Level(3) Then
                                                ReadOn = False
                                            End If
                                        Else
                                            MsgBox("Internal ERROR")
                                        End If

                                    End If

                                Loop

                            Catch ex As Exception
                                ' An error inside the loop ends the read, but units already added
                                ' stay in Comp. The response is not changed here, so the panels
                                ' are rebuilt and the release and save below still run with the
                                ' partial import.
                                MsgBox(ex.Message)
                            End Try
                        End Using

                        ' The panels are rebuilt after the Using block has disposed the workbook,
                        ' and this runs even if the loop stopped on an error.
                        pnl_FormDataInfo.Visible = True

                        CreateTpiButtonPanel()
                        RePos_FormDataButtonsPanel()

                        ' The first unit is shown after import, and the button panel is then built
                        ' again for the same non-empty case.
                        If Comp.TotNumTPIs() > 0 Then PopulateIndPairTeam(Comp.UnitIdFromIndex(1, 1))

                        If Comp.TotNumTPIs() > 0 Then
                            CreateTpiButtonPanel()
                            RePos_FormDataButtonsPanel()
                        End If


                        ' Reports only units added by this import, using the total taken before
                        ' reading.
                        gpMsgBox((Comp.TotNumTPIs() - NumTpisBeforeBulkRead) & " " & Comp.DisplayTypePlural(False) & " was found and Imported from the Spreadsheet.", "Spreadsheet Processed", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

                        ' Invalid rows are counted only in mode 2. In mode 1, a blank column A
                        ' ends the read instead of being counted.
                        If AnyInvalidRows > 0 Then
                            Dim MsgTitel As String = "Invalid Rows in Spreadsheet"
                            Dim msg As String = "There where " & AnyInvalidRows & " invalid Rows in the Spreadsheet " &
                        "that were not read, because the " & Comp.DisplayTypeSingel(False) & " names was not specified." & vbCrLf & vbCrLf
                            Dim msg1 As String = "Please verify that the Spreadsheet is correct and/or" &
                                             " that the rows/columns specified are correct."
                            gpMsgBox(msg & msg1, MsgTitel, gpMsgBoxButtons.OK, gpMsgBoxIcon.Warning, 1)
                        End If

                    Else
                        ' Cancelling the column-mapping dialog stops here, so the release and save
                        ' are skipped.
                        ResponseFromSaveConfirmBox = Windows.Forms.DialogResult.Cancel
                    End If
                Catch ex As Exception

                    ' Errors outside the row loop are shown, and the response becomes Cancel, so
                    ' the release and save below do not run.
                    MsgBox(ex.Message)
                    ResponseFromSaveConfirmBox = Windows.Forms.DialogResult.Cancel

                End Try
            Else
                ' Closing the file dialog without a file counts as Cancel.
                ResponseFromSaveConfirmBox = Windows.Forms.DialogResult.Cancel
            End If
        End If

        If ResponseFromSaveConfirmBox <> Windows.Forms.DialogResult.Cancel Then
            ' Releasing uses the flags set from the saved state of forms 4 to 6, and only after a
            ' completed import. The close flags go first, then the drop flags, each in its own
            ' call.
            ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, closeDraw, _
                              closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)
            ReleaseOpenForms2(Me.Name, 1, dropRace, dropTpi, dropDraw, _
                              dropFinals, dropOss, dropSigns, dropWorkers, dropTimeArena)
        End If

        If ResponseFromSaveConfirmBox <> Windows.Forms.DialogResult.Cancel Then

            ' The data is verified, the main menu items are updated and then the competition file
            ' is written. The snapshot and coordinate dumps follow, tagged "AddBulk" for this
            ' action.
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("AddBulk")
            DumpControlCoordinates()

        End If

        ' Logged on every path, with the final response, so a cancelled import is recorded as
        ' Cancel.
        UA.AddNewUserActivity(FunctionName, ResponseFromSaveConfirmBox)

        ' Runs even when nothing was imported.
        VerifyUnitNamesIntegrity()

        ' Focus goes to the first unit button when any unit exists, otherwise to the heading
        ' label.
        If Comp.TotNumTPIs() > 0 Then btn_TpiNum(1).Focus() Else lbl_Heading.Focus()

    End Sub


End Class
