' Holds the race table in shared, process-wide storage: an ordered list of race ids plus one
' dictionary per attribute, each keyed by race id. Indexed properties read and write single
' attributes and return an empty string or False for ids that have no entry. SaveAllRaces writes a
' leading version line, then seven "Tag, Key=id, Value=value" lines for each id in list order.
' ReadAllRaces clears everything and rebuilds the table from such a file through ProcessLine. The
' id list is filled only while loading, so positional lookups and saving see only races that came
' from a file.
Option Strict On

Imports System.Linq
Imports ElteLix.M3
Imports ElteLix.M9
Imports ElteLix.M10
Imports ElteLix.M12
Public NotInheritable Class Race

    ''' <summary>
    ''' Gives races their order: NameFromIndex, NumRaces, AllRaceIDs and SaveAllRaces all walk this
    ''' list, and AddKeyIfMissing keeps each id in it once.
    ''' </summary>
    Private Shared _id As New Generic.List(Of String)
    Private Shared _name As New Generic.Dictionary(Of String, String)
    Private Shared _equipmentLayoutPart1 As New Generic.Dictionary(Of String, String)
    Private Shared _equipmentLayoutPart2 As New Generic.Dictionary(Of String, String)
    Private Shared _equipmentLayoutPart3 As New Generic.Dictionary(Of String, String)
    Private Shared _speed As New Generic.Dictionary(Of String, Boolean)
    Private Shared _agility As New Generic.Dictionary(Of String, Boolean)
    Private Shared _accuracy As New Generic.Dictionary(Of String, Boolean)


    ''' <summary>
    ''' The setter stores the value under rId but does not add rId to _id, so a race created only
    ''' through setters is not counted by NumRaces and not written by SaveAllRaces. The other six
    ''' properties follow the same get and set pattern.
    ''' </summary>
    Public Shared Property Name(ByVal rId As String) As String
        Get
            If _name.ContainsKey(rId) Then
                Return _name.Item(rId)
            Else
                Return ""
            End If
            End Get
        Set(ByVal value As String)
            If _name.ContainsKey(rId) = False Then
                _name.Add(rId, value)
            Else
                _name.Item(rId) = value
            End If
        End Set
    End Property

    Public Shared Property EquipmentLayoutPart1(ByVal rId As String) As String
        Get
            If _equipmentLayoutPart1.ContainsKey(rId) Then
                Return _equipmentLayoutPart1.Item(rId)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If _equipmentLayoutPart1.ContainsKey(rId) = False Then
                _equipmentLayoutPart1.Add(rId, value)
            Else
                _equipmentLayoutPart1.Item(rId) = value
            End If
        End Set
    End Property

    Public Shared Property EquipmentLayoutPart2(ByVal rId As String) As String
        Get
            If _equipmentLayoutPart2.ContainsKey(rId) Then
                Return _equipmentLayoutPart2.Item(rId)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If _equipmentLayoutPart2.ContainsKey(rId) = False Then
                _equipmentLayoutPart2.Add(rId, value)
            Else
                _equipmentLayoutPart2.Item(rId) = value
            End If
        End Set
    End Property

    Public Shared Property EquipmentLayoutPart3(ByVal rId As String) As String
        Get
            If _equipmentLayoutPart3.ContainsKey(rId) Then
                Return _equipmentLayoutPart3.Item(rId)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If _equipmentLayoutPart3.ContainsKey(rId) = False Then
                _equipmentLayoutPart3.Add(rId, value)
            Else
                _equipmentLayoutPart3.Item(rId) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' An unknown id reads as False, the same as a stored False, so a missing entry cannot be told
    ''' apart from an explicit one.
    ''' </summary>
    Public Shared Property Speed(ByVal rId As String) As Boolean
        Get
            If _speed.ContainsKey(rId) Then
                Return _speed.Item(rId)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If _speed.ContainsKey(rId) = False Then
                _speed.Add(rId, value)
            Else
                _speed.Item(rId) = value
            End If
        End Set
    End Property

    Public Shared Property Agility(ByVal rId As String) As Boolean
        Get
            If _agility.ContainsKey(rId) Then
                Return _agility.Item(rId)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If _agility.ContainsKey(rId) = False Then
                _agility.Add(rId, value)
            Else
                _agility.Item(rId) = value
            End If
        End Set
    End Property

    Public Shared Property Accuracy(ByVal rId As String) As Boolean
        Get
            If _accuracy.ContainsKey(rId) Then
                Return _accuracy.Item(rId)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If _accuracy.ContainsKey(rId) = False Then
                _accuracy.Add(rId, value)
            Else
                _accuracy.Item(rId) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps a grid position to a name for zero-based or one-based callers; for example base 1 with
    ''' x 3 reads _id(2), the third id. Only 0 and 1 are handled: any other base leaves raceId
    ''' Nothing, and the dictionary lookup in Name raises ArgumentNullException for Nothing. An x
    ''' outside the list raises ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function NameFromIndex(ByVal x As Integer, ByVal base As Integer) As String
        Dim raceId As String = Nothing

        'racenames in flexgrids are always base0
        If base = 0 Then
            'part of _id is key so myKey= ...
            raceId = _id(x)
        End If

        If base = 1 Then
            'part of _id is key so myKey= ...
            raceId = _id(x - 1)
        End If

        Return Name(raceId)
    End Function

    Public Shared Function NumRaces() As Integer
        Return _id.Count
    End Function

    ''' <summary>
    ''' Scans every stored name in order and returns the id of the first exact, case-sensitive
    ''' match. When nothing matches, FirstOrDefault yields an empty pair whose Key is Nothing.
    ''' </summary>
    Public Shared Function RaceIdFromRaceName(ByVal raceName As String) As String
        If String.IsNullOrEmpty(raceName) Then
            Return Nothing
        Else
            Return ((From kvp As KeyValuePair(Of String, String) In _name Where kvp.Value = raceName Select kvp).FirstOrDefault.Key)
        End If

    End Function
    Private Shared Sub AddKeyIfMissing(ByVal myKey As String)
        If _id.Contains(myKey) = False Then
            _id.Add(myKey)
        End If
    End Sub

    ''' <summary>
    ''' Returns the live _id list itself, not a copy, because the assignment replaces the new list.
    ''' Any change a caller makes to the result changes the stored order and count.
    ''' </summary>
    Public Shared Function AllRaceIDs() As Generic.List(Of String)
        Dim xId As New Generic.List(Of String)
        xId = _id
        Return xId
    End Function

    ''' <summary>
    ''' Empties the list and every dictionary together, so no attribute survives from a previous
    ''' load.
    ''' </summary>
    Private Shared Function ClearAllRaces() As Boolean
        _id.Clear()
        _name.Clear()
        _equipmentLayoutPart1.Clear()
        _equipmentLayoutPart2.Clear()
        _equipmentLayoutPart3.Clear()
        _speed.Clear()
        _agility.Clear()
        _accuracy.Clear()
    End Function

    ''' <summary>
    ''' Each attribute line is built through the public getters, so a missing entry is written as an
    ''' empty value or False. The file name is made from category and compType, and WriteAllLines
    ''' replaces any existing file.
    ''' </summary>
    Public Shared Function SaveAllRaces(ByVal category As String, compType As String) As Boolean
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim out As New Generic.List(Of String)
        ' ReadAllRaces parses only lines containing "Key", which every attribute line below does.
        out.Add(CStr(sp_thisGP_VersionReleaseFix))

        For Each rId As String In _id
            out.Add("RaceName, Key=" & rId & ", Value=" & Race.Name(rId))
            out.Add("EquipmentLayoutPart1, Key=" & rId & ", Value=" & Race.EquipmentLayoutPart1(rId))
            out.Add("EquipmentLayoutPart2, Key=" & rId & ", Value=" & Race.EquipmentLayoutPart2(rId))
            out.Add("EquipmentLayoutPart3, Key=" & rId & ", Value=" & Race.EquipmentLayoutPart3(rId))
            out.Add("SpeedRace, Key=" & rId & ", Value=" & CStr(Speed(rId)))
            out.Add("AgilityRace, Key=" & rId & ", Value=" & CStr(Agility(rId)))
            out.Add("AccuracyRace, Key=" & rId & ", Value=" & CStr(Accuracy(rId)))
        Next rId

        Dim arrayOut As String() = out.ToArray
        System.IO.File.WriteAllLines(spRaceAndEquipmentFolder & "RaceAndEquipment_" & category & "_" & compType & ".dat", arrayOut)
        stpWatch.Stop()
        Return True
    End Function

    Public Shared Function ReadAllRaces(ByVal category As String, compType As String) As Boolean
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim infile As Generic.List(Of String) = New Generic.List(Of String) 'Not used for Arrays
        Try
            ' A missing file returns False before ClearAllRaces runs, so the races already in
            ' memory stay as they were. Other read errors are shown to the user and also leave the
            ' data untouched.
            infile = System.IO.File.ReadAllLines(spRaceAndEquipmentFolder & "RaceAndEquipment_" & category & "_" & compType & ".dat").ToList  'for collections of unknown size and data type
        Catch ex As System.IO.FileNotFoundException
            Return False
        Catch ex As Exception
            MessageBox.Show("Could not load Current Settings!", "Read Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show(ex.Message)
            Return False
        End Try

        ClearAllRaces()

        For Each line As String In infile
            Try
                ' Each line is parsed in its own Try. A malformed line, or a repeated tag and id
                ' that makes Dictionary.Add throw, is reported and skipped while the rest of the
                ' file still loads, and the first value read for that key is kept.
                If line.Contains("Key") Then
                    ProcessLine(line)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next line
        stpWatch.Stop()
        Return True
    End Function
    'RaceName, Key=6ae53d71, Value=Jerk
    Private Shared Sub ProcessLine(ByVal line As String)
        Dim locFirstComma As Integer = 0
        Dim locSecondComma As Integer = 0
        Dim keyValue As String = Nothing
        Dim itemKey As String = Nothing
        Dim itemValue As String = Nothing

        ' InStr gives 1-based positions while Substring is 0-based, which explains the offsets. In
        ' the sample above the commas sit at 9 and 23, so keyValue is Substring(0, 8) "RaceName",
        ' itemKey is Substring(14, 8) "6ae53d71" after ", Key=", and itemValue is Substring(30)
        ' "Jerk" after ", Value=". The value runs to the end of the line and may hold commas; the
        ' tag and id may not. Nothing is trimmed.
        locFirstComma = InStr(line, ",")
        locSecondComma = InStr(locFirstComma + 1, line, ",")

        keyValue = line.Substring(0, locFirstComma - 1)
        itemKey = line.Substring(locFirstComma + 5, locSecondComma - locFirstComma - 6)
        itemValue = line.Substring(locSecondComma + 6 + 1)

        ' The id is registered before the tag is checked, so ids enter _id in first-seen order,
        ' matching the save order. An unrecognised tag still registers its id.
        AddKeyIfMissing(itemKey)
        Select Case keyValue
            Case "RaceName"
                _name.Add(itemKey, itemValue)
            Case "EquipmentLayoutPart1"
                _equipmentLayoutPart1.Add(itemKey, itemValue)
            Case "EquipmentLayoutPart2"
                _equipmentLayoutPart2.Add(itemKey, itemValue)
            Case "EquipmentLayoutPart3"
                _equipmentLayoutPart3.Add(itemKey, itemValue)
            Case "SpeedRace"
                ' CBool reads back the "True" and "False" text that CStr wrote in SaveAllRaces.
                _speed.Add(itemKey, CBool(itemValue))
            Case "AgilityRace"
                _agility.Add(itemKey, CBool(itemValue))
            Case "AccuracyRace"
                _accuracy.Add(itemKey, CBool(itemValue))
        End Select
    End Sub


End Class
