' Keeps Comp's shared results, tiebreak, print and program options in static fields, reached
' through shared properties and bulk functions. Most keyed values live in Dictionary(Of String, T)
' fields whose keys come from Key(...) applied to an integer index or a unit id string. The
' indexed properties return a default when a key is absent and add or overwrite on set, so reading
' never creates an entry. The All* functions hand out the live dictionaries and the Reset* subs
' refill them in place, which lets a whole table be read out and later loaded back.
' ClearComp460_Form6 and ClearComp460_Form11 return their groups of fields to new-competition
' values, and the tiebreak event-final overloads find units through Comp.Draw at Comp.LastFinal.
Option Strict On
Option Explicit On
Option Infer Off

Partial Public NotInheritable Class Comp


#Region " ResetX routines: used for loading .rex & .json results from pre-m14 files"
    ''' <summary>
    ''' Empties _ossCF in place and copies each pair in, so the field keeps its identity and a
    ''' reference taken earlier from AllOssCF sees the new contents. Keys are added exactly as
    ''' given, not passed through Key, so newValues must already use the key form the properties
    ''' build, for example a dictionary that AllOssCF returned. Passing AllOssCF() itself clears the
    ''' source before the loop and leaves the table empty. A Nothing argument throws in For Each
    ''' after the clear and also leaves it empty.
    ''' </summary>
    Public Shared Sub ResetOssCF(ByVal newValues As Dictionary(Of String, String))
        Call _ossCF.Clear()
        ' newValues is a Dictionary, so its keys are already distinct and Add cannot fail on a
        ' duplicate during the copy.
        For Each k As KeyValuePair(Of String, String) In newValues
            Call _ossCF.Add(k.Key, k.Value)
        Next
    End Sub
    ''' <summary>
    ''' Uses the same clear-then-copy approach as ResetOssCF, for _ossGT. The same rules about the
    ''' key form, passing the table's own dictionary, and Nothing apply.
    ''' </summary>
    Public Shared Sub ResetOssGT(ByVal newValues As Dictionary(Of String, String))
        Call _ossGT.Clear()
        For Each k As KeyValuePair(Of String, String) In newValues
            Call _ossGT.Add(k.Key, k.Value)
        Next
    End Sub
    ''' <summary>
    ''' Uses the same clear-then-copy approach for _ossPos. Because the entries are copied into the
    ''' existing dictionary, later edits to newValues do not reach _ossPos.
    ''' </summary>
    Public Shared Sub ResetOssPos(ByVal newValues As Dictionary(Of String, String))
        Call _ossPos.Clear()
        For Each k As KeyValuePair(Of String, String) In newValues
            Call _ossPos.Add(k.Key, k.Value)
        Next
    End Sub
    ''' <summary>
    ''' Does the clear-then-copy for Boolean values. A key missing from newValues is gone after the
    ''' call rather than left at its old value.
    ''' </summary>
    Public Shared Sub ResetOsxAdvancedRacesMode(ByVal newValues As Dictionary(Of String, Boolean))
        Call _osxAdvancedRacesMode.Clear()
        For Each k As KeyValuePair(Of String, Boolean) In newValues
            Call _osxAdvancedRacesMode.Add(k.Key, k.Value)
        Next
    End Sub
    ''' <summary>
    ''' Does the clear-then-copy for HeatStatus values. Enum values are copied by value, so the two
    ''' dictionaries share no entries afterwards.
    ''' </summary>
    Public Shared Sub ResetOssHS(ByVal newValues As Dictionary(Of String, M14.HeatStatus))
        Call _ossHS.Clear()
        For Each k As KeyValuePair(Of String, M14.HeatStatus) In newValues
            Call _ossHS.Add(k.Key, k.Value)
        Next
    End Sub
    ''' <summary>
    ''' Does the clear-then-copy for RaceStatus values. As with the other Reset subs, the copy
    ''' starts only after the old entries are removed.
    ''' </summary>
    Public Shared Sub ResetOssRS(ByVal newValues As Dictionary(Of String, M14.RaceStatus))
        Call _ossRS.Clear()
        For Each k As KeyValuePair(Of String, M14.RaceStatus) In newValues
            Call _ossRS.Add(k.Key, k.Value)
        Next
    End Sub
#End Region

