' Keeps the competition's unit data in shared dictionaries. This covers the ordered list of unit
' IDs, fields stored per unit or per unit and slot, and draw, heat and line tables keyed by
' session, heat and line. Callers get a new ID from NextFreeUnitID and register it with
' AddNewUniqueUnitID, find units by position or name, reorder them with MoveUnitId, and remove
' them with DeleteUnitID. DeleteUnitID also purges the unit's unit-panel, trainer, rider, pony and
' referee entries. The OSS functions chain the draw table to the per-unit getters, going from a
' (session, heat, line) slot to a unit ID and then to its details. Everything is Shared, so all
' callers use one copy, and ClearComp460_Form3 resets the counters, the ID list, the panel
' switches and the panel data together.
Partial Public NotInheritable Class Comp

#Region "New Form 10 / 14 / 22"

    ''' <summary>
    ''' Values are stored per unit and slot under the composite key from Key(u, y); a key that was
    ''' never set reads back as an empty string rather than Nothing.
    ''' </summary>
    Private Shared _assRefLevel As New Dictionary(Of String, String)
    Shared Property AssRefLevel(u As String, y As Integer) As String
        Get
            ' Under tpAutoTest a purely numeric ID, one missing its 'u' prefix, only raises a
            ' message box; execution continues with that ID. The same check opens the other unit
            ' accessors below.
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("AssRefGrade: UnitID is NOT prefixed with a 'u'")
            End If
            ' For VB strings Nothing and "" compare equal, so either one returns "" before any key
            ' is built.
            If u = Nothing Or u = "" Then Return ""
            Dim assRefLevelKey = Key(u, y)
            If _assRefLevel.ContainsKey(assRefLevelKey) Then
                Return _assRefLevel(assRefLevelKey)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("AssRefGrade: UnitID is NOT prefixed with a 'u'")
            End If
            Dim assRefLevelKey = Key(u, y)
            ' Add for a new key, indexer assignment for an existing one, so setting a value again
            ' overwrites it instead of throwing on a duplicate key; the other properties here
            ' upsert the same way.
            If Not _assRefLevel.ContainsKey(assRefLevelKey) Then
                _assRefLevel.Add(assRefLevelKey, value)
            Else
                _assRefLevel(assRefLevelKey) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same per-unit-and-slot storage and empty-string default as the referee level above, kept in
    ''' its own dictionary.
    ''' </summary>
    Private Shared _assRefAge As New Dictionary(Of String, String)
    Shared Property AssRefAge(u As String, y As Integer) As String
        Get
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("AssRefAge: UnitID is NOT prefixed with a 'u'")
            End If
            If u = Nothing Or u = "" Then Return ""
            Dim assRefAgeKey = Key(u, y)
            If _assRefAge.ContainsKey(assRefAgeKey) Then
                Return _assRefAge(assRefAgeKey)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("AssRefAge: UnitID is NOT prefixed with a 'u'")
            End If
            Dim assRefAgeKey = Key(u, y)
            If Not _assRefAge.ContainsKey(assRefAgeKey) Then
                _assRefAge.Add(assRefAgeKey, value)
            Else
                _assRefAge(assRefAgeKey) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keyed by the bare unit ID with no slot number, so a unit holds a single AddInfo value;
    ''' DeleteUnitID removes it along with the unit-level fields.
    ''' </summary>
    Private Shared _addInfo As New Dictionary(Of String, String)
    Shared Property AddInfo(u As String) As String
        Get
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("AddInfo: UnitID is NOT prefixed with a 'u'")
            End If
            If u = Nothing Or u = "" Then Return ""
            Dim assRefAgeKey = u
            If _addInfo.ContainsKey(assRefAgeKey) Then
                Return _addInfo(assRefAgeKey)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("AddInfo: UnitID is NOT prefixed with a 'u'")
            End If
            Dim assRefAgeKey = u
            If Not _addInfo.ContainsKey(assRefAgeKey) Then
                _addInfo.Add(assRefAgeKey, value)
            Else
                _addInfo(assRefAgeKey) = value
            End If
        End Set
    End Property
#End Region

