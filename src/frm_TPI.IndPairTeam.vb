' Holds one registration form's values in memory for frm_TPI and reads a pair-competition workbook
' into them. Read_One_RegForm_SpreadSheet loads the "Pair" worksheet with GemBox.Spreadsheet. It
' checks that the sheet is a registration form for the current competition type, then copies named
' cells into RF's shared properties. RF keeps single values in Shared strings and numbered values
' (rider 1, rider 2, and so on) in Shared dictionaries keyed by that number, so every frm_TPI
' instance sees one common set, and values from an earlier read stay until RF.ClearAll runs. GPRF,
' SS and Flag are further shared string lookups, Fx to Fs turn fractions into pixel sizes of
' pnl_FormDataInfo, and the form event handlers run test aids only when tpAutoTest is set.
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "Structures"
    ''' <summary>
    ''' Static store for the values of one registration form. It has no instance state: every
    ''' property and field is Shared, so any code in the process reads and writes the same copy.
    ''' Values are kept as the strings read from the sheet, with no parsing of ages, heights or
    ''' phone numbers.
    ''' </summary>
    Private NotInheritable Class RF
        ''' <summary>
        ''' The unit, trainer and AddInfo properties store whatever they are given, including
        ''' Nothing. After ClearAll, or before the first read, their getters return Nothing rather
        ''' than "".
        ''' </summary>
        Shared Property UnitName As String
            Get
                Return _unitName
            End Get
            Set(value As String)
                _unitName = value
            End Set
        End Property

        Shared Property UnitColor As String
            Get
                Return _unitColor
            End Get
            Set(value As String)
                _unitColor = value
            End Set
        End Property

        Shared Property UnitClub As String
            Get
                Return _unitClub
            End Get
            Set(value As String)
                _unitClub = value
            End Set
        End Property

        Shared Property UnitPhone As String
            Get
                Return _unitPhone
            End Get
            Set(value As String)
                _unitPhone = value
            End Set
        End Property

        Shared Property UnitEmail As String
            Get
                Return _unitEmail
            End Get
            Set(value As String)
                _unitEmail = value
            End Set
        End Property

        Shared Property TrainerName As String
            Get
                Return _trainerName
            End Get
            Set(value As String)
                _trainerName = value
            End Set
        End Property

        Shared Property TrainerAge As String
            Get
                Return _trainerAge
            End Get
            Set(value As String)
                _trainerAge = value
            End Set
        End Property

        Shared Property TrainerPhone As String
            Get
                Return _trainerPhone
            End Get
            Set(value As String)
                _trainerPhone = value
            End Set
        End Property

        Shared Property TrainerEmail As String
            Get
                Return _trainerEmail
            End Get
            Set(value As String)
                _trainerEmail = value
            End Set
        End Property

        Shared Property TrainerClub As String
            Get
                Return _trainerClub
            End Get
            Set(value As String)
                _trainerClub = value
            End Set
        End Property

        Shared Property TrainerLicence As String
            Get
                Return _trainerLicence
            End Get
            Set(value As String)
                _trainerLicence = value
            End Set
        End Property

        ''' <summary>
        ''' Each indexed property maps a person or pony number to a value in its own dictionary. The
        ''' numbers used by the sheet reader are 1 and 2, but any Integer works as a key, and
        ''' indexes are not linked across dictionaries. For example, RiderName(2) can exist while
        ''' PonyName(2) does not.
        ''' </summary>
        Shared Property RiderName(x As Integer) As String
            Get
                ' A missing number yields "" instead of raising KeyNotFoundException. Callers can
                ' therefore read any index, such as RiderName(5) on a pair form, and get an empty
                ' string.
                If _riderName.ContainsKey(x) Then
                    Return _riderName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                ' Null or empty values are dropped instead of stored, so a blank cell cannot
                ' overwrite an earlier value. If RiderName(2) holds "Ann" and the next sheet's
                ' rider 2 cell is empty, RiderName(2) still returns "Ann". Clearing a value is
                ' only possible through ClearAll.
                If Not String.IsNullOrEmpty(value) Then
                    _riderName(x) = value
                End If
            End Set
        End Property

        Shared Property RiderAge(x As Integer) As String
            Get
                If _riderAge.ContainsKey(x) Then
                    Return _riderAge(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _riderAge(x) = value
                End If
            End Set
        End Property

        Shared Property RiderPhone(x As Integer) As String
            Get
                If _riderPhone.ContainsKey(x) Then
                    Return _riderPhone(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _riderPhone(x) = value
                End If
            End Set
        End Property

        Shared Property RiderEmail(x As Integer) As String
            Get
                If _riderEmail.ContainsKey(x) Then
                    Return _riderEmail(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _riderEmail(x) = value
                End If
            End Set
        End Property

        Shared Property PonyName(x As Integer) As String
            Get
                If _ponyName.ContainsKey(x) Then
                    Return _ponyName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _ponyName(x) = value
                End If
            End Set
        End Property

        Shared Property RiderClub(x As Integer) As String
            Get
                If _riderClub.ContainsKey(x) Then
                    Return _riderClub(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _riderClub(x) = value
                End If
            End Set
        End Property

        Shared Property RiderLicence(x As Integer) As String
            Get
                If _riderLicence.ContainsKey(x) Then
                    Return _riderLicence(x)
                Else
                    Return ""
                End If

            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _riderLicence(x) = value
                End If
            End Set
        End Property

        Shared Property RiderHeight(x As Integer) As String
            Get
                If _riderHeight.ContainsKey(x) Then
                    Return _riderHeight(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _riderHeight(x) = value
                End If
            End Set
        End Property

        Shared Property RiderWeight(x As Integer) As String
            Get
                If _riderWeight.ContainsKey(x) Then
                    Return _riderWeight(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _riderWeight(x) = value
                End If
            End Set
        End Property

        'PonyData


        Shared Property PonySex(x As Integer) As String
            Get
                If _ponySex.ContainsKey(x) Then
                    Return _ponySex(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _ponySex(x) = value
                End If
            End Set
        End Property

        Shared Property PonyAge(x As Integer) As String
            Get
                If _ponyAge.ContainsKey(x) Then
                    Return _ponyAge(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _ponyAge(x) = value
                End If
            End Set
        End Property

        Shared Property PonyID(x As Integer) As String
            Get
                If _ponyID.ContainsKey(x) Then
                    Return _ponyID(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _ponyID(x) = value
                End If
            End Set
        End Property

        Shared Property PonyHeight(x As Integer) As String
            Get
                If _ponyHeight.ContainsKey(x) Then
                    Return _ponyHeight(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _ponyHeight(x) = value
                End If
            End Set
        End Property

        Shared Property PonyOwner(x As Integer) As String
            Get
                If _ponyOwner.ContainsKey(x) Then
                    Return _ponyOwner(x)
                Else
                    Return ""
                End If

            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _ponyOwner(x) = value
                End If
            End Set
        End Property


        Shared Property GuardianName(x As Integer) As String
            Get
                If _guardianName.ContainsKey(x) Then
                    Return _guardianName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _guardianName(x) = value
                End If
            End Set
        End Property

        Shared Property GuardianPhone(x As Integer) As String
            Get
                If _guardianPhone.ContainsKey(x) Then
                    Return _guardianPhone(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _guardianPhone(x) = value
                End If
            End Set
        End Property

        Shared Property GuardianEmail(x As Integer) As String
            Get
                If _guardianEmail.ContainsKey(x) Then
                    Return _guardianEmail(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _guardianEmail(x) = value
                End If
            End Set
        End Property

        Shared Property GroomName(x As Integer) As String
            Get
                If _groomName.ContainsKey(x) Then
                    Return _groomName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _groomName(x) = value
                End If
            End Set
        End Property


        Shared Property GroomPhone(x As Integer) As String
            Get
                If _groomPhone.ContainsKey(x) Then
                    Return _groomPhone(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _groomPhone(x) = value
                End If
            End Set
        End Property

        Shared Property GroomEmail(x As Integer) As String
            Get
                If _groomEmail.ContainsKey(x) Then
                    Return _groomEmail(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _groomEmail(x) = value
                End If
            End Set
        End Property

        Shared Property ArenaPartyName(x As Integer) As String
            Get
                If _arenaPartyName.ContainsKey(x) Then
                    Return _arenaPartyName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _arenaPartyName(x) = value
                End If
            End Set
        End Property

        Shared Property ArenaPartyClub(x As Integer) As String
            Get
                If _arenaPartyClub.ContainsKey(x) Then
                    Return _arenaPartyClub(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _arenaPartyClub(x) = value
                End If
            End Set
        End Property

        Shared Property AssRefName(x As Integer) As String
            Get
                If _assRefName.ContainsKey(x) Then
                    Return _assRefName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _assRefName(x) = value
                End If
            End Set
        End Property

        Shared Property AssRefClub(x As Integer) As String
            Get
                If _assRefClub.ContainsKey(x) Then
                    Return _assRefClub(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _assRefClub(x) = value
                End If
            End Set
        End Property

        Shared Property AssRefLevel(x As Integer) As String
            Get
                If _assRefLevel.ContainsKey(x) Then
                    Return _assRefLevel(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _assRefLevel(x) = value
                End If
            End Set
        End Property

        Shared Property AssRefAge(x As Integer) As String
            Get
                If _assRefAge.ContainsKey(x) Then
                    Return _assRefAge(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _assRefAge(x) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Kept per number like the other person data, under the "Visa flags" group used by
        ''' ClearAll.
        ''' </summary>
        Shared Property Nationality(x As Integer) As String
            Get
                If _nationality.ContainsKey(x) Then
                    Return _nationality(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then
                    _nationality(x) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Free-text field stored as given; unlike the indexed properties, setting Nothing or ""
        ''' replaces the previous text.
        ''' </summary>
        Shared Property AddInfo As String
            Get
                Return _addInfo
            End Get
            Set(value As String)
                _addInfo = value
            End Set
        End Property

        ''' <summary>
        ''' Resets every RF store: the single-value fields become Nothing and every dictionary is
        ''' emptied. This is the only way to remove an indexed value, because the indexed setters
        ''' ignore empty input. It needs to run before reading another form, or blank cells in the
        ''' new form leave the old form's values in place.
        ''' </summary>
        Shared Sub ClearAll()
            'UnitData
            _unitName = Nothing
            _unitColor = Nothing
            _unitClub = Nothing
            _unitPhone = Nothing
            _unitEmail = Nothing

            'Trainer data
            _trainerName = Nothing
            _trainerAge = Nothing
            _trainerPhone = Nothing
            _trainerEmail = Nothing
            _trainerClub = Nothing
            _trainerLicence = Nothing

            'Rider Data
            _riderName.Clear()
            _riderAge.Clear()
            _riderPhone.Clear()
            _riderEmail.Clear()
            _riderClub.Clear()
            _riderLicence.Clear()
            _riderHeight.Clear()
            _riderWeight.Clear()

            'Pony Data
            _ponyName.Clear()
            _ponySex.Clear()
            _ponyAge.Clear()
            _ponyID.Clear()
            _ponyHeight.Clear()
            _ponyOwner.Clear()

            'Guardian Data
            _guardianName.Clear()
            _guardianPhone.Clear()
            _guardianEmail.Clear()

            'Groom Data
            _groomName.Clear()
            _groomPhone.Clear()
            _groomEmail.Clear()

            'Arena Party Data
            _arenaPartyName.Clear()
            _arenaPartyClub.Clear()

            'Assistant Referee Data
            _assRefName.Clear()
            _assRefClub.Clear()
            _assRefLevel.Clear()
            _assRefAge.Clear()

            'Visa flags
            _nationality.Clear()

            _addInfo = Nothing
        End Sub

        'UnitData
        Shared _unitName As String
        ''' <summary>
        ''' Backing fields for the single-value properties. They start as Nothing, which is what
        ''' their getters return until a value is set.
        ''' </summary>
        Shared _unitColor As String
        Shared _unitClub As String
        Shared _unitPhone As String
        Shared _unitEmail As String

        'Trainer data
        Shared _trainerName As String
        Shared _trainerAge As String
        Shared _trainerPhone As String
        Shared _trainerEmail As String
        Shared _trainerClub As String
        Shared _trainerLicence As String

        'Rider Data
        Shared _riderName As New Dictionary(Of Integer, String)
        ''' <summary>
        ''' Each dictionary is created once, when the class is first used, and is reused after
        ''' ClearAll, so the references never change.
        ''' </summary>
        Shared _riderAge As New Dictionary(Of Integer, String)
        Shared _riderPhone As New Dictionary(Of Integer, String)
        Shared _riderEmail As New Dictionary(Of Integer, String)
        Shared _riderClub As New Dictionary(Of Integer, String)
        Shared _riderLicence As New Dictionary(Of Integer, String)
        Shared _riderHeight As New Dictionary(Of Integer, String)
        Shared _riderWeight As New Dictionary(Of Integer, String)

        'Pony Data
        Shared _ponyName As New Dictionary(Of Integer, String)
        Shared _ponySex As New Dictionary(Of Integer, String)
        Shared _ponyAge As New Dictionary(Of Integer, String)
        Shared _ponyID As New Dictionary(Of Integer, String)
        Shared _ponyHeight As New Dictionary(Of Integer, String)
        Shared _ponyOwner As New Dictionary(Of Integer, String)

        'Guardian Data
        Shared _guardianName As New Dictionary(Of Integer, String)
        Shared _guardianPhone As New Dictionary(Of Integer, String)
        Shared _guardianEmail As New Dictionary(Of Integer, String)

        'Groom Data
        Shared _groomName As New Dictionary(Of Integer, String)
        Shared _groomPhone As New Dictionary(Of Integer, String)
        Shared _groomEmail As New Dictionary(Of Integer, String)

        'Arena Party Data
        Shared _arenaPartyName As New Dictionary(Of Integer, String)
        Shared _arenaPartyClub As New Dictionary(Of Integer, String)

        'Assistant Referee Data
        Shared _assRefName As New Dictionary(Of Integer, String)
        Shared _assRefClub As New Dictionary(Of Integer, String)
        Shared _assRefLevel As New Dictionary(Of Integer, String)
        Shared _assRefAge As New Dictionary(Of Integer, String)

        'Visa flags
        Shared _nationality As New Dictionary(Of Integer, String)


        ''' <summary>
        ''' Backing field for AddInfo, reset to Nothing by ClearAll.
        ''' </summary>
        Shared _addInfo As String
    End Class ' one of them for each TPI  

    ''' <summary>
    ''' Shared string-to-string lookup with the same read and write rules as RF's indexed
    ''' properties, but keyed by a string name instead of a number.
    ''' </summary>
    Private NotInheritable Class GPRF
        Shared Property GprfInput(x As String) As String
            Get
                If _gprfInput.ContainsKey(x) Then
                    Return _gprfInput(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                ' Both the key and the value must be non-empty before anything is stored. An empty
                ' or Nothing key is silently ignored instead of reaching the dictionary. Keys use
                ' the default comparer, so "Name" and "name" are separate entries.
                If Not String.IsNullOrEmpty(x) AndAlso Not String.IsNullOrEmpty(value) Then
                    _gprfInput(x) = value
                End If
            End Set
        End Property

        Shared Sub ClearAll()
            _gprfInput.Clear()
        End Sub

        ''' <summary>
        ''' Emptied only by GPRF.ClearAll; entries otherwise accumulate across reads.
        ''' </summary>
        Shared _gprfInput As New Dictionary(Of String, String)
    End Class 'for GPRF UserControls

    Private NotInheritable Class SS
        ''' <summary>
        ''' Shared dictionary with no accessors of its own, so it is read or written directly
        ''' through SS._cellcontent.
        ''' </summary>
        Shared _cellcontent As New Dictionary(Of String, String)
    End Class

    ''' <summary>
    ''' Shared lookup of file names by key, using the same empty-value rule as RF's indexed setters.
    ''' </summary>
    Private NotInheritable Class Flag
        Shared Property FileName(x As String) As String
            Get
                If _fileName.ContainsKey(x) Then
                    Return _fileName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                ' Only the value is checked here. The key goes straight to the dictionary, so it
                ' must not be Nothing.
                If Not String.IsNullOrEmpty(value) Then
                    _fileName(x) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Keys are compared with OrdinalIgnoreCase, so "A.xlsx" and "a.xlsx" address the same
        ''' entry.
        ''' </summary>
        Shared _fileName As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    End Class
#End Region




#Region "Read Spreadsheet"
    ''' <summary>
    ''' Reads one workbook's "Pair" sheet into RF. The two ByRef flags are only ever set to True
    ''' here, never reset, so the caller must pass them in as False and check them afterwards. On
    ''' any failure the sub shows a message box, sets a flag and returns, and RF keeps whatever it
    ''' already held.
    ''' </summary>
    Private Sub Read_One_RegForm_SpreadSheet(xlName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean)
        Try
            ' The licence must be set before ExcelFile.Load is called, so it comes first in the
            ' Try block.
            SpreadsheetInfo.SetLicense("FREE-LIMITED-KEY")
            ' Only the worksheet named "Pair" is read. An error from loading the file or finding
            ' the sheet lands in the Catch block and sets ReadError.
            Dim ws As ExcelWorksheet = ExcelFile.Load(xlName).Worksheets("Pair")

            ' The sheet is first tested as a registration form using its name and cell A2. Only
            ' then is its competition type compared.
            If IsRegForm(ws.Name, CStr(ws.Cells("A2").Value)) Then
                ' The type counts as wrong only if neither the sheet name nor A2 equals Comp.Type.
                ' For example, a sheet named "Pair" with A2 matching Comp.Type is accepted. `And`
                ' evaluates both comparisons every time.
                If ws.Name <> Comp.Type And CStr(ws.Cells("A2").Value) <> Comp.Type Then
                    WrongCompType = True
                    MsgBox("WrongCompType")
                End If
            Else
                ReadError = True
                MsgBox("ReadError")
            End If

            ' Stops before any RF property is touched, so a rejected file changes no stored
            ' values.
            If WrongCompType Or ReadError Then Exit Sub

            'Unit Data
            RF.UnitName = CStr(ws.Cells("PairUnit").Value)
            ' Cells are addressed by defined names in the workbook, not by cell coordinates. CStr
            ' turns an empty cell into Nothing, which the indexed RF setters ignore but the unit
            ' and AddInfo setters store.
            RF.UnitColor = CStr(ws.Cells("PairColor").Value)

            'Riders Data
            RF.RiderName(1) = CStr(ws.Cells("PairRider1Name").Value)
            ' Each rider number (1 or 2) links that rider's data with the pony and guardian
            ' entries of the same number. The cells named "Sup" feed the Guardian properties.
            RF.RiderEmail(1) = CStr(ws.Cells("PairRider1Email").Value)
            RF.RiderAge(1) = CStr(ws.Cells("PairRider1Age").Value)
            RF.RiderPhone(1) = CStr(ws.Cells("PairRider1Phone").Value)

            'Ponys Data
            RF.PonyName(1) = CStr(ws.Cells("PairPony1Name").Value)

            'Guardian Data
            RF.GuardianName(1) = CStr(ws.Cells("PairSup1Name").Value)
            RF.GuardianPhone(1) = CStr(ws.Cells("PairSup1Phone").Value)
            RF.GuardianEmail(1) = CStr(ws.Cells("PairSup1Email").Value)

            'Riders Data
            RF.RiderName(2) = CStr(ws.Cells("PairRider2Name").Value)
            ' Second set of rider, pony and guardian cells, stored under index 2 in the same RF
            ' dictionaries.
            RF.RiderEmail(2) = CStr(ws.Cells("PairRider2Email").Value)
            RF.RiderAge(2) = CStr(ws.Cells("PairRider2Age").Value)
            RF.RiderPhone(2) = CStr(ws.Cells("PairRider2Phone").Value)

            'Ponys Data
            RF.PonyName(2) = CStr(ws.Cells("PairPony2Name").Value)

            'Guardian Data
            RF.GuardianName(2) = CStr(ws.Cells("PairSup2Name").Value)
            RF.GuardianPhone(2) = CStr(ws.Cells("PairSup2Phone").Value)
            RF.GuardianEmail(2) = CStr(ws.Cells("PairSup2Email").Value)

            'AddInfo
            RF.AddInfo = CStr(ws.Cells("PairAddInfo").Value)

            ' Drops the worksheet reference and forces a full collection plus finalizers before
            ' returning, so the loaded workbook's memory is released at this point. This runs only
            ' on the success path; after an exception the workbook is left for normal collection.
            ws = Nothing
            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch ex As Exception
            ' Any exception, whether from loading, a missing named cell or a conversion, is shown
            ' to the user and reported to the caller as ReadError. Properties set before the
            ' failing line keep their new values.
            MsgBox(ex.Message)
            ReadError = True
        End Try
    End Sub

    Private Sub PopulateRider(uid As String)

    End Sub

    'OLD versions
    Private Sub xDefineIndControls()

    End Sub
    ''' <summary>
    ''' Fx to Fs turn a fraction of pnl_FormDataInfo into pixels. Fx and Fw use the panel width; Fy,
    ''' Ff, Fh and Fs use its height. CInt rounds to the nearest integer, with halves going to the
    ''' even number. For example, with a width of 800, Fx(0.25) gives 200.
    ''' </summary>
    Private Function Fx(X As Single) As Integer
        Return CInt(X * pnl_FormDataInfo.Width)
    End Function
    Private Function Fy(Y As Single) As Integer
        Return CInt(Y * pnl_FormDataInfo.Height)
    End Function
    Private Function Ff(F As Single) As Integer
        Return CInt(F * pnl_FormDataInfo.Height)
    End Function
    Private Function Fw(W As Single) As Integer
        Return CInt(W * pnl_FormDataInfo.Width)
    End Function
    Private Function Fh(H As Single) As Integer
        Return CInt(H * pnl_FormDataInfo.Height)
    End Function
    ''' <summary>
    ''' Like Fh, except that the result is never 0. With a panel height of 400, Fs(0.001) gives
    ''' CInt(0.4) = 0, which is returned as 1.
    ''' </summary>
    Private Function Fs(S As Single) As Integer
        Dim F = CInt(S * pnl_FormDataInfo.Height)
        ' Only an exact 0 is raised to 1; negative results pass through unchanged.
        If F = 0 Then
            Return 1
        Else
            Return F
        End If
    End Function
    Private Sub DefineIndControlsOLD()
    End Sub

#Region "Individual"
    Private Sub DeleteDisplayedIndTPI()
    End Sub
    Private Sub DeleteDisplayedIndTPI2()
    End Sub
    Private Sub AddOneNewEmptyIndTpi()
    End Sub
    Private Sub AddOneNewEmptyIndTpi2()
    End Sub
    Private Sub SortAllInd(SilentSort As Boolean)
    End Sub
    Private Sub ClearAllControlTextInd()
    End Sub
    Private Sub MoveInd(ToX As Integer, FromX As Integer)
    End Sub

#End Region


    Private Sub PopulatePair(uid As String)

    End Sub

#Region "Pair"

    Public Sub DefinePairControls()
    End Sub

    Private Sub DeleteDisplayedPairTPI()

    End Sub

    Private Sub DeleteDisplayedPairTPI2()

    End Sub

    Private Sub AddOneNewEmptyPairTpi()
    End Sub

    Private Sub AddOneNewEmptyPairTpi2()
    End Sub

    Private Sub SortAllPairs(SilentSort As Boolean)
    End Sub

    Private Sub ClearAllControlTextPair()
    End Sub

    Private Sub MovePair(ToX As Integer, FromX As Integer)
    End Sub

#End Region

#Region "Team"

    Private Sub CreateTeamControls_OLD2()

    End Sub
    Private Sub CreateTeamControls_OLD()
    End Sub
    Private Sub DeleteDisplayedTeamTPI2()
    End Sub
    Private Sub AddOneNewEmptyTeamTpi()
    End Sub
    Private Sub AddOneNewEmptyTeamTpi2()
    End Sub
    Private Sub SortAllTeams(SilentSort As Boolean)
    End Sub
    Private Sub ClearAllControlTextTeam()
    End Sub
    Private Sub MoveTeam(ToX As Integer, FromX As Integer)
    End Sub
#End Region


    Private Function DataOK() As Boolean
    End Function

#End Region

#Region "Helper subs"
    Private Sub Sort_All_Partisipants()

    End Sub

    ''' <summary>
    ''' Moving focus to pnl_FormData makes the control that still has focus fire its leave and
    ''' validation events. That commits the edit before the data is used.
    ''' </summary>
    Private Sub SaveAction()
        Me.pnl_FormData.Focus()  'shift focust from the last changes (still active) control and allow them to be registered
    End Sub


#End Region

#Region "Form Events"
    Private Sub frm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        M4x.SetThisFormToNothing(3) 'form reg is #3 in FormReg list
    End Sub

    ''' <summary>
    ''' Only when tpAutoTest is set does clicking the competition name run VerifyUnitNamesIntegrity;
    ''' otherwise the click does nothing.
    ''' </summary>
    Private Sub lbl_CompName_Click(sender As Object, e As EventArgs) Handles lbl_CompName.Click
        If tpAutoTest Then
            VerifyUnitNamesIntegrity()
        End If
    End Sub

    ''' <summary>
    ''' Shows, in test mode only, the value returned by spFormPanelsResetCounter for form number 3,
    ''' the same number used in frm_FormClosed.
    ''' </summary>
    Private Sub lbl_CompPlaceDate_Click(sender As Object, e As EventArgs) Handles lbl_CompPlaceDate.Click
        If tpAutoTest Then MsgBox(spFormPanelsResetCounter(3))
    End Sub

    ''' <summary>
    ''' Runs on every repaint of the form, but draws only in test mode.
    ''' </summary>
    Private Sub frm_TPI_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If tpAutoTest Then
            ' Passes the screen Y coordinate of the form's client top-left corner along with the
            ' paint arguments. This lets PaintLaptopBottomLine work with screen positions while
            ' drawing on this form's Graphics.
            PaintLaptopBottomLine(Me.PointToScreen(New Point(0, 0)).Y, e)
        End If
    End Sub

#End Region

    Private Sub pnl_FormDataInfo_Scroll(sender As Object, e As ScrollEventArgs) Handles pnl_FormDataInfo.Scroll
    End Sub
End Class
