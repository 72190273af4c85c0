' Shows a modal-style crash dialog that explains a failure, offers to send diagnostics, and
' uploads them by FTP if the user agrees. The constructor builds the ErrorReport text once:
' product and OS details, the program's own loaded assemblies, then the caller's exception text.
' The Load handler lays the labels and buttons out top to bottom and sizes the window to fit.
' Clicking OK runs UploadCrashReport, which creates a timestamped server folder and then uploads
' the report, the user activity log, and an anonymised copy of the competition file, in that
' order. MakeCompAnonymous and OptionalLine produce that anonymised copy.
Imports System.Net
Imports ElteLix.M3b
Imports ElteLix.M4
Imports ElteLix.M11
Imports ElteLix.M12

Public Class frm_CrashDialogue
    ''' <summary>
    ''' Sorts the loaded assemblies alphabetically by display name so the report lists them in a
    ''' stable order.
    ''' </summary>
    Public Class AsmComparer
        Implements IComparer(Of Reflection.Assembly)

        Public Function Compare(ByVal x As System.Reflection.Assembly, ByVal y As System.Reflection.Assembly) As Integer Implements System.Collections.Generic.IComparer(Of System.Reflection.Assembly).Compare
            ' Orders by the full display string (name, version, culture, key token) using
            ' culture-sensitive String.Compare, so assemblies with the same name sort by version
            ' text.
            Return String.Compare(x.ToString, y.ToString)
        End Function
    End Class

    ''' <summary>
    ''' Starts as Nothing, which VB's string concatenation treats as empty, so the first += works.
    ''' It is filled only by the constructor and read by btn_OK_Click and UploadCrashReport.
    ''' </summary>
    Private ErrorReport As String = Nothing

    Public Sub New(ByVal ExceptionMessage As String)
        ' Any runtime error in the constructor is skipped and execution continues with the next
        ' statement, so the dialog still opens with whatever part of the report was built.
        On Error Resume Next
        InitializeComponent()
        Me.WindowState = FormWindowState.Normal
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ControlBox = False
        Me.AutoScroll = True
        Me.Text = "SyveVel needs to Close"
        Me.BackColor = Color.SlateGray
        Me.Width = 1100

        'Build the Error Report
        ErrorReport += "Product Name:    " & My.Application.Info.ProductName & vbCrLf
        ErrorReport += "Product Version: " & My.Application.Info.Version.ToString & vbCrLf
        ErrorReport += vbCrLf
        ErrorReport += "OS Name:         " & My.Computer.Info.OSFullName & vbCrLf
        ErrorReport += "OS Version:      " & My.Computer.Info.OSVersion & vbCrLf

        ' LoadedAssemblies is copied into a List so it can be sorted with AsmComparer.
        Dim asmList As New List(Of Reflection.Assembly)
        For Each asm As Reflection.Assembly In My.Application.Info.LoadedAssemblies
            asmList.Add(asm)
        Next
        Dim sort As New AsmComparer
        asmList.Sort(sort)

        ErrorReport += vbCrLf

        ' Lists only assemblies that sit in the application's own directory, leaving out the main
        ' executable. ToUpper on both sides makes the path comparisons case-insensitive.
        For Each asm As Reflection.Assembly In asmList
            If System.IO.Path.GetDirectoryName(asm.Location).ToUpper = My.Application.Info.DirectoryPath.ToUpper Then
                If asm.Location.ToUpper <> Application.ExecutablePath.ToUpper Then
                    ErrorReport += "Loaded Assembly:   " & asm.ToString & vbCrLf
                End If
            End If
        Next

        ErrorReport += vbCrLf
        ErrorReport += "Error Output:" & vbCrLf
        ' The exception text goes last and unlabelled, so anything after "Error Output:" is
        ' exactly what the caller passed in.
        ErrorReport += ExceptionMessage
    End Sub

    ''' <summary>
    ''' Positions each control from the bottom edge of the one above it. The labels must be filled
    ''' and given their font first so their AutoSize heights are final before they are stacked.
    ''' </summary>
    Private Sub frm_CrashDialogue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lbl_Header.Text = "SyveVel has encountered a problem"
        Me.lbl_Header.Font = M12.spPopupWindowHeaderFont
        Me.lbl_Header.AutoSize = True
        Me.lbl_Header.Location = New Point(20, 20)

        Dim Line1 As String = "Unfortunately SyveVel has encountered a problem and needs to close."
        Dim Line2 As String = "The data related to this competition are safe. Please restart SyveVel again using" & vbCr & _
                               "the same competition."
        Dim Line3 As String = "We apologize for the inconvenience this may cause you."
        Dim Line4 As String = "Relevant information can be generated and uploaded to the SyveVel server." & vbCr & _
                               "This information will be used to prevent similar problems in future releases of SyveVel." & vbCr & _
                               "The information that can be uploaded is anonymous and do not contain any information that can identify" & vbCr & _
                               "any person or organisation that are involved in the competition." & vbCr & _
                               "If there is no Internet Connection available then nothing will be uploaded."
        Dim Line5 As String = "If the problem persists then please ask for assistance:"
        Dim Line6 As String = "Email: support@helpdesk.example"
        Dim Line7 As String = "Phone: +00 123 45 678"

        Me.lbl_Info1.Text = Line1
        Me.lbl_Info2.Text = Line2
        Me.lbl_Info3.Text = Line3
        Me.lbl_Info4.Text = Line4
        Me.lbl_Info5.Text = Line5
        Me.lbl_Info6.Text = Line6
        Me.lbl_Info7.Text = Line7

        Dim LabFont As New Font("Arial", 14, FontStyle.Italic Or FontStyle.Bold)
        Me.lbl_Info1.Font = LabFont
        Me.lbl_Info2.Font = LabFont
        Me.lbl_Info3.Font = LabFont
        Me.lbl_Info4.Font = LabFont
        Me.lbl_Info5.Font = LabFont
        Me.lbl_Info6.Font = LabFont
        Me.lbl_Info7.Font = LabFont

        ' Vertical gaps are 20 under the header, 10 between the first four info lines, 30 before
        ' the help request, and 5 between the two contact lines.
        Me.lbl_Info1.Location = New Point(20, lbl_Header.Location.Y + lbl_Header.Height + 20)
        Me.lbl_Info2.Location = New Point(20, lbl_Info1.Location.Y + lbl_Info1.Height + 10)
        Me.lbl_Info3.Location = New Point(20, lbl_Info2.Location.Y + lbl_Info2.Height + 10)
        Me.lbl_Info4.Location = New Point(20, lbl_Info3.Location.Y + lbl_Info3.Height + 10)

        Me.lbl_Info5.Location = New Point(20, lbl_Info4.Location.Y + lbl_Info4.Height + 30)

        Me.lbl_Info6.Location = New Point(20, lbl_Info5.Location.Y + lbl_Info5.Height + 5)
        Me.lbl_Info7.Location = New Point(20, lbl_Info6.Location.Y + lbl_Info6.Height + 5)

        Me.btn_OK.Font = New Font("Arial", 20, FontStyle.Italic Or FontStyle.Bold)
        Me.btn_Cancel.Font = New Font("Arial", 20, FontStyle.Italic Or FontStyle.Bold)
        Me.btn_OK.Text = "Yes - Upload"
        Me.btn_Cancel.Text = "No - Do Not Upload"
        Me.btn_OK.Height = 75
        Me.btn_Cancel.Height = 75
        ApplyButtonStyle(Me.btn_OK)
        ApplyButtonStyle(Me.btn_Cancel)

        ' Leaves three 20-pixel margins (left, between, right) and splits the rest evenly. For
        ' example, a client width of 1084 gives (1084 − 60) / 2 = 512 per button. CInt rounds a .5
        ' result to the nearest even integer.
        Me.btn_OK.Width = CInt((Me.ClientSize.Width - 20 - 20 - 20) / 2)
        Me.btn_Cancel.Width = CInt((Me.ClientSize.Width - 20 - 20 - 20) / 2)
        Me.btn_OK.Location = New Point(20, Me.lbl_Info7.Location.Y + Me.lbl_Info7.Height + 20)
        Me.btn_Cancel.Location = New Point(Me.btn_OK.Location.X + Me.btn_OK.Width + 20, Me.lbl_Info7.Location.Y + Me.lbl_Info7.Height + 20)

        Dim bWidth As Integer = SystemInformation.FrameBorderSize.Width
        Dim tHeight As Integer = SystemInformation.CaptionHeight
        ' Adds the caption height and the top and bottom frame borders to the bottom edge of the
        ' buttons plus a 20-pixel margin, so the whole button row fits inside the window.
        Me.Height = bWidth + tHeight + Me.btn_OK.Location.Y + Me.btn_OK.Height + 20 + bWidth
        ' Centres the dialog using F0's width and height.
        Me.Location = New Point(CInt((F0.Width - Me.Width) / 2), CInt((F0.Height - Me.Height) / 2))
    End Sub

    ''' <summary>
    ''' Switches unit at decimal limits (1000, 1000000, 1000000000) but divides by binary sizes. For
    ''' example, 999 gives "999B", 1500 gives 1500 / 1024 = "1.46KB", and 1000000 gives "0.95MB".
    ''' </summary>
    Private Function FormatBytes(ByVal bytes As Long) As String
        If bytes < 1000 Then
            Return bytes & "B"
        ElseIf bytes < 1000000 Then
            Return FormatNumber((bytes / 1024), 2) & "KB"
        ElseIf bytes < 1000000000 Then
            Return FormatNumber((bytes / 1048576), 2) & "MB"
        Else
            Return FormatNumber((bytes / 1073741824), 2) & "GB"
        End If
    End Function

    ''' <summary>
    ''' The upload runs on the UI thread, so the PleaseWait window stays up until every FTP step has
    ''' finished or failed. Only then is it closed and the dialog dismissed.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim pwin As New PleaseWait
        pwin.Show()
        UploadCrashReport()
        pwin.Close()
        pwin.Dispose()
        ' In auto-test mode the full report is also shown on screen after the upload attempt.
        If tpAutoTest = True Then MessageBox.Show(ErrorReport, "Error Output")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without uploading; the report built in the constructor is simply discarded.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs in a fixed order, and the order matters. Creating the folder, uploading
    ''' ErrorReport.txt, and uploading UserActivity.txt each Exit Sub on failure, so a failed step
    ''' skips every later one. Failures are reported with message boxes only in auto-test mode;
    ''' otherwise they are silent.
    ''' </summary>
    Private Sub UploadCrashReport()
        Dim ftpCrachRepPath As String = M3b.GlobConst.FtpPathCrashReports
        ' Auto-test runs put their reports in a TestReports subfolder so they stay apart from real
        ' crash reports.
        If tpAutoTest = True Then ftpCrachRepPath += "TestReports/"
        ' Each upload gets its own folder named "cr", then year, month and day, then "_", then
        ' hour:minute:second. Every part except the year goes through PrefixInteger with width 2
        ' and fill '0', and the trailing "/" lets file names be appended directly.
        Dim ftpCrachRepFolder As String = "cr" & CStr(Now.Year) & PrefixInteger(Now.Month, 2, "0"c) & PrefixInteger(Now.Day, 2, "0"c) & "_" & PrefixInteger(Now.Hour, 2, "0"c) & ":" & PrefixInteger(Now.Minute, 2, "0"c) & ":" & PrefixInteger(Now.Second, 2, "0"c) & "/"
        Dim ftpPathFull As String = ftpCrachRepPath + ftpCrachRepFolder
        Dim File2Upload As String = Nothing
        Try
            Dim request As FtpWebRequest = CType(FtpWebRequest.Create(ftpPathFull), FtpWebRequest)
            request.EnableSsl = GlobVar.FtpEnableSsl
            request.UsePassive = GlobVar.FtpUsePassive
            request.UseBinary = GlobVar.FtpUseBinary
            request.KeepAlive = GlobVar.FtpKeepAlive
            request.Credentials = New Net.NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
            request.Method = WebRequestMethods.Ftp.MakeDirectory
            ' GetResponse is what actually sends the MakeDirectory command. The empty Using block
            ' only makes sure the response is closed again.
            Using resp As FtpWebResponse = CType(request.GetResponse, FtpWebResponse)
            End Using
        Catch ex As Exception
            If tpAutoTest = True Then
                MsgBox("Could not create the Folder on the server that will hold this Crach Report", MsgBoxStyle.Information, "Could not create folder")
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
            End If
            Exit Sub
        End Try

        Try
            File2Upload = "ErrorReport.txt"
            Dim request3 As FtpWebRequest = CType(FtpWebRequest.Create(ftpPathFull + File2Upload), FtpWebRequest)
            request3.EnableSsl = GlobVar.FtpEnableSsl
            request3.UsePassive = GlobVar.FtpUsePassive
            request3.UseBinary = GlobVar.FtpUseBinary
            request3.KeepAlive = GlobVar.FtpKeepAlive
            request3.Credentials = New Net.NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
            request3.Method = WebRequestMethods.Ftp.UploadFile
            ' Encoding.ASCII turns any character outside 7-bit ASCII in the report into '?'.
            Dim bytesToSend() As Byte = System.Text.Encoding.ASCII.GetBytes(ErrorReport)
            ' Writing the whole byte array and then disposing the stream completes the upload.
            Using FileUpStream As IO.Stream = request3.GetRequestStream
                FileUpStream.Write(bytesToSend, 0, bytesToSend.Length)
                ' Closing the request stream, at End Using, ends the file transfer.
            End Using
        Catch ex As Exception
            If tpAutoTest = True Then
                MsgBox("Could not upload ErrorReport.txt", MsgBoxStyle.OkOnly, Nothing)
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
            End If
            Exit Sub
        End Try

        Try
            File2Upload = "UserActivity.txt"
            Dim request3 As FtpWebRequest = CType(FtpWebRequest.Create(ftpPathFull + File2Upload), FtpWebRequest)
            request3.EnableSsl = GlobVar.FtpEnableSsl
            request3.UsePassive = GlobVar.FtpUsePassive
            request3.UseBinary = GlobVar.FtpUseBinary
            request3.KeepAlive = GlobVar.FtpKeepAlive
            request3.Credentials = New Net.NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
            request3.Method = WebRequestMethods.Ftp.UploadFile
            Dim filecontent As String = Nothing
            ' The activity entries are joined with a bare carriage return. If nothing has been
            ' logged, a fixed placeholder text is uploaded, so the file is never empty.
            For Each item As String In UA.EntireUserActivity()
                filecontent += item + vbCr
            Next
            If String.IsNullOrEmpty(filecontent) = True Then filecontent = "No User Activity logged so far......"
            Dim bytesToSend() As Byte = System.Text.Encoding.ASCII.GetBytes(filecontent)
            Using FileUpStream As IO.Stream = request3.GetRequestStream
                FileUpStream.Write(bytesToSend, 0, bytesToSend.Length)
            End Using
        Catch ex As Exception
            If tpAutoTest = True Then
                MsgBox("Could not upload User Activity", MsgBoxStyle.OkOnly, Nothing)
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
            End If
            Exit Sub
        End Try

        ' The competition file is optional: when it does not exist this step is skipped, and a
        ' failure here only ends this step because it is the last one.
        If IO.File.Exists(spCompFolder + sp_CompFileName) = True Then
            Try
                File2Upload = sp_CompFileName
                ' Builds the uploaded name from the part before the first "_" and the 8 characters
                ' after the last "_". For example, "X1_name_place_abcdefgh.dat" becomes
                ' "X1_Crached Comp Name_Crached Comp Location_abcdefgh.dat". InStr is 1-based, so
                ' idx − 1 is the length of the prefix. A name with no "_", or fewer than 8
                ' characters after the last one, makes Substring throw, which is caught.
                Dim idx As Integer = InStr(File2Upload, "_")
                Dim str1 As String = File2Upload.Substring(0, idx - 1)
                idx = File2Upload.LastIndexOf("_")
                Dim str2 As String = File2Upload.Substring(idx + 1, 8)
                Dim str3 As String = str1 + "_Crached Comp Name_Crached Comp Location_" + str2 + ".dat"
                Dim request3 As FtpWebRequest = CType(FtpWebRequest.Create(ftpPathFull + str3), FtpWebRequest)
                request3.EnableSsl = GlobVar.FtpEnableSsl
                request3.UsePassive = GlobVar.FtpUsePassive
                request3.UseBinary = GlobVar.FtpUseBinary
                request3.KeepAlive = GlobVar.FtpKeepAlive
                request3.Credentials = New Net.NetworkCredential(GlobVar.FtpSite, spFtpPwdEncrypted)
                request3.Method = WebRequestMethods.Ftp.UploadFile
                ' Uploads the anonymised bytes, not the file itself, so the competition file on
                ' disk is only read, never changed.
                Dim bytesToSend() As Byte = MakeCompAnonymous(spCompFolder + File2Upload)
                Using FileUpStream As IO.Stream = request3.GetRequestStream
                    FileUpStream.Write(bytesToSend, 0, bytesToSend.Length)
                End Using
            Catch ex As Exception
                If tpAutoTest = True Then
                    MsgBox("Could not upload Competition File", MsgBoxStyle.OkOnly, Nothing)
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
                End If
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Expects lines shaped like "Name, Key=k, Value=v". The first loop replaces the event fields
    ''' (Name, Location, Duration) and the unit, rider and pony names. The second loop sends the
    ''' remaining personal or descriptive fields through OptionalLine. Lines the parser cannot split
    ''' are left unchanged.
    ''' </summary>
    Private Function MakeCompAnonymous(ByVal filepathName As String) As Byte()
        'This function reads the Competition File (.dat File) and overwrites the name, location and fileInfo before uploading 
        Dim LineIN() As String = IO.File.ReadAllLines(filepathName)
        'Loop thru each element
        Dim varName As String = Nothing
        Dim varKey As String = Nothing
        Dim varValue As String = Nothing
        Dim CompSize As Integer = LineIN.Length

        Dim varPos1 As Integer = 0
        Dim varPos2 As Integer = 0
        Dim varNameMatch As New List(Of String)

        For ii As Integer = 0 To CompSize - 1
            Try
                ' InStr returns 1-based positions. Key text starts 5 characters after the first
                ' comma (past ", Key="), and value text starts 7 after the second (past ",
                ' Value="). For example, "RiderName, Key=7, Value=xyz" gives varPos1 = 10, varPos2
                ' = 17, name "RiderName", key length 17 − 10 − 6 = 1 ("7"), value "xyz". If a line
                ' has no comma, varPos1 is 0 and Substring(0, -1) throws, so the Catch keeps the
                ' line unchanged.
                varPos1 = InStr(LineIN(ii), ",")        'First ',' in Component
                varPos2 = InStr(varPos1 + 1, LineIN(ii), ",") 'Second ',' in Component
                varName = LineIN(ii).Substring(0, varPos1 - 1)
                varKey = LineIN(ii).Substring(varPos1 + 5, varPos2 - varPos1 - 6)
                ' Everything after the second comma is taken as the value, so a value that
                ' contains commas is still read whole.
                varValue = LineIN(ii).Substring(varPos2 + 7)

                varNameMatch.Clear()
                varNameMatch.Add("Name")
                varNameMatch.Add("Location")
                varNameMatch.Add("Duration")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then
                            ' The key is forced to N/A and the value replaced with fixed text. An
                            ' empty value becomes "Missing Value!!" so a blank field stays visible
                            ' in the upload.
                            LineIN(ii) = s + ", Key=N/A, Value=Crached Comp " + s
                        Else
                            LineIN(ii) = s + ", Key=N/A, Value=Missing Value!!"
                        End If
                    End If
                Next
                varNameMatch.Clear()
                varNameMatch.Add("UnitName")
                varNameMatch.Add("RiderName")
                varNameMatch.Add("PonyName")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then
                            ' Keeps the key and puts it into the value as well, so entries stay
                            ' distinct but nameless. For example, key 7 on RiderName gives
                            ' "Value=7 RiderName".
                            LineIN(ii) = varName + ", Key=" + varKey + ", Value=" + varKey + " " + varName
                        Else
                            LineIN(ii) = varName + ", Key=" + varKey + ", Value=Missing Value!!"
                        End If
                    End If
                Next
            Catch ex As Exception
                'Should only happen when the Line is a section header or line is blank
            End Try
        Next
        ' The second pass parses the lines again, including those rewritten above. Their names are
        ' not in any list below, so they pass through unchanged. Unlike the first pass, fields
        ' with an empty value are left as they are.
        For ii As Integer = 0 To CompSize - 1
            Try
                varPos1 = InStr(LineIN(ii), ",")        'First ',' in Component
                varPos2 = InStr(varPos1 + 1, LineIN(ii), ",") 'Second ',' in Component
                varName = LineIN(ii).Substring(0, varPos1 - 1)
                varKey = LineIN(ii).Substring(varPos1 + 5, varPos2 - varPos1 - 6)
                varValue = LineIN(ii).Substring(varPos2 + 7)

                varNameMatch.Clear()
                varNameMatch.Add("HostName")
                varNameMatch.Add("StartDate")
                varNameMatch.Add("EndDate")
                varNameMatch.Add("UpperLeftLogo")
                varNameMatch.Add("UpperRightLogo")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then
                            LineIN(ii) = OptionalLine(varName, varKey)
                        End If
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("UnitColor")
                varNameMatch.Add("UnitClub")
                varNameMatch.Add("UnitPhone")
                varNameMatch.Add("UnitEmail")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("TrainerName")
                varNameMatch.Add("TrainerClub")
                varNameMatch.Add("TrainerLicence")
                varNameMatch.Add("TrainerAge")
                varNameMatch.Add("TrainerPhone")
                varNameMatch.Add("TrainerEmail")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("RiderClub")
                varNameMatch.Add("RiderLicence")
                varNameMatch.Add("RiderAge")
                varNameMatch.Add("RiderPhone")
                varNameMatch.Add("RiderEmail")
                varNameMatch.Add("RiderHeight")
                varNameMatch.Add("RiderWeight")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("PonyLicence")
                varNameMatch.Add("PonyAge")
                varNameMatch.Add("PonyHeight")
                varNameMatch.Add("PonyGender")
                varNameMatch.Add("PonyOwner")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("GuardianName")
                varNameMatch.Add("GuardianPhone")
                varNameMatch.Add("GuardianEmail")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("GroomName")
                varNameMatch.Add("GroomPhone")
                varNameMatch.Add("GroomEmail")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("ArenaPartyName")
                varNameMatch.Add("ArenaPartyClub")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("AssRefName")
                varNameMatch.Add("AssRefClub")
                varNameMatch.Add("AssRefGrade")
                varNameMatch.Add("AssRefAge")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("RiderStartNumber")
                varNameMatch.Add("AddInfo")
                varNameMatch.Add("Nationality")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("F6CustHeadingText")
                varNameMatch.Add("F6AddInfoText1")
                varNameMatch.Add("F6AddInfoText2")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("Ap")
                varNameMatch.Add("Ar")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next

                varNameMatch.Clear()
                varNameMatch.Add("DefaultArena")
                varNameMatch.Add("HeatArena")
                For Each s As String In varNameMatch
                    If varName = s Then
                        If String.IsNullOrEmpty(varValue.Trim) = False Then LineIN(ii) = OptionalLine(varName, varKey)
                    End If
                Next
            Catch ex As Exception
                'Should only happen when the Line is a section header or line is blank
            End Try
        Next
        ' Lines are joined with CRLF, with one after the last line too. The result is encoded with
        ' Encoding.Default, the system ANSI code page, not the ASCII used for the report files.
        Dim AnonCompFile As String = Nothing
        For ii As Integer = 0 To CompSize - 1
            AnonCompFile += LineIN(ii) + vbCrLf
        Next
        Return System.Text.Encoding.Default.GetBytes(AnonCompFile)
    End Function

    ''' <summary>
    ''' Builds a replacement line that keeps the field name and key but drops the real value. Key
    ''' "N/A" gives just the name as the value. Any other key gives key, space, name; for example
    ''' ("PonyAge", "3") gives "PonyAge, Key=3, Value=3 PonyAge".
    ''' </summary>
    Private Function OptionalLine(ByVal varName As String, ByVal varKey As String) As String
        If varKey = "N/A" Then
            Return varName + ", Key=" + varKey + ", Value=" + varName
        Else
            Return varName + ", Key=" + varKey + ", Value=" + varKey + " " + varName
        End If
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_Info6.LinkClicked
        ' Passes a mailto URI to ShellOpen so the support address shown in lbl_Info6 opens as a
        ' new message.
        ShellOpen("mailto:support@helpdesk.example")
    End Sub

End Class