#Region "UnitPanel / RiderPanel / PonyPanel / (Ass)RefPanel InputDialogs"
    ''' <summary>
    ''' Start numbers are stored per unit and rider slot; ClearAllRiderStartNumbers empties the
    ''' whole dictionary at once, while DeleteUnitID removes only slots 1 to NumRidersInUnit of one
    ''' unit.
    ''' </summary>
    Private Shared _riderStartNumber As New Dictionary(Of String, String)
    Shared Property RiderStartNumber(u As String, y As Integer) As String
        Get
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("RiderStartNumber: UnitID is NOT prefixed with a 'u'")
            End If
            If u = Nothing Or u = "" Then Return ""
            Dim riderStartNumberKey = Key(u, y)
            If _riderStartNumber.ContainsKey(riderStartNumberKey) Then
                Return _riderStartNumber(riderStartNumberKey)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("RiderStartNumber: UnitID is NOT prefixed with a 'u'")
            End If
            Dim riderStartNumberKey = Key(u, y)
            If Not _riderStartNumber.ContainsKey(riderStartNumberKey) Then
                _riderStartNumber.Add(riderStartNumberKey, value)
            Else
                _riderStartNumber(riderStartNumberKey) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keyed per unit and slot like the referee fields; DeleteUnitID clears slots 1 and 2 of it
    ''' together with the assistant-referee entries.
    ''' </summary>
    Private Shared _nationality As New Dictionary(Of String, String)
    Shared Property Nationality(u As String, y As Integer) As String

        Get
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("Nationality: UnitID is NOT prefixed with a 'u'")
            End If
            If u = Nothing Or u = "" Then Return ""
            Dim NationalityKey = Key(u, y)
            If _nationality.ContainsKey(NationalityKey) Then
                Return _nationality(NationalityKey)
            Else
                Return ""
            End If
        End Get

        Set(value As String)
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("Nationality: UnitID is NOT prefixed with a 'u'")
            End If
            Dim NationalityKey = Key(u, y)
            If Not _nationality.ContainsKey(NationalityKey) Then
                _nationality.Add(NationalityKey, value)
            Else
                _nationality(NationalityKey) = value
            End If
        End Set
    End Property

#End Region

#Region "New OSS Functions"
    ''' <summary>
    ''' Each OSS function turns a draw slot into a unit ID through Draw(s, h, l) and delegates to
    ''' the per-unit getter; an empty slot gives a Nothing unit ID, which is passed on unchanged.
    ''' </summary>
    Shared Function OssRidingColor(s As Integer, h As Integer, l As Integer) As String
        Dim unitID As String = Comp.Draw(s, h, l)
        Return Comp.RidingColor(unitID)
    End Function

    Shared Function OssTrainerName(s As Integer, h As Integer, l As Integer) As String
        Dim unitID As String = Comp.Draw(s, h, l)
        Return Comp.TrainerName(unitID)
    End Function

    ''' <summary>
    ''' Rider and pony names also need the slot y inside the unit, because those values are stored
    ''' per rider, while riding color and trainer are stored per unit.
    ''' </summary>
    Shared Function OssRiderName(s As Integer, h As Integer, l As Integer, y As Integer) As String
        Dim unitID As String = Comp.Draw(s, h, l)
        Return Comp.RiderName(unitID, y)
    End Function

    Shared Function OssPonyName(s As Integer, h As Integer, l As Integer, y As Integer) As String
        Dim unitID As String = Comp.Draw(s, h, l)
        Return Comp.PonyName(unitID, y)
    End Function
#End Region

#Region "unitID related Functions"
    ''' <summary>
    ''' Reverse lookup by linear scan over _unitName. With duplicate names the first entry in
    ''' enumeration order wins, and no match gives the default pair, whose Key is Nothing.
    ''' </summary>
    Shared Function UnitIdFromUnitName(unitName As String) As String
        If String.IsNullOrEmpty(unitName) Then Return Nothing
        Return _unitName.FirstOrDefault(Function(KeyValue) KeyValue.Value = unitName).Key
    End Function

    ''' <summary>
    ''' Ordered list of unit IDs; a unit's position in it is the index used by UnitIdFromIndex,
    ''' IndexFromUnitId, DeleteUnitID and MoveUnitId.
    ''' </summary>
    Private Shared _unitID As New List(Of String)
    ' Includes the RiderStart numbers for the RiderStarts it contains
    ' u1, 2, 3, 4, 5, 6, ....,with Base=1
    Shared Function UnitIdFromIndex(index As Integer, Optional base As Byte = 1) As String
        ' An empty list returns Nothing before any indexing. Base selects 0- or 1-based positions:
        ' with base 1, index 3 reads _unitID(2), the third ID, and an out-of-range index throws.
        If _unitID.Count = 0 Then Return Nothing
        If base = 0 Then Return _unitID(index)
        If base = 1 Then Return _unitID(index - 1)
        MsgBox("Internal Error in Function UnitID, base = " & base)
    End Function

    ' Includes the RiderStart number (with yett to be defined .1 / .2 Suffix!!)
    ' u1, 2, .3, 4, 5, 6, Base = 1
    ' Need to identify the place before the .1/.2 expansion!
    Shared Function IndexFromUnitId(u As String, base As Byte) As Integer
        If tpAutoTest AndAlso IsNumeric(u) Then
            MsgBox("IndexFromUnitID: UnitID is NOT prefixed with a 'u'")
        End If
        ' IndexOf gives -1 for an unknown ID, so base 0 returns -1 and base 1 returns 0; with base
        ' 1, 0 therefore means not found.
        If base = 0 Then
            Return _unitID.IndexOf(u)
        End If
        If base = 1 Then Return _unitID.IndexOf(u) + 1
        MsgBox("Internal Error in Function UnitID, base = " & base)
    End Function

    ''' <summary>
    ''' Removes the unit at the given position, then removes its entries from the unit-level
    ''' dictionaries by bare ID and from the per-slot dictionaries by ID plus "." plus slot number.
    ''' </summary>
    Shared Function DeleteUnitID(index As Integer, base As Byte) As Boolean
        Dim unitID As String = Nothing

        ' Fists Remove the unitID itself from the list
        If base = 0 Then
            ' Base 0 uses the index directly, while base 1 maps position 1 to element 0. The ID is
            ' captured before RemoveAt so the cleanup below still knows which unit to purge.
            unitID = _unitID(index)
            _unitID.RemoveAt(index)
        ElseIf base = 1 Then
            unitID = _unitID(index - 1)
            _unitID.RemoveAt(index - 1)
        Else
            MsgBox("Internal Error in Function UnitID, base = " & base)
        End If

        ' Basic UnitPanel data
        _ridingColor.Remove(unitID)
        _unitName.Remove(unitID)
        _ridingColor.Remove(unitID)
        _unitClub.Remove(unitID)
        _unitPhone.Remove(unitID)
        _unitEmail.Remove(unitID)

        ' Delete Trainer Data
        _trainerName.Remove(unitID)
        _trainerClub.Remove(unitID)
        _trainerLicence.Remove(unitID)
        _trainerAge.Remove(unitID)
        _trainerPhone.Remove(unitID)
        _trainerEmail.Remove(unitID)

        ' New(?) Form 14 Data
        _addInfo.Remove(unitID)

        ' Delete existing RiderEntries
        Dim numStarters = NumRidersInUnit()
        ' The rider slot count comes from the current competition type (1 for Ind, 2 for Pair, 5
        ' for Team), so for a Team unit u7 the keys u7.1 to u7.5 are removed from every rider,
        ' pony, guardian and groom dictionary.
        For i = 1 To numStarters
            _riderStartNumber.Remove(unitID & "." & i)
            _riderName.Remove(unitID & "." & i)
            _riderClub.Remove(unitID & "." & i)
            _riderLicence.Remove(unitID & "." & i)
            _riderAge.Remove(unitID & "." & i)
            _riderPhone.Remove(unitID & "." & i)
            _riderEmail.Remove(unitID & "." & i)
            _riderHeight.Remove(unitID & "." & i)
            _riderWeight.Remove(unitID & "." & i)
            _ponyName.Remove(unitID & "." & i)
            _ponyLicence.Remove(unitID & "." & i)
            _ponyAge.Remove(unitID & "." & i)
            _ponyHeight.Remove(unitID & "." & i)
            _ponySex.Remove(unitID & "." & i)
            _ponyOwner.Remove(unitID & "." & i)
            _guardianName.Remove(unitID & "." & i)
            _guardianPhone.Remove(unitID & "." & i)
            _guardianEmail.Remove(unitID & "." & i)
            _groomName.Remove(unitID & "." & i)
            _groomPhone.Remove(unitID & "." & i)
            _groomEmail.Remove(unitID & "." & i)
        Next

        ' Dialog The AssistantReferees Entries
        For i = 1 To 2
            ' Arena party, assistant referee and nationality entries always use exactly two slots
            ' per unit, whatever the competition type.
            _arenaPartyName.Remove(unitID & "." & i)
            _arenaPartyClub.Remove(unitID & "." & i)
            _assRefName.Remove(unitID & "." & i)
            _assRefClub.Remove(unitID & "." & i)
            _assRefLevel.Remove(unitID & "." & i)    ' Form 11
            _assRefAge.Remove(unitID & "." & i)    ' Form 11
            _nationality.Remove(unitID & "." & i)    ' New for f4
        Next


        Return True

    End Function

    Shared Function DeleteLastAddedUnitID() As Boolean
        ' Removes only the last list entry and leaves all dictionary data in place; on an empty
        ' list the index is -1 and RemoveAt throws ArgumentOutOfRangeException.
        Dim index As Integer = _unitID.Count - 1
        _unitID.RemoveAt(index)
    End Function

    ''' <summary>
    ''' Numeric part of the most recently added unit ID; AddNewUniqueUnitID sets it and
    ''' ClearComp460_Form3 resets it to 0.
    ''' </summary>
    Private Shared _lastAddedUnitID As Integer
    Shared Function NextFreeUnitID() As String
        ' & binds looser than +, so this is "u" & (n + 1): after u7 was added it yields "u8". It
        ' neither reserves the ID nor checks the list.
        Return "u" & _lastAddedUnitID + 1
    End Function

    Shared Function AddNewUniqueUnitID(newID As String) As Boolean 'Called from Form2: CreateNewUnitID()
        If tpAutoTest AndAlso IsNumeric(newID) Then
            MsgBox("AddNewUniqueUnitID: UnitID is NOT prefixed with a 'u'")
        End If
        ' A duplicate is rejected with a message and False, leaving both the list and the counter
        ' unchanged.
        If Not _unitID.Contains(newID) Then
            _unitID.Add(newID)
            ' Drops the leading 'u' and converts the rest to Integer, so "u12" sets the counter to
            ' 12. The counter follows the last ID added, not the highest one.
            _lastAddedUnitID = newID.Substring(1)
            Return True
        Else
            MsgBox("AddNewUniqueUnitID(): unitID " & newID & " already exists!")
            Return False
        End If
    End Function

    ' Verify that the unitID is not already in use!
    ' Unit test! Can be removed in later relases
    Private Shared Sub VerifyUnitID(uid As String)
        ' Under tpAutoTest an ID that is not in the list, other than "uTB", shows a message, and
        ' End then terminates the whole application.
        If tpAutoTest AndAlso _unitID.IndexOf(uid) < 0 AndAlso Not uid = "uTB" Then
            MsgBox("The UnitID <" & uid & "> is not in use!")
            End
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Counter behind NextFreeRiderStartNumber; it holds the last number handed out.
    ''' </summary>
    Private Shared _lastAddedRiderStartNumber As Integer
    Shared WriteOnly Property RiderStartNumberStart As Integer
        Set(value As Integer)
            ' Stores one less than the start so that the first NextFreeRiderStartNumber call
            ' returns the start itself: setting 100 stores 99, and calls then yield 100, 101 and
            ' so on.
            _lastAddedRiderStartNumber = value - 1
        End Set
    End Property

    Shared Function NextFreeRiderStartNumber() As String
        ' Increments before returning, so each call hands out a new number; the Integer is
        ' converted to String on return.
        _lastAddedRiderStartNumber += 1
        Return _lastAddedRiderStartNumber
    End Function

    Shared Sub ClearAllRiderStartNumbers() 'Called from Form2 for Open Dressage
        ' Removes every start number of every unit and slot; the _lastAddedRiderStartNumber
        ' counter is not touched.
        _riderStartNumber.Clear()
    End Sub

