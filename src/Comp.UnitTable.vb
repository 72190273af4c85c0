' Holds the competition's shared state as static members of Comp. It keeps per-session race-swap
' flags, on/off flags for optional information panels, and string tables keyed by unit id or by
' unit and rider number. Each keyed property pairs an add-or-update setter with a getter that
' looks the key up in a private Dictionary. A missing entry reads back as an empty string, except
' for the two age getters and for UnitClub on an empty id, which give Nothing. When _type is
' "Ind", writing a unit's name, club, phone or email also writes rider 1's entry, and writing a
' rider's name or club writes the unit's entry. ClearComp460_Form2 resets the race settings,
' including the swap table, and leaves the panel flags and the unit, trainer and rider tables as
' they are.
Imports System.Drawing.Font
Imports System.IO.Stream

Imports ElteLix.RB
Imports ElteLix.M12
Imports ElteLix.M14
Imports ElteLix.M16
Imports ElteLix.RibbonControl

Partial Public NotInheritable Class Comp

#Region "Properties---------------------------------------------------------------------------------"

#Region "Top-Level Properties-----------------------------------------------------------------------"

#Region "Form Control Properties-------------------------------------------------------------------"

    'RiderPairs ----------------------------------------------------------------------------
    Private Shared ReadOnly _swapRacesInThisSession As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Swap flag per session, keyed by the session number converted to text, so session 3 is stored
    ''' and read under "3". A session that was never set reads as False. After ClearComp460_Form2
    ''' empties the table, every session reads as False again.
    ''' </summary>
    Public Shared Property SwapRacesInThisSession(ByVal s As Integer) As Boolean
        Get
            Dim entryKey = CStr(s)
            ' The key is checked first, so an unknown session gives False instead of the
            ' KeyNotFoundException the indexer would throw.
            If _swapRacesInThisSession.ContainsKey(entryKey) Then
                Return _swapRacesInThisSession(entryKey)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim entryKey = CStr(s)
            ' Adds for a new session and overwrites an existing one, so the last write wins. For
            ' example, setting True and then False for session 3 leaves False.
            If Not _swapRacesInThisSession.ContainsKey(entryKey) Then
                _swapRacesInThisSession.Add(entryKey, value)
            Else
                _swapRacesInThisSession(CStr(entryKey)) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets the race settings gathered from Form2 so a new setup starts from defaults. Assigning
    ''' Nothing to a value-type field sets it to that type's default, such as False or 0. The panel
    ''' flags, Layout3 and the unit, trainer and rider tables are not touched here and keep their
    ''' values.
    ''' </summary>
    Public Shared Sub ClearComp460_Form2()
#Region "Race Output-----------------------------------------------------------------------------"
        ' Only the Form2 data-panel flag is lowered; DataPanelStateHighForm3 keeps whatever value
        ' it had.
        DataPanelStateHighForm2 = False
        'Form2 output to Globals------------------------------------------------------------------
        'Form2's (Race) private variables
        _specifyRacesIndividualy = Nothing
        _maxNumRaces = Nothing
        _raceType = Nothing
        ' The collections are emptied in place rather than replaced, so any other reference to the
        ' same collection also sees it empty.
        _numRaces.Clear()
        _raceName.Clear()
        _afinalOnly.Clear()

        _numTBRaces = Nothing
        _tB_Race.Clear()

        _useSwapRacesInEvenHeats = Nothing
        ' Once this table is empty, the SwapRacesInThisSession getter takes its missing-key path
        ' and returns False for any session number.
        _swapRacesInThisSession.Clear()

#End Region 'Race Output----------------------------------------------------------------------------------
    End Sub

    'DataPanels-------------------------------------------------------------------------------
    Private Shared _DataPanelStateHighForm3 As Boolean
    ''' <summary>
    ''' This is the Form3 counterpart of the Form2 data-panel flag. It is a plain static switch that
    ''' starts False, and ClearComp460_Form2 does not reset it.
    ''' </summary>
    Public Shared Property DataPanelStateHighForm3 As Boolean
        Get
            Return _DataPanelStateHighForm3
        End Get
        Set(value As Boolean)
            _DataPanelStateHighForm3 = value
        End Set
    End Property


    Private Shared _layout3 As LayoutForm3

    ''' <summary>
    ''' Holds one shared LayoutForm3 reference for the whole process. It is Nothing until some
    ''' caller assigns it, so readers have to check it before using it.
    ''' </summary>
    Public Shared Property Layout3 As LayoutForm3
        Get
            Return _layout3
        End Get
        Set(value As LayoutForm3)
            _layout3 = value
        End Set
    End Property

#End Region '-------------------------------------------------------------------------------------- Form10 ControlF10

#Region "Form10's Output To Comp-------------------------------------------------------------------"

    'Add-Info Panels
    'Unit-Panel---------------------------------------------------------------------------
    Private Shared _useUnitPanelColor As Boolean
    ''' <summary>
    ''' These unit-panel flags are plain static Booleans with no checks. Each defaults to False
    ''' until it is set, and ClearComp460_Form2 leaves them alone, so a value persists until it is
    ''' assigned again.
    ''' </summary>
    Public Shared Property UseUnitPanelColor As Boolean
        Get
            Return _useUnitPanelColor
        End Get
        Set(value As Boolean)
            _useUnitPanelColor = value
        End Set
    End Property

    Private Shared _useUnitPanelClub As Boolean
    Public Shared Property UseUnitPanelClub As Boolean
        Get
            Return _useUnitPanelClub
        End Get
        Set(value As Boolean)
            _useUnitPanelClub = value
        End Set
    End Property

    Private Shared _useUnitPanelPhone As Boolean
    Public Shared Property UseUnitPanelPhone As Boolean
        Get
            Return _useUnitPanelPhone
        End Get
        Set(value As Boolean)
            _useUnitPanelPhone = value
        End Set
    End Property

    Private Shared _useUnitPanelEmail As Boolean
    Public Shared Property UseUnitPanelEmail As Boolean
        Get
            Return _useUnitPanelEmail
        End Get
        Set(value As Boolean)
            _useUnitPanelEmail = value
        End Set
    End Property

    'Rider-Panel--------------------------------------------------------------------------
    Private Shared _useRiderPanelClub As Boolean
    ''' <summary>
    ''' The rider-panel flags are independent of the rider tables further down. Turning one off does
    ''' not remove or change any stored rider data.
    ''' </summary>
    Public Shared Property UseRiderPanelClub As Boolean
        Get
            Return _useRiderPanelClub
        End Get
        Set(value As Boolean)
            _useRiderPanelClub = value
        End Set
    End Property

    Private Shared _useRiderPanelLicence As Boolean
    Public Shared Property UseRiderPanelLicence As Boolean
        Get
            Return _useRiderPanelLicence
        End Get
        Set(value As Boolean)
            _useRiderPanelLicence = value
        End Set
    End Property

    Private Shared _useRiderPanelAge As Boolean
    Public Shared Property UseRiderPanelAge As Boolean
        Get
            Return _useRiderPanelAge
        End Get
        Set(value As Boolean)
            _useRiderPanelAge = value
        End Set
    End Property

    Private Shared _useRiderPanelPhone As Boolean
    Public Shared Property UseRiderPanelPhone As Boolean
        Get
            Return _useRiderPanelPhone
        End Get
        Set(value As Boolean)
            _useRiderPanelPhone = value
        End Set
    End Property

    Private Shared _useRiderPanelEmail As Boolean
    Public Shared Property UseRiderPanelEmail As Boolean
        Get
            Return _useRiderPanelEmail
        End Get
        Set(value As Boolean)
            _useRiderPanelEmail = value
        End Set
    End Property

    Private Shared _useRiderPanelHeight As Boolean
    Public Shared Property UseRiderPanelHeight As Boolean
        Get
            Return _useRiderPanelHeight
        End Get
        Set(value As Boolean)
            _useRiderPanelHeight = value
        End Set
    End Property

    Private Shared _useRiderPanelWeight As Boolean
    Public Shared Property UseRiderPanelWeight As Boolean
        Get
            Return _useRiderPanelWeight
        End Get
        Set(value As Boolean)
            _useRiderPanelWeight = value
        End Set
    End Property


    'Form3TB Equestrial Control Option Settings------------------------------------------------------------------------------------------------------
    Private Shared _useF3PonyPanelLicence As Boolean
    ''' <summary>
    ''' Each pony-panel flag is stored and read back exactly as set. Nothing in this file links one
    ''' flag to another or to any table.
    ''' </summary>
    Public Shared Property UseF3PonyPanelLicence As Boolean
        Get
            Return _useF3PonyPanelLicence
        End Get
        Set(value As Boolean)
            _useF3PonyPanelLicence = value
        End Set
    End Property

    Private Shared _useF3PonyPanelAge As Boolean
    Public Shared Property UseF3PonyPanelAge As Boolean
        Get
            Return _useF3PonyPanelAge
        End Get
        Set(value As Boolean)
            _useF3PonyPanelAge = value
        End Set
    End Property

    Private Shared _useF3PonyPanelHeight As Boolean
    Public Shared Property UseF3PonyPanelHeight As Boolean
        Get
            Return _useF3PonyPanelHeight
        End Get
        Set(value As Boolean)
            _useF3PonyPanelHeight = value
        End Set
    End Property

    Private Shared _useF3PonyPanelGender As Boolean
    Public Shared Property UseF3PonyPanelGender As Boolean
        Get
            Return _useF3PonyPanelGender
        End Get
        Set(value As Boolean)
            _useF3PonyPanelGender = value
        End Set
    End Property

    Private Shared _useF3PonyPanelOwner As Boolean
    Public Shared Property UseF3PonyPanelOwner As Boolean
        Get
            Return _useF3PonyPanelOwner
        End Get
        Set(value As Boolean)
            _useF3PonyPanelOwner = value
        End Set
    End Property

    Private Shared _useF3TrainerPanel As Boolean
    ''' <summary>
    ''' This panel-level switch is separate from the UseTrainerPanel field flags below. Setting the
    ''' field flags does not change it, and setting it does not change them.
    ''' </summary>
    Public Shared Property UseF3TrainerPanel As Boolean
        Get
            Return _useF3TrainerPanel
        End Get
        Set(value As Boolean)
            _useF3TrainerPanel = value
        End Set
    End Property

    'Trainer Panel
    Private Shared _useTrainerPanelClub As Boolean
    ''' <summary>
    ''' The trainer field flags only record choices. The trainer tables further down store values
    ''' whatever these flags hold.
    ''' </summary>
    Public Shared Property UseTrainerPanelClub As Boolean
        Get
            Return _useTrainerPanelClub
        End Get
        Set(value As Boolean)
            _useTrainerPanelClub = value
        End Set
    End Property
    Private Shared _useTrainerPanelLicence As Boolean
    Public Shared Property UseTrainerPanelLicence As Boolean
        Get
            Return _useTrainerPanelLicence
        End Get
        Set(value As Boolean)
            _useTrainerPanelLicence = value
        End Set
    End Property
    Private Shared _useTrainerPanelAge As Boolean
    Public Shared Property UseTrainerPanelAge As Boolean
        Get
            Return _useTrainerPanelAge
        End Get
        Set(value As Boolean)
            _useTrainerPanelAge = value
        End Set
    End Property
    Private Shared _useTrainerPanelPhone As Boolean
    Public Shared Property UseTrainerPanelPhone As Boolean
        Get
            Return _useTrainerPanelPhone
        End Get
        Set(value As Boolean)
            _useTrainerPanelPhone = value
        End Set
    End Property
    Private Shared _useTrainerPanelEmail As Boolean
    Public Shared Property UseTrainerPanelEmail As Boolean
        Get
            Return _useTrainerPanelEmail
        End Get
        Set(value As Boolean)
            _useTrainerPanelEmail = value
        End Set
    End Property

    'ParentsPanel
    Private Shared _useF3ParentPanel As Boolean
    ''' <summary>
    ''' The parent panel flag and its phone and email flags are independent Booleans. Turning the
    ''' panel off does not clear its field flags.
    ''' </summary>
    Public Shared Property UseF3ParentPanel As Boolean
        Get
            Return _useF3ParentPanel
        End Get
        Set(value As Boolean)
            _useF3ParentPanel = value
        End Set
    End Property
    Private Shared _useF3ParentPanelPhone As Boolean
    Public Shared Property UseF3ParentPanelPhone As Boolean
        Get
            Return _useF3ParentPanelPhone
        End Get
        Set(value As Boolean)
            _useF3ParentPanelPhone = value
        End Set
    End Property
    Private Shared _useF3ParentPanelEmail As Boolean
    Public Shared Property UseF3ParentPanelEmail As Boolean
        Get
            Return _useF3ParentPanelEmail
        End Get
        Set(value As Boolean)
            _useF3ParentPanelEmail = value
        End Set
    End Property

    'Groom
    Private Shared _useGroom As Boolean
    ''' <summary>
    ''' As with the parent flags, UseGroom and its phone and email flags are set independently of
    ''' one another.
    ''' </summary>
    Public Shared Property UseGroom As Boolean
        Get
            Return _useGroom
        End Get
        Set(value As Boolean)
            _useGroom = value
        End Set
    End Property
    Private Shared _useGroomPanelPhone As Boolean
    Public Shared Property UseGroomPanelPhone As Boolean
        Get
            Return _useGroomPanelPhone
        End Get
        Set(value As Boolean)
            _useGroomPanelPhone = value
        End Set
    End Property

    Private Shared _useGroomPanelEmail As Boolean
    Public Shared Property UseGroomPanelEmail As Boolean
        Get
            Return _useGroomPanelEmail
        End Get
        Set(value As Boolean)
            _useGroomPanelEmail = value
        End Set
    End Property

    'Arena Party
    Private Shared _useArenaParty As Boolean
    ''' <summary>
    ''' The arena party switch and its club flag are separate values with no coupling in either
    ''' direction.
    ''' </summary>
    Public Shared Property UseArenaParty As Boolean
        Get
            Return _useArenaParty
        End Get
        Set(value As Boolean)
            _useArenaParty = value
        End Set
    End Property

    Private Shared _useArenaPartyPanelClub As Boolean
    Public Shared Property UseArenaPartyPanelClub As Boolean
        Get
            Return _useArenaPartyPanelClub
        End Get
        Set(value As Boolean)
            _useArenaPartyPanelClub = value
        End Set
    End Property

    'Ass Ref
    Private Shared _useAssRef As Boolean
    ''' <summary>
    ''' The AssRef switch and its club, grade and age flags are each stored alone, so the panel
    ''' switch does not imply any field flag.
    ''' </summary>
    Public Shared Property UseAssRef As Boolean
        Get
            Return _useAssRef
        End Get
        Set(value As Boolean)
            _useAssRef = value
        End Set
    End Property
    Private Shared _useAssRefPanelClub As Boolean
    Public Shared Property UseAssRefPanelClub As Boolean
        Get
            Return _useAssRefPanelClub
        End Get
        Set(value As Boolean)
            _useAssRefPanelClub = value
        End Set
    End Property
    Private Shared _useAssRefPanelGrade As Boolean
    Public Shared Property UseAssRefPanelGrade As Boolean
        Get
            Return _useAssRefPanelGrade
        End Get
        Set(value As Boolean)
            _useAssRefPanelGrade = value
        End Set
    End Property
    Private Shared _useAssRefPanelAge As Boolean
    Public Shared Property UseAssRefPanelAge As Boolean
        Get
            Return _useAssRefPanelAge
        End Get
        Set(value As Boolean)
            _useAssRefPanelAge = value
        End Set
    End Property

    Private Shared _useAddInfo As Boolean
    ''' <summary>
    ''' UseAddInfo is stored on its own and does not turn the flags that follow on or off.
    ''' </summary>
    Public Shared Property UseAddInfo As Boolean
        Get
            Return _useAddInfo
        End Get
        Set(value As Boolean)
            _useAddInfo = value
        End Set
    End Property

    'F3PairAddInfo
    Private Shared _useNationalFlags As Boolean
    ''' <summary>
    ''' The national flag option is a single static Boolean. It defaults to False and has no side
    ''' effects when set.
    ''' </summary>
    Public Shared Property UseNationalFlags As Boolean
        Get
            Return _useNationalFlags
        End Get
        Set(value As Boolean)
            _useNationalFlags = value
        End Set
    End Property

    'F3RidersAddInfo
    Private Shared _useRiderStartNumbers As Boolean
    ''' <summary>
    ''' The rider start number option works the same way: a static Boolean that defaults to False,
    ''' with nothing else changing when it is set.
    ''' </summary>
    Public Shared Property UseRiderStartNumbers As Boolean
        Get
            Return _useRiderStartNumbers
        End Get
        Set(value As Boolean)
            _useRiderStartNumbers = value
        End Set
    End Property
#End Region '------------------------------------------------------------------------------------- Form10's Output To Comp

#End Region '---------------------------------------------------------------------- Top Properties
#Region "Unit Table Properties---------------------------------------------------------------------"

    Private Shared ReadOnly _unitName As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stores unit names keyed by the unit id exactly as passed, without going through Key.
    ''' Dictionary keys are compared by ordinal, case-sensitive comparison, so UnitName("u7") and
    ''' UnitName("U7") are two separate entries. Readers must pass the same string the writer used.
    ''' </summary>
    Public Shared Property UnitName(ByVal u As String) As String
        Set(ByVal value As String)
            ' In test mode a bare number such as "7" raises a message box, but the set still
            ' continues and stores the value under "7".
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("UnitName: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            'Set Unit entry in unitName table---------------------------------------------------------------------
            Dim entryKey = u
            ' Adds the name for a new unit and overwrites an existing one, so renaming a unit
            ' keeps a single entry.
            If Not _unitName.ContainsKey(entryKey) Then
                _unitName.Add(entryKey, value)
            Else
                _unitName(CStr(entryKey)) = value
            End If
            'For Individual sport set RiderName Collection----------------------------------------------
            If _type = "Ind" Then
                Dim riderKey = Key(u, 1)
                If Not _riderName.ContainsKey(riderKey) Then
                    _riderName.Add(riderKey, value)
                Else
                    _riderName(CStr(riderKey)) = value
                End If
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("UnitName: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' In VB, comparing a String with Nothing is True for both Nothing and "". Either input
            ' therefore returns "" here, before VerifyUnitID or any lookup runs.
            If u = Nothing Or u = "" Then
                Return ""
            Else
                ' Of the accessors shown, only this getter calls VerifyUnitID, and it does so
                ' before the lookup. The setter stores the value without it.
                VerifyUnitID(u)
                Dim entryKey = u
                ' A unit with no stored name reads back as "" instead of throwing.
                If _unitName.ContainsKey(entryKey) Then
                    Return _unitName(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _ridingColor As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stores riding colours keyed by the raw unit id, as the unit names are. This setter does no
    ''' Ind mirroring, so the colour stays with the unit and no rider table changes.
    ''' </summary>
    Public Shared Property RidingColor(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("RidingColor: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = u
            If Not _ridingColor.ContainsKey(entryKey) Then
                _ridingColor.Add(entryKey, value)
            Else
                _ridingColor(CStr(entryKey)) = value
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("RidingColor: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' Null and empty ids both return "" without a lookup, because VB treats an empty
            ' string as equal to Nothing.
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = u
                If _ridingColor.ContainsKey(entryKey) Then
                    Return _ridingColor(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _unitClub As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stores one club per unit, keyed by the raw id. In Ind mode the setter also copies the club
    ''' to rider 1 under Key(u, 1), which keeps RiderClub(u, 1) in step.
    ''' </summary>
    Public Shared Property UnitClub(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("UnitClub: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            'Set Unit entry in unitClub table---------------------------------------------------------------------
            Dim entryKey = u
            If Not _unitClub.ContainsKey(entryKey) Then
                _unitClub.Add(entryKey, value)
            Else
                _unitClub(CStr(entryKey)) = value
            End If
            'For Individual sport set RiderClub Collection----------------------------------------------
            If _type = "Ind" Then
                Dim riderKey = Key(u, 1)
                If Not _riderClub.ContainsKey(riderKey) Then
                    _riderClub.Add(riderKey, value)
                Else
                    _riderClub(CStr(riderKey)) = value
                End If
            End If
        End Set
        Get
            ' A null or an empty id both match this test, so both return Nothing rather than the
            ' "" the other unit getters give. Code that reads members of the result, such as
            ' Length, needs a check first.
            If u = Nothing Then
                Return Nothing
            Else
                ' The test-mode check runs only for a non-empty id, after the early return above.
                If tpAutoTest Then
                    If IsNumeric(u) Then
                        MsgBox("UnitClub: UnitID is NOT prefixed with a 'u'")
                    End If
                End If
                If u = Nothing Or u = "" Then
                    Return ""
                Else
                    Dim entryKey = u
                    If _unitClub.ContainsKey(entryKey) Then
                        Return _unitClub(CStr(entryKey))
                    Else
                        Return ""
                    End If
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _unitPhone As New Dictionary(Of String, String)
    ''' <summary>
    ''' Phones are keyed through Key(u), not through the raw id that UnitName, RidingColor and
    ''' UnitClub use. Both the get and the set here build the same Key(u), so values written through
    ''' this property are found again through it.
    ''' </summary>
    Public Shared Property UnitPhone(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("UnitPhone: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' Example: UnitPhone("u4") = "x" stores "x" under Key("u4"). In Ind mode it also
            ' stores "x" under Key("u4", 1) in the rider phone table.
            Dim entryKey = Key(u)
            If Not _unitPhone.ContainsKey(entryKey) Then
                _unitPhone.Add(entryKey, value)
            Else
                _unitPhone(CStr(entryKey)) = value
            End If
            'For Individual sport set RiderPhone Collection----------------------------------------------
            If _type = "Ind" Then
                ' entryKey is reused for rider 1's key here, so after this line it no longer holds
                ' the unit key.
                entryKey = Key(u, 1)
                If Not _riderPhone.ContainsKey(entryKey) Then
                    _riderPhone.Add(entryKey, value)
                Else
                    _riderPhone(entryKey) = value
                End If
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("UnitPhone: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' A null or empty id gives "" without calling Key at all.
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u)
                If _unitPhone.ContainsKey(entryKey) Then
                    Return _unitPhone(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property


    Private Shared ReadOnly _unitEmail As New Dictionary(Of String, String)
    ''' <summary>
    ''' Works the same way as UnitPhone: the unit entry goes under Key(u), and in Ind mode a copy
    ''' goes to rider 1 in the rider email table.
    ''' </summary>
    Public Shared Property UnitEmail(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("UnitEmail: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = Key(u)
            If Not _unitEmail.ContainsKey(entryKey) Then
                _unitEmail.Add(entryKey, value)
            Else
                _unitEmail(CStr(entryKey)) = value
            End If
            'For Individual sport set RiderEmail Collection----------------------------------------------
            If _type = "Ind" Then
                ' The key switches to rider 1 of the same unit, and the unit entry above has
                ' already been written at this point.
                entryKey = Key(u, 1)
                If Not _riderEmail.ContainsKey(entryKey) Then
                    _riderEmail.Add(entryKey, value)
                Else
                    _riderEmail(CStr(entryKey)) = value
                End If
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("UnitEmail: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u)
                If _unitEmail.ContainsKey(entryKey) Then
                    Return _unitEmail(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _trainerName As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stores one trainer name per unit under Key(u). A first write with a null or empty value is
    ''' dropped and creates no entry. Once an entry exists, any later value, including an empty one,
    ''' overwrites it. Both cases read back as "" through the getter.
    ''' </summary>
    Public Shared Property TrainerName(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerName: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = Key(u)
            If Not _trainerName.ContainsKey(entryKey) Then
                ' Example with a new unit: setting "" stores nothing. After setting "A", a later
                ' "" replaces "A" with "", and the key stays in the table.
                If Not String.IsNullOrEmpty(value) Then
                    _trainerName.Add(entryKey, value)
                End If
            Else
                _trainerName(CStr(entryKey)) = value
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerName: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' A null or empty id returns "" before a key is built.
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u)
                If _trainerName.ContainsKey(entryKey) Then
                    Return _trainerName(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _trainerClub As New Dictionary(Of String, String)
    ''' <summary>
    ''' Follows the same write rule as TrainerName: an empty first value is skipped, and later
    ''' values of any kind replace the stored one.
    ''' </summary>
    Public Shared Property TrainerClub(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerClub: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = Key(u)
            If Not _trainerClub.ContainsKey(entryKey) Then
                ' Only a non-empty value creates an entry, so an unset club and one set to "" look
                ' the same to the getter.
                If Not String.IsNullOrEmpty(value) Then
                    _trainerClub.Add(entryKey, value)
                End If
            Else
                _trainerClub(CStr(entryKey)) = value
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerClub: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u)
                If _trainerClub.ContainsKey(entryKey) Then
                    Return _trainerClub(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _trainerLicence As New Dictionary(Of String, String)
    ''' <summary>
    ''' The licence uses the same Key(u) key and the same skip-empty-on-first-write rule as the
    ''' other trainer fields.
    ''' </summary>
    Public Shared Property TrainerLicence(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerLicence: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = Key(u)
            If Not _trainerLicence.ContainsKey(entryKey) Then
                If Not String.IsNullOrEmpty(value) Then
                    _trainerLicence.Add(entryKey, value)
                End If
            Else
                _trainerLicence(CStr(entryKey)) = value
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerLicence: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u)
                If _trainerLicence.ContainsKey(entryKey) Then
                    Return _trainerLicence(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _trainerAge As New Dictionary(Of String, String)
    ''' <summary>
    ''' Age is stored as a string under Key(u), with the same write rule as the other trainer
    ''' fields. The getter, however, handles a missing entry differently.
    ''' </summary>
    Public Shared Property TrainerAge(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerAge: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = Key(u)
            If Not _trainerAge.ContainsKey(entryKey) Then
                If Not String.IsNullOrEmpty(value) Then
                    _trainerAge.Add(entryKey, value)
                End If
            Else
                _trainerAge(CStr(entryKey)) = value
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerAge: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u)
                If _trainerAge.ContainsKey(entryKey) Then
                    Return _trainerAge(CStr(entryKey))
                Else
                    ' A unit with no stored age gives Nothing, not "". A null or empty id still
                    ' gives "". Callers have to handle both results.
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _trainerPhone As New Dictionary(Of String, String)
    ''' <summary>
    ''' The trainer phone follows the same pattern: it is keyed by Key(u), and an empty value is
    ''' skipped on the first write.
    ''' </summary>
    Public Shared Property TrainerPhone(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerPhone: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = Key(u)
            If Not _trainerPhone.ContainsKey(entryKey) Then
                If Not String.IsNullOrEmpty(value) Then
                    _trainerPhone.Add(entryKey, value)
                End If
            Else
                _trainerPhone(CStr(entryKey)) = value
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerPhone: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u)
                If _trainerPhone.ContainsKey(entryKey) Then
                    Return _trainerPhone(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _trainerEmail As New Dictionary(Of String, String)
    ''' <summary>
    ''' The trainer email follows the same pattern as the other trainer fields. An empty first value
    ''' leaves no entry, and a missing entry reads as "".
    ''' </summary>
    Public Shared Property TrainerEmail(ByVal u As String) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerEmail: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = Key(u)
            If Not _trainerEmail.ContainsKey(entryKey) Then
                If Not String.IsNullOrEmpty(value) Then
                    _trainerEmail.Add(entryKey, value)
                End If
            Else
                _trainerEmail(CStr(entryKey)) = value
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("TrainerEmail: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u)
                If _trainerEmail.ContainsKey(entryKey) Then
                    Return _trainerEmail(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

#End Region ' u.T.u.T.u.oProperty for Unit Table u.T.u.T.u.oP.u.T.u.T.u.T.uoP.u.T.u.T.u.T.uoP.u.T.u.T.u.T.uoP.u.T.u.T.u.T.uoP.u.T.u.T.u.T.uo

#Region "Rider Table properties-------------------------------------------------------------------"


    Private Shared ReadOnly _riderName As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stores rider names under Key(u, y), built from the unit id and the rider number y. In Ind
    ''' mode any rider write also overwrites the unit's name, whatever y is. For example, writing
    ''' rider 2 of a unit replaces the name stored for that unit.
    ''' </summary>
    Public Shared Property RiderName(ByVal u As String, ByVal y As Integer) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("RiderName: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' Key combines unit and rider, so the same unit with y = 1 and y = 2 gives two
            ' separate entries.
            Dim entryKey = Key(u, y)
            If Not _riderName.ContainsKey(entryKey) Then
                _riderName.Add(entryKey, value)
            Else
                _riderName(CStr(entryKey)) = value
            End If
            'For Individual sport set UnitName Collection----------------------------------------------------
            If _type = "Ind" Then
                ' entryKey is reused for the unit key, replacing the rider key built above.
                entryKey = Key(u)
                If Not _unitName.ContainsKey(entryKey) Then
                    _unitName.Add(entryKey, value)
                Else
                    _unitName(CStr(entryKey)) = value
                End If
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("RiderName: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' A null or empty id returns "" before any key is built, so y is ignored in that case.
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u, y)
                If _riderName.ContainsKey(entryKey) Then
                    Return _riderName(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _riderClub As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stores clubs per rider under Key(u, y). In Ind mode the value is also copied into the unit
    ''' club table, which is the reverse of the copy that UnitClub's setter makes to rider 1.
    ''' </summary>
    Public Shared Property RiderClub(ByVal u As String, ByVal y As Integer) As String
        Set(ByVal value As String)
            'GUARD statements-----------------------------------------------------------------------------------------------------------------------
            If tpAutoTest Then
                ' This guard only warns in test mode. A numeric id is still stored below.
                If IsNumeric(u) Then
                    MsgBox("RiderClub: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            'Set Rider entry in riderClub table------------------------------------------------------------------------------------------------------
            Dim entryKey = Key(u, y)
            If Not _riderClub.ContainsKey(entryKey) Then
                _riderClub.Add(entryKey, value)
            Else
                _riderClub(CStr(entryKey)) = value
            End If
            'For Individual sport set UnitClub Collection----------------------------------------------
            If _type = "Ind" Then
                ' The unit entry is overwritten for any y in Ind mode, not only for rider 1.
                entryKey = Key(u)
                If Not _unitClub.ContainsKey(entryKey) Then
                    _unitClub.Add(entryKey, value)
                Else
                    _unitClub(CStr(entryKey)) = value
                End If
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("RiderClub: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u, y)
                If _riderClub.ContainsKey(entryKey) Then
                    Return _riderClub(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Private Shared ReadOnly _riderLicence As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stores the licence per rider under Key(u, y). Unlike name and club, it does no Ind
    ''' mirroring, so nothing changes at unit level.
    ''' </summary>
    Public Shared Property RiderLicence(ByVal u As String, ByVal y As Integer) As String
        Set(ByVal value As String)
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("RiderLicence: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            Dim entryKey = Key(u, y)
            If Not _riderLicence.ContainsKey(entryKey) Then
                _riderLicence.Add(entryKey, value)
            Else
                _riderLicence(CStr(entryKey)) = value
            End If
        End Set
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("RiderLicence: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            ' A null or empty id gives "" and skips the lookup.
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u, y)
                If _riderLicence.ContainsKey(entryKey) Then
                    Return _riderLicence(CStr(entryKey))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property


    Private Shared ReadOnly _riderAge As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stores age per rider under Key(u, y) as a string. Unlike the trainer fields, the setter also
    ''' stores null or empty values, so an explicit empty age creates an entry that reads back as
    ''' empty.
    ''' </summary>
    Public Shared Property RiderAge(ByVal u As String, ByVal y As Integer) As String
        Get
            If tpAutoTest Then
                If IsNumeric(u) Then
                    MsgBox("RiderAge: UnitID is NOT prefixed with a 'u'")
                End If
            End If
            If u = Nothing Or u = "" Then
                Return ""
            Else
                Dim entryKey = Key(u, y)
                If _riderAge.ContainsKey(entryKey) Then
                    Return _riderAge(CStr(entryKey))
                Else
                    ' A rider with no stored age gives Nothing, matching TrainerAge rather than
                    ' the "" that the other rider getters give.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' In test mode a purely numeric u only raises a message box. The call still goes on and stores under
            ' whatever key Comp.Key builds, so the unprefixed value is not rejected.
            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderAge: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            ' Built with the same Key(u, y) call the getter uses, so a value written here is found
            ' by RiderAge(u, y).
            itemKey = Comp.Key(u, y)

            ' Adds or updates, so a second write for the same rider replaces the first. For
            ' example, writing "12" and then "13" leaves "13".
            If (Not (_riderAge.ContainsKey(itemKey))) Then
                _riderAge.Add(itemKey, value)
            Else
                _riderAge(itemKey) = value
            End If

        End Set

    End Property

#End Region ' r.T.r.T.r.oP.r.T.r.T.r.oProperty for Rider Table r.T.r.oP.r.T.r.T.r.T.roP.r.T.r.T.r.T.roP.r.T.r.T.r.T.roP.r.T.r.T.r.T.roP.r.T.r.T.r.T.ro


#End Region ' u.T.u.T.u.oProperty for Unit Table u.T.u.T.u.oP.u.T.u.T.u.T.uoP.u.T.u.T.u.T.uoP.u.T.u.T.u.T.uoP.u.T.u.T.u.T.uoP.u.T.u.T.u.T.uo

End Class
