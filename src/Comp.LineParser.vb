' Reads one line of text made of a name, a middle field and a value separated by commas, and
' stores the value in the matching shared field of Comp. The line is split at its first two
' commas, dropping a fixed number of characters after each one. The name then picks a branch in
' one large Select Case. Plain settings overwrite a single field, while repeated items are added
' to a collection under the middle field as key. Values are converted with CBool, CInt,
' Enum.Parse, DateTime.Parse or helper functions before storing. The result is True for an unknown
' name or the "Not Initialized" marker, and a badly shaped line or an unconvertible value throws
' instead of returning.
Imports System.Data.OleDb
Imports ElteLix.M14
Imports ElteLix.f3

Partial Public NotInheritable Class Comp


    ''' <summary>
    ''' Works on one line per call and keeps no state of its own, so each call depends only on its
    ''' line and on the shared fields it writes. The name part is read up to the first comma. The
    ''' middle field starts five characters after that comma and ends just before the second comma.
    ''' The value starts seven characters after the second comma and runs to the end of the line.
    ''' </summary>
    Public Shared Function ProcessLine(ByVal myLine As String) As Boolean
        'Watch function not initialized!!!

        Dim ErrorEncounterd As Boolean

        ' Both indexes hold 1-based positions from InStr, where 0 means no comma was found; the
        ' Substring calls below are 0-based, which is why each offset is adjusted.
        Dim KomaIndex1 As Integer = 0
        Dim KomaIndex2 As Integer = 0
        Dim VarName As String = Nothing    'Sim būs Property vārds
        Dim VarType As String = Nothing    'Sim būs Property datu tips Hiding Value
        Dim VarValue As String = Nothing   'Sim būs Property vērtība

        ' With no comma at all this is 0, so the Substring below gets a length of -1 and throws
        ' ArgumentOutOfRangeException before any field is touched.
        KomaIndex1 = InStr(myLine, ",")
        ' Searching starts one past the first comma, so the second comma is found even if the name
        ' part is empty. If there is no second comma, KomaIndex2 is 0 and the middle-field
        ' Substring gets a negative length and throws, unless the marker check below returns
        ' first.
        KomaIndex2 = InStr(KomaIndex1 + 1, myLine, ",")

        ' Worked example, line "Id,abcdeK1,abcdefg42": the first comma is at 1-based position 3,
        ' so this takes 2 characters and gives "Id".
        VarName = myLine.Substring(0, KomaIndex1 - 1)
        ' The marker is tested before the middle field and value are cut, so such a line needs
        ' only its first comma. It returns True, the same result an unknown name gives.
        If VarName = "Not Initialized" Then Return True

        ' Skips the five characters after the first comma. For "Id,abcdeK1,abcdefg42", KomaIndex1
        ' = 3 and KomaIndex2 = 11, so this is Substring(8, 2) = "K1".
        VarType = myLine.Substring(KomaIndex1 + 5, KomaIndex2 - KomaIndex1 - 6)
        ' Skips the seven characters after the second comma and keeps the rest, so later commas
        ' stay inside the value. For the example line this is Substring(18) = "42". A line that
        ' ends sooner throws.
        VarValue = myLine.Substring(KomaIndex2 + 7)



        ' The Case strings are the names expected in the text, so they must stay as they are even
        ' where they differ from the field they fill, for example "UnitColor" fills _ridingColor
        ' and "PonyGender" fills _ponySex.
        Select Case VarName
            Case "FormIsSaved"
                'PROPERTY: FormIsSaved
                _formIsSaved.Add(VarType, CBool(VarValue))
            Case "FormHasMandentoryData"
                _formHasMandentoryData.Add(VarType, CBool(VarValue))
            Case "GpVersion"
                ' Single-value settings are overwritten, so if the name appears on several lines,
                ' the last line read decides the value.
                _gpVersion = VarValue
            Case "Id"
                _id = VarValue
            Case "Name"
                _name = VarValue
            Case "Location"
                _location = VarValue
            Case "Duration"
                _duration = VarValue
            Case "OneDayComp"
                _oneDayComp = CBool(VarValue)
            Case "Type"
                _type = VarValue
            Case "NumSessions"
                _numSessions = VarValue
            Case "NumSemiFinals"
                _numSemiFinals = VarValue
            Case "NumFinals"
                _numFinals = VarValue
            Case "UseMultiLguPrints"
                _useMultiLguPrints = CBool(VarValue)
            Case "StartDate"
                _startDate = VarValue
            Case "EndDate"
                _endDate = VarValue
            Case "UpperLeftLogo"
                _upperLeftLogo = VarValue
            Case "UpperRightLogo"
                _upperRightLogo = VarValue
            Case "HostName"
                _hostName = VarValue
            Case "EventLevel"
                _eventLevel = VarValue
            Case "ClassLevel"
                _classLevel = VarValue
            Case "AgeGroup"
                _ageGroup = VarValue
            Case "DataPanelStateHighForm2"
                ' Goes through the DataPanelStateHighForm2 member rather than an underscore field,
                ' as do the other DataPanelStateHighForm cases below.
                DataPanelStateHighForm2 = CBool(VarValue)
            Case "SpecifyRacesIndividualy"
                _specifyRacesIndividualy = CBool(VarValue)
            Case "MaxNumRaces"
                _maxNumRaces = VarValue
            Case "RaceType"
                _raceType = VarValue
            Case "NumRaces"
                ' CInt rounds halves to the nearest even number, so "2.5" stores 2 and "3.5"
                ' stores 4. Text that is not numeric throws InvalidCastException.
                _numRaces.Add(VarType, CInt(VarValue))
            Case "RaceName"
                _raceName.Add(VarType, VarValue)
            Case "AfinalOnly"
                _afinalOnly.Add(VarType, CBool(VarValue))
            Case "NumTBRaces"
                _numTBRaces = VarValue
            Case "TB_Race"
                _tB_Race.Add(VarType, VarValue)
            Case "UseSwapRacesInEvenHeats"
                _useSwapRacesInEvenHeats = VarValue
            Case "SwapRacesInThisSession"
                _swapRacesInThisSession.Add(VarType, VarValue)



            'Res Man Form3 properties
            Case "DataPanelStateHighForm3"
                DataPanelStateHighForm3 = CBool(VarValue)
            Case "LastAddedUnitID"
                _lastAddedUnitID = CInt(VarValue)
            Case "LastAddedRiderStartNumber"
                _lastAddedRiderStartNumber = CInt(VarValue)
            Case "UnitID"
                ' Only the value is passed to Add and the middle field is ignored, so unit IDs end
                ' up in the order their lines are read.
                _unitID.Add(VarValue)
            Case "Layout"
                ' Enum.Parse is case-sensitive here and accepts either a member name or a numeric
                ' string. A numeric string is accepted even if no member has that number, while an
                ' unknown name throws ArgumentException.
                _layout3 = [Enum].Parse(GetType(LayoutForm3), VarValue)
            Case "UseUnitPanelColor"
                _useUnitPanelColor = CBool(VarValue)
            Case "UseUnitPanelClub"
                _useUnitPanelClub = CBool(VarValue)
            Case "UseUnitPanelPhone"
                _useUnitPanelPhone = CBool(VarValue)
            Case "UseUnitPanelEmail"
                _useUnitPanelEmail = CBool(VarValue)
            Case "UseRiderPanelClub"
                _useRiderPanelClub = CBool(VarValue)
            Case "UseRiderPanelLicence"
                _useRiderPanelLicence = CBool(VarValue)
            Case "UseRiderPanelAge"
                _useRiderPanelAge = CBool(VarValue)
            Case "UseRiderPanelPhone"
                _useRiderPanelPhone = CBool(VarValue)
            Case "UseRiderPanelEmail"
                _useRiderPanelEmail = CBool(VarValue)
            Case "UseRiderPanelHeight"
                _useRiderPanelHeight = CBool(VarValue)
            Case "UseRiderPanelWeight"
                _useRiderPanelWeight = CBool(VarValue)
            Case "UseF3PonyPanelLicence"
                _useF3PonyPanelLicence = CBool(VarValue)
            Case "UseF3PonyPanelAge"
                _useF3PonyPanelAge = CBool(VarValue)
            Case "UseF3PonyPanelHeight"
                _useF3PonyPanelHeight = CBool(VarValue)
            Case "UseF3PonyPanelGender"
                _useF3PonyPanelGender = CBool(VarValue)
            Case "UseF3PonyPanelOwner"
                _useF3PonyPanelOwner = CBool(VarValue)
            Case "UseF3TrainerPanel"
                _useF3TrainerPanel = CBool(VarValue)
            Case "UseTrainerPanelClub"
                _useTrainerPanelClub = CBool(VarValue)
            Case "UseTrainerPanelLicence"
                _useTrainerPanelLicence = CBool(VarValue)
            Case "UseTrainerPanelAge"
                _useTrainerPanelAge = CBool(VarValue)
            Case "UseTrainerPanelPhone"
                _useTrainerPanelPhone = CBool(VarValue)
            Case "UseTrainerPanelEmail"
                _useTrainerPanelEmail = CBool(VarValue)
            Case "UseF3Guardian"
                ' The text names use "Guardian" while the fields use "Parent", so both sides must
                ' be kept in step when either is renamed.
                _useF3ParentPanel = CBool(VarValue)
            Case "UseF3GuardianPanelPhone"
                _useF3ParentPanelPhone = CBool(VarValue)
            Case "UseF3GuardianPanelEmail"
                _useF3ParentPanelEmail = CBool(VarValue)
            Case "UseF3Groom"
                ' "UseF3Groom", "UseF3ArenaParty" and "UseF3AssRef" fill fields without the F3
                ' part, so the name in the text and the field name are not interchangeable.
                _useGroom = CBool(VarValue)
            Case "UseGroomPanelPhone"
                _useGroomPanelPhone = CBool(VarValue)
            Case "UseGroomPanelEmail"
                _useGroomPanelEmail = CBool(VarValue)
            Case "UseF3ArenaParty"
                _useArenaParty = CBool(VarValue)
            Case "UsePartyPanelClub"
                _useArenaPartyPanelClub = CBool(VarValue)
            Case "UseF3AssRef"
                _useAssRef = CBool(VarValue)
            Case "UseAssRefPanelClub"
                _useAssRefPanelClub = CBool(VarValue)
            Case "UseAssRefPanelGrade"
                _useAssRefPanelGrade = CBool(VarValue)
            Case "UseAssRefPanelAge"
                _useAssRefPanelAge = CBool(VarValue)
            Case "UseRiderStartNumbers"
                _useRiderStartNumbers = CBool(VarValue)

            Case "UseF3NationalFlags"
                _useNationalFlags = CBool(VarValue)
            Case "UseF3AddInfo"
                _useAddInfo = CBool(VarValue)

            Case "UnitName"
                ' The unit, trainer, rider, pony, guardian, groom, arena party and assistant
                ' referee details that follow are all stored as raw text under the middle field as
                ' key, with no conversion.
                _unitName.Add(VarType, VarValue)
            Case "UnitColor"
                _ridingColor.Add(VarType, VarValue)
            Case "UnitClub"
                _unitClub.Add(VarType, VarValue)
            Case "UnitPhone"
                _unitPhone.Add(VarType, VarValue)
            Case "UnitEmail"
                _unitEmail.Add(VarType, VarValue)

            Case "TrainerName"
                _trainerName.Add(VarType, VarValue)
            Case "TrainerClub"
                _trainerClub.Add(VarType, VarValue)
            Case "TrainerLicence"
                _trainerLicence.Add(VarType, VarValue)
            Case "TrainerAge"
                _trainerAge.Add(VarType, VarValue)
            Case "TrainerPhone"
                _trainerPhone.Add(VarType, VarValue)
            Case "TrainerEmail"
                _trainerEmail.Add(VarType, VarValue)
            Case "RiderStartNumber"
                _riderStartNumber.Add(VarType, VarValue)
            Case "RiderName"
                _riderName.Add(VarType, VarValue)
            Case "RiderClub"
                _riderClub.Add(VarType, VarValue)
            Case "RiderLicence"
                _riderLicence.Add(VarType, VarValue)
            Case "RiderAge"
                _riderAge.Add(VarType, VarValue)
            Case "RiderPhone"
                _riderPhone.Add(VarType, VarValue)
            Case "RiderEmail"
                _riderEmail.Add(VarType, VarValue)
            Case "RiderHeight"
                _riderHeight.Add(VarType, VarValue)
            Case "RiderWeight"
                _riderWeight.Add(VarType, VarValue)
            Case "PonyName"
                _ponyName.Add(VarType, VarValue)
            Case "PonyLicence"
                _ponyLicence.Add(VarType, VarValue)
            Case "PonyAge"
                _ponyAge.Add(VarType, VarValue)
            Case "PonyHeight"
                _ponyHeight.Add(VarType, VarValue)
            Case "PonyGender"
                _ponySex.Add(VarType, VarValue)
            Case "PonyOwner"
                _ponyOwner.Add(VarType, VarValue)

            Case "GuardianName"
                _guardianName.Add(VarType, VarValue)
            Case "GuardianPhone"
                _guardianPhone.Add(VarType, VarValue)
            Case "GuardianEmail"
                _guardianEmail.Add(VarType, VarValue)

            Case "GroomName"
                _groomName.Add(VarType, VarValue)
            Case "GroomPhone"
                _groomPhone.Add(VarType, VarValue)
            Case "GroomEmail"
                _groomEmail.Add(VarType, VarValue)
            Case "ArenaPartyName"
                _arenaPartyName.Add(VarType, VarValue)
            Case "ArenaPartyClub"
                _arenaPartyClub.Add(VarType, VarValue)
            Case "AssRefName"
                _assRefName.Add(VarType, VarValue)
            Case "AssRefClub"
                _assRefClub.Add(VarType, VarValue)
            Case "AssRefGrade"
                ' "AssRefGrade" lines fill _assRefLevel, so the grade and level wording refer to
                ' the same stored data.
                _assRefLevel.Add(VarType, VarValue)
            Case "AssRefAge"
                _assRefAge.Add(VarType, VarValue)
            Case "AddInfo"
                _addInfo.Add(VarType, VarValue)
            Case "Nationality"
                _nationality.Add(VarType, VarValue)

            Case "F3BulkReadConfig"
                ' Stored as raw text keyed by the middle field, like the entry details above.
                _f3BulkReadConfig.Add(VarType, VarValue)

            'Schedule creating Form
            Case "DataPanelStateHighForm4"
                DataPanelStateHighForm4 = CBool(VarValue)
            Case "NumHeats"
                ' Heat counts and draw numbers go through CInt, while line counts and draw text on
                ' the neighbouring cases are stored without conversion.
                _numHeats.Add(VarType, CInt(VarValue))
            Case "NumLines"
                _numLines.Add(VarType, VarValue)
            Case "DrawNumber"
                _drawNumber.Add(VarType, CInt(VarValue))
            Case "Draw"
                _draw.Add(VarType, VarValue)
            Case "DrawMode"
                _drawMode = VarValue
            Case "ImgaDrawPartsDone"
                ' Goes through CInt, so a non-numeric value throws here rather than being stored
                ' as text.
                _imgaDrawPartsDone = CInt(VarValue)

            Case "AssistantRefereesType"
                _assistantRefereesType.Add(VarType, VarValue)
            Case "ArenaPartyType"
                _arenaPartyType.Add(VarType, VarValue)
            Case "DataPanelStateHighForm5"
                DataPanelStateHighForm5 = CBool(VarValue)
            Case "SfAndOrFinalConfigHaveBeenUpdated"
                _sfAndOrFinalConfigHaveBeenUpdated = CBool(VarValue)
            Case "LowerFinals"
                _lowerFinals = CBool(VarValue)
            Case "NumUpperFinals"
                ' Final counts and the B final number go through CInt, while the boolean flags
                ' around them go through CBool.
                _numUpperFinals = CInt(VarValue)
            Case "NumLowerFinals"
                _numLowerFinals = CInt(VarValue)
            Case "B_FinalNum"
                _b_FinalNum = CInt(VarValue)
            Case "FinalCheckForTieBreaks"
                _finalCheckForTieBreaks = CBool(VarValue)

                'Res form6
            Case "DataPanelStateHighForm6"
                DataPanelStateHighForm6 = CBool(VarValue)

            Case "OssStatus"
                _ossStatus = VarValue

            Case "OssNumHeats"
                _ossNumHeats.Add(VarType, VarValue)
            Case "OssNumRaces"
                _ossNumRaces.Add(VarType, VarValue)
            Case "OsxNumRaces"
                _osxNumRaces.Add(VarType, VarValue)
            Case "OssNumLines"
                _ossNumLines.Add(VarType, VarValue)
            Case "OssHS"
                ' The value is passed through String2HS before it is stored, and "OssRS" uses
                ' String2RS in the same way; the other Oss entries are stored as raw text.
                _ossHS.Add(VarType, String2HS(VarValue))
            Case "OssRS"
                _ossRS.Add(VarType, String2RS(VarValue))
            Case "OssRaces"
                _ossRaces.Add(VarType, VarValue)
            Case "OsxAdvancedRacesMode"
                ' This is one of the few Oss entries converted with CBool before it is added under
                ' the middle field.
                _osxAdvancedRacesMode.Add(VarType, CBool(VarValue))
            Case "OsxRaces"
                _osxRaces.Add(VarType, VarValue)
            Case "OssDraw"
                _ossDraw.Add(VarType, VarValue)
            Case "OssRRE"
                _ossRRE.Add(VarType, VarValue)
            Case "OssTRRE"
                _ossTRRE.Add(VarType, VarValue)
            Case "OssRRS"
                _ossRRS.Add(VarType, VarValue)
            Case "OssUsePP"
                _ossUsePP.Add(VarType, VarValue)
            Case "OssPP"
                _ossPP.Add(VarType, VarValue)
            Case "OssTotal"
                _ossTotal.Add(VarType, VarValue)
            Case "OssCF"
                _ossCF.Add(VarType, VarValue)
            Case "OssGT"
                _ossGT.Add(VarType, VarValue)
            Case "OssPos"
                _ossPos.Add(VarType, VarValue)
            Case "TotNumTPIs"
                _totNumTPIs = VarValue
            Case "OssTPIName"
                _ossTPIName.Add(VarType, VarValue)
            Case "TB1_Exists"
                _tb1_Exists = CBool(VarValue)
            Case "TB1_Status"
                ' The status text goes through String2TBS. TB1 and TB2 have matching sets of
                ' cases, and each set fills only its own fields.
                _tb1_Status = String2TBS(VarValue)
            Case "TB1_NumGroups"
                _tb1_NumGroups = VarValue
            Case "TB1_NumTPIinGroups"
                _tb1_NumTPIinGroups.Add(VarType, VarValue)
            Case "TB1_GroupDescription"
                _tb1_GroupDescription.Add(VarType, VarValue)
            Case "TB1_StartLowestFinal"
                _tb1_StartLowestFinal.Add(VarType, VarValue)
            Case "TB1_Processed"
                _tb1_Processed.Add(VarType, VarValue)
            Case "TB1_Pos"
                _tb1_Pos.Add(VarType, VarValue)
            Case "TB1_UnitID"
                _tb1_UnitID.Add(VarType, VarValue)
            Case "TB2_Exists"
                _tb2_Exists = CBool(VarValue)
            Case "TB2_Status"
                _tb2_Status = String2TBS(VarValue)
            Case "TB2_NumGroups"
                _tb2_NumGroups = VarValue
            Case "TB2_NumTPIinGroups"
                _tb2_NumTPIinGroups.Add(VarType, VarValue)
            Case "TB2_GroupDescription"
                _tb2_GroupDescription.Add(VarType, VarValue)
            Case "TB2_StartLowestFinal"
                _tb2_StartLowestFinal.Add(VarType, VarValue)
            Case "TB2_Processed"
                _tb2_Processed.Add(VarType, VarValue)
            Case "TB2_Pos"
                _tb2_Pos.Add(VarType, VarValue)
            Case "TB2_UnitID"
                _tb2_UnitID.Add(VarType, VarValue)

            ' The TBeF entries are stored as raw text keyed by the middle field, while
            ' SesPreResCreated goes through CInt.
            Case "TBeF"
                _tbeF.Add(VarType, VarValue)
            Case "TBeFPos"
                _tbeFPos.Add(VarType, VarValue)
            Case "TBeFGroup"
                _tbeFGroup.Add(VarType, VarValue)
            Case "SesPreResCreated"
                _sesPreResCreated = CInt(VarValue)

            Case "OssTestMode"
                _ossTestMode = CBool(VarValue)
            Case "OssAutoUploadMode"
                _ossAutoUploadMode = CBool(VarValue)

            Case "AssistLiveStream"
                _assistLiveStream = CBool(VarValue)
            Case "SfPopMethod"
                ' The value goes through GPC_SFPopMode before it is stored, unlike the CBool flags
                ' around it.
                _sfPopMethod = GPC_SFPopMode(VarValue)

            Case "OssCountBack"
                _ossCountBack = CBool(VarValue)

            Case "CftoFinals"
                _cftoFinals = CBool(VarValue)

            Case "PosMode"
                _posMode = CBool(VarValue)
            Case "TotalsOnly"
                _totalsOnly = CBool(VarValue)
            Case "OssTPIIDType"
                _ossTPIIDType = VarValue
            Case "OssTPIHatColName"
                _ossTPIHatColName.Add(VarType, VarValue)
            Case "OssTPIHatColShortCode"
                _ossTPIHatColShortCode.Add(VarType, VarValue)
            Case "OssTPIHatColor"
                ' The number is read as a signed 32-bit ARGB value with alpha in the top byte. For
                ' example, -16777216 gives opaque black (A=255, R=G=B=0), and 0 gives a fully
                ' transparent color.
                _ossTPIHatColor.Add(VarType, Color.FromArgb(CInt(VarValue)))
            Case "OssTPICustomIDUsed"
                _ossTPICustomIDUsed = CBool(VarValue)
            Case "OssTPICustomID"
                _ossTPICustomID.Add(VarType, VarValue)

            Case "NumRaceNameOverrides"
                _numRaceNameOverrides = VarValue

            'Luksofora f11 
            Case "DataPanelStateHighForm11"
                ' The F6 print settings that follow are single text values, so each one is
                ' overwritten by the last matching line.
                DataPanelStateHighForm11 = CBool(VarValue)
            Case "F6PrintType"
                _f6PrintType = VarValue
            Case "F6Heading"
                _f6Heading = VarValue
            Case "F6HeadingStd"
                _f6HeadingStd = VarValue
            Case "F6HeadingCust"
                _f6HeadingCust = VarValue
            Case "F6Header"
                _f6Header = VarValue
            Case "F6Footer"
                _f6Footer = VarValue
            Case "F6AddText1"
                _f6AddText1 = VarValue
            Case "F6AddText2"
                _f6AddText2 = VarValue
            Case "F6GroupName"
                _f6GroupName = VarValue
            Case "F6TrainerName"
                _f6TrainerName = VarValue
            Case "F6TrainerPhone"
                _f6TrainerPhone = VarValue
            Case "F6RiderName"
                _f6RiderName = VarValue
            Case "F6RiderPhone"
                _f6RiderPhone = VarValue
            Case "F6PonyName"
                _f6PonyName = VarValue
            Case "F6CustHeadingText"
                _f6CustHeadingText = VarValue
            Case "F6AddInfoText1"
                _f6AddInfoText1 = VarValue
            Case "F6AddInfoText2"
                _f6AddInfoText2 = VarValue

                'Entries Processing Assistant Form 12
            Case "DataPanelStateHighForm12"
                DataPanelStateHighForm12 = CBool(VarValue)
            Case "ApWarnUserAboutTpiUpdates"
                _apWarnUserAboutTpiUpdates = CBool(VarValue)
            ' The Ap cases and the Ar cases further down mirror each other name for name, but each
            ' Case fills only its own field, so adding a setting to one group does not add it to
            ' the other.
            Case "ApLinesSes"
                _apLinesSes = VarValue
            Case "ApLinesSF"
                _apLinesSF = VarValue
            Case "ApLinesFin"
                _apLinesFin = VarValue
            Case "ApDistSesNormal"
                _apDistSesNormal = VarValue
            Case "ApDistSfNormal"
                _apDistSfNormal = VarValue
            Case "ApDistFinNormal"
                _apDistFinNormal = VarValue
            Case "ApDistSesDouble"
                _apDistSesDouble = VarValue
            Case "ApDistSfDouble"
                _apDistSfDouble = VarValue
            Case "ApDistFinDouble"
                _apDistFinDouble = VarValue
            Case "ApNumHeats"
                _apNumHeats.Add(VarType, VarValue)
            Case "ApNumLines"
                _apNumLines.Add(VarType, VarValue)

            Case "ApMaxNumHeats"
                _apMaxNumHeats = VarValue
            Case "ApMaxGenLines"
                _apMaxGenLines = VarValue
            Case "ApMaxNumLines"
                _apMaxNumLines = VarValue

            Case "ApMaxNumLinesSes"
                _apMaxNumLinesSes = VarValue

            Case "ApMaxNumLinesSF"
                _apMaxNumLinesSF = VarValue
            Case "ApMaxNumLinesFin"
                _apMaxNumLinesFin = VarValue
            Case "Ap"
                ' The "Ap" entries are stored as raw text keyed by the middle field, as are the
                ' "Ar" entries below.
                _ap.Add(VarType, VarValue)


            'Entries processing Assistant form 13 (allara asistents)
            Case "DataPanelStateHighForm13"
                DataPanelStateHighForm13 = CBool(VarValue)
            Case "ArWarnUserAboutTpiUpdates"
                _arWarnUserAboutTpiUpdates = CBool(VarValue)
            Case "ArLinesSes"
                _arLinesSes = VarValue
            Case "ArLinesSF"
                _arLinesSF = VarValue
            Case "ArLinesFin"
                _arLinesFin = VarValue
            Case "ArDistSesNormal"
                _arDistSesNormal = VarValue
            Case "ArDistSfNormal"
                _arDistSfNormal = VarValue
            Case "ArDistFinNormal"
                _arDistFinNormal = VarValue
            Case "ArDistSesDouble"
                _arDistSesDouble = VarValue
            Case "ArDistSfDouble"
                _arDistSfDouble = VarValue
            Case "ArDistFinDouble"
                _arDistFinDouble = VarValue
            Case "ArNumHeats"
                _arNumHeats.Add(VarType, VarValue)
            Case "ArNumLines"
                _arNumLines.Add(VarType, VarValue)

            Case "ArMaxNumHeats"
                _arMaxNumHeats = VarValue
            Case "ArMaxGenLines"
                _arMaxGenLines = VarValue
            Case "ArMaxNumLines"
                _arMaxNumLines = VarValue

            Case "ArMaxNumLinesSes"
                _arMaxNumLinesSes = VarValue

            Case "ArMaxNumLinesSF"
                _arMaxNumLinesSF = VarValue
            Case "ArMaxNumLinesFin"
                _arMaxNumLinesFin = VarValue
            Case "Ar"
                _ar.Add(VarType, VarValue)


            Case "DataPanelStateHighForm14"
                DataPanelStateHighForm14 = CBool(VarValue)
            Case "SessionLabelF14"
                _sessionLabelF14.Add(VarType, VarValue)
            Case "HeatLabelF14"
                _heatLabelF14.Add(VarType, VarValue)
            Case "TotNumSessionsF14"
                ' Assigned through the TotNumSessionsF14 member rather than an underscore field,
                ' after CInt conversion.
                TotNumSessionsF14 = CInt(VarValue)
            Case "NumHeatsF14"
                _numHeatsF14.Add(VarType, CInt(VarValue))

                'Arenas un starti nosakasana S.E.S. formā
            Case "UseArena"
                _useArena = CBool(VarValue)
            Case "DefaultStartWeekday"
                _defaultStartWeekday = VarValue
            Case "DefaultStartTime"
                ' DateTime.Parse follows the culture of the current thread, so text written under
                ' a different date or time format may be read differently or throw
                ' FormatException.
                _defaultStartTime = DateTime.Parse(VarValue)
            Case "DefaultArena"
                _defaultArena = VarValue
            Case "HeatStartWeekday"
                _heatStartWeekday.Add(VarType, VarValue)
            Case "HeatStartTime"
                ' Each heat's time is parsed with the same culture rule as DefaultStartTime before
                ' it is added under the middle field.
                _heatStartTime.Add(VarType, DateTime.Parse(VarValue))
            Case "HeatArena"
                _heatArena.Add(VarType, VarValue)
            Case "StartWeekdayManuallyUpdated"
                ' The three manual-update flags are converted with CBool and added per key, so
                ' each key records its own flag.
                _startWeekdayManuallyUpdated.Add(VarType, CBool(VarValue))
            Case "StartTimeManuallyUpdated"
                _startTimeManuallyUpdated.Add(VarType, CBool(VarValue))
            Case "ArenaManuallyUpdated"
                _arenaManuallyUpdated.Add(VarType, CBool(VarValue))

            Case Else
                ' An unknown name stores nothing and throws nothing; it only makes the function
                ' return True so that the caller can tell the line was not used.
                ErrorEncounterd = True
        End Select

        ' False means the name was recognised and its value was stored. True comes only from Case
        ' Else here, while the "Not Initialized" marker returned True earlier.
        Return ErrorEncounterd
    End Function

End Class
