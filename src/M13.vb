''' <summary>
''' Legacy records of the file formats before the Comp class (competition, colour, ini, saved-draw,
''' race, equipment and race-list files), and the shared instances the readers fill. A Class, not a
''' Module, so that its nested xColors does not hide PdfSharp's XColors; the project imports it.
''' </summary>
Public NotInheritable Class M13

    ''' <summary>
    ''' Only index 1 is used. The readers take CC(1) ByRef, so it must be ReDim'd before reading.
    ''' </summary>
    Public Shared CC() As CompetitionData
    ''' <summary>
    ''' RT is a single Shared copy used by the whole program. Because xRaceTexts is a Structure,
    ''' copying RT into a local and changing the copy's scalar fields leaves RT unchanged. Its array
    ''' fields are references, though, so changing elements through the copy does change RT's
    ''' arrays.
    ''' </summary>
    Public Shared RT As xRaceTexts
    ''' <summary>
    ''' ReadAllequ30 replaces EL.Arena with a fresh (3, count) array, so each successful read drops
    ''' every earlier layout. For 2 arenas it reads 6 lines, into Arena(1 to 3, 1) and then Arena(1
    ''' to 3, 2).
    ''' </summary>
    Public Shared EL As xEquipmentList

    ''' <summary>
    ''' Race names by race type, filled by ReadAllRaces; PrintLanguage is (language, race).
    ''' </summary>
    Public Structure xRaceTexts
        ''' <summary>
        ''' When filled through ReadAllRaces30, each list holds its names at 1 to the count read,
        ''' and slot 0 is Nothing. Length is therefore one more than the number of races; for 4
        ''' races, Length is 5.
        ''' </summary>
        Public Domestic() As String
        Public International() As String
        Public Custom() As String
        Public PonyClub() As String
        ''' <summary>
        ''' Because this array has two dimensions, ReDim Preserve can only change its last (race)
        ''' dimension. Changing the number of languages needs a plain ReDim, which clears every
        ''' entry.
        ''' </summary>
        Public PrintLanguage(,) As String
    End Structure

    ''' <summary>
    ''' Arena layouts filled by ReadAllequ30 as (part 1 to 3, race).
    ''' </summary>
    Public Structure xEquipmentList
        ''' <summary>
        ''' The index order is (field, arena), the reverse of xOriginalEquipment.Equipment's (arena,
        ''' field). Code that copies between the two must swap the indices. Because the arena is the
        ''' last dimension, ReDim Preserve can add arenas without losing the existing ones.
        ''' </summary>
        Public Arena(,) As String
    End Structure

    ''' <summary>
    ''' A competition as held by the file formats 4.0 to 4.6. A Structure, so that ReDim CC(1) gives
    ''' a usable record whose array fields are then ReDim'd one by one.
    ''' </summary>
    Public Structure CompetitionData
        ''' <summary>
        ''' Assigning CC(1) to a local variable copies this whole record. Changing the local's
        ''' scalar fields does not touch CC(1), but its array fields still refer to the same arrays,
        ''' so element changes made through the local show up in CC(1).
        ''' </summary>
        Public Read_Only As Boolean
        Public MaxDefLines As Integer
        Public MaxNumLines As Integer
        Public DrawMode As String
        Public DrawQuality As Integer
        Public DrawValidationType As Char
        Public NumHeats() As Integer
        Public LastFinal As Integer
        Public LastSession As Integer
        Public NumLines(,) As Integer
        Public DrawName(,,) As String
        Public OssStatus As Integer
        Public OssNumHeats() As Integer
        Public OssNumRaces() As Integer
        Public OssNumLines(,) As Integer
        Public OssHS(,) As M14.HeatStatus
        Public OssRaces(,) As String
        Public OssNumTPI() As Integer
        Public OssDraw(,,) As String
        Public OssRRE(,,,) As String
        Public OssRRS(,,,) As String
        Public OssUsePP(,) As Boolean
        Public CompID As String
        Public OssPP(,,) As String
        Public CompName As String
        Public OssTotal(,,) As String
        Public OssCF(,,) As String
        Public CompPlace As String
        Public OssGT(,,) As String
        Public OssPos(,,) As String
        Public CompDate As String
        Public OssTPIName() As String
        Public OssTPIColour() As String
        Public OneDayComp As Boolean
        Public CompType As String
        Public NumSessions As Integer
        Public NumSemiFinals As Integer
        Public NumFinals As Integer
        Public TB1_Exists As Boolean
        Public TB1_Status As M14.TBStatus
        Public TB1_NumGroups As Integer
        Public TB1_NumTPIinGroups() As Integer
        Public UseMultiLguPrints As Boolean
        Public TB1_Pos(,) As String
        Public TB1_Name(,) As String
        Public CompStartDate As String
        Public TB1_Points(,) As Double
        Public CompEndDate As String
        Public TB2_Exists As Boolean
        Public TB2_Status As M14.TBStatus
        Public TB2_NumGroups As Integer
        Public TB2_NumTPIinGroups() As Integer
        Public TB2_GroupDescription() As String
        Public TB2_StartLowestFinal() As String
        Public TB2_Processed() As Boolean
        Public TB2_Pos(,) As String
        Public TB2_Name(,) As String
        Public TB2_Points(,) As Double
        Public TBeF() As Boolean
        Public TBeFPos(,) As String
        Public TBeFGroup(,) As String
        Public SesPreResCreated As Integer
        Public OSSTestMode As Boolean
        Public OSSAutoUploadMode As Boolean
        Public OSSTPICustomID() As String
        Public OSSTPIIDType As Integer
        Public OSSTPICustomIDUsed As Boolean
        Public NumRaceNameOverrides As Integer
        Public RaceNameOverrideInfo(,) As String
        Public SpecifyRacesIndividualy As Boolean
        Public NumRaces() As Integer
        Public MaxNumRaces As Integer
        Public RaceType As String
        Public Races(,) As String
        Public TB_Race() As String
        Public NumTPI As Integer
        Public IMGADrawPartsDone As Integer
        Public DrawNumber(,,) As String
        Public SFPopMethod As M14.SFPopulationMethod
        Public OSSCountBack As Boolean
        Public CFtoFinals As Boolean
        Public OSSTPIHatColName() As String
        ''' <summary>
        ''' Elements of a newly ReDim'd array are Color.Empty, which has alpha 0. An unfilled entry
        ''' therefore draws as transparent; IsEmpty can detect it.
        ''' </summary>
        Public OSSTPIHatColor() As Color
        Public OssRS(,,) As M14.RaceStatus
        Public TotNumTPIs As Integer
        Public PosMode As Boolean
        Public OSSTPIHatColShortCode() As String
        Public OsxNumRaces(,) As Integer
        Public OsxAdvancedRacesMode() As Boolean
        Public OsxRaces(,,) As String
        Public TotalsOnly As Boolean
        Public OssTRRE(,,) As String
        Public LowerFinals As Boolean
        Public NumUpperFinals As Integer
        Public NumLowerFinals As Integer
        Public B_FinalNum As Integer
        Public AfinalOnly(,) As Boolean
        Public NumTBRaces As Integer
        Public UseSwapRacesInEvenHeats As Integer
        Public SwapRacesInThisSession() As Boolean
        Public AssistantRefereesType() As String
        Public ArenaPartyType() As String
        Public AssistLiveStream As Boolean
        Public DefaultStartWeekday() As String
        ''' <summary>
        ''' Unset elements hold Date.MinValue. An = comparison with Nothing is True for them, which
        ''' is how an empty entry can be recognised.
        ''' </summary>
        Public DefaultStartTime() As Date
        Public DefaultArena() As String
        Public HeatStartWeekday(,) As String
        Public HeatStartTime(,) As Date
        Public HeatArena(,) As String
        Public UseNationalFlags As Boolean
        Public DrawFlag(,,) As String
        Public TB1_GroupDescription() As String
        Public TB1_StartLowestFinal() As String
        Public TB1_Processed() As Boolean
        Public f6PrintType As String
        Public f6Heading As String
        Public f6HeadingStd As String
        Public f6HeadingCust As String
        Public f6Header As String
        Public f6Footer As String
        Public f6AddText1 As String
        Public UpperLeftLogo As String
        Public f6AddText2 As String
        Public f6GroupName As String
        Public f6TrainerName As String
        Public f6TrainerPhone As String
        Public f6RiderName As String
        Public f6RiderPhone As String
        Public f6PonyName As String
        Public f6CustHeadingText As String
        Public f6AddInfoText1 As String
        Public f6AddInfoText2 As String
        Public UpperRightLogo As String
        Public ApWarnUserAboutTpiUpdates As Boolean
        Public ApLinesSes As String
        Public ApLinesSF As String
        Public ApLinesFin As String
        Public ApDistSesNormal As Integer
        Public ApDistSfNormal As Integer
        Public ApDistFinNormal As Integer
        Public ApDistSesDouble As Integer
        Public ApDistSfDouble As Integer
        Public ApDistFinDouble As Integer
        Public ApMaxNumHeats As Integer
        Public ApMaxNumLines As Integer
        Public ApNumHeats() As Integer
        Public ApNumLines(,) As Integer
        Public AP(,,) As String
        Public ArWarnUserAboutTpiUpdates As Boolean
        Public ArLinesSes As String
        Public ArLinesSF As String
        Public ArLinesFin As String
        Public ArDistSesNormal As Integer
        Public ArDistSfNormal As Integer
        Public ArDistFinNormal As Integer
        Public ArDistSesDouble As Integer
        Public ArDistSfDouble As Integer
        Public ArDistFinDouble As Integer
        Public ArMaxNumHeats As Integer
        Public ArMaxNumLines As Integer
        Public ArNumHeats() As Integer
        Public ArNumLines(,) As Integer
        Public AR(,,) As String
        Public TeamPhone(,) As String
        Public TeamEmail(,) As String
        Public TeamNumRiders() As Integer
        Public TeamAddInfo() As String
        Public PairName() As String
        Public PairColour() As String
        Public PairRider(,) As String
        Public PairAge(,) As String
        Public PairPony(,) As String
        Public PairPhone(,) As String
        Public PairEmail(,) As String
        Public PairAddInfo() As String
        Public IndColour() As String
        Public IndRider() As String
        Public IndAge() As String
        Public IndPony() As String
        Public IndPhone() As String
        Public IndEmail() As String
        Public IndAddInfo() As String
        Public OssTPIRiderName(,) As String
        Public OssTPIPonyName(,) As String
        Public TeamName() As String
        Public TeamColour() As String
        Public TeamRider(,) As String
        Public TeamAge(,) As String
        Public TeamPony(,) As String
        Public IndGuardianName() As String
        Public IndGuardianPhone() As String
        Public IndGuardianEmail() As String
        Public PairGuardianName(,) As String
        Public PairGuardianPhone(,) As String
        Public PairGuardianEmail(,) As String
        Public TeamGuardianName(,) As String
        Public TeamGuardianPhone(,) As String
        Public TeamGuardianEmail(,) As String
        Public IndNationality() As String
        Public PairNationality(,) As String
        Public TeamNationality() As String
        Public FirstSemiFinal As Integer
        Public LastSemiFinal As Integer
        Public FirstFinal As Integer
    End Structure

    Public Structure xColors
        Public ColorName As String
        Public ColorShortCode As String
        ''' <summary>
        ''' The three components are plain Integers with no range check. Color.FromArgb throws
        ''' ArgumentException for any component outside 0 to 255, so values must be kept in that
        ''' range before they are turned into a Color.
        ''' </summary>
        Public CompR As Integer
        Public CompG As Integer
        Public CompB As Integer
    End Structure

    Public Structure INI
        Public Version As Integer
        Public Release As Integer
        Public Fix As Integer
        Public BetaLevel As Integer
        Public FirstTimeV4Use As Boolean
        Public LastSaveOfIniFile As String
    End Structure

    Public Structure SavedDraw
        Public NumTeams As Short
        Public NumSessions As Short
        Public NumHeats As Short
        ''' <summary>
        ''' ReadSavedDraw30 sizes this as NumLines(NumHeats) and fills indices 1 to NumHeats. Index
        ''' 0 stays 0.
        ''' </summary>
        Public NumLines() As Short
        ''' <summary>
        ''' This array is indexed (session, heat, line) from 1. The line dimension has one size for
        ''' every heat. If heat 1 has 4 lines and heat 2 has 3, Draw(ses, 2, 4) exists but is never
        ''' read and stays 0.
        ''' </summary>
        Public Draw(,,) As Short
    End Structure

    Public Structure xOriginalRaces
        ''' <summary>
        ''' xWriteAllRaces writes Length - 1 names, starting at index 1, so the array must keep an
        ''' empty slot 0 for the count to survive a write and read-back. For example, Race(0 to 3)
        ''' writes a count of 3, and xReadAllRaces30 rebuilds Race(0 to 3).
        ''' </summary>
        Public Race() As String
    End Structure

    Public Structure xOriginalEquipment
        ''' <summary>
        ''' xWriteAllEqu computes the arena count as (Length - 4) / 4, which is correct only while
        ''' the second upper bound stays 3. An array declared (5, 4) has 30 elements, giving 6.5;
        ''' CInt rounds this to 6, so a wrong count is written.
        ''' </summary>
        Public Equipment(,) As String
    End Structure

    ''' <summary>
    ''' The readers and SaveRacesToFile index the arrays without sizing them, so they are sized here:
    ''' up to 27 groups (three one-digit counts in SessionsFinals) of up to 35 races (one character
    ''' each), plus the tie-break race.
    ''' </summary>
    Public Class xRaceListStore
        ''' <summary>
        ''' Because xRaceListStore is a Class, an instance exists only after New. Each New allocates
        ''' its own arrays with the sizes declared below, and assigning one variable to another
        ''' shares a single instance rather than copying it.
        ''' </summary>
        Public SessionsFinals As String
        ''' <summary>
        ''' Upper bound 27 gives 28 slots, indices 0 to 27. That is enough for 27 groups whether
        ''' they are numbered from 0 or from 1.
        ''' </summary>
        Public NumRaces(27) As Integer
        ''' <summary>
        ''' 27 * 35 + 1 evaluates to 946, so indices 0 to 946 exist, 947 slots in all. Any index
        ''' above 946 throws IndexOutOfRangeException.
        ''' </summary>
        Public Races(27 * 35 + 1) As String
    End Class

End Class
