' Holds the shared state of a competition's heats, draws and the results imported or entered for
' each session, as static dictionaries keyed by strings that Key builds from session, heat, line,
' race or unit values. Most properties share one pattern: the getter returns a fixed default (0,
' "", Nothing, False or NotOpenedYet) for an absent key without adding it, and the setter inserts
' on the first write and overwrites after that. Results are stored per unit, not per position. The
' positional overloads first turn a session, heat and line into a unit through Draw, or through
' OssDraw for legacy writes, and then use the same unit-keyed store as the unit overloads, so both
' read and write the same entries. The two ClearComp460 subs restore the defaults for the draw and
' finals settings, and the Reset subs replace whole stores with a caller's dictionary.
Partial Public NotInheritable Class Comp

    'Heats and Draws

    Public Shared Function DrawIsNotEmpty() As Boolean
        ' Walks every session, heat and line in 1-based order and returns True at the first
        ' position that has either a nonzero draw number or a non-empty unit. Control reaches the
        ' final False only when no position has either. With NumSessions = 0, or with heats that
        ' have no lines, the loops never run and the draw counts as empty.
        For s = 1 To NumSessions
            For h = 1 To NumHeats(s)
                For r = 1 To NumLines(s, h)
                    If DrawNumber(s, h, r) <> 0 Then Return True
                    If Draw(s, h, r) <> "" Then Return True
                Next
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Does a two-step lookup: the position key gives the unit through _draw, and the unit gives
    ''' the name through _unitName. A failure at either step yields "", so a caller cannot tell an
    ''' undrawn position from a drawn unit that has no name. Unlike OssUnitName, it reads _draw
    ''' directly and has no special text for "uTB".
    ''' </summary>
    Public Shared Function DrawName(s As Integer, h As Integer, l As Integer) As String
        Dim keyX As String = Key(s, h, l)
        If _draw.ContainsKey(keyX) Then
            Dim unit As String = _draw.Item(keyX)
            If _unitName.ContainsKey(unit) Then
                Return _unitName.Item(unit)
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Adds up the line counts of all heats in session s. For example, three heats with 6, 6 and 5
    ''' lines give 17. A session with no heats gives 0.
    ''' </summary>
    Public Shared Function TotNumLines(s As Integer) As Integer
        Dim TotalLines As Integer = 0
        For h = 1 To NumHeats(s)
            TotalLines += NumLines(s, h)
        Next
        Return TotalLines
    End Function

    ''' <summary>
    ''' Follows the same position-to-unit path as DrawName, but the second lookup goes to
    ''' _nationality. A position missing from _draw is treated as an internal error: a message box
    ''' is shown and control falls through to Return Nothing. A drawn unit that has no nationality
    ''' returns "" instead, so callers can get either Nothing or "".
    ''' </summary>
    Public Shared Function DrawFlag(s As Integer, h As Integer, l As Integer) As String
        Dim keyX As String = Key(s, h, l)
        If _draw.ContainsKey(keyX) Then
            Dim unit As String = _draw.Item(keyX)
            If _nationality.ContainsKey(unit) Then
                Return _nationality.Item(unit)
            Else
                Return ""
            End If
        Else
            MsgBox("Internal Error! _draw does not have a key = " & keyX)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Reports whether every line of every heat in session 1 holds a unit that has a draw number;
    ''' other sessions are not examined. When DrawMode is anything other than "IMGADraw", the check
    ''' does not apply and the result is True straight away. The test-mode message appears only when
    ''' tpAutoTest is set.
    ''' </summary>
    Public Shared Function AllDrawNumbersAssigned() As Boolean
        If DrawMode <> "IMGADraw" Then
            If tpAutoTest Then MsgBox("We should not ask for this if this comp does not use IMGADraw")
            Return True
        End If

        For h = 1 To NumHeats(1)
            For l = 1 To NumLines(1, h)
                ' Draw(1, h, l) gives the unit at the position and UnitDrawNumber gives that
                ' unit's number. A null or empty number at any position ends the scan with False.
                If String.IsNullOrEmpty(UnitDrawNumber(Draw(1, h, l))) Then
                    Return False
                End If
            Next
        Next

        Return True
    End Function

    ''' <summary>
    ''' Empties the heat counts, line counts, draw and draw numbers before a new draw is built.
    ''' After this call DrawName returns "" and DrawFlag reports a missing key for every position
    ''' until _draw is filled again. _unitName and _nationality are not touched here, so unit names
    ''' and nationalities survive the clear.
    ''' </summary>
    Public Shared Sub ClearComp460_Form4()
        DataPanelStateHighForm3 = False
        _numHeats.Clear()
        _numLines.Clear()
        _drawNumber.Clear()   'used in comp460-SPF
        _draw.Clear()         'was grid7 in comp460, used in comp464-Online
        _drawMode = Nothing   'used in comp460-SPF

        _imgaDrawPartsDone = 0

        _assistantRefereesType.Clear()
        _arenaPartyType.Clear()
    End Sub

    Private Shared _DataPanelStateHighForm5 As Boolean
    'Semi-Final and Final configuration
    Public Shared Property DataPanelStateHighForm5() As Boolean     'Use highest Id used in Panel QUALIFICATION, result for data entry state
        Get
            Return _DataPanelStateHighForm5
        End Get
        Set(DPS As Boolean)
            _DataPanelStateHighForm5 = DPS
        End Set
    End Property

    Private Shared _sfAndOrFinalConfigHaveBeenUpdated As Boolean
    ''' <summary>
    ''' Only stores the flag. In this class the only other write is in ClearComp460_Form5, which
    ''' sets it back to False.
    ''' </summary>
    Public Shared Property SfAndOrFinalConfigHaveBeenUpdated() As Boolean     'This data may have been changed
        Get
            Return _sfAndOrFinalConfigHaveBeenUpdated
        End Get
        Set(uc As Boolean)
            _sfAndOrFinalConfigHaveBeenUpdated = uc
        End Set
    End Property

    Private Shared _lowerFinals As Boolean
    '[bracket-NumHeats-LowerFinals], when changed false->true will require a change for NumHeats
    Public Shared Property LowerFinals() As Boolean     'Broken into upper and lower finals
        Get
            Return _lowerFinals
        End Get
        Set(lf As Boolean)
            _lowerFinals = lf
        End Set
    End Property

    Private Shared _numUpperFinals As Integer
    '[numHeats-NumHeats], (upper)
    Public Shared Property NumUpperFinals() As Integer     'Used if LowerFinals = true
        Get
            Return _numUpperFinals
        End Get
        Set(nuf As Integer)
            _numUpperFinals = nuf
        End Set
    End Property

    Private Shared _numLowerFinals As Integer
    '[numHeats-NumHeats], (lower)
    Public Shared Property NumLowerFinals() As Integer     'Used if LowerFinals = true
        Get
            Return _numLowerFinals
        End Get
        Set(nlf As Integer)
            _numLowerFinals = nlf
        End Set
    End Property

    Private Shared _b_FinalNum As Integer
    '[bracket-DrawUnits]
    Public Shared Property B_FinalNum() As Integer     'Used if LowerFinals = false
        Get
            Return _b_FinalNum
        End Get
        Set(FD As Integer)
            _b_FinalNum = FD
        End Set
    End Property

    Private Shared _finalCheckForTieBreaks As Boolean
    Public Shared Property FinalCheckForTieBreaks As Boolean
        Get
            Return _finalCheckForTieBreaks
        End Get
        Set(value As Boolean)
            _finalCheckForTieBreaks = value
        End Set
    End Property


    ''' <summary>
    ''' Puts the semi-final and final settings back to their defaults: no lower finals, one upper
    ''' final, zero lower finals, B_FinalNum of 2 and no tie-break check. The first line goes
    ''' through the property setter and the rest write the backing fields directly. Both paths store
    ''' the same value, because these setters only assign.
    ''' </summary>
    Public Shared Sub ClearComp460_Form5()
        DataPanelStateHighForm5 = False  'Highest Panel Name just initialized
        _sfAndOrFinalConfigHaveBeenUpdated = False
        _lowerFinals = False
        _numUpperFinals = 1
        _numLowerFinals = 0
        _b_FinalNum = 2      'Default, otherwise replacing the constant from SfNum
        _finalCheckForTieBreaks = False
    End Sub

    Private Shared _DataPanelStateHighForm6 As Boolean
    Public Shared Property DataPanelStateHighForm6() As Boolean     'Use highest Id used in Panel QUALIFICATION, result for data entry state
        Get
            Return _DataPanelStateHighForm6
        End Get
        Set(DPS As Boolean)
            _DataPanelStateHighForm6 = DPS
        End Set
    End Property

    Private Shared _ossStatus As Integer
    Public Shared Property OssStatus As Integer   'CompOssStatus = 0,1
        Get
            Return _ossStatus
        End Get
        Set(wc As Integer)
            _ossStatus = wc
        End Set
    End Property

    ''' <summary>
    ''' Holds the heat count per session for the Oss data, keyed by Key(s). It is a separate store
    ''' from _numHeats, which ResetNumHeats replaces, so writing one leaves the other unchanged.
    ''' </summary>
    Private Shared _ossNumHeats As New Dictionary(Of String, Integer)
    Public Shared Property OssNumHeats(s As Integer) As Integer   'Input when preparing, imported here when completing
        Get
            ' The getter gives 0 for a session that has never been set and adds no entry on a
            ' read. The setter below adds the key on the first write and overwrites it after that.
            Dim keyX As String = Key(s)
            If _ossNumHeats.ContainsKey(keyX) Then
                Return _ossNumHeats.Item(keyX)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim keyX As String = Key(s)
            If Not _ossNumHeats.ContainsKey(keyX) Then
                _ossNumHeats.Add(keyX, value)
            Else
                _ossNumHeats.Item(keyX) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keyed by session alone. OsxNumRaces, below, keeps a race count per session and heat in a
    ''' different store, so the two can hold different numbers.
    ''' </summary>
    Private Shared _ossNumRaces As New Dictionary(Of String, Integer)
    Public Shared Property OssNumRaces(s As Integer) As Integer   'Input when preparing if multiple heats, imported here when completing
        Get
            Dim keyX As String = Key(s)
            If _ossNumRaces.ContainsKey(keyX) Then
                Return _ossNumRaces.Item(keyX)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim keyX As String = Key(s)
            If Not _ossNumRaces.ContainsKey(keyX) Then
                _ossNumRaces.Add(keyX, value)
            Else
                _ossNumRaces.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _osxNumRaces As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Keyed by session and heat. ResetOsxNumRaces replaces this whole store at once, dropping any
    ''' heat that is not in the new values.
    ''' </summary>
    Public Shared Property OsxNumRaces(s As Integer, h As Integer) As Integer   'Input when preparing / Completing in online form
        Get
            Dim keyX As String = Key(s, h)
            If _osxNumRaces.ContainsKey(keyX) Then
                Return _osxNumRaces.Item(keyX)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim keyX As String = Key(s, h)
            If Not _osxNumRaces.ContainsKey(keyX) Then
                _osxNumRaces.Add(keyX, value)
            Else
                _osxNumRaces.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossNumLines As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Keyed by session and heat, and reads 0 for a heat never written. A loop that uses this as
    ''' its upper bound therefore runs no lines for an unknown heat.
    ''' </summary>
    Public Shared Property OssNumLines(s As Integer, h As Integer) As Integer    'for completing, it can be collected using h=1 for the 1st heat
        Get
            Dim keyX As String = Key(s, h)
            If _ossNumLines.ContainsKey(keyX) Then
                Return _ossNumLines.Item(keyX)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim keyX As String = Key(s, h)
            If Not _ossNumLines.ContainsKey(keyX) Then
                _ossNumLines.Add(keyX, value)
            Else
                _ossNumLines.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossHS As New Dictionary(Of String, M14.HeatStatus)
    ''' <summary>
    ''' A heat that has never been written reads as HeatStatus.NotOpenedYet rather than raising.
    ''' Until a status is set, every heat in every session looks unopened. The backing store is
    ''' typed M14.HeatStatus and the property HeatStatus, and values pass through unchanged.
    ''' </summary>
    Public Shared Property OssHS(s As Integer, h As Integer) As HeatStatus  'OSS Heat Status
        Get
            Dim keyX As String = Key(s, h)
            If _ossHS.ContainsKey(keyX) Then
                Return _ossHS.Item(keyX)
            Else
                Return HeatStatus.NotOpenedYet
            End If
        End Get
        Set(value As HeatStatus)
            Dim keyX As String = Key(s, h)
            If Not _ossHS.ContainsKey(keyX) Then
                _ossHS.Add(keyX, value)
            Else
                _ossHS.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossRS As New Dictionary(Of String, M14.RaceStatus)
    ''' <summary>
    ''' Works like OssHS but with a three-part key of session, heat and race. Any race never written
    ''' reads as RaceStatus.NotOpenedYet.
    ''' </summary>
    Public Shared Property OssRS(s As Integer, h As Integer, r As Integer) As RaceStatus  'OSS Race Status
        Get
            Dim keyX As String = Key(s, h, r)
            If _ossRS.ContainsKey(keyX) Then
                Return _ossRS.Item(keyX)
            Else
                Return RaceStatus.NotOpenedYet
            End If
        End Get
        Set(value As RaceStatus)
            Dim keyX As String = Key(s, h, r)
            If Not _ossRS.ContainsKey(keyX) Then
                _ossRS.Add(keyX, value)
            Else
                _ossRS.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossRaces As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by session and race, with no heat. Unlike most string getters here, an unset entry
    ''' returns Nothing rather than "".
    ''' </summary>
    Public Shared Property OssRaces(s As Integer, r As Integer) As String 'Finals input when preparing for advanced races mode
        Get
            Dim keyX As String = Key(s, r)
            If _ossRaces.ContainsKey(keyX) Then
                Return _ossRaces.Item(keyX)
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(s, r)
            If Not _ossRaces.ContainsKey(keyX) Then
                _ossRaces.Add(keyX, value)
            Else
                _ossRaces.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _osxAdvancedRacesMode As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Keyed by a single integer x and False unless set. Reading does not create an entry, so a
    ''' store that has never been written stays empty.
    ''' </summary>
    Public Shared Property OsxAdvancedRacesMode(x As Integer) As Boolean ' Finals input when preparing
        Get
            Dim keyX As String = Key(x)
            If _osxAdvancedRacesMode.ContainsKey(keyX) Then
                Return _osxAdvancedRacesMode.Item(keyX)
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim keyX As String = Key(x)
            If Not _osxAdvancedRacesMode.ContainsKey(keyX) Then
                _osxAdvancedRacesMode.Add(keyX, value)
            Else
                _osxAdvancedRacesMode.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _osxRaces As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by session, heat and race, and "" when unset. ResetOsxRaces replaces the whole store,
    ''' so values set here are lost on the next reset.
    ''' </summary>
    Public Shared Property OsxRaces(s As Integer, h As Integer, r As Integer) As String 'Finals input, not imported, when completing
        Get
            Dim keyX As String = Key(s, h, r)
            If _osxRaces.ContainsKey(keyX) Then
                Return _osxRaces.Item(keyX)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(s, h, r)
            If Not _osxRaces.ContainsKey(keyX) Then
                _osxRaces.Add(keyX, value)
            Else
                _osxRaces.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossDraw As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keeps the unit at each position of the Oss draw, apart from _draw. The legacy branch of each
    ''' positional result setter below reads this to decide which unit a value is stored under.
    ''' </summary>
    Public Shared Property OssDraw(s As Integer, h As Integer, l As Integer) As String    'for completing
        Get
            Dim keyX As String = Key(s, h, l)
            If _ossDraw.ContainsKey(keyX) Then
                Return _ossDraw.Item(keyX)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(s, h, l)
            If Not _ossDraw.ContainsKey(keyX) Then
                _ossDraw.Add(keyX, value)
            Else
                _ossDraw.Item(keyX) = value
            End If
        End Set
    End Property

    Public Shared Property OssUnitName(s As Integer, h As Integer, l As Integer) As String    'for completing
        Get
            Dim unit As String = Draw(s, h, l)
            If unit = Nothing Or unit = "" Then Return ""
            If unit = "uTB" Then Return "Unresolved TB"
            If _unitName.ContainsKey(unit) Then
                Return _unitName.Item(unit)
            Else
                Return ""        ' e.g. Bye this may be ok.
            End If
        End Get
        Set(value As String)
            ' Unlike the getter, the setter does not screen out an empty or missing unit. The
            ' position should already hold a unit in the draw before a name is written through it.
            Dim unit As String = Draw(s, h, l)
            If Not _unitName.ContainsKey(unit) Then
                _unitName.Add(unit, value)
            Else
                _unitName.Item(unit) = value
            End If
        End Set
    End Property

    Private Shared _ossRRE As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by unit, session and race, with no heat, so a unit's value for race r is the same
    ''' whichever heat it is read from.
    ''' </summary>
    Public Shared Property OssRRE(u As String, s As Integer, r As Integer) As String   'for completing
        Get
            Dim keyX As String = Key(u, s, r)
            If _ossRRE.ContainsKey(keyX) Then
                Return _ossRRE.Item(keyX)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(u, s, r)
            If Not _ossRRE.ContainsKey(keyX) Then
                _ossRRE.Add(keyX, value)
            Else
                _ossRRE.Item(keyX) = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter always resolves the unit through Draw, and the setter uses OssDraw when legacy is
    ''' True. For example, if Draw(1, 2, 4) is "U7", then OssRRE(1, 2, 3, 4) reads Key("U7", 1, 3),
    ''' the same entry as OssRRE("U7", 1, 3).
    ''' </summary>
    Public Shared Property OssRRE(s As Integer, h As Integer, r As Integer, l As Integer, Optional legacy As Boolean = False) As String
        Get
            Dim u As String = Draw(s, h, l)
            ' A position with no unit returns "" at once, so an undrawn line never looks up a key
            ' built from an empty unit.
            If u = Nothing Or u = "" Then Return ""
            Dim keyX As String = Key(u, s, r)
            If _ossRRE.ContainsKey(keyX) Then
                Return _ossRRE.Item(keyX)
            Else
                Return "" ' e.g. Bye this may be ok.
            End If
        End Get
        Set(value As String)
            Dim u As String = Nothing
            ' With legacy True the key follows the unit that the Oss draw holds at this position,
            ' not the unit in Draw. A value written this way is read back by the getter only if
            ' Draw holds the same unit there.
            If legacy Then u = OssDraw(s, h, l) Else u = Draw(s, h, l)
            Dim keyX As String = Key(u, s, r)
            If Not _ossRRE.ContainsKey(keyX) Then
                _ossRRE.Add(keyX, value)
            Else
                _ossRRE.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossTRRE As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by position (session, heat, line), not by unit. Unlike OssRRE, it stays with the line
    ''' if a different unit is later drawn there.
    ''' </summary>
    Public Shared Property OssTRRE(s As Integer, h As Integer, l As Integer) As String    'Either on the Record Sheet or Entered here
        Get
            Dim keyX As String = Key(s, h, l)               'for completing
            If _ossTRRE.ContainsKey(keyX) Then
                Return _ossTRRE.Item(keyX)
            Else
                Return ""       ' e.g. Bye this may be ok.
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(s, h, l)
            If Not _ossTRRE.ContainsKey(keyX) Then
                _ossTRRE.Add(keyX, value)
            Else
                _ossTRRE.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossRRS As New Dictionary(Of String, String)
    ''' <summary>
    ''' Uses the same key shape as OssRRE (unit, session, race) but a separate store. One unit can
    ''' therefore hold both values for the same race without collision.
    ''' </summary>
    Public Shared Property OssRRS(u As String, s As Integer, r As Integer) As String    'for completing
        Get
            Dim keyX As String = Key(u, s, r)
            If _ossRRS.ContainsKey(keyX) Then
                Return _ossRRS.Item(keyX)
            Else
                Return ""       ' Bye is possible, hence can return ""
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(u, s, r)
            If Not _ossRRS.ContainsKey(keyX) Then
                _ossRRS.Add(keyX, value)
            Else
                _ossRRS.Item(keyX) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves the unit the same way as the positional OssRRE: Draw for reads, and OssDraw or Draw
    ''' for writes depending on legacy. h and l only choose the unit, and r goes into the key.
    ''' </summary>
    Public Shared Property OssRRS(s As Integer, h As Integer, r As Integer, l As Integer, Optional legacy As Boolean = False) As String
        Get
            Dim u As String = Draw(s, h, l)
            If u = Nothing Or u = "" Then Return ""
            Dim keyX As String = Key(u, s, r)
            If _ossRRS.ContainsKey(keyX) Then
                Return _ossRRS.Item(keyX)
            Else
                Return "" ' e.g. Bye this may be ok.
            End If
        End Get
        Set(value As String)
            Dim u As String = Nothing
            If legacy Then u = OssDraw(s, h, l) Else u = Draw(s, h, l)
            Dim keyX As String = Key(u, s, r)
            If Not _ossRRS.ContainsKey(keyX) Then
                _ossRRS.Add(keyX, value)
            Else
                _ossRRS.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossUsePP As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Keyed by session and heat. It reads False for any heat never written, so that heat is
    ''' treated as not using it.
    ''' </summary>
    Public Shared Property OssUsePP(s As Integer, h As Integer) As Boolean        'used in comp? Y/N (for any unit in the heat)
        Get
            Dim keyX As String = Key(s, h)                  'for completing
            If _ossUsePP.ContainsKey(keyX) Then
                Return _ossUsePP.Item(keyX)
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim keyX As String = Key(s, h)
            If Not _ossUsePP.ContainsKey(keyX) Then
                _ossUsePP.Add(keyX, value)
            Else
                _ossUsePP.Item(keyX) = value
            End If
        End Set
    End Property


    Private Shared _ossPP As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by unit and session only, with one value per unit per session. Every heat of the
    ''' session that contains the unit sees the same value.
    ''' </summary>
    Public Shared Property OssPP(u As String, s As Integer) As String  'for completing
        Get
            Dim keyX As String = Key(u, s)
            If _ossPP.ContainsKey(keyX) Then
                Return _ossPP.Item(keyX)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(u, s)
            If Not _ossPP.ContainsKey(keyX) Then
                _ossPP.Add(keyX, value)
            Else
                _ossPP.Item(keyX) = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' h and l serve only to find the unit. For example, if Draw(2, 1, 3) is "U7", both OssPP(2, 1,
    ''' 3) and OssPP("U7", 2) use Key("U7", 2), and a unit drawn in two heats of one session shares
    ''' a single entry.
    ''' </summary>
    Public Shared Property OssPP(s As Integer, h As Integer, l As Integer, Optional legacy As Boolean = False) As String
        Get
            Dim u As String = Draw(s, h, l)
            If u = Nothing Or u = "" Then Return ""
            Dim keyX As String = Key(u, s)
            If _ossPP.ContainsKey(keyX) Then
                Return _ossPP.Item(keyX)
            Else
                Return "" ' This can occur if no result is expected
            End If
        End Get
        Set(value As String)
            Dim u As String = Nothing
            If legacy Then u = OssDraw(s, h, l) Else u = Draw(s, h, l)
            Dim keyX As String = Key(u, s)
            If Not _ossPP.ContainsKey(keyX) Then
                _ossPP.Add(keyX, value)
            Else
                _ossPP.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossTotal As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by unit and session. OssGTorTotal reads this store directly when hasGT(s) is False.
    ''' </summary>
    Public Shared Property OssTotal(u As String, s As Integer) As String  'for completing
        Get
            Dim keyX As String = Key(u, s)
            If _ossTotal.ContainsKey(keyX) Then
                Return _ossTotal.Item(keyX)
            Else
                Return ""      '  may not be null
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(u, s)
            If Not _ossTotal.ContainsKey(keyX) Then
                _ossTotal.Add(keyX, value)
            Else
                _ossTotal.Item(keyX) = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the same resolution as the other positional overloads. An undrawn position and a
    ''' unit without a total both read as "", so the two cases cannot be told apart from the result.
    ''' </summary>
    Public Shared Property OssTotal(s As Integer, h As Integer, l As Integer, Optional legacy As Boolean = False) As String
        Get
            Dim u As String = Draw(s, h, l)
            If u = Nothing Or u = "" Then Return ""
            Dim keyX As String = Key(u, s)
            If _ossTotal.ContainsKey(keyX) Then
                Return _ossTotal.Item(keyX)
            Else
                Return "" ' This CAN  occur. e.g. if unit numbers are not yet assigned. 
            End If
        End Get
        Set(value As String)
            Dim u As String = Nothing
            If legacy Then u = OssDraw(s, h, l) Else u = Draw(s, h, l)
            Dim keyX As String = Key(u, s)
            If Not _ossTotal.ContainsKey(keyX) Then
                _ossTotal.Add(keyX, value)
            Else
                _ossTotal.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossCF As New Dictionary(Of String, String)
    ''' <summary>
    ''' Ranks are kept as strings keyed by unit and session. Any ordering is done by whoever
    ''' compares the strings, not by this store.
    ''' </summary>
    Public Shared Property OssCF(u As String, s As Integer) As String   'for completing   This is the rank
        Get
            Dim keyX As String = Key(u, s)
            If _ossCF.ContainsKey(keyX) Then
                Return _ossCF.Item(keyX)
            Else
                Return ""   ' e.g. Bye this may be ok    "" is used for sorting alphabeticaly
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(u, s)
            If Not _ossCF.ContainsKey(keyX) Then
                _ossCF.Add(keyX, value)
            Else
                _ossCF.Item(keyX) = value
            End If
        End Set
    End Property
    Public Shared Property OssCF(s As Integer, h As Integer, l As Integer, Optional legacy As Boolean = False) As String    'This is the rank
        Get
            Dim u As String = Draw(s, h, l)
            If u = Nothing Or u = "" Then Return ""
            Dim keyX As String = Key(u, s)
            If _ossCF.ContainsKey(keyX) Then    'All Units may not appear
                Return _ossCF.Item(keyX)
            Else
                Return "" ' e.g. Bye this may be ok.
            End If
        End Get
        Set(value As String)
            Dim u As String = Nothing
            If legacy Then u = OssDraw(s, h, l) Else u = Draw(s, h, l)
            Dim keyX As String = Key(u, s)
            If Not _ossCF.ContainsKey(keyX) Then
                _ossCF.Add(keyX, value)
            Else
                _ossCF.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossGT As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by unit and session. OssGTorTotal reads this store when hasGT(s) is True.
    ''' </summary>
    Public Shared Property OssGT(u As String, s As Integer) As String  'for completing, not used in Finals.
        Get
            Dim keyX As String = Key(u, s)
            If _ossGT.ContainsKey(keyX) Then
                Return _ossGT.Item(keyX)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(u, s)
            If Not _ossGT.ContainsKey(keyX) Then
                _ossGT.Add(keyX, value)
            Else
                _ossGT.Item(keyX) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same resolution as the other positional overloads. A legacy write keys by the
    ''' Oss draw's unit at the position.
    ''' </summary>
    Public Shared Property OssGT(s As Integer, h As Integer, l As Integer, Optional legacy As Boolean = False) As String
        Get
            Dim u As String = Draw(s, h, l)
            If u = Nothing Or u = "" Then Return ""
            Dim keyX As String = Key(u, s)
            If _ossGT.ContainsKey(keyX) Then
                Return _ossGT.Item(keyX)
            Else
                Return "" ' e.g. Bye this may be ok.
            End If
        End Get
        Set(value As String)
            Dim u As String = Nothing
            If legacy Then u = OssDraw(s, h, l) Else u = Draw(s, h, l)
            Dim keyX As String = Key(u, s)
            If Not _ossGT.ContainsKey(keyX) Then
                _ossGT.Add(keyX, value)
            Else
                _ossGT.Item(keyX) = value
            End If
        End Set
    End Property

    Private Shared _ossPos As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by unit and session. Like the other unit-keyed stores here, it returns "" for a unit
    ''' with no entry, so a missing value is never Nothing.
    ''' </summary>
    Public Shared Property OssPos(u As String, s As Integer) As String  'for completing
        Get
            Dim keyX As String = Key(u, s)
            If _ossPos.ContainsKey(keyX) Then
                Return _ossPos.Item(keyX)
            Else
                Return ""   ' e.g. Bye this may be ok
            End If
        End Get
        Set(value As String)
            Dim keyX As String = Key(u, s)
            If Not _ossPos.ContainsKey(keyX) Then
                _ossPos.Add(keyX, value)
            Else
                _ossPos.Item(keyX) = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the same resolution as the other positional overloads. An empty position returns ""
    ''' before any lookup.
    ''' </summary>
    Public Shared Property OssPos(s As Integer, h As Integer, l As Integer, Optional legacy As Boolean = False) As String
        Get
            Dim u As String = Draw(s, h, l)
            If u = Nothing Or u = "" Then Return ""
            Dim keyX As String = Key(u, s)
            If _ossPos.ContainsKey(keyX) Then
                Return _ossPos.Item(keyX)
            Else
                Return "" ' This CAN  occur. e.g. if unit numbers are not yet assigned. 
            End If
        End Get
        Set(value As String)
            Dim u As String = Nothing
            If legacy Then u = OssDraw(s, h, l) Else u = Draw(s, h, l)
            Dim keyX As String = Key(u, s)
            If Not _ossPos.ContainsKey(keyX) Then
                _ossPos.Add(keyX, value)
            Else
                _ossPos.Item(keyX) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sums the line counts over the heats of session s. For example, four heats of 8 lines give
    ''' 32. A session with no heats gives 0.
    ''' </summary>
    Public Shared Function NumTPI(s As Integer) As Integer
        Dim x As Integer = 0
        For h = 1 To NumHeats(s)
            x += NumLines(s, h) 'assume not zero
        Next
        Return x
    End Function

    ''' <summary>
    ''' Picks one store by hasGT(s): _ossGT when True, otherwise _ossTotal. There is no fallback to
    ''' the other store, so "" can mean the chosen store lacks the unit even though the other store
    ''' has a value for it.
    ''' </summary>
    Public Shared Function OssGTorTotal(u As String, s As Integer) As String 'for completing
        Dim keyX As String = Key(u, s)
        If hasGT(s) Then
            If _ossGT.ContainsKey(keyX) Then Return _ossGT.Item(keyX) Else Return ""
        Else
            If _ossTotal.ContainsKey(keyX) Then Return _ossTotal.Item(keyX) Else Return ""
        End If
    End Function
    ''' <summary>
    ''' Resolves the unit through Draw first and returns "" for an empty position. It then makes the
    ''' same hasGT(s) choice as the unit overload, with no fallback between the two stores.
    ''' </summary>
    Public Shared Function OssGTorTotal(s As Integer, h As Integer, l As Integer) As String
        ' Extensive usage in Finals report
        Dim u As String = Draw(s, h, l)
        If u = Nothing Or u = "" Then Return ""
        Dim keyX As String = Key(u, s)
        If hasGT(s) Then
            If _ossGT.ContainsKey(keyX) Then    'All Units may not appear. This can happen in incomplete finals.
                Return _ossGT.Item(keyX)
            Else
                Return "" ' e.g. Could be DSQ or wd.
            End If
        Else
            If _ossTotal.ContainsKey(keyX) Then
                Return _ossTotal.Item(keyX)
            Else
                Return ""
            End If
        End If

    End Function

    ''' <summary>
    ''' Clears _numHeats and refills it with a copy of every entry in newValues. The existing
    ''' Dictionary object is kept, so other code holding a reference to it sees the new contents.
    ''' Keys must already be in the form Key builds, or later lookups will not find them. An empty
    ''' newValues leaves the store empty.
    ''' </summary>
    Public Shared Sub ResetNumHeats(newValues As Dictionary(Of String, Integer))
        _numHeats.Clear()
        For Each kvp In newValues
            _numHeats.Add(kvp.Key, kvp.Value)
        Next
    End Sub
    ''' <summary>
    ''' Uses the same clear-and-refill as ResetNumHeats. Every session and heat missing from
    ''' newValues reads 0 afterwards through OsxNumRaces.
    ''' </summary>
    Public Shared Sub ResetOsxNumRaces(newValues As Dictionary(Of String, Integer))
        _osxNumRaces.Clear()
        For Each kvp In newValues
            _osxNumRaces.Add(kvp.Key, kvp.Value)
        Next
    End Sub

    ''' <summary>
    ''' Uses the same clear-and-refill as ResetNumHeats, so the per-heat line counts become exactly
    ''' those in newValues.
    ''' </summary>
    Public Shared Sub ResetNumLines(newValues As Dictionary(Of String, Integer))
        _numLines.Clear()
        For Each kvp In newValues
            _numLines.Add(kvp.Key, kvp.Value)
        Next
    End Sub
    ''' <summary>
    ''' Replaces the whole position-to-unit map. DrawName and DrawFlag read _draw, so their results
    ''' follow the new entries at once, and positions missing from newValues become empty.
    ''' </summary>
    Public Shared Sub ResetDraw(newValues As Dictionary(Of String, String))
        _draw.Clear()
        For Each kvp In newValues
            _draw.Add(kvp.Key, kvp.Value)
        Next
    End Sub
    ''' <summary>
    ''' Uses the same clear-and-refill. Any race missing from newValues reads "" afterwards through
    ''' OsxRaces.
    ''' </summary>
    Public Shared Sub ResetOsxRaces(newValues As Dictionary(Of String, String))
        _osxRaces.Clear()
        For Each kvp In newValues
            _osxRaces.Add(kvp.Key, kvp.Value)
        Next
    End Sub
    ''' <summary>
    ''' Replaces all values keyed by unit, session and race. Entries for units absent from newValues
    ''' are dropped rather than kept.
    ''' </summary>
    Public Shared Sub ResetOssRRE(newValues As Dictionary(Of String, String))
        _ossRRE.Clear()
        For Each kvp In newValues
            _ossRRE.Add(kvp.Key, kvp.Value)
        Next
    End Sub
    ''' <summary>
    ''' Uses the same clear-and-refill as ResetOssRRE, but for the OssRRS store.
    ''' </summary>
    Public Shared Sub ResetOssRRS(newValues As Dictionary(Of String, String))
        _ossRRS.Clear()
        For Each kvp In newValues
            _ossRRS.Add(kvp.Key, kvp.Value)
        Next
    End Sub

    ''' <summary>
    ''' Replaces all values keyed by unit and session. The positional OssPP getter returns "" for
    ''' any unit whose key is not in newValues.
    ''' </summary>
    Public Shared Sub ResetOssPP(newValues As Dictionary(Of String, String))
        _ossPP.Clear()
        For Each kvp In newValues
            _ossPP.Add(kvp.Key, kvp.Value)
        Next
    End Sub
    ''' <summary>
    ''' Replaces the totals keyed by unit and session. Because OssGTorTotal reads _ossTotal when
    ''' hasGT(s) is False, its results change with this call.
    ''' </summary>
    Public Shared Sub ResetOssTotal(newValues As Dictionary(Of String, String))
        _ossTotal.Clear()
        For Each kvp In newValues
            _ossTotal.Add(kvp.Key, kvp.Value)
        Next
    End Sub

End Class
