' Writes the competition's state to a text file as a run of named entries, and also keeps older
' helpers for comparing race counts, filtering dictionary entries and splitting dotted keys.
' SaveComp460x_OLD first writes a version line, then the two form flag dictionaries, then one
' block per form whose FormIsSaved flag is set. Each block starts with a "Dummy" marker entry and
' is followed by that form's fields. The entry text comes from SaveVariable, SaveDictionary,
' SaveDictionaryCRLF and SaveList, and is written unchanged. Everything it reads is Shared
' underscore state of Comp, so the file records whatever those fields hold at the moment of the
' call.
Option Strict Off
Option Explicit On

Partial Public NotInheritable Class Comp

#Region "Save Comp"
    ''' <summary>
    ''' Returns True on every path that completes; an exception from opening or writing the file
    ''' propagates instead of producing False. Blocks are written in the fixed order of forms 1 to
    ''' 6, then 11 to 14, so the order of the Write calls below defines the layout of the file, and
    ''' forms 7 to 10 contribute nothing here even when flagged.
    ''' </summary>
    Public Shared Function SaveComp460x_OLD(ByVal fileToSaveTo As String) As Boolean
        Dim ExecutionTime As New Stopwatch
        ' The timer is started before the file is opened, so its span covers the whole write.
        ExecutionTime = Stopwatch.StartNew

        ' This StreamWriter constructor creates the file or overwrites an existing one, using
        ' UTF-8. Using disposes it, and so flushes and closes it, even when a write throws, so a
        ' failed save can leave a partly written file behind.
        Using sw As New System.IO.StreamWriter(fileToSaveTo)
            Dim str(9) As String

            ' The three version parts are joined with no separator. This is the only WriteLine;
            ' sw.Write adds no newline, so any line breaks between later entries must come from
            ' the strings the helpers return.
            sw.WriteLine(M10.sp_thisGP_Version & M10.sp_thisGP_Release & M10.sp_thisGP_Fix)

            ' Both flag dictionaries are written unconditionally and ahead of every form block, so
            ' they always come before the data whose presence the FormIsSaved flags control.
            sw.Write(SaveDictionary("FormIsSaved", _formIsSaved))
            sw.Write(SaveDictionary("FormHasMandentoryData", _formHasMandentoryData))

            'Form 1
            If FormIsSaved(1) Then
                ' The marker goes through the same SaveVariable call as real data, so every block
                ' begins with an entry named "Dummy"; that name repeats once per written block.
                sw.Write(SaveVariable("Dummy", "********************************** Form 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 **********"))

                ' Form 1 holds the competition's identity, dates, logos and level settings,
                ' written as single values in this exact order.
                sw.Write(SaveVariable("Id", _id))
                sw.Write(SaveVariable("Name", _name))
                sw.Write(SaveVariable("Location", _location))
                sw.Write(SaveVariable("Duration", _duration))
                sw.Write(SaveVariable("OneDayComp", _oneDayComp))
                sw.Write(SaveVariable("Type", _type))
                sw.Write(SaveVariable("NumSessions", _numSessions))
                sw.Write(SaveVariable("NumSemiFinals", _numSemiFinals))
                sw.Write(SaveVariable("NumFinals", _numFinals))
                sw.Write(SaveVariable("UseMultiLguPrints", _useMultiLguPrints))
                sw.Write(SaveVariable("StartDate", _startDate))
                sw.Write(SaveVariable("EndDate", _endDate))
                sw.Write(SaveVariable("UpperLeftLogo", _upperLeftLogo))
                sw.Write(SaveVariable("UpperRightLogo", _upperRightLogo))
                sw.Write(SaveVariable("HostName", _hostName))
                sw.Write(SaveVariable("EventLevel", _eventLevel))
                sw.Write(SaveVariable("ClassLevel", _classLevel))
                sw.Write(SaveVariable("AgeGroup", _ageGroup))

            End If

            'Form 2
            If FormIsSaved(2) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 **********"))

                ' Form 2 mixes single race settings with per-session dictionaries.
                sw.Write(SaveVariable("SpecifyRacesIndividualy", _specifyRacesIndividualy))
                sw.Write(SaveVariable("MaxNumRaces", _maxNumRaces))
                sw.Write(SaveVariable("RaceType", _raceType))

                ' EvenRaces reads _numRaces with the keys "1" up to the session count, plus two
                ' more for finals, so this dictionary is keyed by session number as text.
                sw.Write(SaveDictionary("NumRaces", _numRaces))
                sw.Write(SaveDictionary("RaceName", _raceName))
                sw.Write(SaveDictionary("AfinalOnly", _afinalOnly))

                ' The tie-break race count is written immediately before the TB_Race dictionary it
                ' belongs with.
                sw.Write(SaveVariable("NumTBRaces", _numTBRaces))
                sw.Write(SaveDictionary("TB_Race", _tB_Race))

                sw.Write(SaveVariable("UseSwapRacesInEvenHeats", _useSwapRacesInEvenHeats))
                sw.Write(SaveDictionary("SwapRacesInThisSession", _swapRacesInThisSession))
            End If

            'Form 3
            If FormIsSaved(3) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 **********"))
                ' Both last-added counters are written ahead of the unit id list.
                sw.Write(SaveVariable("LastAddedUnitID", _lastAddedUnitID))
                sw.Write(SaveVariable("LastAddedRiderStartNumber", _lastAddedRiderStartNumber))


                ' _unitID is the only collection here written with SaveList; Save_UnitName and
                ' ThisUnitIdExists test their keys for membership in it.
                sw.Write(SaveList("UnitID", _unitID))

                ' The layout value is written as its ToString text, not as the value itself.
                sw.Write(SaveVariable("Layout", _layout3.ToString))

                sw.Write(SaveVariable("UseRiderStartNumbers", _useRiderStartNumbers))

                sw.Write(SaveVariable("UseUnitPanelColor", _useUnitPanelColor))
                sw.Write(SaveVariable("UseUnitPanelClub", _useUnitPanelClub))
                sw.Write(SaveVariable("UseUnitPanelPhone", _useUnitPanelPhone))
                sw.Write(SaveVariable("UseUnitPanelEmail", _useUnitPanelEmail))

                sw.Write(SaveVariable("UseRiderPanelClub", _useRiderPanelClub))
                sw.Write(SaveVariable("UseRiderPanelLicence", _useRiderPanelLicence))
                sw.Write(SaveVariable("UseRiderPanelAge", _useRiderPanelAge))
                sw.Write(SaveVariable("UseRiderPanelPhone", _useRiderPanelPhone))
                sw.Write(SaveVariable("UseRiderPanelEmail", _useRiderPanelEmail))
                sw.Write(SaveVariable("UseRiderPanelHeight", _useRiderPanelHeight))
                sw.Write(SaveVariable("UseRiderPanelWeight", _useRiderPanelWeight))

                sw.Write(SaveVariable("UseF3PonyPanelLicence", _useF3PonyPanelLicence))
                sw.Write(SaveVariable("UseF3PonyPanelAge", _useF3PonyPanelAge))
                sw.Write(SaveVariable("UseF3PonyPanelHeight", _useF3PonyPanelHeight))
                sw.Write(SaveVariable("UseF3PonyPanelGender", _useF3PonyPanelGender))
                sw.Write(SaveVariable("UseF3PonyPanelOwner", _useF3PonyPanelOwner))

                sw.Write(SaveVariable("UseF3TrainerPanel", _useF3TrainerPanel))
                sw.Write(SaveVariable("UseTrainerPanelClub", _useTrainerPanelClub))
                sw.Write(SaveVariable("UseTrainerPanelLicence", _useTrainerPanelLicence))
                sw.Write(SaveVariable("UseTrainerPanelAge", _useTrainerPanelAge))
                sw.Write(SaveVariable("UseTrainerPanelPhone", _useTrainerPanelPhone))
                sw.Write(SaveVariable("UseTrainerPanelEmail", _useTrainerPanelEmail))

                ' Several saved names differ from their fields: "UseF3Guardian" holds
                ' _useF3ParentPanel, "UseF3Groom" holds _useGroom, "UseF3ArenaParty" holds
                ' _useArenaParty. The quoted text is what lands in the file, so renaming a field
                ' does not change the file, but changing the string does.
                sw.Write(SaveVariable("UseF3Guardian", _useF3ParentPanel))
                sw.Write(SaveVariable("UseF3GuardianPanelPhone", _useF3ParentPanelPhone))
                sw.Write(SaveVariable("UseF3GuardianPanelEmail", _useF3ParentPanelEmail))

                sw.Write(SaveVariable("UseF3Groom", _useGroom))
                sw.Write(SaveVariable("UseGroomPanelPhone", _useGroomPanelPhone))
                sw.Write(SaveVariable("UseGroomPanelEmail", _useGroomPanelEmail))

                sw.Write(SaveVariable("UseF3ArenaParty", _useArenaParty))
                sw.Write(SaveVariable("UsePartyPanelClub", _useArenaPartyPanelClub))

                sw.Write(SaveVariable("UseF3AssRef", _useAssRef))
                sw.Write(SaveVariable("UseAssRefPanelClub", _useAssRefPanelClub))
                sw.Write(SaveVariable("UseAssRefPanelGrade", _useAssRefPanelGrade))
                sw.Write(SaveVariable("UseAssRefPanelAge", _useAssRefPanelAge))

                sw.Write(SaveVariable("UseF3NationalFlags", _useNationalFlags))
                sw.Write(SaveVariable("UseF3AddInfo", _useAddInfo))

                sw.Write(SaveDictionary("UnitName", _unitName))
                ' Further name mismatches follow: "UnitColor" comes from _ridingColor,
                ' "PonyGender" from _ponySex and "AssRefGrade" from _assRefLevel.
                sw.Write(SaveDictionary("UnitColor", _ridingColor))
                sw.Write(SaveDictionary("UnitClub", _unitClub))
                sw.Write(SaveDictionary("UnitPhone", _unitPhone))
                sw.Write(SaveDictionary("UnitEmail", _unitEmail))

                sw.Write(SaveDictionary("TrainerName", _trainerName))
                sw.Write(SaveDictionary("TrainerClub", _trainerClub))
                sw.Write(SaveDictionary("TrainerLicence", _trainerLicence))
                sw.Write(SaveDictionary("TrainerAge", _trainerAge))
                sw.Write(SaveDictionary("TrainerPhone", _trainerPhone))
                sw.Write(SaveDictionary("TrainerEmail", _trainerEmail))

                sw.Write(SaveDictionary("RiderStartNumber", _riderStartNumber))
                sw.Write(SaveDictionary("RiderName", _riderName))
                sw.Write(SaveDictionary("RiderClub", _riderClub))
                sw.Write(SaveDictionary("RiderLicence", _riderLicence))
                sw.Write(SaveDictionary("RiderAge", _riderAge))
                sw.Write(SaveDictionary("RiderPhone", _riderPhone))
                sw.Write(SaveDictionary("RiderEmail", _riderEmail))
                sw.Write(SaveDictionary("RiderHeight", _riderHeight))
                sw.Write(SaveDictionary("RiderWeight", _riderWeight))

                sw.Write(SaveDictionary("PonyName", _ponyName))
                sw.Write(SaveDictionary("PonyLicence", _ponyLicence))
                sw.Write(SaveDictionary("PonyAge", _ponyAge))
                sw.Write(SaveDictionary("PonyHeight", _ponyHeight))
                sw.Write(SaveDictionary("PonyGender", _ponySex))
                sw.Write(SaveDictionary("PonyOwner", _ponyOwner))

                sw.Write(SaveDictionary("GuardianName", _guardianName))
                sw.Write(SaveDictionary("GuardianPhone", _guardianPhone))
                sw.Write(SaveDictionary("GuardianEmail", _guardianEmail))

                sw.Write(SaveDictionary("GroomName", _groomName))
                sw.Write(SaveDictionary("GroomPhone", _groomPhone))
                sw.Write(SaveDictionary("GroomEmail", _groomEmail))

                sw.Write(SaveDictionary("ArenaPartyName", _arenaPartyName))
                sw.Write(SaveDictionary("ArenaPartyClub", _arenaPartyClub))

                sw.Write(SaveDictionary("AssRefName", _assRefName))
                sw.Write(SaveDictionary("AssRefClub", _assRefClub))
                sw.Write(SaveDictionary("AssRefGrade", _assRefLevel))
                sw.Write(SaveDictionary("AssRefAge", _assRefAge))

                ' AddInfo is the only entry in the method written with SaveDictionaryCRLF rather
                ' than SaveDictionary, so its text follows that helper's format.
                sw.Write(SaveDictionaryCRLF("AddInfo", _addInfo))
                sw.Write(SaveDictionary("Nationality", _nationality))
                sw.Write(SaveDictionary("F3BulkReadConfig", _f3BulkReadConfig))
            End If

            'Form 4
            If FormIsSaved(4) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 **********"))

                ' Form 4 holds the draw: heat and line counts, draw numbers and the draw itself,
                ' and the party type dictionaries.
                sw.Write(SaveDictionary("NumHeats", _numHeats))
                sw.Write(SaveDictionary("NumLines", _numLines))

                sw.Write(SaveDictionary("DrawNumber", _drawNumber))
                sw.Write(SaveDictionary("Draw", _draw))

                sw.Write(SaveVariable("DrawMode", _drawMode))

                sw.Write(SaveVariable("ImgaDrawPartsDone", _imgaDrawPartsDone))

                sw.Write(SaveDictionary("AssistantRefereesType", _assistantRefereesType))
                sw.Write(SaveDictionary("ArenaPartyType", _arenaPartyType))
            End If

            'Form 5
            If FormIsSaved(5) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 **********"))

                ' Form 5 holds only single values for the semi-final and final configuration.
                sw.Write(SaveVariable("SfAndOrFinalConfigHaveBeenUpdated", _sfAndOrFinalConfigHaveBeenUpdated))
                sw.Write(SaveVariable("LowerFinals", _lowerFinals))
                sw.Write(SaveVariable("NumUpperFinals", _numUpperFinals))
                sw.Write(SaveVariable("NumLowerFinals", _numLowerFinals))
                sw.Write(SaveVariable("B_FinalNum", _b_FinalNum))
                sw.Write(SaveVariable("FinalCheckForTieBreaks", _finalCheckForTieBreaks))
            End If

            'Form 6
            If FormIsSaved(6) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 **********"))
                ' Form 6 is the largest block. It holds the session results dictionaries, the
                ' tie-break state, and the result and upload modes.
                sw.Write(SaveVariable("OssStatus", _ossStatus))

                sw.Write(SaveDictionary("OssNumHeats", _ossNumHeats))
                sw.Write(SaveDictionary("OssNumRaces", _ossNumRaces))
                sw.Write(SaveDictionary("OsxNumRaces", _osxNumRaces))
                sw.Write(SaveDictionary("OssNumLines", _ossNumLines))
                sw.Write(SaveDictionary("OssHS", _ossHS))
                sw.Write(SaveDictionary("OssRS", _ossRS))
                sw.Write(SaveDictionary("OssRaces", _ossRaces))
                sw.Write(SaveDictionary("OsxAdvancedRacesMode", _osxAdvancedRacesMode))
                sw.Write(SaveDictionary("OsxRaces", _osxRaces))

                sw.Write(SaveDictionary("OssDraw", _ossDraw))

                sw.Write(SaveDictionary("OssRRE", _ossRRE))
                sw.Write(SaveDictionary("OssTRRE", _ossTRRE))

                sw.Write(SaveDictionary("OssRRS", _ossRRS))
                sw.Write(SaveDictionary("OssUsePP", _ossUsePP))
                sw.Write(SaveDictionary("OssPP", _ossPP))
                sw.Write(SaveDictionary("OssTotal", _ossTotal))
                sw.Write(SaveDictionary("OssCF", _ossCF))
                sw.Write(SaveDictionary("OssGT", _ossGT))
                sw.Write(SaveDictionary("OssPos", _ossPos))

                sw.Write(SaveVariable("TotNumTPIs", _totNumTPIs))
                sw.Write(SaveDictionary("OssTPIName", _ossTPIName))

                ' TB1 and TB2 share the same nine-key layout in the same order: three single
                ' values followed by six dictionaries.
                sw.Write(SaveVariable("TB1_Exists", _tb1_Exists))
                sw.Write(SaveVariable("TB1_Status", _tb1_Status))
                sw.Write(SaveVariable("TB1_NumGroups", _tb1_NumGroups))
                sw.Write(SaveDictionary("TB1_NumTPIinGroups", _tb1_NumTPIinGroups))
                sw.Write(SaveDictionary("TB1_GroupDescription", _tb1_GroupDescription))
                sw.Write(SaveDictionary("TB1_StartLowestFinal", _tb1_StartLowestFinal))
                sw.Write(SaveDictionary("TB1_Processed", _tb1_Processed))
                sw.Write(SaveDictionary("TB1_Pos", _tb1_Pos))
                sw.Write(SaveDictionary("TB1_UnitID", _tb1_UnitID))

                sw.Write(SaveVariable("TB2_Exists", _tb2_Exists))
                sw.Write(SaveVariable("TB2_Status", _tb2_Status))
                sw.Write(SaveVariable("TB2_NumGroups", _tb2_NumGroups))
                sw.Write(SaveDictionary("TB2_NumTPIinGroups", _tb2_NumTPIinGroups))
                sw.Write(SaveDictionary("TB2_GroupDescription", _tb2_GroupDescription))
                sw.Write(SaveDictionary("TB2_StartLowestFinal", _tb2_StartLowestFinal))
                sw.Write(SaveDictionary("TB2_Processed", _tb2_Processed))
                sw.Write(SaveDictionary("TB2_Pos", _tb2_Pos))
                sw.Write(SaveDictionary("TB2_UnitID", _tb2_UnitID))

                ' The TBeF dictionaries follow both tie-break groups and come before the trailing
                ' mode settings.
                sw.Write(SaveDictionary("TBeF", _tbeF))
                sw.Write(SaveDictionary("TBeFPos", _tbeFPos))
                sw.Write(SaveDictionary("TBeFGroup", _tbeFGroup))

                sw.Write(SaveVariable("SesPreResCreated", _sesPreResCreated))
                sw.Write(SaveVariable("OssTestMode", _ossTestMode))
                sw.Write(SaveVariable("OssAutoUploadMode", _ossAutoUploadMode))
                sw.Write(SaveVariable("AssistLiveStream", _assistLiveStream))
                sw.Write(SaveVariable("SfPopMethod", _sfPopMethod))
                sw.Write(SaveVariable("OssCountBack", _ossCountBack))
                sw.Write(SaveVariable("CftoFinals", _cftoFinals))
                sw.Write(SaveVariable("PosMode", _posMode))
                sw.Write(SaveVariable("TotalsOnly", _totalsOnly))
                sw.Write(SaveVariable("OssTPIIDType", _ossTPIIDType))
                sw.Write(SaveDictionary("OssTPIHatColName", _ossTPIHatColName))
                sw.Write(SaveDictionary("OssTPIHatColShortCode", _ossTPIHatColShortCode))
                sw.Write(SaveDictionary("OssTPIHatColor", _ossTPIHatColor))
                sw.Write(SaveVariable("OssTPICustomIDUsed", _ossTPICustomIDUsed))
                sw.Write(SaveDictionary("OssTPICustomID", _ossTPICustomID))
                sw.Write(SaveVariable("NumRaceNameOverrides", _numRaceNameOverrides))
            End If

            'Form 11
            If FormIsSaved(11) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 11 11 11 11 11 11 11 11 11 11 11 11 11 11 **********"))
                ' Form 11's keys carry an "F6" prefix even though the block is guarded by
                ' FormIsSaved(11).
                sw.Write(SaveVariable("F6PrintType", _f6PrintType))
                sw.Write(SaveVariable("F6Heading", _f6Heading))
                sw.Write(SaveVariable("F6HeadingStd", _f6HeadingStd))
                sw.Write(SaveVariable("F6HeadingCust", _f6HeadingCust))
                sw.Write(SaveVariable("F6Header", _f6Header))
                sw.Write(SaveVariable("F6Footer", _f6Footer))
                sw.Write(SaveVariable("F6AddText1", _f6AddText1))
                sw.Write(SaveVariable("F6AddText2", _f6AddText2))
                sw.Write(SaveVariable("F6GroupName", _f6GroupName))
                sw.Write(SaveVariable("F6TrainerName", _f6TrainerName))
                sw.Write(SaveVariable("F6TrainerPhone", _f6TrainerPhone))
                sw.Write(SaveVariable("F6RiderName", _f6RiderName))
                sw.Write(SaveVariable("F6RiderPhone", _f6RiderPhone))
                sw.Write(SaveVariable("F6PonyName", _f6PonyName))
                sw.Write(SaveVariable("F6CustHeadingText", _f6CustHeadingText))
                sw.Write(SaveVariable("F6AddInfoText1", _f6AddInfoText1))
                sw.Write(SaveVariable("F6AddInfoText2", _f6AddInfoText2))
            End If

            'Form 12
            If FormIsSaved(12) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 12 12 12 12 12 12 12 12 12 12 12 12 12 12 12 **********"))

                ' Forms 12 and 13 mirror each other: nineteen entries each, with identical order
                ' and shape, differing only in their "Ap" and "Ar" prefixes and fields.
                sw.Write(SaveVariable("ApWarnUserAboutTpiUpdates", _apWarnUserAboutTpiUpdates))
                sw.Write(SaveVariable("ApLinesSes", _apLinesSes))
                sw.Write(SaveVariable("ApLinesSF", _apLinesSF))
                sw.Write(SaveVariable("ApLinesFin", _apLinesFin))
                sw.Write(SaveVariable("ApDistSesNormal", _apDistSesNormal))
                sw.Write(SaveVariable("ApDistSfNormal", _apDistSfNormal))
                sw.Write(SaveVariable("ApDistFinNormal", _apDistFinNormal))
                sw.Write(SaveVariable("ApDistSesDouble", _apDistSesDouble))
                sw.Write(SaveVariable("ApDistSfDouble", _apDistSfDouble))
                sw.Write(SaveVariable("ApDistFinDouble", _apDistFinDouble))

                sw.Write(SaveDictionary("ApNumHeats", _apNumHeats))
                sw.Write(SaveDictionary("ApNumLines", _apNumLines))

                sw.Write(SaveVariable("ApMaxNumHeats", _apMaxNumHeats))
                sw.Write(SaveVariable("ApMaxGenLines", _apMaxGenLines))
                sw.Write(SaveVariable("ApMaxNumLines", _apMaxNumLines))
                sw.Write(SaveVariable("ApMaxNumLinesSes", _apMaxNumLinesSes))
                sw.Write(SaveVariable("ApMaxNumLinesSF", _apMaxNumLinesSF))
                sw.Write(SaveVariable("ApMaxNumLinesFin", _apMaxNumLinesFin))

                sw.Write(SaveDictionary("Ap", _ap))
            End If

            'Form 13
            If FormIsSaved(13) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 13 13 13 13 13 13 13 13 13 13 13 13 13 13 **********"))

                ' Same nineteen-entry layout as Form 12, using the "Ar" fields.
                sw.Write(SaveVariable("ArWarnUserAboutTpiUpdates", _arWarnUserAboutTpiUpdates))
                sw.Write(SaveVariable("ArLinesSes", _arLinesSes))
                sw.Write(SaveVariable("ArLinesSF", _arLinesSF))
                sw.Write(SaveVariable("ArLinesFin", _arLinesFin))
                sw.Write(SaveVariable("ArDistSesNormal", _arDistSesNormal))
                sw.Write(SaveVariable("ArDistSfNormal", _arDistSfNormal))
                sw.Write(SaveVariable("ArDistFinNormal", _arDistFinNormal))
                sw.Write(SaveVariable("ArDistSesDouble", _arDistSesDouble))
                sw.Write(SaveVariable("ArDistSfDouble", _arDistSfDouble))
                sw.Write(SaveVariable("ArDistFinDouble", _arDistFinDouble))

                sw.Write(SaveDictionary("ArNumHeats", _arNumHeats))
                sw.Write(SaveDictionary("ArNumLines", _arNumLines))

                sw.Write(SaveVariable("ArMaxNumHeats", _arMaxNumHeats))
                sw.Write(SaveVariable("ArMaxGenLines", _arMaxGenLines))
                sw.Write(SaveVariable("ArMaxNumLines", _arMaxNumLines))
                sw.Write(SaveVariable("ArMaxNumLinesSes", _arMaxNumLinesSes))
                sw.Write(SaveVariable("ArMaxNumLinesSF", _arMaxNumLinesSF))
                sw.Write(SaveVariable("ArMaxNumLinesFin", _arMaxNumLinesFin))

                sw.Write(SaveDictionary("Ar", _ar))
            End If

            'Form 14
            If FormIsSaved(14) Then
                sw.Write(SaveVariable("Dummy", "********************************** Form 14 14 14 14 14 14 14 14 14 14 14 14 14 14 **********"))
                ' Form 14 writes the defaults first, then the per-heat dictionaries for weekday,
                ' start time and arena.
                sw.Write(SaveVariable("UseArena", _useArena))
                sw.Write(SaveVariable("DefaultStartWeekday", _defaultStartWeekday))
                sw.Write(SaveVariable("DefaultStartTime", _defaultStartTime))
                sw.Write(SaveVariable("DefaultArena", _defaultArena))
                sw.Write(SaveDictionary("HeatStartWeekday", _heatStartWeekday))
                sw.Write(SaveDictionary("HeatStartTime", _heatStartTime))
                sw.Write(SaveDictionary("HeatArena", _heatArena))

            End If

        End Using

        ' The timer stops only after Using has closed the file, so its span includes the final
        ' flush.
        ExecutionTime.Stop()

        Return True
    End Function
