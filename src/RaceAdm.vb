Imports System.IO
Public NotInheritable Class RaceAdm
    ' RACES ARE HELD IN A DICTIONARY AS FOLLOWS:
    ' KEY IS A 5-DIGIT STRING beginning with a lower-case 'r' {r0" to r999999 and so forth}
    ' VALUE IS A CLASS storing all information relevent to an individual race

    Shared _id As New List(Of String)               ' unique race ID
    Shared _name As New Dictionary(Of String, String)
    Shared _equipmentLayoutPart1 As New Dictionary(Of String, String)
    Shared _equipmentLayoutPart2 As New Dictionary(Of String, String)
    Shared _equipmentLayoutPart3 As New Dictionary(Of String, String)
    Shared _sortedIndex As New Dictionary(Of String, Integer)
    Shared _speed As New Dictionary(Of String, Boolean)
    Shared _agility As New Dictionary(Of String, Boolean)
    Shared _accuracy As New Dictionary(Of String, Boolean)

    ' EXTERNALLY VISIBLE PROPERTIES 
    Public Shared Function AllRaceIDs() As List(Of String)
        ' Returns the list itself, so changes made by a caller alter the race order and membership
        ' directly.
        Return _id
    End Function
    Public Shared Property Name(ByVal rId As String) As String
        Get
            ' A missing race gives "" here and False in the flag getters. The setters add the
            ' entry or overwrite it.
            If _name.ContainsKey(rId) Then
                Return _name(rId)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If Not _name.ContainsKey(rId) Then
                _name.Add(rId, value)
            Else
                _name(rId) = value
            End If
        End Set
    End Property
    Public Shared Property EquipmentLayoutPart1(ByVal rId As String) As String
        Get
            If _equipmentLayoutPart1.ContainsKey(rId) Then
                Return _equipmentLayoutPart1(rId)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If Not _equipmentLayoutPart1.ContainsKey(rId) Then
                _equipmentLayoutPart1.Add(rId, value)
            Else
                _equipmentLayoutPart1(rId) = value
            End If
        End Set
    End Property
    Public Shared Property EquipmentLayoutPart2(ByVal rId As String) As String
        Get
            If _equipmentLayoutPart2.ContainsKey(rId) Then
                Return _equipmentLayoutPart2(rId)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If Not _equipmentLayoutPart2.ContainsKey(rId) Then
                _equipmentLayoutPart2.Add(rId, value)
            Else
                _equipmentLayoutPart2(rId) = value
            End If
        End Set
    End Property
    Public Shared Property EquipmentLayoutPart3(ByVal rId As String) As String
        Get
            If _equipmentLayoutPart3.ContainsKey(rId) Then
                Return _equipmentLayoutPart3(rId)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If Not _equipmentLayoutPart3.ContainsKey(rId) Then
                _equipmentLayoutPart3.Add(rId, value)
            Else
                _equipmentLayoutPart3(rId) = value
            End If
        End Set
    End Property
    Public Shared Property Speed(ByVal rId As String) As Boolean
        Get
            If _speed.ContainsKey(rId) Then
                Return _speed(rId)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not _speed.ContainsKey(rId) Then
                _speed.Add(rId, value)
            Else
                _speed(rId) = value
            End If
        End Set
    End Property
    Public Shared Property Agility(ByVal rId As String) As Boolean
        Get
            If _agility.ContainsKey(rId) Then
                Return _agility(rId)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not _agility.ContainsKey(rId) Then
                _agility.Add(rId, value)
            Else
                _agility(rId) = value
            End If
        End Set
    End Property
    Public Shared Property Accuracy(ByVal rId As String) As Boolean
        Get
            If _accuracy.ContainsKey(rId) Then
                Return _accuracy(rId)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not _accuracy.ContainsKey(rId) Then
                _accuracy.Add(rId, value)
            Else
                _accuracy(rId) = value
            End If
        End Set
    End Property

    ' global index functions

    ' returns the raceID prefixed with 'r' for a given index
    Public Shared Function RaceIDFromIndex(ByVal x As Integer, ByVal base As Integer) As String
        ' base selects whether x counts from 0 or from 1.
        If base = 0 Then
            Return _id(x)
        ElseIf base = 1 Then
            Return _id(x - 1)
        End If
    End Function

    ' returns the raceID prefixed with 'r' for a given raceName
    Public Shared Function RaceIdFromRaceName(ByVal raceName As String) As String
        If String.IsNullOrEmpty(raceName) Then Return Nothing
        ' Returns the first match in dictionary order. With no match, the default pair's Key is
        ' Nothing.
        Dim tEntry = _name.FirstOrDefault(Function(t) t.Value = raceName)
        Return tEntry.Key
    End Function

    ' build raceSortedIndex based on the raceNames in raceID
    ' returns false if there's a problem
    Public Shared Function SortRaces() As Boolean
        ' populate a temporary dictionary with our _id and corresponding _name records
        Dim tDictionary As New Dictionary(Of String, String)    ' Key=raceID, Value=raceName
        For Each mRaceID In _id
            ' Every race in _id must have a name, otherwise the lookup throws
            ' KeyNotFoundException.
            tDictionary.Add(mRaceID, _name(mRaceID))
        Next

        ' sort the temporary dictionary based on value (raceName) while maintaining the index (raceID)
        ' results in a sorted dictionary
        Dim tSortedDictionary = (From tPair In tDictionary Order By tPair.Value Select tPair.Key).ToList

        ' replace raceID with the sorted dictionary _values
        _id.Clear()
        _sortedIndex.Clear()
        For Each mRaceID In tSortedDictionary
            _id.Add(mRaceID)
            _sortedIndex.Add(mRaceID, _id.Count - 1)
        Next

        Return True
    End Function

    ' returns the raceID for a given sorted index
    Public Shared Function RaceIdFromSortedIndex(ByVal index As Integer) As String

        For Each mR In _id
            If _sortedIndex.ContainsKey(mR) AndAlso _sortedIndex(mR) = index Then
                Return mR
            End If
        Next

    End Function
	
    ' Loads every race from disk into application
    Public Shared Function ReadAllRaces(ByVal category As String, ByVal compType As String) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew
        Dim mFullPath As String = spRaceAndEquipmentFolder & "RaceAndEquipment_" & category & "_" & compType & ".dat"
        Dim tInputList As New List(Of String)
        Try
            tInputList = File.ReadAllLines(mFullPath).ToList
        Catch ex As System.IO.FileNotFoundException
            Return False
        Catch ex As Exception
            MessageBox.Show("Could not load Current Settings!", "Read Error!", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show(ex.Message)
            Return False
        End Try

        ' flush the arrays
        ClearAllRaces()

        For Each mV In tInputList
            Try
                ' Lines without "Key" are ignored.
                If mV.Contains("Key") Then
                    ProcessLine(mV)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next

        watch.Stop()

        Return True
    End Function

    ' CODE ROUTINE: Processes an individual line from the input text file that defines an individual race
    ' TEXT FILE FORMAT:
    '   RaceName,       Key=MyKey,      Value=MyValue
    '   1               2               3
    ' COMMENTS
    '   1=Field Name
    '   END OF LINE IS TERMINATED WITH A SINGLE VbCrLf
    Private Shared Sub ProcessLine(ByVal line As String)
        Dim tC As Integer = 0           ' comma position 1
        Dim tC2 As Integer = 0          ' comma position 2
        Dim tF1 As String = Nothing     ' text field 1: enumeration
        Dim tKey As String = Nothing    ' Key
        Dim tVal As String = Nothing    ' Value

        ' fetch Key, Value
        tC = InStr(line, ",")
        tC2 = InStr(tC + 1, line, ",")
        tF1 = line.Substring(0, tC - 1)
        ' Worked example for "RaceName, Key=r0001, Value=Fast": InStr is 1-based, so tC=9 and
        ' tC2=20; the key starts at index tC+5=14 with length 20-9-6=5, and the value starts at
        ' tC2+7=27. This relies on exactly one space after each comma, as SaveAllRaces writes it.
        ' Only the first two commas are searched, so a value may itself contain commas.
        tKey = line.Substring(tC + 5, tC2 - tC - 6)
        tVal = line.Substring(tC2 + 7)

        ' _id takes keys in the order they first appear in the file, and SaveAllRaces writes in
        ' _id order, so a sorted order survives a save and reload.
        AddKeyIfMissing(tKey)

        Select Case tF1

            Case "RaceName"
                ' Add throws on a second line for the same key and field. ReadAllRaces catches
                ' that, shows the message and skips the line.
                _name.Add(tKey, tVal)

            Case "EquipmentLayoutPart1"
                _equipmentLayoutPart1.Add(tKey, tVal)

            Case "EquipmentLayoutPart2"
                _equipmentLayoutPart2.Add(tKey, tVal)

            Case "EquipmentLayoutPart3"
                _equipmentLayoutPart3.Add(tKey, tVal)

            Case "SpeedRace"
                ' SaveAllRaces writes Booleans as "True"/"False", which CBool reads back. Any
                ' other text throws, and that line is skipped.
                _speed.Add(tKey, CBool(tVal))

            Case "AgilityRace"
                _agility.Add(tKey, CBool(tVal))

            Case "AccuracyRace"
                _accuracy.Add(tKey, CBool(tVal))

        End Select

    End Sub

    ' flush the racesarrays
    Public Shared Function ClearAllRaces() As Boolean
        _id.Clear()
        _name.Clear()
        _equipmentLayoutPart1.Clear()
        _equipmentLayoutPart2.Clear()
        _equipmentLayoutPart3.Clear()
        _speed.Clear()
        _agility.Clear()
        _accuracy.Clear()
    End Function

    ' adds myKey to all arrays if the Key is missing from one or more
    Private Shared Sub AddKeyIfMissing(ByVal myKey As String)
        If Not _id.Contains(myKey) Then
            _id.Add(myKey)
        End If
    End Sub

    ' generates and returns the raceID for the next free raceNumber (numerically sequential)
    ' populates this using the applications existing unitNumbers
    Public Shared Function NextFreeRaceID() As String
        Dim outputID As String = vbNullString
        Dim numberList As New List(Of Integer)
        For Each mRaceID In _id
            Try
                ' An ID whose tail after the first character is not an integer is reported and
                ' left out of the maximum.
                numberList.Add(CInt(mRaceID.Substring(1)))
            Catch ex As Exception
                InternalError(20200410010101)
            End Try
        Next
        numberList.Sort()
        ' The number is not zero-padded, so after "r0007" the result is "r8", which is a different
        ' key from "r0008". With no race loaded the result is "r1".
        outputID = "r" & numberList.DefaultIfEmpty(0).Last + 1

        ' Flush the id in the dictionaries
        If _name.ContainsKey(outputID) Then _name.Remove(outputID)
        If _equipmentLayoutPart1.ContainsKey(outputID) Then _equipmentLayoutPart1.Remove(outputID)
        If _equipmentLayoutPart2.ContainsKey(outputID) Then _equipmentLayoutPart2.Remove(outputID)
        If _equipmentLayoutPart3.ContainsKey(outputID) Then _equipmentLayoutPart3.Remove(outputID)
        If _speed.ContainsKey(outputID) Then _speed.Remove(outputID)
        If _agility.ContainsKey(outputID) Then _agility.Remove(outputID)
        If _accuracy.ContainsKey(outputID) Then _accuracy.Remove(outputID)

        Return outputID
    End Function

    ' Adds a new and unique unitID to _id, and attempts to populate the newUnitID with the next free _name
    Public Shared Function AddNewUniqueRaceID(ByVal newRaceID As String) As Boolean
        If tpAutoTest = True Then
            ' Only IDs that are entirely numeric are flagged, and only in auto-test mode.
            If IsNumeric(newRaceID) Then
                MsgBox("AddNewUniqueRaceID: RaceID is NOT prefixed with a 'r'")
            End If
        End If

        ' Add the unique raceID to the list of raceID
        If Not _id.Contains(newRaceID) Then
            ' Only the ID list is extended. Every field reads as its default until it is set.
            _id.Add(newRaceID)
            Return True
        Else
            ' A duplicate ID is reported and nothing is added.
            InternalError(20200410010102)
            Return False
        End If

    End Function

    ' removes a raceID from sp's race dictionaries
    ' @param raceID must be prefixed with a lowercase 'r'
    Public Shared Function DeleteRace(ByVal raceID As String) As Boolean
        Dim removed As Boolean = _id.Remove(raceID)
        _name.Remove(raceID)
        _equipmentLayoutPart1.Remove(raceID)
        _equipmentLayoutPart2.Remove(raceID)
        _equipmentLayoutPart3.Remove(raceID)
        _speed.Remove(raceID)
        _agility.Remove(raceID)
        _accuracy.Remove(raceID)
        _sortedIndex.Remove(raceID)
        Return removed
    End Function

    ' writes every loaded race to the file RaceAndEquipment_<category>_<compType>.dat in the race and equipment folder
    Public Shared Function SaveAllRaces(ByVal category As String, ByVal compType As String) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew
        Dim tOutputList As New List(Of String)
        ' version line
        tOutputList.Add(sp_thisGP_VersionReleaseFix)

        ' line format: RaceName, Key=MyKey, Value=MyValue
        For Each mRaceID In _id
            ' One line per field and race, in the format ProcessLine parses. An existing file is
            ' overwritten.
            tOutputList.Add("RaceName, Key=" & mRaceID & ", Value=" & Name(mRaceID))
            tOutputList.Add("EquipmentLayoutPart1, Key=" & mRaceID & ", Value=" & EquipmentLayoutPart1(mRaceID))
            tOutputList.Add("EquipmentLayoutPart2, Key=" & mRaceID & ", Value=" & EquipmentLayoutPart2(mRaceID))
            tOutputList.Add("EquipmentLayoutPart3, Key=" & mRaceID & ", Value=" & EquipmentLayoutPart3(mRaceID))
            tOutputList.Add("SpeedRace, Key=" & mRaceID & ", Value=" & Speed(mRaceID))
            tOutputList.Add("AgilityRace, Key=" & mRaceID & ", Value=" & Agility(mRaceID))
            tOutputList.Add("AccuracyRace, Key=" & mRaceID & ", Value=" & Accuracy(mRaceID))
        Next
        Dim tOutput() As String = tOutputList.ToArray
        File.WriteAllLines(spRaceAndEquipmentFolder & "RaceAndEquipment_" & category & "_" & compType & ".dat", tOutput)
        watch.Stop()
    End Function

    ' returns the total number of races
    Public Shared Function NumRaces() As Integer
        ' Counts IDs in _id, not entries in the field dictionaries.
        Return _id.Count
    End Function

    ' input index, return the raceName
    ' index parameters are 1-based, not zero-based
    Public Shared Function NameFromIndex(ByVal x As Integer) As String
        ' x=1 returns the name of _id(0).
        Return Name(_id(x - 1))
    End Function

    ' Converts from the older xOriginalRaces class into the third iteration of the RaceList class
    Public Shared Function ConvertToNewClass(ByVal myRaces As xOriginalRaces, ByVal myEquipment As xOriginalEquipment) As Boolean
        ClearAllRaces()

        ' extract the original races
        Dim num As Integer = 0
        Dim tRaceID As String = Nothing
        Dim skipFirst As Boolean = True
        ' The first entry of the old race list is skipped. The remaining entries become r-numbers
        ' counting up from 1.
        For Each tRace In myRaces.Race
            If skipFirst = True Then
                skipFirst = False
            Else
                num += 1
                tRaceID = "r" & PrefixInteger(num, 4, "0"c)
                _id.Add(tRaceID)
                Name(tRaceID) = tRace
            End If
        Next

        ' extract the original equipment
        num = 0
        skipFirst = True
        ' Starting above 3 forces a new race ID on the first entry. Every three non-Nothing
        ' entries fill parts 1 to 3 of one race, so e1..e6 give the first race e1..e3 and the
        ' second e4..e6. Nothing entries do not advance the count.
        Dim tCount As Integer = 99
        For Each tEquipment As String In myEquipment.Equipment
            If tEquipment IsNot Nothing Then
                If tCount > 3 Then
                    tCount = 1
                    num += 1
                    tRaceID = "r" & PrefixInteger(num, 4, "0"c)
                End If

                If tCount = 1 Then EquipmentLayoutPart1(tRaceID) = tEquipment
                If tCount = 2 Then EquipmentLayoutPart2(tRaceID) = tEquipment
                If tCount = 3 Then EquipmentLayoutPart3(tRaceID) = tEquipment
                tCount += 1
            End If
        Next

    End Function

#Region "Legacy"

    Public Shared Function NextFreeRaceID_OLD() As String
        Dim outputID As String = vbNullString
        For Each mRaceID In _id
            If outputID < mRaceID Then outputID = mRaceID
        Next

        Return "r" & CStr(CInt(outputID.Substring(1)) + 1)
    End Function

    ' Adds a new and unique unitID to _id, and attempts to populate the newUnitID with the next free _name
    Public Shared Function AddNewUniqueRaceID_OLD(ByVal newRaceID As String) As Boolean
        If tpAutoTest = True Then
            If IsNumeric(newRaceID) Then
                MsgBox("AddNewUniqueUnitID: UnitID is NOT prefixed with a 'r'")
            End If
        End If

        ' Add the unique unitID to the list of unitID
        If Not _id.Contains(newRaceID) Then
            _id.Add(newRaceID)
            Return True
        Else
            MsgBox("AddNewUniqueRaceID(): raceID " & newRaceID & " already exists!")
            Return False
        End If

    End Function
#End Region

End Class
