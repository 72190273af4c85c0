' Shared, process-wide state for one competition's sessions and heats, split into regions for
' three forms: line tables and limits under the Ap and Ar prefixes, and per-heat labels, start
' weekday, start time, arena and manual-edit flags for Form14. Indexed properties store their
' values in string-keyed dictionaries built by the Key overloads, so a session s, heat h and line
' l map to a key such as "2.3.1". Getters return a neutral default instead of failing, and setters
' either add or overwrite. Each region has a ClearComp460_FormNN routine that resets its state.
' The functions at the end turn the session, semifinal and final counts into session numbers and
' classify a session number.
Imports System.IO

Partial Public NotInheritable Class Comp

#Region " *** Comp 460_Form12 ***"

    ''' <summary>
    ''' Line counts keyed by the session number as a string, read and written through ApNumLines.
    ''' </summary>
    Private Shared _apNumLines As New Dictionary(Of String, Integer)
    Private Shared _apMaxNumHeats As Integer
    Private Shared _apMaxGenLines As Integer
    Private Shared _apMaxNumLines As Integer
    Private Shared _apMaxNumLinesSes As Integer
    Private Shared _apMaxNumLinesSF As Integer
    Private Shared _apMaxNumLinesFin As Integer


    ''' <summary>
    ''' Ap line text keyed by Key(s, h, l), for example "1.2.3"; read and written only through the
    ''' AP property.
    ''' </summary>
    Private Shared _ap As New Dictionary(Of String, String)

#End Region

#Region " *** Comp 460_Form13 ***"

    ''' <summary>
    ''' Scalar Ar settings, exposed one-to-one by the Ar* properties and reset by
    ''' ClearComp460_Form13.
    ''' </summary>
    Private Shared _arWarnUserAboutTpiUpdates As Boolean
    Private Shared _arLinesSes As String
    Private Shared _arLinesSF As String
    Private Shared _arLinesFin As String
    Private Shared _arDistSesNormal As Integer
    Private Shared _arDistSfNormal As Integer
    Private Shared _arDistFinNormal As Integer
    Private Shared _arDistSesDouble As Integer
    Private Shared _arDistSfDouble As Integer
    Private Shared _arDistFinDouble As Integer

    ''' <summary>
    ''' Heat and line counts keyed by the session number as a string; a missing key reads back as 0.
    ''' </summary>
    Private Shared _arNumHeats As New Dictionary(Of String, Integer)
    Private Shared _arNumLines As New Dictionary(Of String, Integer)
    Private Shared _arMaxNumHeats As Integer
    Private Shared _arMaxGenLines As Integer
    Private Shared _arMaxNumLines As Integer
    Private Shared _arMaxNumLinesSes As Integer
    Private Shared _arMaxNumLinesSF As Integer
    Private Shared _arMaxNumLinesFin As Integer


    ''' <summary>
    ''' Ar line text keyed by Key(s, h, l), handled like _ap.
    ''' </summary>
    Private Shared _ar As New Dictionary(Of String, String)
#End Region


#Region " *** Comp 460_Form14 ***"

    Private Shared _DataPanelStateHighForm13 As Boolean

    Private Shared _useArena As Boolean
    Private Shared _defaultStartWeekday As String
    Private Shared _defaultStartTime As Date
    Private Shared _defaultArena As String
    ''' <summary>
    ''' Per-session labels and heat counts, and per-heat values keyed by Key(s, h) such as "3.2";
    ''' every one is emptied by ClearComp460_Form14.
    ''' </summary>
    Private Shared _sessionLabelF14 As New Dictionary(Of String, String)
    Private Shared _heatLabelF14 As New Dictionary(Of String, String)
    Private Shared _numHeatsF14 As New Dictionary(Of String, Integer)
    Private Shared _heatStartWeekday As New Dictionary(Of String, String)
    Private Shared _heatStartTime As New Dictionary(Of String, Date)
    Private Shared _heatArena As New Dictionary(Of String, String)
    ''' <summary>
    ''' Per-heat flags that record a manual edit; SomeStartWeekdaysManuallyUpdated and its siblings
    ''' scan them, and an absent key counts as False.
    ''' </summary>
    Private Shared _startWeekdayManuallyUpdated As New Dictionary(Of String, Boolean)
    Private Shared _startTimeManuallyUpdated As New Dictionary(Of String, Boolean)
    Private Shared _arenaManuallyUpdated As New Dictionary(Of String, Boolean)
    Private Shared _TotNumSessionsF14 As Integer

    Private Shared _DataPanelStateHighForm14 As Boolean

    ''' <summary>
    ''' Label for session s; reading an unknown session gives "" rather than throwing, and the
    ''' setter adds the key on first write and overwrites afterwards.
    ''' </summary>
    Public Shared Property SessionLabelF14(ByVal s As Integer) As String
      Get
        Dim dictKey = Key(s)
        If _sessionLabelF14.ContainsKey(dictKey) Then
          Return _sessionLabelF14(dictKey)
        Else
          Return ""
        End If
      End Get
      Set(ByVal value As String)
        Dim dictKey = Key(s)
        If Not _sessionLabelF14.ContainsKey(dictKey) Then
          _sessionLabelF14.Add(dictKey, value)
        Else
          _sessionLabelF14(dictKey) = value
        End If
      End Set
    End Property
    ''' <summary>
    ''' Label for heat h of session s, stored under Key(s, h), so heat 2 of session 3 uses "3.2".
    ''' </summary>
    Public Shared Property HeatLabelF14(ByVal s As Integer, ByVal h As Integer) As String
      Get
        Dim dictKey = Key(s, h)
        If _heatLabelF14.ContainsKey(dictKey) Then
          Return _heatLabelF14(dictKey)
        Else
          Return ""
        End If
      End Get
      Set(ByVal value As String)
        Dim dictKey = Key(s, h)
        If Not _heatLabelF14.ContainsKey(dictKey) Then
          _heatLabelF14.Add(dictKey, value)
        Else
          _heatLabelF14(dictKey) = value
        End If
      End Set
    End Property
    ''' <summary>
    ''' Heat count per session; CStr(s) gives the same key that Key(s) would, and an unset session
    ''' reads as 0.
    ''' </summary>
    Public Shared Property NumHeatsF14(ByVal s As Integer) As Integer
      Get
        Dim dictKey = CStr(s)
        If _numHeatsF14.ContainsKey(dictKey) Then
          Return _numHeatsF14(dictKey)
        Else
          Return 0
        End If
      End Get
      Set(ByVal value As Integer)
        Dim dictKey = CStr(s)
        If Not _numHeatsF14.ContainsKey(dictKey) Then
          _numHeatsF14.Add(dictKey, value)
        Else
          _numHeatsF14(dictKey) = value
        End If
      End Set
    End Property
