' Reads one team registration workbook into the shared RF record. It loads the file with GemBox
' and takes the sheet called Team, then uses IsRegForm and cell A2 to check that it is a team
' form. It then copies the first cell of each named range into RF's team, trainer, rider, pony,
' supervisor and groom fields. On the detailed layout it also fills the arena party, assistant
' referee and nationality fields. Outcomes come back through ByRef flags and RF is filled in
' place, so the caller should check the flags before using RF.
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' ReadError and WrongCompType are only ever set to True here, never cleared, so a caller
    ''' reusing the same variables across several files must reset them to False itself.
    ''' </summary>
    Private Sub Read_One_Team_RegForm_SpreadSheet(ByVal xlName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)
        Try
            ' The licence is set on every call, before ExcelFile.Load, because GemBox needs a
            ' licence set before a workbook is loaded.
            SpreadsheetInfo.SetLicense("FREE-LIMITED-KEY")
            ' A missing or unreadable file throws here, and the Catch reports it as ReadError.
            Dim f As ExcelFile = ExcelFile.Load(xlName)
            Dim s As ExcelWorksheet = f.Worksheets("Team")

            ' IsRegForm judges from the sheet name and the text in A2 whether this is a
            ' registration form at all; if it is not, the file counts as a read error rather than
            ' a wrong competition type.
            If IsRegForm(s.Name, CStr(s.Cells("A2").Value)) Then
                ' WrongCompType is set only when neither the sheet name nor A2 is "Team"; for
                ' example, a sheet named Team whose A2 reads something else still passes this
                ' test.
                If s.Name <> "Team" And CStr(s.Cells("A2").Value) <> "Team" Then WrongCompType = True
            Else
                ReadError = True
            End If
            ' Either flag stops the read before RF is touched, and that includes a flag already
            ' True on entry, so a rejected file leaves RF as the previous read left it.
            If WrongCompType Or ReadError Then Exit Sub

            Dim DetailedForm As Boolean = False
            ' Cell B1 selects the layout: 2 means the detailed form with the extra club, licence,
            ' contact, size, owner, groom and official fields, and any other number means the
            ' shorter form. An empty B1 converts to 0 and gives the short form, while text that is
            ' not a number throws and becomes ReadError.
            If CInt(s.Cells("B1").Value) = 2 Then DetailedForm = True

            ' Every value is taken from the top-left cell of a named range, so these range names
            ' are the contract with the spreadsheet template. A name absent from the workbook
            ' makes this chain throw and ends in the Catch, after the fields assigned so far have
            ' already been overwritten in RF.
            RF.UnitName = s.NamedRanges("TeamName").Range(0, 0).Value
            ' The team name is the only field checked for content; an empty one stops the read
            ' with ReadError, but RF.UnitName already holds the empty value.
            If RF.UnitName = "" Then
                ReadError = True
                Exit Sub
            End If
            RF.UnitColor = s.NamedRanges("TeamColour").Range(0, 0).Value
            ' Fields guarded by DetailedForm are not written at all on the short layout, so they
            ' keep whatever RF held before, possibly values from an earlier detailed form.
            If DetailedForm Then RF.UnitClub = s.NamedRanges("TeamClub").Range(0, 0).Value
            If DetailedForm Then RF.UnitPhone = s.NamedRanges("TeamPhone").Range(0, 0).Value
            If DetailedForm Then RF.UnitEmail = s.NamedRanges("TeamEmail").Range(0, 0).Value

            ' Trainer name, email, age and phone are read on both layouts; club and licence only
            ' on the detailed one.
            RF.TrainerName = s.NamedRanges("TrainerName").Range(0, 0).Value
            If DetailedForm Then RF.TrainerClub = s.NamedRanges("TrainerClub").Range(0, 0).Value
            If DetailedForm Then RF.TrainerLicence = s.NamedRanges("TrainerLicence").Range(0, 0).Value
            RF.TrainerEmail = s.NamedRanges("TrainerEmail").Range(0, 0).Value
            RF.TrainerAge = s.NamedRanges("TrainerAge").Range(0, 0).Value
            RF.TrainerPhone = s.NamedRanges("TrainerPhone").Range(0, 0).Value

            ' Slots 1 to 5 repeat the same block of rider, pony, supervisor and groom. The slot
            ' number appears in each range name and is used as the RF array index, so RF's arrays
            ' must accept index 5.
            RF.RiderName(1) = s.NamedRanges("TeamRider1Name").Range(0, 0).Value
            If DetailedForm Then RF.RiderClub(1) = s.NamedRanges("TeamRider1Club").Range(0, 0).Value
            If DetailedForm Then RF.RiderLicence(1) = s.NamedRanges("TeamRider1Licence").Range(0, 0).Value
            RF.RiderEmail(1) = s.NamedRanges("TeamRider1Email").Range(0, 0).Value
            RF.RiderAge(1) = s.NamedRanges("TeamRider1Age").Range(0, 0).Value
            RF.RiderPhone(1) = s.NamedRanges("TeamRider1Phone").Range(0, 0).Value
            If DetailedForm Then RF.RiderHeight(1) = s.NamedRanges("TeamRider1Height").Range(0, 0).Value
            If DetailedForm Then RF.RiderWeight(1) = s.NamedRanges("TeamRider1Weight").Range(0, 0).Value

            RF.PonyName(1) = s.NamedRanges("TeamPony1Name").Range(0, 0).Value
            RF.PonyID(1) = s.NamedRanges("TeamPony1ID").Range(0, 0).Value
            ' PonyAge is filled from the range holding the year of birth, so it carries that
            ' cell's value as it stands; no age is computed here.
            RF.PonyAge(1) = s.NamedRanges("TeamPony1YearBorn").Range(0, 0).Value
            RF.PonyHeight(1) = s.NamedRanges("TeamPony1Height").Range(0, 0).Value
            RF.PonySex(1) = s.NamedRanges("TeamPony1Sex").Range(0, 0).Value
            If DetailedForm Then RF.PonyOwner(1) = s.NamedRanges("TeamPony1Owner").Range(0, 0).Value

            ' Supervisor ranges are named Sup in the sheet but stored in the Guardian fields, and
            ' all three are read on both layouts.
            RF.GuardianName(1) = s.NamedRanges("TeamSup1Name").Range(0, 0).Value
            RF.GuardianPhone(1) = s.NamedRanges("TeamSup1Phone").Range(0, 0).Value
            RF.GuardianEmail(1) = s.NamedRanges("TeamSup1Email").Range(0, 0).Value

            ' Groom details are read only from the detailed form.
            If DetailedForm Then RF.GroomName(1) = s.NamedRanges("TeamGroom1Name").Range(0, 0).Value
            If DetailedForm Then RF.GroomPhone(1) = s.NamedRanges("TeamGroom1Phone").Range(0, 0).Value
            If DetailedForm Then RF.GroomEmail(1) = s.NamedRanges("TeamGroom1Email").Range(0, 0).Value

            ' Slot 2 follows the same field set and layout rules as slot 1.
            RF.RiderName(2) = s.NamedRanges("TeamRider2Name").Range(0, 0).Value
            If DetailedForm Then RF.RiderClub(2) = s.NamedRanges("TeamRider2Club").Range(0, 0).Value
            If DetailedForm Then RF.RiderLicence(2) = s.NamedRanges("TeamRider2Licence").Range(0, 0).Value
            RF.RiderEmail(2) = s.NamedRanges("TeamRider2Email").Range(0, 0).Value
            RF.RiderAge(2) = s.NamedRanges("TeamRider2Age").Range(0, 0).Value
            RF.RiderPhone(2) = s.NamedRanges("TeamRider2Phone").Range(0, 0).Value
            If DetailedForm Then RF.RiderHeight(2) = s.NamedRanges("TeamRider2Height").Range(0, 0).Value
            If DetailedForm Then RF.RiderWeight(2) = s.NamedRanges("TeamRider2Weight").Range(0, 0).Value

            RF.PonyName(2) = s.NamedRanges("TeamPony2Name").Range(0, 0).Value
            RF.PonyID(2) = s.NamedRanges("TeamPony2ID").Range(0, 0).Value
            RF.PonyAge(2) = s.NamedRanges("TeamPony2YearBorn").Range(0, 0).Value
            RF.PonyHeight(2) = s.NamedRanges("TeamPony2Height").Range(0, 0).Value
            RF.PonySex(2) = s.NamedRanges("TeamPony2Sex").Range(0, 0).Value
            If DetailedForm Then RF.PonyOwner(2) = s.NamedRanges("TeamPony2Owner").Range(0, 0).Value

            RF.GuardianName(2) = s.NamedRanges("TeamSup2Name").Range(0, 0).Value
            RF.GuardianPhone(2) = s.NamedRanges("TeamSup2Phone").Range(0, 0).Value
            RF.GuardianEmail(2) = s.NamedRanges("TeamSup2Email").Range(0, 0).Value

            If DetailedForm Then RF.GroomName(2) = s.NamedRanges("TeamGroom2Name").Range(0, 0).Value
            If DetailedForm Then RF.GroomPhone(2) = s.NamedRanges("TeamGroom2Phone").Range(0, 0).Value
            If DetailedForm Then RF.GroomEmail(2) = s.NamedRanges("TeamGroom2Email").Range(0, 0).Value

            RF.RiderName(3) = s.NamedRanges("TeamRider3Name").Range(0, 0).Value
            If DetailedForm Then RF.RiderClub(3) = s.NamedRanges("TeamRider3Club").Range(0, 0).Value
            If DetailedForm Then RF.RiderLicence(3) = s.NamedRanges("TeamRider3Licence").Range(0, 0).Value
            RF.RiderEmail(3) = s.NamedRanges("TeamRider3Email").Range(0, 0).Value
            RF.RiderAge(3) = s.NamedRanges("TeamRider3Age").Range(0, 0).Value
            RF.RiderPhone(3) = s.NamedRanges("TeamRider3Phone").Range(0, 0).Value
            If DetailedForm Then RF.RiderHeight(3) = s.NamedRanges("TeamRider3Height").Range(0, 0).Value
            If DetailedForm Then RF.RiderWeight(3) = s.NamedRanges("TeamRider3Weight").Range(0, 0).Value

            RF.PonyName(3) = s.NamedRanges("TeamPony3Name").Range(0, 0).Value
            RF.PonyID(3) = s.NamedRanges("TeamPony3ID").Range(0, 0).Value
            RF.PonyAge(3) = s.NamedRanges("TeamPony3YearBorn").Range(0, 0).Value
            RF.PonyHeight(3) = s.NamedRanges("TeamPony3Height").Range(0, 0).Value
            RF.PonySex(3) = s.NamedRanges("TeamPony3Sex").Range(0, 0).Value
            If DetailedForm Then RF.PonyOwner(3) = s.NamedRanges("TeamPony3Owner").Range(0, 0).Value

            RF.GuardianName(3) = s.NamedRanges("TeamSup3Name").Range(0, 0).Value
            RF.GuardianPhone(3) = s.NamedRanges("TeamSup3Phone").Range(0, 0).Value
            RF.GuardianEmail(3) = s.NamedRanges("TeamSup3Email").Range(0, 0).Value

            If DetailedForm Then RF.GroomName(3) = s.NamedRanges("TeamGroom3Name").Range(0, 0).Value
            If DetailedForm Then RF.GroomPhone(3) = s.NamedRanges("TeamGroom3Phone").Range(0, 0).Value
            If DetailedForm Then RF.GroomEmail(3) = s.NamedRanges("TeamGroom3Email").Range(0, 0).Value

            RF.RiderName(4) = s.NamedRanges("TeamRider4Name").Range(0, 0).Value
            If DetailedForm Then RF.RiderClub(4) = s.NamedRanges("TeamRider4Club").Range(0, 0).Value
            If DetailedForm Then RF.RiderLicence(4) = s.NamedRanges("TeamRider4Licence").Range(0, 0).Value
            RF.RiderEmail(4) = s.NamedRanges("TeamRider4Email").Range(0, 0).Value
            RF.RiderAge(4) = s.NamedRanges("TeamRider4Age").Range(0, 0).Value
            RF.RiderPhone(4) = s.NamedRanges("TeamRider4Phone").Range(0, 0).Value
            If DetailedForm Then RF.RiderHeight(4) = s.NamedRanges("TeamRider4Height").Range(0, 0).Value
            If DetailedForm Then RF.RiderWeight(4) = s.NamedRanges("TeamRider4Weight").Range(0, 0).Value

            RF.PonyName(4) = s.NamedRanges("TeamPony4Name").Range(0, 0).Value
            RF.PonyID(4) = s.NamedRanges("TeamPony4ID").Range(0, 0).Value
            RF.PonyAge(4) = s.NamedRanges("TeamPony4YearBorn").Range(0, 0).Value
            RF.PonyHeight(4) = s.NamedRanges("TeamPony4Height").Range(0, 0).Value
            RF.PonySex(4) = s.NamedRanges("TeamPony4Sex").Range(0, 0).Value
            If DetailedForm Then RF.PonyOwner(4) = s.NamedRanges("TeamPony4Owner").Range(0, 0).Value

            RF.GuardianName(4) = s.NamedRanges("TeamSup4Name").Range(0, 0).Value
            RF.GuardianPhone(4) = s.NamedRanges("TeamSup4Phone").Range(0, 0).Value
            RF.GuardianEmail(4) = s.NamedRanges("TeamSup4Email").Range(0, 0).Value

            If DetailedForm Then RF.GroomName(4) = s.NamedRanges("TeamGroom4Name").Range(0, 0).Value
            If DetailedForm Then RF.GroomPhone(4) = s.NamedRanges("TeamGroom4Phone").Range(0, 0).Value
            If DetailedForm Then RF.GroomEmail(4) = s.NamedRanges("TeamGroom4Email").Range(0, 0).Value

            ' Slot 5 is the last one; no range for a sixth slot is read.
            RF.RiderName(5) = s.NamedRanges("TeamRider5Name").Range(0, 0).Value
            If DetailedForm Then RF.RiderClub(5) = s.NamedRanges("TeamRider5Club").Range(0, 0).Value
            If DetailedForm Then RF.RiderLicence(5) = s.NamedRanges("TeamRider5Licence").Range(0, 0).Value
            RF.RiderEmail(5) = s.NamedRanges("TeamRider5Email").Range(0, 0).Value
            RF.RiderAge(5) = s.NamedRanges("TeamRider5Age").Range(0, 0).Value
            RF.RiderPhone(5) = s.NamedRanges("TeamRider5Phone").Range(0, 0).Value
            If DetailedForm Then RF.RiderHeight(5) = s.NamedRanges("TeamRider5Height").Range(0, 0).Value
            If DetailedForm Then RF.RiderWeight(5) = s.NamedRanges("TeamRider5Weight").Range(0, 0).Value

            RF.PonyName(5) = s.NamedRanges("TeamPony5Name").Range(0, 0).Value
            RF.PonyID(5) = s.NamedRanges("TeamPony5ID").Range(0, 0).Value
            RF.PonyAge(5) = s.NamedRanges("TeamPony5YearBorn").Range(0, 0).Value
            RF.PonyHeight(5) = s.NamedRanges("TeamPony5Height").Range(0, 0).Value
            RF.PonySex(5) = s.NamedRanges("TeamPony5Sex").Range(0, 0).Value
            If DetailedForm Then RF.PonyOwner(5) = s.NamedRanges("TeamPony5Owner").Range(0, 0).Value

            RF.GuardianName(5) = s.NamedRanges("TeamSup5Name").Range(0, 0).Value
            RF.GuardianPhone(5) = s.NamedRanges("TeamSup5Phone").Range(0, 0).Value
            RF.GuardianEmail(5) = s.NamedRanges("TeamSup5Email").Range(0, 0).Value

            If DetailedForm Then RF.GroomName(5) = s.NamedRanges("TeamGroom5Name").Range(0, 0).Value
            If DetailedForm Then RF.GroomPhone(5) = s.NamedRanges("TeamGroom5Phone").Range(0, 0).Value
            If DetailedForm Then RF.GroomEmail(5) = s.NamedRanges("TeamGroom5Email").Range(0, 0).Value

            ' The two arena party entries and the two assistant referee entries are read only from
            ' the detailed form.
            If DetailedForm Then RF.ArenaPartyName(1) = s.NamedRanges("TeamAP1Name").Range(0, 0).Value
            If DetailedForm Then RF.ArenaPartyClub(1) = s.NamedRanges("TeamAP1Club").Range(0, 0).Value

            If DetailedForm Then RF.ArenaPartyName(2) = s.NamedRanges("TeamAP2Name").Range(0, 0).Value
            If DetailedForm Then RF.ArenaPartyClub(2) = s.NamedRanges("TeamAP2Club").Range(0, 0).Value

            If DetailedForm Then RF.AssRefName(1) = s.NamedRanges("TeamAR1Name").Range(0, 0).Value
            If DetailedForm Then RF.AssRefClub(1) = s.NamedRanges("TeamAR1Club").Range(0, 0).Value
            ' The referee grade range is stored in AssRefLevel.
            If DetailedForm Then RF.AssRefLevel(1) = s.NamedRanges("TeamAR1Grade").Range(0, 0).Value
            If DetailedForm Then RF.AssRefAge(1) = s.NamedRanges("TeamAR1Age").Range(0, 0).Value

            If DetailedForm Then RF.AssRefName(2) = s.NamedRanges("TeamAR2Name").Range(0, 0).Value
            If DetailedForm Then RF.AssRefClub(2) = s.NamedRanges("TeamAR2Club").Range(0, 0).Value
            If DetailedForm Then RF.AssRefLevel(2) = s.NamedRanges("TeamAR2Grade").Range(0, 0).Value
            If DetailedForm Then RF.AssRefAge(2) = s.NamedRanges("TeamAR2Age").Range(0, 0).Value

            ' Only index 1 of Nationality is filled, from a single range that covers the whole
            ' team.
            If DetailedForm Then RF.Nationality(1) = s.NamedRanges("TeamNationality").Range(0, 0).Value

            ' Additional information is read on both layouts and is the last step, so reaching the
            ' end means every earlier lookup succeeded.
            RF.AddInfo = s.NamedRanges("TeamAddInfo").Range(0, 0).Value

        Catch ex As Exception
            ' Any exception from loading, lookup or conversion ends here and is reported only
            ' through ReadError. RF may then hold a mix of this file's values and earlier ones.
            ReadError = True
        End Try
    End Sub

End Class
