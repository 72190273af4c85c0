' Keeps contact and description details for the people and ponies in a competition in Shared
' string dictionaries, one per attribute, covering riders, ponies, guardians, grooms, arena party
' and assistant referees. Each indexed property turns its unit id u and index y into one key with
' Comp.Key, then reads or writes that attribute's dictionary. Getters return an empty string for a
' blank u or an unset key, except that PonyAge returns Nothing for an unset key. Setters insert or
' overwrite, so the last write for a key wins. In an "Ind" competition the RiderPhone and
' RiderEmail setters also copy the value into the unit-level phone and email stores.
Partial Public NotInheritable Class Comp

    ' === rider properties ===
    ''' <summary>
    ''' All these dictionaries are Shared, so the whole process has one store for the competition.
    ''' Two calls whose Comp.Key results match share one entry.
    ''' </summary>
    Private Shared _riderPhone As New Dictionary(Of String, String)
    ''' <summary>
    ''' Each value is kept as the raw string the setter was given; nothing is parsed or validated,
    ''' so a phone number or email is stored exactly as passed in.
    ''' </summary>
    Private Shared _riderEmail As New Dictionary(Of String, String)
    Private Shared _riderHeight As New Dictionary(Of String, String)
    ''' <summary>
    ''' RiderHeight and RiderWeight have no unit-level copy; only the phone and email setters also
    ''' write to the unit record in individual competitions.
    ''' </summary>
    Private Shared _riderWeight As New Dictionary(Of String, String)

    ' === pony properties ===
    Private Shared _ponyName As New Dictionary(Of String, String)
    ''' <summary>
    ''' Pony values, including age and height, are plain strings as well. An unset key reads back as
    ''' an empty string, except in _ponyAge, whose getter returns Nothing.
    ''' </summary>
    Private Shared _ponyLicence As New Dictionary(Of String, String)
    Private Shared _ponyAge As New Dictionary(Of String, String)
    Private Shared _ponyHeight As New Dictionary(Of String, String)
    Private Shared _ponySex As New Dictionary(Of String, String)
    Private Shared _ponyOwner As New Dictionary(Of String, String)

    ' === guardian ===
    Private Shared _guardianName As New Dictionary(Of String, String)
    ''' <summary>
    ''' The guardian, groom, arena party and assistant referee stores use the same Comp.Key(u, y)
    ''' key as the rider and pony ones, so one (u, y) pair picks the same slot in every dictionary
    ''' here.
    ''' </summary>
    Private Shared _guardianPhone As New Dictionary(Of String, String)
    Private Shared _guardianEmail As New Dictionary(Of String, String)

    ' === groom ===
    Private Shared _groomName As New Dictionary(Of String, String)
    ''' <summary>
    ''' Groom details are separate from guardian details; setting one never touches the other.
    ''' </summary>
    Private Shared _groomPhone As New Dictionary(Of String, String)
    Private Shared _groomEmail As New Dictionary(Of String, String)

    ' === arena party ===
    Private Shared _arenaPartyName As New Dictionary(Of String, String)
    ''' <summary>
    ''' The arena party and assistant referee each hold only a name and a club, with no phone or
    ''' email store.
    ''' </summary>
    Private Shared _arenaPartyClub As New Dictionary(Of String, String)

    ' === Assistant referee ===
    Private Shared _assRefName As New Dictionary(Of String, String)
    Private Shared _assRefClub As New Dictionary(Of String, String)

    ' ==========================================================================================
    ' rider properties beyond these should go in the unit record
    ' ==========================================================================================



    ' RiderPhone
    Public Shared Property RiderPhone(u As String, y As Integer) As String
        Get

            ' This runs only in auto-test mode. A purely numeric u such as "12" passes IsNumeric
            ' and shows a message box, while "u12" does not. The box only warns, and the lookup
            ' still goes ahead with the unprefixed id.
            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderPhone: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            ' With VB's String = comparison, Nothing and "" compare equal, so both halves catch
            ' the same blank id. The early return means Comp.Key is never called without a unit.
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                ' The setter builds the same Comp.Key(u, y) key, so a value written through
                ' RiderPhone(u, y) is found here when called with the same arguments.
                itemKey = Comp.Key(u, y)
            End If


            ' ContainsKey is tested first because reading a missing key through the Dictionary
            ' indexer would throw KeyNotFoundException.
            If (_riderPhone.ContainsKey(itemKey)) Then
                Return _riderPhone(itemKey)
            Else
                ' An unset phone reads as "", the same result as a blank unit, so a caller cannot
                ' tell the two cases apart from the return value.
                Return ""
            End If

        End Get

        Set(value As String)

            ' This is the same auto-test warning as in the getter. It fires on writes too, before
            ' anything is stored.
            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderPhone: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            ' Unlike the getter, the setter has no blank-u check and builds the key from whatever
            ' u it receives.
            itemKey = Comp.Key(u, y)

            ' Dictionary.Add throws ArgumentException for a key that already exists, so Add is
            ' used only for a new key and the indexer overwrites otherwise. Repeated sets keep
            ' only the latest value.
            If (Not (_riderPhone.ContainsKey(itemKey))) Then
                _riderPhone.Add(itemKey, value)
            Else
                _riderPhone(itemKey) = value
            End If

            ' === for individual competitions, rider and owner are stored in the unit record ===
            If _type = "Ind" Then

                ' In individual competitions the value is also written under Comp.Key(u), which
                ' takes no y, so every y for the unit writes the same unit-level entry. For
                ' example, setting y = 1 and then y = 2 leaves the y = 2 value in _unitPhone.
                itemKey = Comp.Key(u)

                ' This is the same insert-or-overwrite step as above, applied to the unit-level
                ' phone store.
                If (Not (_unitPhone.ContainsKey(itemKey))) Then
                    _unitPhone.Add(itemKey, value)
                Else
                    _unitPhone(itemKey) = value
                End If

            End If

        End Set

    End Property

    ' RiderEmail
    Public Shared Property RiderEmail(u As String, y As Integer) As String
        Get

            ' The auto-test guard only warns about a numeric unit id such as "7"; execution
            ' carries on whether or not the box is shown.
            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderEmail: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            ' A blank unit returns "" before any key is built, which is the case the existing
            ' comment describes.
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                ' The key comes from both u and y, matching the one the setter below uses.
                itemKey = Comp.Key(u, y)
            End If

            ' The dictionary is looked up only after ContainsKey succeeds, so a missing email
            ' returns "" instead of throwing.
            If (_riderEmail.ContainsKey(itemKey)) Then
                Return _riderEmail(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            ' The unit-id check repeats on the write path, so a numeric id is flagged even when
            ' only setting a value.
            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderEmail: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            ' The key is built straight from u and y, with no blank test on the write path.
            itemKey = Comp.Key(u, y)

            ' An existing key is overwritten, so the last email set for a (u, y) pair is the one
            ' the getter returns.
            If (Not (_riderEmail.ContainsKey(itemKey))) Then
                _riderEmail.Add(itemKey, value)
            Else
                _riderEmail(itemKey) = value
            End If

            ' === for individual competitions, rider and owner are stored in the unit record ===
            If _type = "Ind" Then

                ' When _type is "Ind", the email is also copied to _unitEmail under the unit-only
                ' key. Any other _type value, including a different letter case, skips this copy.
                itemKey = Comp.Key(u)

                ' The unit-level email store uses the same insert-or-overwrite pattern, so its
                ' value follows the most recent RiderEmail set for any y of that unit.
                If (Not (_unitEmail.ContainsKey(itemKey))) Then
                    _unitEmail.Add(itemKey, value)
                Else
                    _unitEmail(itemKey) = value
                End If


            End If

        End Set

    End Property

    ' RiderHeight
    Public Shared Property RiderHeight(u As String, y As Integer) As String
        Get

            ' Every accessor carries the same numeric-id warning under tpAutoTest, so test runs
            ' flag ids missing their 'u' prefix wherever they are used.
            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderHeight: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' A height that was never set, or a blank unit, reads as "".
            If (_riderHeight.ContainsKey(itemKey)) Then
                Return _riderHeight(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderHeight: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Heights are stored only per (u, y), with no unit-level copy even in individual
            ' competitions.
            If (Not (_riderHeight.ContainsKey(itemKey))) Then
                _riderHeight.Add(itemKey, value)
            Else
                _riderHeight(itemKey) = value
            End If

        End Set

    End Property

    ' RiderWeight
    Public Shared Property RiderWeight(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderWeight: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The weight is returned as the exact string stored, with no unit conversion or
            ' numeric parsing.
            If (_riderWeight.ContainsKey(itemKey)) Then
                Return _riderWeight(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("RiderWeight: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Setting a weight again for the same key replaces the old one; no history is kept.
            If (Not (_riderWeight.ContainsKey(itemKey))) Then
                _riderWeight.Add(itemKey, value)
            Else
                _riderWeight(itemKey) = value
            End If

        End Set

    End Property

    ' ==========================================================================================
    ' pony properties beyond these should go in the unit record
    ' ==========================================================================================

    ' PonyName
    Public Shared Property PonyName(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The pony name for a key is returned only if it was set; otherwise the getter gives
            ' "".
            If (_ponyName.ContainsKey(itemKey)) Then
                Return _ponyName(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Pony names are keyed the same way as rider data, so the pony and rider for one (u,
            ' y) slot sit under one shared key.
            If (Not (_ponyName.ContainsKey(itemKey))) Then
                _ponyName.Add(itemKey, value)
            Else
                _ponyName(itemKey) = value
            End If

        End Set
    End Property

    ' PonyLicence
    Public Shared Property PonyLicence(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyLicence: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' An unknown licence reads as "", just like a blank unit.
            If (_ponyLicence.ContainsKey(itemKey)) Then
                Return _ponyLicence(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyLicence: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' The insert-or-overwrite step means setting a licence never throws on a duplicate
            ' key.
            If (Not (_ponyLicence.ContainsKey(itemKey))) Then
                _ponyLicence.Add(itemKey, value)
            Else
                _ponyLicence(itemKey) = value
            End If

        End Set
    End Property

    ' PonyAge
    Public Shared Property PonyAge(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyAge: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            ' For a blank unit this getter still returns "", unlike the unset-key case below.
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            If (_ponyAge.ContainsKey(itemKey)) Then
                Return _ponyAge(itemKey)
            Else
                ' An unset age returns Nothing rather than the "" its sibling getters give. VB's =
                ' still treats Nothing as equal to "", but calling a String member such as .Length
                ' on the result would throw NullReferenceException.
                Return Nothing
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyAge: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' The age is stored as text, so "7" and "07" are kept as different values.
            If (Not (_ponyAge.ContainsKey(itemKey))) Then
                _ponyAge.Add(itemKey, value)
            Else
                _ponyAge(itemKey) = value
            End If

        End Set
    End Property

    ' PonyHeight
    Public Shared Property PonyHeight(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyHeight: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' As with the rider height, the pony height is a plain string returned unchanged.
            If (_ponyHeight.ContainsKey(itemKey)) Then
                Return _ponyHeight(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyHeight: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' The latest height written for a key replaces any earlier one.
            If (Not (_ponyHeight.ContainsKey(itemKey))) Then
                _ponyHeight.Add(itemKey, value)
            Else
                _ponyHeight(itemKey) = value
            End If

        End Set
    End Property

    ' PonySex
    Public Shared Property PonySex(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonySex: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The sex value is returned exactly as stored, with no mapping of codes.
            If (_ponySex.ContainsKey(itemKey)) Then
                Return _ponySex(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonySex: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Any string is accepted as the sex value; the setter performs no validation.
            If (Not (_ponySex.ContainsKey(itemKey))) Then
                _ponySex.Add(itemKey, value)
            Else
                _ponySex(itemKey) = value
            End If

        End Set
    End Property

    ' PonyOwner
    Public Shared Property PonyOwner(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyOwner: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The owner is stored per (u, y) in this file, with no copy into the unit record.
            If (_ponyOwner.ContainsKey(itemKey)) Then
                Return _ponyOwner(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("PonyOwner: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' In an "Ind" competition the owner setter writes only here, unlike the rider phone
            ' and email setters.
            If (Not (_ponyOwner.ContainsKey(itemKey))) Then
                _ponyOwner.Add(itemKey, value)
            Else
                _ponyOwner(itemKey) = value
            End If

        End Set
    End Property

    ' ==========================================================================================
    ' guardian properties
    ' ==========================================================================================

    ' GuardianName
    Public Shared Property GuardianName(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GuardianName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The guardian name returns "" when unset or when the unit is blank.
            If (_guardianName.ContainsKey(itemKey)) Then
                Return _guardianName(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GuardianName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Guardian details are written per (u, y), so each slot can carry its own guardian.
            If (Not (_guardianName.ContainsKey(itemKey))) Then
                _guardianName.Add(itemKey, value)
            Else
                _guardianName(itemKey) = value
            End If

        End Set
    End Property

    ' GuardianPhone
    Public Shared Property GuardianPhone(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GuardianPhone: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' This read follows the same ContainsKey-then-index pattern, which avoids
            ' KeyNotFoundException on unset slots.
            If (_guardianPhone.ContainsKey(itemKey)) Then
                Return _guardianPhone(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GuardianPhone: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' The guardian phone has no unit-level copy; only RiderPhone writes to _unitPhone.
            If (Not (_guardianPhone.ContainsKey(itemKey))) Then
                _guardianPhone.Add(itemKey, value)
            Else
                _guardianPhone(itemKey) = value
            End If

        End Set
    End Property

    ' GuardianEmail
    Public Shared Property GuardianEmail(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GuardianEmail: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' An unset guardian email reads as "".
            If (_guardianEmail.ContainsKey(itemKey)) Then
                Return _guardianEmail(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GuardianEmail: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' A repeated set overwrites the stored guardian email.
            If (Not (_guardianEmail.ContainsKey(itemKey))) Then
                _guardianEmail.Add(itemKey, value)
            Else
                _guardianEmail(itemKey) = value
            End If

        End Set
    End Property

    ' ==========================================================================================
    ' groom properties
    ' ==========================================================================================

    ' GroomName
    Public Shared Property GroomName(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GroomName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The groom name is looked up only when the key is present.
            If (_groomName.ContainsKey(itemKey)) Then
                Return _groomName(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GroomName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' The last groom name written for a key is the one kept.
            If (Not (_groomName.ContainsKey(itemKey))) Then
                _groomName.Add(itemKey, value)
            Else
                _groomName(itemKey) = value
            End If

        End Set

    End Property

    ' GroomPhone
    Public Shared Property GroomPhone(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GroomPhone: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The groom phone returns "" when absent.
            If (_groomPhone.ContainsKey(itemKey)) Then
                Return _groomPhone(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GroomPhone: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Writing the groom phone touches only _groomPhone.
            If (Not (_groomPhone.ContainsKey(itemKey))) Then
                _groomPhone.Add(itemKey, value)
            Else
                _groomPhone(itemKey) = value
            End If

        End Set

    End Property

    ' GroomEmail
    Public Shared Property GroomEmail(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GroomEmail: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The groom email is returned exactly as stored.
            If (_groomEmail.ContainsKey(itemKey)) Then
                Return _groomEmail(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("GroomEmail: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Insert on the first write and overwrite after that, as in every setter here.
            If (Not (_groomEmail.ContainsKey(itemKey))) Then
                _groomEmail.Add(itemKey, value)
            Else
                _groomEmail(itemKey) = value
            End If

        End Set

    End Property

    ' ==========================================================================================
    ' arena party
    ' ==========================================================================================

    ' ArenaPartyName
    Public Shared Property ArenaPartyName(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("ArenaPartyName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The arena party name for a slot returns "" when unset.
            If (_arenaPartyName.ContainsKey(itemKey)) Then
                Return _arenaPartyName(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("ArenaPartyName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Arena party names share the (u, y) key scheme even though they are not tied to a
            ' pony.
            If (Not (_arenaPartyName.ContainsKey(itemKey))) Then
                _arenaPartyName.Add(itemKey, value)
            Else
                _arenaPartyName(itemKey) = value
            End If

        End Set

    End Property

    ' ArenaPartyClub
    Public Shared Property ArenaPartyClub(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("ArenaPartyClub: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The club is returned as stored, or "" if none was set.
            If (_arenaPartyClub.ContainsKey(itemKey)) Then
                Return _arenaPartyClub(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("ArenaPartyClub: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' A new club value for the same key replaces the old one.
            If (Not (_arenaPartyClub.ContainsKey(itemKey))) Then
                _arenaPartyClub.Add(itemKey, value)
            Else
                _arenaPartyClub(itemKey) = value
            End If

        End Set
    End Property

    ' ==========================================================================================
    ' assistant referee
    ' ==========================================================================================

    ' AssRefName
    Public Shared Property AssRefName(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("AssRefName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The assistant referee name returns "" for a blank unit or an unset key.
            If (_assRefName.ContainsKey(itemKey)) Then
                Return _assRefName(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("AssRefName: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' Insert or overwrite for the assistant referee name, keyed by Comp.Key(u, y).
            If (Not (_assRefName.ContainsKey(itemKey))) Then
                _assRefName.Add(itemKey, value)
            Else
                _assRefName(itemKey) = value
            End If

        End Set
    End Property

    ' AssRefClub
    Public Shared Property AssRefClub(u As String, y As Integer) As String
        Get

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("AssRefClub: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String
            If u = Nothing Or u = "" Then
                ' u returns nothing in List Disciplines as there is no unit in the left of the table
                Return ""
            Else
                itemKey = Comp.Key(u, y)
            End If

            ' The club lookup uses the same guard as the other getters, so an absent entry gives
            ' "".
            If (_assRefClub.ContainsKey(itemKey)) Then
                Return _assRefClub(itemKey)
            Else
                Return ""
            End If

        End Get

        Set(value As String)

            If tpAutoTest Then
                If IsNumeric(u) Then MsgBox("AssRefClub: UnitID is NOT prefixed with a 'u'")
            End If

            Dim itemKey As String

            itemKey = Comp.Key(u, y)

            ' The last club written for a key wins, and nothing else is updated.
            If (Not (_assRefClub.ContainsKey(itemKey))) Then
                _assRefClub.Add(itemKey, value)
            Else
                _assRefClub(itemKey) = value
            End If

        End Set
    End Property

End Class
