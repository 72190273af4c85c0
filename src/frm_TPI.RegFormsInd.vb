' Loads one stored unit's details into the tbox2_ edit boxes and its national flag images, and
' imports a folder of Individual, Pair or Team registration forms into Comp. The flag images come
' from spNationalFlagsFolder and are swapped in through SetNationalFlagImage, which disposes the
' image each box held before. An import scans the folder's top-level files, clears the shared RF
' record, and picks a one-form reader by file extension. The reader fills RF and reports through
' ByRef flags. Each accepted form then gets a new unit ID in Comp and its RF fields are copied
' across. Rejected paths are appended to numbered ErrorString slots, and an "Add" action is logged
' when Comp.FormIsSaved(4) holds.
Imports System.IO
Imports OfficeOpenXml
Imports O = OfficeOpenXml
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every stored field of unit uid into the edit boxes. The rider, pony, parent and groom
    ''' control arrays are indexed from 1 to Comp.NumRidersInUnit, so each must have an element at
    ''' that index. Arena party and assistant referee rows are always 1 and 2.
    ''' </summary>
    Private Sub PopulateIndPairTeam(ByVal uid As String)

        ' With no units in the competition there is nothing to load, so every box keeps its
        ' current text and no flag is loaded.
        If Comp.TotNumTPIs < 1 Then Exit Sub

        'Common elements between Ind/Pair/Teams
        tbox2_UnitName.Text = Comp.UnitName(uid)
        tbox2_UnitColor.Text = Comp.RidingColor(uid)
        tbox2_UnitClub.Text = Comp.UnitClub(uid)
        tbox2_UnitPhone.Text = Comp.UnitPhone(uid)
        tbox2_UnitEmail.Text = Comp.UnitEmail(uid)

        tbox2_TrainerName.Text = Comp.TrainerName(uid)
        tbox2_TrainerClub.Text = Comp.TrainerClub(uid)
        tbox2_TrainerLicence.Text = Comp.TrainerLicence(uid)
        tbox2_TrainerAge.Text = Comp.TrainerAge(uid)
        tbox2_TrainerPhone.Text = Comp.TrainerPhone(uid)
        tbox2_TrainerEmail.Text = Comp.TrainerEmail(uid)

        ' Only rows 1 to NumRidersInUnit are written. With 2 riders per unit, boxes 1 and 2 are
        ' filled and any box 3 keeps whatever it showed before.
        For i = 1 To Comp.NumRidersInUnit
            tbox2_RiderStartNum(i).Text = Comp.RiderStartNumber(uid, i)
            tbox2_RiderName(i).Text = Comp.RiderName(uid, i)
            tbox2_RiderClub(i).Text = Comp.RiderClub(uid, i)
            tbox2_RiderLicence(i).Text = Comp.RiderLicence(uid, i)
            tbox2_RiderAge(i).Text = Comp.RiderAge(uid, i)
            tbox2_RiderPhone(i).Text = Comp.RiderPhone(uid, i)
            tbox2_RiderEmail(i).Text = Comp.RiderEmail(uid, i)
            tbox2_RiderHeight(i).Text = Comp.RiderHeight(uid, i)
            tbox2_RiderWeight(i).Text = Comp.RiderWeight(uid, i)
        Next

        For i = 1 To Comp.NumRidersInUnit
            tbox2_PonyName(i).Text = Comp.PonyName(uid, i)
            tbox2_PonyLicence(i).Text = Comp.PonyLicence(uid, i)
            tbox2_PonyAge(i).Text = Comp.PonyAge(uid, i)
            tbox2_PonyHeight(i).Text = Comp.PonyHeight(uid, i)
            tbox2_PonySex(i).Text = Comp.PonySex(uid, i)
            tbox2_PonyOwner(i).Text = Comp.PonyOwner(uid, i)
        Next

        For i = 1 To Comp.NumRidersInUnit
            tbox2_ParentName(i).Text = Comp.GuardianName(uid, i)
            tbox2_ParentPhone(i).Text = Comp.GuardianPhone(uid, i)
            tbox2_ParentEmail(i).Text = Comp.GuardianEmail(uid, i)
        Next

        For i = 1 To Comp.NumRidersInUnit
            tbox2_GroomName(i).Text = Comp.GroomName(uid, i)
            tbox2_GroomPhone(i).Text = Comp.GroomPhone(uid, i)
            tbox2_GroomEmail(i).Text = Comp.GroomEmail(uid, i)
        Next


        ' Two arena party slots and two assistant referee slots are shown for every unit type,
        ' matching the two slots the importers fill for n = 1 to 2.
        For i = 1 To 2
            tbox2_ArenaPartyName(i).Text = Comp.ArenaPartyName(uid, i)
            tbox2_ArenaPartyClub(i).Text = Comp.ArenaPartyClub(uid, i)
        Next

        For i = 1 To 2
            tbox2_AssRefName(i).Text = Comp.AssRefName(uid, i)
            tbox2_AssRefClub(i).Text = Comp.AssRefClub(uid, i)
            tbox2_AssRefLevel(i).Text = Comp.AssRefLevel(uid, i)
            tbox2_AssRefAge(i).Text = Comp.AssRefAge(uid, i)
        Next

        ' AddInfo is stored after passing through LineFeedToBells on import, and is passed through
        ' RetrieveCRLFs here before it is shown in the multi-line box.
        tbox2_AddInfo.Text = RetrieveCRLFs(Comp.AddInfo(uid))
        tbox2_NationalFlag(1).Text = Comp.Nationality(uid, 1)
        ' The second nationality box is written only for pairs, so for other types box 2 keeps its
        ' earlier text.
        If Comp.Type = "Pair" Then tbox2_NationalFlag(2).Text = Comp.Nationality(uid, 2)

        ' The flag pictures are chosen from Comp.Nationality, not from the text just placed in the
        ' boxes, so editing a nationality box does not change the picture until the unit is loaded
        ' again.
        AttachTheNationalFlag(uid)

    End Sub
    ''' <summary>
    ''' Builds each flag path as spNationalFlagsFolder &amp; nationality &amp; ".png", with spaces
    ''' replaced by underscores. For example, "New Zealand" becomes spNationalFlagsFolder &amp;
    ''' "New_Zealand.png". The folder string is joined directly, so it must end with a path
    ''' separator. A blank nationality clears its box. If a file cannot be loaded, a drawn "No Flag
    ''' Found!" bitmap is shown in its place. Slot 2 has its own Try block, so a failure on flag 1
    ''' does not stop flag 2 from loading.
    ''' </summary>
    Private Sub AttachTheNationalFlag(ByVal uid As String)

        ' With national flags turned off, both picture boxes keep whatever images they already
        ' hold.
        If Comp.UseNationalFlags = False Then Exit Sub

        Try

            ' All three types handle slot 1 in the same way. Any other Comp.Type value leaves
            ' picture box 1 unchanged.
            Select Case Comp.Type

                Case "Ind"

                    If Comp.Nationality(uid, 1) <> "" Then
                        ' Constructing a Bitmap from a file path throws if the file is missing or
                        ' is not a readable image. That sends control to the Catch block, which
                        ' draws the placeholder.
                        BitMapNationalFlag = New Bitmap(spNationalFlagsFolder _
                                & Replace(Comp.Nationality(uid, 1), " ", "_") & ".png")
                        ' The new bitmap is handed to the picture box. SetNationalFlagImage
                        ' disposes it on the next swap, so it must not be used anywhere else.
                        SetNationalFlagImage(1, BitMapNationalFlag)
                    Else
                        SetNationalFlagImage(1, Nothing)
                    End If

                Case "Pair"

                    If Comp.Nationality(uid, 1) <> "" Then
                        BitMapNationalFlag = New Bitmap(spNationalFlagsFolder _
                                & Replace(Comp.Nationality(uid, 1), " ", "_") & ".png")
                        SetNationalFlagImage(1, BitMapNationalFlag)
                    Else
                        SetNationalFlagImage(1, Nothing)
                    End If

                Case "Team"

                    If Comp.Nationality(uid, 1) <> "" Then
                        BitMapNationalFlag = New Bitmap(spNationalFlagsFolder _
                                & Replace(Comp.Nationality(uid, 1), " ", "_") & ".png")
                        SetNationalFlagImage(1, BitMapNationalFlag)
                    Else
                        SetNationalFlagImage(1, Nothing)
                    End If

            End Select

        Catch ex As Exception
            ' The placeholder is sized to picture box 1, so the whole box is covered when it is
            ' shown in place of the missing flag.
            BitMapNationalFlag = New Bitmap(pbox2_NationalFlag(1).Width _
                , pbox2_NationalFlag(1).Height)
            Dim g As Graphics = Graphics.FromImage(BitMapNationalFlag)
            Dim fnt As New System.Drawing.Font("Microsoft Sans Serif", 12 _
                    , FontStyle.Bold Or FontStyle.Italic)
            ' The text is drawn 20 pixels down from the top-left corner of the blank bitmap.
            TextRenderer.DrawText(g, "No Flag Found!", fnt _
                        , New Point(0, 20), Color.Black)
            SetNationalFlagImage(1, BitMapNationalFlag)
            ' Only the Graphics object is released here. The bitmap itself is now owned by the
            ' picture box.
            g.Dispose()
        End Try

        ' Only a pair has a second rider, so only a pair has a second flag. Any other type leaves
        ' picture box 2 as it was.
        Try

            If Comp.Type = "Pair" Then

                If Comp.Nationality(uid, 2) <> "" Then
                    BitMapNationalFlag = New Bitmap(spNationalFlagsFolder _
                            & Replace(Comp.Nationality(uid, 2), " ", "_") & ".png")
                    SetNationalFlagImage(2, BitMapNationalFlag)
                Else
                    SetNationalFlagImage(2, Nothing)
                End If

            End If

        Catch ex As Exception
            BitMapNationalFlag = New Bitmap(pbox2_NationalFlag(1).Width _
                , pbox2_NationalFlag(1).Height)
            Dim g As Graphics = Graphics.FromImage(BitMapNationalFlag)
            Dim fnt As New System.Drawing.Font("Microsoft Sans Serif", 12 _
                    , FontStyle.Bold Or FontStyle.Italic)
            TextRenderer.DrawText(g, "No Flag Found!", fnt _
                        , New Point(0, 20), Color.Black)
            SetNationalFlagImage(2, BitMapNationalFlag)
            g.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the image in picture box number box, then disposes the previous image unless it is
    ''' the same object. Without this step, each reload would leak an image handle. Passing Nothing
    ''' clears the box and still disposes the old image. The box index must be valid for
    ''' pbox2_NationalFlag.
    ''' </summary>
    Private Sub SetNationalFlagImage(ByVal box As Integer, ByVal img As Image)
        Dim old As Image = pbox2_NationalFlag(box).Image
        pbox2_NationalFlag(box).Image = img
        If old IsNot Nothing AndAlso old IsNot img Then old.Dispose()
    End Sub
    Private Sub DeleteDisplayedTPI()



    End Sub

#Region "Read SpreadSheet/PDF or Web Reg Forms for Ind/Pair/Team"

#Region "Individual"

    ''' <summary>
    ''' Imports every top-level file in FolderToUse as an Individual unit. ErrorString needs
    ''' elements up to index 7. Slot 1 collects sub-folder paths, slot 4 unsupported extensions,
    ''' slot 5 forms of another competition type, and slot 7 unreadable forms. Each entry is
    ''' appended after a vbCrLf, so a non-empty slot starts with a line break.
    ''' </summary>
    Private Sub Read_Ind_RegForms(ByVal FolderToUse As String, ByRef ErrorString() As String)
        ' Individual Reg Forms

        Dim Items = Directory.GetFiles(FolderToUse)
        Dim numItems = Items.Length
        Dim NotReadAtAll As Boolean = False
        Dim ReadError As Boolean = False
        Dim WrongCompType As Boolean = False
        Dim NotRegForm As Boolean = False
        Dim NewUID As Boolean = False
        Dim NoUnitName As Boolean = False

        'Add a blank to beginning of Items so the loop below can start at 1
        ReDim Preserve Items(numItems)
        ' Walks from the end so that no entry is overwritten before it has been copied up one
        ' place. With 3 files, the array grows to 4 elements and old entries 2, 1 and 0 move to 3,
        ' 2 and 1. Element 0 then becomes "", and the loop below reads files 1 to 3.
        For a = numItems - 1 To 0 Step -1
            Items(a + 1) = Items(a)
        Next

        Items(0) = ""

        'find if there any sub-folders within the main registration forms folder
        Dim subdirs As String() = Directory.GetDirectories(FolderToUse)
        ' Sub-folders are listed in ErrorString(1) but are never searched, so forms inside them
        ' are not imported.
        If subdirs.Length > 0 Then
            For a = 1 To subdirs.Length
                ErrorString(1) = ErrorString(1) & vbCrLf & subdirs(a - 1)
            Next
        End If

        'Show Please Wait form
        Dim pls As New PleaseWait
        ' The wait form is shown modelessly for the whole loop and is closed once every file has
        ' been handled.
        pls.Show()

        For a = 1 To numItems

            ' RF is shared between files, so it is cleared first. A field a form does not supply
            ' then stays blank instead of carrying the previous file's value. For example, a
            ' version-1 spreadsheet has no trainer fields.
            RF.ClearAll()
            ' The readers only ever set these flags to True, so they must start each file as
            ' False.
            NotReadAtAll = False
            ReadError = False
            WrongCompType = False
            NotRegForm = False
            NewUID = False

            ' Spreadsheet files go to the spreadsheet reader and .gprf files go to the key-value
            ' reader. Any other extension is listed in ErrorString(4) and is not imported.
            Select Case M4.FindFileExtention(Items(a))
                Case "xls", "xlsx", "ods"
                    Read_One_Ind_RegForm_SpreadSheet(Items(a), ReadError, WrongCompType, NotRegForm, NoUnitName)
                Case "gprf"
                    Read_One_Ind_RegForm_GPRF(Items(a), ReadError, WrongCompType, NotRegForm)
                Case Else
                    NotReadAtAll = True
                    ErrorString(4) = ErrorString(4) & vbCrLf & Items(a)

            End Select

            If NotReadAtAll = False AndAlso NewUID = False Then

                ' A wrong competition type is checked before a read error, so each rejected file
                ' is listed in exactly one slot.
                If WrongCompType Then
                    ErrorString(5) = ErrorString(5) & vbCrLf & Items(a)
                Else
                    If ReadError Then
                        ErrorString(7) = ErrorString(7) & vbCrLf & Items(a)
                    Else

                        ' Each accepted form always becomes a new unit. This method does not
                        ' compare the new unit against existing unit names.
                        Dim idx As String = Comp.NextFreeUnitID
                        Comp.AddNewUniqueUnitID(idx)
                        ' When start numbers are used, one start number is taken from Comp per
                        ' rider, in rider order.
                        If Comp.UseRiderStartNumbers Then
                            For rider = 1 To Comp.NumRidersInUnit
                                Comp.RiderStartNumber(idx, rider) = Comp.NextFreeRiderStartNumber
                            Next
                        End If

                        ' For an individual, the rider's identity is held in the unit fields. Only
                        ' rider 1's age, licence, height and weight are copied into the rider
                        ' slot.
                        Comp.UnitName(idx) = RF.UnitName
                        Comp.RidingColor(idx) = RF.UnitColor
                        Comp.UnitClub(idx) = RF.UnitClub
                        Comp.UnitPhone(idx) = RF.UnitPhone
                        Comp.UnitEmail(idx) = RF.UnitEmail

                        Comp.RiderAge(idx, 1) = RF.RiderAge(1)
                        Comp.RiderLicence(idx, 1) = RF.RiderLicence(1)
                        Comp.RiderHeight(idx, 1) = RF.RiderHeight(1)
                        Comp.RiderWeight(idx, 1) = RF.RiderWeight(1)

                        Comp.TrainerName(idx) = RF.TrainerName
                        Comp.TrainerEmail(idx) = RF.TrainerEmail
                        Comp.TrainerAge(idx) = RF.TrainerAge
                        Comp.TrainerPhone(idx) = RF.TrainerPhone
                        Comp.TrainerLicence(idx) = RF.TrainerLicence
                        Comp.TrainerClub(idx) = RF.TrainerClub

                        Comp.PonyName(idx, 1) = RF.PonyName(1)
                        Comp.PonyAge(idx, 1) = RF.PonyAge(1)
                        ' The form's pony ID is stored as the pony licence.
                        Comp.PonyLicence(idx, 1) = RF.PonyID(1)
                        Comp.PonyHeight(idx, 1) = RF.PonyHeight(1)
                        Comp.PonySex(idx, 1) = RF.PonySex(1)
                        Comp.PonyOwner(idx, 1) = RF.PonyOwner(1)

                        Comp.GuardianName(idx, 1) = RF.GuardianName(1)
                        Comp.GuardianPhone(idx, 1) = RF.GuardianPhone(1)
                        Comp.GuardianEmail(idx, 1) = RF.GuardianEmail(1)

                        Comp.GroomName(idx, 1) = RF.GroomName(1)
                        Comp.GroomPhone(idx, 1) = RF.GroomPhone(1)
                        Comp.GroomEmail(idx, 1) = RF.GroomEmail(1)

                        Comp.ArenaPartyName(idx, 1) = RF.ArenaPartyName(1)
                        Comp.ArenaPartyClub(idx, 1) = RF.ArenaPartyClub(1)
                        Comp.ArenaPartyName(idx, 2) = RF.ArenaPartyName(2)
                        Comp.ArenaPartyClub(idx, 2) = RF.ArenaPartyClub(2)

                        Comp.AssRefName(idx, 1) = RF.AssRefName(1)
                        Comp.AssRefClub(idx, 1) = RF.AssRefClub(1)
                        Comp.AssRefLevel(idx, 1) = RF.AssRefLevel(1)
                        Comp.AssRefAge(idx, 1) = RF.AssRefAge(1)
                        Comp.AssRefName(idx, 2) = RF.AssRefName(2)
                        Comp.AssRefClub(idx, 2) = RF.AssRefClub(2)
                        Comp.AssRefLevel(idx, 2) = RF.AssRefLevel(2)
                        Comp.AssRefAge(idx, 2) = RF.AssRefAge(2)

                        ' Both nationality slots are copied, although the spreadsheet reader fills
                        ' only slot 1 and leaves slot 2 blank after RF.ClearAll.
                        Comp.Nationality(idx, 1) = RF.Nationality(1)
                        Comp.Nationality(idx, 2) = RF.Nationality(2)

                        ' Line breaks in the additional info pass through LineFeedToBells before
                        ' storage. PopulateIndPairTeam applies RetrieveCRLFs when the text is
                        ' shown.
                        Comp.AddInfo(idx) = LineFeedToBells(RF.AddInfo)

                        ' When Comp.FormIsSaved(4) is true, each added unit is also recorded as an
                        ' "Add" action carrying the unit name, in a new sp_xAction entry in row 1.
                        If Comp.FormIsSaved(4) Then
                            Dim NewAction = GetNewActionIndex()
                            sp_xAction(1, NewAction).Action = "Add"
                            sp_xAction(1, NewAction).Parameter1 = Comp.UnitName(idx)
                        End If

                    End If
                End If
            End If
        Next

        pls.Close()
        pls = Nothing

    End Sub
    ''' <summary>
    ''' Reads a binary .xls sheet through ExcelDataReader into lsln, using 1-based row and column
    ''' indexes. It then takes values from fixed cells. For example, lsln(11, 3) is column C of row
    ''' 11, because GetValue(0) is stored in column 1.
    ''' </summary>
    Private Sub Read_Ind_RegForms_Excel_XLS(ByVal xlName As String _
    , ByRef ReadError As Boolean _
              , ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)

        Dim rowCount As Integer = 0
        Dim colCount As Integer = 7
        ' The array bounds run from 0, so lsln has rows 0 to 29 and columns 0 to 7. Row 0 and
        ' column 0 stay unused.
        Dim totlslnsread As Integer = 29
        Dim lsln(totlslnsread, colCount) As String

        Try
            Dim excelReader As Excel.IExcelDataReader _
                    = Excel.ExcelReaderFactory.CreateBinaryReader(File.Open(xlName, FileMode.Open, FileAccess.Read))

            Dim ss As String = excelReader.Name

            Using excelReader
                Do While excelReader.Read()
                    rowCount = rowCount + 1
                    lsln(rowCount, 1) = CStr(excelReader.GetValue(0))
                    lsln(rowCount, 2) = CStr(excelReader.GetValue(1))
                    lsln(rowCount, 3) = CStr(excelReader.GetValue(2))
                    lsln(rowCount, 4) = CStr(excelReader.GetValue(3))
                    lsln(rowCount, 5) = CStr(excelReader.GetValue(4))
                    lsln(rowCount, 6) = CStr(excelReader.GetValue(5))
                    lsln(rowCount, 7) = CStr(excelReader.GetValue(6))
                    ' Reading stops after 29 rows, since no field used below lies further down.
                    If rowCount = totlslnsread Then Exit Do
                Loop
            End Using

            ' ss is the reader's sheet name and lsln(2, 1) is cell A2. WrongCompType is set only
            ' when the sheet name is not "Individual" and A2 is not "Ind". A match on either one
            ' keeps the form.
            If Me.IsRegForm(ss, lsln(2, 1)) Then
                If ss <> "Individual" And lsln(2, 1) <> "Ind" Then WrongCompType = True
            Else
                ReadError = True
            End If

            If WrongCompType Or ReadError Then Exit Sub

            RF.UnitName = lsln(11, 3)
            RF.UnitColor = lsln(12, 3)
            RF.UnitEmail = lsln(14, 3)

            RF.RiderAge(1) = lsln(11, 7)
            RF.UnitPhone = lsln(14, 7)

            RF.PonyName(1) = lsln(16, 3)

            RF.GuardianName(1) = lsln(19, 5)
            RF.GuardianPhone(1) = lsln(20, 5)
            RF.GuardianEmail(1) = lsln(21, 5)

            RF.AddInfo = lsln(23, 2)

        Catch ex As Exception
            ' Any failure to open or read the workbook counts as a read error, and RF may then
            ' hold only part of the form.
            ReadError = True
        End Try

    End Sub
    ''' <summary>
    ''' Loads the workbook with GemBox and uses its worksheet named "Individual". A workbook without
    ''' that sheet fails inside the Try and sets ReadError. Each field comes from the top-left cell
    ''' of a named range. Cell B1 equal to 2 marks a version-2 form, whose extra club, licence,
    ''' trainer, groom, official and nationality fields are read. For a version-1 form, those RF
    ''' fields stay as RF.ClearAll left them.
    ''' </summary>
    Private Sub Read_One_Ind_RegForm_SpreadSheet(ByVal xlName As String _
    , ByRef ReadError As Boolean _
              , ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean _
              , ByRef NoUnitName As Boolean)

        Dim version2 As Boolean = False

        Try

            ' The licence mode must be set before ExcelFile.Load is called.
            SpreadsheetInfo.SetLicense("FREE-LIMITED-KEY")
            Dim workSheet = ExcelFile.Load(xlName).Worksheets("Individual")

            If Me.IsRegForm(workSheet.Name, CType(workSheet.Cells("A2").Value, String)) Then

                If workSheet.Name <> "Individual" And CType(workSheet.Cells("A2").Value, String) <> "Ind" Then WrongCompType = True

            Else
                ReadError = True
            End If

            If WrongCompType Or ReadError Then Exit Sub

            ' An empty B1 converts to 0, so the form is read as version 1. Text in B1 that is not
            ' a number throws, and the form is marked as a read error.
            If CType(workSheet.Cells("B1").Value, Integer) = 2 Then version2 = True

            ' A missing named range fails inside the Try, so older or edited templates that lack a
            ' range are reported as unreadable.
            RF.UnitName = CType(workSheet.NamedRanges("IndRiderName").Range(0, 0).Value, String)

            ' An empty cell gives Nothing, and in VB Nothing = "" is True. A form with no rider
            ' name is therefore rejected as a read error.
            If RF.UnitName = "" Then
                ReadError = True
                Exit Sub
            End If

            RF.UnitColor = CType(workSheet.NamedRanges("IndColor").Range(0, 0).Value, String)
            If version2 Then RF.UnitClub = CType(workSheet.NamedRanges("IndRiderClub").Range(0, 0).Value, String)

            If version2 Then RF.RiderLicence(1) = CType(workSheet.NamedRanges("IndRiderLicence").Range(0, 0).Value, String)

            RF.UnitEmail = CType(workSheet.NamedRanges("IndRiderEmail").Range(0, 0).Value, String)

            RF.RiderAge(1) = CType(workSheet.NamedRanges("IndRiderAge").Range(0, 0).Value, String)

            RF.UnitPhone = CType(workSheet.NamedRanges("IndRiderPhone").Range(0, 0).Value, String)

            If version2 Then RF.RiderHeight(1) = CType(workSheet.NamedRanges("IndRiderHeight").Range(0, 0).Value, String)

            If version2 Then RF.RiderWeight(1) = CType(workSheet.NamedRanges("IndRiderWeight").Range(0, 0).Value, String)

            RF.PonyName(1) = CType(workSheet.NamedRanges("IndPonyName").Range(0, 0).Value, String)

            RF.PonyID(1) = CType(workSheet.NamedRanges("IndPonyID").Range(0, 0).Value, String)

            ' The pony's year of birth is stored in the PonyAge field.
            RF.PonyAge(1) = CType(workSheet.NamedRanges("IndPonyYearBorn").Range(0, 0).Value, String)

            RF.PonyHeight(1) = CType(workSheet.NamedRanges("IndPonyHeight").Range(0, 0).Value, String)

            RF.PonySex(1) = CType(workSheet.NamedRanges("IndPonySex").Range(0, 0).Value, String)

            If version2 Then RF.PonyOwner(1) = CType(workSheet.NamedRanges("IndPonyOwner").Range(0, 0).Value, String)

            ' The "Sup" ranges supply the parent or guardian contact.
            RF.GuardianName(1) = CType(workSheet.NamedRanges("IndSupName").Range(0, 0).Value, String)

            RF.GuardianPhone(1) = CType(workSheet.NamedRanges("IndSupPhone").Range(0, 0).Value, String)

            RF.GuardianEmail(1) = CType(workSheet.NamedRanges("IndSupEmail").Range(0, 0).Value, String)

            If version2 Then RF.TrainerName = CType(workSheet.NamedRanges("TrainerName").Range(0, 0).Value, String)

            If version2 Then RF.TrainerClub = CType(workSheet.NamedRanges("TrainerClub").Range(0, 0).Value, String)
            If version2 Then RF.TrainerLicence = CType(workSheet.NamedRanges("TrainerLicence").Range(0, 0).Value, String)

            If version2 Then RF.TrainerEmail = CType(workSheet.NamedRanges("TrainerEmail").Range(0, 0).Value, String)

            If version2 Then RF.TrainerAge = CType(workSheet.NamedRanges("TrainerAge").Range(0, 0).Value, String)

            If version2 Then RF.TrainerPhone = CType(workSheet.NamedRanges("TrainerPhone").Range(0, 0).Value, String)

            If version2 Then RF.GroomName(1) = CType(workSheet.NamedRanges("IndGroomName").Range(0, 0).Value, String)

            If version2 Then RF.GroomPhone(1) = CType(workSheet.NamedRanges("IndGroomPhone").Range(0, 0).Value, String)

            If version2 Then RF.GroomEmail(1) = CType(workSheet.NamedRanges("IndGroomEmail").Range(0, 0).Value, String)

            If version2 Then RF.ArenaPartyName(1) = CType(workSheet.NamedRanges("IndAP1Name").Range(0, 0).Value, String)

            If version2 Then RF.ArenaPartyClub(1) = CType(workSheet.NamedRanges("IndAP1Club").Range(0, 0).Value, String)

            If version2 Then RF.ArenaPartyName(2) = CType(workSheet.NamedRanges("IndAP2Name").Range(0, 0).Value, String)

            If version2 Then RF.ArenaPartyClub(2) = CType(workSheet.NamedRanges("IndAP2Club").Range(0, 0).Value, String)

            If version2 Then RF.AssRefName(1) = CType(workSheet.NamedRanges("IndAR1Name").Range(0, 0).Value, String)

            If version2 Then RF.AssRefClub(1) = CType(workSheet.NamedRanges("IndAR1Club").Range(0, 0).Value, String)

            If version2 Then RF.AssRefLevel(1) = CType(workSheet.NamedRanges("IndAR1Grade").Range(0, 0).Value, String)

            If version2 Then RF.AssRefAge(1) = CType(workSheet.NamedRanges("IndAR1Age").Range(0, 0).Value, String)

            If version2 Then RF.AssRefName(2) = CType(workSheet.NamedRanges("IndAR2Name").Range(0, 0).Value, String)

            If version2 Then RF.AssRefClub(2) = CType(workSheet.NamedRanges("IndAR2Club").Range(0, 0).Value, String)

            If version2 Then RF.AssRefLevel(2) = CType(workSheet.NamedRanges("IndAR2Grade").Range(0, 0).Value, String)

            If version2 Then RF.AssRefAge(2) = CType(workSheet.NamedRanges("IndAR2Age").Range(0, 0).Value, String)

            ' Only nationality slot 1 is read for an individual.
            If version2 Then RF.Nationality(1) = CType(workSheet.NamedRanges("IndRiderNationality").Range(0, 0).Value, String)

            RF.AddInfo = CType(workSheet.NamedRanges("IndAddInfo").Range(0, 0).Value, String)

        Catch ex As Exception
            ReadError = True

        End Try

    End Sub

    ''' <summary>
    ''' Reads a key-value (.gprf) Individual registration file into RF, as the Pair and Team GPRF
    ''' readers do. The rider is rider 1 of the form and also the unit: "Rider 1 Name", Club, Phone
    ''' and Email give the unit's name, club, phone and email. A form of another competition type
    ''' sets WrongCompType; a version above 30, an unknown type, a blank rider name or any
    ''' exception sets ReadError. Flags are only set True here, so callers pass them in as False.
    ''' </summary>
    Private Sub Read_One_Ind_RegForm_GPRF(ByVal FileName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)
        Try

            GPRF.ClearAll()

            ' Lines without the delimiter are skipped. A repeated key overwrites its earlier
            ' value, so the last occurrence wins.
            For Each line As String In File.ReadAllLines(FileName)
                If line.Contains(spGPRFDelimeter) Then
                    GPRF.GprfInput(GprfKey(line)) = GprfValue(line)
                End If
            Next

            ' A version of 31 or higher is rejected, while 30 is accepted. A value that is not a
            ' number makes CInt throw, which is caught as a read error.
            If CInt(GPRF.GprfInput("GPRF version")) > 30 Then
                ReadError = True
                Exit Sub
            End If

            ' A blank competition type passes this check and is decided by the IsRegForm test
            ' below.
            If GPRF.GprfInput("Competition Type") <> "Individual" _
             And GPRF.GprfInput("Competition Type") <> "Pair" _
             And GPRF.GprfInput("Competition Type") <> "Team" _
             And GPRF.GprfInput("Competition Type") <> "" Then
                ReadError = True
                Exit Sub
            End If

            If IsRegForm(GPRF.GprfInput("Competition Type"), GPRF.GprfInput("Competition Type")) Then
                ' Whenever IsRegForm accepts the type, anything other than "Individual" is a wrong
                ' type. This includes a blank type and the "Pair" and "Team" values allowed
                ' through above.
                If GPRF.GprfInput("Competition Type") <> "Individual" Then WrongCompType = True
            Else
                ReadError = True
            End If

            If WrongCompType Or ReadError Then Exit Sub

            'Rider (the unit)
            RF.UnitName = GPRF.GprfInput("Rider 1 Name")
            If RF.UnitName = "" Then
                ReadError = True
                Exit Sub
            End If
            RF.UnitColor = GPRF.GprfInput("Riding Colour")
            RF.UnitClub = GPRF.GprfInput("Rider 1 Club")
            RF.UnitPhone = GPRF.GprfInput("Rider 1 Phone")
            RF.UnitEmail = GPRF.GprfInput("Rider 1 Email")
            RF.RiderAge(1) = GPRF.GprfInput("Rider 1 Age")
            RF.RiderLicence(1) = GPRF.GprfInput("Rider 1 Licence")
            RF.RiderHeight(1) = GPRF.GprfInput("Rider 1 Height")
            RF.RiderWeight(1) = GPRF.GprfInput("Rider 1 Weight")

            'Trainer
            RF.TrainerName = GPRF.GprfInput("Trainer Name")
            RF.TrainerEmail = GPRF.GprfInput("Trainer Email")
            RF.TrainerAge = GPRF.GprfInput("Trainer Age")
            RF.TrainerPhone = GPRF.GprfInput("Trainer Phone")
            RF.TrainerClub = GPRF.GprfInput("Trainer Club")
            RF.TrainerLicence = GPRF.GprfInput("Trainer Licence")

            'Pony
            RF.PonyName(1) = GPRF.GprfInput("Pony 1 Name")
            RF.PonySex(1) = GPRF.GprfInput("Pony 1 Sex")
            RF.PonyAge(1) = GPRF.GprfInput("Pony 1 Born Year")
            RF.PonyID(1) = GPRF.GprfInput("Pony 1 ID")
            RF.PonyHeight(1) = GPRF.GprfInput("Pony 1 Height")
            RF.PonyOwner(1) = GPRF.GprfInput("Pony 1 Owner")

            'Parent and Groom
            RF.GuardianName(1) = GPRF.GprfInput("Parent 1 Name")
            RF.GuardianPhone(1) = GPRF.GprfInput("Parent 1 Phone")
            RF.GuardianEmail(1) = GPRF.GprfInput("Parent 1 Email")
            RF.GroomName(1) = GPRF.GprfInput("Groom 1 Name")
            RF.GroomPhone(1) = GPRF.GprfInput("Groom 1 Phone")
            RF.GroomEmail(1) = GPRF.GprfInput("Groom 1 Email")

            'Arena Party and Assistant Referees (two each)
            For n As Integer = 1 To 2
                ' Builds keys such as "Arena Party 2 Name" and "Assistant Referee 1 Grade" from n.
                ' Nationality slot 2 is also read, and Read_Ind_RegForms copies it into Comp.
                RF.ArenaPartyName(n) = GPRF.GprfInput("Arena Party " & n & " Name")
                RF.ArenaPartyClub(n) = GPRF.GprfInput("Arena Party " & n & " Club")
                RF.AssRefName(n) = GPRF.GprfInput("Assistant Referee " & n & " Name")
                RF.AssRefClub(n) = GPRF.GprfInput("Assistant Referee " & n & " Club")
                RF.AssRefLevel(n) = GPRF.GprfInput("Assistant Referee " & n & " Grade")
                RF.AssRefAge(n) = GPRF.GprfInput("Assistant Referee " & n & " Age")
                RF.Nationality(n) = GPRF.GprfInput("Nationality " & n)
            Next

            RF.AddInfo = GPRF.GprfInput("Additional Info")

        Catch ex As Exception
            ReadError = True
        End Try

    End Sub