#Region "Get, Set and Initialize UnitID list"

    ''' <summary>
    ''' Replaces the list object rather than refilling it. A list obtained earlier from AllUnitIDs
    ''' is emptied by Clear and does not receive the new IDs.
    ''' </summary>
    Shared Sub ResetUnitIDs(newUnitIDs As String()) ' Now list
        _unitID.Clear()
        _unitID = newUnitIDs.ToList
    End Sub

    ''' <summary>
    ''' Keeps the same list object and copies the IDs in order, so earlier references from
    ''' AllUnitIDs see the new contents. Passing the list returned by AllUnitIDs itself clears it
    ''' first and leaves it empty.
    ''' </summary>
    Shared Sub ResetUnitIDs(newUnitIDs As List(Of String))
        _unitID.Clear()
        For Each uid As String In newUnitIDs
            _unitID.Add(uid)
        Next
    End Sub

    ''' <summary>
    ''' Refills the existing dictionary in place. Passing the dictionary returned by AllUnitNames
    ''' would clear it before copying and leave it empty.
    ''' </summary>
    Shared Sub ResetUnitNames(newValues As Dictionary(Of String, String))
        _unitName.Clear()
        For Each KeyValue As KeyValuePair(Of String, String) In newValues
            _unitName.Add(KeyValue.Key, KeyValue.Value)
        Next
    End Sub

    ''' <summary>
    ''' Same in-place refill for draw numbers, sharing the dictionary that UnitDrawNumber and
    ''' AllUnitDrawNumbers use.
    ''' </summary>
    Shared Sub ResetUnitDrawNumbers(newValues As Dictionary(Of String, String))
        _unitDrawNumber.Clear()
        For Each KeyValue As KeyValuePair(Of String, String) In newValues
            _unitDrawNumber.Add(KeyValue.Key, KeyValue.Value)
        Next
    End Sub

    ''' <summary>
    ''' Returns the live list, not a copy: changes made by the caller alter the stored IDs, and
    ''' later changes here are visible to the caller. The two functions below hand out their
    ''' dictionaries the same way.
    ''' </summary>
    Shared Function AllUnitIDs() As List(Of String)
        Return _unitID
    End Function

    Shared Function AllUnitNames() As Dictionary(Of String, String) 'Called from CMarkBook2.vb
        Return _unitName
    End Function

    Shared Function AllUnitDrawNumbers() As Dictionary(Of String, String) 'Called from CMarkBook2.vb
        Return _unitDrawNumber
    End Function


