' Saves and loads the program's plain-text data files: interface language strings, print-language
' labels, race lists, equipment tables and saved draws. Each file begins with a version line.
' Writers put sp_thisGP_VersionRelease first. Readers parse that line as an integer and hand the
' still-open StreamReader to a version-specific helper, which consumes the rest one line per
' value. Public routines follow one pattern: open in a Try, read or write in a second Try, close
' in a third, and report problems by MsgBox rather than by throwing to the caller. Counts are
' written before their items, and readers ReDim arrays to that count, so element 0 stays empty and
' items sit at 1 to count. Results go into module-level arrays such as PL and EL, into ByRef
' structures, or into ByRef Boolean flags.
Partial Public Module M3

    ''' <summary>
    ''' Writes every CurrentLanguage string to spLanguageFolder &amp; FileName, one value per line
    ''' after the version line. Each value takes exactly one line, so the order of the WriteLine
    ''' calls is itself the file format; inserting or reordering a line shifts every value after it.
    ''' </summary>
    Public Sub WriteLanguageFile(ByVal FileName As String)
        Dim sw As System.IO.StreamWriter
        Dim FileOpen As Boolean = False

        Try
            ' File.CreateText overwrites an existing file. If creation throws, sw is never
            ' assigned, so FileOpen is what guards every later use of it.
            sw = System.IO.File.CreateText(spLanguageFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            MsgBox("Not able to Create Language File!")
            FileOpen = False
        End Try

        If FileOpen = True Then
            ' A failure partway through leaves a truncated file, because the stream is still
            ' closed below and nothing is deleted.
            Try
                sw.WriteLine(sp_thisGP_VersionRelease)

                ' The shared button captions come first, then the form-1 captions, then the 12
                ' long and 12 short month names.
                sw.WriteLine(CurrentLanguage.CV_btn_Save_Text)
                sw.WriteLine(CurrentLanguage.CV_btn_Close_Text)

                sw.WriteLine(CurrentLanguage.F1_lbl_Heading_Text)
                sw.WriteLine(CurrentLanguage.F1_lbl_CompName_Text)
                sw.WriteLine(CurrentLanguage.F1_lbl_CompPlace_Text)
                sw.WriteLine(CurrentLanguage.F1_lbl_CompDate_Text)
                sw.WriteLine(CurrentLanguage.F1_lbl_StartDate_Text)
                sw.WriteLine(CurrentLanguage.F1_lbl_EndDate_Text)
                sw.WriteLine(CurrentLanguage.F1_btn_DeleteCompetition_Text)
                sw.WriteLine(CurrentLanguage.F1_btn_EraseAll_Text)
                sw.WriteLine(CurrentLanguage.F1_btn_1Day_Text)
                sw.WriteLine(CurrentLanguage.F1_btn_23Day_Text)
                sw.WriteLine(CurrentLanguage.F1_gbox_CompKeyInfo_Text)
                sw.WriteLine(CurrentLanguage.F1_chbox_UseMultiLanguagePrints_Text)
                sw.WriteLine(CurrentLanguage.F1_gbox_TypeOfCompetition_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_Team_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_Pair_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_Individual_Text)
                sw.WriteLine(CurrentLanguage.F1_gbox_NumSessions_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_1sessions_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_2sessions_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_3sessions_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_4sessions_Text)
                sw.WriteLine(CurrentLanguage.F1_gbox_NumFinals_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_0finals_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_1finals_Text)
                sw.WriteLine(CurrentLanguage.F1_rbtn_2finals_Text)

                ' The long month names are written January to December, 12 lines in all.
                sw.WriteLine(CurrentLanguage.CV_Month01_Long)
                sw.WriteLine(CurrentLanguage.CV_Month02_Long)
                sw.WriteLine(CurrentLanguage.CV_Month03_Long)
                sw.WriteLine(CurrentLanguage.CV_Month04_Long)
                sw.WriteLine(CurrentLanguage.CV_Month05_Long)
                sw.WriteLine(CurrentLanguage.CV_Month06_Long)
                sw.WriteLine(CurrentLanguage.CV_Month07_Long)
                sw.WriteLine(CurrentLanguage.CV_Month08_Long)
                sw.WriteLine(CurrentLanguage.CV_Month09_Long)
                sw.WriteLine(CurrentLanguage.CV_Month10_Long)
                sw.WriteLine(CurrentLanguage.CV_Month11_Long)
                sw.WriteLine(CurrentLanguage.CV_Month12_Long)

                ' The short month names follow, again in order 01 to 12.
                sw.WriteLine(CurrentLanguage.CV_Month01_Short)
                sw.WriteLine(CurrentLanguage.CV_Month02_Short)
                sw.WriteLine(CurrentLanguage.CV_Month03_Short)
                sw.WriteLine(CurrentLanguage.CV_Month04_Short)
                sw.WriteLine(CurrentLanguage.CV_Month05_Short)
                sw.WriteLine(CurrentLanguage.CV_Month06_Short)
                sw.WriteLine(CurrentLanguage.CV_Month07_Short)
                sw.WriteLine(CurrentLanguage.CV_Month08_Short)
                sw.WriteLine(CurrentLanguage.CV_Month09_Short)
                sw.WriteLine(CurrentLanguage.CV_Month10_Short)
                sw.WriteLine(CurrentLanguage.CV_Month11_Short)
                sw.WriteLine(CurrentLanguage.CV_Month12_Short)
            Catch ex As Exception
                MsgBox("There were errors writing data to the Language file.")
            End Try

            ' The close has its own Try so that a write error reported above still leads to an
            ' attempt to release the file.
            Try
                sw.Close()
            Catch Exp As Exception
                MsgBox("Not able to close the Language file.")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads one print-language set into PL(NumArray). The ".dat" extension is appended here, while
    ''' WritePrintLanguageFile uses its FileName exactly as given.
    ''' </summary>
    Public Sub ReadPrintLanguageFile(ByVal FileName As String, ByVal NumArray As Integer)
        Dim sr As System.IO.StreamReader
        Dim FileOpen As Boolean = False

        FileName = FileName & ".dat"
        Try
            sr = System.IO.File.OpenText(spPrintLanguageFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            MsgBox("Print Language file not found!")
            FileOpen = False
        End Try

        If FileOpen = True Then
            Try
                ' CType throws on a non-numeric or missing first line. The Catch below reports
                ' that as a read error. Any version of 30 or more is read with the same layout.
                Select Case CType(sr.ReadLine(), Integer)
                    Case Is >= 30
                        ReadPrintLanguageFile30(sr, NumArray)
                    ' Versions below 30 are only reported. PL(NumArray) keeps whatever it held
                    ' before.
                    Case Else
                        MsgBox("Invalid version read from file! (Print Language File)")
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from the Print Language file.")
            End Try

            Try
                sr.Close()
            Catch Exp As Exception
                MsgBox("Not able to close the Print Language file.")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Expects the stream to be positioned just after the version line. It reads seven lines in the
    ''' same order WritePrintLanguageFile writes them. Index must already be within PL's bounds.
    ''' </summary>
    Public Sub ReadPrintLanguageFile30(ByVal FileStream As System.IO.StreamReader, ByVal Index As Integer)

        PL(Index).LanguageName = FileStream.ReadLine()
        PL(Index).RL_RaceList = FileStream.ReadLine()
        PL(Index).RL_Session = FileStream.ReadLine()
        PL(Index).RL_Final = FileStream.ReadLine()
        PL(Index).RL_1Final = FileStream.ReadLine()
        PL(Index).RL_2Final = FileStream.ReadLine()
        PL(Index).RL_TieBreak = FileStream.ReadLine()

    End Sub

    ''' <summary>
    ''' Writes PL(Index) to spPrintLanguageFolder &amp; FileName as the version line followed by the
    ''' seven fields in the order ReadPrintLanguageFile30 reads them.
    ''' </summary>
    Public Sub WritePrintLanguageFile(ByVal FileName As String, ByVal Index As Integer)
        Dim sw As System.IO.StreamWriter
        Dim FileOpen As Boolean = False

        Try
            sw = System.IO.File.CreateText(spPrintLanguageFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            MsgBox("Not able to Create Print Language File!")
            FileOpen = False
        End Try

        If FileOpen = True Then
            Try
                sw.WriteLine(sp_thisGP_VersionRelease)
                sw.WriteLine(PL(Index).LanguageName)
                sw.WriteLine(PL(Index).RL_RaceList)
                sw.WriteLine(PL(Index).RL_Session)
                sw.WriteLine(PL(Index).RL_Final)
                sw.WriteLine(PL(Index).RL_1Final)
                sw.WriteLine(PL(Index).RL_2Final)
                sw.WriteLine(PL(Index).RL_TieBreak)
            Catch Exp As Exception
                MsgBox("There were errors writing data to the Print Language file.")
            End Try

            Try
                sw.Close()
            Catch Exp As Exception
                MsgBox("Not able to close the Print Language file.")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reads a race list into RT.Race. ReadResult comes back True only if the file opened, the
    ''' version was accepted, reading raised nothing and the close succeeded.
    ''' </summary>
    Public Sub xReadAllRaces(ByVal FileName As String, ByRef RT As xOriginalRaces, ByRef ReadResult As Boolean)
        Dim sr As System.IO.StreamReader
        Dim FileOpen, FileClose, ReadException, DeprecatedFile, InvalidFile As Boolean
        Dim intScratch As Integer
        Dim strScratch As String

        ' strScratch is appended to each message so that all messages name the same file type.
        strScratch = " the Race file!"

        ' This early True is always replaced by the final calculation below.
        ReadResult = True

        Try
            sr = System.IO.File.OpenText(spRacesFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            MsgBox("Not able to open" & strScratch & " File name = " & FileName)
            FileOpen = False
        End Try

        If FileOpen = True Then
            Try
                ' Reading the version into intScratch before the Select lets the ranges below test
                ' a plain integer. A non-numeric line throws here and sets ReadException.
                intScratch = CType(sr.ReadLine(), Integer)
                ReadException = False
                DeprecatedFile = False
                Select Case intScratch
                    ' Because the ranges are tested in order, this arm takes 30 to 469 and the
                    ' next arm only ever sees values below 30. For example, 25 is rejected as
                    ' deprecated and 470 goes to Case Else.
                    Case 30 To 469
                        xReadAllRaces30(sr, RT)
                    Case Is < 470
                        MsgBox("Invalid version read from" & strScratch)
                        DeprecatedFile = True
                    ' Versions 470 and above land here and are read with the same layout.
                    Case Else
                        xReadAllRaces43(sr, RT)
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from" & strScratch)
                ReadException = True
            End Try

            Try
                sr.Close()
                FileClose = True
            Catch Exp As Exception
                MsgBox("Not able to close" & strScratch)
                FileClose = False
            End Try

        End If

        ' FileClose is never set when the open failed, so it stays at its default False. That
        ' alone forces ReadResult to False in that case.
        ReadResult = False
        If Not (FileOpen = False Or FileClose = False Or DeprecatedFile = True Or ReadException = True) Then
            ReadResult = True
        End If

    End Sub

    ''' <summary>
    ''' Reads a count line, then that many race names. For example, with a count of 3, ReDim makes
    ''' indices 0 to 3 and the names fill 1 to 3.
    ''' </summary>
    Private Sub xReadAllRaces30(ByVal FileStream As System.IO.StreamReader, ByRef RT As xOriginalRaces)
        Dim count, num As Integer

        num = CType(FileStream.ReadLine(), Integer)
        ReDim RT.Race(num)
        For count = 1 To num
            RT.Race(count) = FileStream.ReadLine()
        Next
    End Sub

    ''' <summary>
    ''' Its body matches xReadAllRaces30 line for line, so both version ranges accept the same
    ''' count-then-names layout.
    ''' </summary>
    Private Sub xReadAllRaces43(ByVal FileStream As System.IO.StreamReader, ByRef RT As xOriginalRaces)
        Dim count, num As Integer

        num = CType(FileStream.ReadLine(), Integer)
        ReDim RT.Race(num)
        For count = 1 To num
            RT.Race(count) = FileStream.ReadLine()
        Next
    End Sub

    ''' <summary>
    ''' Writes RT.Race back out in the layout the xReadAllRaces helpers read: version, count, then
    ''' one name per line.
    ''' </summary>
    Public Sub xWriteAllRaces(ByVal FileName As String, ByVal RT As xOriginalRaces, ByRef WriteResult As Boolean)
        Dim count, MaxName As Integer
        Dim sw As System.IO.StreamWriter
        Dim FileOpen, FileClose, WriteException As Boolean
        Dim strScratch As String

        strScratch = " the Race file!"

        FileOpen = False
        Try
            sw = System.IO.File.CreateText(spRacesFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            MsgBox("Not able to Create" & strScratch)
            FileOpen = False
        End Try

        If FileOpen = True Then
            WriteException = False
            ' The count is recovered from the array length because index 0 is unused. Four slots
            ' (0 to 3) give a count of 3. RT.Race must be allocated, or Length throws outside any
            ' Try.
            MaxName = RT.Race.Length - 1
            Try
                sw.WriteLine(sp_thisGP_VersionRelease)
                sw.WriteLine(MaxName)
                For count = 1 To MaxName
                    sw.WriteLine(RT.Race(count))
                Next
            Catch ex As Exception
                MsgBox("There were errors writing data to" & strScratch)
                WriteException = True
            End Try

            Try
                sw.Close()
                FileClose = True
            Catch Exp As Exception
                MsgBox("Not able to close" & strScratch)
                FileClose = False
            End Try
        End If

        ' As coded, WriteResult ends up True when opening, writing or closing failed, and False
        ' only when all three succeeded. The success sense is therefore the reverse of
        ' xReadAllRaces' ReadResult.
        WriteResult = False
        If FileOpen = False Or FileClose = False Or WriteException = True Then
            WriteResult = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same open, dispatch and close pattern as xReadAllRaces. Every version of 30 or more
    ''' goes to xReadAllEqu30, and lower versions are marked deprecated.
    ''' </summary>
    Public Sub xReadAllEquipment(ByVal FileName As String, ByRef ET As xOriginalEquipment, ByRef ReadResult As Boolean)
        'The function reads the Equipment from a .dat file and sets the info into the ET structure
        Dim sr As System.IO.StreamReader
        Dim FileOpen, FileClose, ReadException, DeprecatedFile As Boolean
        Dim strScratch As String

        strScratch = " the Equipment file!"

        Try
            sr = System.IO.File.OpenText(spEquipmentFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            MsgBox("Not able to open" & strScratch & " File name = " & FileName)
            FileOpen = False
        End Try

        If FileOpen = True Then
            Try
                ReadException = False
                DeprecatedFile = False
                Select Case CType(sr.ReadLine(), Integer)
                    Case Is >= 30
                        xReadAllEqu30(sr, ET)
                    Case Else
                        MsgBox("Invalid version read" & strScratch)
                        DeprecatedFile = True
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from" & strScratch)
                ReadException = True
            End Try

            Try
                sr.Close()
                FileClose = True
            Catch Exp As Exception
                MsgBox("Not able to close" & strScratch)
                FileClose = False
            End Try

        End If

        ReadResult = False
        ' The same success rule as in xReadAllRaces: every flag has to show a clean open, read and
        ' close.
        If Not (FileOpen = False Or FileClose = False Or DeprecatedFile = True Or ReadException = True) Then
            ReadResult = True
        End If
    End Sub

    ''' <summary>
    ''' Each record is three consecutive lines, stored in columns 1 to 3 of the row for that record.
    ''' Row 0 and column 0 stay empty.
    ''' </summary>
    Private Sub xReadAllEqu30(ByVal FileStream As System.IO.StreamReader, ByRef ET As xOriginalEquipment)
        Dim count, num As Integer

        num = CType(FileStream.ReadLine(), Integer)
        ' ReDim (num, 3) allocates (num+1) by 4 elements. xWriteAllEqu depends on that shape to
        ' recover num from Length.
        ReDim ET.Equipment(num, 3)
        For count = 1 To num
            ET.Equipment(count, 1) = FileStream.ReadLine()
            ET.Equipment(count, 2) = FileStream.ReadLine()
            ET.Equipment(count, 3) = FileStream.ReadLine()
        Next

    End Sub

    ''' <summary>
    ''' Writes ET.Equipment as the version line, the row count, then three lines per row, matching
    ''' xReadAllEqu30.
    ''' </summary>
    Public Sub xWriteAllEqu(ByVal FileName As String, ByVal ET As xOriginalEquipment, ByRef WriteResult As Boolean)
        Dim count, TotalArenas, TotalEquipment As Integer
        Dim sw As System.IO.StreamWriter
        Dim FileOpen, FileClose, WriteException As Boolean
        Dim strScratch As String

        strScratch = " the Equipment file!"

        FileOpen = False
        Try
            sw = System.IO.File.CreateText(spEquipmentFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            MsgBox("Not able to Create" & strScratch)
            FileOpen = False
        End Try

        If FileOpen = True Then
            WriteException = False
            ' The row count is derived from the element total of a (rows+1) by 4 array. For 5
            ' rows, Length is 24, and (24-4)/4 gives 5. The formula holds only when the second
            ' dimension is 0 to 3.
            TotalArenas = CInt((ET.Equipment.Length - 4) / 4)
            TotalEquipment = TotalArenas * 3
            Try
                sw.WriteLine(sp_thisGP_VersionRelease)
                sw.WriteLine(TotalArenas)
                ' Only columns 1 to 3 of rows 1 to TotalArenas are written. Row 0 and column 0 are
                ' never saved.
                For count = 1 To TotalArenas
                    sw.WriteLine(ET.Equipment(count, 1))
                    sw.WriteLine(ET.Equipment(count, 2))
                    sw.WriteLine(ET.Equipment(count, 3))
                Next
            Catch ex As Exception
                MsgBox("There were errors writing data to" & strScratch)
                WriteException = True
            End Try

            Try
                sw.Close()
                FileClose = True
            Catch Exp As Exception
                MsgBox("Not able to close" & strScratch)
                FileClose = False
            End Try
        End If

        ' This uses the same inverted sense as xWriteAllRaces: True signals that some step failed.
        WriteResult = False
        If FileOpen = False Or FileClose = False Or WriteException = True Then
            WriteResult = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the caller's RT array directly. If the file cannot be opened, nothing is shown and RT
    ''' is left unchanged. The Result parameter is ByVal, so the caller never sees any change to it.
    ''' </summary>
    Public Sub ReadAllRaces(ByVal FileName As String, ByRef RT() As String, ByVal Result As Boolean)
        Dim sr As System.IO.StreamReader
        Dim FileOpen As Boolean = False

        Try
            sr = System.IO.File.OpenText(spRacesFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            FileOpen = False
        End Try

        If FileOpen = True Then
            Try
                Select Case CType(sr.ReadLine(), Integer)
                    Case Is >= 30
                        ' ReadAllRaces30 re-dimensions the caller's array through ByRef, replacing
                        ' its previous contents.
                        ReadAllRaces30(sr, RT)
                    Case Else
                        MsgBox("Invalid version read from Races File!")
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from the Races File.")
            End Try

            Try
                sr.Close()
            Catch Exp As Exception
                MsgBox("Not able to close the Races File.")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' This is the count-then-names layout of xReadAllRaces30, but it fills a bare String array,
    ''' with element 0 left empty.
    ''' </summary>
    Public Sub ReadAllRaces30(ByVal FileStream As System.IO.StreamReader, ByRef RT() As String)
        Dim count, num As Integer

        num = CType(FileStream.ReadLine(), Integer)
        ReDim RT(num)
        For count = 1 To num
            RT(count) = FileStream.ReadLine()
        Next
    End Sub

    ''' <summary>
    ''' Loads equipment into the module-level EL.Arena instead of a parameter. A file that cannot be
    ''' opened leaves EL untouched and shows no message.
    ''' </summary>
    Public Sub ReadAllEquipment(ByVal FileName As String)
        Dim sr As System.IO.StreamReader
        Dim strScratch As String
        Dim FileOpen As Boolean = False

        strScratch = " the Equipment file."

        Try
            sr = System.IO.File.OpenText(spEquipmentFolder & FileName)
            FileOpen = True
        Catch Exp As Exception
            FileOpen = False
        End Try

        If FileOpen = True Then
            Try
                Select Case CType(sr.ReadLine(), Integer)
                    Case Is >= 30
                        ReadAllequ30(sr)
                    Case Else
                        MsgBox("Invalid version read" & strScratch)
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from" & strScratch)
            End Try

            Try
                sr.Close()
            Catch Exp As Exception
                MsgBox("Not able to close" & strScratch)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The array is laid out transposed from xReadAllEqu30: the field number is the first index and
    ''' the record number is the second. So the three lines of record 2 go to EL.Arena(1..3, 2).
    ''' </summary>
    Public Sub ReadAllequ30(ByVal FileStream As System.IO.StreamReader)
        Dim count, num As Integer

        num = CType(FileStream.ReadLine(), Integer)
        ReDim EL.Arena(3, num)
        For count = 1 To num
            EL.Arena(1, count) = FileStream.ReadLine()
            EL.Arena(2, count) = FileStream.ReadLine()
            EL.Arena(3, count) = FileStream.ReadLine()
        Next
    End Sub

    ''' <summary>
    ''' Opens FullFileName as given, with no folder prefix, and fills SD through ReadSavedDraw30. A
    ''' file that cannot be opened leaves SD unchanged and shows no message.
    ''' </summary>
    Public Sub ReadSavedDrawFile(ByRef SD As SavedDraw, ByVal FullFileName As String)
        Dim sr As System.IO.StreamReader
        Dim strScratch As String
        Dim FileOpen As Boolean = False

        strScratch = " the saved Draw file."

        Try
            sr = System.IO.File.OpenText(FullFileName)
            FileOpen = True
        Catch Exp As Exception
            FileOpen = False
        End Try

        If FileOpen = True Then
            Try
                Select Case CType(sr.ReadLine(), Integer)
                    Case Is >= 30
                        ReadSavedDraw30(SD, sr)
                    Case Else
                        MsgBox("Invalid version read" & strScratch)
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from" & strScratch)
            End Try

            Try
                sr.Close()
            Catch Exp As Exception
                MsgBox("Not able to close" & strScratch)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Its steps match ReadSavedDrawFile: the same open, version check, ReadSavedDraw30 call and
    ''' close.
    ''' </summary>
    Public Sub ReadSavedDrawFile9(ByRef SD As SavedDraw, ByVal FullFileName As String)
        Dim sr As System.IO.StreamReader
        Dim strScratch As String
        Dim FileOpen As Boolean = False

        strScratch = " the saved Draw file."

        Try
            sr = System.IO.File.OpenText(FullFileName)
            FileOpen = True
        Catch Exp As Exception
            FileOpen = False
        End Try

        If FileOpen = True Then
            Try
                Select Case CType(sr.ReadLine(), Integer)
                    Case Is >= 30
                        ReadSavedDraw30(SD, sr)
                    Case Else
                        MsgBox("Invalid version read" & strScratch)
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from" & strScratch)
            End Try

            Try
                sr.Close()
            Catch Exp As Exception
                MsgBox("Not able to close" & strScratch)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The layout is NumTeams, NumSessions and NumHeats, then one line-count per heat, then one
    ''' value per line for each session, heat and line, in that nesting order.
    ''' </summary>
    Public Sub ReadSavedDraw30(ByRef SD As SavedDraw, ByVal FileStream As System.IO.StreamReader)
        Dim ses, heat, line As Integer

        ' CType to Short throws on text or on values outside the Short range. The caller's Catch
        ' then reports a read error, and SD may be left partly filled.
        SD.NumTeams = CType(FileStream.ReadLine(), Short)

        SD.NumSessions = CType(FileStream.ReadLine(), Short)

        SD.NumHeats = CType(FileStream.ReadLine(), Short)

        ' Per-heat line counts are stored at NumLines(1) to NumLines(NumHeats). Element 0 is
        ' unused.
        ReDim SD.NumLines(SD.NumHeats)
        For heat = 1 To SD.NumHeats
            SD.NumLines(heat) = CType(FileStream.ReadLine(), Short)
        Next

        ' The third dimension is sized from heat 1's line count only. Every heat's count must not
        ' exceed NumLines(1), or the assignment below throws an index error that the caller
        ' reports as a read failure.
        ReDim SD.Draw(SD.NumSessions, SD.NumHeats, SD.NumLines(1))
        For ses = 1 To SD.NumSessions
            For heat = 1 To SD.NumHeats
                ' The order is session first, then heat, then line. For 2 sessions and 2 heats of
                ' 3 lines each, that is 12 lines, with all of session 1 read before session 2.
                For line = 1 To SD.NumLines(heat)
                    SD.Draw(ses, heat, line) = CType(FileStream.ReadLine(), Short)
                Next
            Next
        Next

    End Sub

End Module 'M3
