' Reads registration forms describing a unit of riders, ponies, guardians and officials, and turns
' each one into a competition unit. Read_All_RegForms walks a folder and sends each spreadsheet
' file to Read_One_RegForm_SpreadSheet. For every form that reads cleanly, it allocates a new unit
' ID in Comp and copies the fields that the competition type allows from RF.
' Read_One_Team_RegForm_GPRF is a separate text-format reader: it parses delimited key/value lines
' into GPRF.GprfInput through GprfKey and GprfValue, checks the version and competition type with
' IsRegForm, then fills RF. Both paths use RF as the staging record and report problems only
' through ByRef flags, so callers clear RF and reset the flags before each file.
Option Explicit On

Imports System.Data.OleDb
Imports GemBox.Spreadsheet
Imports OfficeOpenXml
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel


Partial Public Class frm_TPI
    Inherits Form

    ''' <summary>
    ''' Fills RF from one text-format form, but only for a Team form. The three flags are only ever
    ''' set to True here, never cleared, so the caller must reset them before each call or a
    ''' previous file's failure carries over. GPRF.ClearAll runs first so that keys left from the
    ''' previous file cannot satisfy the lookups below.
    ''' </summary>
    Private Sub Read_One_Team_RegForm_GPRF(ByVal FileName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)

        Try

            'Clear GPRF
            GPRF.ClearAll()
            ' The whole file is read at once. A missing or locked file throws and ends up in the
            ' Catch as a ReadError.
            Dim allLinesInFile() As String = File.ReadAllLines(FileName)
            Dim textLine As String
            ' Only lines containing the delimiter become entries, so headings and blank lines are
            ' ignored. A key that appears twice keeps the value from its last line.
            For Each textLine In allLinesInFile
                If textLine.Contains(M12.spGPRFDelimeter) Then
                    GPRF.GprfInput(GprfKey(textLine)) = GprfValue(textLine)
                End If
            Next

            ' CInt throws on an empty or non-numeric version, which the Catch turns into
            ' ReadError. A version of "31" is rejected, while "30" passes.
            If CInt(GPRF.GprfInput("GPRF version")) > 30 Then
                ReadError = True
                Exit Sub
            End If

            ' An empty type gets past this test but not past IsRegForm, because IsRegForm has no
            ' match for "". So an empty type still ends as ReadError.
            If GPRF.GprfInput("Competition Type") <> "Individual" And GPRF.GprfInput("Competition Type") <> "Pair" And GPRF.GprfInput("Competition Type") <> "Team" And GPRF.GprfInput("Competition Type") <> "" Then
                ReadError = True
                Exit Sub
            End If

            ' The same value is passed as both arguments. "Team" continues. "Individual" or "Pair"
            ' sets WrongCompType. A type such as "Ind" is already stopped by the test above, so
            ' only the three full words reach this point.
            If IsRegForm(GPRF.GprfInput("Competition Type"), GPRF.GprfInput("Competition Type")) Then
                If GPRF.GprfInput("Competition Type") <> "Team" Then
                    WrongCompType = True
                End If
            Else
                ReadError = True
            End If
            If WrongCompType Or ReadError Then Exit Sub

            'Read Riding Form data into temporary form
            RF.UnitName = GPRF.GprfInput("Team Name")
            'check for blank unit name. If blank this may be blank page in txt export
            If RF.UnitName = "" Then
                ' Returning here leaves every other RF field as it was before the call. Callers
                ' rely on having cleared RF first.
                ReadError = True
                Exit Sub
            End If
            RF.UnitColor = GPRF.GprfInput("Riding Colour")
            RF.UnitClub = GPRF.GprfInput("Team Club")
            RF.UnitPhone = GPRF.GprfInput("Team Phone")
            RF.UnitEmail = GPRF.GprfInput("Team Email")

            RF.TrainerName = GPRF.GprfInput("Trainer Name")
            RF.TrainerEmail = GPRF.GprfInput("Trainer Email")
            RF.TrainerAge = GPRF.GprfInput("Trainer Age")
            RF.TrainerPhone = GPRF.GprfInput("Trainer Phone")
            RF.TrainerClub = GPRF.GprfInput("Trainer Club")
            RF.TrainerLicence = GPRF.GprfInput("Trainer Licence")

            ' Rider, pony, parent and groom slots are indexed 1 to 5, so the RF arrays must accept
            ' index 5. Keys absent from the file are read through GprfInput exactly like present
            ' ones.
            RF.RiderName(1) = GPRF.GprfInput("Rider 1 Name")
            RF.RiderEmail(1) = GPRF.GprfInput("Rider 1 Email")
            RF.RiderAge(1) = GPRF.GprfInput("Rider 1 Age")
            RF.RiderPhone(1) = GPRF.GprfInput("Rider 1 Phone")
            RF.RiderClub(1) = GPRF.GprfInput("Rider 1 Club")
            RF.RiderLicence(1) = GPRF.GprfInput("Rider 1 Licence")
            RF.RiderHeight(1) = GPRF.GprfInput("Rider 1 Height")
            RF.RiderWeight(1) = GPRF.GprfInput("Rider 1 Weight")

            RF.PonyName(1) = GPRF.GprfInput("Pony 1 Name")
            RF.PonySex(1) = GPRF.GprfInput("Pony 1 Sex")
            ' The born-year text is stored unchanged in PonyAge. No age is worked out from it.
            RF.PonyAge(1) = GPRF.GprfInput("Pony 1 Born Year")
            RF.PonyID(1) = GPRF.GprfInput("Pony 1 ID")
            RF.PonyHeight(1) = GPRF.GprfInput("Pony 1 Height")

            RF.PonyOwner(1) = GPRF.GprfInput("Pony 1 Owner")
            RF.GuardianName(1) = GPRF.GprfInput("Parent 1 Name")
            RF.GuardianPhone(1) = GPRF.GprfInput("Parent 1 Phone")
            RF.GuardianEmail(1) = GPRF.GprfInput("Parent 1 Email")
            RF.GroomName(1) = GPRF.GprfInput("Groom 1 Name")
            RF.GroomPhone(1) = GPRF.GprfInput("Groom 1 Phone")
            RF.GroomEmail(1) = GPRF.GprfInput("Groom 1 Email")

            RF.RiderName(2) = GPRF.GprfInput("Rider 2 Name")
            RF.RiderEmail(2) = GPRF.GprfInput("Rider 2 Email")
            RF.RiderAge(2) = GPRF.GprfInput("Rider 2 Age")
            RF.RiderPhone(2) = GPRF.GprfInput("Rider 2 Phone")
            RF.RiderClub(2) = GPRF.GprfInput("Rider 2 Club")
            RF.RiderLicence(2) = GPRF.GprfInput("Rider 2 Licence")
            RF.RiderHeight(2) = GPRF.GprfInput("Rider 2 Height")
            RF.RiderWeight(2) = GPRF.GprfInput("Rider 2 Weight")

            RF.PonyName(2) = GPRF.GprfInput("Pony 2 Name")
            RF.PonySex(2) = GPRF.GprfInput("Pony 2 Sex")
            RF.PonyAge(2) = GPRF.GprfInput("Pony 2 Born Year")
            RF.PonyID(2) = GPRF.GprfInput("Pony 2 ID")
            RF.PonyHeight(2) = GPRF.GprfInput("Pony 2 Height")

            RF.PonyOwner(2) = GPRF.GprfInput("Pony 2 Owner")
            RF.GuardianName(2) = GPRF.GprfInput("Parent 2 Name")
            RF.GuardianPhone(2) = GPRF.GprfInput("Parent 2 Phone")
            RF.GuardianEmail(2) = GPRF.GprfInput("Parent 2 Email")
            RF.GroomName(2) = GPRF.GprfInput("Groom 2 Name")
            RF.GroomPhone(2) = GPRF.GprfInput("Groom 2 Phone")
            RF.GroomEmail(2) = GPRF.GprfInput("Groom 2 Email")

            RF.RiderName(3) = GPRF.GprfInput("Rider 3 Name")
            RF.RiderEmail(3) = GPRF.GprfInput("Rider 3 Email")
            RF.RiderAge(3) = GPRF.GprfInput("Rider 3 Age")
            RF.RiderPhone(3) = GPRF.GprfInput("Rider 3 Phone")
            RF.RiderClub(3) = GPRF.GprfInput("Rider 3 Club")
            RF.RiderLicence(3) = GPRF.GprfInput("Rider 3 Licence")
            RF.RiderHeight(3) = GPRF.GprfInput("Rider 3 Height")
            RF.RiderWeight(3) = GPRF.GprfInput("Rider 3 Weight")

            RF.PonyName(3) = GPRF.GprfInput("Pony 3 Name")
            RF.PonySex(3) = GPRF.GprfInput("Pony 3 Sex")
            RF.PonyAge(3) = GPRF.GprfInput("Pony 3 Born Year")
            RF.PonyID(3) = GPRF.GprfInput("Pony 3 ID")
            RF.PonyHeight(3) = GPRF.GprfInput("Pony 3 Height")

            RF.PonyOwner(3) = GPRF.GprfInput("Pony 3 Owner")
            RF.GuardianName(3) = GPRF.GprfInput("Parent 3 Name")
            RF.GuardianPhone(3) = GPRF.GprfInput("Parent 3 Phone")
            RF.GuardianEmail(3) = GPRF.GprfInput("Parent 3 Email")
            RF.GroomName(3) = GPRF.GprfInput("Groom 3 Name")
            RF.GroomPhone(3) = GPRF.GprfInput("Groom 3 Phone")
            RF.GroomEmail(3) = GPRF.GprfInput("Groom 3 Email")

            RF.RiderName(4) = GPRF.GprfInput("Rider 4 Name")
            RF.RiderEmail(4) = GPRF.GprfInput("Rider 4 Email")
            RF.RiderAge(4) = GPRF.GprfInput("Rider 4 Age")
            RF.RiderPhone(4) = GPRF.GprfInput("Rider 4 Phone")
            RF.RiderClub(4) = GPRF.GprfInput("Rider 4 Club")
            RF.RiderLicence(4) = GPRF.GprfInput("Rider 4 Licence")
            RF.RiderHeight(4) = GPRF.GprfInput("Rider 4 Height")
            RF.RiderWeight(4) = GPRF.GprfInput("Rider 4 Weight")

            RF.PonyName(4) = GPRF.GprfInput("Pony 4 Name")
            RF.PonySex(4) = GPRF.GprfInput("Pony 4 Sex")
            RF.PonyAge(4) = GPRF.GprfInput("Pony 4 Born Year")
            RF.PonyID(4) = GPRF.GprfInput("Pony 4 ID")
            RF.PonyHeight(4) = GPRF.GprfInput("Pony 4 Height")

            RF.PonyOwner(4) = GPRF.GprfInput("Pony 4 Owner")
            RF.GuardianName(4) = GPRF.GprfInput("Parent 4 Name")
            RF.GuardianPhone(4) = GPRF.GprfInput("Parent 4 Phone")
            RF.GuardianEmail(4) = GPRF.GprfInput("Parent 4 Email")
            RF.GroomName(4) = GPRF.GprfInput("Groom 4 Name")
            RF.GroomPhone(4) = GPRF.GprfInput("Groom 4 Phone")
            RF.GroomEmail(4) = GPRF.GprfInput("Groom 4 Email")

            RF.RiderName(5) = GPRF.GprfInput("Rider 5 Name")
            RF.RiderEmail(5) = GPRF.GprfInput("Rider 5 Email")
            RF.RiderAge(5) = GPRF.GprfInput("Rider 5 Age")
            RF.RiderPhone(5) = GPRF.GprfInput("Rider 5 Phone")
            RF.RiderClub(5) = GPRF.GprfInput("Rider 5 Club")
            RF.RiderLicence(5) = GPRF.GprfInput("Rider 5 Licence")
            RF.RiderHeight(5) = GPRF.GprfInput("Rider 5 Height")
            RF.RiderWeight(5) = GPRF.GprfInput("Rider 5 Weight")

            RF.PonyName(5) = GPRF.GprfInput("Pony 5 Name")
            RF.PonySex(5) = GPRF.GprfInput("Pony 5 Sex")
            RF.PonyAge(5) = GPRF.GprfInput("Pony 5 Born Year")
            RF.PonyID(5) = GPRF.GprfInput("Pony 5 ID")
            RF.PonyHeight(5) = GPRF.GprfInput("Pony 5 Height")

            RF.PonyOwner(5) = GPRF.GprfInput("Pony 5 Owner")
            RF.GuardianName(5) = GPRF.GprfInput("Parent 5 Name")
            RF.GuardianPhone(5) = GPRF.GprfInput("Parent 5 Phone")
            RF.GuardianEmail(5) = GPRF.GprfInput("Parent 5 Email")
            RF.GroomName(5) = GPRF.GprfInput("Groom 5 Name")
            RF.GroomPhone(5) = GPRF.GprfInput("Groom 5 Phone")
            RF.GroomEmail(5) = GPRF.GprfInput("Groom 5 Email")

            ' Arena party and assistant referee entries exist only in slots 1 and 2. The form's
            ' "Grade" key is stored as AssRefLevel.
            RF.ArenaPartyName(1) = GPRF.GprfInput("Arena Party 1 Name")
            RF.ArenaPartyClub(1) = GPRF.GprfInput("Arena Party 1 Club")
            RF.ArenaPartyName(2) = GPRF.GprfInput("Arena Party 2 Name")
            RF.ArenaPartyClub(2) = GPRF.GprfInput("Arena Party 2 Club")

            RF.AssRefName(1) = GPRF.GprfInput("Assistant Referee 1 Name")
            RF.AssRefClub(1) = GPRF.GprfInput("Assistant Referee 1 Club")
            RF.AssRefLevel(1) = GPRF.GprfInput("Assistant Referee 1 Grade")
            RF.AssRefAge(1) = GPRF.GprfInput("Assistant Referee 1 Age")
            RF.AssRefName(2) = GPRF.GprfInput("Assistant Referee 2 Name")
            RF.AssRefClub(2) = GPRF.GprfInput("Assistant Referee 2 Club")
            RF.AssRefLevel(2) = GPRF.GprfInput("Assistant Referee 2 Grade")
            RF.AssRefAge(2) = GPRF.GprfInput("Assistant Referee 2 Age")

            RF.Nationality(1) = GPRF.GprfInput("Nationality 1")
            RF.Nationality(2) = GPRF.GprfInput("Nationality 2")

            RF.AddInfo = GPRF.GprfInput("Additional Info")

        Catch ex1 As Exception
            ReadError = True
        End Try

    End Sub


    ''' <summary>
    ''' Returns the trimmed text before the first occurrence of the delimiter. The caller must check
    ''' that the delimiter is present. For example, with a one-character delimiter at position 11 of
    ''' "Team Name  x Blue", locDelimeter is 10 and the key is "Team Name".
    ''' </summary>
    Private Function GprfKey(ByVal textLine As String) As String

        Dim locDelimeter As Integer
        Dim lText As String

        ' InStr is 1-based, so subtracting 1 gives the number of characters before the delimiter,
        ' which is exactly the count Left needs.
        locDelimeter = InStr(textLine, M12.spGPRFDelimeter) - 1
        lText = LTrim(RTrim(RTrim(Strings.Left(textLine, locDelimeter))))
        If Not String.IsNullOrEmpty(lText) Then
            GprfKey = lText
        Else
            GprfKey = ""
        End If

    End Function


    ''' <summary>
    ''' Returns the trimmed text after the first character of the delimiter. For a line of length 20
    ''' with the delimiter at position 10, Right takes the last 10 characters, 11 to 20. A delimiter
    ''' longer than one character would leave its remaining characters at the start of the value
    ''' before trimming.
    ''' </summary>
    Private Function GprfValue(ByVal textLine As String) As String

        Dim locDelimeter As Integer
        Dim tLen As Integer
        Dim lText As String

        locDelimeter = InStr(textLine, M12.spGPRFDelimeter)
        tLen = Len(textLine)
        lText = LTrim(RTrim(Strings.Right(textLine, (tLen - locDelimeter))))
        If Not String.IsNullOrEmpty(lText) Then
            GprfValue = lText
        Else
            GprfValue = ""
        End If

    End Function


    ''' <summary>
    ''' Case-insensitive test of whether either argument is one of Ind, Individual, Pair or Team.
    ''' For example, "TEAM" or "pair" returns True. An empty string, or any other word in both
    ''' arguments, leaves the result at False.
    ''' </summary>
    Private Function IsRegForm(ByVal ThisType1 As String, ByVal ThisType2 As String) As Boolean

        IsRegForm = False

        If ThisType1.ToLower = "Ind".ToLower Then
            IsRegForm = True
        ElseIf ThisType1.ToLower = "Individual".ToLower Then
            IsRegForm = True
        ElseIf ThisType1.ToLower = "Pair".ToLower Then
            IsRegForm = True
        ElseIf ThisType1.ToLower = "Team".ToLower Then
            IsRegForm = True
        ElseIf ThisType2.ToLower = "Ind".ToLower Then
            IsRegForm = True
        ElseIf ThisType2.ToLower = "Individual".ToLower Then
            IsRegForm = True
        ElseIf ThisType2.ToLower = "Pair".ToLower Then
            IsRegForm = True
        ElseIf ThisType2.ToLower = "Team".ToLower Then
            IsRegForm = True
        End If

    End Function


    ''' <summary>
    ''' Checks that the text before the delimiter matches LeadingText and returns what follows. It
    ''' assumes exactly one character between the label and the delimiter, and one after it. For
    ''' "Name : Bob" with ':' at position 6, LineLen is 4, Left gives "Name", and Mid starts at 8,
    ''' returning "Bob".
    ''' </summary>
    Private Function StripGPrfLine2(ByVal InLine As String, ByVal Delimeter As Char, ByVal LeadingText As String, ByRef ReadError As Boolean) As String

        Dim LineLen As Integer

        ' On a mismatch the function sets ReadError and returns without a value, so the caller
        ' gets Nothing and must check the flag.
        LineLen = InStr(InLine, CStr(Delimeter)) - 2
        If Strings.Left(InLine, LineLen) <> LeadingText Then
            ReadError = True
            Exit Function
        End If
        ' Adding 4 moves from two places before the delimiter to two places after it, skipping the
        ' delimiter and the single separator that follows.
        LineLen = LineLen + 4
        StripGPrfLine2 = Mid(InLine, LineLen)

    End Function


    Private Function ReadCellValueBasic(ByVal xlWB As ExcelWorkbook, ByVal cellName As String, ByVal cellNotFound As Boolean) As String
        cellNotFound = False

    End Function


    Private Function ReadCell(ByVal xlWB As ExcelWorkbook, ByVal oldName As String, ByVal newName As String) As String

    End Function


    ''' <summary>
    ''' Drops every CR and turns each LF into two Chr(7). "a" &amp; vbCrLf &amp; "b" becomes "a"
    ''' &amp; Chr(7) &amp; Chr(7) &amp; "b". Empty or Nothing input returns Nothing, not "".
    ''' </summary>
    Private Function LineFeedToBells(inText As String) As String

        If inText Is Nothing Then Return Nothing
        Dim textCharArray() As Char = inText.ToCharArray
        Dim i As Char
        ' Starting from Nothing is what makes empty input return Nothing. String concatenation
        ' treats Nothing as empty, so the first append produces the first real string.
        Dim textOutput As String = Nothing

        For Each i In textCharArray
            If Convert.ToInt32(i) = 13 Then
            ElseIf Convert.ToInt32(i) = 10 Then
                textOutput += Chr(7) & Chr(7)
            Else
                textOutput += i
            End If
        Next

        Return textOutput

    End Function


    ''' <summary>
    ''' Processes every file directly in FolderToUse, one at a time, through RF into Comp, sorting
    ''' failures into ErrorString slots. Slot 1 receives subfolders, 4 wrong file types, 5 files
    ''' that are not forms, and 7 read errors. The caller's array must therefore reach index 7, and
    ''' each entry is appended after a new line.
    ''' </summary>
    Private Sub Read_All_RegForms(ByVal FolderToUse As String, ByRef ErrorString() As String)

        Dim fCount As Integer
        Dim ReadError As Boolean = False
        Dim NotRegForm As Boolean = False
        Dim WrongCompType As Boolean = False
        Dim SkipForm As Boolean = False
        Dim k As Integer

        ' The file list is shifted up one place so it can be walked from 1. For example, files a,
        ' b, c become "", a, b, c, and k runs from 1 to 3. Slot 0 is left as "" and never read.
        Dim directories() As String = Directory.GetFiles(FolderToUse)
        fCount = directories.Length
        ReDim Preserve directories(fCount)
        For k = fCount To 1 Step -1
            directories(k) = directories(k - 1)
        Next
        directories(0) = ""

        ' Subfolders are not searched. Their paths are only listed in ErrorString(1) so they can
        ' be reported.
        Dim directories2() As String = IO.Directory.GetDirectories(FolderToUse)
        If directories2.Length > 0 Then
            Dim maxDirCount As Integer = directories2.Length
            For k = 1 To maxDirCount
                ErrorString(1) += vbNewLine & directories2(k - 1)
            Next
        End If

        ' The wait form stays open for the whole loop and is closed only after the last file.
        Dim BusyForm As New PleaseWait
        BusyForm.Show()

        For k = 1 To fCount
            'clear TRF
            RF.ClearAll()
            ReadError = False
            NotRegForm = False
            WrongCompType = False
            SkipForm = False

            'Determine file type
            Dim txtExt As String = FindFileExtention(directories(k))
            ' Only xls, xlsx and ods files are read. Any other extension shows a message box for
            ' each such file and is listed under ErrorString(4).
            If txtExt = "xls" OrElse txtExt = "xlsx" OrElse txtExt = "ods" Then
                'read Spread Sheet Registration Forms
                Read_One_RegForm_SpreadSheet(directories(k), ReadError, NotRegForm)
            Else
                MsgBox("WrongFileType")
                WrongCompType = True
                ErrorString(4) += vbNewLine & directories(k)
            End If

            ' Files flagged here never reach the unit-creation code below, so they do not use up a
            ' unit ID.
            If WrongCompType OrElse SkipForm Then
                'blank page does not have location or type. Therefore do not process.
            Else

                If Not NotRegForm Then
                    If Not ReadError Then
                        ' A unit ID is taken and registered only after a clean read. Failed forms
                        ' therefore leave no empty unit behind.
                        Dim NewUnitID As String = Comp.NextFreeUnitID()
                        Comp.AddNewUniqueUnitID(NewUnitID)
                        ' The fields copied depend on Comp.Type, the competition's type, not on
                        ' the type written in the form. For "Ind", rider 1's name is not copied.
                        ' For a type outside Ind, Pair and Team, unit name and colour are skipped,
                        ' but pony 1, guardian 1 and AddInfo below are still set.
                        If Comp.Type = "Ind" Then

                            Comp.UnitName(NewUnitID) = RF.UnitName
                            Comp.RidingColor(NewUnitID) = RF.UnitColor
                            Comp.RiderEmail(NewUnitID, 1) = RF.RiderEmail(1)
                            Comp.RiderAge(NewUnitID, 1) = RF.RiderAge(1)
                            Comp.RiderPhone(NewUnitID, 1) = RF.RiderPhone(1)

                        ElseIf Comp.Type = "Pair" Or Comp.Type = "Team" Then

                            Comp.UnitName(NewUnitID) = RF.UnitName
                            Comp.RidingColor(NewUnitID) = RF.UnitColor
                            Comp.RiderName(NewUnitID, 1) = RF.RiderName(1)
                            Comp.RiderEmail(NewUnitID, 1) = RF.RiderEmail(1)
                            Comp.RiderAge(NewUnitID, 1) = RF.RiderAge(1)
                            Comp.RiderPhone(NewUnitID, 1) = RF.RiderPhone(1)

                        End If

                        ' Pony 1 and guardian 1 are copied for every competition type. Club,
                        ' licence, height, groom and official fields stay in RF and are not copied
                        ' anywhere in this method.
                        Comp.PonyName(NewUnitID, 1) = RF.PonyName(1)
                        Comp.GuardianName(NewUnitID, 1) = RF.GuardianName(1)
                        Comp.GuardianPhone(NewUnitID, 1) = RF.GuardianPhone(1)
                        Comp.GuardianEmail(NewUnitID, 1) = RF.GuardianEmail(1)

                        ' Pair and Team get rider 2, and only Team gets riders 3 to 5. For
                        ' example, in a Pair competition, riders 3 to 5 from a team form are
                        ' dropped.
                        If Comp.Type = "Pair" Or Comp.Type = "Team" Then

                            Comp.RiderName(NewUnitID, 2) = RF.RiderName(2)
                            Comp.RiderEmail(NewUnitID, 2) = RF.RiderEmail(2)
                            Comp.RiderAge(NewUnitID, 2) = RF.RiderAge(2)
                            Comp.RiderPhone(NewUnitID, 2) = RF.RiderPhone(2)
                            Comp.PonyName(NewUnitID, 2) = RF.PonyName(2)
                            Comp.GuardianName(NewUnitID, 2) = RF.GuardianName(2)
                            Comp.GuardianPhone(NewUnitID, 2) = RF.GuardianPhone(2)
                            Comp.GuardianEmail(NewUnitID, 2) = RF.GuardianEmail(2)

                        End If

                        If Comp.Type = "Team" Then

                            Comp.RiderName(NewUnitID, 3) = RF.RiderName(3)
                            Comp.RiderEmail(NewUnitID, 3) = RF.RiderEmail(3)
                            Comp.RiderAge(NewUnitID, 3) = RF.RiderAge(3)
                            Comp.RiderPhone(NewUnitID, 3) = RF.RiderPhone(3)
                            Comp.PonyName(NewUnitID, 3) = RF.PonyName(3)
                            Comp.GuardianName(NewUnitID, 3) = RF.GuardianName(3)
                            Comp.GuardianPhone(NewUnitID, 3) = RF.GuardianPhone(3)
                            Comp.GuardianEmail(NewUnitID, 3) = RF.GuardianEmail(3)

                            Comp.RiderName(NewUnitID, 4) = RF.RiderName(4)
                            Comp.RiderEmail(NewUnitID, 4) = RF.RiderEmail(4)
                            Comp.RiderAge(NewUnitID, 4) = RF.RiderAge(4)
                            Comp.RiderPhone(NewUnitID, 4) = RF.RiderPhone(4)
                            Comp.PonyName(NewUnitID, 4) = RF.PonyName(4)
                            Comp.GuardianName(NewUnitID, 4) = RF.GuardianName(4)
                            Comp.GuardianPhone(NewUnitID, 4) = RF.GuardianPhone(4)
                            Comp.GuardianEmail(NewUnitID, 4) = RF.GuardianEmail(4)

                            Comp.RiderName(NewUnitID, 5) = RF.RiderName(5)
                            Comp.RiderEmail(NewUnitID, 5) = RF.RiderEmail(5)
                            Comp.RiderAge(NewUnitID, 5) = RF.RiderAge(5)
                            Comp.RiderPhone(NewUnitID, 5) = RF.RiderPhone(5)
                            Comp.PonyName(NewUnitID, 5) = RF.PonyName(5)
                            Comp.GuardianName(NewUnitID, 5) = RF.GuardianName(5)
                            Comp.GuardianPhone(NewUnitID, 5) = RF.GuardianPhone(5)
                            Comp.GuardianEmail(NewUnitID, 5) = RF.GuardianEmail(5)

                        End If

                        ' Trainer details are kept only for Team competitions.
                        If Comp.Type = "Team" Then
                            Comp.TrainerName(NewUnitID) = RF.TrainerName
                            Comp.TrainerEmail(NewUnitID) = RF.TrainerEmail
                            Comp.TrainerAge(NewUnitID) = RF.TrainerAge
                            Comp.TrainerPhone(NewUnitID) = RF.TrainerPhone
                        End If

                        Comp.AddInfo(NewUnitID) = RF.AddInfo

                        ' When Comp.FormIsSaved(4) is true, each added unit is also recorded as an
                        ' "Add" action carrying the unit name, in a new slot of row 1 of
                        ' sp_xAction.
                        If Comp.FormIsSaved(4) Then
                            Dim ThisActionIndex As Integer = GetNewActionIndex()
                            sp_xAction(1, ThisActionIndex).Action = "Add"
                            sp_xAction(1, ThisActionIndex).Parameter1 = Comp.UnitName(NewUnitID)
                        End If

                    Else

                        ' The form was read as a registration form but failed, so its path is
                        ' listed under ErrorString(7).
                        ErrorString(7) += vbNewLine & directories(k)

                    End If

                Else

                    ' The reader marked the file as not a registration form, so its path is listed
                    ' under ErrorString(5) and no unit is created.
                    ErrorString(5) += vbNewLine & directories(k)

                End If

            End If

        Next k

        ' The wait form is closed once all files have been handled and its reference is dropped.
        BusyForm.Close()
        BusyForm = Nothing


    End Sub


End Class
