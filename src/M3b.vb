''' <summary>
''' Holds the program's shared state in static classes, so there is one copy per run. It covers
''' fixed fonts and constants, a list of imported logo names kept in a text file, a user-activity
''' log capped at 100 entries, a list of entries, and start-up parameters with factory defaults
''' stored in "GP.dat". The parameters are meant to flow through ReadAllGlobalValues, then
''' PostV470Verification, which fills invalid or empty values and saves the file. Imported logos are
''' read once with ReadFromFile and written back by SaveToFile only after a change. MovePanel
''' animates a data panel: RePositionDataPanel sets up shared counters and starts a timer, and the
''' timer's handler calls the matching tick method once per frame until NumFrames is reached.
''' </summary>
Public Module M3b

    Public NotInheritable Class GlobConst

        ''' <summary>
        ''' The style is built by adding Bold and Italic. They are separate flag bits, so the sum
        ''' equals Bold Or Italic.
        ''' </summary>
        Public Shared ReadOnly Property HeaderFont As Font = New System.Drawing.Font("Microsoft Sans Serif", 26, CType(FontStyle.Bold + FontStyle.Italic, System.Drawing.FontStyle))
        Public Shared ReadOnly Property CtrlButtonFont As Font = New System.Drawing.Font("Microsoft Sans Serif", 11, CType(FontStyle.Bold + FontStyle.Italic, System.Drawing.FontStyle))

        ''' <summary>
        ''' Fixed race-count settings that sit beside the user-editable values in GlobVar and cannot
        ''' be changed at run time.
        ''' </summary>
        Public Shared ReadOnly Property NumSemiFinales As Integer = 0
        Public Shared ReadOnly Property NumRacesSemiFin As Integer = 9
        Public Shared ReadOnly Property SpecifyRacesIndividualy As Boolean = False

        Public Shared ReadOnly Property FtpPathUploadTest As String = "ftp://files.example/public_html/UploadTest/"
        Public Shared ReadOnly Property FtpPathCrashReports As String = "ftp://files.example/public_html/CrashReports/"
        Public Shared ReadOnly Property FtpPathDownload As String = "ftp://files.example/public_html/download/"

    End Class

    ''' <summary>
    ''' Keeps the imported logo names in memory and tracks whether they differ from the file, so
    ''' SaveToFile can skip writing when nothing changed.
    ''' </summary>
    Public NotInheritable Class ImportedLogos

        ''' <summary>
        ''' Set by every change to the list and cleared after a successful save or a completed read.
        ''' SaveToFile writes only while it is True.
        ''' </summary>
        Private Shared _updated As Boolean = False
        Private Shared _impLogo As New List(Of String)

        ''' <summary>
        ''' Indexes the list directly, so an index outside 0 to NumImportedLogos - 1 throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Shared ReadOnly Property Logo(ByVal index As Integer) As String
            Get
                Return _impLogo(index)
            End Get
        End Property

        Public Shared ReadOnly Property NumImportedLogos As Integer
            Get
                Return _impLogo.Count
            End Get
        End Property

        ''' <summary>
        ''' Puts the name at index 0 and shifts the others down. Duplicate names are not rejected.
        ''' </summary>
        Public Shared Sub InsertAsFirstLogo(ByVal newImpLogo As String)

            _impLogo.Insert(0, newImpLogo)
            _updated = True

        End Sub

        ''' <summary>
        ''' Removes by position, and later logos move up one place. An index out of range throws.
        ''' </summary>
        Public Shared Sub DeleteLogo(ByVal _index As Integer)

            _impLogo.RemoveAt(_index)
            _updated = True

        End Sub

        ''' <summary>
        ''' List.Remove drops only the first equal name and does nothing if none matches. The list
        ''' is still marked as changed either way.
        ''' </summary>
        Public Shared Sub DeleteLogo(ByVal _name As String)

            _impLogo.Remove(_name)
            _updated = True

        End Sub

        ''' <summary>
        ''' Loads the logo file: the first line is a header written by SaveToFile, and each later
        ''' non-empty line is one logo. It returns True in every path, including when the file could
        ''' not be read.
        ''' </summary>
        Public Shared Function ReadFromFile() As Boolean
            Dim IsUpgradingFromOldVers As Boolean = False

            Dim arrImpLogo As String() = Nothing
            Try
                ' A missing or unreadable file leaves arrImpLogo as Nothing. The catch then flags
                ' the list as changed so the file gets rebuilt below.
                arrImpLogo = IO.File.ReadAllLines(spImportedLogosFullFileName)
            Catch ex As Exception
                MessageBox.Show("Error. Could not read Imported Logos.")
                _updated = True
                IsUpgradingFromOldVers = True
            End Try

            ' Nothing becomes an empty array here, so both a read failure and an empty file reach
            ' the Count = 0 branch.
            Dim newImpLogo As List(Of String) = If(arrImpLogo, New String() {}).ToList
            ' When there is nothing to read, the header value is added as a placeholder, so the
            ' RemoveAt(0) below removes it and leaves an empty logo list instead of throwing.
            If newImpLogo.Count = 0 Then
                newImpLogo.Add(sp_thisGP_VersionReleaseFix)
                If tpAutoTest Then MsgBox("The list of Imported Logos was corrupt. It has been reset with no Logos.")
                _updated = True
                IsUpgradingFromOldVers = True
            End If

            ' Lines are appended to whatever _impLogo already holds, and blank lines are dropped.
            ' Example: a file of header, "A", "", "B" gives header, A, B before the header is
            ' removed.
            For Each s As String In newImpLogo
                If Not String.IsNullOrEmpty(s) Then _impLogo.Add(s)
            Next

            ' Drops the first kept line, which is expected to be the header written by SaveToFile.
            _impLogo.RemoveAt(0)

            ' Writes a fresh file when it was unreadable or empty. _updated is still True at this
            ' point, so SaveToFile actually writes.
            If IsUpgradingFromOldVers Then
                SaveToFile()
            End If

            ' The in-memory list now matches the file, or was just saved to it, so nothing is
            ' pending.
            _updated = False
            Return True
        End Function

        ''' <summary>
        ''' Rewrites the whole file, header first and then one logo per line, only when there are
        ''' unsaved changes. A failed write leaves _updated True so a later call can retry.
        ''' </summary>
        Public Shared Function SaveToFile() As Boolean

            ' With no pending changes the file is left untouched.
            If _updated Then

                Try
                    Using objWriter As New IO.StreamWriter(spImportedLogosFullFileName)

                        ' The header line goes first because ReadFromFile discards the first line
                        ' it keeps.
                        objWriter.WriteLine(sp_thisGP_VersionReleaseFix)
                        For Each s As String In _impLogo
                            objWriter.WriteLine(s)
                        Next

                    End Using

                    _updated = False
                    Return True

                Catch ex As Exception
                    MessageBox.Show("Error. Could not Save Imported Logos to File.")
                    Return False
                End Try


            End If

        End Function

    End Class

    ''' <summary>
    ''' Records user actions as numbered text lines, keeping only the newest 100.
    ''' </summary>
    Public NotInheritable Class UA

        Private Shared _userActivity As New List(Of String)
        ''' <summary>
        ''' Counts every entry ever added, so numbering keeps rising even after old entries are
        ''' trimmed.
        ''' </summary>
        Private Shared _lastEntryIndex As Integer = 0

        ''' <summary>
        ''' Each line reads as "n) description - result", where result is the DialogResult name, for
        ''' example "5) Save - OK".
        ''' </summary>
        Public Shared Sub AddNewUserActivity(ByVal activityDescription As String, ByVal activityStatus As DialogResult)
            _lastEntryIndex += 1
            _userActivity.Add(_lastEntryIndex & ") " & activityDescription & " - " & activityStatus.ToString)
            ' The oldest entry is dropped once there are more than 100. After 101 additions the
            ' list holds entries 2 to 101.
            If _userActivity.Count > 100 Then _userActivity.RemoveAt(0)
        End Sub

        Public Shared Function NumUserActivities() As Integer
            Return _userActivity.Count
        End Function

        Public Shared Function ShowLastUserActivity() As String
            If _userActivity.Count > 0 Then
                Return _userActivity.Last
            Else
                Return ("There are no elements yet....")
            End If
        End Function

        ''' <summary>
        ''' Returns the log list object itself, not a copy, so a caller that changes it changes the
        ''' log.
        ''' </summary>
        Public Shared Function EntireUserActivity() As List(Of String)
            Return _userActivity
        End Function

    End Class

    ''' <summary>
    ''' Keeps a shared list of string entries where the newest is placed first.
    ''' </summary>
    Public NotInheritable Class LUC

        Private Shared _maxNumEntriesUsed As Integer = 6
        Private Shared _entry As New List(Of String)
        Public Shared ReadOnly Property Entry(ByVal x As Integer) As String
            Get

            End Get
        End Property

        Public Shared Function AllEntries() As List(Of String)
            Return _entry
        End Function

        ''' <summary>
        ''' Inserting at index 0 keeps the list ordered newest first. No duplicate check is made.
        ''' </summary>
        Public Shared Function AddNewEntry(ByVal newEntry As String) As Boolean

            _entry.Insert(0, newEntry)

        End Function

        Public Shared Function VerifyEntries() As Boolean

        End Function

        Public Shared Function ReadAllEntriesFromFile() As Boolean

        End Function


        Public Shared Function SaveAllEntriesToFile() As Boolean

        End Function

    End Class

    ''' <summary>
    ''' Holds the start-up parameters. Each one has an editable value and a read-only factory
    ''' default with the suffix FD, and they are read from and saved to a line-based file.
    ''' </summary>
    Public NotInheritable Class GlobVar
        'Notice: These Values are Initialized to Factory Default Values if the value is not assigned in the file

        Public Shared Property PrintFolder As String = Nothing
        Public Shared Property BackupFolder As String = Nothing
        ''' <summary>
        ''' Assigning Nothing to a value type gives its default: 0 for Integer, False for Boolean,
        ''' Chr(0) for Char. An unread number therefore looks like a stored zero, and only String
        ''' properties remain Nothing.
        ''' </summary>
        Public Shared Property DrawQuality As Integer = Nothing
        Public Shared Property DrawValidationType As Char = Nothing
        Public Shared Property CompLength As String = Nothing
        Public Shared Property CompType As String = Nothing
        Public Shared Property NumSes As Integer = Nothing
        Public Shared Property NumFinales As Integer = Nothing
        Public Shared Property NumPreferedLanes As Integer = Nothing
        Public Shared Property MaxNumLines As Integer = Nothing
        Public Shared Property NumRacesSes As Integer = Nothing
        Public Shared Property NumRacesFin As Integer = Nothing
        Public Shared Property RaceType As String = Nothing
        Public Shared Property LanguageChoise As Integer = Nothing
        Public Shared Property DefaultLanguageFile As String = Nothing
        Public Shared Property PaperType As String = Nothing
        Public Shared Property FtpPublicPath As String = Nothing
        Public Shared Property FtpSite As String = Nothing
        Public Shared Property FtpPwdVisible As String = Nothing
        Public Shared Property FtpEnableSsl As Boolean = Nothing
        Public Shared Property FtpUsePassive As Boolean = Nothing
        Public Shared Property FtpUseBinary As Boolean = Nothing
        Public Shared Property FtpKeepAlive As Boolean = Nothing
        Public Shared Property FtpTimeout As Integer = Nothing
        Public Shared Property Country As String = Nothing
        Public Shared Property DefaultLeftLogo As String = Nothing
        Public Shared Property DefaultRightLogo As String = Nothing

        'Factory Defaults
        Public Shared ReadOnly Property PrintFolderFD As String = "C:\SyveVel PrintFolder\"
        ''' <summary>
        ''' Built from the current user's Documents folder, so the default differs between accounts.
        ''' </summary>
        Public Shared ReadOnly Property BackupFolderFD As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SyveVel\BackupFolder\"
        Public Shared ReadOnly Property DrawQualityFD As Integer = 1
        Public Shared ReadOnly Property DrawValidationTypeFD As Char = "B"c
        Public Shared ReadOnly Property CompLengthFD As String = "One"
        Public Shared ReadOnly Property CompTypeFD As String = "Team"
        Public Shared ReadOnly Property NumSesFD As Integer = 3
        Public Shared ReadOnly Property NumFinalesFD As Integer = 1
        Public Shared ReadOnly Property NumPreferedLanesFD As Integer = 4
        Public Shared ReadOnly Property MaxNumLinesFD As Integer = 8
        Public Shared ReadOnly Property NumRacesSesFD As Integer = 8
        Public Shared ReadOnly Property NumRacesFinFD As Integer = 10
        Public Shared ReadOnly Property RaceTypeFD As String = "Dom"
        Public Shared ReadOnly Property LanguageChoiseFD As Integer = 1
        Public Shared ReadOnly Property DefaultLanguageFileFD As String = ""
        Public Shared ReadOnly Property PaperTypeFD As String = "A4"
        Public Shared ReadOnly Property FtpPublicPathFD As String = "ftp://files.example/public_html/doc/"
        Public Shared ReadOnly Property FtpSiteFD As String = "files.example"
        Public Shared ReadOnly Property FtpPwdVisibleFD As String = "FTP_PASSWORD_PLACEHOLDER"
        Public Shared ReadOnly Property FtpEnableSslFD As Boolean = False
        Public Shared ReadOnly Property FtpUsePassiveFD As Boolean = True
        Public Shared ReadOnly Property FtpUseBinaryFD As Boolean = True
        Public Shared ReadOnly Property FtpKeepAliveFD As Boolean = False
        Public Shared ReadOnly Property FtpTimeoutFD As Integer = 100000
        Public Shared ReadOnly Property CountryFD As String = ""
        Public Shared ReadOnly Property DefaultLeftLogoFD As String = ""
        Public Shared ReadOnly Property DefaultRightLogoFD As String = ""

        Public Shared Sub ConvertToNewClass()

        End Sub

        ''' <summary>
        ''' Replaces empty or out-of-range parameters with factory defaults and collects one message
        ''' line per replacement. If any were replaced, it saves the file and tells the user.
        ''' </summary>
        Public Shared Sub PostV470Verification()

            Dim changesList As New List(Of String)
            ' Every message entry starts on a new line with a dash, so joining the entries lists
            ' them one per line.
            Dim Indent As String = vbCr & "- "

            If String.IsNullOrEmpty(PrintFolder) Then
                PrintFolder = PrintFolderFD
                changesList.Add(Indent & "The Print Folder was updated")
            End If
            If String.IsNullOrEmpty(BackupFolder) Then
                BackupFolder = BackupFolderFD
                changesList.Add(Indent & "The Backup Folder was updated")
            End If
            ' A backup folder stored as the old fixed drive path is moved to the Documents-based
            ' default.
            If BackupFolder = "C:\SyveVel BackupFolder\" Then
                BackupFolder = BackupFolderFD
                changesList.Add(Indent & "The Backup Folder was updated")
            End If

            ' The comparison ignores case, so "ONE" or "Two/Three" are kept. Any other text is
            ' replaced with "One".
            If Not CompLength.ToLower = "one" And Not CompLength.ToLower = "two/three" Then
                CompLength = CompLengthFD
                changesList.Add(Indent & "The Competition length was updated")
            End If

            If Not CompType.ToLower = "ind" And Not CompType.ToLower = "pair" And Not CompType.ToLower = "team" Then
                CompType = CompTypeFD
                changesList.Add(Indent & "The Competition Type was updated")
            End If

            ' The session count must be 1 to 4. For example, 5 becomes 3.
            If IsNumeric(NumSes) Then
                If NumSes < 1 Or NumSes > 4 Then
                    NumSes = NumSesFD
                    changesList.Add(Indent & "Number of Sessions was updated")
                End If
            Else
                NumSes = NumSesFD
                changesList.Add(Indent & "- Number Of Sessions was updated")
            End If

            If IsNumeric(NumFinales) Then
                If NumFinales < 0 Or NumFinales > 2 Then
                    NumFinales = NumFinalesFD
                    changesList.Add(Indent & "Number Of Finals was updated")
                End If
            Else
                NumFinales = NumFinalesFD
                changesList.Add(Indent & "Number Of Finals was updated")
            End If

            If IsNumeric(NumRacesSes) Then
                ' The range limits come from sp_MinNumRaces and sp_MaxNumRaces, which are shared
                ' by both race-count checks.
                If NumRacesSes < sp_MinNumRaces Or NumRacesSes > sp_MaxNumRaces Then
                    NumRacesSes = NumRacesSesFD
                    changesList.Add(Indent & "Number Of Races For Sessions was updated")
                End If
            Else
                NumRacesSes = NumRacesSesFD
                changesList.Add(Indent & "Number Of Races For Sessions was updated")
            End If

            If IsNumeric(NumRacesFin) Then
                If NumRacesFin < sp_MinNumRaces Or NumRacesFin > sp_MaxNumRaces Then
                    NumRacesFin = NumRacesFinFD
                    changesList.Add(Indent & "Number Of Races For Finals was updated")
                End If
            Else
                NumRacesFin = NumRacesFinFD
                changesList.Add(Indent & "Number Of Races For Finals was updated")
            End If

            If Not RaceType.ToLower = "dom" And Not RaceType.ToLower = "int" And Not RaceType.ToLower = "cust" And Not RaceType.ToLower = "pony" Then
                RaceType = RaceTypeFD
                changesList.Add(Indent & "The RaceType was updated")
            End If

            ' The language is always forced back to choice 1 with no language file. This is not
            ' added to changesList, so on its own it triggers neither a save nor a message.
            LanguageChoise = 1
            DefaultLanguageFile = ""
            If String.IsNullOrEmpty(PaperType) Then
                PaperType = PaperTypeFD
                changesList.Add(Indent & "The Paper Type was updated")
            End If
            If String.IsNullOrEmpty(FtpPublicPath) Then
                FtpPublicPath = FtpPublicPathFD
                changesList.Add(Indent & "The FtpPublicPath was reset to '" & FtpPublicPathFD & "'")
            End If
            If String.IsNullOrEmpty(FtpSite) Then
                FtpSite = FtpSiteFD
                changesList.Add(Indent & "The FtpSite was updated")
            End If
            If String.IsNullOrEmpty(FtpPwdVisible) Then
                FtpPwdVisible = FtpPwdVisibleFD
                changesList.Add(Indent & "The FtpPwdVisible was updated")
            End If

            ' Saving comes before the message, so the corrected values are already on disk
            ' whatever the user does with the dialog.
            If changesList.Count > 0 Then

                SaveAllGlobalValues()

                Dim Title As String = "Global Variables were Updated using Factory Defaults"
                Dim Mess As String = "The following Global Parameter(s) were Set To Factory Default:" + vbCr
                Dim changesListAllRows As String = Nothing
                ' The entries are joined with nothing between them because each already starts
                ' with its own line break and dash.
                For Each Row As String In changesList
                    changesListAllRows &= Row
                Next
                Dim MSg2 As String = vbCr & vbCr & "You may use the main menu option 'File - Start-Up Parameters' to manage these parameters."
                gpMsgBox(Mess & changesListAllRows & MSg2, Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

            End If

        End Sub

        ''' <summary>
        ''' Copies every factory default into its editable property. It does not save, so
        ''' SaveAllGlobalValues must follow for the change to persist.
        ''' </summary>
        Public Shared Sub UseFactoryDefault()

            PrintFolder = PrintFolderFD
            BackupFolder = BackupFolderFD
            DrawQuality = DrawQualityFD
            DrawValidationType = DrawValidationTypeFD
            CompLength = CompLengthFD
            CompType = CompTypeFD
            NumSes = NumSesFD
            NumFinales = NumFinalesFD
            NumPreferedLanes = NumPreferedLanesFD
            MaxNumLines = MaxNumLinesFD
            NumRacesSes = NumRacesSesFD
            NumRacesFin = NumRacesFinFD
            RaceType = RaceTypeFD
            LanguageChoise = LanguageChoiseFD
            DefaultLanguageFile = DefaultLanguageFileFD
            PaperType = PaperTypeFD
            FtpPublicPath = FtpPublicPathFD
            FtpSite = FtpSiteFD
            FtpPwdVisible = FtpPwdVisibleFD
            FtpEnableSsl = FtpEnableSslFD
            FtpUsePassive = FtpUsePassiveFD
            FtpUseBinary = FtpUseBinaryFD
            FtpKeepAlive = FtpKeepAliveFD
            FtpTimeout = FtpTimeoutFD
            Country = CountryFD
            DefaultLeftLogo = DefaultLeftLogoFD
            DefaultRightLogo = DefaultRightLogoFD

        End Sub

        ''' <summary>
        ''' Loads GP.dat into the properties. It returns False when the file is missing (silently)
        ''' or unreadable (with a message), and True otherwise, even if some lines failed.
        ''' </summary>
        Public Shared Function ReadAllGlobalValues() As Boolean

            Dim lines As New List(Of String)
            Try
                ' A missing file is not treated as an error, so a first run falls back to the
                ' preset values without a message.
                lines = IO.File.ReadAllLines(spSystemFolder + "GP.dat").ToList
            Catch ex As IO.FileNotFoundException
                Return False

            Catch ex As Exception
                MessageBox.Show("Could not load Current Settings!", "Read Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If tpAutoTest Then
                    MessageBox.Show(ex.Message)
                End If
                Return False
            End Try

            ' Each line is parsed inside its own Try, so one bad line only shows its error and the
            ' rest still load.
            For Each line As String In lines
                Try
                    ' Only lines containing "Key" are parsed, which skips blank lines and any
                    ' header line that lacks that text.
                    If line.Contains("Key") Then
                        ProcessLine(line)
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message)

                End Try
            Next

            Return True

        End Function

        ''' <summary>
        ''' Splits a "Name, Key=K, Value=V" line and assigns V to the property called Name. Names
        ''' with no matching Case are ignored.
        ''' </summary>
        Private Shared Sub ProcessLine(line As String)

            Dim index1 As Integer = 0
            Dim index2 As Integer = 0

            Dim prop As String = Nothing
            Dim num As String = Nothing
            Dim res As String = Nothing

            ' InStr is 1-based, so index1 and index2 are the 1-based positions of the first two
            ' commas.
            index1 = InStr(line, ",")
            index2 = InStr(index1 + 1, line, ",")
            ' Everything before the first comma is the property name. For "NumSes, Key=N/A,
            ' Value=3" the commas are at 7 and 16, so prop is "NumSes".
            prop = line.Substring(0, index1 - 1)
            ' Skips ", Key=" and takes the text up to the second comma. In the example it starts
            ' at 0-based 12 with length 16-7-6 = 3, giving "N/A".
            num = line.Substring(index1 + 5, index2 - index1 - 6)
            ' Skips ", Value=", so in the example res starts at 0-based 23 and is "3". Any value
            ' text, including more commas, is kept whole.
            res = line.Substring(index2 + 7)

            ' The assignments below convert the string implicitly to each property's type. Integer
            ' and Boolean conversions throw on text such as "abc", which the caller's per-line Try
            ' catches; assigning to a Char takes the first character.
            Select Case prop

                Case "PrintFolder"
                    PrintFolder = res
                Case "BackupFolder"
                    BackupFolder = res
                Case "DrawQuality"
                    DrawQuality = res
                Case "DrawValidationType"
                    DrawValidationType = res
                Case "CompLength"
                    CompLength = res
                Case "CompType"
                    CompType = res
                Case "NumSes"
                    NumSes = res
                Case "NumFinales"
                    NumFinales = res
                Case "NumPreferedLanes"
                    NumPreferedLanes = res
                Case "MaxNumLines"
                    MaxNumLines = res
                Case "NumRacesSes"
                    NumRacesSes = res
                Case "NumRacesFin"
                    NumRacesFin = res
                Case "RaceType"
                    RaceType = res
                Case "LanguageChoise"
                    LanguageChoise = res
                Case "DefaultLanguageFile"
                    DefaultLanguageFile = res
                Case "PaperType"
                    PaperType = res
                Case "FtpPublicPath"
                    FtpPublicPath = res
                Case "FtpSite"
                    FtpSite = res
                Case "FtpPwdVisible"
                    FtpPwdVisible = res
                Case "FtpEnableSsl"
                    FtpEnableSsl = res
                Case "FtpUsePassive"
                    FtpUsePassive = res
                Case "FtpUseBinary"
                    FtpUseBinary = res
                Case "FtpKeepAlive"
                    FtpKeepAlive = res
                Case "FtpTimeout"
                    FtpTimeout = res
                Case "Country"
                    Country = res
                Case "DefaultLeftLogo"
                    DefaultLeftLogo = res
                Case "DefaultRightLogo"
                    DefaultRightLogo = res

            End Select

        End Sub

        ''' <summary>
        ''' Writes every parameter as "Name, Key=N/A, Value=value" after a header line, in the
        ''' layout ProcessLine parses. Booleans are written as True or False, which convert back on
        ''' reading.
        ''' </summary>
        Public Shared Function SaveAllGlobalValues() As Boolean

            Dim lines = (New List(Of String) From {
                                            sp_thisGP_VersionReleaseFix,
                                            "PrintFolder, Key=N/A, Value=" & PrintFolder,
                                            "BackupFolder, Key=N/A, Value=" & BackupFolder,
                                            "DrawQuality, Key=N/A, Value=" & DrawQuality,
                                            "DrawValidationType, Key=N/A, Value=" & DrawValidationType,
                                            "CompLength, Key=N/A, Value=" & CompLength,
                                            "CompType, Key=N/A, Value=" & CompType,
                                            "NumSes, Key=N/A, Value=" & NumSes,
                                            "NumFinales, Key=N/A, Value=" & NumFinales,
                                            "NumPreferedLanes, Key=N/A, Value=" & NumPreferedLanes,
                                            "MaxNumLines, Key=N/A, Value=" & MaxNumLines,
                                            "NumRacesSes, Key=N/A, Value=" & NumRacesSes,
                                            "NumRacesFin, Key=N/A, Value=" & NumRacesFin,
                                            "RaceType, Key=N/A, Value=" & RaceType,
                                            "LanguageChoise, Key=N/A, Value=" & LanguageChoise,
                                            "DefaultLanguageFile, Key=N/A, Value=" & DefaultLanguageFile,
                                            "PaperType, Key=N/A, Value=" & PaperType,
                                            "FtpPublicPath, Key=N/A, Value=" & FtpPublicPath,
                                            "FtpSite, Key=N/A, Value=" & FtpSite,
                                            "FtpPwdVisible, Key=N/A, Value=" & FtpPwdVisible,
                                            "FtpEnableSsl, Key=N/A, Value=" & FtpEnableSsl,
                                            "FtpUsePassive, Key=N/A, Value=" & FtpUsePassive,
                                            "FtpUseBinary, Key=N/A, Value=" & FtpUseBinary,
                                            "FtpKeepAlive, Key=N/A, Value=" & FtpKeepAlive,
                                            "FtpTimeout, Key=N/A, Value=" & FtpTimeout,
                                            "Country, Key=N/A, Value=" & Country,
                                            "DefaultLeftLogo, Key=N/A, Value=" & DefaultLeftLogo,
                                            "DefaultRightLogo, Key=N/A, Value=" & DefaultRightLogo}).ToArray

            Try
                ' WriteAllLines replaces the whole file, so any line that is not in the list above
                ' is lost.
                IO.File.WriteAllLines(spSystemFolder + "GP.dat", lines)
                Return True

            Catch ex As Exception
                MessageBox.Show("Global Parameter File could not be written", "Error writing file")
                MsgBox(ex.Message)

            End Try

        End Function

    End Class

    ''' <summary>
    ''' Slides a form's data panel up or down over NumFrames timer ticks. The shared fields carry
    ''' the state between ticks, so only one slide can run at a time.
    ''' </summary>
    Public NotInheritable Class MovePanel

        ''' <summary>
        ''' Total vertical distance of the slide in pixels, set by RePositionDataPanel and split
        ''' evenly across the frames.
        ''' </summary>
        Public Shared Property Distance As Integer = 0
        Public Shared Property NumFrames As Integer = 16
        Public Shared Property TotTimeToUse As Integer = 350 'this is the constant that should be updated as requested
        Public Shared Property NumTics As Integer = 0
        Public Shared Property InProgress As Boolean = False

        ''' <summary>
        ''' Target milliseconds per frame. With the preset values, 350 / 16 = 21.875, which CInt
        ''' rounds to 22.
        ''' </summary>
        Public Shared Property BaseInterval As Integer = 0

        ''' <summary>
        ''' The main menu stays disabled for the whole slide and is enabled again only by the final
        ''' tick through EndMove.
        ''' </summary>
        Public Shared Sub StartMove()
            InProgress = True
            F0.mnst_MainMenu.Enabled = False
        End Sub

        Public Shared Sub EndMove()
            InProgress = False
            F0.mnst_MainMenu.Enabled = True
        End Sub

        ''' <summary>
        ''' Picks the direction, works out the distance, resets the frame counter and starts only
        ''' the matching timer. Its Tick handler is then expected to call MoveDataPanelUpTick or
        ''' MoveDataPanelDownTick.
        ''' </summary>
        Public Shared Sub RePositionDataPanel(ByVal senderUp As Object, ByVal senderDown As Object, ByVal pnl_FormCtrl As Panel, ByVal pnl_FormData As Panel, ByVal lbl_CompNameHeight As Integer, ByVal DataPanelMoveDirection As String)
            'This Sub is used to pre-configure the MoveSammaClCtrlPanelUpTimer & the MoveSammaClCtrlPanelDownTimer
            If tpAutoTest Then spFormPanelsResetCounter(2) += 1

            ' Both arguments must be Timer objects, or CType throws.
            Dim upTimer As Timer = CType(senderUp, Timer)
            Dim downTimer As Timer = CType(senderDown, Timer)

            StartMove()

            If DataPanelMoveDirection = "MoveUp" Then
                ' The target Y is the top margin, the header label with its margins, and the
                ' bottom margin, so the distance is how far the panel must rise.
                Dim pnl_FormHeaderHeight As Integer = spFormMargin + spHeaderLabelMargins + lbl_CompNameHeight + spHeaderLabelMargins + spFormMargin
                Distance = (pnl_FormData.Location.Y) - (pnl_FormHeaderHeight)
                ' NumTics is reset before the timer starts because the tick methods stop the slide
                ' when it reaches NumFrames.
                BaseInterval = CInt(TotTimeToUse / NumFrames)
                NumTics = 0
                upTimer.Interval = BaseInterval
                upTimer.Start()

            ElseIf DataPanelMoveDirection = "MoveDown" Then
                Distance = (pnl_FormCtrl.Location.Y + pnl_FormCtrl.Height + spFormMargin) - (pnl_FormData.Location.Y)
                BaseInterval = CInt(TotTimeToUse / NumFrames)
                NumTics = 0
                downTimer.Interval = BaseInterval
                downTimer.Start()
            End If
        End Sub

        ''' <summary>
        ''' Moves the data panel up by one frame while growing its height by the same amount, so its
        ''' bottom edge stays put. On the last frame it snaps to the exact final layout.
        ''' </summary>
        Public Shared Sub MoveDataPanelUpTick(ByVal sender As Object, ByVal pnl_FormHeader As Panel, ByVal pnl_FormData As Panel, ByVal btn_CtrlHigh As Button,
                                                ByVal btn_CtrlLow As Button, ByVal MeClientRectangleHeight As Integer, ByVal lbl_CompNameHeight As Integer)
            Dim t As Timer = CType(sender, Timer)
            ' The timer is stopped first so no further tick can fire while this frame runs. It is
            ' restarted below only if frames remain.
            t.Stop()

            Dim sw As Stopwatch = Stopwatch.StartNew()

            NumTics += 1
            ' The per-frame step is rounded, so the frames need not add up to Distance. For
            ' example, 200 / 16 = 12.5 rounds to 12, giving 192 after 16 frames, and the final
            ' snap covers the rest.
            Dim Increment As Integer = CInt(Distance / NumFrames)
            pnl_FormData.Location = New Point(pnl_FormData.Location.X, pnl_FormData.Location.Y - Increment)
            ' Growing by the same step as the upward move keeps the bottom edge fixed.
            pnl_FormData.Height += Increment

            sw.Stop()
            ' The time this frame took is subtracted from the next interval to keep the pace near
            ' BaseInterval. The interval is held at 1 or more because a timer interval below 1 is
            ' rejected.
            If BaseInterval > sw.ElapsedMilliseconds Then
                t.Interval = BaseInterval - sw.ElapsedMilliseconds
            Else
                t.Interval = 1
            End If


            'Decide if it is time to Stop the Timer
            If NumTics < NumFrames Then

                ' More frames remain, so the timer runs again with the adjusted interval.
                t.Start()

            Else

                ' The border width is half the difference between outer and client height, one
                ' border at the top and one at the bottom.
                Dim pnl_FormHeaderBorderThickness As Integer = CInt((pnl_FormHeader.Height - pnl_FormHeader.ClientSize.Height) / 2)
                Dim pnl_FormHeaderHeight As Integer = pnl_FormHeaderBorderThickness + spHeaderLabelMargins + lbl_CompNameHeight + spHeaderLabelMargins + pnl_FormHeaderBorderThickness
                Dim pnl_FormDataPointY As Integer = spFormMargin + pnl_FormHeaderHeight + spFormMargin
                pnl_FormData.Location = New Point(pnl_FormData.Location.X, pnl_FormDataPointY)
                ' The final height fills the client area below the header block and leaves one
                ' margin at the bottom.
                pnl_FormData.Height = (MeClientRectangleHeight - (spFormMargin + spHeaderLabelMargins + lbl_CompNameHeight + spHeaderLabelMargins + spFormMargin) - spFormMargin)
                pnl_FormHeader.Height = pnl_FormHeaderHeight
                btn_CtrlHigh.Visible = True
                btn_CtrlLow.Visible = False
                EndMove()

            End If
        End Sub

        ''' <summary>
        ''' Moves the data panel down by one frame and shrinks it by the same step. The first frame
        ''' enlarges the header to fit the place/date label, and the last frame snaps the panel to
        ''' just below the control panel.
        ''' </summary>
        Public Shared Sub MoveDataPanelDownTick(ByVal sender As Object, ByVal pnl_FormHeader As Panel, ByVal pnl_FormCtrl As Panel, ByVal pnl_FormData As Panel, ByVal btn_CtrlHigh As Button, ByVal btn_CtrlLow As Button, ByVal MeClientRectangleHeight As Integer, ByVal lbl_CompNameHeight As Integer, ByVal lbl_CompPlaceDateHeight As Integer)
            Dim t As Timer = CType(sender, Timer)
            t.Stop()

            Dim sw As Stopwatch = Stopwatch.StartNew()

            NumTics += 1

            Dim Increment As Integer = CInt(Distance / NumFrames)
            ' This is recomputed every frame from the live header, and the result is also used by
            ' the final snap below.
            Dim pnl_FormHeaderBorderThickness As Integer = CInt((pnl_FormHeader.Height - pnl_FormHeader.ClientSize.Height) / 2)

            'we need to recalculate the panels heights so thay are correct when the following condition will be executed
            Dim newMinHeaderHeight As Integer = pnl_FormHeaderBorderThickness + spHeaderLabelMargins + lbl_CompNameHeight + spHeaderLabelMargins + lbl_CompPlaceDateHeight + spHeaderLabelMargins + pnl_FormHeaderBorderThickness

            ' The header is enlarged and the buttons swapped only on the first frame. Later frames
            ' just move the data panel.
            If NumTics = 1 Then
                pnl_FormHeader.Height = newMinHeaderHeight
                btn_CtrlHigh.Visible = False
                btn_CtrlLow.Visible = True
            End If

            ' Moves down while shrinking by the same step, so the bottom edge stays fixed, the
            ' mirror of the upward slide.
            pnl_FormData.Location = New Point(pnl_FormData.Location.X, pnl_FormData.Location.Y + Increment)
            pnl_FormData.Height -= Increment

            sw.Stop()
            If BaseInterval > sw.ElapsedMilliseconds Then
                t.Interval = BaseInterval - sw.ElapsedMilliseconds
            Else
                t.Interval = 1
            End If

            'Decide if it is time to Stop the Timer
            If NumTics < NumFrames Then

                t.Start()

            Else
                ' The final position ignores the accumulated steps and sits one margin below the
                ' control panel, which is the reference point RePositionDataPanel measured the
                ' distance from.
                Dim pnl_FormDataPointY As Integer = pnl_FormCtrl.Location.Y + pnl_FormCtrl.Height + spFormMargin
                pnl_FormData.Location = New Point(pnl_FormData.Location.X, pnl_FormDataPointY)
                pnl_FormData.Height = (MeClientRectangleHeight - (spFormMargin + newMinHeaderHeight + spFormMargin + pnl_FormCtrl.Height + spFormMargin) - spFormMargin)
                EndMove()

            End If
        End Sub

        ''' <summary>
        ''' Only stops the timer that raised the event; nothing else is changed.
        ''' </summary>
        Public Shared Sub Blink(ByVal sender As Object, ByVal e As EventArgs)
            Dim t As Timer = CType(sender, Timer)
            t.Stop()

        End Sub

    End Class

    ''' <summary>
    ''' The kind of finals that frm_WorkerP lays out: semi-finals and finals in two rows.
    ''' </summary>
    Public Enum enumFinalType
        ''' <summary>
        ''' Numbering starts at 1, so a variable of this type left at its default of 0 matches no
        ''' member.
        ''' </summary>
        SemiAndFinal = 1
    End Enum

End Module