#End Region

#Region " *** Comp 460_Form12 ***"


    ''' <summary>Number of Heats in each Session (i.e., each round).</summary>
  Public Shared Property ApNumHeats(ByVal s As Integer) As Integer
    Get
      ' An unset session reads as 0, so loops driven by this count run zero times for it.
      Dim dictKey = CStr(s)
      If _apNumHeats.ContainsKey(dictKey) Then
        Return _apNumHeats(dictKey)
      Else
        Return 0
      End If
    End Get

    Set(ByVal value As Integer)
      Dim dictKey = CStr(s)
      If Not _apNumHeats.ContainsKey(dictKey) Then
        _apNumHeats.Add(dictKey, value)
      Else
        _apNumHeats(dictKey) = value
      End If

    End Set
  End Property

  Public Shared Property ApNumLines(ByVal s As Integer, ByVal h As Integer) As Integer
    Get
      Dim dictKey = CStr(s)
      If _apNumLines.ContainsKey(dictKey) Then
        Return _apNumLines(dictKey)
      Else
        Return 0
      End If
    End Get
    Set(ByVal value As Integer)
      Dim dictKey = CStr(s)
      If Not _apNumLines.ContainsKey(dictKey) Then
        _apNumLines.Add(dictKey, value)
      Else
        _apNumLines(dictKey) = value
      End If

    End Set
  End Property

  Public Shared Property ApMaxNumHeats() As Integer
    Get
      Return _apMaxNumHeats
    End Get
    Set(ByVal value As Integer)
      _apMaxNumHeats = value
    End Set
  End Property

  Public Shared Property ApMaxGenLines() As Integer
    Get
      Return _apMaxGenLines
    End Get
    Set(ByVal value As Integer)
      _apMaxGenLines = value
    End Set
  End Property

  'AP: Max Number of Lines 
  Public Shared Property ApMaxNumLines() As Integer
    Get
      Return _apMaxNumLines
    End Get
    Set(ByVal value As Integer)
      _apMaxNumLines = value
    End Set
  End Property

  Public Shared Property ApMaxNumLinesSes() As Integer
    Get
      Return _apMaxNumLinesSes
    End Get
    Set(ByVal value As Integer)
      _apMaxNumLinesSes = value
    End Set
  End Property

  Public Shared Property ApMaxNumLinesSF() As Integer
    Get
      Return _apMaxNumLinesSF
    End Get
    Set(ByVal value As Integer)
      _apMaxNumLinesSF = value
    End Set
  End Property

  Public Shared Property ApMaxNumLinesFin() As Integer
    Get
      Return _apMaxNumLinesFin
    End Get
    Set(ByVal value As Integer)
      _apMaxNumLinesFin = value
    End Set
  End Property

  ''' <summary>
  ''' Line text for session s, heat h, line l; unset entries read as "", so callers cannot tell an
  ''' empty line from one that was never written.
  ''' </summary>
  Public Shared Property AP(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
    Get
      Dim dictKey = Key(s, h, l)
      If _ap.ContainsKey(dictKey) Then
        Return _ap(dictKey)
      Else
        Return ""
      End If
    End Get
    Set(ByVal value As String)
      Dim dictKey = Key(s, h, l)
      If Not _ap.ContainsKey(dictKey) Then
        _ap.Add(dictKey, value)
      Else
        _ap(dictKey) = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Resets all Ap state and the Form12 data panel flag; scalars go back to Nothing or 0 and the
  ''' three dictionaries are emptied through ClearDict by name.
  ''' </summary>
  Public Shared Sub ClearComp460_Form12()
    DataPanelStateHighForm12 = False

    ' Assigning Nothing to a Boolean field gives False, and to a String field gives Nothing rather
    ' than "".
    _apWarnUserAboutTpiUpdates = Nothing
    _apLinesSes = Nothing
    _apLinesSF = Nothing
    _apLinesFin = Nothing
    _apDistSesNormal = 0
    _apDistSfNormal = 0
    _apDistFinNormal = 0
    _apDistSesDouble = 0
    _apDistSfDouble = 0
    _apDistFinDouble = 0

    ClearDict("ApNumHeats")
    ClearDict("ApNumLines")
    _apMaxNumHeats = 0
    _apMaxGenLines = 0
    _apMaxNumLines = 0
    _apMaxNumLinesSes = 0
    _apMaxNumLinesSF = 0
    _apMaxNumLinesFin = 0
    ClearDict("AP")
  End Sub

#End Region

#Region " *** Comp 460_Form13 ***"

    Public Shared Property DataPanelStateHighForm13() As Boolean
        Get
            Return _DataPanelStateHighForm13
        End Get
        Set(ByVal value As Boolean)
            _DataPanelStateHighForm13 = value
        End Set
    End Property

    Public Shared Property ArWarnUserAboutTpiUpdates() As Boolean
        Get
            Return _arWarnUserAboutTpiUpdates
        End Get
        Set(ByVal value As Boolean)
            _arWarnUserAboutTpiUpdates = value
        End Set
    End Property

    Public Shared Property ArLinesSes() As String
        Get
            Return _arLinesSes
        End Get
        Set(ByVal value As String)
            _arLinesSes = value
        End Set
    End Property

    Public Shared Property ArLinesSF() As String
        Get
            Return _arLinesSF
        End Get
        Set(ByVal value As String)
            _arLinesSF = value
        End Set

    End Property

    Public Shared Property ArLinesFin() As String
        Get
            Return _arLinesFin
        End Get
        Set(ByVal value As String)
            _arLinesFin = value
        End Set
    End Property

    Public Shared Property ArDistSesNormal() As Integer
        Get
            Return _arDistSesNormal
        End Get
        Set(ByVal value As Integer)
            _arDistSesNormal = value
        End Set
    End Property

    Public Shared Property ArDistSFNormal() As Integer
        Get
            Return _arDistSfNormal
        End Get
        Set(ByVal value As Integer)
            _arDistSfNormal = value
        End Set

    End Property

    Public Shared Property ArDistFinNormal() As Integer
        Get
            Return _arDistFinNormal
        End Get
        Set(ByVal value As Integer)
            _arDistFinNormal = value
        End Set

    End Property

    Public Shared Property ArDistSesDouble() As Integer
        Get
            Return _arDistSesDouble
        End Get
        Set(ByVal value As Integer)
            _arDistSesDouble = value
        End Set

    End Property

    Public Shared Property ArDistSFDouble() As Integer
        Get
            Return _arDistSfDouble
        End Get
        Set(ByVal value As Integer)
            _arDistSfDouble = value
        End Set

    End Property

    Public Shared Property ArDistFinDouble() As Integer
        Get
            Return _arDistFinDouble
        End Get
        Set(ByVal value As Integer)
            _arDistFinDouble = value
        End Set

    End Property

    Public Shared Property ArNumHeats(ByVal s As Integer) As Integer
        Get
            Dim dictKey = CStr(s)
            If _arNumHeats.ContainsKey(dictKey) Then
                Return _arNumHeats(dictKey)
            Else
                Return 0
            End If
        End Get

        Set(ByVal value As Integer)
            Dim dictKey = CStr(s)
            If Not _arNumHeats.ContainsKey(dictKey) Then
                _arNumHeats.Add(dictKey, value)
            Else
                _arNumHeats(dictKey) = value
            End If

        End Set
    End Property


    Public Shared Property ArNumLines(ByVal s As Integer, ByVal h As Integer) As Integer
        Get
            Dim dictKey = CStr(s)
            If _arNumLines.ContainsKey(dictKey) Then
                Return _arNumLines(dictKey)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            Dim dictKey = CStr(s)
            If Not _arNumLines.ContainsKey(dictKey) Then
                _arNumLines.Add(dictKey, value)
            Else
                _arNumLines(dictKey) = value
            End If

        End Set
    End Property

    Public Shared Property ArMaxNumHeats() As Integer
        Get
            Return _arMaxNumHeats
        End Get
        Set(ByVal value As Integer)
            _arMaxNumHeats = value
        End Set
    End Property

    Public Shared Property ArMaxGenLines() As Integer
        Get
            Return _arMaxGenLines
        End Get
        Set(ByVal value As Integer)
            _arMaxGenLines = value
        End Set
    End Property
    'AR: Max Number of Lines 
    Public Shared Property ArMaxNumLines() As Integer
        Get
            Return _arMaxNumLines
        End Get
        Set(ByVal value As Integer)
            _arMaxNumLines = value
        End Set
    End Property


    Public Shared Property ArMaxNumLinesSes() As Integer
        Get
            Return _arMaxNumLinesSes
        End Get
        Set(ByVal value As Integer)
            _arMaxNumLinesSes = value
        End Set
    End Property


    Public Shared Property ArMaxNumLinesSF() As Integer
        Get
            Return _arMaxNumLinesSF
        End Get
        Set(ByVal value As Integer)
            _arMaxNumLinesSF = value
        End Set
    End Property


    Public Shared Property ArMaxNumLinesFin() As Integer
        Get
            Return _arMaxNumLinesFin
        End Get
        Set(ByVal value As Integer)
            _arMaxNumLinesFin = value
        End Set
    End Property

    Public Shared Property AR(ByVal s As Integer, ByVal h As Integer, ByVal l As Integer) As String
        Get
            Dim dictKey = Key(s, h, l)
            If _ar.ContainsKey(dictKey) Then
                Return _ar(dictKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim dictKey = Key(s, h, l)
            If Not _ar.ContainsKey(dictKey) Then
                _ar.Add(dictKey, value)
            Else
                _ar(dictKey) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ar counterpart of ClearComp460_Form12, with the same order and the same defaults.
    ''' </summary>
    Public Shared Sub ClearComp460_Form13()
        DataPanelStateHighForm13 = False

        _arWarnUserAboutTpiUpdates = Nothing
        _arLinesSes = Nothing
        _arLinesSF = Nothing
        _arLinesFin = Nothing
        _arDistSesNormal = 0
        _arDistSfNormal = 0
        _arDistFinNormal = 0
        _arDistSesDouble = 0
        _arDistSfDouble = 0
        _arDistFinDouble = 0

        ClearDict("ArNumHeats")
        ClearDict("ArNumLines")
        _arMaxNumHeats = 0
        _arMaxGenLines = 0
        _arMaxNumLines = 0
        _arMaxNumLinesSes = 0
        _arMaxNumLinesSF = 0
        _arMaxNumLinesFin = 0
        ClearDict("AR")
    End Sub

