' Fills the shared RF registration record for a pair entry from one of two sources: an Excel
' workbook read through GemBox.Spreadsheet, or a delimited key/value text file parsed into
' GPRF.GprfInput. Both readers share one contract: they check that the input is a Pair
' registration form, report problems only by setting the ByRef ReadError or WrongCompType flags to
' True, and otherwise copy each field into RF as text. The checks run before any RF field is
' written, so a rejected form leaves RF as it was. An exception partway through leaves RF partly
' overwritten.
Imports GemBox.Spreadsheet
Partial Public Class frm_TPI
    Inherits Form

    ''' <summary>
    ''' Reads the worksheet named "Pair" into RF. The flags are only ever set to True here and never
    ''' reset to False, so the caller must clear them before each call. If a flag is already True on
    ''' entry, the method leaves at the early exit without touching RF.
    ''' </summary>
    Private Sub Read_One_Pair_RegForm_SpreadSheet(ByVal xlName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)

        Try
            ' The license is set before the load on every call, because the workbook cannot be
            ' opened until the library has a license.
            SpreadsheetInfo.SetLicense("FREE-LIMITED-KEY")
            ' Loads the whole workbook from disk and keeps only the "Pair" sheet. A missing file
            ' or a workbook that cannot be read raises an exception, and the Catch block turns
            ' that into ReadError.
            Dim GSW As ExcelWorksheet = ExcelFile.Load(xlName).Worksheets("Pair")

            ' IsRegForm gets both the sheet name and the text in cell A2. Any other outcome counts
            ' as a read error, not as a wrong competition type.
            If IsRegForm(GSW.Name, CStr(GSW.Cells("A2").Value)) Then
                'If the worksheet is a reg form but the category not the same as the competition
                If GSW.Name <> "Pair" And CStr(GSW.Cells("A2").Value) <> "Pair" Then
                    ' Uses And, so WrongCompType is set only when both the sheet name and A2
                    ' differ from "Pair". For example, a sheet named "Pair" with A2 reading "Team"
                    ' is still accepted.
                    WrongCompType = True
                End If
            Else
                'If not reg form then 
                ReadError = True
            End If

            'Get out of the sub if wrong competition type or erreor in template
            If WrongCompType Or ReadError Then Exit Sub

            ' Selects the larger field set. When it stays False, the club, contact, trainer,
            ' groom, arena party, assistant referee and nationality fields are skipped, and RF
            ' keeps whatever values it already held for them.
            Dim Small_Team As Boolean = False

            ' CInt of an empty cell (Nothing) gives 0, so a blank B1 means the short form. Text
            ' that is not a number throws, which ends the read with ReadError.
            If CInt(GSW.Cells("B1").Value) = 2 Then
                Small_Team = True
            End If

            ' Each field comes from the top-left cell of its workbook-level named range. The value
            ' is converted with CStr and not checked further.
            RF.UnitName = CStr(GSW.NamedRanges("PairName").Range(0, 0).Value)
            RF.UnitColor = CStr(GSW.NamedRanges("PairColor").Range(0, 0).Value)
            If Small_Team Then RF.UnitClub = CStr(GSW.NamedRanges("PairClub").Range(0, 0).Value)
            If Small_Team Then RF.UnitPhone = CStr(GSW.NamedRanges("PairPhone").Range(0, 0).Value)
            If Small_Team Then RF.UnitEmail = CStr(GSW.NamedRanges("PairEmail").Range(0, 0).Value)

            'rider 1
            RF.RiderName(1) = CStr(GSW.NamedRanges("PairRider1Name").Range(0, 0).Value)
            If Small_Team Then RF.RiderClub(1) = CStr(GSW.NamedRanges("PairRider1Club").Range(0, 0).Value)
            If Small_Team Then RF.RiderLicence(1) = CStr(GSW.NamedRanges("PairRider1Licence").Range(0, 0).Value)
            RF.RiderEmail(1) = CStr(GSW.NamedRanges("PairRider1Email").Range(0, 0).Value)
            RF.RiderAge(1) = CStr(GSW.NamedRanges("PairRider1Age").Range(0, 0).Value)
            RF.RiderPhone(1) = CStr(GSW.NamedRanges("PairRider1Phone").Range(0, 0).Value)
            If Small_Team Then RF.RiderHeight(1) = CStr(GSW.NamedRanges("PairRider1Height").Range(0, 0).Value)
            If Small_Team Then RF.RiderWeight(1) = CStr(GSW.NamedRanges("PairRider1Weight").Range(0, 0).Value)

            ' PonyAge receives the year-born cell unchanged; no age is calculated from it.
            RF.PonyName(1) = CStr(GSW.NamedRanges("PairPony1Name").Range(0, 0).Value)
            RF.PonyID(1) = CStr(GSW.NamedRanges("PairPony1ID").Range(0, 0).Value)
            RF.PonyAge(1) = CStr(GSW.NamedRanges("PairPony1YearBorn").Range(0, 0).Value)
            RF.PonyHeight(1) = CStr(GSW.NamedRanges("PairPony1Height").Range(0, 0).Value)
            RF.PonySex(1) = CStr(GSW.NamedRanges("PairPony1Sex").Range(0, 0).Value)
            If Small_Team Then RF.PonyOwner(1) = CStr(GSW.NamedRanges("PairPony1Owner").Range(0, 0).Value)

            RF.GuardianName(1) = CStr(GSW.NamedRanges("PairSup1Name").Range(0, 0).Value)
            RF.GuardianPhone(1) = CStr(GSW.NamedRanges("PairSup1Phone").Range(0, 0).Value)
            RF.GuardianEmail(1) = CStr(GSW.NamedRanges("PairSup1Email").Range(0, 0).Value)

            If Small_Team Then RF.GroomName(1) = CStr(GSW.NamedRanges("PairGroom1Name").Range(0, 0).Value)
            If Small_Team Then RF.GroomPhone(1) = CStr(GSW.NamedRanges("PairGroom1Phone").Range(0, 0).Value)
            If Small_Team Then RF.GroomEmail(1) = CStr(GSW.NamedRanges("PairGroom1Email").Range(0, 0).Value)


            'rider 2
            RF.RiderName(2) = CStr(GSW.NamedRanges("PairRider2Name").Range(0, 0).Value)
            If Small_Team Then RF.RiderClub(2) = CStr(GSW.NamedRanges("PairRider2Club").Range(0, 0).Value)
            If Small_Team Then RF.RiderLicence(2) = CStr(GSW.NamedRanges("PairRider2Licence").Range(0, 0).Value)
            RF.RiderEmail(2) = CStr(GSW.NamedRanges("PairRider2Email").Range(0, 0).Value)
            RF.RiderAge(2) = CStr(GSW.NamedRanges("PairRider2Age").Range(0, 0).Value)
            RF.RiderPhone(2) = CStr(GSW.NamedRanges("PairRider2Phone").Range(0, 0).Value)
            If Small_Team Then RF.RiderHeight(2) = CStr(GSW.NamedRanges("PairRider2Height").Range(0, 0).Value)
            If Small_Team Then RF.RiderWeight(2) = CStr(GSW.NamedRanges("PairRider2Weight").Range(0, 0).Value)

            RF.PonyName(2) = CStr(GSW.NamedRanges("PairPony2Name").Range(0, 0).Value)
            RF.PonyID(2) = CStr(GSW.NamedRanges("PairPony2ID").Range(0, 0).Value)
            RF.PonyAge(2) = CStr(GSW.NamedRanges("PairPony2YearBorn").Range(0, 0).Value)
            RF.PonyHeight(2) = CStr(GSW.NamedRanges("PairPony2Height").Range(0, 0).Value)
            RF.PonySex(2) = CStr(GSW.NamedRanges("PairPony2Sex").Range(0, 0).Value)
            If Small_Team Then RF.PonyOwner(2) = CStr(GSW.NamedRanges("PairPony2Owner").Range(0, 0).Value)

            RF.GuardianName(2) = CStr(GSW.NamedRanges("PairSup2Name").Range(0, 0).Value)
            RF.GuardianPhone(2) = CStr(GSW.NamedRanges("PairSup2Phone").Range(0, 0).Value)
            RF.GuardianEmail(2) = CStr(GSW.NamedRanges("PairSup2Email").Range(0, 0).Value)

            If Small_Team Then RF.GroomName(2) = CStr(GSW.NamedRanges("PairGroom2Name").Range(0, 0).Value)
            If Small_Team Then RF.GroomPhone(2) = CStr(GSW.NamedRanges("PairGroom2Phone").Range(0, 0).Value)
            If Small_Team Then RF.GroomEmail(2) = CStr(GSW.NamedRanges("PairGroom2Email").Range(0, 0).Value)

            ' Trainer details exist only on the B1 = 2 layout, so on the short form all six
            ' trainer fields in RF are left as they were.
            If Small_Team Then RF.TrainerName = CStr(GSW.NamedRanges("TrainerName").Range(0, 0).Value)
            If Small_Team Then RF.TrainerClub = CStr(GSW.NamedRanges("TrainerClub").Range(0, 0).Value)
            If Small_Team Then RF.TrainerLicence = CStr(GSW.NamedRanges("TrainerLicence").Range(0, 0).Value)
            If Small_Team Then RF.TrainerEmail = CStr(GSW.NamedRanges("TrainerEmail").Range(0, 0).Value)
            If Small_Team Then RF.TrainerAge = CStr(GSW.NamedRanges("TrainerAge").Range(0, 0).Value)
            If Small_Team Then RF.TrainerPhone = CStr(GSW.NamedRanges("TrainerPhone").Range(0, 0).Value)

            If Small_Team Then RF.ArenaPartyName(1) = CStr(GSW.NamedRanges("PairAP1Name").Range(0, 0).Value)
            If Small_Team Then RF.ArenaPartyClub(1) = CStr(GSW.NamedRanges("PairAP1Club").Range(0, 0).Value)
            If Small_Team Then RF.ArenaPartyName(2) = CStr(GSW.NamedRanges("PairAP2Name").Range(0, 0).Value)
            If Small_Team Then RF.ArenaPartyClub(2) = CStr(GSW.NamedRanges("PairAP2Club").Range(0, 0).Value)

            If Small_Team Then RF.AssRefName(1) = CStr(GSW.NamedRanges("PairAR1Name").Range(0, 0).Value)
            If Small_Team Then RF.AssRefClub(1) = CStr(GSW.NamedRanges("PairAR1Club").Range(0, 0).Value)
            If Small_Team Then RF.AssRefLevel(1) = CStr(GSW.NamedRanges("PairAR1Grade").Range(0, 0).Value)
            If Small_Team Then RF.AssRefAge(1) = CStr(GSW.NamedRanges("PairAR1Age").Range(0, 0).Value)
            If Small_Team Then RF.AssRefName(2) = CStr(GSW.NamedRanges("PairAR2Name").Range(0, 0).Value)
            If Small_Team Then RF.AssRefClub(2) = CStr(GSW.NamedRanges("PairAR2Club").Range(0, 0).Value)
            If Small_Team Then RF.AssRefLevel(2) = CStr(GSW.NamedRanges("PairAR2Grade").Range(0, 0).Value)
            If Small_Team Then RF.AssRefAge(2) = CStr(GSW.NamedRanges("PairAR2Age").Range(0, 0).Value)
            If Small_Team Then RF.Nationality(1) = CStr(GSW.NamedRanges("PairRider1Nationality").Range(0, 0).Value)
            If Small_Team Then RF.Nationality(2) = CStr(GSW.NamedRanges("PairRider2Nationality").Range(0, 0).Value)
            ' Read on both layouts, so it sits outside the Small_Team condition.
            RF.AddInfo = CStr(GSW.NamedRanges("PairAddInfo").Range(0, 0).Value)


        Catch ex As Exception
            ' Any fault lands here, such as a bad B1 value or a cell that cannot be read. Fields
            ' already copied into RF stay copied, so the caller must check ReadError before using
            ' RF.
            ReadError = True

            ' Shows the exception text in a message box only while tpAutoTest is set; otherwise
            ' the failure is reported only through the flag.
            If tpAutoTest Then MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' The text-file counterpart of the spreadsheet reader. It uses the same flag contract, so
    ''' flags must be False on entry. This path copies every field whatever the form size.
    ''' </summary>
    Private Sub Read_One_Pair_RegForm_GPRF(ByVal FileName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)
        Try

            ' Runs before any line is parsed, so whatever it resets is done before this file's
            ' keys are stored in GprfInput.
            GPRF.ClearAll()

            ' Reads the whole file at once. A missing or locked file throws, and the Catch block
            ' turns that into ReadError.
            Dim lines() As String = IO.File.ReadAllLines(FileName)

            For Each line In lines

                ' Only lines containing the delimiter are treated as entries; blank lines and
                ' lines without it are ignored. Lines are processed in file order, so if a key
                ' appears twice, the later line is assigned last.
                If line.Contains(spGPRFDelimeter) Then
                    GPRF.GprfInput(GprfKey(line)) = GprfValue(line)
                End If

            Next


            ' Rejects formats newer than version 30: "30" is accepted and "31" gives ReadError. A
            ' version text that CInt cannot convert, such as "abc" or an empty value, throws,
            ' which also ends as ReadError.
            If CInt(GPRF.GprfInput("GPRF version")) > 30 Then
                ReadError = True
                Exit Sub
            End If

            'CheckCompType
            If GPRF.GprfInput("Competition Type") <> "Individual" _
             And GPRF.GprfInput("Competition Type") <> "Pair" _
             And GPRF.GprfInput("Competition Type") <> "Team" _
             And GPRF.GprfInput("Competition Type") <> "" Then
                ' Accepts only "Individual", "Pair", "Team" or an empty value. Any other text is
                ' treated as a corrupt file, not as a wrong competition type.
                ReadError = True
                Exit Sub
            End If

            ' The competition type is passed as both arguments, because a text file has no sheet
            ' name to compare against.
            If IsRegForm(GPRF.GprfInput("Competition Type"), GPRF.GprfInput("Competition Type")) Then
                'If the worksheet is a reg form but the category not the same as the competition
                If GPRF.GprfInput("Competition Type") <> "Pair" Then
                    ' "Individual", "Team" and an empty type all end up here, since only the exact
                    ' text "Pair" avoids WrongCompType.
                    WrongCompType = True
                End If
            Else
                'If not reg form then 
                ReadError = True
            End If

            'Get out of the sub if wrong competition type or erreor in template
            If WrongCompType Or ReadError Then Exit Sub

            'PairOrTeamName
            RF.UnitName = GPRF.GprfInput("Pair Name")

            'PairOrTeamColor
            RF.UnitColor = GPRF.GprfInput("Riding Colour")

            'PairOrTeamClub 
            RF.UnitClub = GPRF.GprfInput("Pair Club")

            ' Unlike the spreadsheet reader, the unit phone and email are always assigned. The
            ' same holds for every later field.
            RF.UnitPhone = GPRF.GprfInput("Pair Phone")
            RF.UnitEmail = GPRF.GprfInput("Pair Email")

            'Trainer
            RF.TrainerName = GPRF.GprfInput("Trainer Name")
            ' Trainer fields are copied even for a small pair form, so RF gets whatever the file
            ' holds for these keys, including empty text.
            RF.TrainerEmail = GPRF.GprfInput("Trainer Email")
            RF.TrainerAge = GPRF.GprfInput("Trainer Age")
            RF.TrainerPhone = GPRF.GprfInput("Trainer Phone")
            RF.TrainerClub = GPRF.GprfInput("Trainer Club")
            RF.TrainerLicence = GPRF.GprfInput("Trainer Licence")

            'Rider 1
            RF.RiderName(1) = GPRF.GprfInput("Rider 1 Name")
            ' Rider fields are stored as plain text; age, height and weight are not converted or
            ' range-checked here.
            RF.RiderEmail(1) = GPRF.GprfInput("Rider 1 Email")
            RF.RiderAge(1) = GPRF.GprfInput("Rider 1 Age")
            RF.RiderPhone(1) = GPRF.GprfInput("Rider 1 Phone")
            RF.RiderClub(1) = GPRF.GprfInput("Rider 1 Club")
            RF.RiderLicence(1) = GPRF.GprfInput("Rider 1 Licence")
            RF.RiderHeight(1) = GPRF.GprfInput("Rider 1 Height")
            RF.RiderWeight(1) = GPRF.GprfInput("Rider 1 Weight")

            'Pony 1
            RF.PonyName(1) = GPRF.GprfInput("Pony 1 Name")
            RF.PonySex(1) = GPRF.GprfInput("Pony 1 Sex")
            ' As in the spreadsheet path, PonyAge is filled from the born-year entry, not from a
            ' computed age.
            RF.PonyAge(1) = GPRF.GprfInput("Pony 1 Born Year")
            RF.PonyID(1) = GPRF.GprfInput("Pony 1 ID")
            RF.PonyHeight(1) = GPRF.GprfInput("Pony 1 Height")
            RF.PonyOwner(1) = GPRF.GprfInput("Pony 1 Owner")

            'Sup 1
            RF.GuardianName(1) = GPRF.GprfInput("Parent 1 Name")
            ' GPRF uses the "Parent" key names, but the values go into the same Guardian fields
            ' that the spreadsheet reader fills from its "Sup" ranges.
            RF.GuardianPhone(1) = GPRF.GprfInput("Parent 1 Phone")
            RF.GuardianEmail(1) = GPRF.GprfInput("Parent 1 Email")

            'Groom 1
            RF.GroomName(1) = GPRF.GprfInput("Groom 1 Name")
            ' Groom details are copied on every GPRF read, whereas the spreadsheet reader copies
            ' them only for the B1 = 2 layout.
            RF.GroomPhone(1) = GPRF.GprfInput("Groom 1 Phone")
            RF.GroomEmail(1) = GPRF.GprfInput("Groom 1 Email")

            'Rider 2
            RF.RiderName(2) = GPRF.GprfInput("Rider 2 Name")
            ' Rider 2 follows the same key pattern as rider 1, with only the number changed.
            RF.RiderEmail(2) = GPRF.GprfInput("Rider 2 Email")
            RF.RiderAge(2) = GPRF.GprfInput("Rider 2 Age")
            RF.RiderPhone(2) = GPRF.GprfInput("Rider 2 Phone")
            RF.RiderClub(2) = GPRF.GprfInput("Rider 2 Club")
            RF.RiderLicence(2) = GPRF.GprfInput("Rider 2 Licence")
            RF.RiderHeight(2) = GPRF.GprfInput("Rider 2 Height")
            RF.RiderWeight(2) = GPRF.GprfInput("Rider 2 Weight")

            'Pony 2
            RF.PonyName(2) = GPRF.GprfInput("Pony 2 Name")
            ' Pony 2 follows the same key pattern as pony 1, with the born year again going into
            ' PonyAge.
            RF.PonySex(2) = GPRF.GprfInput("Pony 2 Sex")
            RF.PonyAge(2) = GPRF.GprfInput("Pony 2 Born Year")
            RF.PonyID(2) = GPRF.GprfInput("Pony 2 ID")
            RF.PonyHeight(2) = GPRF.GprfInput("Pony 2 Height")
            RF.PonyOwner(2) = GPRF.GprfInput("Pony 2 Owner")

            'Sup 2
            RF.GuardianName(2) = GPRF.GprfInput("Parent 2 Name")
            ' Parent 2 keys fill Guardian index 2, mirroring parent 1.
            RF.GuardianPhone(2) = GPRF.GprfInput("Parent 2 Phone")
            RF.GuardianEmail(2) = GPRF.GprfInput("Parent 2 Email")

            'Groom 2
            RF.GroomName(2) = GPRF.GprfInput("Groom 2 Name")
            ' Groom 2 keys fill Groom index 2, mirroring groom 1.
            RF.GroomPhone(2) = GPRF.GprfInput("Groom 2 Phone")
            RF.GroomEmail(2) = GPRF.GprfInput("Groom 2 Email")

            'Arena Party 1
            RF.ArenaPartyName(1) = GPRF.GprfInput("Arena Party 1 Name")
            ' Arena party entries have only a name and a club; index 1 and index 2 come from
            ' separately numbered keys.
            RF.ArenaPartyClub(1) = GPRF.GprfInput("Arena Party 1 Club")

            'Arena Party 2
            RF.ArenaPartyName(2) = GPRF.GprfInput("Arena Party 2 Name")
            ' Same as above for arena party member 2.
            RF.ArenaPartyClub(2) = GPRF.GprfInput("Arena Party 2 Club")

            'Assistant Referee 1
            RF.AssRefName(1) = GPRF.GprfInput("Assistant Referee 1 Name")
            ' The "Grade" key fills AssRefLevel, matching the spreadsheet's "Grade" range.
            RF.AssRefClub(1) = GPRF.GprfInput("Assistant Referee 1 Club")
            RF.AssRefLevel(1) = GPRF.GprfInput("Assistant Referee 1 Grade")
            RF.AssRefAge(1) = GPRF.GprfInput("Assistant Referee 1 Age")

            'Assistant Referee 2
            RF.AssRefName(2) = GPRF.GprfInput("Assistant Referee 2 Name")
            ' Assistant referee 2 uses the same four keys as referee 1, with the number changed.
            RF.AssRefClub(2) = GPRF.GprfInput("Assistant Referee 2 Club")
            RF.AssRefLevel(2) = GPRF.GprfInput("Assistant Referee 2 Grade")
            RF.AssRefAge(2) = GPRF.GprfInput("Assistant Referee 2 Age")

            'Nationalities
            RF.Nationality(1) = GPRF.GprfInput("Nationality 1")
            ' Nationalities use "Nationality 1" and "Nationality 2" keys, without the "Rider"
            ' prefix used in the workbook range names.
            RF.Nationality(2) = GPRF.GprfInput("Nationality 2")

            'AdditionalInfo
            RF.AddInfo = GPRF.GprfInput("Additional Info")

        Catch ex As Exception
            ' A failure at any point sets ReadError. This includes the file read, version
            ' conversion or a key lookup. RF and GprfInput keep whatever was stored before the
            ' failure.
            ReadError = True
            Exit Sub
        End Try


    End Sub


End Class