#End Region

#Region "Old Methods"

    ''' <summary>
    ''' Changes no state; calling it only shows a message box.
    ''' </summary>
    Public Shared Sub CreateFirstLast()
        MsgBox("Do Not Use Comp.CreateFirstLast()!")
    End Sub

    ''' <summary>
    ''' Starts as True and sets False whenever a session's race count differs from session 1's, with
    ''' no early exit, so one mismatch is enough. Example: _numSessions = 3 with counts "1"=4,
    ''' "2"=4, "3"=5 gives False. With _numSessions = 1 the loop does not run.
    ''' </summary>
    Public Shared Function EvenRaces() As Boolean
        'Assumes that Num Races has been completed but could have been entered in any sequence
        EvenRaces = True
        Dim racesSession1 As Integer = _numRaces("1")
        For session As Integer = 2 To _numSessions
            If _numRaces("1") = _numRaces(CStr(session)) Then
            Else
                EvenRaces = False
            End If
        Next session

        ' Final race counts are stored right after the sessions. With 3 sessions and two finals,
        ' the keys "4" and "5" must match for the result to stay True.
        If _numFinals = 2 Then
            If _numRaces(CStr(_numSessions + 1)) <> _numRaces(CStr(_numSessions + 2)) Then EvenRaces = False
        End If

    End Function

