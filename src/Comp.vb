' Holds the competition settings as shared state, so every form and routine reads and writes one
' single copy without creating an instance. Scalar settings sit in private fields behind
' pass-through properties. Per-form, per-session and per-race values live in string-keyed
' dictionaries behind indexed properties. Each indexed getter returns a fallback value (False, 0
' or "") when nothing was stored, and each setter adds the key on first write and overwrites it
' after that. ClearComp460_Form1 resets only the scalar first-form settings, so dictionary
' contents and the Form 2 fields keep their values across that call.
Partial Public NotInheritable Class Comp

    Private Shared _formIsSaved As New Dictionary(Of String, Boolean)
    Private Shared _formHasMandentoryData As New Dictionary(Of String, Boolean)

    Public Shared Property FormIsSaved(ByVal x As Integer) As Boolean
        Get
            ' Reading a form number that was never written does not create an entry. It reports
            ' False, so a form that was never marked counts as unsaved.
            Dim k As String = Key(x)
            If _formIsSaved.ContainsKey(k) = True Then
                Return _formIsSaved(k)
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim k As String = Key(x)
            ' The first write uses Add and later writes use the indexer, so each key holds exactly
            ' one value. Writing False still creates an entry, which reads back the same as a
            ' missing key.
            If _formIsSaved.ContainsKey(k) = False Then
                _formIsSaved.Add(k, value)
            Else
                _formIsSaved(k) = value
            End If
        End Set
    End Property

    Public Shared Property FormHasMandentoryData(ByVal na As Integer, ByVal x As Integer) As Boolean
        Get
            ' The key is built from the constant 1 and x, so calls with different na but the same
            ' x read and write the same entry.
            Dim k As String = Key(1, x)
            If _formHasMandentoryData.ContainsKey(k) = True Then
                Return _formHasMandentoryData(k)
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim k As String = Key(1, x)
            ' Uses the same add-or-overwrite pattern as FormIsSaved, and the getter above falls
            ' back to False for keys never stored.
            If _formHasMandentoryData.ContainsKey(k) = False Then
                _formHasMandentoryData.Add(k, value)
            Else
                _formHasMandentoryData(k) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps a form's short name to its form number, the index used by FormIsSaved and by the
    ''' Frm(1, n) slots. An unknown name gives 0.
    ''' </summary>
    Public Shared Function FrmNum(ByVal name As String) As Integer
        ' For example, "Signs" gives 11. The numbers 7 to 10 are never returned here, and a
        ' Nothing or empty name matches no case and falls through to 0.
        Select Case name
            Case "Comp" : Return 1
            Case "Race" : Return 2
            Case "TPI" : Return 3
            Case "Draw" : Return 4
            Case "Final" : Return 5
            Case "OSS" : Return 6
            Case "Signs" : Return 11
            Case "AP" : Return 12
            Case "AR" : Return 13
            Case "TimeArena" : Return 14
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Until ClearComp460_Form1 runs, these scalar fields hold the language defaults (0, False,
    ''' Nothing) and not the values that method assigns. For instance, NumSessions reads 0 and Type
    ''' reads Nothing before the first reset.
    ''' </summary>
    Private Shared _gpVersion As Integer
    Public Shared Property GpVersion As Integer
        Get
            Return _gpVersion
        End Get
        Set(val As Integer)
            _gpVersion = val
        End Set
    End Property

    Private Shared _id As String
    Public Shared Property ID As String
        Get
            Return _id
        End Get
        Set(val As String)
            _id = val
        End Set
    End Property

    Private Shared _name As String
    Public Shared Property Name As String
        Get
            Return _name
        End Get
        Set(val As String)
            _name = val
        End Set
    End Property

    Private Shared _location As String
    Public Shared Property Location As String
        Get
            Return _location
        End Get
        Set(val As String)
            _location = val
        End Set
    End Property

    Private Shared _duration As String
    Public Shared Property Duration As String
        Get
            Return _duration
        End Get
        Set(val As String)
            _duration = val
        End Set
    End Property

    Private Shared _oneDayComp As Boolean
    Public Shared Property OneDayComp As Boolean
        Get
            Return _oneDayComp
        End Get
        Set(val As Boolean)
            _oneDayComp = val
        End Set
    End Property

    Private Shared _type As String
    Public Shared Property [Type] As String
        Get
            Return _type
        End Get
        Set(val As String)
            _type = val
        End Set
    End Property

    Private Shared _numSessions As Integer
    Public Shared Property NumSessions As Integer
        Get
            Return _numSessions
        End Get
        Set(val As Integer)
            _numSessions = val
        End Set
    End Property

    Private Shared _numSemiFinals As Integer
    Public Shared Property NumSemiFinals As Integer
        Get
            Return _numSemiFinals
        End Get
        Set(val As Integer)
            _numSemiFinals = val
        End Set
    End Property

    Private Shared _numFinals As Integer
    Public Shared Property NumFinals As Integer
        Get
            Return _numFinals
        End Get
        Set(val As Integer)
            _numFinals = val
        End Set
    End Property

    Private Shared _useMultiLguPrints As Boolean
    Public Shared Property UseMultiLguPrints As Boolean
        Get
            Return _useMultiLguPrints
        End Get
        Set(val As Boolean)
            _useMultiLguPrints = val
        End Set
    End Property

    Private Shared _startDate As String
    Public Shared Property StartDate As String
        Get
            Return _startDate
        End Get
        Set(val As String)
            _startDate = val
        End Set
    End Property

    Private Shared _endDate As String
    Public Shared Property EndDate As String
        Get
            Return _endDate
        End Get
        Set(val As String)
            _endDate = val
        End Set
    End Property

    Private Shared _upperLeftLogo As String
    Public Shared Property UpperLeftLogo As String
        Get
            Return _upperLeftLogo
        End Get
        Set(val As String)
            _upperLeftLogo = val
        End Set
    End Property

    Private Shared _upperRightLogo As String
    Public Shared Property UpperRightLogo As String
        Get
            Return _upperRightLogo
        End Get
        Set(val As String)
            _upperRightLogo = val
        End Set
    End Property

    Private Shared _hostName As String
    Public Shared Property HostName As String
        Get
            Return _hostName
        End Get
        Set(val As String)
            _hostName = val
        End Set
    End Property

    Private Shared _eventLevel As String
    Public Shared Property EventLevel As String
        Get
            Return _eventLevel
        End Get
        Set(val As String)
            _eventLevel = val
        End Set
    End Property

    Private Shared _classLevel As String
    Public Shared Property ClassLevel As String
        Get
            Return _classLevel
        End Get
        Set(val As String)
            _classLevel = val
        End Set
    End Property

    Private Shared _ageGroup As String
    Public Shared Property AgeGroup As String
        Get
            Return _ageGroup
        End Get
        Set(val As String)
            _ageGroup = val
        End Set
    End Property

    ''' <summary>
    ''' Restores the first-form settings to a one-day "Team" event with 3 sessions, no semifinals, 1
    ''' final and multi-language prints off. The identifying text fields go back to Nothing. The
    ''' race dictionaries, the form flags and every Form 2 field are left as they were.
    ''' </summary>
    Public Shared Sub ClearComp460_Form1()
        ' Assigning Nothing to an Integer field stores 0, so GpVersion reads 0 after a reset.
        _gpVersion = Nothing
        _id = Nothing
        _name = Nothing
        _location = Nothing
        _duration = Nothing
        ' The non-empty defaults set from here on are the only values this method assigns other
        ' than 0, False or Nothing.
        _oneDayComp = True
        _type = "Team"
        _numSessions = 3
        _numSemiFinals = 0
        _numFinals = 1
        _useMultiLguPrints = False
        _startDate = Nothing
        _endDate = Nothing
        _upperLeftLogo = Nothing
        _upperRightLogo = Nothing
        _hostName = Nothing
        _eventLevel = Nothing
        _classLevel = Nothing
        _ageGroup = Nothing
    End Sub

#Region "Form 2 States"
    ''' <summary>
    ''' The explicit False matches the Boolean default. ClearComp460_Form1 does not reset this
    ''' field, so it keeps its last value across a reset.
    ''' </summary>
    Private Shared _DataPanelStateHighForm2 As Boolean = False
    Public Shared Property DataPanelStateHighForm2 As Boolean
        Get
            Return _DataPanelStateHighForm2
        End Get
        Set(val As Boolean)
            _DataPanelStateHighForm2 = val
        End Set
    End Property
#End Region

#Region "Form 2"
    Private Shared _specifyRacesIndividualy As Boolean
    Public Shared Property SpecifyRacesIndividualy As Boolean
        Get
            Return _specifyRacesIndividualy
        End Get
        Set(val As Boolean)
            _specifyRacesIndividualy = val
        End Set
    End Property

    ''' <summary>
    ''' MaxNumRaces is stored independently of NumRaces, and nothing here checks one against the
    ''' other.
    ''' </summary>
    Private Shared _maxNumRaces As Integer
    Public Shared Property MaxNumRaces As Integer
        Get
            Return _maxNumRaces
        End Get
        Set(val As Integer)
            _maxNumRaces = val
        End Set
    End Property

    Private Shared _raceType As String
    Public Shared Property RaceType As String
        Get
            Return _raceType
        End Get
        Set(val As String)
            _raceType = val
        End Set
    End Property

    ''' <summary>
    ''' The key is the session number as text, so session 2 is stored under "2". A session that was
    ''' never set reports 0 races.
    ''' </summary>
    Private Shared _numRaces As New Dictionary(Of String, Integer)
    Public Shared Property NumRaces(ByVal s As Integer) As Integer
        Get
            Dim k As String = CStr(s)
            If _numRaces.ContainsKey(k) = True Then
                Return _numRaces(k)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim k As String = CStr(s)
            If _numRaces.ContainsKey(k) = False Then
                _numRaces.Add(k, value)
            Else
                _numRaces(k) = value
            End If
        End Set
    End Property

    Private Shared _raceName As New Dictionary(Of String, String)
    Public Shared Property RaceName(ByVal s As Integer, ByVal r As Integer) As String
        Get
            ' Each session and race pair gets its own name through Key(s, r). An unset pair
            ' returns "" rather than Nothing, so callers can concatenate or compare the result
            ' without a null check.
            Dim k As String = Key(s, r)
            If _raceName.ContainsKey(k) = True Then
                Return _raceName(k)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            Dim k As String = Key(s, r)
            If _raceName.ContainsKey(k) = False Then
                _raceName.Add(k, value)
            Else
                _raceName(k) = value
            End If
        End Set
    End Property

    Private Shared _afinalOnly As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Shares the session and race keying of RaceName and defaults to False for any pair never
    ''' written.
    ''' </summary>
    Public Shared Property AfinalOnly(ByVal s As Integer, ByVal r As Integer) As Boolean
        Get
            Dim k As String = Key(s, r)
            If _afinalOnly.ContainsKey(k) = True Then
                Return _afinalOnly(k)
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim k As String = Key(s, r)
            If _afinalOnly.ContainsKey(k) = False Then
                _afinalOnly.Add(k, value)
            Else
                _afinalOnly(k) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This count is stored on its own, and nothing here keeps it in step with how many TB_Race
    ''' entries exist.
    ''' </summary>
    Private Shared _numTBRaces As Integer
    Public Shared Property NumTBRaces As Integer
        Get
            Return _numTBRaces
        End Get
        Set(val As Integer)
            _numTBRaces = val
        End Set
    End Property

    ''' <summary>
    ''' The key is the race number only, with no session part, so tie-break race names form one list
    ''' shared by all sessions. For example, TB_Race(1) is the same entry whatever session is
    ''' current.
    ''' </summary>
    Private Shared _tB_Race As New Dictionary(Of String, String)
    Public Shared Property TB_Race(ByVal r As Integer) As String
        Get
            ' CStr gives the plain decimal text, so race 1 and race 10 map to the distinct keys
            ' "1" and "10".
            Dim k As String = CStr(r)
            If _tB_Race.ContainsKey(k) = True Then
                Return _tB_Race(k)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            Dim k As String = CStr(r)
            If _tB_Race.ContainsKey(k) = False Then
                _tB_Race.Add(k, value)
            Else
                _tB_Race(k) = value
            End If
        End Set
    End Property

    Private Shared _useSwapRacesInEvenHeats As Integer
    Public Shared Property UseSwapRacesInEvenHeats As Integer
        Get
            Return _useSwapRacesInEvenHeats
        End Get
        Set(val As Integer)
            _useSwapRacesInEvenHeats = val
        End Set
    End Property
#End Region

End Class