#Region "Methods to access internal variables and properties"

    ''' <summary>
    ''' Returns the live field, not a copy, so a caller that adds or removes entries changes Comp's
    ''' state directly. Enumerating the result while any setter adds a key makes the enumerator
    ''' throw InvalidOperationException.
    ''' </summary>
    Public Shared Function AllNumHeats() As Dictionary(Of String, Integer)
        Return _numHeats
    End Function
    ''' <summary>
    ''' Returns the live dictionary. The same rule about shared changes and enumeration applies to
    ''' every All* function below.
    ''' </summary>
    Public Shared Function AllOsxNumRaces() As Dictionary(Of String, Integer)
        Return _osxNumRaces
    End Function
    Public Shared Function AllNumLines() As Dictionary(Of String, Integer)
        Return _numLines
    End Function
    ''' <summary>
    ''' The draw table is returned by reference. ClearComp460_Form6 leaves it untouched, so its
    ''' contents outlive that reset.
    ''' </summary>
    Public Shared Function AllDraw() As Dictionary(Of String, String)
        Return _draw
    End Function
    Public Shared Function AllOsxRaces() As Dictionary(Of String, String)
        Return _osxRaces
    End Function
    Public Shared Function AllOssRRE() As Dictionary(Of String, String)
        Return _ossRRE
    End Function
    Public Shared Function AllOssRRS() As Dictionary(Of String, String)
        Return _ossRRS
    End Function
    Public Shared Function AllOssPP() As Dictionary(Of String, String)
        Return _ossPP
    End Function
    Public Shared Function AllOssTotal() As Dictionary(Of String, String)
        Return _ossTotal
    End Function
    ''' <summary>
    ''' This pairs with ResetOssCF: saving what this returns and passing it back later restores the
    ''' table. Passing it back while it is still the live object empties the table, because the
    ''' reset clears it before copying.
    ''' </summary>
    Public Shared Function AllOssCF() As Dictionary(Of String, String)
        Return _ossCF
    End Function
    Public Shared Function AllOssGT() As Dictionary(Of String, String)
        Return _ossGT
    End Function
    Public Shared Function AllOssPos() As Dictionary(Of String, String)
        Return _ossPos
    End Function
    Public Shared Function AllOsxAdvancedRacesMode() As Dictionary(Of String, Boolean)
        Return _osxAdvancedRacesMode
    End Function

    ''' <summary>
    ''' The values are M14.HeatStatus enums. Only ClearComp460_Form6 and ResetOssHS among the shown
    ''' methods empty this dictionary.
    ''' </summary>
    Public Shared Function AllOssHS() As Dictionary(Of String, M14.HeatStatus)
        Return _ossHS
    End Function
    Public Shared Function AllOssRS() As Dictionary(Of String, M14.RaceStatus)
        Return _ossRS
    End Function

    ''' <summary>
    ''' Scans sessions 1 through TotNumSessions and keeps the largest NumTPI. For example, values 2,
    ''' 3 and 1 give 3. It starts from 0, so no sessions, or sessions that all report 0, return 0.
    ''' </summary>
    Public Shared Function MaxUsedTPIs() As Integer
        Dim tpis As Integer = 0
        For i As Integer = 1 To TotNumSessions()
            ' NumTPI(i) is evaluated twice whenever it beats the current maximum: once to compare
            ' and once to store.
            If tpis < NumTPI(i) Then tpis = NumTPI(i)
        Next
        Return tpis
    End Function

    ''' <summary>
    ''' Returns a session number, not a heat count. The strict less-than means the earliest session
    ''' wins a tie: heats of 4, 6 and 6 in sessions 1 to 3 return 2. When no session has more than 0
    ''' heats it returns 0, which callers must read as "none" rather than as a session index.
    ''' </summary>
    Public Shared Function SessionWithMaxUsedHeats() As Integer
        Dim heats As Integer = 0
        Dim ses As Integer = 0
        For i As Integer = 1 To TotNumSessions()
            ' A session with the same heat count as the current best does not replace it. That is
            ' what keeps the first maximum.
            If heats < NumHeats(i) Then
                heats = NumHeats(i)
                ses = i
            End If
        Next
        Return ses
    End Function


#End Region

#Region "TPI variables and access methods (OssTPIName"
    ''' <summary>
    ''' This counter is kept apart from the name dictionary below. ClearComp460_Form6 sets it back
    ''' to 0 when it empties the names.
    ''' </summary>
    Private Shared _totNumTPIs As Integer 'Tab1
    Private Shared _ossTPIName As New Dictionary(Of String, String) 'Tab1: Session, TPI


    ''' <summary>
    ''' The getter returns "" for an index that was never set, so a blank name and a missing one
    ''' cannot be told apart. The setter adds the key or overwrites the existing value.
    ''' </summary>
    Public Shared Property OssTPIName(ByVal x As Integer) As String
        Get
            Dim k As String = Key(x)
            ' The ContainsKey test stops an unknown index from throwing KeyNotFoundException, and
            ' reading does not add the key.
            If _ossTPIName.ContainsKey(k) Then
                Return _ossTPIName(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(x)
            If Not _ossTPIName.ContainsKey(k) Then
                Call _ossTPIName.Add(k, value)
            Else
                _ossTPIName(k) = value
            End If
        End Set
    End Property

#End Region


    '--------------------------------------------------------------
    'Tiebreaker Methods
    '--------------------------------------------------------------
#Region "Tiebreaker Methods"
    '------------------------
    ' Tiebreaker DB Methods
    '------------------------
#Region "Tiebreaker DB Methods"
    ' Tiebreaker 1 DB Methods
    Private Shared _tb1_Exists As Boolean
    ''' <summary>
    ''' This is a plain shared flag. ClearComp460_Form6 sets it to False, and nothing here sets it
    ''' from the group data.
    ''' </summary>
    Public Shared Property TB1_Exists() As Boolean
        Get
            Return _tb1_Exists
        End Get
        Set(ByVal value As Boolean)
            _tb1_Exists = value
        End Set
    End Property

    Private Shared _tb1_Status As M14.TBStatus
    ''' <summary>
    ''' ClearComp460_Form6 sets this to M14.TBStatus.NotOpenedYet explicitly rather than leaving the
    ''' enum's zero value.
    ''' </summary>
    Public Shared Property TB1_Status() As M14.TBStatus
        Get
            Return _tb1_Status
        End Get
        Set(ByVal value As M14.TBStatus)
            _tb1_Status = value
        End Set
    End Property


    Private Shared _tb1_NumGroups As Integer
    ''' <summary>
    ''' The group count is stored separately from the per-group dictionaries, and nothing ties it to
    ''' how many group keys exist. Looping 1 to TB1_NumGroups returns 0, "" or False for any group
    ''' that was never written.
    ''' </summary>
    Public Shared Property TB1_NumGroups() As Integer
        Get
            Return _tb1_NumGroups
        End Get
        Set(ByVal value As Integer)
            _tb1_NumGroups = value
        End Set
    End Property

    Private Shared _tb1_NumTPIinGroups As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' This holds the count per group number tbg and reads 0 for an unknown group, so a loop
    ''' bounded by this value simply runs no times for that group.
    ''' </summary>
    Public Shared Property TB1_NumTPIinGroups(ByVal tbg As Integer) As Integer
        Get
            Dim k As String = Key(tbg)
            If _tb1_NumTPIinGroups.ContainsKey(k) Then
                Return _tb1_NumTPIinGroups(k)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            Dim k As String = Key(tbg)
            If Not _tb1_NumTPIinGroups.ContainsKey(k) Then
                Call _tb1_NumTPIinGroups.Add(k, value)
            Else
                _tb1_NumTPIinGroups(k) = value
            End If
        End Set
    End Property

    Private Shared _tb1_GroupDescription As New Dictionary(Of String, String)
    ''' <summary>
    ''' This holds a text per group and reads "" when the group was never described.
    ''' </summary>
    Public Shared Property TB1_GroupDescription(ByVal tbg As Integer) As String
        Get
            Dim k As String = Key(tbg)
            If _tb1_GroupDescription.ContainsKey(k) Then
                Return _tb1_GroupDescription(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(tbg)
            If Not _tb1_GroupDescription.ContainsKey(k) Then
                Call _tb1_GroupDescription.Add(k, value)
            Else
                _tb1_GroupDescription(k) = value
            End If
        End Set
    End Property

    Private Shared _tb1_StartLowestFinal As New Dictionary(Of String, String)
    ''' <summary>
    ''' This is stored as a string per group, and an unset group reads "".
    ''' </summary>
    Public Shared Property TB1_StartLowestFinal(ByVal tbg As Integer) As String
        Get
            Dim k As String = Key(tbg)
            If _tb1_StartLowestFinal.ContainsKey(k) Then
                Return _tb1_StartLowestFinal(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(tbg)
            If Not _tb1_StartLowestFinal.ContainsKey(k) Then
                Call _tb1_StartLowestFinal.Add(k, value)
            Else
                _tb1_StartLowestFinal(k) = value
            End If
        End Set
    End Property

    Private Shared _tb1_Processed As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' An unset group reads False, so a group counts as processed only after it is written True
    ''' here. ClearComp460_Form6 empties the dictionary, which makes every group unprocessed again.
    ''' </summary>
    Public Shared Property TB1_Processed(ByVal tbg As Integer) As Boolean
        Get
            Dim k As String = Key(tbg)
            If _tb1_Processed.ContainsKey(k) Then
                Return _tb1_Processed(k)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim k As String = Key(tbg)
            If Not _tb1_Processed.ContainsKey(k) Then
                Call _tb1_Processed.Add(k, value)
            Else
                _tb1_Processed(k) = value
            End If
        End Set
    End Property


    Private Shared _tb1_Pos As New Dictionary(Of String, String) 'Tb1: TBPos for a Unit (position for Final for Heats results).  Note: Tb1_Pos is only used for heats results. 
    ''' <summary>
    ''' The key is built from both the group number and the entry number within it. TB1_UnitID uses
    ''' the same key shape, so one (tbg, tb) pair addresses both the unit id and its position.
    ''' </summary>
    Public Shared Property TB1_Pos(ByVal tbg As Integer, ByVal tb As Integer) As String
        Get
            ' Key(tbg, tb) is a different key from Key(tbg), so these entries never collide with
            ' the per-group values.
            Dim k As String = Key(tbg, tb)
            If _tb1_Pos.ContainsKey(k) Then
                Return _tb1_Pos(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(tbg, tb)
            If Not _tb1_Pos.ContainsKey(k) Then
                Call _tb1_Pos.Add(k, value)
            Else
                _tb1_Pos(k) = value
            End If
        End Set
    End Property
    Private Shared _tb1_UnitID As New Dictionary(Of String, String)
    ''' <summary>
    ''' This reads "" for an unset (tbg, tb). A caller that pairs it with TB1_Pos gets two blanks
    ''' for an entry that was never filled.
    ''' </summary>
    Public Shared Property TB1_UnitID(ByVal tbg As Integer, ByVal tb As Integer) As String
        Get
            Dim k As String = Key(tbg, tb)
            If _tb1_UnitID.ContainsKey(k) Then
                Return _tb1_UnitID(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(tbg, tb)
            If Not _tb1_UnitID.ContainsKey(k) Then
                Call _tb1_UnitID.Add(k, value)
            Else
                _tb1_UnitID(k) = value
            End If
        End Set
    End Property

    'Tiebreaker 2 DB Methods
    Private Shared _tb2_Exists As Boolean
    ''' <summary>
    ''' Tiebreaker 2 mirrors tiebreaker 1 member for member but uses its own fields. Writes to one
    ''' never appear in the other, and ClearComp460_Form6 resets both sets.
    ''' </summary>
    Public Shared Property TB2_Exists() As Boolean
        Get
            Return _tb2_Exists
        End Get
        Set(ByVal value As Boolean)
            _tb2_Exists = value
        End Set
    End Property

    Private Shared _tb2_Status As M14.TBStatus
    ''' <summary>
    ''' As with TB1_Status, the clear routine sets this to NotOpenedYet.
    ''' </summary>
    Public Shared Property TB2_Status() As M14.TBStatus
        Get
            Return _tb2_Status
        End Get
        Set(ByVal value As M14.TBStatus)
            _tb2_Status = value
        End Set
    End Property

    Private Shared _tb2_NumGroups As Integer
    ''' <summary>
    ''' This count is independent of TB1_NumGroups and of the tiebreaker 2 dictionaries, so it must
    ''' be set on its own.
    ''' </summary>
    Public Shared Property TB2_NumGroups() As Integer
        Get
            Return _tb2_NumGroups
        End Get
        Set(ByVal value As Integer)
            _tb2_NumGroups = value
        End Set
    End Property

    Private Shared _tb2_NumTPIinGroups As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' This reads 0 for a group that was never set, matching TB1_NumTPIinGroups.
    ''' </summary>
    Public Shared Property TB2_NumTPIinGroups(ByVal tbg As Integer) As Integer
        Get
            Dim k As String = Key(tbg)
            If _tb2_NumTPIinGroups.ContainsKey(k) Then
                Return _tb2_NumTPIinGroups(k)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            Dim k As String = Key(tbg)
            If Not _tb2_NumTPIinGroups.ContainsKey(k) Then
                Call _tb2_NumTPIinGroups.Add(k, value)
            Else
                _tb2_NumTPIinGroups(k) = value
            End If
        End Set
    End Property

    Private Shared _tb2_GroupDescription As New Dictionary(Of String, String)
    Public Shared Property TB2_GroupDescription(ByVal tbg As Integer) As String
        Get
            Dim k As String = Key(tbg)
            If _tb2_GroupDescription.ContainsKey(k) Then
                Return _tb2_GroupDescription(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(tbg)
            If Not _tb2_GroupDescription.ContainsKey(k) Then
                Call _tb2_GroupDescription.Add(k, value)
            Else
                _tb2_GroupDescription(k) = value
            End If
        End Set
    End Property

    Private Shared _tb2_StartLowestFinal As New Dictionary(Of String, String)
    Public Shared Property TB2_StartLowestFinal(ByVal tbg As Integer) As String
        Get
            Dim k As String = Key(tbg)
            If _tb2_StartLowestFinal.ContainsKey(k) Then
                Return _tb2_StartLowestFinal(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(tbg)
            If Not _tb2_StartLowestFinal.ContainsKey(k) Then
                Call _tb2_StartLowestFinal.Add(k, value)
            Else
                _tb2_StartLowestFinal(k) = value
            End If
        End Set
    End Property

    Private Shared _tb2_Processed As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' An unset group reads False here as well.
    ''' </summary>
    Public Shared Property TB2_Processed(ByVal tbg As Integer) As Boolean
        Get
            Dim k As String = Key(tbg)
            If _tb2_Processed.ContainsKey(k) Then
                Return _tb2_Processed(k)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim k As String = Key(tbg)
            If Not _tb2_Processed.ContainsKey(k) Then
                Call _tb2_Processed.Add(k, value)
            Else
                _tb2_Processed(k) = value
            End If
        End Set
    End Property


    Private Shared _tb2_Pos As New Dictionary(Of String, String)
    ''' <summary>
    ''' The key is the two-part (tbg, tb) form, shared with TB2_UnitID, as in tiebreaker 1.
    ''' </summary>
    Public Shared Property TB2_Pos(ByVal tbg As Integer, ByVal tb As Integer) As String
        Get
            Dim k As String = Key(tbg, tb)
            If _tb2_Pos.ContainsKey(k) Then
                Return _tb2_Pos(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(tbg, tb)
            If Not _tb2_Pos.ContainsKey(k) Then
                Call _tb2_Pos.Add(k, value)
            Else
                _tb2_Pos(k) = value
            End If
        End Set
    End Property
    Private Shared _tb2_UnitID As New Dictionary(Of String, String)
    ''' <summary>
    ''' This reads "" for an unset (tbg, tb).
    ''' </summary>
    Public Shared Property TB2_UnitID(ByVal tbg As Integer, ByVal tb As Integer) As String
        Get
            Dim k As String = Key(tbg, tb)
            If _tb2_UnitID.ContainsKey(k) Then
                Return _tb2_UnitID(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(tbg, tb)
            If Not _tb2_UnitID.ContainsKey(k) Then
                Call _tb2_UnitID.Add(k, value)
            Else
                _tb2_UnitID(k) = value
            End If
        End Set
    End Property
#End Region

    '------------------------
    ' Tiebreak event finals
    '------------------------
#Region "Tiebreak event finals methods: TBeF, etc."
    ''' <summary>
    ''' This dictionary is keyed by Key(h) on an integer final number. The position and group
    ''' dictionaries below are keyed by unit id strings instead.
    ''' </summary>
    Private Shared _tbeF As New Dictionary(Of String, Boolean) 'Key: Final (not Comp.Draw.row)
    ''' <summary>
    ''' Reads False for any final never flagged. ClearComp460_Form6 empties the dictionary so no
    ''' final stays flagged.
    ''' </summary>
    Public Shared Property TBeF(ByVal h As Integer) As Boolean
        Get
            Dim k As String = Key(h)
            If _tbeF.ContainsKey(k) Then
                Return _tbeF(k)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim k As String = Key(h)
            If Not _tbeF.ContainsKey(k) Then
                Call _tbeF.Add(k, value)
            Else
                _tbeF(k) = value
            End If
        End Set
    End Property


    Private Shared _tbeFPos As New Dictionary(Of String, String)
    ''' <summary>
    ''' This looks the unit up directly by id. The (h, l) overload below reaches the same
    ''' dictionary, so a value written through either overload is read back by the other for the
    ''' same unit.
    ''' </summary>
    Public Shared Property TBeFPos(ByVal u As String) As String
        Get
            Dim k As String = Key(u)
            If _tbeFPos.ContainsKey(k) Then
                Return _tbeFPos(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(u)
            If Not _tbeFPos.ContainsKey(k) Then
                Call _tbeFPos.Add(k, value)
            Else
                _tbeFPos(k) = value
            End If
        End Set
    End Property

    'uses last final
    Public Shared Property TBeFPos(ByVal h As Integer, ByVal l As Integer) As String
        'Key is just unit id, which is a tbPos, not comp.Draw(f, h, l)
        Get
            ' The unit comes from line l of heat h in the final Comp.LastFinal. The same (h, l)
            ' therefore points at a different unit once LastFinal changes.
            Dim u As String = Comp.Draw(Comp.LastFinal, h, l)
            ' In VB a string compared with Nothing is treated like "". Both tests catch an unset
            ' draw cell, which returns "" without a dictionary lookup.
            If u = Nothing Or u = "" Then Return ""
            Dim k As String = Key(u)
            If _tbeFPos.ContainsKey(k) Then
                Return _tbeFPos(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' The setter keys the entry by whatever Comp.Draw returns for LastFinal at the moment
            ' of the call.
            Dim k As String = Key(Comp.Draw(Comp.LastFinal, h, l))
            If Not _tbeFPos.ContainsKey(k) Then
                Call _tbeFPos.Add(k, value)
            Else
                _tbeFPos(k) = value
            End If
        End Set
    End Property

    Private Shared _tbeFGroup As New Dictionary(Of String, String)
    ''' <summary>
    ''' This is keyed by unit id like TBeFPos(u), and an unknown unit reads "".
    ''' </summary>
    Public Shared Property TBeFGroup(ByVal u As String) As String
        Get
            Dim k As String = Key(u)
            If _tbeFGroup.ContainsKey(k) Then
                Return _tbeFGroup(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(u)
            If Not _tbeFGroup.ContainsKey(k) Then
                Call _tbeFGroup.Add(k, value)
            Else
                _tbeFGroup(k) = value
            End If
        End Set
    End Property


    Public Shared Property TBeFGroup(ByVal h As Integer, ByVal l As Integer) As String
        Get
            ' The unit is resolved through Comp.Draw at Comp.LastFinal, as in TBeFPos(h, l), so
            ' both overloads share entries for the same unit.
            Dim u As String = Comp.Draw(Comp.LastFinal, h, l)
            ' An empty draw cell returns "" before any lookup is made.
            If u = Nothing Or u = "" Then Return ""
            Dim k As String = Key(u)
            If _tbeFGroup.ContainsKey(k) Then
                Return _tbeFGroup(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' The entry is stored under the unit found in the draw at the time of the call.
            Dim k As String = Key(Comp.Draw(Comp.LastFinal, h, l))
            If Not _tbeFGroup.ContainsKey(k) Then
                Call _tbeFGroup.Add(k, value)
            Else
                _tbeFGroup(k) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as the other Reset subs. The keys are stored as given, so they must be in
    ''' the form Key(h) produces, such as the keys that AllTBeF returned.
    ''' </summary>
    Public Shared Sub ResetTBeF(ByVal newValues As Dictionary(Of String, Boolean))
        Call _tbeF.Clear()
        For Each k As KeyValuePair(Of String, Boolean) In newValues
            Call _tbeF.Add(k.Key, k.Value)
        Next
    End Sub
    ''' <summary>
    ''' The keys must be in the unit-id form that Key(u) builds. Otherwise neither TBeFPos overload
    ''' will find them.
    ''' </summary>
    Public Shared Sub ResetTBeFPos(ByVal newValues As Dictionary(Of String, String))
        Call _tbeFPos.Clear()
        For Each k As KeyValuePair(Of String, String) In newValues
            Call _tbeFPos.Add(k.Key, k.Value)
        Next
    End Sub
    ''' <summary>
    ''' Performs the same clear-then-copy for group names per unit. Passing AllTBeFGroup() itself
    ''' leaves the table empty.
    ''' </summary>
    Public Shared Sub ResetTBeFGroup(ByVal newValues As Dictionary(Of String, String))
        Call _tbeFGroup.Clear()
        For Each k As KeyValuePair(Of String, String) In newValues
            Call _tbeFGroup.Add(k.Key, k.Value)
        Next
    End Sub
    ''' <summary>
    ''' Returns the live dictionary, so it pairs with ResetTBeF for saving and reloading the table.
    ''' </summary>
    Public Shared Function AllTBeF() As Dictionary(Of String, Boolean)
        Return _tbeF
    End Function
    Public Shared Function AllTBeFPos() As Dictionary(Of String, String)
        Return _tbeFPos
    End Function
    Public Shared Function AllTBeFGroup() As Dictionary(Of String, String)
        Return _tbeFGroup
    End Function
#End Region
#End Region


#Region "Comp Options (part 1 of 2) moved from comp460F6_Heats"

    ''' <summary>
    ''' ClearComp460_Form6 sets this integer back to 0.
    ''' </summary>
    Private Shared _sesPreResCreated As Integer 'Used in SessionResultsData.

    'Use to see if OSS test server was run -- use to record deliveries as runs, etc.
    Private Shared _ossTestMode As Boolean 'Set to False when Comp is opened and is NOT set to True during the session.

    ''' <summary>
    ''' This upload flag starts False after ClearComp460_Form6 and is changed only through
    ''' OSSAutoUploadMode.
    ''' </summary>
    Private Shared _ossAutoUploadMode As Boolean

    Private Shared _assistLiveStream As Boolean

    ''' <summary>
    ''' ClearComp460_Form6 sets this to M14.SFPopulationMethod.Seeding rather than the enum's zero
    ''' value.
    ''' </summary>
    Private Shared _sfPopMethod As M14.SFPopulationMethod

    Private Shared _ossCountBack As Boolean 'Set to True if CountBack running. Set to False if Count Forward running.
    'Replaces !ableToAcTab3 and !ableToAcTab4


    Public Shared Property SesPreResCreated() As Integer
        Get
            Return _sesPreResCreated
        End Get
        Set(ByVal value As Integer)
            _sesPreResCreated = value
        End Set
    End Property


    ''' <summary>
    ''' This exposes _ossTestMode with no checks, so the rule in that field's comment is kept only
    ''' by callers.
    ''' </summary>
    Public Shared Property OSSTestMode() As Boolean
        Get
            Return _ossTestMode
        End Get
        Set(ByVal value As Boolean)
            _ossTestMode = value
        End Set
    End Property

    Public Shared Property OSSAutoUploadMode() As Boolean
        Get
            Return _ossAutoUploadMode
        End Get
        Set(ByVal value As Boolean)
            _ossAutoUploadMode = value
        End Set
    End Property


    Public Shared Property AssistLiveStream() As Boolean
        Get
            Return _assistLiveStream
        End Get
        Set(ByVal value As Boolean)
            _assistLiveStream = value
        End Set
    End Property

    Public Shared Property SFPopMethod() As M14.SFPopulationMethod
        Get
            Return _sfPopMethod
        End Get
        Set(ByVal value As M14.SFPopulationMethod)
            _sfPopMethod = value
        End Set
    End Property

    ''' <summary>
    ''' Writing False here records that Count Forward is running, as the backing field's comment
    ''' describes.
    ''' </summary>
    Public Shared Property OSSCountBack() As Boolean
        Get
            Return _ossCountBack
        End Get
        Set(ByVal value As Boolean)
            _ossCountBack = value
        End Set
    End Property

    Private Shared _cftoFinals As Boolean
    ''' <summary>
    ''' This flag resets to False in ClearComp460_Form6.
    ''' </summary>
    Public Shared Property CFtoFinals() As Boolean
        Get
            Return _cftoFinals
        End Get
        Set(ByVal value As Boolean)
            _cftoFinals = value
        End Set
    End Property

    Private Shared _posMode As Boolean
    Public Shared Property PosMode() As Boolean
        Get
            Return _posMode
        End Get
        Set(ByVal value As Boolean)
            _posMode = value
        End Set
    End Property

    Private Shared _totalsOnly As Boolean
    Public Shared Property TotalsOnly() As Boolean
        Get
            Return _totalsOnly
        End Get
        Set(ByVal value As Boolean)
            _totalsOnly = value
        End Set
    End Property

    Private Shared _ossTPIIDType As Integer
    ''' <summary>
    ''' This is stored as a bare Integer with no checks, and ClearComp460_Form6 resets it to 0.
    ''' </summary>
    Public Shared Property OSSTPIIDType() As Integer
        Get
            Return _ossTPIIDType
        End Get
        Set(ByVal value As Integer)
            _ossTPIIDType = value
        End Set
    End Property

    Private Shared _ossTPIHatColName As New Dictionary(Of String, String) 'Dict - key: Long TPI#
    ''' <summary>
    ''' Keyed by Key(l) on a TPI number, and an unset TPI reads "". The short code and colour below
    ''' use the same key, so each TPI number addresses all three.
    ''' </summary>
    Public Shared Property OSSTPIHatColName(ByVal l As Integer) As String
        Get
            Dim k As String = Key(l)
            If _ossTPIHatColName.ContainsKey(k) Then
                Return _ossTPIHatColName(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(l)
            If Not _ossTPIHatColName.ContainsKey(k) Then
                Call _ossTPIHatColName.Add(k, value)
            Else
                _ossTPIHatColName(k) = value
            End If
        End Set
    End Property

    Private Shared _ossTPIHatColShortCode As New Dictionary(Of String, String) 'Dict - key: Long TPI#
    ''' <summary>
    ''' Reads "" for a TPI that has no short code.
    ''' </summary>
    Public Shared Property OSSTPIHatColShortCode(ByVal l As Integer) As String
        Get
            Dim k As String = Key(l)
            If _ossTPIHatColShortCode.ContainsKey(k) Then
                Return _ossTPIHatColShortCode(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(l)
            If Not _ossTPIHatColShortCode.ContainsKey(k) Then
                Call _ossTPIHatColShortCode.Add(k, value)
            Else
                _ossTPIHatColShortCode(k) = value
            End If
        End Set
    End Property

    Private Shared _ossTPIHatColor As New Dictionary(Of String, Color) 'Dict - key: Long TPI#
    ''' <summary>
    ''' An unset TPI returns Nothing, which for the Color structure is its default value. A caller
    ''' cannot tell that apart from a default colour that was actually stored.
    ''' </summary>
    Public Shared Property OSSTPIHatColor(ByVal l As Integer) As Color
        Get
            Dim k As String = Key(l)
            If _ossTPIHatColor.ContainsKey(k) Then
                Return _ossTPIHatColor(k)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Color)
            Dim k As String = Key(l)
            If Not _ossTPIHatColor.ContainsKey(k) Then
                Call _ossTPIHatColor.Add(k, value)
            Else
                _ossTPIHatColor(k) = value
            End If
        End Set
    End Property

    Private Shared _ossTPICustomIDUsed As Boolean
    ''' <summary>
    ''' This flag is separate from the _ossTPICustomID entries. Setting it False leaves any stored
    ''' ids in place until ClearComp460_Form6 runs.
    ''' </summary>
    Public Shared Property OSSTPICustomIDUsed() As Boolean
        Get
            Return _ossTPICustomIDUsed
        End Get
        Set(ByVal value As Boolean)
            _ossTPICustomIDUsed = value
        End Set
    End Property

    Private Shared _ossTPICustomID As New Dictionary(Of String, String) 'Dict - key: Long TPI#
    ''' <summary>
    ''' Keyed by Key(l) like the hat colour fields, and an unset TPI reads "".
    ''' </summary>
    Public Shared Property OSSTPICustomID(ByVal l As Integer) As String
        Get
            Dim k As String = Key(l)
            If _ossTPICustomID.ContainsKey(k) Then
                Return _ossTPICustomID(k)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim k As String = Key(l)
            If Not _ossTPICustomID.ContainsKey(k) Then
                Call _ossTPICustomID.Add(k, value)
            Else
                _ossTPICustomID(k) = value
            End If
        End Set
    End Property

    Private Shared _numRaceNameOverrides As Integer
    ''' <summary>
    ''' This count is stored on its own, and ClearComp460_Form6 resets it to 0.
    ''' </summary>
    Public Shared Property NumRaceNameOverrides() As Integer
        Get
            Return _numRaceNameOverrides
        End Get
        Set(ByVal value As Integer)
            _numRaceNameOverrides = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the Form6 state to a new-competition state. Dictionaries are cleared in place rather
    ''' than replaced, so any reference already handed out by an All* function stays the same object
    ''' but now holds no entries.
    ''' _numHeats, _numLines and _draw are not touched by this method.
    ''' </summary>
    Public Shared Sub ClearComp460_Form6()

        ' The Form6 data-panel flag is cleared through its property before the fields are reset.
        DataPanelStateHighForm6 = False

        ' Zeroes the status, then empties the session, heat, race and draw dictionaries in place
        ' rather than replacing them.
        _ossStatus = 0
        _ossNumHeats.Clear()
        _ossNumRaces.Clear()
        _osxNumRaces.Clear()
        _ossNumLines.Clear()
        _ossHS.Clear()
        _ossRS.Clear()
        _ossRaces.Clear()
        _osxAdvancedRacesMode.Clear()
        _osxRaces.Clear()
        _ossDraw.Clear()


        ' The three race-result dictionaries are emptied together.
        _ossRRE.Clear()
        _ossTRRE.Clear()
        _ossRRS.Clear()

        ' These Tab2 tables are emptied in place, so a caller holding AllOssPP, AllOssTotal,
        ' AllOssCF, AllOssGT or AllOssPos afterwards sees empty dictionaries.
        _ossUsePP.Clear()  'Tab2
        _ossPP.Clear() 'Tab2
        _ossTotal.Clear() 'Tab2
        _ossCF.Clear() 'Tab2
        _ossGT.Clear() 'Tab2
        _ossPos.Clear() 'Tab2

        ' The TPI count and the TPI names are reset together, so the count never outlives the
        ' names.
        _totNumTPIs = 0 'Tab1
        _ossTPIName.Clear()


        'Tiebreaker 1
        _tb1_Exists = False
        ' Sets the tiebreaker 1 status to NotOpenedYet explicitly, alongside zeroing the group
        ' count and emptying every tiebreaker 1 table.
        _tb1_Status = M14.TBStatus.NotOpenedYet
        _tb1_NumGroups = 0
        _tb1_NumTPIinGroups.Clear()
        _tb1_GroupDescription.Clear()
        _tb1_StartLowestFinal.Clear()
        _tb1_Processed.Clear()
        _tb1_Pos.Clear()
        _tb1_UnitID.Clear()

        'Tiebreaker 2
        _tb2_Exists = False
        ' Tiebreaker 2 gets the identical reset, so neither tiebreaker keeps state from the
        ' previous competition.
        _tb2_Status = M14.TBStatus.NotOpenedYet
        _tb2_NumGroups = 0
        _tb2_NumTPIinGroups.Clear()
        _tb2_GroupDescription.Clear()
        _tb2_StartLowestFinal.Clear()
        _tb2_Processed.Clear()
        _tb2_Pos.Clear()
        _tb2_UnitID.Clear()

        'Tiebreak Final
        _tbeF.Clear() 'Key: unit#, Value: tbeF
        ' The unit-keyed position and group tables are emptied together with the per-final flags.
        _tbeFPos.Clear() 'Key: unit#, Value: tbeFPos
        _tbeFGroup.Clear() 'Key: unit#, Value: tbeFGroup

        'Comp Options (part 1 of 2)
        _sesPreResCreated = 0
        _ossTestMode = False
        _ossAutoUploadMode = False
        _assistLiveStream = False
        ' Seeding is the starting method after a reset, not the enum's zero value.
        _sfPopMethod = M14.SFPopulationMethod.Seeding
        _ossCountBack = False
        _cftoFinals = False


        _posMode = False

        _totalsOnly = False
        _ossTPIIDType = 0

        ' The hat name, short code and colour tables are emptied together, so no TPI keeps part of
        ' its hat data.
        _ossTPIHatColName.Clear()
        _ossTPIHatColShortCode.Clear()
        _ossTPIHatColor.Clear()

        ' The custom-id flag and its dictionary are reset together.
        _ossTPICustomIDUsed = False
        _ossTPICustomID.Clear()

        ' This is the last Form6 value. The Form11 and Form12 settings below are left to their own
        ' routines.
        _numRaceNameOverrides = 0
    End Sub
#End Region ' moved from comp460F6



#Region "Comp Options (part 2): Rplaces Module A8: Read Me"

    '460_Form11
    Private Shared _DataPanelStateHighForm11 As Boolean 'Replaces .Datapanel(11, 96). 
    ''' <summary>
    ''' This flag is reset by ClearComp460_Form11, not by ClearComp460_Form6.
    ''' </summary>
    Public Shared Property DataPanelStateHighForm11() As Boolean
        Get
            Return _DataPanelStateHighForm11
        End Get
        Set(ByVal value As Boolean)
            _DataPanelStateHighForm11 = value
        End Set
    End Property
    'Replaces .Datapanel(11, 9)
    Private Shared _f6PrintType As String
    ''' <summary>
    ''' This is a free string with no checks. After ClearComp460_Form11 it holds Nothing rather than
    ''' "".
    ''' </summary>
    Public Shared Property F6PrintType() As String
        Get
            Return _f6PrintType
        End Get
        Set(ByVal value As String)
            _f6PrintType = value
        End Set
    End Property

    'Replaces .Datapanel(11, 13)
    Private Shared _f6Heading As Boolean
    Public Shared Property F6Heading() As Boolean
        Get
            Return _f6Heading
        End Get
        Set(ByVal value As Boolean)
            _f6Heading = value
        End Set
    End Property

    'Relaces .Datapanel(11, 14)
    Private Shared _f6HeadingStd As Boolean
    Public Shared Property F6HeadingStd() As Boolean
        Get
            Return _f6HeadingStd
        End Get
        Set(ByVal value As Boolean)
            _f6HeadingStd = value
        End Set
    End Property

    'Replaces .Datapanel(11, 15)
    Private Shared _f6HeadingCust As Boolean
    Public Shared Property F6HeadingCust() As Boolean
        Get
            Return _f6HeadingCust
        End Get
        Set(ByVal value As Boolean)
            _f6HeadingCust = value
        End Set
    End Property

    'Replaces .Datapanel(11, 100)
    Private Shared _f6Header As Boolean
    Public Shared Property F6Header() As Boolean
        Get
            Return _f6Header
        End Get
        Set(ByVal value As Boolean)
            _f6Header = value
        End Set
    End Property

    'Replaces .Datapanel(11, 101)
    Private Shared _f6Footer As Boolean
    Public Shared Property F6Footer() As Boolean
        Get
            Return _f6Footer
        End Get
        Set(ByVal value As Boolean)
            _f6Footer = value
        End Set
    End Property
    'Replaces .Datapanel(11, 102)
    Private Shared _f6AddText1 As Boolean
    Public Shared Property F6AddText1() As Boolean
        Get
            Return _f6AddText1
        End Get
        Set(ByVal value As Boolean)
            _f6AddText1 = value
        End Set
    End Property

    'Replaces .Datapanel(11, 108)
    Private Shared _f6AddText2 As Boolean
    Public Shared Property F6AddText2() As Boolean
        Get
            Return _f6AddText2
        End Get
        Set(ByVal value As Boolean)
            _f6AddText2 = value
        End Set
    End Property

    'Replaces .Datapanel(11, 103)
    Private Shared _f6GroupName As Boolean
    Public Shared Property F6GroupName() As Boolean
        Get
            Return _f6GroupName
        End Get
        Set(ByVal value As Boolean)
            _f6GroupName = value
        End Set
    End Property
    'Replaces .Datapanel(11, 17)
    Private Shared _f6TrainerName As Boolean
    Public Shared Property F6TrainerName() As Boolean
        Get
            Return _f6TrainerName
        End Get
        Set(ByVal value As Boolean)
            _f6TrainerName = value
        End Set
    End Property

    'Replaces .Datapanel(11, 104)
    Private Shared _f6TrainerPhone As Boolean
    Public Shared Property F6TrainerPhone() As Boolean
        Get
            Return _f6TrainerPhone
        End Get
        Set(ByVal value As Boolean)
            _f6TrainerPhone = value
        End Set
    End Property

    'Replaces .Datapanel(11, 19)
    Private Shared _f6RiderName As Boolean
    Public Shared Property F6RiderName() As Boolean
        Get
            Return _f6RiderName
        End Get
        Set(ByVal value As Boolean)
            _f6RiderName = value
        End Set
    End Property

    'Replaces .Datapanel(11, 106)
    Private Shared _f6RiderPhone As Boolean
    Public Shared Property F6RiderPhone() As Boolean
        Get
            Return _f6RiderPhone
        End Get
        Set(ByVal value As Boolean)
            _f6RiderPhone = value
        End Set
    End Property

    'Replaces .Datapanel(11, 18)
    Private Shared _f6PonyName As Boolean
    Public Shared Property F6PonyName() As Boolean
        Get
            Return _f6PonyName
        End Get
        Set(ByVal value As Boolean)
            _f6PonyName = value
        End Set
    End Property

    'Replaces .Datapanel(11, 16)
    Private Shared _f6CustHeadingText As String
    Public Shared Property F6CustHeadingText() As String
        Get
            Return _f6CustHeadingText
        End Get
        Set(ByVal value As String)
            _f6CustHeadingText = value
        End Set
    End Property

    'Replaces .Datapanel(11, 107)
    Private Shared _f6AddInfoText1 As String
    Public Shared Property F6AddInfoText1() As String
        Get
            Return _f6AddInfoText1
        End Get
        Set(ByVal value As String)
            _f6AddInfoText1 = value
        End Set
    End Property
    'Replaces .Datapanel(11, 110)
    Private Shared _f6AddInfoText2 As String
    Public Shared Property F6AddInfoText2() As String
        Get
            Return _f6AddInfoText2
        End Get
        Set(ByVal value As String)
            _f6AddInfoText2 = value
        End Set
    End Property

    ''' <summary>
    ''' Resets every Form11 print setting: the data-panel flag through its property and the rest
    ''' directly through their fields. Flags become False and text fields become Nothing, so a
    ''' caller that reads one and calls a string method on it must first check for Nothing.
    ''' </summary>
    Public Shared Sub ClearComp460_Form11()
        'ClearForm11
        DataPanelStateHighForm11 = False
        ' Uses Nothing, not "". VB's = "" comparison still treats it as empty, but .Length on it
        ' would throw.
        _f6PrintType = Nothing
        _f6Heading = False
        _f6HeadingStd = False
        _f6HeadingCust = False
        _f6Header = False
        _f6Footer = False
        _f6AddText1 = False
        _f6AddText2 = False
        _f6GroupName = False
        _f6TrainerName = False
        _f6TrainerPhone = False
        _f6RiderName = False
        _f6RiderPhone = False
        _f6PonyName = False
        ' All three text settings are set to Nothing, the same as the print type.
        _f6CustHeadingText = Nothing
        _f6AddInfoText1 = Nothing
        _f6AddInfoText2 = Nothing
    End Sub


    '460_Form12
    Private Shared _DataPanelStateHighForm12 As Boolean 'Replaces .Datapanel(12, 96). 
    'Used 1 time: .Datapanel(12, 100) = "False" to determine whether or not to turn off DP12 if switch times are updated while at this form.  All other things on DP12 are manually updated so not set to False.
    Public Shared Property DataPanelStateHighForm12() As Boolean
        Get
            ' This exposes the Form12 flag with no checks. Neither clear routine shown here resets
            ' it.
            Return _DataPanelStateHighForm12
        End Get
        Set(ByVal value As Boolean)
            _DataPanelStateHighForm12 = value
        End Set
    End Property
    ''' <summary>
    ''' This warning flag is not reset by ClearComp460_Form6 or ClearComp460_Form11, so it keeps its
    ''' value across those calls.
    ''' </summary>
    Private Shared _apWarnUserAboutTpiUpdates As Boolean 'Replaces .Datapanel(12, 101) 
    Public Shared Property ApWarnUserAboutTpiUpdates() As Boolean
        Get
            Return _apWarnUserAboutTpiUpdates
        End Get
        Set(ByVal value As Boolean)
            _apWarnUserAboutTpiUpdates = value
        End Set
    End Property

    'Replaces .Datapanel(12, 10) collect & store the Lines per Ses, SF and Final for Create Program and Copy from Competition.  
    '10-Mar-2018 CHANGE: all lines list is for 1 TPI... used to not be true ... removed a "\" delim.
    Private Shared _apLinesSes As String 'Is a string of lines/tpi: "n\n\n..."
    ''' <summary>
    ''' The semifinal and final line lists are strings in the same form as _apLinesSes. No clear
    ''' routine shown here resets them.
    ''' </summary>
    Private Shared _apLinesSF As String
    Private Shared _apLinesFin As String
    ''' <summary>
    ''' The properties store and return the raw string with no parsing or checks, so any format is
    ''' up to the callers.
    ''' </summary>
    Public Shared Property ApLinesSes() As String
        Get
            Return _apLinesSes
        End Get
        Set(ByVal value As String)
            _apLinesSes = value
        End Set
    End Property
    Public Shared Property ApLinesSF() As String
        Get
            Return _apLinesSF
        End Get
        Set(ByVal value As String)
            _apLinesSF = value
        End Set
    End Property
    Public Shared Property ApLinesFin() As String
        Get
            Return _apLinesFin
        End Get
        Set(ByVal value As String)
            _apLinesFin = value
        End Set
    End Property


    ''' <summary>
    ''' Normal-mode distances per stage are stored as Integers, read as 0 until set, and reset by
    ''' neither clear routine.
    ''' </summary>
    Private Shared _apDistSesNormal As Integer  'Replaces .DataPanel(12,15)
    Private Shared _apDistSfNormal As Integer 'Replaces .DataPanel(12,16) 
    Private Shared _apDistFinNormal As Integer 'Replaces .DataPanel(12,17) 
    Public Shared Property ApDistSesNormal() As Integer
        Get
            Return _apDistSesNormal
        End Get
        Set(ByVal value As Integer)
            _apDistSesNormal = value
        End Set
    End Property
    Public Shared Property ApDistSFNormal() As Integer
        Get
            Return _apDistSfNormal
        End Get
        Set(ByVal value As Integer)
            _apDistSfNormal = value
        End Set
    End Property
    Public Shared Property ApDistFinNormal() As Integer
        Get
            Return _apDistFinNormal
        End Get
        Set(ByVal value As Integer)
            _apDistFinNormal = value
        End Set
    End Property

    ''' <summary>
    ''' The double distances are kept in separate fields from the normal ones, so setting one never
    ''' changes the other.
    ''' </summary>
    Private Shared _apDistSesDouble As Integer  'Replaces .DataPanel(12,18)
    Private Shared _apDistSfDouble As Integer 'Replaces .DataPanel(12,19) 
    Private Shared _apDistFinDouble As Integer 'Replaces .DataPanel(12,20) 
    Public Shared Property ApDistSesDouble() As Integer
        Get
            Return _apDistSesDouble
        End Get
        Set(ByVal value As Integer)
            _apDistSesDouble = value
        End Set
    End Property
    Public Shared Property ApDistSFDouble() As Integer
        Get
            Return _apDistSfDouble
        End Get
        Set(ByVal value As Integer)
            _apDistSfDouble = value
        End Set
    End Property
    ''' <summary>
    ''' This is the last of the Ap* distance settings and, like the others, it is passed straight
    ''' through with no checks.
    ''' </summary>
    Public Shared Property ApDistFinDouble() As Integer
        Get
            Return _apDistFinDouble
        End Get
        Set(ByVal value As Integer)
            _apDistFinDouble = value
        End Set
    End Property


#End Region

#Region "ApX Methods: Numbers by Session.. Does not use s,f,l or u index"

    'Use ApX set in f7Heats only - to record the number of heats from the Program -- this is useful to keep if a multi-round event has > 1 TPI in the first round
    'and only  1 TPI in later rounds (figure #Competitors/#heats in the session to get TPI - works with open/slug races, but...
    'could fail with >1 TPI in the session -- 9 in 1...9 in 2...2 in 3 always gets #heats in 3 = 1 = number of Qual Cmps. This info in the Comp, better in Program)
    Private Shared _apNumHeats As New Dictionary(Of String, Integer) 'Key: s - session

#End Region


End Class