#Region "Save Comp - Old / Redundant"
    ''' <summary>
    ''' Builds one text line per _numHeats entry whose session part is at most TotNumSessions(). The
    ''' result starts as Nothing and stays Nothing when no entry qualifies; the first += treats
    ''' Nothing as empty text.
    ''' </summary>
    Private Shared Function Save_NumHeats() As String
        Save_NumHeats = Nothing
        For Each kvp As KeyValuePair(Of String, Integer) In _numHeats
            ' The key must contain a dot. "2.1" gives session 2, so with TotNumSessions() = 3 the
            ' line "NumHeats, Key=2.1, Value=5" is added for a value of 5, and a "4.1" key is
            ' dropped.
            Dim sesNum As Integer = KeyInteger1part(kvp.Key)

            If sesNum <= TotNumSessions() Then
                Save_NumHeats += "NumHeats, Key=" & kvp.Key & ", Value=" & kvp.Value & vbCrLf
            End If
        Next
    End Function

    Private Shared Function Save_NumLines() As String
        Save_NumLines = Nothing

        For Each kvp As KeyValuePair(Of String, Integer) In _numLines
            Dim sesNum As Integer = KeyInteger1part(kvp.Key)
            ' Same filtering as Save_NumHeats, but the limit here is NumSessions rather than
            ' TotNumSessions().
            If sesNum <= NumSessions Then
                Save_NumLines += "NumLines, Key=" & kvp.Key & ", Value=" & kvp.Value & vbCrLf
            End If
        Next
    End Function

    Private Shared Function Save_UnitName() As String
        Save_UnitName = Nothing

        ' Only names whose key appears in _unitID are emitted; entries keyed by any other id are
        ' left out of the text.
        For Each kvp As KeyValuePair(Of String, String) In _unitName

            If _unitID.Contains(kvp.Key) Then
                Save_UnitName += "UnitName, Key=" & kvp.Key & ", Value=" & kvp.Value & vbCrLf
            End If


        Next

    End Function

    Private Shared Function Save_OssDraw() As String

    End Function
#End Region

#Region "Old Key / Dictionary Data"
    'Key Methods
    Private Shared Function KeyString1part(ByVal key As String) As String
        ' InStr is 1-based and returns 0 when there is no dot. The length then becomes -1, which
        ' Left rejects with an ArgumentException. For "12.3", InStr gives 3 and Left returns "12";
        ' a leading dot yields an empty string.
        Dim part As Integer = InStr(key, ".") - 1
        Return Left(key, part)
    End Function

    Private Shared Function KeyInteger1part(ByVal key As String) As Integer
        ' Same split as KeyString1part, then CInt on the prefix. "12.3" gives 12; an empty or
        ' non-numeric prefix makes CInt throw InvalidCastException.
        Dim part As Integer = InStr(key, ".") - 1
        Return CInt(Left(key, part))
    End Function

    Private Shared Sub KeyValues(ByVal _key As String, ByRef key1 As String, ByRef key2 As Integer, ByRef key3 As Integer, ByRef key4 As Integer)
        Dim dotIndex(5) As Byte

        For i As Integer = 0 To _key.Length - 1

        Next

    End Sub
#End Region

    'Verification methods

    ''' <summary>
    ''' Checks whether the given unit id is in the list of unit ids.
    ''' </summary>
    ''' <param name="uid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ThisUnitIdExists(ByVal uid As String) As Boolean
        ' This is the same membership test that Save_UnitName applies to each name key.
        If _unitID.Contains(uid) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
