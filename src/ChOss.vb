' Keeps the competition's race data in shared dictionaries: heat, race and line counts, the draw
' that assigns a unit ID to each line, heat and race statuses, and per-unit result strings. Each
' getter looks up a key built by Comp.Key from its arguments and returns a default ("", 0, False
' or NotOpenedYet) when the key is absent, and each setter adds or overwrites. Per-line overloads
' first resolve the unit ID through Draw and then key the value by unit and session, so Draw must
' be filled before they return anything. Initiate… methods replace a whole collection, All…
' functions hand collections out, and ClearDict empties some of them by name.
Imports ElteLix.M14

''' <summary>
''' All members are Shared and the class cannot be inherited or usefully instantiated, so there is
''' exactly one set of this data per running process, reachable from anywhere.
''' </summary>
Public NotInheritable Class ChOss
    'this is a convenience class; actually all relevant data could be found in class "Competition"
    '**** Static Properties ****
    '
    '* 1 * --- internals like SessionStatus, Cut, LateStarters etc are handled in GP470.M12
    '* 2 * --- all Key... functions are handled in class "Comp"
    '* 3 * --- all Unit functions are handled in class "Comp" (which in any case would be called from class "Unit")
    '
    Private Shared _numHeats As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' _numHeats gets one entry per session, while _numRaces and _numLines get one per session and
    ''' heat; a key that was never set reads as 0 through the properties below.
    ''' </summary>
    Private Shared _numRaces As New Dictionary(Of String, Integer)
    Private Shared _numLines As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Order matters because UnitIdFromIndex reads by position; AddNewUniqueUnitID rejects
    ''' duplicates but InitiateUnitIDs does not.
    ''' </summary>
    Private Shared _unitID As New List(Of String)                   ' used for UnitID TextBoxes
    ''' <summary>
    ''' Keyed by the raw unit ID string, not through Comp.Key; its keys are the ones NextFreeUnitID
    ''' scans for the highest number.
    ''' </summary>
    Private Shared _unitName As New Dictionary(Of String, String)   ' used for Unit Eintrag
    ''' <summary>
    ''' Keyed by the raw unit ID; values are numeric strings that AddNewUnitDrawNumber parses with
    ''' CInt.
    ''' </summary>
    Private Shared _unitDrawNumber As New Dictionary(Of String, String)
    
    ''' <summary>
    ''' Maps a session/heat/line key to a unit ID string; every per-line overload below resolves its
    ''' unit through this dictionary.
    ''' </summary>
    Private Shared _draw As New Dictionary(Of String, String)
    Private Shared _races As New Dictionary(Of String, String)
    ''' <summary>
    ''' _rre and _rrs are keyed by unit, session and race with no heat, so a unit's entries stay
    ''' with it even if it is drawn onto another heat or line of that session.
    ''' </summary>
    Private Shared _rre As New Dictionary(Of String, String)
    Private Shared _rrs As New Dictionary(Of String, String)
    Private Shared _usePP As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' _pp, _total, _cf, _gt and _pos are keyed by unit and session only; one string per unit per
    ''' session.
    ''' </summary>
    Private Shared _pp As New Dictionary(Of String, String)
    Private Shared _total As New Dictionary(Of String, String)
    Private Shared _cf As New Dictionary(Of String, String)
    Private Shared _gt As New Dictionary(Of String, String)
    Private Shared _pos As New Dictionary(Of String, String)

    ''' <summary>
    ''' _hs is keyed by session and heat, _rs by session, heat and race; missing entries read as
    ''' NotOpenedYet.
    ''' </summary>
    Private Shared _hs As New Dictionary(Of String, HeatStatus)
    Private Shared _rs As New Dictionary(Of String, RaceStatus)

    Private Shared _advancedRacesMode As New Dictionary(Of String, Boolean)  'only for advanced ChampOS

    'Static Properties needed for recalculation
    Private Shared _finalStarted As New Dictionary(Of String, Boolean)
    Private Shared _finalStarted2nd As New Dictionary(Of String, Boolean)
    Private Shared _finalFinished As New Dictionary(Of String, Boolean)

    ''' <summary>
    ''' _savedUpdatesInUnit, _savedUpdatesInFinal and _recalcFinal are keyed by Comp.Key of a single
    ''' integer through their properties and default to False.
    ''' </summary>
    Private Shared _savedUpdatesInUnit As New Dictionary(Of String, Boolean)
    Private Shared _savedUpdatesInFinal As New Dictionary(Of String, Boolean)

    Private Shared _recalcFinal As New Dictionary(Of String, Boolean)

    'Static Properties for ChaOSFinals / ownFinals
    Private Shared _tbeF As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' _tbeFPos and _tbeFGroup are keyed by Comp.Key of a unit ID alone, with no session, so each
    ''' unit holds one value for the whole competition.
    ''' </summary>
    Private Shared _tbeFPos As New Dictionary(Of String, String)
    Private Shared _tbeFGroup As New Dictionary(Of String, String)

    'Properties needed while recalculations are called from a X_Updates_BS
    Private Shared _cftoFinals As Boolean    '= True while calling PopulateFinal_CH from X_Updates_OS in Class Unit
    ''' <summary>
    ''' These scalars hold a single value each; neither the Initiate… methods nor ClearDict touch
    ''' them, so they keep their value until a setter changes it.
    ''' </summary>
    Private Shared _sessionsStarted As Boolean
    Private Shared _semiFinalsStarted As Boolean
    Private Shared _finalsStarted As Boolean
    Private Shared _reSeed As Boolean
    Private Shared _numLowerFinals As Integer
    Private Shared _drawMode As String
    '******************************************
    '**** Properties for ChampOS ADVANCED *****
    '
    'nothing here yet

    '*****************************************************
    '****Internal Properties for whole software use   ****
    '****UnitID = Key: u1, u2...u999                 ****
    '****RaceNumber: MaxNumLines = 30                ****
    '
    Public Shared Property NumHeats(ByVal s As Integer) As Integer  ' This is the number of HEATS as taken from the drop down in XSession
        Get
            ' Returns 0 for a session that was never set, which makes the heat loops in
            ' MaxUsedRaces, NumTPIs and similar run zero times for it; the setter adds on first
            ' write and overwrites afterwards.
            If _numHeats.ContainsKey(Comp.Key(s)) Then
                Return _numHeats(Comp.Key(s))
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            If Not _numHeats.ContainsKey(Comp.Key(s)) Then
                _numHeats.Add(Comp.Key(s), value)
            Else
                _numHeats(Comp.Key(s)) = value
            End If
        End Set
    End Property
    Public Shared Property NumRaces(ByVal s As Integer, ByVal h As Integer) As Integer   ' This is the number of RACES as taken from the drop down in XSession
        Get
            ' Keyed by session and heat; a heat number above NumHeats(s) still reads 0 unless
            ' someone set it.
            If _numRaces.ContainsKey(Comp.Key(s, h)) Then
                Return _numRaces(Comp.Key(s, h))
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            If Not _numRaces.ContainsKey(Comp.Key(s, h)) Then
                _numRaces.Add(Comp.Key(s, h), value)
            Else
                _numRaces(Comp.Key(s, h)) = value
            End If
        End Set
    End Property
    Public Shared Property NumLines(ByVal s As Integer, ByVal h As Integer) As Integer  ' This is the number of LINES as taken from the drop down in XSession
        Get
            ' Used as the line loop bound in NumTPIs, MaxUsedLines, FinalPopulated and
            ' FinalStarted, so an unset value means those lines are skipped.
            If _numLines.ContainsKey(Comp.Key(s, h)) Then
                Return _numLines(Comp.Key(s, h))
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            If Not _numLines.ContainsKey(Comp.Key(s, h)) Then
                _numLines.Add(Comp.Key(s, h), value)
            Else
                _numLines(Comp.Key(s, h)) = value
            End If
        End Set
    End Property
    '
    '
    '**** Scope 2: UnitID --- Unit TB... relevant ****
    Public Shared Function UnitIdFromIndex(ByVal index As Integer, ByVal base As Byte) As String
        'Basierend auf der Collection von Keys und Index (beides 1 basiert)
        'wird die UnitID zurück gegeben, deren Index Nr. als Parameter übergeben wurden.
        If _unitID.Count = 0 Then
            ' An empty list yields Nothing for any index; otherwise base chooses the indexing,
            ' e.g. index 1 with base 1 reads _unitID(0), and an index out of range throws from the
            ' List indexer.
            Return Nothing
        ElseIf base = 0 Then
            Return _unitID(index)
        ElseIf base = 1 Then
            Return _unitID(index - 1)  '1 BASED COLLECTION
        Else
            ' For any base other than 0 or 1 the message is shown and the function ends without a
            ' Return, so VB hands back Nothing.
            MsgBox("Internal Error in Function UnitID, base = " & CStr(base))
        End If
    End Function
    ''' <summary>
    ''' Scans _unitName in enumeration order and takes the first entry whose value equals name; with
    ''' no match FirstOrDefault gives a default KeyValuePair whose Key is Nothing.
    ''' </summary>
    Public Shared Function UnitIdFromUnitName(ByVal name As String) As String
        'Durchsucht alle Values und gibt den entsprechenden Key zurück
        'wird im Fall von UnitUpdates_X verwendet und ist dort erprobt
        Return (From x As KeyValuePair(Of String, String) In _unitName Where x.Value = name).FirstOrDefault.Key
    End Function
    '
    Public Shared Property AdvancedRacesMode(ByVal x As Integer) As Boolean
        Get
            ' Keyed by Comp.Key of one integer; absent keys read as False.
            Dim myKey As String = Comp.Key(x)
            If _advancedRacesMode.ContainsKey(myKey) Then
                Return _advancedRacesMode(myKey)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim myKey As String = Comp.Key(x)
            If Not _advancedRacesMode.ContainsKey(myKey) Then
                _advancedRacesMode.Add(myKey, value)
            Else
                _advancedRacesMode(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property Races(ByVal s As Integer, ByVal h As Integer, ByVal r As Integer) As String
        Get
            ' Keyed by session, heat and race; absent keys read as "".
            Dim myKey As String = Comp.Key(s, h, r)
            If _races.ContainsKey(myKey) Then
                Return _races(myKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(s, h, r)
            If Not _races.ContainsKey(myKey) Then
                _races.Add(myKey, value)
            Else
                _races(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property Draw(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
        Get
            ' Returns the unit ID drawn onto line l, or "" when none is drawn; the per-line
            ' getters below treat "" or Nothing as no unit and return "" without looking further.
            Dim myKey As String = Comp.Key(s, h, l)
            If _draw.ContainsKey(myKey) Then
                Return _draw(myKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(s, h, l)
            If Not _draw.ContainsKey(myKey) Then
                _draw.Add(myKey, value)
            Else
                _draw(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property HS(ByVal s As Integer, ByVal h As Integer) As HeatStatus
        Get
            ' An unset heat reads as NotOpenedYet, so status checks need no prior initialisation.
            Dim myKey As String = Comp.Key(s, h)
            If _hs.ContainsKey(myKey) Then
                Return _hs(myKey)
            Else
                Return HeatStatus.NotOpenedYet
            End If
        End Get
        Set(ByVal value As HeatStatus)
            Dim myKey As String = Comp.Key(s, h)
            If Not _hs.ContainsKey(myKey) Then
                _hs.Add(myKey, value)
            Else
                _hs(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property RS(ByVal s As Integer, ByVal h As Integer, ByVal r As Integer) As RaceStatus
        Get
            ' Same default as HS: NotOpenedYet for any race not yet stored.
            Dim myKey As String = Comp.Key(s, h, r)
            If _rs.ContainsKey(myKey) Then
                Return _rs(myKey)
            Else
                Return RaceStatus.NotOpenedYet
            End If
        End Get
        Set(ByVal value As RaceStatus)
            Dim myKey As String = Comp.Key(s, h, r)
            If Not _rs.ContainsKey(myKey) Then
                _rs.Add(myKey, value)
            Else
                _rs(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property RRE(ByVal u As String, ByVal s As Integer, ByVal r As Integer) As String
        Get
            ' Shares storage with the per-line overload: if Draw(2,1,3) is "u5", then RRE(2,1,4,3)
            ' and RRE("u5",2,4) read and write the same entry, since both call Comp.Key("u5",2,4).
            Dim myKey As String = Comp.Key(u, s, r)
            If _rre.ContainsKey(myKey) Then
                Return _rre(myKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(u, s, r)
            If Not _rre.ContainsKey(myKey) Then
                _rre.Add(myKey, value)
            Else
                _rre(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property RRE(ByVal s As Integer, ByVal h As Integer, ByVal r As Integer, ByVal l As Integer) As String
        Get
            ' The heat and line are used only to find the unit; the stored key itself contains
            ' unit, session and race.
            Dim myUnitID As String = Draw(s, h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                Dim myKey As String = Comp.Key(myUnitID, s, r)
                If _rre.ContainsKey(myKey) Then
                    Return _rre(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Draw(s,h,l) must be set before this setter runs; with an empty draw the value goes
            ' under a key built from an empty unit ID, and the per-line getter returns "" for an
            ' empty draw before ever consulting that key.
            Dim myKey As String = Comp.Key(Draw(s, h, l), s, r)
            If Not _rre.ContainsKey(myKey) Then
                _rre.Add(myKey, value)
            Else
                _rre(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property RRS(ByVal s As Integer, ByVal h As Integer, ByVal r As Integer, ByVal l As Integer) As String
        Get
            ' Same lookup as the per-line RRE getter but against _rrs; there is no unit-ID
            ' overload, so values are reached only through a drawn line.
            Dim myUnitID As String = Draw(s, h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                Dim myKey As String = Comp.Key(myUnitID, s, r)
                If _rrs.ContainsKey(myKey) Then
                    Return _rrs(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(Draw(s, h, l), s, r)
            If Not _rrs.ContainsKey(myKey) Then
                _rrs.Add(myKey, value)
            Else
                _rrs(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property PP(ByVal u As String, ByVal s As Integer) As String
        Get
            ' Direct lookup by unit and session; matches the per-line PP whenever Draw(s,h,l)
            ' returns u.
            Dim myKey As String = Comp.Key(u, s)
            If _pp.ContainsKey(myKey) Then
                Return _pp(myKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(u, s)
            If Not _pp.ContainsKey(myKey) Then
                _pp.Add(myKey, value)
            Else
                _pp(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property PP(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
        Get
            Dim myUnitID As String = Draw(s, h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                ' Race and heat are not in the key, so every heat and line holding the same unit
                ' in session s reads the same string.
                Dim myKey As String = Comp.Key(myUnitID, s)
                If _pp.ContainsKey(myKey) Then
                    Return _pp(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(Draw(s, h, l), s)
            If Not _pp.ContainsKey(myKey) Then
                _pp.Add(myKey, value)
            Else
                _pp(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property Total(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
        Get
            Dim myUnitID As String = Draw(s, h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                ' Same resolution as PP: "" for an undrawn line or a missing entry, otherwise the
                ' one string stored for that unit in session s.
                Dim myKey As String = Comp.Key(myUnitID, s)
                If _total.ContainsKey(myKey) Then
                    Return _total(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(Draw(s, h, l), s)
            If Not _total.ContainsKey(myKey) Then
                _total.Add(myKey, value)
            Else
                _total(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property CF(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
        Get
            Dim myUnitID As String = Draw(s, h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                ' Stored as a string; no numeric parsing happens here, so any conversion is up to
                ' the caller.
                Dim myKey As String = Comp.Key(myUnitID, s)
                If _cf.ContainsKey(myKey) Then
                    Return _cf(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(Draw(s, h, l), s)
            If Not _cf.ContainsKey(myKey) Then
                _cf.Add(myKey, value)
            Else
                _cf(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property GT(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
        Get
            Dim myUnitID As String = Draw(s, h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                ' Same unit-and-session key as PP, Total and CF; writing through one line changes
                ' what every line holding that unit in session s shows.
                Dim myKey As String = Comp.Key(myUnitID, s)
                If _gt.ContainsKey(myKey) Then
                    Return _gt(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(Draw(s, h, l), s)
            If Not _gt.ContainsKey(myKey) Then
                _gt.Add(myKey, value)
            Else
                _gt(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property Pos(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
        Get
            Dim myUnitID As String = Draw(s, h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                ' Follows the unit rather than the line: after the draw changes, the same Pos
                ' string appears on the unit's new line.
                Dim myKey As String = Comp.Key(myUnitID, s)
                If _pos.ContainsKey(myKey) Then
                    Return _pos(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(Draw(s, h, l), s)
            If Not _pos.ContainsKey(myKey) Then
                _pos.Add(myKey, value)
            Else
                _pos(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property TBeF(ByVal h As Integer) As Boolean
        Get
            ' Keyed by Comp.Key of one integer, here a heat number; unset heats read as False.
            Dim myKey As String = Comp.Key(h)
            If _tbeF.ContainsKey(myKey) Then
                Return _tbeF(myKey)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim myKey As String = Comp.Key(h)
            If Not _tbeF.ContainsKey(myKey) Then
                _tbeF.Add(myKey, value)
            Else
                _tbeF(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property TBeFPos(ByVal u As String) As String
        Get
            ' One value per unit, independent of session, since only the unit ID goes into
            ' Comp.Key.
            Dim myKey As String = Comp.Key(u)
            If _tbeFPos.ContainsKey(myKey) Then
                Return _tbeFPos(myKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(u)
            If Not _tbeFPos.ContainsKey(myKey) Then
                _tbeFPos.Add(myKey, value)
            Else
                _tbeFPos(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property TBeFPos(ByVal h As Integer, ByVal l As Integer) As String
        Get
            ' Always looks in session Comp.LastFinal(), so h and l are a heat and line within that
            ' session only.
            Dim myUnitID As String = Draw(Comp.LastFinal(), h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                Dim myKey As String = Comp.Key(myUnitID)
                If _tbeFPos.ContainsKey(myKey) Then
                    Return _tbeFPos(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(Draw(Comp.LastFinal(), h, l))
            If Not _tbeFPos.ContainsKey(myKey) Then
                _tbeFPos.Add(myKey, value)
            Else
                _tbeFPos(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property TBeFGroup(ByVal u As String) As String
        Get
            ' Keyed by unit only, like TBeFPos(u).
            Dim myKey As String = Comp.Key(u)
            If _tbeFGroup.ContainsKey(myKey) Then
                Return _tbeFGroup(myKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(u)
            If Not _tbeFGroup.ContainsKey(myKey) Then
                _tbeFGroup.Add(myKey, value)
            Else
                _tbeFGroup(myKey) = value
            End If
        End Set
    End Property
    Public Shared Property TBeFGroup(ByVal h As Integer, ByVal l As Integer) As String
        Get
            ' Like TBeFPos(h, l): the unit comes from the draw of Comp.LastFinal(), then the
            ' unit-only key is looked up.
            Dim myUnitID As String = Draw(Comp.LastFinal(), h, l)
            If myUnitID = Nothing Or myUnitID = "" Then
                Return ""
            Else
                Dim myKey As String = Comp.Key(myUnitID)
                If _tbeFGroup.ContainsKey(myKey) Then
                    Return _tbeFGroup(myKey)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim myKey As String = Comp.Key(Draw(Comp.LastFinal(), h, l))
            If Not _tbeFGroup.ContainsKey(myKey) Then
                _tbeFGroup.Add(myKey, value)
            Else
                _tbeFGroup(myKey) = value
            End If
        End Set
    End Property
    '
    '**** Unit NAMES, Number und TBD ist hier als Property eingebunden, aber ausgelagerte Property: Comp
    Public Shared Property UnitName(ByVal u As String) As String
        Get
            ' In VB, a String compared with = Nothing is also True for "", so both Nothing and ""
            ' return Nothing from this branch.
            If u = Nothing Then
                Return Nothing
            Else
                ' When M12.tpAutoTest is set, an all-digit ID such as "12" only triggers a
                ' message; the lookup still goes ahead with "12" as the key.
                If M12.tpAutoTest Then   ' cant go into compiled version
                    If IsNumeric(u) Then
                        MsgBox("UnitName: UnitID is NOT prefixed with a 'u'")
                    End If
                End If
                If u Is Nothing Or u = "" Then
                    Return ""
                Else
                    ' _unitName is keyed by the raw ID, so u must be in exactly the form the
                    ' setter used.
                    Dim myID As String = u
                    If _unitName.ContainsKey(myID) Then
                        Return _unitName(myID)
                    Else
                        Return ""
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            If M12.tpAutoTest Then   ' cant go into compiled version
                If IsNumeric(u) Then
                    MsgBox("UnitName: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' The setter does no empty check; Dictionary.Add and its indexer throw
            ' ArgumentNullException for a Nothing key.
            Dim myID As String = u
            If Not _unitName.ContainsKey(myID) Then
                _unitName.Add(myID, value)
            Else
                _unitName(myID) = value
            End If
        End Set
    End Property
    Public Shared Property UnitName(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
        Get
            Dim myUnitID As String = Draw(s, h, l)
            ' The literal draw value "uTB" gets fixed text without a lookup, so such an entry
            ' never needs to exist in _unitName.
            If myUnitID = "uTB" Then
                Return "Unresolved TB"
            ElseIf myUnitID Is Nothing Or myUnitID = "" Then
                Return ""
            ElseIf _unitName.ContainsKey(myUnitID) Then
                Return _unitName(myUnitID)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' Writes under whatever unit ID the line resolves to, so naming through a line renames
            ' that unit everywhere it is drawn.
            Dim myUnitID As String = Draw(s, h, l)
            If Not _unitName.ContainsKey(myUnitID) Then
                _unitName.Add(myUnitID, value)
            Else
                _unitName(myUnitID) = value
            End If
        End Set
    End Property
    Public Shared Property UnitDrawNumber(ByVal u As String) As String
        Get
            If M12.tpAutoTest Then   ' cant go into compiled version
                If IsNumeric(u) Then
                    MsgBox("UnitDrawNumber: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' Missing or empty IDs read as "".
            If u Is Nothing Or u = "" Then
                Return ""
            Else
                Dim myID As String = u
                If _unitDrawNumber.ContainsKey(myID) Then
                    Return _unitDrawNumber(myID)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            If M12.tpAutoTest Then   ' cant go into compiled version
                If IsNumeric(u) Then
                    MsgBox("UnitDrawNumber: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim myID As String = u
            ' Upsert keyed by the raw ID; AddNewUnitDrawNumber writes through this setter.
            If Not _unitDrawNumber.ContainsKey(myID) Then
                _unitDrawNumber.Add(myID, value)
            Else
                _unitDrawNumber(myID) = value
            End If
        End Set
    End Property
    '
    '
    '**** Maximum Funntions ****
    Public Shared Function MaxUsedHeats() As Integer
        ' Example: sessions with 2, 4 and 3 heats give 4; with no sessions the loop does not run
        ' and 0 is returned.
        Dim nh As Integer = 0
        For s As Integer = 1 To Comp.TotNumSessions()
            If nh < NumHeats(s) Then
                nh = NumHeats(s)
            End If
        Next
        Return nh
    End Function
    Public Shared Function MaxUsedRaces() As Integer
        ' Only heats 1 to NumHeats(s) are scanned, so race counts stored for heats above that
        ' bound are ignored; e.g. heats with 3 and 5 races give 5.
        Dim nr As Integer = 0
        For s As Integer = 1 To Comp.TotNumSessions()
            For h As Integer = 1 To NumHeats(s)
                If nr < NumRaces(s, h) Then
                    nr = NumRaces(s, h)
                End If
            Next
        Next
        Return nr
    End Function
    Public Shared Function MaxUsedLines() As Integer
        ' Same scan as MaxUsedRaces but over NumLines.
        Dim nl As Integer = 0
        For s As Integer = 1 To Comp.TotNumSessions()
            For h As Integer = 1 To NumHeats(s)
                If nl < NumLines(s, h) Then
                    nl = NumLines(s, h)
                End If
            Next
        Next
        Return nl
    End Function
    Public Shared Function MaxUsedTPIs() As Integer
        ' Largest per-session total from NumTPIs; e.g. session 1 with heats of 6 and 4 lines (10)
        ' and session 2 with three heats of 3 (9) give 10.
        Dim TPIs As Integer = 0
        For s As Integer = 1 To Comp.TotNumSessions()
            If TPIs < NumTPIs(s) Then
                TPIs = NumTPIs(s)
            End If
        Next
        Return TPIs
    End Function
    Public Shared Function TotNumTPIs() As Integer
        ' Counts _unitID entries directly, not heats times lines, so it can differ from NumTPIs.
        Return _unitID.Count
    End Function
    Public Shared Function NextFreeUnitID() As String  'returns the next free UnitID
        'returns "u" & (highest number of the existing UnitIDs + 1)
        If _unitName.Count = 0 Then
            ' Only _unitName is consulted, so a unit present only in _unitID does not reserve its
            ' number.
            Return "u1"
        Else
            Dim MaxInt As Integer = 0
            For i As Integer = 0 To _unitName.Count - 1
                ' Each key is assumed to be one prefix character plus digits; Substring(1) drops
                ' the prefix and CInt parses the rest, e.g. keys u1, u4, u2 give "u5", gaps are
                ' not reused, and a non-numeric tail makes CInt throw.
                If MaxInt < CInt(_unitName.Keys(i).Substring(1)) Then MaxInt = CInt(_unitName.Keys(i).Substring(1))
            Next
            Return ("u" & CStr(MaxInt + 1))
        End If
    End Function
    Public Shared Function AddNewUniqueUnitID(ByVal newID As String) As Boolean 'Add a new Team if newID does not exist yet
        ' With M12.tpAutoTest set, an all-digit ID only triggers a message and is still added.
        If M12.tpAutoTest Then   ' cant go into compiled version
            If IsNumeric(newID) Then
                MsgBox("AddNewUniqueUnitID: UnitID is NOT prefixed with a 'u'")
            End If
        End If
        ' A new ID is appended, so its 1-based index for UnitIdFromIndex becomes the new Count; a
        ' duplicate shows a message, returns False and leaves the list unchanged.
        If Not _unitID.Contains(newID) Then
            _unitID.Add(newID)
            Return True
        Else
            MsgBox("AddNewUniqueUnitID(): unitID " & newID & " already exists!")
            Return False
        End If
    End Function
    Public Shared Sub InitiateUnitIDs(ByVal newUnitIDs As List(Of String))
        ' Replaces the list in the order given, with no duplicate check.
        _unitID.Clear()
        For Each newUID As String In newUnitIDs
            _unitID.Add(newUID)
        Next
    End Sub
    Public Shared Sub InitiateUnitNames(ByVal newValues As Dictionary(Of String, String))
        ' Clears and then copies each pair, so later edits to newValues do not reach this class;
        ' do not pass the dictionary returned by AllUnitNames, because Clear empties it before the
        ' copy loop reads it.
        _unitName.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _unitName.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateUnitDrawNumbers(ByVal newValues As Dictionary(Of String, String))
        ' Same clear-then-copy rule as InitiateUnitNames; keys are raw unit IDs.
        _unitDrawNumber.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _unitDrawNumber.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateNumHeats(ByVal newValues As Dictionary(Of String, Integer))
        ' Keys must be in the Comp.Key(session) form the NumHeats getter builds, otherwise it will
        ' not find them and returns 0.
        _numHeats.Clear()
        For Each keyValue As KeyValuePair(Of String, Integer) In newValues
            _numHeats.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateNumRaces(ByVal newValues As Dictionary(Of String, Integer))
        ' Keys must match Comp.Key(session, heat) as used by NumRaces.
        _numRaces.Clear()
        For Each keyValue As KeyValuePair(Of String, Integer) In newValues
            _numRaces.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateNumLines(ByVal newValues As Dictionary(Of String, Integer))
        _numLines.Clear()
        For Each keyValue As KeyValuePair(Of String, Integer) In newValues
            _numLines.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateDraw(ByVal newValues As Dictionary(Of String, String))
        ' Values are unit IDs; every per-line accessor resolves through this dictionary, so
        ' replacing it moves every per-unit value onto the lines given here.
        _draw.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _draw.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateRaces(ByVal newValues As Dictionary(Of String, String))
        _races.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _races.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateRRE(ByVal newValues As Dictionary(Of String, String))
        ' Keys are expected in the Comp.Key(unit, session, race) form used by both RRE overloads.
        _rre.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _rre.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateRRS(ByVal newValues As Dictionary(Of String, String))
        _rrs.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _rrs.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiatePP(ByVal newValues As Dictionary(Of String, String))
        ' Keys are expected in the Comp.Key(unit, session) form shared by both PP overloads.
        _pp.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _pp.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateTotal(ByVal newValues As Dictionary(Of String, String))
        _total.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _total.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateCF(ByVal newValues As Dictionary(Of String, String))
        _cf.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _cf.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateGT(ByVal newValues As Dictionary(Of String, String))
        _gt.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _gt.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiatePos(ByVal newValues As Dictionary(Of String, String))
        _pos.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _pos.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateAdvancedRacesMode(ByVal newValues As Dictionary(Of String, Boolean))
        _advancedRacesMode.Clear()
        For Each keyValue As KeyValuePair(Of String, Boolean) In newValues
            _advancedRacesMode.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateHS(ByVal newValues As Dictionary(Of String, HeatStatus))
        ' Heats missing from newValues read as NotOpenedYet afterwards.
        _hs.Clear()
        For Each keyValue As KeyValuePair(Of String, HeatStatus) In newValues
            _hs.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateRS(ByVal newValues As Dictionary(Of String, RaceStatus))
        ' Races missing from newValues read as NotOpenedYet afterwards.
        _rs.Clear()
        For Each keyValue As KeyValuePair(Of String, RaceStatus) In newValues
            _rs.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateTBeF(ByVal newValues As Dictionary(Of String, Boolean))
        _tbeF.Clear()
        For Each keyValue As KeyValuePair(Of String, Boolean) In newValues
            _tbeF.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateTBeFPos(ByVal newValues As Dictionary(Of String, String))
        ' Keys are expected in the Comp.Key(unit) form used by both TBeFPos overloads.
        _tbeFPos.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _tbeFPos.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Sub InitiateTBeFGroup(ByVal newValues As Dictionary(Of String, String))
        _tbeFGroup.Clear()
        For Each keyValue As KeyValuePair(Of String, String) In newValues
            _tbeFGroup.Add(keyValue.Key, keyValue.Value)
        Next
    End Sub
    Public Shared Function AllUnitIDs() As List(Of String)
        ' Returns a new List via ToList, so callers can change it without touching _unitID.
        Return _unitID.ToList
    End Function
    Public Shared Function AllUnitNames() As Dictionary(Of String, String)
        ' Returns the live dictionary, not a copy; changes made by the caller alter the shared
        ' state directly, and the same holds for the other All… functions below.
        Return _unitName
    End Function
    Public Shared Function AllUnitDrawNumbers() As Dictionary(Of String, String)
        Return _unitDrawNumber
    End Function
    Public Shared Function AllNumHeats() As Dictionary(Of String, Integer)
        Return _numHeats
    End Function
    Public Shared Function AllNumRaces() As Dictionary(Of String, Integer)
        Return _numRaces
    End Function
    Public Shared Function AllNumLines() As Dictionary(Of String, Integer)
        Return _numLines
    End Function
    Public Shared Function AllDraw() As Dictionary(Of String, String)
        Return _draw
    End Function
    Public Shared Function AllRaces() As Dictionary(Of String, String)
        Return _races
    End Function
    Public Shared Function AllRRE() As Dictionary(Of String, String)
        Return _rre
    End Function
    Public Shared Function AllRRS() As Dictionary(Of String, String)
        Return _rrs
    End Function
    Public Shared Function AllPP() As Dictionary(Of String, String)
        Return _pp
    End Function
    Public Shared Function AllTotal() As Dictionary(Of String, String)
        Return _total
    End Function
    Public Shared Function AllCF() As Dictionary(Of String, String)
        Return _cf
    End Function
    Public Shared Function AllGT() As Dictionary(Of String, String)
        Return _gt
    End Function
    Public Shared Function AllPos() As Dictionary(Of String, String)
        Return _pos
    End Function
    Public Shared Function AllAdvancedRacesMode() As Dictionary(Of String, Boolean)
        Return _advancedRacesMode
    End Function
    Public Shared Function AllHS() As Dictionary(Of String, HeatStatus)
        Return _hs
    End Function
    Public Shared Function AllRS() As Dictionary(Of String, RaceStatus)
        Return _rs
    End Function
    Public Shared Function AllTBeF() As Dictionary(Of String, Boolean)
        Return _tbeF
    End Function
    Public Shared Function AllTBeFPos() As Dictionary(Of String, String)
        Return _tbeFPos
    End Function
    Public Shared Function AllTBeFGroup() As Dictionary(Of String, String)
        Return _tbeFGroup
    End Function
    Public Shared Function NumTPIs(ByVal s As Integer) As Integer
        'calculates the overall number of TPIs based on the setup of the given session
        Dim num As Integer = 0
        ' Sum of lines over the session's heats; e.g. heats of 5, 5 and 4 lines give 14, and a
        ' session with no heats gives 0.
        For h As Integer = 1 To NumHeats(s)
            num += NumLines(s, h)
        Next
        Return num
    End Function
    Public Shared Function FinalPopulated(ByVal cH As Integer) As Boolean
        'checks if at least one draw is set
        Dim MaxS As Integer = Comp.TotNumSessions()
        If Comp.NumFinals > 0 Then
            For l As Integer = 1 To NumLines(MaxS, cH)
                If Draw(MaxS, cH, l) <> "" Then
                    Return True
                End If
            Next
        Else
            Return False
        End If
        Return False
    End Function
    Public Shared Function FinalStarted() As Boolean()
        'checks if at a least on race in the first final has been started
        '-> in XSessionInputData all radio buttons for all SSSHHH will be disabled accordingly, 
        'if NOT ADVANCED MODE AND NOT TOTALS ONLY
        'idea from scenario: tbeF Seeding and Finals started ->> in XSessionSelect the "auto populate tbeF" Button is disabled
        'Array calculated to avoid repeated calculation with nested for-loops (with termination after first found HS)
        Dim heatStarted() As Boolean
        Dim S As Integer
        Dim h, l, r As Integer

        ' ReDim a(n) creates n+1 elements, index 0 unused since heats count from 1; with no finals
        ' every element stays False.
        If Comp.NumFinals = 0 Then
            ReDim heatStarted(NumHeats(Comp.NumSessions))
        Else
            ' Session index of the first final: e.g. 3 sessions and 1 semifinal give 5.
            S = Comp.NumSessions + Comp.NumSemiFinals + 1
            ReDim heatStarted(NumHeats(S))

            If Comp.TotalsOnly = False Then
                ' Every race and line is scanned without stopping early, and any non-empty RRE
                ' marks that heat as started.
                For h = 1 To NumHeats(S)
                    For r = 1 To NumRaces(S, h)
                        For l = 1 To NumLines(S, h)
                            If RRE(S, h, r, l) <> "" Then
                                heatStarted(h) = True
                            End If
                        Next l
                    Next r
                Next h
            ElseIf Comp.TotalsOnly Then 'totals only
                If M12.tpAutoTest Then
                    MsgBox("Not Here!")
                End If
                ' In this branch each line is checked through Comp.OssTRRE with no race loop,
                ' using the bounds from Comp.NumHeats and Comp.NumLines.
                For h = 1 To Comp.NumHeats(S)
                    For l = 1 To Comp.NumLines(S, h)
                        If Comp.OssTRRE(S, h, l) <> "" Then
                            heatStarted(h) = True
                        End If
                    Next l
                Next h
            End If
        End If
        Return heatStarted
    End Function
    Public Shared Function FinalStarted2nd() As Boolean()
        'checks if at a least on race in the second final has been started
        '-> in XSessionInputData all radio buttons for all SSSHHH will be disabled accordingly, 
        'if NOT ADVANCED MODE AND NOT TOTALS ONLY
        'idea from scenario: tbeF Seeding and Finals started ->> in XSessionSelect the "auto populate tbeF" Button is disabled
        Dim heatStarted() As Boolean = Nothing
        Dim S As Integer
        Dim h, l, r As Integer

        ' With no finals the array is all False; with exactly one final neither branch runs and
        ' the function returns Nothing, so callers must handle a Nothing array.
        If Comp.NumFinals = 0 Then
            ReDim heatStarted(NumHeats(Comp.NumSessions))
        ElseIf Comp.NumFinals >= 2 Then
            ' Session index of the second final, one past the first: e.g. 3 sessions and 1
            ' semifinal give 6.
            S = Comp.NumSessions + Comp.NumSemiFinals + 2
            ReDim heatStarted(Comp.NumHeats(S))

            If Comp.TotalsOnly = False Then
                For h = 1 To NumHeats(S)
                    For r = 1 To NumRaces(S, h)
                        For l = 1 To NumLines(S, h)
                            If RRE(S, h, r, l) <> "" Then
                                heatStarted(h) = True
                            End If
                        Next l
                    Next r
                Next h
            ElseIf Comp.TotalsOnly Then 'totals only
                If M12.tpAutoTest Then
                    MsgBox("Not Here!")
                End If
                For h = 1 To Comp.NumHeats(S)
                    For l = 1 To Comp.NumLines(S, h)
                        If Comp.OssTRRE(S, h, l) <> "" Then
                            heatStarted(h) = True
                        End If
                    Next l
                Next h
            End If
        End If
        Return heatStarted
    End Function
    Public Shared Sub ClearDict(ByVal myDict As String)
        ' Selects the collection by exact name; any name not listed, e.g. "Total", "Pos" or
        ' "UnitName", falls to Case Else and clears nothing.
        Select Case myDict
            Case "UnitID"
                _unitID.Clear()
            Case "NumHeats"
                _numHeats.Clear()
            Case "NumRaces"
                _numRaces.Clear()
            Case "NumLines"
                _numLines.Clear()
            Case "HS"
                _hs.Clear()
            Case "RS"
                _rs.Clear()
            Case "AdvancedRacesMode"
                _advancedRacesMode.Clear()
            Case "Races"
                _races.Clear()
            Case "Draw"
                _draw.Clear()
            Case "RRE"
                _rre.Clear()
            Case "PP"
                _pp.Clear()
            ' Clears the _finalStarted dictionary only; the FinalStarted() function recomputes its
            ' array from RRE on every call and is not affected.
            Case "FinalStarted"
                _finalStarted.Clear()
            Case "FinalStarted2nd"
                _finalStarted2nd.Clear()
            Case "SavedUpdatesInUnit"
                _savedUpdatesInUnit.Clear()
            Case "SavedUpdatesInFinal"
                _savedUpdatesInFinal.Clear()
            Case "RecalcFinal"
                _recalcFinal.Clear()
            Case Else
                If M12.tpAutoTest Then
                    MsgBox("Sub ChOss.ClearDict can't Clear " & myDict)
                End If
        End Select
    End Sub
    Public Shared Function AddNewUnitDrawNumber(ByVal newUnitID As String) As Boolean
        ' Takes the highest draw number among all units in _unitID and adds one, e.g. 3, 1 and 5
        ' give "6", and an empty list gives "1"; every listed unit needs a numeric draw number or
        ' the indexer or CInt throws.
        Dim MaxInt As Integer = 0
        For Each myID As String In _unitID
            If MaxInt < CInt(_unitDrawNumber(myID)) Then
                MaxInt = CInt(_unitDrawNumber(myID))
            End If
        Next
        ' If newUnitID is already in _unitID its old number counts toward the maximum before it is
        ' overwritten; the function always returns True.
        UnitDrawNumber(newUnitID) = CStr(MaxInt + 1)
        Return True
    End Function

#Region "ChaOSFinals ownFinals"
    ''' <summary>
    ''' These properties wrap single shared fields with no key; every caller sees and changes the
    ''' same value.
    ''' </summary>
    Public Shared Property CFtoFinals() As Boolean
        Get
            Return _cftoFinals
        End Get
        Set(ByVal value As Boolean)
            _cftoFinals = value
        End Set
    End Property
    Public Shared Property SessionsStarted() As Boolean
        Get
            Return _sessionsStarted
        End Get
        Set(ByVal value As Boolean)
            _sessionsStarted = value
        End Set
    End Property
    Public Shared Property SemiFinalsStarted() As Boolean
        Get
            Return _semiFinalsStarted
        End Get
        Set(ByVal value As Boolean)
            _semiFinalsStarted = value
        End Set
    End Property
    Public Shared Property FinalsStarted() As Boolean
        Get
            Return _finalsStarted
        End Get
        Set(ByVal value As Boolean)
            _finalsStarted = value
        End Set
    End Property
    Public Shared Property ReSeed() As Boolean
        Get
            Return _reSeed
        End Get
        Set(ByVal value As Boolean)
            _reSeed = value
        End Set
    End Property
    Public Shared Property SavedUpdatesInUnit(ByVal x As Integer) As Boolean
        Get
            ' Keyed by Comp.Key of one integer; unset keys read as False.
            If _savedUpdatesInUnit.ContainsKey(Comp.Key(x)) Then
                Return _savedUpdatesInUnit(Comp.Key(x))
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not _savedUpdatesInUnit.ContainsKey(Comp.Key(x)) Then
                _savedUpdatesInUnit.Add(Comp.Key(x), value)
            Else
                _savedUpdatesInUnit(Comp.Key(x)) = value
            End If
        End Set
    End Property
    Public Shared Property SavedUpdatesInFinal(ByVal x As Integer) As Boolean
        Get
            ' Same pattern as SavedUpdatesInUnit, but against _savedUpdatesInFinal.
            If _savedUpdatesInFinal.ContainsKey(Comp.Key(x)) Then
                Return _savedUpdatesInFinal(Comp.Key(x))
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not _savedUpdatesInFinal.ContainsKey(Comp.Key(x)) Then
                _savedUpdatesInFinal.Add(Comp.Key(x), value)
            Else
                _savedUpdatesInFinal(Comp.Key(x)) = value
            End If
        End Set
    End Property
    Public Shared Property RecalcFinal(ByVal x As Integer) As Boolean
        Get
            ' Unset keys read as False, so a recalculation is flagged only after a setter stores
            ' True.
            If _recalcFinal.ContainsKey(Comp.Key(x)) Then
                Return _recalcFinal(Comp.Key(x))
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not _recalcFinal.ContainsKey(Comp.Key(x)) Then
                _recalcFinal.Add(Comp.Key(x), value)
            Else
                _recalcFinal(Comp.Key(x)) = value
            End If
        End Set
    End Property
    Public Shared Property DrawMode() As String
        Get
            ' Nothing until first set, since it is a String field without an initialiser.
            Return _drawMode
        End Get
        Set(ByVal value As String)
            _drawMode = value
        End Set
    End Property
    Public Shared Property NumLowerFinals() As Integer
        Get
            ' 0 until first set.
            Return _numLowerFinals
        End Get
        Set(ByVal value As Integer)
            _numLowerFinals = value
        End Set
    End Property
#End Region
End Class