#End Region

#Region "Pair and Team"

    ''' <summary>
    ''' Imports every Pair registration form (xls, xlsx, ods or gprf) in FolderPath as a new pair.
    ''' StatusMsg is filled as by Read_Ind_RegForms.
    ''' </summary>
    Private Sub Read_Pair_RegForms(ByVal FolderPath As String, ByRef StatusMsg() As String)
        Read_PairTeam_RegForms(FolderPath, StatusMsg, "Pair")
    End Sub

    ''' <summary>
    ''' Imports every Team registration form (xls, xlsx, ods or gprf) in FolderPath as a new team.
    ''' StatusMsg is filled as by Read_Ind_RegForms.
    ''' </summary>
    Private Sub Read_Team_RegForms(ByVal FolderPath As String, ByRef StatusMsg() As String)
        Read_PairTeam_RegForms(FolderPath, StatusMsg, "Team")
    End Sub

    ''' <summary>
    ''' Works as Read_Ind_RegForms, but reads each file with the Pair or Team reader chosen by
    ''' FormType and stores riders, ponies, parents and grooms 1 to Comp.NumRidersInUnit. Sub-folders
    ''' go to ErrorString(1), unknown extensions to (4), wrong competition type to (5) and
    ''' unreadable forms to (7), each on its own line.
    ''' </summary>
    Private Sub Read_PairTeam_RegForms(ByVal FolderToUse As String, ByRef ErrorString() As String, ByVal FormType As String)

        ' The folder is scanned with For Each, so no index shifting is needed, unlike in
        ' Read_Ind_RegForms.
        Dim Items = Directory.GetFiles(FolderToUse)
        Dim ReadError As Boolean = False
        Dim WrongCompType As Boolean = False
        Dim NotRegForm As Boolean = False

        ' Sub-folders are reported in ErrorString(1) and are not searched.
        For Each subdir As String In Directory.GetDirectories(FolderToUse)
            ErrorString(1) = ErrorString(1) & vbCrLf & subdir
        Next

        Dim pls As New PleaseWait
        pls.Show()

        For Each Item As String In Items

            ' Clearing the shared RF record keeps the previous file's values out of fields this
            ' form leaves blank. The flags are reset because the readers only set them True.
            RF.ClearAll()
            ReadError = False
            WrongCompType = False
            NotRegForm = False

            Select Case M4.FindFileExtention(Item)
                Case "xls", "xlsx", "ods"
                    If FormType = "Pair" Then Read_One_Pair_RegForm_SpreadSheet(Item, ReadError, WrongCompType, NotRegForm)
                    If FormType = "Team" Then Read_One_Team_RegForm_SpreadSheet(Item, ReadError, WrongCompType, NotRegForm)
                Case "gprf"
                    If FormType = "Pair" Then Read_One_Pair_RegForm_GPRF(Item, ReadError, WrongCompType, NotRegForm)
                    If FormType = "Team" Then Read_One_Team_RegForm_GPRF(Item, ReadError, WrongCompType, NotRegForm)
                Case Else
                    ErrorString(4) = ErrorString(4) & vbCrLf & Item
                    ' Unsupported files are listed in ErrorString(4) and skip straight to the next
                    ' file, past the flag checks below.
                    Continue For
            End Select

            ' A wrong type takes priority over a read error, so each rejected file lands in
            ' exactly one slot.
            If WrongCompType Then
                ErrorString(5) = ErrorString(5) & vbCrLf & Item
            ElseIf ReadError Then
                ErrorString(7) = ErrorString(7) & vbCrLf & Item
            Else
                ' Every accepted form becomes a new unit under a fresh ID from Comp. Existing
                ' units are not compared.
                Dim idx As String = Comp.NextFreeUnitID
                Comp.AddNewUniqueUnitID(idx)

                Comp.UnitName(idx) = RF.UnitName
                Comp.RidingColor(idx) = RF.UnitColor
                Comp.UnitClub(idx) = RF.UnitClub
                Comp.UnitPhone(idx) = RF.UnitPhone
                Comp.UnitEmail(idx) = RF.UnitEmail

                Comp.TrainerName(idx) = RF.TrainerName
                Comp.TrainerEmail(idx) = RF.TrainerEmail
                Comp.TrainerAge(idx) = RF.TrainerAge
                Comp.TrainerPhone(idx) = RF.TrainerPhone
                Comp.TrainerLicence(idx) = RF.TrainerLicence
                Comp.TrainerClub(idx) = RF.TrainerClub

                ' Rider slots 1 to NumRidersInUnit are filled from the same RF indexes. When start
                ' numbers are in use, each rider takes one new start number, rider 1 first. For
                ' example, a pair with 2 riders takes two.
                For rider = 1 To Comp.NumRidersInUnit
                    If Comp.UseRiderStartNumbers Then Comp.RiderStartNumber(idx, rider) = Comp.NextFreeRiderStartNumber

                    Comp.RiderName(idx, rider) = RF.RiderName(rider)
                    Comp.RiderClub(idx, rider) = RF.RiderClub(rider)
                    Comp.RiderLicence(idx, rider) = RF.RiderLicence(rider)
                    Comp.RiderAge(idx, rider) = RF.RiderAge(rider)
                    Comp.RiderPhone(idx, rider) = RF.RiderPhone(rider)
                    Comp.RiderEmail(idx, rider) = RF.RiderEmail(rider)
                    Comp.RiderHeight(idx, rider) = RF.RiderHeight(rider)
                    Comp.RiderWeight(idx, rider) = RF.RiderWeight(rider)

                    Comp.PonyName(idx, rider) = RF.PonyName(rider)
                    Comp.PonyAge(idx, rider) = RF.PonyAge(rider)
                    Comp.PonyLicence(idx, rider) = RF.PonyID(rider)
                    Comp.PonyHeight(idx, rider) = RF.PonyHeight(rider)
                    Comp.PonySex(idx, rider) = RF.PonySex(rider)
                    Comp.PonyOwner(idx, rider) = RF.PonyOwner(rider)

                    Comp.GuardianName(idx, rider) = RF.GuardianName(rider)
                    Comp.GuardianPhone(idx, rider) = RF.GuardianPhone(rider)
                    Comp.GuardianEmail(idx, rider) = RF.GuardianEmail(rider)

                    Comp.GroomName(idx, rider) = RF.GroomName(rider)
                    Comp.GroomPhone(idx, rider) = RF.GroomPhone(rider)
                    Comp.GroomEmail(idx, rider) = RF.GroomEmail(rider)
                Next

                ' Two arena party slots, two assistant referee slots and two nationality slots are
                ' copied for both pairs and teams.
                For n As Integer = 1 To 2
                    Comp.ArenaPartyName(idx, n) = RF.ArenaPartyName(n)
                    Comp.ArenaPartyClub(idx, n) = RF.ArenaPartyClub(n)
                    Comp.AssRefName(idx, n) = RF.AssRefName(n)
                    Comp.AssRefClub(idx, n) = RF.AssRefClub(n)
                    Comp.AssRefLevel(idx, n) = RF.AssRefLevel(n)
                    Comp.AssRefAge(idx, n) = RF.AssRefAge(n)
                    Comp.Nationality(idx, n) = RF.Nationality(n)
                Next

                ' Converted with LineFeedToBells before storage, as for individuals. RetrieveCRLFs
                ' is applied when the text is shown.
                Comp.AddInfo(idx) = LineFeedToBells(RF.AddInfo)

                ' After Comp.FormIsSaved(4), each new unit also adds an "Add" action in sp_xAction
                ' row 1, carrying its unit name.
                If Comp.FormIsSaved(4) Then
                    Dim NewAction = GetNewActionIndex()
                    sp_xAction(1, NewAction).Action = "Add"
                    sp_xAction(1, NewAction).Parameter1 = Comp.UnitName(idx)
                End If
            End If
        Next

        ' The wait form is closed only after every file in the folder has been handled.
        pls.Close()
        pls = Nothing

    End Sub
#End Region

#End Region

End Class
