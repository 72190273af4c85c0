' Saves and loads the program's plain-text data files: a draw file indexed by session, heat and
' line, a key=value INI file under spInstalledFolder, and a colour table under spSystemFolder.
' Each public routine opens its file and either writes the lines itself or hands the open stream
' to a private reader, then closes the file and reports each failure with a message box. The INI
' and colour routines report status through a ByRef flag instead of raising. Readers set that flag
' True only when opening, parsing and closing all succeeded, while writers set it True only when
' something failed. Colour arrays are 1-based, and both the reader and the writer skip slot 0.
Option Strict Off
Option Explicit On

Imports System.IO                   '27NOV2010
Imports GemBox.Spreadsheet          'Gembox
Imports Excel = Microsoft.Office.Interop.Excel
Imports ElteLix.M12
Imports System.Windows.Forms
'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
Partial Public Module M3
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Public Sub WriteNewDrawFile(ByRef SD As M13.SavedDraw, FullFileName As String, OverWrite As Boolean)
        Dim Sess As Short, Heat As Short, Line As Short
        Dim sw As StreamWriter
        Dim OKtoWrite As Boolean = False

        Try
            ' A StreamWriter on a path creates the file or truncates an existing one. Any failure
            ' here, such as a missing folder, leaves OKtoWrite False and nothing is written.
            sw = New StreamWriter(FullFileName)
            OKtoWrite = True

        Catch ex As Exception
            MsgBox("Draw file not found!")
            OKtoWrite = False
        End Try

        If OKtoWrite Then
            Try
            ' Each value goes on its own line: version text, team count, session count, heat
            ' count, one line count per heat, then every draw entry, with session outermost and
            ' line innermost. Example: 2 sessions with heats of 3 and 4 lines give 6 header lines
            ' followed by 2×(3+4)=14 entry lines.
            sw.WriteLine(sp_thisGP_VersionRelease)

            sw.WriteLine(SD.NumTeams)
            sw.WriteLine(SD.NumSessions)
            sw.WriteLine(SD.NumHeats)
            For Heat = 1 To SD.NumHeats
                sw.WriteLine(SD.NumLines(Heat))
            Next
            For Sess = 1 To SD.NumSessions
                For Heat = 1 To SD.NumHeats
                    For Line = 1 To SD.NumLines(Heat)
                        sw.WriteLine(SD.Draw(Sess, Heat, Line))
                    Next
                Next
            Next
            Catch
                ' On a write failure the writer is closed to release the file, then the exception
                ' is rethrown to the caller. The closing block below is therefore never reached in
                ' that case, and the partly written file remains.
                Try
                    sw.Close()
                Catch
                End Try
                Throw
            End Try
        End If

        If OKtoWrite Then
            Try
                ' Close flushes the buffered lines, so until it runs the file on disk may be
                ' incomplete.
                sw.Close()          '27NOV2010
                If Not spDevelopmentPhase Then MsgBox("Draw file sucessfully saved.")
            Catch ex As Exception
                MsgBox("Not able to close the Competition file.")
            End Try
        End If

    End Sub





    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Public Sub xReadIniFile(FileName As String, ByRef xINI As M13.INI, ByRef ReadResult As Boolean)
        Dim ErrorFileType As String = " the INI file!"
        Dim FileStream As StreamReader      '27NOV2010
        Dim LocalInstallDir As String = spInstalledFolder

        ReadResult = True       'Pessimistic
        Dim FileOpen As Boolean
        Dim FileClosed As Boolean
        Dim ErrorInFile As Boolean
        Dim ErrorReadingFile As Boolean

        Try
            ' The name is appended directly to the folder, so spInstalledFolder must already end
            ' with a path separator.
            FileStream = System.IO.File.OpenText(LocalInstallDir & FileName)    'Read file
            FileOpen = True
        Catch ex As Exception
            MsgBox("Not able to open" & ErrorFileType & " File name = " & FileName)
            FileOpen = False
        End Try

        If FileOpen Then
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            Try
                ' Any exception from parsing stops reading at that point, and fields already
                ' assigned to xINI keep their new values.
                xReadIniValues(FileStream, xINI)
            Catch ex As Exception
                MsgBox("There were errors reading data from" & ErrorFileType)
                ErrorInFile = True
            End Try

            'Close the read file 
            '-------------------
            Try
                FileStream.Close()          '27NOV2010
                FileClosed = True
            Catch ex As Exception
                MsgBox("Not able to close" & ErrorFileType)
                FileClosed = False
            End Try
        End If  'End FileOpen = True

        ReadResult = False          'Optimistic now.
        ' True only when the file opened, parsed without an exception and closed. A file that
        ' failed to open gives False.
        If FileOpen = True And FileClosed = True And ErrorReadingFile = False And ErrorInFile = False Then
            ReadResult = True       'Set it due to good results.
        End If

    End Sub

    Private Sub xReadIniValues(FileStream As StreamReader, ByRef xINI As M13.INI)
        Dim Pos As Integer
        Dim Parameter As String
        Dim Value As String
        Dim Dlimiter As String = "="

        ' The first line is the "[SyveVel]" header written by xWriteIniFile, so it is never
        ' parsed as a key.
        FileStream.ReadLine()   'Skip over the Header 
        While FileStream.EndOfStream = False
            Dim Line As String = FileStream.ReadLine
            ' InStr is 1-based and finds the first '=', so a value may itself contain '='.
            Pos = InStr(Line, Dlimiter)

            ' Example: "Fix = 3" gives Pos 5, so Left 4 trims to the key "Fix" and Right 2 trims
            ' to the value "3". A line with no '=' gives Pos 0, and Left with length -1 throws,
            ' which ends the read with an error reported by xReadIniFile.
            Parameter = RTrim(Left(Line, Pos - 1))
            Value = LTrim(Right(Line, Line.Length - Pos))
            Select Case Parameter
                ' CInt and CBool throw on text that does not convert, and that also aborts the
                ' rest of the read.
                Case "Version" : xINI.Version = CInt(Value)
                Case "Release" : xINI.Release = CInt(Value)
                Case "Fix" : xINI.Fix = CInt(Value)
                Case "BetaLevel" : xINI.BetaLevel = CInt(Value)
                Case "FirstTimeV4Use" : xINI.FirstTimeV4Use = CBool(Value)
                Case "LastSaveOfIniFile" : xINI.LastSaveOfIniFile = Value
                ' An unknown key only produces a message, and reading continues with the next
                ' line.
                Case Else
                    MsgBox("INI file parameter " & Parameter & " NOT found!")
            End Select
        End While

    End Sub

    Public Sub xWriteIniFile(FileName As String, ByRef xINI As M13.INI, ByRef WriteResult As Boolean)
        Dim ErrorFileType As String = " the INI file!"
        Dim FileStream As StreamWriter          '27NOV2010
        Dim LocalInstallDir As String = spInstalledFolder

        Dim FileOpen As Boolean = False
        Dim FileClosed As Boolean
        Dim ErrorInFile As Boolean

        Try
            ' CreateText truncates an existing file, so a failure partway through writing leaves
            ' only the lines written so far.
            FileStream = System.IO.File.CreateText(LocalInstallDir & FileName)     'Open file
            FileOpen = True
        Catch ex As Exception
            MsgBox("Not able to Create" & ErrorFileType)
            FileOpen = False
        End Try

        If FileOpen Then
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            ErrorInFile = False
            Try
                ' Keys here must match the Select Case in xReadIniValues, which skips this header
                ' line without checking it. Booleans are written as True or False text, which
                ' CBool reads back.
                FileStream.WriteLine("[SyveVel]")
                FileStream.WriteLine("Version=" & xINI.Version)
                FileStream.WriteLine("Release=" & xINI.Release)
                FileStream.WriteLine("Fix=" & xINI.Fix)
                FileStream.WriteLine("BetaLevel=" & xINI.BetaLevel)
                FileStream.WriteLine("FirstTimeV4Use=" & xINI.FirstTimeV4Use)     'Version 4 OR higher
                FileStream.WriteLine("LastSaveOfIniFile=" & xINI.LastSaveOfIniFile)
            Catch ex As Exception
                MsgBox("There were errors writing data to" & ErrorFileType)
                ErrorInFile = True
            End Try

            'Close the written file 
            '----------------------
            Try
                FileStream.Close()
                FileClosed = True
            Catch ex As Exception
                MsgBox("Not able to close" & ErrorFileType)
                FileClosed = False
            End Try
        End If  '# Fileopen=True

        ' The sense is inverted: False means success here, unlike ReadResult in the read routines.
        WriteResult = False
        If FileOpen = False Or FileClosed = False Or ErrorInFile = True Then
            WriteResult = True  'Something went wrong.
        End If
    End Sub

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Public Sub xReadColorFile(FileName As String, ByRef xCol() As M13.xColors, ByRef ReadResult As Boolean)
        Dim ErrorFileType As String = " the Colour file!"
        Dim FileStream As StreamReader      '27NOV2010
        ' Colour files are read from spSystemFolder, not from the install folder used for the INI
        ' file.
        Dim LocalInstallDir As String = spSystemFolder
        Dim FileVersion As Integer

        ReadResult = True       'Pessimistic
        Dim FileOpen As Boolean
        Dim FileClosed As Boolean
        Dim ErrorInFile As Boolean
        Dim ErrorReadingFile As Boolean


        Try     '27NOV2010
            FileStream = System.IO.File.OpenText(LocalInstallDir & FileName)    'Read file
            FileOpen = True
        Catch ex As Exception
            MsgBox("Not able to open" & ErrorFileType & " File name = " & FileName)
            FileOpen = False
        End Try

        If FileOpen Then
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            Try
                ' With Option Strict Off the line converts implicitly to Integer, and non-numeric
                ' text throws, which is reported as a read error.
                FileVersion = FileStream.ReadLine
                ErrorReadingFile = False
                ErrorInFile = False
                ' Version 42 files have no short-code line, so they are read in the four-line
                ' layout and the short codes are then cleared. Version 43 and later use five lines
                ' per colour, and anything below 42 is rejected.
                Select Case FileVersion
                    Case 42
                        xReadColorFile42(FileStream, xCol)
                        xReadColorFileNewIn43(xCol)
                    Case Is >= 43
                        xReadColorFile43(FileStream, xCol)
                    Case Else
                        MsgBox("Invalid version read from" & ErrorFileType)
                        ErrorInFile = True
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from" & ErrorFileType)
                ErrorReadingFile = True
            End Try

            'Close the read file 
            '-------------------
            Try
                FileStream.Close()          '27NOV2010
                FileClosed = True
            Catch ex As Exception
                MsgBox("Not able to close" & ErrorFileType)
                FileClosed = False
            End Try
        End If  'End FileOpen = True

        ReadResult = False          'Optimistic now.
        If FileOpen = True And FileClosed = True And ErrorReadingFile = False And ErrorInFile = False Then
            ReadResult = True       'Set it due to good results.
        End If

    End Sub
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Private Sub xReadColorFile42(FileStream As StreamReader, ByRef xCol() As M13.xColors)
        Dim Cx As Integer = 0
        Dim Nx As Integer = CInt(FileStream.ReadLine)

        ' ReDim without Preserve discards the caller's old array and creates indices 0 to Nx, with
        ' slot 0 left at its defaults. Example: Nx 3 gives length 4, and the loop reads 12 more
        ' lines as name, R, G, B per colour.
        ReDim xCol(Nx)
        For Cx = 1 To Nx
            xCol(Cx).ColorName = FileStream.ReadLine
            xCol(Cx).CompR = CInt(FileStream.ReadLine)
            xCol(Cx).CompG = CInt(FileStream.ReadLine)
            xCol(Cx).CompB = CInt(FileStream.ReadLine)
        Next

    End Sub
    Private Sub xReadColorFile43(FileStream As StreamReader, ByRef xCol() As M13.xColors)
        Dim Cx As Integer = 0
        Dim Nx As Integer = CInt(FileStream.ReadLine)

        ' Sized the same way as the 42 reader, but each colour takes five lines (name, short code,
        ' R, G, B), so Nx 2 reads 10 lines.
        ReDim xCol(Nx)
        For Cx = 1 To Nx
            xCol(Cx).ColorName = FileStream.ReadLine
            xCol(Cx).ColorShortCode = FileStream.ReadLine
            xCol(Cx).CompR = CInt(FileStream.ReadLine)
            xCol(Cx).CompG = CInt(FileStream.ReadLine)
            xCol(Cx).CompB = CInt(FileStream.ReadLine)
        Next

    End Sub
    ''' <summary>
    ''' Needed only after the 42 reader, so every entry ends up with a defined short code.
    ''' </summary>
    Private Sub xReadColorFileNewIn43(ByRef xCol() As M13.xColors)
        Dim Cx As Integer

        ' Length - 1 is the highest index, matching the 1-based fill done by xReadColorFile42.
        For Cx = 1 To xCol.Length - 1
            xCol(Cx).ColorShortCode = ""
        Next

    End Sub

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Public Sub xWriteColorFile(FileName As String, xCol() As M13.xColors, ByRef WriteResult As Boolean)
        Dim ErrorFileType As String = " the Colour file!"
        Dim FileStream As StreamWriter      '27NOV2010
        Dim LocalInstallDir As String = spSystemFolder
        Dim Cx As Integer

        Dim FileOpen As Boolean = False
        Dim FileClosed As Boolean
        Dim ErrorInFile As Boolean

        Try     '27NOV2010
            FileStream = System.IO.File.CreateText(LocalInstallDir & FileName)     'Open file
            FileOpen = True
        Catch ex As Exception
            MsgBox("Not able to Create" & ErrorFileType)
            FileOpen = False
        End Try

        If FileOpen Then
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            ErrorInFile = False
            Try
                ' The current program version goes first, and xReadColorFile later chooses the
                ' layout by that number.
                FileStream.WriteLine(sp_thisGP_VersionRelease)      'Write the version of GP.
                ' The count excludes the unused slot 0, so a one-element array writes count 0 and
                ' no records.
                FileStream.WriteLine(xCol.Length - 1)
                ' The field order must match xReadColorFile43, which reads name, short code, R, G,
                ' B.
                For Cx = 1 To xCol.Length - 1
                    FileStream.WriteLine(xCol(Cx).ColorName)
                    FileStream.WriteLine(xCol(Cx).ColorShortCode)
                    FileStream.WriteLine(xCol(Cx).CompR)
                    FileStream.WriteLine(xCol(Cx).CompG)
                    FileStream.WriteLine(xCol(Cx).CompB)
                Next
            Catch ex As Exception
                MsgBox("There were errors writing data to" & ErrorFileType)
                ErrorInFile = True
            End Try

            'Close the written file 
            '----------------------
            Try
                FileStream.Close()          '27NOV2010
                FileClosed = True
            Catch ex As Exception
                MsgBox("Not able to close" & ErrorFileType)
                FileClosed = False
            End Try
        End If  '# Fileopen=True

        ' The sense is inverted, as in xWriteIniFile: True reports a failure.
        WriteResult = False
        If FileOpen = False Or FileClosed = False Or ErrorInFile = True Then
            WriteResult = True  'Something went wrong.
        End If

    End Sub


End Module
'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