#End Region

#Region "move, Clear and count UnitIDs"

    ''' <summary>
    ''' Moves one ID to a new position by shifting the IDs in between by one place, with the same
    ''' effect as a remove followed by an insert; only base 1 is handled.
    ''' </summary>
    Shared Function MoveUnitId(fromPos As Integer, toPos As Integer, base As Byte) As Boolean
        If tpAutoTest AndAlso fromPos = toPos Then
            MsgBox("Internal Error: fromPos = toPos in Function MoveUnitId()!")
        End If
        If base = 1 Then
            fromPos -= 1
            toPos -= 1
            Dim u As String = _unitID(fromPos)
            ' Moving toward the end: for [u1,u2,u3,u4] from 1 to 3, fromPos is 0 and toPos is 2,
            ' u2 and u3 shift forward, and u1 lands at index 2, giving [u2,u3,u1,u4].
            If fromPos < toPos Then
                For i = fromPos To toPos - 1
                    _unitID(i) = _unitID(i + 1)
                Next
                _unitID(toPos) = u
            End If
            ' Moving toward the front: from 4 to 2 gives fromPos 3 and toPos 1, u3 and u2 shift
            ' back one place, and u4 lands at index 1, giving [u1,u4,u2,u3]. Equal positions skip
            ' both branches.
            If fromPos > toPos Then
                For i = fromPos To toPos + 1 Step -1
                    _unitID(i) = _unitID(i - 1)
                Next
                _unitID(toPos) = u
            End If

        Else
            If tpAutoTest Then MsgBox("Internal Error: base is not 1 in Function MoveUnitId()!")
        End If
    End Function

    ''' <summary>
    ''' Counts entries in the unit ID list, which means units, not riders.
    ''' </summary>
    Shared Function TotNumTPIs() As Integer
        Return _unitID.Count
    End Function

    ''' <summary>
    ''' Riders per unit by competition type. Any other _type value yields the Integer default 0, so
    ''' DeleteUnitID's rider-slot loop then runs zero times.
    ''' </summary>
    Shared Function NumRidersInUnit() As Integer
        If _type = "Ind" Then Return 1
        If _type = "Pair" Then Return 2
        If _type = "Team" Then Return 5
    End Function

#End Region

#Region "Form3 Only"
    ''' <summary>
    ''' Config values are keyed through Comp.Key(x). An entry that was never set reads back as
    ''' Nothing rather than an empty string.
    ''' </summary>
    Private Shared _f3BulkReadConfig As New Dictionary(Of String, String)
    Shared Property F3BulkReadConfig(x As String) As String
        Get
            Dim configKey = Comp.Key(x)
            If _f3BulkReadConfig.ContainsKey(configKey) Then
                Return _f3BulkReadConfig(configKey)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            Dim configKey = Comp.Key(x)
            ' value = "" is also true for Nothing, so both remove the key instead of storing a
            ' blank; removing an absent key just returns False.
            If Not value = "" Then
                If Not _f3BulkReadConfig.ContainsKey(configKey) Then
                    _f3BulkReadConfig.Add(configKey, value)
                Else
                    _f3BulkReadConfig(configKey) = value
                End If
            Else
                _f3BulkReadConfig.Remove(configKey)
            End If
        End Set
    End Property


    Public Shared Sub ClearComp460_Form3()
        ' Used in LoadDressageTest
        DataPanelStateHighForm3 = False
        ' With both counters at 0, the next NextFreeUnitID returns "u1", and the next
        ' NextFreeRiderStartNumber returns 1 unless RiderStartNumberStart is set first.
        _lastAddedUnitID = 0
        _lastAddedRiderStartNumber = 0

        ' UnitID list
        _unitID.Clear()

        ' LayoutForm3
        _layout3 = LayoutForm3.Default

        ' UnitPanel switches
        _useRiderStartNumbers = False
        ' Every optional panel switch is turned off here, so a field must be enabled again after
        ' the clear before it is used.
        _useUnitPanelColor = False
        _useUnitPanelClub = False
        _useUnitPanelPhone = False
        _useUnitPanelEmail = False

        ' RiderPanel
        _useRiderPanelClub = False
        _useRiderPanelLicence = False
        _useRiderPanelAge = False
        _useRiderPanelPhone = False
        _useRiderPanelEmail = False
        _useRiderPanelHeight = False
        _useRiderPanelWeight = False

        ' PonyPanel
        _useF3PonyPanelLicence = False
        _useF3PonyPanelAge = False
        _useF3PonyPanelHeight = False
        _useF3PonyPanelGender = False
        _useF3PonyPanelOwner = False

        ' TrainerPanel
        _useF3TrainerPanel = False
        ' F3ParentPanel
        _useF3TrainerPanel = False
        _useTrainerPanelClub = False
        _useTrainerPanelLicence = False
        _useTrainerPanelAge = False
        _useTrainerPanelPhone = False
        _useTrainerPanelEmail = False

        ' F3ParentPanel
        _useF3ParentPanel = False
        _useF3ParentPanelPhone = False
        _useF3ParentPanelEmail = False

        ' Groom SRs
        _useGroom = False
        _useGroomPanelPhone = False
        _useGroomPanelEmail = False

        ' ArenaPartyPanel
        _useArenaPartyPanelClub = False
        _useArenaParty = False

        ' AssRefPanel
        _useAssRef = False
        _useAssRefPanelClub = False
        _useAssRefPanelGrade = False
        _useAssRefPanelAge = False

        ' AddInfo
        _useAddInfo = False

        ' NationalFlags
        _useNationalFlags = False

        ' Add Comp460_Form13 Only
        ' user specified names for Groom, Guardian, Trainer and Parent
        _unitName.Clear()
        ' These dictionaries are cleared in place, as is _unitName above, so a dictionary handed
        ' out earlier by AllUnitNames is emptied too rather than detached.
        _ridingColor.Clear()
        _unitClub.Clear()
        _unitPhone.Clear()
        _unitEmail.Clear()
        _trainerName.Clear()
        _trainerClub.Clear()
        _trainerLicence.Clear()
        _trainerAge.Clear()
        _trainerPhone.Clear()
        _trainerEmail.Clear()

        ' RiderPanel / PonyPanel
        _riderStartNumber.Clear()
        _riderName.Clear()
        _riderClub.Clear()
        _riderLicence.Clear()
        _riderAge.Clear()
        _riderPhone.Clear()
        _riderEmail.Clear()
        _riderHeight.Clear()
        _riderWeight.Clear()
        _ponyName.Clear()
        _ponyLicence.Clear()
        _ponyAge.Clear()
        _ponyHeight.Clear()
        _ponySex.Clear()
        _ponyOwner.Clear()

        ' Add Form 10
        _guardianName.Clear()
        _guardianPhone.Clear()
        _guardianEmail.Clear()
        _groomName.Clear()
        _groomPhone.Clear()
        _groomEmail.Clear()

        ' ArenaPartyPanel
        _arenaPartyName.Clear()
        _arenaPartyClub.Clear()

        ' AssRefpanel
        _assRefName.Clear()
        _assRefClub.Clear()
        _assRefLevel.Clear()    ' Form 11
        _assRefAge.Clear()    ' Form 11

        ' AddInfo Form 14
        _addInfo.Clear()

        ' NationalFlags
        _nationality.Clear()

        ' Auto Import Files
        _f3BulkReadConfig.Clear()
    End Sub
#End Region


    Shared Function NextFreeUnitID_OLD() As Integer
        Dim startNumber = 0
        Return startNumber
    End Function
#Region "DataPanelState form4"

    Private Shared _DataPanelStateHighForm4 As Boolean
    Shared Property DataPanelStateHighForm4 As Boolean
        Get
            Return _DataPanelStateHighForm4
        End Get
        Set(value As Boolean)
            _DataPanelStateHighForm4 = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Heat counts keyed by the session number as a string; an unset session reads as 0, because
    ''' Nothing converts to the Integer default.
    ''' </summary>
    Private Shared _numHeats As New Dictionary(Of String, Integer)
    Public Shared Property NumHeats(s As Integer) As Integer
        Get
            Dim sd As String = s ' session number 
            If _numHeats.ContainsKey(sd) Then
                Return _numHeats(sd)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim sKey As String = s ' session number
            If Not _numHeats.ContainsKey(sKey) Then
                _numHeats.Add(sKey, value)
            Else
                _numHeats(sKey) = value
            End If
        End Set
    End Property

    Private Shared _numLines As New Dictionary(Of String, Integer)
    Public Shared Property NumLines(s As Integer, h As Integer) As Integer        ' Shortcut!
        Get
            ' Keyed by Comp.Key(s, h); an unset heat reads as the Integer default 0, which the
            ' MaxNumLines scans below rely on.
            Dim linesKey As String = Comp.Key(s, h)
            If _numLines.ContainsKey(linesKey) Then
                Return _numLines(linesKey)
            End If
        End Get

        Set(value As Integer)
            Dim linesKey As String = Comp.Key(s, h)
            If Not _numLines.ContainsKey(linesKey) Then
                _numLines.Add(linesKey, value)
            Else
                _numLines(linesKey) = value
            End If
        End Set
    End Property

#Region "Property AssistantRefereesType / ArenaPartyType"
    Private Shared _assistantRefereesType As New Dictionary(Of String, String)
    Public Shared Property AssistantRefereesType(st As Integer) As String
        Get
            Dim typeKey As String = st ' Session Type Key
            ' Keyed by the session type number as a string; reading a type that was never set
            ' shows an internal-error message.
            If _assistantRefereesType.ContainsKey(typeKey) Then
                Return _assistantRefereesType(typeKey)
            Else
                MsgBox("Internal Error! AssistantRefereesType is not set for Session Type = " & st)
            End If
        End Get
        Set(value As String)
            Dim typeKey As String = st ' Session Type Key
            If Not _assistantRefereesType.ContainsKey(typeKey) Then
                _assistantRefereesType.Add(typeKey, value)
            Else
                _assistantRefereesType(typeKey) = value
            End If
        End Set
    End Property

    Private Shared _arenaPartyType As New Dictionary(Of String, String)
    Public Shared Property ArenaPartyType(st As Integer) As String
        Get
            Dim typeKey As String = st ' Session Type Key
            ' Same keying as AssistantRefereesType, with the same message when a session type was
            ' never set.
            If _arenaPartyType.ContainsKey(typeKey) Then
                Return _arenaPartyType(typeKey)
            Else
                MsgBox("Internal Error! ArenaPartyType is not set for Session Type = " & st)
            End If
        End Get
        Set(value As String)
            Dim typeKey As String = st ' Session Type Key
            If Not _arenaPartyType.ContainsKey(typeKey) Then
                _arenaPartyType.Add(typeKey, value)
            Else
                _arenaPartyType(typeKey) = value
            End If
        End Set
    End Property
#End Region

    Private Shared _drawMode As String
    ' Draw ORDER either by Heats or by Gaiting Group
    Public Shared Property DrawMode As String
        Get
            Return _drawMode
        End Get
        Set(value As String)
            _drawMode = value
        End Set
    End Property

    ''' <summary>
    ''' Plain shared counter; this file only stores it and returns it, without checking the range.
    ''' </summary>
    Private Shared _imgaDrawPartsDone As Integer
    Public Shared Property IMGADrawPartsDone As Integer
        Get
            Return _imgaDrawPartsDone
        End Get
        Set(value As Integer)
            _imgaDrawPartsDone = value
        End Set
    End Property

