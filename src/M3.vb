' Holds file helpers and the competition-file loader. Small wrappers delete or move one file after
' checking that it exists, and ReturnFileList builds a sorted, 1-based list of names from a
' folder. xReadCompFile opens a competition file in spCompFolder and reads the version number on
' its first line. Older formats go to their own reader, then through each later upgrade step in
' order and finally Comp.ConvertToNewClass; versions above 459 are re-read afterwards by
' Comp.ReadComp460x. xReadCompFile catches its own open, read and close errors and reports them in
' a message box.
Imports ElteLix.M10
Imports ElteLix.M11
Imports ElteLix.M12
Imports ElteLix.M13
Imports ElteLix.M14
Imports ElteLix.M15
Imports ElteLix.M16
Imports ElteLix.M17
Imports ElteLix.M4
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Module M3


    ''' <summary>
    ''' Returns False only when the file is missing. An error from Delete itself, such as access
    ''' denied, is not caught and reaches the caller.
    ''' </summary>
    Public Function DeleteOneFile(ByVal FileName As String) As Boolean

        ' Will return true if the file could be deleted.
        If File.Exists(FileName) Then
            Dim Fi As New IO.FileInfo(FileName)
            Fi.Delete()
            DeleteOneFile = True
        Else
            DeleteOneFile = False
        End If

    End Function

    ''' <summary>
    ''' FileInfo.MoveTo renames by moving, so a new name in another folder relocates the file.
    ''' Returns False only when the source is missing, and MoveTo throws uncaught if the destination
    ''' already exists.
    ''' </summary>
    Public Function RenameOneFile(ByVal OldFileName As String, ByVal NewFileName As String) As Boolean

        If File.Exists(OldFileName) Then

            Dim Fi As New IO.FileInfo(OldFileName)

            Fi.MoveTo(NewFileName)

            RenameOneFile = True

        Else
            RenameOneFile = False
        End If

    End Function


    ''' <summary>
    ''' Has the same body as RenameOneFile, so a file already at NewFileName makes MoveTo throw
    ''' rather than overwrite it.
    ''' </summary>
    Public Function MoveOneFile(ByVal OldFileName As String, ByVal NewFileName As String) As Boolean

        If File.Exists(OldFileName) Then

            Dim Fi As New IO.FileInfo(OldFileName)

            Fi.MoveTo(NewFileName)

            MoveOneFile = True

        Else
            MoveOneFile = False
        End If

    End Function



    ''' <summary>
    ''' Fills FileName as a 1-based array: element 0 is Nothing and elements 1 to NumElements hold
    ''' the sorted matches. ListResult is False when the folder can't be listed; NumElements is then
    ''' 0 and the array holds only the empty slot 0.
    ''' </summary>
    Public Sub ReturnFileList(ByVal FolderName As String,
                               ByVal SearchPattern As String,
                               ByRef FileName() As String,
                               ByRef NumElements As Integer,
                               ByRef ListResult As Boolean)

        Dim LoopC As Integer

        Try
            FileName = Directory.GetFiles(FolderName, SearchPattern)
            ListResult = True
        Catch ex As Exception
            FileName = New String() {}
            ListResult = False
        End Try

        ' Sort the files in ascending order.
        Array.Sort(FileName)

        ' The count is taken before the resize, so it excludes the extra slot 0.
        NumElements = FileName.Length

        ' Redefine the array to a size one larger than the list of Files, and set
        ' Element 0 to blank (as it will be an invalid MDF file name).
        ReDim Preserve FileName(NumElements)

        ' Now we need to copy the array back to itself from 1 to NumElements.
        For LoopC = NumElements To 1 Step -1
            ' Copying runs from the top down, so each source element is read before it is
            ' overwritten. For example, with three sorted paths a, b and c the array grows to four
            ' and ends as Nothing, FindFileName(a), FindFileName(b), FindFileName(c).
            FileName(LoopC) = FindFileName(FileName(LoopC - 1), False)
        Next

        ' Clears the leftover copy of the first path, so slot 0 never holds a real entry.
        FileName(0) = Nothing

    End Sub

    ''' <summary>
    ''' Reads the file named FileName inside spCompFolder into CC and Comp. ReadSuccess ends True
    ''' only if the open, version check, read and close all passed, and the 460x re-read did not
    ''' fail.
    ''' </summary>
    Public Sub xReadCompFile(ByVal FileName As String,
                             ByRef CC As M13.CompetitionData,
                             ByRef ReadSuccess As Boolean)


        Dim sr As StreamReader
        ' The folder is joined to the file name without a separator, so its value must already end
        ' with one.
        Dim CompFolder As String = spCompFolder

        Dim FileOpenSuccess As Boolean
        Dim FileCloseSuccess As Boolean
        Dim FileVersionNumberIncorrect As Boolean
        Dim FileReadSuccess As Boolean


        ' Stays 0 when the file can't be opened or the first line isn't numeric, which also keeps
        ' the later 460x re-read from running.
        Dim FileVersionNumber As Integer


        ReadSuccess = True


        ' ------------------------------------------------------------
        ' Begin by attempting to Read the file.
        ' ------------------------------------------------------------
        Try
            sr = File.OpenText(CompFolder & FileName)
            FileOpenSuccess = True
        Catch ex As Exception
            FileOpenSuccess = False
        End Try


        If FileOpenSuccess Then

            Try
                ' A first line that CInt can't convert throws, and is handled as a read failure
                ' rather than as an unsupported version.
                FileVersionNumber = CInt(sr.ReadLine)
                FileVersionNumberIncorrect = False
                ' FileReadSuccess becomes True only in the Catch below, so True means the read
                ' threw.
                FileReadSuccess = False


                ' Each older version is read by its own reader, then passes through every later
                ' upgrade step in ascending order. For example, version 43 applies the 44, 45 and
                ' 451 steps, then the 451-to-460 configuration and ConvertToNewClass.
                Select Case FileVersionNumber
                    Case 40
                        xReadCompFile40(sr, CC)
                        xReadCompFileNewIn41(CC)
                        xReadCompFileNewIn42(CC)
                        xReadCompFileNewIn43(CC)
                        xReadCompFileNewIn44(CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass(FileVersionNumber)

                    Case 41
                        xReadCompFile41(sr, CC)
                        xReadCompFileNewIn42(CC)
                        xReadCompFileNewIn43(CC)
                        xReadCompFileNewIn44(CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass(FileVersionNumber)

                    Case 42
                        xReadCompFile42(sr, CC)
                        xReadCompFileNewIn43(CC)
                        xReadCompFileNewIn44(CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass(FileVersionNumber)

                    Case 43
                        xReadCompFile43(sr, CC)
                        xReadCompFileNewIn44(CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass(FileVersionNumber)

                    Case 44
                        xReadCompFile44(sr, CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass(FileVersionNumber)

                    Case 45
                        xReadCompFile45(sr, CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass(FileVersionNumber)

                    Case 451
                        xReadCompFile451(sr, CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass(FileVersionNumber)

                    ' Versions of 460 and above are not read here; they are loaded after the file
                    ' is closed.
                    Case Is > 459
                        ' Nothing to do

                    Case Else
                        ' Any other value is unsupported, such as 46, anything from 452 to 459, or
                        ' anything below 40.
                        FileVersionNumberIncorrect = True
                End Select


            Catch ex As Exception
                FileReadSuccess = True
            End Try


            ' Close the file.
            Try
                ' Reached only when the open succeeded, so sr is always assigned here.
                sr.Close()
                FileCloseSuccess = True
            Catch ex As Exception
                FileCloseSuccess = False
            End Try

        End If


        ' Every stage must pass, and this replaces the True set at the start.
        ReadSuccess = False
        If FileOpenSuccess _
          And Not FileVersionNumberIncorrect _
          And Not FileReadSuccess _
          And FileCloseSuccess Then
            ReadSuccess = True
        End If

        ' Failures are checked in stage order, so only the first failing stage is reported.
        If Not ReadSuccess Then
            ' Display the reason why the reading failed.
            If Not FileOpenSuccess Then
                MsgBox("Comp file could not be opened!", MsgBoxStyle.Critical, "Critical Error!")
            ElseIf FileVersionNumberIncorrect Then
                MsgBox("Comp file had an unsupported version!", MsgBoxStyle.Critical, "Critical Error!")
            ElseIf FileReadSuccess Then
                MsgBox("Comp file could not be Read!", MsgBoxStyle.Critical, "Critical Error!")
            ElseIf Not FileCloseSuccess Then
                MsgBox("Comp file could not be Closed!", MsgBoxStyle.Critical, "Critical Error!")
            Else
                MsgBox("Internal error while reading Competition file!")
            End If
        End If

        ' Now re-Read the competition file as a comma delimited file, for new code.

        If FileVersionNumber > 459 Then
            Try
                ' The file is reopened by path because sr is already closed. Only the version
                ' number gates this call, and an exception here sets ReadSuccess to False.
                Call Comp.ReadComp460x(CompFolder & FileName)
            Catch ex As Exception
                ReadSuccess = False
                MsgBox("Comp file could not be Read!", MsgBoxStyle.Critical, "Critical Error!")
            End Try
        End If

    End Sub


End Module
