' Turns the competition's shared state into a plain text file, one "Name, Key=..., Value=..." line
' per value, and returns whether the write succeeded. SaveComp460x builds a list of strings in a
' fixed order: a version tag, the two per-form flag dictionaries, then one block for each form
' whose FormIsSaved flag is True, each block opened by a Dummy separator line. The SaveVariable,
' SaveList and SaveDictionary overloads only format text; the compiler picks an overload from the
' field's type, and each returns one string that may hold several CRLF-separated lines. Nothing
' reaches the disk until the whole list is built, so an exception while formatting leaves any
' existing file untouched.
Partial Public NotInheritable Class Comp

#Region "Save Comp with all sensitive Data - from Version 4.60.x"

  ''' <summary>
  ''' Writes to fileToSaveTo and replaces any existing file of that name. The result starts as
  ''' False, the function's default, and becomes True only after File.WriteAllLines returns. A
  ''' failed write is reported in a message box and leaves it False. An exception raised while
  ''' building the list is not caught here and reaches the caller; for example, a dictionary that is
  ''' Nothing makes its For Each throw.
  ''' </summary>
  Public Shared Function SaveComp460x(ByVal fileToSaveTo As String) As Boolean
    Dim Stopper As Stopwatch = Stopwatch.StartNew
    ' Each element becomes at least one line of the file. Elements built from dictionaries or
    ' lists carry embedded CRLFs, so they expand to several lines when written.
    Dim strAll As New List(Of String)
    'This tag is used to ensure that the correct Method is used when reading the data back in
    strAll.Add(M10.sp_thisGP_Version & M10.sp_thisGP_Release & M10.sp_thisGP_Fix)    'This tag must be the first entry in the List Object. It is an informal method only, but works well

    ' Both flag dictionaries are written unconditionally, straight after the version tag and
    ' before any form block, so the file records the per-form flags even when no block follows. An
    ' empty dictionary here produces the line "Not Initialized, The Dictionary <FormIsSaved> has
    ' not yet been Initialized" instead.
    strAll.Add(Comp.SaveDictionary("FormIsSaved", _formIsSaved))
    strAll.Add(Comp.SaveDictionary("FormHasMandentoryData", _formHasMandentoryData))

    ' Each block depends on its own flag, so a form whose flag is not True adds no lines at all,
    ' not even its Dummy separator. Blocks always appear in the order 1 to 6, then 11 to 14,
    ' whichever flags are set.
    If Comp.FormIsSaved(1) = True Then
      'F1
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 **********"))
      strAll.Add(Comp.SaveVariable("Id", _id))
      strAll.Add(Comp.SaveVariable("Name", _name))
      strAll.Add(Comp.SaveVariable("Location", _location))
      strAll.Add(Comp.SaveVariable("Duration", _duration))
      strAll.Add(Comp.SaveVariable("OneDayComp", _oneDayComp))
      strAll.Add(Comp.SaveVariable("Type", _type))
      strAll.Add(Comp.SaveVariable("NumSessions", _numSessions))
      strAll.Add(Comp.SaveVariable("NumSemiFinals", _numSemiFinals))
      strAll.Add(Comp.SaveVariable("NumFinals", _numFinals))
      strAll.Add(Comp.SaveVariable("UseMultiLguPrints", _useMultiLguPrints))
      strAll.Add(Comp.SaveVariable("StartDate", _startDate))
      strAll.Add(Comp.SaveVariable("EndDate", _endDate))
      strAll.Add(Comp.SaveVariable("UpperLeftLogo", _upperLeftLogo))
      strAll.Add(Comp.SaveVariable("UpperRightLogo", _upperRightLogo))
      strAll.Add(Comp.SaveVariable("HostName", _hostName))
      strAll.Add(Comp.SaveVariable("EventLevel", _eventLevel))
      strAll.Add(Comp.SaveVariable("ClassLevel", _classLevel))
      strAll.Add(Comp.SaveVariable("AgeGroup", _ageGroup))
    End If

    If Comp.FormIsSaved(2) = True Then
      'F2
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 **********"))
      ' Every block opens with its DataPanelStateHighForm value, written right after the
      ' separator.
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm2", DataPanelStateHighForm2))
      strAll.Add(Comp.SaveVariable("SpecifyRacesIndividualy", _specifyRacesIndividualy))
      strAll.Add(Comp.SaveVariable("MaxNumRaces", _maxNumRaces))
      strAll.Add(Comp.SaveVariable("RaceType", _raceType))
      strAll.Add(Comp.SaveDictionary("NumRaces", _numRaces))
      strAll.Add(Comp.SaveDictionary("RaceName", _raceName))
      strAll.Add(Comp.SaveDictionary("AfinalOnly", _afinalOnly))
      strAll.Add(Comp.SaveVariable("NumTBRaces", _numTBRaces))
      strAll.Add(Comp.SaveDictionary("TB_Race", _tB_Race))
      strAll.Add(Comp.SaveVariable("UseSwapRacesInEvenHeats", _useSwapRacesInEvenHeats))
      strAll.Add(Comp.SaveDictionary("SwapRacesInThisSession", _swapRacesInThisSession))
    End If

    If Comp.FormIsSaved(3) = True Then
      'F3
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 **********"))
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm3", DataPanelStateHighForm3))
      strAll.Add(Comp.SaveVariable("LastAddedUnitID", _lastAddedUnitID))
      strAll.Add(Comp.SaveVariable("LastAddedRiderStartNumber", _lastAddedRiderStartNumber))
      ' UnitID is a list, not a dictionary. Each item becomes "UnitID, Key=N/A, Value=item", and
      ' an empty list yields Nothing rather than a "Not Initialized" line.
      strAll.Add(Comp.SaveList("UnitID", _unitID))
      ' The layout is converted with ToString here, so the String overload of SaveVariable runs
      ' and the value written is the enum member's name. The LayoutForm3 overload below would
      ' produce the same text.
      strAll.Add(Comp.SaveVariable("Layout", _layout3.ToString))
      strAll.Add(Comp.SaveVariable("UseRiderStartNumbers", _useRiderStartNumbers))
      strAll.Add(Comp.SaveVariable("UseUnitPanelColor", _useUnitPanelColor))
      strAll.Add(Comp.SaveVariable("UseUnitPanelClub", _useUnitPanelClub))
      strAll.Add(Comp.SaveVariable("UseUnitPanelPhone", _useUnitPanelPhone))
      strAll.Add(Comp.SaveVariable("UseUnitPanelEmail", _useUnitPanelEmail))
      strAll.Add(Comp.SaveVariable("UseRiderPanelClub", _useRiderPanelClub))
      strAll.Add(Comp.SaveVariable("UseRiderPanelLicence", _useRiderPanelLicence))
      strAll.Add(Comp.SaveVariable("UseRiderPanelAge", _useRiderPanelAge))
      strAll.Add(Comp.SaveVariable("UseRiderPanelPhone", _useRiderPanelPhone))
      strAll.Add(Comp.SaveVariable("UseRiderPanelEmail", _useRiderPanelEmail))
      strAll.Add(Comp.SaveVariable("UseRiderPanelHeight", _useRiderPanelHeight))
      strAll.Add(Comp.SaveVariable("UseRiderPanelWeight", _useRiderPanelWeight))
      strAll.Add(Comp.SaveVariable("UseF3PonyPanelLicence", _useF3PonyPanelLicence))
      strAll.Add(Comp.SaveVariable("UseF3PonyPanelAge", _useF3PonyPanelAge))
      strAll.Add(Comp.SaveVariable("UseF3PonyPanelHeight", _useF3PonyPanelHeight))
      strAll.Add(Comp.SaveVariable("UseF3PonyPanelGender", _useF3PonyPanelGender))
      strAll.Add(Comp.SaveVariable("UseF3PonyPanelOwner", _useF3PonyPanelOwner))
      strAll.Add(Comp.SaveVariable("UseF3TrainerPanel", _useF3TrainerPanel))
      strAll.Add(Comp.SaveVariable("UseTrainerPanelClub", _useTrainerPanelClub))
      strAll.Add(Comp.SaveVariable("UseTrainerPanelLicence", _useTrainerPanelLicence))
      strAll.Add(Comp.SaveVariable("UseTrainerPanelAge", _useTrainerPanelAge))
      strAll.Add(Comp.SaveVariable("UseTrainerPanelPhone", _useTrainerPanelPhone))
      strAll.Add(Comp.SaveVariable("UseTrainerPanelEmail", _useTrainerPanelEmail))
      ' Several tags in this block differ from their field names: UseF3Guardian comes from
      ' _useF3ParentPanel, UseF3Groom from _useGroom, UnitColor from _ridingColor, PonyGender from
      ' _ponySex and AssRefGrade from _assRefLevel. The file shows only the quoted tag, so
      ' renaming a field leaves the file unchanged, but editing a tag changes the file's content.
      strAll.Add(Comp.SaveVariable("UseF3Guardian", _useF3ParentPanel))
      strAll.Add(Comp.SaveVariable("UseF3GuardianPanelPhone", _useF3ParentPanelPhone))
      strAll.Add(Comp.SaveVariable("UseF3GuardianPanelEmail", _useF3ParentPanelEmail))
      strAll.Add(Comp.SaveVariable("UseF3Groom", _useGroom))
      strAll.Add(Comp.SaveVariable("UseGroomPanelPhone", _useGroomPanelPhone))
      strAll.Add(Comp.SaveVariable("UseGroomPanelEmail", _useGroomPanelEmail))
      strAll.Add(Comp.SaveVariable("UseF3ArenaParty", _useArenaParty))
      strAll.Add(Comp.SaveVariable("UsePartyPanelClub", _useArenaPartyPanelClub))
      strAll.Add(Comp.SaveVariable("UseF3AssRef", _useAssRef))
      strAll.Add(Comp.SaveVariable("UseAssRefPanelClub", _useAssRefPanelClub))
      strAll.Add(Comp.SaveVariable("UseAssRefPanelGrade", _useAssRefPanelGrade))
      strAll.Add(Comp.SaveVariable("UseAssRefPanelAge", _useAssRefPanelAge))
      strAll.Add(Comp.SaveVariable("UseF3NationalFlags", _useNationalFlags))
      strAll.Add(Comp.SaveVariable("UseF3AddInfo", _useAddInfo))
      strAll.Add(Comp.SaveDictionary("UnitName", _unitName))
      strAll.Add(Comp.SaveDictionary("UnitColor", _ridingColor))
      strAll.Add(Comp.SaveDictionary("UnitClub", _unitClub))
      strAll.Add(Comp.SaveDictionary("UnitPhone", _unitPhone))
      strAll.Add(Comp.SaveDictionary("UnitEmail", _unitEmail))
      strAll.Add(Comp.SaveDictionary("TrainerName", _trainerName))
      strAll.Add(Comp.SaveDictionary("TrainerClub", _trainerClub))
      strAll.Add(Comp.SaveDictionary("TrainerLicence", _trainerLicence))
      strAll.Add(Comp.SaveDictionary("TrainerAge", _trainerAge))
      strAll.Add(Comp.SaveDictionary("TrainerPhone", _trainerPhone))
      strAll.Add(Comp.SaveDictionary("TrainerEmail", _trainerEmail))
      strAll.Add(Comp.SaveDictionary("RiderStartNumber", _riderStartNumber))
      strAll.Add(Comp.SaveDictionary("RiderName", _riderName))
      strAll.Add(Comp.SaveDictionary("RiderClub", _riderClub))
      strAll.Add(Comp.SaveDictionary("RiderLicence", _riderLicence))
      strAll.Add(Comp.SaveDictionary("RiderAge", _riderAge))
      strAll.Add(Comp.SaveDictionary("RiderPhone", _riderPhone))
      strAll.Add(Comp.SaveDictionary("RiderEmail", _riderEmail))
      strAll.Add(Comp.SaveDictionary("RiderHeight", _riderHeight))
      strAll.Add(Comp.SaveDictionary("RiderWeight", _riderWeight))
      strAll.Add(Comp.SaveDictionary("PonyName", _ponyName))
      strAll.Add(Comp.SaveDictionary("PonyLicence", _ponyLicence))
      strAll.Add(Comp.SaveDictionary("PonyAge", _ponyAge))
      strAll.Add(Comp.SaveDictionary("PonyHeight", _ponyHeight))
      strAll.Add(Comp.SaveDictionary("PonyGender", _ponySex))
      strAll.Add(Comp.SaveDictionary("PonyOwner", _ponyOwner))
      strAll.Add(Comp.SaveDictionary("GuardianName", _guardianName))
      strAll.Add(Comp.SaveDictionary("GuardianPhone", _guardianPhone))
      strAll.Add(Comp.SaveDictionary("GuardianEmail", _guardianEmail))
      strAll.Add(Comp.SaveDictionary("GroomName", _groomName))
      strAll.Add(Comp.SaveDictionary("GroomPhone", _groomPhone))
      strAll.Add(Comp.SaveDictionary("GroomEmail", _groomEmail))
      strAll.Add(Comp.SaveDictionary("ArenaPartyName", _arenaPartyName))
      strAll.Add(Comp.SaveDictionary("ArenaPartyClub", _arenaPartyClub))
      strAll.Add(Comp.SaveDictionary("AssRefName", _assRefName))
      strAll.Add(Comp.SaveDictionary("AssRefClub", _assRefClub))
      strAll.Add(Comp.SaveDictionary("AssRefGrade", _assRefLevel))
      strAll.Add(Comp.SaveDictionary("AssRefAge", _assRefAge))
      ' AddInfo goes through SaveDictionaryCRLF, which formats String values exactly as
      ' SaveDictionary does. Each value is written verbatim, so text containing line breaks
      ' continues onto the following physical lines of the file.
      strAll.Add(Comp.SaveDictionaryCRLF("AddInfo", _addInfo))
      strAll.Add(Comp.SaveDictionary("Nationality", _nationality))
      strAll.Add(Comp.SaveDictionary("F3BulkReadConfig", _f3BulkReadConfig))
    End If

    If Comp.FormIsSaved(4) = True Then
      'F4
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 **********"))
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm4", DataPanelStateHighForm4))
      strAll.Add(Comp.SaveDictionary("NumHeats", _numHeats))
      strAll.Add(Comp.SaveDictionary("NumLines", _numLines))
      strAll.Add(Comp.SaveDictionary("DrawNumber", _drawNumber))
      strAll.Add(Comp.SaveDictionary("Draw", _draw))
      strAll.Add(Comp.SaveVariable("DrawMode", _drawMode))
      strAll.Add(Comp.SaveVariable("ImgaDrawPartsDone", _imgaDrawPartsDone))
      strAll.Add(Comp.SaveDictionary("AssistantRefereesType", _assistantRefereesType))
      strAll.Add(Comp.SaveDictionary("ArenaPartyType", _arenaPartyType))
    End If

    If Comp.FormIsSaved(5) = True Then
      'F5
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 **********"))
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm5", DataPanelStateHighForm5))
      strAll.Add(Comp.SaveVariable("SfAndOrFinalConfigHaveBeenUpdated", _sfAndOrFinalConfigHaveBeenUpdated))
      strAll.Add(Comp.SaveVariable("LowerFinals", _lowerFinals))
      strAll.Add(Comp.SaveVariable("NumUpperFinals", _numUpperFinals))
      strAll.Add(Comp.SaveVariable("NumLowerFinals", _numLowerFinals))
      strAll.Add(Comp.SaveVariable("B_FinalNum", _b_FinalNum))
      strAll.Add(Comp.SaveVariable("FinalCheckForTieBreaks", _finalCheckForTieBreaks))
    End If

    If Comp.FormIsSaved(6) = True Then
      'F6
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 **********"))
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm6", DataPanelStateHighForm6))
      strAll.Add(Comp.SaveVariable("OssStatus", _ossStatus))
      strAll.Add(Comp.SaveDictionary("OssNumRaces", _ossNumRaces))
      strAll.Add(Comp.SaveDictionary("OsxNumRaces", _osxNumRaces))
      strAll.Add(Comp.SaveDictionary("OssHS", _ossHS))
      strAll.Add(Comp.SaveDictionary("OssRS", _ossRS))
      strAll.Add(Comp.SaveDictionary("OssRaces", _ossRaces))
      strAll.Add(Comp.SaveDictionary("OsxAdvancedRacesMode", _osxAdvancedRacesMode))
      strAll.Add(Comp.SaveDictionary("OsxRaces", _osxRaces))
      strAll.Add(Comp.SaveDictionary("OssRRE", _ossRRE))
      strAll.Add(Comp.SaveDictionary("OssTRRE", _ossTRRE))
      strAll.Add(Comp.SaveDictionary("OssRRS", _ossRRS))
      strAll.Add(Comp.SaveDictionary("OssUsePP", _ossUsePP))
      strAll.Add(Comp.SaveDictionary("OssPP", _ossPP))
      strAll.Add(Comp.SaveDictionary("OssTotal", _ossTotal))
      strAll.Add(Comp.SaveDictionary("OssCF", _ossCF))
      strAll.Add(Comp.SaveDictionary("OssGT", _ossGT))
      strAll.Add(Comp.SaveDictionary("OssPos", _ossPos))
      strAll.Add(Comp.SaveVariable("TotNumTPIs", _totNumTPIs))
      strAll.Add(Comp.SaveDictionary("OssTPIName", _ossTPIName))
      ' The TB1_Status and TB2_Status lines resolve to the TBStatus overload, so their value text
      ' comes from M4.TBS2String rather than from the enum's own ToString.
      strAll.Add(Comp.SaveVariable("TB1_Exists", _tb1_Exists))
      strAll.Add(Comp.SaveVariable("TB1_Status", _tb1_Status))
      strAll.Add(Comp.SaveVariable("TB1_NumGroups", _tb1_NumGroups))
      strAll.Add(Comp.SaveDictionary("TB1_NumTPIinGroups", _tb1_NumTPIinGroups))
      strAll.Add(Comp.SaveDictionary("TB1_GroupDescription", _tb1_GroupDescription))
      strAll.Add(Comp.SaveDictionary("TB1_StartLowestFinal", _tb1_StartLowestFinal))
      strAll.Add(Comp.SaveDictionary("TB1_Processed", _tb1_Processed))
      strAll.Add(Comp.SaveDictionary("TB1_Pos", _tb1_Pos))
      strAll.Add(Comp.SaveDictionary("TB1_UnitID", _tb1_UnitID))
      strAll.Add(Comp.SaveVariable("TB2_Exists", _tb2_Exists))
      strAll.Add(Comp.SaveVariable("TB2_Status", _tb2_Status))
      strAll.Add(Comp.SaveVariable("TB2_NumGroups", _tb2_NumGroups))
      strAll.Add(Comp.SaveDictionary("TB2_NumTPIinGroups", _tb2_NumTPIinGroups))
      strAll.Add(Comp.SaveDictionary("TB2_GroupDescription", _tb2_GroupDescription))
      strAll.Add(Comp.SaveDictionary("TB2_StartLowestFinal", _tb2_StartLowestFinal))
      strAll.Add(Comp.SaveDictionary("TB2_Processed", _tb2_Processed))
      strAll.Add(Comp.SaveDictionary("TB2_Pos", _tb2_Pos))
      strAll.Add(Comp.SaveDictionary("TB2_UnitID", _tb2_UnitID))
      strAll.Add(Comp.SaveDictionary("TBeF", _tbeF))
      strAll.Add(Comp.SaveDictionary("TBeFPos", _tbeFPos))
      strAll.Add(Comp.SaveDictionary("TBeFGroup", _tbeFGroup))
      strAll.Add(Comp.SaveVariable("SesPreResCreated", _sesPreResCreated))
      strAll.Add(Comp.SaveVariable("OssTestMode", _ossTestMode))
      strAll.Add(Comp.SaveVariable("OssAutoUploadMode", _ossAutoUploadMode))
      strAll.Add(Comp.SaveVariable("AssistLiveStream", _assistLiveStream))
      strAll.Add(Comp.SaveVariable("SfPopMethod", _sfPopMethod))
      strAll.Add(Comp.SaveVariable("OssCountBack", _ossCountBack))
      strAll.Add(Comp.SaveVariable("CftoFinals", _cftoFinals))
      strAll.Add(Comp.SaveVariable("PosMode", _posMode))
      strAll.Add(Comp.SaveVariable("TotalsOnly", _totalsOnly))
      strAll.Add(Comp.SaveVariable("OssTPIIDType", _ossTPIIDType))
      strAll.Add(Comp.SaveDictionary("OssTPIHatColName", _ossTPIHatColName))
      strAll.Add(Comp.SaveDictionary("OssTPIHatColShortCode", _ossTPIHatColShortCode))
      strAll.Add(Comp.SaveDictionary("OssTPIHatColor", _ossTPIHatColor))
      strAll.Add(Comp.SaveVariable("OssTPICustomIDUsed", _ossTPICustomIDUsed))
      strAll.Add(Comp.SaveDictionary("OssTPICustomID", _ossTPICustomID))
      strAll.Add(Comp.SaveVariable("NumRaceNameOverrides", _numRaceNameOverrides))
    End If

    ' Form 11's fields and tags all carry an F6 prefix, so the block number and the tag prefix do
    ' not match. Look for these lines under the Form 11 separator.
    If Comp.FormIsSaved(11) = True Then
      'F11
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 11 11 11 11 11 11 11 11 11 11 11 11 11 11 **********"))
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm11", DataPanelStateHighForm11))
      strAll.Add(Comp.SaveVariable("F6PrintType", _f6PrintType))
      strAll.Add(Comp.SaveVariable("F6Heading", _f6Heading))
      strAll.Add(Comp.SaveVariable("F6HeadingStd", _f6HeadingStd))
      strAll.Add(Comp.SaveVariable("F6HeadingCust", _f6HeadingCust))
      strAll.Add(Comp.SaveVariable("F6Header", _f6Header))
      strAll.Add(Comp.SaveVariable("F6Footer", _f6Footer))
      strAll.Add(Comp.SaveVariable("F6AddText1", _f6AddText1))
      strAll.Add(Comp.SaveVariable("F6AddText2", _f6AddText2))
      strAll.Add(Comp.SaveVariable("F6GroupName", _f6GroupName))
      strAll.Add(Comp.SaveVariable("F6TrainerName", _f6TrainerName))
      strAll.Add(Comp.SaveVariable("F6TrainerPhone", _f6TrainerPhone))
      strAll.Add(Comp.SaveVariable("F6RiderName", _f6RiderName))
      strAll.Add(Comp.SaveVariable("F6RiderPhone", _f6RiderPhone))
      strAll.Add(Comp.SaveVariable("F6PonyName", _f6PonyName))
      strAll.Add(Comp.SaveVariable("F6CustHeadingText", _f6CustHeadingText))
      strAll.Add(Comp.SaveVariable("F6AddInfoText1", _f6AddInfoText1))
      strAll.Add(Comp.SaveVariable("F6AddInfoText2", _f6AddInfoText2))
    End If

    If Comp.FormIsSaved(12) = True Then
      'F12
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 12 12 12 12 12 12 12 12 12 12 12 12 12 12 12 **********"))
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm12", DataPanelStateHighForm12))
      strAll.Add(Comp.SaveVariable("ApWarnUserAboutTpiUpdates", _apWarnUserAboutTpiUpdates))
      strAll.Add(Comp.SaveVariable("ApLinesSes", _apLinesSes))
      strAll.Add(Comp.SaveVariable("ApLinesSF", _apLinesSF))
      strAll.Add(Comp.SaveVariable("ApLinesFin", _apLinesFin))
      strAll.Add(Comp.SaveVariable("ApDistSesNormal", _apDistSesNormal))
      strAll.Add(Comp.SaveVariable("ApDistSfNormal", _apDistSfNormal))
      strAll.Add(Comp.SaveVariable("ApDistFinNormal", _apDistFinNormal))
      strAll.Add(Comp.SaveVariable("ApDistSesDouble", _apDistSesDouble))
      strAll.Add(Comp.SaveVariable("ApDistSfDouble", _apDistSfDouble))
      strAll.Add(Comp.SaveVariable("ApDistFinDouble", _apDistFinDouble))
      strAll.Add(Comp.SaveDictionary("ApNumHeats", _apNumHeats))
      strAll.Add(Comp.SaveDictionary("ApNumLines", _apNumLines))
      strAll.Add(Comp.SaveVariable("ApMaxNumHeats", _apMaxNumHeats))
      strAll.Add(Comp.SaveVariable("ApMaxGenLines", _apMaxGenLines))
      strAll.Add(Comp.SaveVariable("ApMaxNumLines", _apMaxNumLines))
      strAll.Add(Comp.SaveVariable("ApMaxNumLinesSes", _apMaxNumLinesSes))
      strAll.Add(Comp.SaveVariable("ApMaxNumLinesSF", _apMaxNumLinesSF))
      strAll.Add(Comp.SaveVariable("ApMaxNumLinesFin", _apMaxNumLinesFin))
      strAll.Add(Comp.SaveDictionary("Ap", _ap))
    End If

    If Comp.FormIsSaved(13) = True Then
      'F13
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 13 13 13 13 13 13 13 13 13 13 13 13 13 13 **********"))
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm13", DataPanelStateHighForm13))
      strAll.Add(Comp.SaveVariable("ArWarnUserAboutTpiUpdates", _arWarnUserAboutTpiUpdates))
      strAll.Add(Comp.SaveVariable("ArLinesSes", _arLinesSes))
      strAll.Add(Comp.SaveVariable("ArLinesSF", _arLinesSF))
      strAll.Add(Comp.SaveVariable("ArLinesFin", _arLinesFin))
      strAll.Add(Comp.SaveVariable("ArDistSesNormal", _arDistSesNormal))
      strAll.Add(Comp.SaveVariable("ArDistSfNormal", _arDistSfNormal))
      strAll.Add(Comp.SaveVariable("ArDistFinNormal", _arDistFinNormal))
      strAll.Add(Comp.SaveVariable("ArDistSesDouble", _arDistSesDouble))
      strAll.Add(Comp.SaveVariable("ArDistSfDouble", _arDistSfDouble))
      strAll.Add(Comp.SaveVariable("ArDistFinDouble", _arDistFinDouble))
      strAll.Add(Comp.SaveDictionary("ArNumHeats", _arNumHeats))
      strAll.Add(Comp.SaveDictionary("ArNumLines", _arNumLines))
      strAll.Add(Comp.SaveVariable("ArMaxNumHeats", _arMaxNumHeats))
      strAll.Add(Comp.SaveVariable("ArMaxGenLines", _arMaxGenLines))
      strAll.Add(Comp.SaveVariable("ArMaxNumLines", _arMaxNumLines))
      strAll.Add(Comp.SaveVariable("ArMaxNumLinesSes", _arMaxNumLinesSes))
      strAll.Add(Comp.SaveVariable("ArMaxNumLinesSF", _arMaxNumLinesSF))
      strAll.Add(Comp.SaveVariable("ArMaxNumLinesFin", _arMaxNumLinesFin))
      strAll.Add(Comp.SaveDictionary("Ar", _ar))
    End If

    If Comp.FormIsSaved(14) = True Then
      'F14
      strAll.Add(Comp.SaveVariable("Dummy", "********************************** Form 14 14 14 14 14 14 14 14 14 14 14 14 14 14 **********"))
      strAll.Add(Comp.SaveVariable("DataPanelStateHighForm14", DataPanelStateHighForm14))
      strAll.Add(Comp.SaveDictionary("SessionLabelF14", _sessionLabelF14))
      strAll.Add(Comp.SaveDictionary("HeatLabelF14", _heatLabelF14))
      strAll.Add(Comp.SaveVariable("TotNumSessionsF14", TotNumSessionsF14))
      strAll.Add(Comp.SaveDictionary("NumHeatsF14", _numHeatsF14))
      strAll.Add(Comp.SaveVariable("UseArena", _useArena))
      strAll.Add(Comp.SaveVariable("DefaultStartWeekday", _defaultStartWeekday))
      strAll.Add(Comp.SaveVariable("DefaultStartTime", _defaultStartTime))
      strAll.Add(Comp.SaveVariable("DefaultArena", _defaultArena))
      strAll.Add(Comp.SaveDictionary("HeatStartWeekday", _heatStartWeekday))
      strAll.Add(Comp.SaveDictionary("HeatStartTime", _heatStartTime))
      strAll.Add(Comp.SaveDictionary("HeatArena", _heatArena))
      strAll.Add(Comp.SaveDictionary("StartWeekdayManuallyUpdated", _startWeekdayManuallyUpdated))
      strAll.Add(Comp.SaveDictionary("StartTimeManuallyUpdated", _startTimeManuallyUpdated))
      strAll.Add(Comp.SaveDictionary("ArenaManuallyUpdated", _arenaManuallyUpdated))
    End If

    Try
      ' WriteAllLines creates or overwrites the file and ends every element, including the last,
      ' with a line break. Combined with the CRLFs embedded by the helpers, this puts each entry
      ' on its own physical line.
      IO.File.WriteAllLines(fileToSaveTo, strAll.ToArray)
      ' Setting the function name assigns the return value. Execution continues to the end, so
      ' True is returned only when the write above completed without throwing.
      SaveComp460x = True
    Catch ex As Exception
      ' Any exception from the write, such as a bad path, a missing folder or denied access, lands
      ' here. The user is told and the function returns False without rethrowing.
      MessageBox.Show("Could not save Competition file!", "Write Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Stopper.Stop()

  End Function


  ''' <summary>
  ''' All SaveVariable overloads share one layout: the tag, ", Key=N/A", ", Value=" and the value.
  ''' For example, SaveVariable("NumFinals", 3) gives "NumFinals, Key=N/A, Value=3". Scalars always
  ''' carry Key=N/A, whereas dictionary lines carry the real key. A String value is appended
  ''' verbatim, and Nothing becomes an empty value part.
  ''' </summary>
  Public Shared Function SaveVariable(ByVal myVarName As String, ByVal myVar As String) As String
    Return myVarName & ", " & "Key=" & "N/A" & ", Value=" & myVar
  End Function

  ''' <summary>
  ''' The &amp; operator turns the Integer into decimal text, so 3 is written as "3".
  ''' </summary>
  Public Shared Function SaveVariable(ByVal myVarName As String, ByVal myVar As Integer) As String
    Return myVarName & ", " & "Key=" & "N/A" & ", Value=" & myVar
  End Function

  ''' <summary>
  ''' The &amp; operator turns a Boolean into "True" or "False".
  ''' </summary>
  Public Shared Function SaveVariable(ByVal myVarName As String, ByVal myVar As Boolean) As String
    Return myVarName & ", " & "Key=" & "N/A" & ", Value=" & myVar
  End Function

  ''' <summary>
  ''' ToString with no format uses the current culture's general pattern, a short date plus a long
  ''' time. The same date is therefore written differently on machines with different regional
  ''' settings.
  ''' </summary>
  Public Shared Function SaveVariable(ByVal myVarName As String, ByVal myVar As Date) As String
    Return myVarName & ", " & "Key=" & "N/A" & ", Value=" & myVar.ToString
  End Function

  ''' <summary>
  ''' The value text comes from M4.TBS2String, not from the enum's own name or number.
  ''' </summary>
  Public Shared Function SaveVariable(ByVal myVarName As String, ByVal myVar As M14.TBStatus) As String
    Return myVarName & ", " & "Key=" & "N/A" & ", Value=" & M4.TBS2String(myVar)
  End Function

  ''' <summary>
  ''' Enum ToString writes the member name, the same text the Layout line in SaveComp460x produces
  ''' explicitly.
  ''' </summary>
  Public Shared Function SaveVariable(ByVal myVarName As String, ByVal myVar As M14.LayoutForm3) As String
    Return myVarName & ", " & "Key=" & "N/A" & ", Value=" & myVar.ToString
  End Function

  ''' <summary>
  ''' Builds one string with a line per item, joined by CRLF and with no trailing break. For the
  ''' items "A" and "B" under the tag UnitID, the result is "UnitID, Key=N/A, Value=A", CRLF,
  ''' "UnitID, Key=N/A, Value=B". An empty list leaves myStr as Nothing, and that is what is
  ''' returned.
  ''' </summary>
  Public Shared Function SaveList(ByVal myVarName As String, ByVal myList As List(Of String)) As String
    Dim myStr As String = Nothing
    Dim firstStr As Boolean = True

    For Each listItem As String In myList
      ' firstStr suppresses the separator before the first entry, so the joined text never starts
      ' with a line break. The same pattern is used in every dictionary overload below, and
      ' WriteAllLines adds the final break.
      If firstStr = True Then firstStr = False Else myStr = myStr & vbCrLf
      myStr = myStr & myVarName & ", " & "Key=" & "N/A" & ", Value=" & listItem
    Next

    Return myStr
  End Function

  ''' <summary>
  ''' Joins entries the same way SaveList does, but Key carries the dictionary key, and lines follow
  ''' the dictionary's enumeration order. For {"1"="Heat", "2"="Final"} under the tag RaceName, the
  ''' output is two lines: "RaceName, Key=1, Value=Heat" and "RaceName, Key=2, Value=Final".
  ''' </summary>
  Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, String)) As String
    Dim myStr As String = Nothing
    Dim firstStr As Boolean = True

    For Each dicEntry As KeyValuePair(Of String, String) In myDictionary
      If firstStr = True Then firstStr = False Else myStr = myStr & vbCrLf
      myStr = myStr & myVarName & ", " & "Key=" & dicEntry.Key & ", Value=" & dicEntry.Value
    Next

    ' An empty dictionary still yields exactly one line, with the tag in angle brackets. That line
    ' begins with "Not Initialized" rather than the tag, so it does not follow the "Name, Key=,
    ' Value=" shape. Every dictionary overload here does the same.
    If String.IsNullOrEmpty(myStr) = True Then myStr = "Not Initialized, The Dictionary <" & myVarName & "> has not yet been Initialized"

    Return myStr
  End Function

  ''' <summary>
  ''' Its body is identical to the String overload of SaveDictionary. Because it has its own name,
  ''' overload resolution never picks it; it runs only when called by name, as for AddInfo.
  ''' </summary>
  Public Shared Function SaveDictionaryCRLF(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, String)) As String
    Dim myStr As String = Nothing
    Dim firstStr As Boolean = True

    For Each dicEntry As KeyValuePair(Of String, String) In myDictionary
      If firstStr = True Then firstStr = False Else myStr = myStr & vbCrLf
      myStr = myStr & myVarName & ", " & "Key=" & dicEntry.Key & ", Value=" & dicEntry.Value
    Next

    If String.IsNullOrEmpty(myStr) = True Then myStr = "Not Initialized, The Dictionary <" & myVarName & "> has not yet been Initialized"

    Return myStr
  End Function

  ''' <summary>
  ''' Integer values are appended as decimal text. For example, a dictionary {"S1"=4} under the tag
  ''' NumHeats gives "NumHeats, Key=S1, Value=4".
  ''' </summary>
  Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, Integer)) As String
    Dim myStr As String = Nothing
    Dim firstStr As Boolean = True

    For Each dicEntry As KeyValuePair(Of String, Integer) In myDictionary
      If firstStr = True Then firstStr = False Else myStr = myStr & vbCrLf
      myStr = myStr & myVarName & ", " & "Key=" & dicEntry.Key & ", Value=" & dicEntry.Value
    Next

    If String.IsNullOrEmpty(myStr) = True Then myStr = "Not Initialized, The Dictionary <" & myVarName & "> has not yet been Initialized"

    Return myStr
  End Function

  ''' <summary>
  ''' Boolean values appear as True or False, just as in SaveVariable.
  ''' </summary>
  Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, Boolean)) As String
    Dim myStr As String = Nothing
    Dim firstStr As Boolean = True

    For Each dicEntry As KeyValuePair(Of String, Boolean) In myDictionary
      If firstStr = True Then firstStr = False Else myStr = myStr & vbCrLf
      myStr = myStr & myVarName & ", " & "Key=" & dicEntry.Key & ", Value=" & dicEntry.Value
    Next

    If String.IsNullOrEmpty(myStr) = True Then myStr = "Not Initialized, The Dictionary <" & myVarName & "> has not yet been Initialized"

    Return myStr
  End Function

  ''' <summary>
  ''' Each HeatStatus is written as the text returned by M4.HS2String, not as an enum name or
  ''' number.
  ''' </summary>
  Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, M14.HeatStatus)) As String
    Dim myStr As String = Nothing
    Dim firstStr As Boolean = True

    For Each dicEntry As KeyValuePair(Of String, M14.HeatStatus) In myDictionary
      If firstStr = True Then firstStr = False Else myStr = myStr & vbCrLf
      myStr = myStr & myVarName & ", " & "Key=" & dicEntry.Key & ", Value=" & M4.HS2String(dicEntry.Value)
    Next

    If String.IsNullOrEmpty(myStr) = True Then myStr = "Not Initialized, The Dictionary <" & myVarName & "> has not yet been Initialized"

    Return myStr
  End Function

  ''' <summary>
  ''' Works the same way as the HeatStatus overload, with M4.RS2String supplying the value text.
  ''' </summary>
  Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, M14.RaceStatus)) As String
    Dim myStr As String = Nothing
    Dim firstStr As Boolean = True

    For Each dicEntry As KeyValuePair(Of String, M14.RaceStatus) In myDictionary
      If firstStr = True Then firstStr = False Else myStr = myStr & vbCrLf
      myStr = myStr & myVarName & ", " & "Key=" & dicEntry.Key & ", Value=" & M4.RS2String(dicEntry.Value)
    Next

    If String.IsNullOrEmpty(myStr) = True Then myStr = "Not Initialized, The Dictionary <" & myVarName & "> has not yet been Initialized"

    Return myStr
  End Function

  ''' <summary>
  ''' Colours are stored as the signed 32-bit ARGB integer from ToArgb, so alpha is kept and opaque
  ''' colours come out negative. Opaque white (FFFFFFFF) is written as -1 and opaque red (FFFF0000)
  ''' as -65536.
  ''' </summary>
  Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, Drawing.Color)) As String
    Dim myStr As String = Nothing
    Dim firstStr As Boolean = True

    For Each dicEntry As KeyValuePair(Of String, Drawing.Color) In myDictionary
      If firstStr = True Then firstStr = False Else myStr = myStr & vbCrLf
      ' Only the number is written, so a named or system colour loses its name and is kept only as
      ' its ARGB value.
      myStr = myStr & myVarName & ", " & "Key=" & dicEntry.Key & ", Value=" & dicEntry.Value.ToArgb
    Next

    If String.IsNullOrEmpty(myStr) = True Then myStr = "Not Initialized, The Dictionary <" & myVarName & "> has not yet been Initialized"

    Return myStr
  End Function

#End Region

End Class