#Region "MaxUsed Heats / Lines"
    ''' <summary>
    ''' Scans sessions 1 to TotNumSessions(); with no sessions, or with no heats set, it returns 0
    ''' because an unset NumHeats reads as 0.
    ''' </summary>
    Shared Function MaxUsedHeats() As Integer
        Dim max As Integer = 0
        For s As Integer = 1 To TotNumSessions()
            If max < NumHeats(s) Then max = NumHeats(s)
        Next s
        Return max
    End Function

    ''' <summary>
    ''' Nested scan over every heat of every session. For example, session 1 with heats of 3 and 5
    ''' lines and session 2 with one heat of 4 lines gives 5; a session with NumHeats 0 contributes
    ''' nothing.
    ''' </summary>
    Shared Function MaxNumLines() As Integer
        Dim max As Integer = 0
        For s As Integer = 1 To TotNumSessions()
            For h As Integer = 1 To NumHeats(s)
                If max < NumLines(s, h) Then max = NumLines(s, h)
            Next h
        Next s
        Return max
    End Function

    ''' <summary>
    ''' Same scan as MaxNumLines, limited to the heats of session s.
    ''' </summary>
    Shared Function MaxUsedNumLines(s As Integer) As Integer
        Dim max As Integer = 0
        For h As Integer = 1 To NumHeats(s)
            If max < NumLines(s, h) Then max = NumLines(s, h)
        Next h
        Return max
    End Function
