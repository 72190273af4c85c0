' Loads and saves race-list store files and loads the start-up parameter file and language files,
' each as a plain text file with one value per line. Every reader opens its file, reads a version
' number from the first line, and then hands the open StreamReader to a reader for that version,
' which pulls the remaining lines in a fixed order. The race-list readers and the writer share one
' layout: a digit string with the session and final counts, one race count per group, the races in
' group order, then one LastRaceID line. Results are stored in the passed xRaceListStore, in
' GlobVar, or in CurrentLanguage. Failures show a MsgBox and do not propagate.
Option Strict Off
Option Explicit On
Imports System.IO

Public Module M3

    ''' <summary>
    ''' Reads FolderName &amp; FileName into xRL and sets ReadResult True only when the open, the
    ''' version dispatch, the data read and the close all succeeded. If reading stops part-way, xRL
    ''' keeps whatever fields were already assigned.
    ''' </summary>
    Public Sub xReadRaceListStore(ByVal FileName As String, ByRef xRL As xRaceListStore, ByRef ReadResult As Boolean)
        Dim iFileStream As StreamReader
        Dim s_FileName As String
        Dim cText As String = " the RaceListStore file!"
        Dim iReadOpen, iReadClose As Boolean
        Dim iReadError, iInvalidVersion As Boolean
        Dim s As String
        Dim FolderName As String = spRaceListFolder

        ReadResult = True

        ' The file name is appended directly to spRaceListFolder, with no separator added between
        ' them.
        s_FileName = FolderName & FileName
        Try
            iFileStream = File.OpenText(s_FileName)
            iReadOpen = True
        Catch ex As Exception
            MsgBox("Not able to open" & cText & " File name = " & FileName)
            iReadOpen = False
        End Try
        If iReadOpen = True Then
            Try
                s = iFileStream.ReadLine() 'Versionnumber
                ' With Option Strict Off this is an implicit string-to-Integer conversion. Text
                ' that is not a number throws and is handled by the Catch below. An empty file
                ' gives Nothing from ReadLine, which converts to 0 and so ends up in Case Else.
                Dim iVersion As Integer = s
                iReadError = False
                iInvalidVersion = False

                ' The version decides how the SessionsFinals digit string is split. For example,
                ' 35 reads it as two digits (sessions and finals), and 40 or higher reads it as
                ' three digits. The format must match, because Right on a three-digit string would
                ' take the wrong digit.
                Select Case iVersion
                    Case 30 To 39
                        xReadRaceListStore30(iFileStream, xRL)

                    Case Is >= 40
                        xReadRaceListStore40(iFileStream, xRL)

                    Case Else   'Invalid Version
                        MsgBox("Invalid version read from" & cText)
                        iInvalidVersion = True
                End Select

            Catch ex As Exception
                MsgBox("There were errors reading data from" & cText)
                iReadError = True
            End Try

            ' The close is attempted even after a read error or an invalid version, so the file
            ' handle is released in every case where the open succeeded.
            Try
                iFileStream.Close()
                iReadClose = True
            Catch ex As Exception
                MsgBox("Not able to close" & cText)
                iReadClose = False
            End Try
        End If

        ' iReadClose is only set inside the opened branch. If the open failed, it keeps its
        ' default False, so ReadResult is False in that case.
        ReadResult = False
        If iReadOpen = True And iReadClose = True And iInvalidVersion = False And iReadError = False Then ReadResult = True
    End Sub

    ''' <summary>
    ''' Reads the two-digit layout. SessionsFinals "32" gives 3 sessions and 2 finals, followed by 5
    ''' race-count lines.
    ''' </summary>
    Private Sub xReadRaceListStore30(ByVal FileStream As StreamReader, ByRef xRL As xRaceListStore)

        Dim x, y As Integer
        Dim s As String

        xRL.SessionsFinals = FileStream.ReadLine()
        ' Each count is a single character, so each group count is limited to 0 to 9. A non-digit
        ' character throws during the implicit conversion.
        Dim NumSes As Integer = Left(xRL.SessionsFinals, 1)
        Dim NumFin As Integer = Right(xRL.SessionsFinals, 1)
        Dim lZeile As Integer = NumSes + NumFin
        'Number of Races
        For y = 1 To lZeile
            s = FileStream.ReadLine()
            xRL.NumRaces(y) = s
        Next y
        ' Races are stored in one consecutive run starting at index 1, across all groups. With
        ' counts 4,4,4,2,2 they fill Races(1) to Races(16).
        lZeile = 0
        For x = 1 To NumSes + NumFin
            Dim lCount As Integer = xRL.NumRaces(x)
            For y = 1 To lCount
                lZeile += 1
                xRL.Races(lZeile) = FileStream.ReadLine()
            Next y
        Next x

        ' The LastRaceID line goes in the slot just after the last race, which is Races(17) in the
        ' example above. Any code reading Races must skip that slot when counting races.
        lZeile += 1
        s = FileStream.ReadLine()           'LastRaceID
        xRL.Races(lZeile) = s

    End Sub
    ''' <summary>
    ''' Same as the two-digit reader, but with two final groups. For example, "321" gives NumSes 3,
    ''' NumFinA 2 and NumFinB 1, so 6 race-count lines follow. With counts 3,3,3,2,2,1, Races(1) to
    ''' Races(14) hold races and Races(15) holds LastRaceID.
    ''' </summary>
    Private Sub xReadRaceListStore40(ByVal FileStream As StreamReader, ByRef xRL As xRaceListStore)

        Dim x, y As Integer
        Dim s As String

        xRL.SessionsFinals = FileStream.ReadLine()
        Dim NumSes As Integer = Left(xRL.SessionsFinals, 1)
        Dim NumFinA As Integer = Mid(xRL.SessionsFinals, 2, 1)
        Dim NumFinB As Integer = Right(xRL.SessionsFinals, 1)
        Dim lZeile As Integer = NumSes + NumFinA + NumFinB
        'Number of Races
        For y = 1 To lZeile
            s = FileStream.ReadLine()
            xRL.NumRaces(y) = s
        Next y
        lZeile = 0
        For x = 1 To NumSes + NumFinA + NumFinB
            Dim lCount As Integer = xRL.NumRaces(x)
            For y = 1 To lCount
                lZeile += 1
                xRL.Races(lZeile) = FileStream.ReadLine()
            Next y
        Next x

        lZeile += 1
        s = FileStream.ReadLine()           'LastRaceID
        xRL.Races(lZeile) = s

    End Sub
    ''' <summary>
    ''' Writes xRL in exactly the line order that xReadRaceListStore40 reads, using the three-digit
    ''' SessionsFinals split. NumRaces and Races must be filled for every group and index that
    ''' SessionsFinals implies.
    ''' </summary>
    Public Sub xWriteRaceListStore(ByVal FileName As String, ByVal xRL As xRaceListStore, ByRef WriteResult As Boolean)
        Dim iFileStream As StreamWriter
        Dim s_FileName As String
        Dim cText As String = " the RaceListStore file!"
        Dim iWriteOpen, iWriteClose As Boolean
        Dim FolderName As String = spRaceListFolder
        Dim iWriteError As Boolean

        Dim x, y As Integer
        Dim NumSes, NumFinA, NumFinB, lZeile As Integer
        Dim lCount As Integer

        iWriteOpen = False
        s_FileName = FolderName & FileName
        Try
            ' File.CreateText overwrites an existing file, so a write that fails part-way leaves a
            ' truncated file on disk.
            iFileStream = File.CreateText(s_FileName)
            iWriteOpen = True
        Catch ex As Exception
            MsgBox("Not able to Create" & cText)
            iWriteOpen = False
        End Try
        If iWriteOpen = True Then
            iWriteError = False
            Try
                ' The first line is the version read back by xReadRaceListStore, and it selects
                ' the parser there.
                iFileStream.WriteLine(sp_thisGP_VersionRelease)         'Versionnumber
                iFileStream.WriteLine(xRL.SessionsFinals)
                ' SessionsFinals is written unchanged, but it is also split here to drive the
                ' loops below. It must therefore be at least one digit string that the implicit
                ' conversion accepts.
                NumSes = Left(xRL.SessionsFinals, 1)
                NumFinA = Mid(xRL.SessionsFinals, 2, 1)
                NumFinB = Right(xRL.SessionsFinals, 1)
                'Number of Races
                lZeile = NumSes + NumFinA + NumFinB
                For y = 1 To lZeile
                    iFileStream.WriteLine(xRL.NumRaces(y))
                Next y

                lZeile = 0
                For x = 1 To NumSes + NumFinA + NumFinB
                    lCount = xRL.NumRaces(x)
                    For y = 1 To lCount
                        lZeile += 1
                        iFileStream.WriteLine(xRL.Races(lZeile))
                    Next y
                Next x
                ' After the loops, lZeile is the total race count, so the extra slot after the
                ' last race is written as the LastRaceId line.
                lZeile += 1
                iFileStream.WriteLine(xRL.Races(lZeile))        'LastRaceId
            Catch ex As Exception
                MsgBox("There were errors writing data to" & cText)
                iWriteError = True
            End Try

            Try
                iFileStream.Close()
                iWriteClose = True
            Catch ex As Exception
                MsgBox("Not able to close" & cText)
                iWriteClose = False
            End Try
        End If
        WriteResult = False
        If iWriteOpen = False Or iWriteClose = False Or iWriteError = True Then WriteResult = True

    End Sub

    ''' <summary>
    ''' Loads the start-up parameters from GP.dat in spSystemFolder into GlobVar. If the file cannot
    ''' be opened, the method returns with no message and GlobVar is left unchanged.
    ''' </summary>
    Public Sub ReadGPFile()
        Dim iFileStream As StreamReader
        Dim iReadOpen As Boolean
        Dim s As String

        iReadOpen = False
        Try
            iFileStream = File.OpenText(spSystemFolder & "GP.dat")
            iReadOpen = True
        Catch ex As Exception
            iReadOpen = False
        End Try
        If iReadOpen Then
            Try
                s = iFileStream.ReadLine 'read Version
                Dim iVersion As Integer = s
                ' Every version up to 469 goes through the same reader, including 0, which comes
                ' from an empty file. Higher versions are rejected without reading any fields.
                If iVersion <= 469 Then
                    ReadGPFile450(iFileStream)
                Else
                    'Invalid Version
                    MsgBox("Invalid version read from file! (Start-Up parameter file)")
                    iFileStream.Close()
                End If

            Catch ex As Exception
                MsgBox("There were errors reading data from file! (Start-Up parameter file)")
                iFileStream.Close()
            End Try

            Try
                iFileStream.Close()
            Catch ex As Exception
                iFileStream.Close()
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Assigns 25 lines to GlobVar in a fixed order, and the file must list them in that same
    ''' order. A missing line shifts every later value onto the wrong field. An exception part-way
    ''' leaves the earlier fields assigned and the later ones unchanged.
    ''' </summary>
    Public Sub ReadGPFile450(ByVal FileStream As StreamReader)

        GlobVar.PrintFolder = FileStream.ReadLine()
        GlobVar.BackupFolder = FileStream.ReadLine()


        GlobVar.DrawQuality = FileStream.ReadLine()
        GlobVar.DrawValidationType = FileStream.ReadLine()
        GlobVar.CompLength = FileStream.ReadLine()
        GlobVar.CompType = FileStream.ReadLine()

        GlobVar.NumSes = FileStream.ReadLine()
        GlobVar.NumFinales = FileStream.ReadLine()
        GlobVar.NumPreferedLanes = FileStream.ReadLine()
        GlobVar.MaxNumLines = FileStream.ReadLine()

        GlobVar.NumRacesSes = FileStream.ReadLine()
        GlobVar.NumRacesFin = FileStream.ReadLine()
        GlobVar.RaceType = FileStream.ReadLine()

        GlobVar.LanguageChoise = FileStream.ReadLine()
        GlobVar.DefaultLanguageFile = FileStream.ReadLine()
        GlobVar.PaperType = FileStream.ReadLine()

        ' The FTP settings follow the paper type, and Country is the last line expected.
        GlobVar.FtpPublicPath = FileStream.ReadLine()
        GlobVar.FtpSite = FileStream.ReadLine()
        GlobVar.FtpPwdVisible = FileStream.ReadLine()
        GlobVar.FtpEnableSsl = FileStream.ReadLine()
        GlobVar.FtpUsePassive = FileStream.ReadLine()
        GlobVar.FtpUseBinary = FileStream.ReadLine()
        GlobVar.FtpKeepAlive = FileStream.ReadLine()
        GlobVar.FtpTimeout = FileStream.ReadLine()
        GlobVar.Country = FileStream.ReadLine()
    End Sub

    ''' <summary>
    ''' Fills CurrentLanguage from a language file in spLanguageFolder. When Reset is True, or when
    ''' the file cannot be opened, it instead copies the built-in texts of a new Language instance.
    ''' </summary>
    Public Sub ReadLanguageFile(ByVal FileName As String, ByVal Reset As Boolean)
        Dim iFileStream As StreamReader
        Dim iReadOpen As Boolean
        Dim s As String
        Dim LangF As New Language
        ' The file name is recorded before any open attempt, so spCurrentLanguageFile changes even
        ' when the file is missing or Reset is True.
        spCurrentLanguageFile = FileName

        iReadOpen = False
        ' When Reset is True, nothing is opened and iReadOpen stays False, which routes control to
        ' the defaults branch below.
        If Reset = False Then
            'read defined Language File
            Try
                iFileStream = File.OpenText(spLanguageFolder & FileName)
                iReadOpen = True
            Catch ex As Exception
                MsgBox("Language file not found!")
                iReadOpen = False
            End Try
        End If

        If iReadOpen Then
            Try
                ' The version line is read only to skip it, so its value does not affect parsing.
                s = iFileStream.ReadLine() 'read Version

                s = iFileStream.ReadLine()
                ' A blank line keeps the current text, so a file can leave entries untranslated.
                ' At end of file, ReadLine returns Nothing, which VB compares as equal to "", so a
                ' short file leaves all remaining entries unchanged without raising an error.
                If s <> "" Then CurrentLanguage.CV_btn_Save_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_btn_Close_Text = s

                s = iFileStream.ReadLine()
                ' The 25 F1 entries follow in this exact order, and the defaults branch below
                ' resets the same 25.
                If s <> "" Then CurrentLanguage.F1_lbl_Heading_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_lbl_CompName_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_lbl_CompPlace_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_lbl_CompDate_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_lbl_StartDate_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_lbl_EndDate_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_btn_DeleteCompetition_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_btn_EraseAll_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_btn_1Day_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_btn_23Day_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_gbox_CompKeyInfo_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_chbox_UseMultiLanguagePrints_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_gbox_TypeOfCompetition_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_Team_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_Pair_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_Individual_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_gbox_NumSessions_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_1sessions_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_2sessions_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_3sessions_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_4sessions_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_gbox_NumFinals_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_0finals_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_1finals_Text = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.F1_rbtn_2finals_Text = s

                ' Twelve long month names follow, and then twelve short month names, January
                ' first.
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month01_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month02_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month03_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month04_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month05_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month06_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month07_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month08_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month09_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month10_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month11_Long = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month12_Long = s

                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month01_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month02_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month03_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month04_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month05_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month06_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month07_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month08_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month09_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month10_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month11_Short = s
                s = iFileStream.ReadLine()
                If s <> "" Then CurrentLanguage.CV_Month12_Short = s

            Catch ex As Exception
                MsgBox("There were errors reading data from the Language file.")
            End Try

            Try
                iFileStream.Close()
            Catch ex As Exception
                MsgBox("Not able to close the Language file.")
            End Try
        Else
            CurrentLanguage.F1_lbl_Heading_Text = LangF.F1_lbl_Heading_Text
            CurrentLanguage.F1_lbl_CompName_Text = LangF.F1_lbl_CompName_Text
            CurrentLanguage.F1_lbl_CompPlace_Text = LangF.F1_lbl_CompPlace_Text
            CurrentLanguage.F1_lbl_CompDate_Text = LangF.F1_lbl_CompDate_Text
            CurrentLanguage.F1_btn_DeleteCompetition_Text = LangF.F1_btn_DeleteCompetition_Text
            CurrentLanguage.F1_btn_EraseAll_Text = LangF.F1_btn_EraseAll_Text
            CurrentLanguage.F1_btn_1Day_Text = LangF.F1_btn_1Day_Text
            CurrentLanguage.F1_btn_23Day_Text = LangF.F1_btn_23Day_Text
            CurrentLanguage.F1_lbl_StartDate_Text = LangF.F1_lbl_StartDate_Text
            CurrentLanguage.F1_lbl_EndDate_Text = LangF.F1_lbl_EndDate_Text
            CurrentLanguage.F1_gbox_CompKeyInfo_Text = LangF.F1_gbox_CompKeyInfo_Text
            CurrentLanguage.F1_gbox_TypeOfCompetition_Text = LangF.F1_gbox_TypeOfCompetition_Text
            CurrentLanguage.F1_gbox_NumSessions_Text = LangF.F1_gbox_NumSessions_Text
            CurrentLanguage.F1_gbox_NumFinals_Text = LangF.F1_gbox_NumFinals_Text
            CurrentLanguage.F1_chbox_UseMultiLanguagePrints_Text = LangF.F1_chbox_UseMultiLanguagePrints_Text

            CurrentLanguage.F1_rbtn_Team_Text = LangF.F1_rbtn_Team_Text
            CurrentLanguage.F1_rbtn_Pair_Text = LangF.F1_rbtn_Pair_Text
            CurrentLanguage.F1_rbtn_Individual_Text = LangF.F1_rbtn_Individual_Text

            CurrentLanguage.F1_rbtn_1sessions_Text = LangF.F1_rbtn_1sessions_Text
            CurrentLanguage.F1_rbtn_2sessions_Text = LangF.F1_rbtn_2sessions_Text
            CurrentLanguage.F1_rbtn_3sessions_Text = LangF.F1_rbtn_3sessions_Text
            CurrentLanguage.F1_rbtn_4sessions_Text = LangF.F1_rbtn_4sessions_Text

            CurrentLanguage.F1_rbtn_0finals_Text = LangF.F1_rbtn_0finals_Text
            CurrentLanguage.F1_rbtn_1finals_Text = LangF.F1_rbtn_1finals_Text
            CurrentLanguage.F1_rbtn_2finals_Text = LangF.F1_rbtn_2finals_Text

        End If
    End Sub


End Module