#End Region

#Region " *** Comp 460_Form14 ***"

    Public Shared Property TotNumSessionsF14() As Integer
        Get
            Return _TotNumSessionsF14
        End Get
        Set(ByVal value As Integer)
            _TotNumSessionsF14 = value
        End Set
    End Property

    Public Shared Property DataPanelStateHighForm14() As Boolean
        Get
            Return _DataPanelStateHighForm14
        End Get
        Set(ByVal value As Boolean)
            _DataPanelStateHighForm14 = value
        End Set
    End Property

    Public Shared Property UseArena() As Boolean
        Get
            Return _useArena
        End Get
        Set(ByVal value As Boolean)
            _useArena = value
        End Set
    End Property

    Public Shared Property DefaultStartWeekday As String
        Get
            Return _defaultStartWeekday
        End Get
        Set(ByVal value As String)
            _defaultStartWeekday = value
        End Set
    End Property

    Public Shared Property DefaultStartTime As Date
        Get
            Return _defaultStartTime
        End Get
        Set(ByVal value As Date)
            _defaultStartTime = value
        End Set
    End Property

    Public Shared Property DefaultArena As String
        Get
            Return _defaultArena
        End Get
        Set(ByVal value As String)
            _defaultArena = value
        End Set
    End Property

    Public Shared Property HeatStartWeekday(ByVal s As Integer, ByVal h As Integer) As String
        Get
            Dim dictKey = Key(s, h)
            If _heatStartWeekday.ContainsKey(dictKey) Then
                Return _heatStartWeekday(dictKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim dictKey = Key(s, h)
            If Not _heatStartWeekday.ContainsKey(dictKey) Then
                _heatStartWeekday.Add(dictKey, value)
            Else
                _heatStartWeekday(dictKey) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Start time for one heat; an unset heat reads as midnight of the current day.
    ''' </summary>
    Public Shared Property HeatStartTime(ByVal s As Integer, ByVal h As Integer) As Date
        Get
            Dim dictKey = Key(s, h)
            If _heatStartTime.ContainsKey(dictKey) Then
                Return _heatStartTime(dictKey)
            Else
                ' Built from Now on each read, so the value for the same unset heat changes once
                ' the date rolls over.
                Return New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
            End If
        End Get
        Set(ByVal value As Date)
            Dim dictKey = Key(s, h)
            If Not _heatStartTime.ContainsKey(dictKey) Then
                _heatStartTime.Add(dictKey, value)
            Else
                _heatStartTime(dictKey) = value
            End If
        End Set
    End Property

    Public Shared Property HeatArena(ByVal s As Integer, ByVal h As Integer) As String
        Get
            Dim dictKey = Key(s, h)
            If _heatArena.ContainsKey(dictKey) Then
                Return _heatArena(dictKey)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim dictKey = Key(s, h)
            If Not _heatArena.ContainsKey(dictKey) Then
                _heatArena.Add(dictKey, value)
            Else
                _heatArena(dictKey) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Manual-edit flag for the start weekday of heat h in session s; it stays False until a setter
    ''' writes it.
    ''' </summary>
    Public Shared Property StartWeekdayManuallyUpdated(ByVal s As Integer, ByVal h As Integer) As Boolean
        Get
            Dim dictKey = Key(s, h)
            If _startWeekdayManuallyUpdated.ContainsKey(dictKey) Then
                Return _startWeekdayManuallyUpdated(dictKey)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim dictKey = Key(s, h)
            If Not _startWeekdayManuallyUpdated.ContainsKey(dictKey) Then
                _startWeekdayManuallyUpdated.Add(dictKey, value)
            Else
                _startWeekdayManuallyUpdated(dictKey) = value
            End If
        End Set
    End Property

    Public Shared Property StartTimeManuallyUpdated(ByVal s As Integer, ByVal h As Integer) As Boolean
        Get
            Dim dictKey = Key(s, h)
            If _startTimeManuallyUpdated.ContainsKey(dictKey) Then
                Return _startTimeManuallyUpdated(dictKey)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim dictKey = Key(s, h)
            If Not _startTimeManuallyUpdated.ContainsKey(dictKey) Then
                _startTimeManuallyUpdated.Add(dictKey, value)
            Else
                _startTimeManuallyUpdated(dictKey) = value
            End If
        End Set
    End Property

    Public Shared Property ArenaManuallyUpdated(ByVal s As Integer, ByVal h As Integer) As Boolean
        Get
            Dim dictKey = Key(s, h)
            If _arenaManuallyUpdated.ContainsKey(dictKey) Then
                Return _arenaManuallyUpdated(dictKey)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim dictKey = Key(s, h)
            If Not _arenaManuallyUpdated.ContainsKey(dictKey) Then
                _arenaManuallyUpdated.Add(dictKey, value)
            Else
                _arenaManuallyUpdated(dictKey) = value
            End If
        End Set
    End Property


#End Region

#Region " *** subs & functions ***"

    ''' <summary>
    ''' Scans every heat of sessions 1 to TotNumSessions() and stops at the first manual edit; flags
    ''' stored for heats outside NumHeats(s) are never looked at, and zero sessions gives False.
    ''' </summary>
    Public Shared Function SomeStartWeekdaysManuallyUpdated() As Boolean
        For s As Integer = 1 To TotNumSessions()
            For h As Integer = 1 To NumHeats(s)
                If StartWeekdayManuallyUpdated(s, h) Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same scan as SomeStartWeekdaysManuallyUpdated, applied to the start-time flags.
    ''' </summary>
    Public Shared Function SomeStartTimesManuallyUpdated() As Boolean
        For s As Integer = 1 To TotNumSessions()
            For h As Integer = 1 To NumHeats(s)
                If StartTimeManuallyUpdated(s, h) Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same scan, applied to the arena flags.
    ''' </summary>
    Public Shared Function SomeArenasManuallyUpdated() As Boolean
        For s As Integer = 1 To TotNumSessions()
            For h As Integer = 1 To NumHeats(s)
                If ArenaManuallyUpdated(s, h) Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    Public Shared Sub CleanStartWeekday()
    End Sub

    ''' <summary>
    ''' Resets every Form14 value; dictionaries are cleared in place rather than replaced, so
    ''' existing references to them stay valid.
    ''' </summary>
    Public Shared Sub ClearComp460_Form14()
        Comp.DataPanelStateHighForm14 = False

        ' Nothing converts to 0 for the Integer property.
        TotNumSessionsF14 = Nothing

        _sessionLabelF14.Clear()
        _heatLabelF14.Clear()
        _numHeatsF14.Clear()

        _useArena = False
        _defaultStartWeekday = Nothing
        ' Nothing for a Date field gives Date.MinValue, not today's date.
        _defaultStartTime = Nothing
        _defaultArena = Nothing

        _heatStartWeekday.Clear()
        _heatStartTime.Clear()
        _heatArena.Clear()

        _startWeekdayManuallyUpdated.Clear()
        _startTimeManuallyUpdated.Clear()
        _arenaManuallyUpdated.Clear()
    End Sub

    ''' <summary>
    ''' The Key overloads join their parts with "." so each composite key is unique: Key(12, 3)
    ''' gives "12.3" and Key(1, 23) gives "1.23", while plain concatenation would give "123" for
    ''' both.
    ''' </summary>
    Public Shared Function Key(ByVal x1 As Integer) As String
        Return CStr(x1)
    End Function

    Public Shared Function Key(ByVal x1 As String) As String
        Return x1
    End Function

    Public Shared Function Key(ByVal x1 As Integer, ByVal x2 As Integer) As String
        Return CStr(x1) & "." & CStr(x2)
    End Function

    ''' <summary>
    ''' String-first overloads let a caller put its own prefix before the numeric parts, for example
    ''' Key("X", 2) gives "X.2".
    ''' </summary>
    Public Shared Function Key(ByVal x1 As String, ByVal x2 As Integer) As String
        Return x1 & "." & CStr(x2)
    End Function

    Public Shared Function Key(ByVal x1 As Integer, ByVal x2 As Integer, ByVal x3 As Integer) As String
        Return CStr(x1) & "." & CStr(x2) & "." & CStr(x3)
    End Function

    Public Shared Function Key(ByVal x1 As String, ByVal x2 As Integer, ByVal x3 As Integer) As String
        Return x1 & "." & CStr(x2) & "." & CStr(x3)
    End Function

    Public Shared Function Key(ByVal x1 As Integer, ByVal x2 As Integer, ByVal x3 As Integer, ByVal x4 As Integer) As String
        Return CStr(x1) & "." & CStr(x2) & "." & CStr(x3) & "." & CStr(x4)
    End Function

    ''' <summary>
    ''' Shows an internal-error message and returns False when u is Nothing or empty; any other
    ''' value returns True.
    ''' </summary>
    Private Shared Function InvalidUnitID(ByVal u As String) As Boolean
        If u = Nothing Or u = "" Then
            MsgBox("Internal Error!" & vbNewLine & "UnitID not found when calling Comp.OssRRE.Set!")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Session numbers run consecutively: regular sessions, then the semifinal, then the finals.
    ''' For example 3 + 1 + 2 gives 6.
    ''' </summary>
    Public Shared Function TotNumSessions() As Integer
        Return _numSessions + _numSemiFinals + _numFinals
    End Function

    ''' <summary>
    ''' Accepts 1 to 4 regular sessions and returns 1. Any other count shows a message, and the
    ''' function ends without a Return, which gives Integer's default of 0.
    ''' </summary>
    Public Shared Function FirstSession() As Integer
        If _numSessions >= 1 And _numSessions <= 4 Then
            Return 1
        Else
            MsgBox("Invalid number of Sessions <" & _numSessions & "> when calculating FirstSession!")
        End If
    End Function
    ''' <summary>
    ''' For a valid count, the last regular session is the count itself, for example 3; otherwise a
    ''' message is shown and 0 is returned by default.
    ''' </summary>
    Public Shared Function LastSession() As Integer
        If _numSessions >= 1 And _numSessions <= 4 Then
            Return _numSessions
        Else
            MsgBox("Invalid number of Sessions <" & _numSessions & "> when calculating LastSession!")
        End If

    End Function
    ''' <summary>
    ''' With one semifinal it follows the regular sessions, so 3 sessions gives 4. With none it
    ''' returns 9; counts above 1 show a message and yield 0.
    ''' </summary>
    Public Shared Function FirstSemiFinal() As Integer
        If _numSemiFinals = 0 Then
            Return 9
        ElseIf _numSemiFinals = 1 Then
            Return _numSessions + 1
        Else
            MsgBox("Invalid number of SemiFinals <" & _numSemiFinals & "> when calculating FirstSemiFinal!")
        End If
    End Function
    ''' <summary>
    ''' Both valid branches compute the same sum. With no semifinal the result is _numSessions, for
    ''' example 3, which sits below FirstSemiFinal's 9, so a loop from first to last semifinal runs
    ''' zero times.
    ''' </summary>
    Public Shared Function LastSemiFinal() As Integer
        If _numSemiFinals = 0 Then
            Return _numSessions + _numSemiFinals
        ElseIf _numSemiFinals = 1 Then
            Return _numSessions + _numSemiFinals
        Else
            MsgBox("Invalid number of SemiFinals <" & _numSemiFinals & "> when calculating FirstSemiFinal!")
        End If
    End Function
    ''' <summary>
    ''' With 3 sessions and 1 semifinal, the first final is 5 whether there are one or two finals.
    ''' With no finals it returns 9, which stays above LastFinal because LastFinal is then at most 4
    ''' + 1 = 5.
    ''' </summary>
    Public Shared Function FirstFinal() As Integer
        If _numFinals = 0 Then
            Return 9
        ElseIf _numFinals = 1 Then
            Return _numSessions + _numSemiFinals + 1
        ElseIf _numFinals = 2 Then
            Return _numSessions + _numSemiFinals + 1
        Else
            MsgBox("Invalid number of Finals <" & _numFinals & "> when calculating FirstFinal!")
        End If
    End Function
    ''' <summary>
    ''' Every valid branch gives the overall last session number: 3 + 1 + 2 = 6 with two finals, or
    ''' 5 with one, equal to FirstFinal.
    ''' </summary>
    Public Shared Function LastFinal() As Integer
        If _numFinals = 0 Then
            Return _numSessions + _numSemiFinals + _numFinals
        ElseIf _numFinals = 1 Then
            Return _numSessions + _numSemiFinals + _numFinals
        ElseIf _numFinals = 2 Then
            Return _numSessions + _numSemiFinals + _numFinals
        Else
            MsgBox("Invalid number of Finals <" & _numFinals & "> when calculating LastFinal!")
        End If
    End Function
    ''' <summary>
    ''' Only a semifinal count of exactly 1 counts; any other value gives False.
    ''' </summary>
    Public Shared Function hasSemiFinal() As Boolean
        If NumSemiFinals = 1 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function hasFinal() As Boolean
        If NumFinals > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True only when FirstFinal is below LastFinal. With two finals, for example 5 &lt; 6, that
    ''' holds; with one final both are 5; with none 9 exceeds LastFinal.
    ''' </summary>
    Public Shared Function hasDoubleFinal() As Boolean
        If FirstFinal() < LastFinal() Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' In auto-test mode it first appends the names of this method and its three nearest callers to
    ''' a fixed trace file, then reports an out-of-range s in a message box, and still goes on to
    ''' return a result.
    ''' </summary>
    Public Shared Function isSession(ByVal s As Integer) As Boolean
        If M12.tpAutoTest Then
            Using writer As New StreamWriter(File.Open("D:\AutoTestTemp\StackTrace.txt", FileMode.Append))
                Dim trace As New StackTrace()
                writer.WriteLine(trace.GetFrame(0).GetMethod.Name & " was called by: " & trace.GetFrame(3).GetMethod.Name & " > " & trace.GetFrame(2).GetMethod.Name & " > " & trace.GetFrame(1).GetMethod.Name)
            End Using
            If s < 1 Or s > TotNumSessions() Then
                MsgBox("Internal Error in isSession! S = " & CStr(s), vbInformation, "isSession Error")
            End If
        End If

        ' Regular sessions take the lowest numbers, so any s up to NumSessions counts, including 0
        ' or negative values.
        If s <= NumSessions Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function isFirstSession(ByVal s As Integer) As Boolean
        If s = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Relies on LastSession, so an invalid session count makes it compare s with 0.
    ''' </summary>
    Public Shared Function isLastSession(ByVal s As Integer) As Boolean
        If s = LastSession() Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True only when there is exactly one semifinal and s is its number, for example 4 after 3
    ''' sessions.
    ''' </summary>
    Public Shared Function isSemiFinal(ByVal s As Integer) As Boolean

        If M12.tpAutoTest Then
            If s < 1 Or s > TotNumSessions() Then
                MsgBox("Internal Error in isSemiFinal! S = " & CStr(s))
            End If
        End If

        If NumSemiFinals = 1 Then
            If s = FirstSemiFinal() Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Matching either end of the final range covers both cases: one final, where first and last
    ''' are the same number, and a double final, such as sessions 5 and 6.
    ''' </summary>
    Public Shared Function isFinal(ByVal s As Integer) As Boolean
        If M12.tpAutoTest Then
            If s < 1 Or s > TotNumSessions() Then
                MsgBox("Internal Error in isFinal! S = " & CStr(s))
            End If
        End If


        If NumFinals > 0 Then
            If s = FirstFinal() Or s = LastFinal() Then
                Return True
            Else
                Return False
            End If

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only when there is a double final does this match its first session; with a single final it
    ''' returns False even for the final itself.
    ''' </summary>
    Public Shared Function isFirstDblFinal(ByVal s As Integer) As Boolean
        If hasDoubleFinal() Then
            If s = FirstFinal() Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Matches the second session of a double final, which is the overall last session.
    ''' </summary>
    Public Shared Function isSecondDblFinal(ByVal s As Integer) As Boolean
        If hasDoubleFinal() Then
            If s = LastFinal() Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' When s is not LastFinal, the function ends without a Return and gives the Boolean default,
    ''' False.
    ''' </summary>
    Public Shared Function isEF(ByVal s As Integer) As Boolean
        If s = LastFinal() Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Compares s with the sum of the three counts, which equals TotNumSessions() and LastFinal()
    ''' for valid counts.
    ''' </summary>
    Public Shared Function isLastOverallSession(ByVal s As Integer) As Boolean
        If M12.tpAutoTest Then
            If s < 1 Or s > TotNumSessions() Then
                MsgBox("Internal Error in isLastOverallSession! s = " & CStr(s))
            End If
        End If

        If s = NumSessions + NumSemiFinals + NumFinals Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' When CFtoFinals is set, every session after the first qualifies. Otherwise only regular
    ''' sessions 2 and later and the second of a double final qualify. With 3 sessions, 1 semifinal
    ''' and 2 finals, that gives sessions 2, 3 and 6.
    ''' </summary>
    Public Shared Function hasCF(ByVal s As Integer) As Boolean


        If M12.tpAutoTest Then
            If s < 1 Or s > TotNumSessions() Then
                MsgBox("Internal Error in hasCF! s = " & CStr(s))
            End If
        End If

        'Check if last Session has CF
        If CFtoFinals = True And s > 1 Then
            Return True
        ElseIf s > 1 And s <= NumSessions Then
            Return True
        ElseIf hasDoubleFinal() And isSecondDblFinal(s) Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Applies the same three tests in the same order as hasCF, so both return the same result for
    ''' every s.
    ''' </summary>
    Public Shared Function hasGT(ByVal s As Integer) As Boolean
        If M12.tpAutoTest Then
            If s < 1 Or s > TotNumSessions() Then
                MsgBox("Internal Error in hasGT! s = " & CStr(s))
            End If
        End If
        If CFtoFinals = True And s > 1 Then
            Return True
        ElseIf s > 1 And s <= NumSessions Then
            Return True
        ElseIf hasDoubleFinal() And isSecondDblFinal(s) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Because hasGT matches hasCF, this returns what hasCF(s) returns; Or evaluates both calls, so
    ''' auto-test mode checks the range three times.
    ''' </summary>
    Public Shared Function hasCFGT(ByVal s As Integer) As Boolean
        If M12.tpAutoTest Then
            If s < 1 Or s > TotNumSessions() Then
                MsgBox("Internal Error in hasCFGT! s = " & CStr(s))
            End If
        End If
        If hasCF(s) Or hasGT(s) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sorts a session number into one M14.SessionType by testing regular sessions first, then the
    ''' semifinal, then finals.
    ''' </summary>
    Public Shared Function isSessionType(ByVal s As Integer) As M14.SessionType

        If M12.tpAutoTest Then
            If s < 1 Or s > TotNumSessions() Then
                MsgBox("Internal Error in SessionType! s = " & CStr(s))
            End If
        End If

        ' With 3 sessions, 1 semifinal and 2 finals, sessions 1 to 6 map to S1, S234, S234, SF,
        ' F1, F2; with a single final the final maps to FS.
        If isSession(s) Then
            If isFirstSession(s) Then
                Return M14.SessionType.S1
            Else
                Return M14.SessionType.S234
            End If
        ElseIf isSemiFinal(s) Then
            Return M14.SessionType.SF
        ElseIf isFinal(s) Then
            If hasDoubleFinal() = False Then
                Return M14.SessionType.FS
            Else
                If isFirstDblFinal(s) Then
                    Return M14.SessionType.F1
                Else
                    Return M14.SessionType.F2
                End If
            End If
        Else
            ' A number that matches no range gets this message and falls through, returning the
            ' enum's default value.
            MsgBox("Error in SessionType")
        End If

    End Function

#End Region

End Class