#End Region

#Region "Heat Draw Data & UnitDrawNumber"

    ''' <summary>
    ''' Draw numbers per (session, heat, line) slot; an unset slot reads back as 0.
    ''' </summary>
    Private Shared _drawNumber As New Dictionary(Of String, Integer)
    Public Shared Property DrawNumber(s As Integer, h As Integer, l As Integer) As Integer
        Get
            Dim i = Comp.Key(s, h, l)
            Return If(_drawNumber.ContainsKey(i), _drawNumber(i), Nothing)
        End Get
        Set(value As Integer)
            Dim drawKey As String = Comp.Key(s, h, l)
            If _drawNumber.ContainsKey(drawKey) Then  ' is Positive Integer and has already a key, then replace
                _drawNumber(drawKey) = value
            Else
                _drawNumber.Add(drawKey, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps each (session, heat, line) slot to the unit ID placed there; the OSS functions read
    ''' this table.
    ''' </summary>
    Private Shared _draw As New Dictionary(Of String, String)
    Public Shared Property Draw(s As Integer, h As Integer, l As Integer) As String
        Get
            Dim i = Comp.Key(s, h, l)
            ' An unset slot reads as Nothing, which the OSS functions pass on as the unit ID.
            Return If(_draw.ContainsKey(i), _draw(i), Nothing)
        End Get
        Set(value As String)
            Dim drawKey As String = Comp.Key(s, h, l)

            ' For strings, = Nothing is also true for "", so assigning either one empties the slot
            ' by removing its key rather than storing a blank.
            If value = Nothing Then
                If _draw.ContainsKey(drawKey) Then   ' is non-integer and has already a key, then delete it (become empty again)
                    _draw.Remove(drawKey)
                End If
            Else                                             ' value is a unitID!
                If _draw.ContainsKey(drawKey) Then  ' is Positive Integer and has already a key, then replace
                    _draw(drawKey) = value
                Else
                    _draw.Add(drawKey, value)
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Per-unit draw numbers keyed by the bare unit ID; ResetUnitDrawNumbers and AllUnitDrawNumbers
    ''' work on this same dictionary.
    ''' </summary>
    Private Shared _unitDrawNumber As New Dictionary(Of String, String)
    Public Shared Property UnitDrawNumber(u As String) As String
        Get
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("UnitDrawNumber: UnitID is NOT prefixed with a 'u'")
            End If
            ' As with the other unit getters, Nothing or "" returns "", and a unit with no stored
            ' draw number also returns "".
            If u = Nothing Or u = "" Then Return ""
            Dim unitKey As String = u
            If _unitDrawNumber.ContainsKey(unitKey) Then
                Return _unitDrawNumber(unitKey)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("UnitDrawNumber: UnitID is NOT prefixed with a 'u'")
            End If

            Dim unitKey As String = u

            If Not _unitDrawNumber.ContainsKey(unitKey) Then
                _unitDrawNumber.Add(unitKey, value)
            Else
                _unitDrawNumber(unitKey) = value
            End If
        End Set
    End Property
#End Region

End Class
