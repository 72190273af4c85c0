' Startup and main-menu handling for the main MDI form. The Load handler runs a fixed sequence. It
' sets test and tutorial flags from the release type, and in auto-test mode it exchanges control
' files with an external harness. It stops a second running instance, derives every data folder
' from the program-data path, and reads the ini file and the global values. It then converts older
' race, equipment and result files, loads the language, logos and colours, and fills the menus.
' Later steps read the shared sp/tp/GlobVar variables set by earlier ones, so the order matters:
' folders before file reads, global values before the FTP password and language choice. The menu
' handlers rebuild the File submenus each time they open, depending on whether a competition is
' open.
Option Explicit On
Imports System.IO

Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ends the process with End when an auto-test version mismatch, a second instance or an
    ''' expired prerelease is found; those paths skip everything after them.
    ''' </summary>
    Private Sub frm_Start_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ThisVerIniFileName As String
        Dim ReadOK As Boolean
        Dim ThisIni As New INI
        Dim WriteOK As Boolean
        Dim ready As Boolean
        Dim ThisRaceType As String
        Dim ThisEquType As String
        Dim i As Integer
        Dim ExistingRacesThisType As xOriginalRaces
        Dim ExistingEquipmentThisType As xOriginalEquipment
        Dim MsgBoxText01 As String
        Dim MsgBoxText02 As String
        Dim MsgBoxText03 As String
        Dim MsgBoxTitle As String
        ' spReleaseType selects one of three flag sets; only type 0 enables auto-test and the
        ' debugger check, and only type 2 turns on tutorial mode. Any other value reports an
        ' internal error and leaves the flags at their prior values.
        If spReleaseType = 0 Then  ' DEVELOPMENT ENVIRONMENT
            tpAutoTest = True
            tp_PrintCountBackInfo = True
            spTutorialMode = False
            tp_SuppresTestUpload = True
            spSuppressSavedMessages = True
            spCheckForDebugger = True
            tpShowDevelopmentVersion = False
            tpPreleaseExpireDate = New DateTime(2015, 4, 20)
            tpTB0 = True
            tpDelayedTB = True

        ElseIf spReleaseType = 1 Then ' MAIN PRODUCTION VERSION RELEASE
            tpAutoTest = False
            tp_PrintCountBackInfo = False
            spTutorialMode = False
            tp_SuppresTestUpload = False
            spSuppressSavedMessages = True
            spCheckForDebugger = False
            tpShowDevelopmentVersion = False
            tpPreleaseExpireDate = New Date(2015, 4, 20)
            tpTB0 = True
            tpDelayedTB = True

        ElseIf spReleaseType = 2 Then ' TUTORIAL OR DEVELOPMENT VERSION RELEASE
            tpAutoTest = False
            tp_PrintCountBackInfo = False
            spTutorialMode = True
            tp_SuppresTestUpload = False
            spSuppressSavedMessages = True
            spCheckForDebugger = False
            tpShowDevelopmentVersion = False
            tpPreleaseExpireDate = New Date(2015, 4, 20)
            tpTB0 = True
            tpDelayedTB = True

        Else
            InternalError(20200614201500)
        End If

        If tpAutoTest = True Then
            MainMenuFont = New System.Drawing.Font("Arial", 14, FontStyle.Italic)
        End If
        ' The menu font is assigned in every mode; auto-test only replaces it with a 14-point
        ' italic font first, which makes test runs visibly different.
        mnst_MainMenu.Font = MainMenuFont

        If tpAutoTest = True Then
            ' AppendText creates the file if needed, so each start adds one line to the restart
            ' log rather than replacing it.
            Using AutoTestLog As System.IO.StreamWriter = File.AppendText("D:\AutoTestTemp\RestartInfo.txt")
                AutoTestLog.WriteLine("Starting SyveVel")
            End Using
        End If

        If tpAutoTest = True Then
            Dim PIDFileName As String = "D:\AutoTestTemp\PID SyveVel.txt"
            ' The old PID file is deleted before appending, so the file holds exactly one line:
            ' this process's id, for the test harness to find.
            If File.Exists(PIDFileName) Then
                File.Delete(PIDFileName)
            End If
            Dim PID As Integer = Process.GetCurrentProcess().Id
            Using sw As System.IO.StreamWriter = File.AppendText(PIDFileName)
                sw.WriteLine(CStr(PID))
            End Using
        End If

        If tpAutoTest = True Then
            ' GP Version as set in AutoTest
            Dim myAT_VersionReleaseFix As String
            Dim ATverFile As String = "D:\AutoTestTemp\SyveVelVersionReleaseFix.txt"
            ' The first line of the harness version file must equal this build's
            ' version/release/fix value as text. On a mismatch the program refuses to run a test
            ' against the wrong build and exits. A missing file throws here, because this read is
            ' not wrapped in Try.
            Using reader As New StreamReader(ATverFile)
                myAT_VersionReleaseFix = reader.ReadLine
                If Not myAT_VersionReleaseFix = CStr(sp_thisGP_VersionReleaseFix) Then
                    MsgBoxText01 = "SyveVel version and AutoTest version is not the same!!" & vbCrLf & vbCrLf
                    MsgBoxText02 = "AutoTest version = " & myAT_VersionReleaseFix & vbCrLf & "SyveVel version = " & CStr(sp_thisGP_VersionReleaseFix)
                    MessageBox.Show(MsgBoxText01 & MsgBoxText02, "AutoTest Version Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If
            End Using
        End If

        If tpAutoTest = True Then
            System.IO.Directory.CreateDirectory("D:\AutoTestTemp\RestartInfo")
        End If

        If tpAutoTest = True Then
            System.IO.Directory.CreateDirectory("D:\AutoTestTemp\UIT")
        End If

        If tpAutoTest = True Then
            tsmi_Test.Visible = True
        Else
            tsmi_Test.Visible = False
        End If

        If tpAutoTest = True Then
            TestToolStripMenuItem.Visible = True
        Else
            TestToolStripMenuItem.Visible = False
        End If

        ' The test number defaults to an empty string; a missing or unreadable file is swallowed
        ' and leaves it empty.
        If tpAutoTest = True Then
            tpAutoTestNumber = ""
            Dim myTest As String
            Dim FileNameTest As String = "D:\AutoTestTemp\TestNumberInProgress.txt"
            Try
                Using readerTest As New System.IO.StreamReader(FileNameTest)
                    myTest = readerTest.ReadLine
                    tpAutoTestNumber = myTest
                End Using
            Catch ex As Exception
            End Try
        End If

        If tpAutoTest = True Then
            Dim FileName0 As String = "D:\AutoTestTemp\ConfirmMessages.txt"
            Dim spDisSaveMsg1_string As String
            Dim spDisSaveMsg2_string As String
            ' Line one sets spDisSaveMsg1 and line two sets spDisSaveMsg2. Each line must convert
            ' with CBool, for example "True", "False" or "1".
            Using reader As New StreamReader(FileName0)
                spDisSaveMsg1_string = reader.ReadLine
                spDisSaveMsg1 = CBool(spDisSaveMsg1_string)
                spDisSaveMsg2_string = reader.ReadLine
                spDisSaveMsg2 = CBool(spDisSaveMsg2_string)
            End Using
        End If

        ' Stores this form in the shared F0 variable so code outside the form can reach the main
        ' window.
        F0 = Me

        If tpAutoTest = True Then
            Try
                File.Delete("D:\AutoTestTemp\LogCodeFlow.txt")
            Catch ex As Exception
            End Try
        End If

        spDecimalSeparator = CChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        ' GetProcessesByName includes this process, so an upper bound above 0 means at least two
        ' processes share the name. For example, a second launch sees two entries (UBound 1),
        ' shows the localized message and ends before any file is touched.
        If IIf(UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0, True, False) = True Then
            txtF00T511 = txtF00T511 & vbCrLf & vbCrLf
            txtF00T512 = txtF00T512 & vbCrLf & vbCrLf
            MsgBoxText01 = txtF00T511
            MsgBoxText02 = txtF00T512
            MsgBoxText03 = txtF00T513
            MsgBoxTitle = txtF00T510
            MessageBox.Show(MsgBoxText01 & MsgBoxText02 & MsgBoxText03, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End
        End If

        ' An MDI parent hosts its children in a hidden MdiClient control; it is found here because
        ' its colour and size are set below.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is MdiClient Then
                MyMdiClient = CType(ctl, MdiClient)
                Exit For
            End If
        Next ctl

        ' Each call copies the text variables as they are at that moment, so a language loaded
        ' later is not reflected by this call.
        Call ApplyLanguage()

        If tpAutoTest = True Then
            Try
                File.Delete("D:\AutoTestTemp\OSSupdate.txt")
            Catch ex As Exception
            End Try
        End If

        ' SET DEFAULT WINDOW SIZE
        If spTutorialMode = False Then
            ' Tutorial mode uses a fixed normal-size window at the top-left corner instead of
            ' maximizing, so its screen layout is predictable.
            Me.WindowState = FormWindowState.Maximized
        ElseIf spTutorialMode = True Then
            Me.WindowState = FormWindowState.Normal
            Me.Location = New Point(0, 0)
            Me.Size = ScreenSizeMyLaptops_1366x768
        End If
        MyMdiClient.BackColor = Color.LightGray

        ' DEFEAULT SETINGS
        lbl_Info0.BackColor = MyMdiClient.BackColor
        ' The info labels take the MDI background colour so they blend into the empty workspace
        ' before "Welcome" is shown.
        lbl_Info0vrf.BackColor = MyMdiClient.BackColor
        lbl_Info1.BackColor = MyMdiClient.BackColor
        lbl_Info2.BackColor = MyMdiClient.BackColor
        lbl_Info3.BackColor = MyMdiClient.BackColor
        lbl_Info4.BackColor = MyMdiClient.BackColor
        lbl_Info5.BackColor = MyMdiClient.BackColor
        lbl_Info6.BackColor = MyMdiClient.BackColor
        ReSetUserInfo(True, "Welcome")

        ' ReDim without Preserve discards any earlier contents. The arrays get slots
        ' 0..sp_TotNumFormsInSlot, and the first dimension of Frm and the mandatory-data array has
        ' two rows (0 and 1).
        ReDim Frm(1, sp_TotNumFormsInSlot)
        ReDim sp_FormIsSaved(sp_TotNumFormsInSlot)
        ReDim sp_FormHasMandentoryData(1, sp_TotNumFormsInSlot)
        ReDim sp_FormIsLoading(sp_TotNumFormsInSlot)
        ReDim sp_xAction(1, 0)

        ' SET MenuStrip colour
        mnst_MainMenu.BackColor = spMenuStripBackColor

        ' DECISION IF DEBUGGER SHALL BE USED IN THIS RUN OF THE SYVEVEL PROGRAM
        spInstalledFolder = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\"
        ' Debugger mode needs both the release-type flag and an attached debugger. When it is set,
        ' data goes to a separate folder named with the release number, which keeps development
        ' data apart from a normal install.
        If spCheckForDebugger = True Then
            If Debugger.IsAttached = True Then
                spDebuggerMode = True
            Else
                spDebuggerMode = False
            End If
        Else
            spDebuggerMode = False
        End If

        ' SET FOLDERS FOR DATA FILES DIRECTORIES
        If spDebuggerMode = True Then
            ' In debugger mode, data goes to a folder whose name ends with the version release
            ' number, apart from the plain "SyveVel" folder used otherwise.
            spAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\SyveVelVS" & CStr(sp_thisGP_VersionRelease)
        Else
            spAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\SyveVel"
        End If

        ' Every data folder hangs off spAppData. For example, with program data at C:\ProgramData
        ' outside debugger mode, competitions go to C:\ProgramData\<app>\Competitions\.
        ' Documentation goes under the user's documents folder instead, and flags and logos sit
        ' next to the executable.
        spCompFolder = spAppData & "\Competitions\"
        spDrawsFolder = spAppData & "\Draws\"
        spEquipmentFolder = spAppData & "\Equipment\"
        spLanguageFolder = spAppData & "\Languages\"
        spLogDir = spAppData & "\Logs\"
        spPrintLanguageFolder = spAppData & "\PrintLanguages\"
        spRaceListFolder = spAppData & "\RaceLists\"
        spRacesFolder = spAppData & "\Races\"
        spSystemFolder = spAppData & "\System\"
        spRaceAndEquipmentFolder = spAppData & "\RaceAndEquipment\"
        spDocFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\SyveVel\Documentation\"
        spNationalFlagsFolder = IO.Path.GetFullPath(spInstalledFolder & "NationalFlags\")
        spOfficialLogosFolder = spInstalledFolder & "Logos\"

        spImportedLogosFullFileName = spAppData & "\System\" & "ImportedLogos.dat"

        ' \\\\\ WRITE TO (if first time) GPv4.ini FILE \\\\\
        ThisVerIniFileName = spIniFileName

        ' ReadOK and WriteOK are filled in but not inspected here; a failed read leaves ThisIni
        ' with whatever defaults INI gives it.
        xReadIniFile(ThisVerIniFileName, ThisIni, ReadOK)

        ' ASSIGN VARIABLES
        Dim IniFirstTimeV4Use As String = CStr(ThisIni.FirstTimeV4Use)
        ' Only the four strings "0", "1", "False" and "True" are accepted. Anything else, such as
        ' an empty value, is treated as not first use: the flag is stored as False and the ini is
        ' rewritten with a new save time.
        If Not IniFirstTimeV4Use = "0" And Not IniFirstTimeV4Use = "1" And Not IniFirstTimeV4Use = "False" And Not IniFirstTimeV4Use = "True" Then
            GpIniFirstTimeV4Use = False
            ThisIni.FirstTimeV4Use = False
            ThisIni.LastSaveOfIniFile = CreateNewIniSaveTime()
            xWriteIniFile(ThisVerIniFileName, ThisIni, WriteOK)
        Else
            GpIniFirstTimeV4Use = CBool(IniFirstTimeV4Use)
        End If

        ' THE NEXT CODE LINE IS USED FOR VERIFICATION ONLY OF CONVERTED FILES FROM V3 TO V4
        ' TO MAKE SURE THAT NAMING OF COMP FILES IS STILL CORRECT
        Call VerifyCompFileNames()

        ' The count of saved competitions is taken after the file-name check and is later used to
        ' enable or disable Open Competition.
        sp_NumSavedComps = GetTotNumSavedComps()

        ' DUE TO THE CHANGE IN OneRaceResults.Progress variable from 0..1 to 0..100 IN SyveVel v4.69
        ' THE RESULT DATA FILE SHALL BE CONVERTED HERE
        Try
            ' The first line of GP.dat is read as a format number. For example, "468" is below
            ' 469, so the old file is read and saved again in the new format, while "470" is left
            ' alone. A missing file or a non-numeric line throws, and the Catch skips the
            ' conversion silently.
            Dim ReadLineText0 As String = Nothing
            Using GPreader As New IO.StreamReader(spSystemFolder & "GP.dat")
                ReadLineText0 = GPreader.ReadLine()
            End Using
            Dim GPDataVersionString As String = ReadLineText0
            Dim GPDataVersionInteger As Integer = CInt(GPDataVersionString)
            If GPDataVersionInteger < 469 Then
                If tpAutoTest = True Then
                    MessageBox.Show("version of GP file = " & CStr(GPDataVersionInteger) & ". It will be converted to a v470 format.", "GP file will be Converted")
                End If
                ReadGPFile()
                GlobVar.SaveAllGlobalValues()
            End If
        Catch ex As Exception
        End Try

        ' READ GLOBAL PARAMETERS INTO MEMORY
        GlobVar.ReadAllGlobalValues()

        ' MAKE GLOBAL CORRECTIONS FOR SYVEVEL VERSION 470 AND AFTER
        GlobVar.PostV470Verification()

        ' CONVERTED FTP PASSWORD HASH
        Dim this_testi01 As String = GlobVar.FtpPwdVisibleFD
        ' Runs after ReadAllGlobalValues and PostV470Verification, because it takes the stored
        ' visible password from the loaded global values.
        spFtpPwdEncrypted = EncryptFtpPassword(GlobVar.FtpPwdVisible)


        ' CREATE FOLDER STRUCTURE IF NOT PREV EXISTING
        System.IO.Directory.CreateDirectory(GlobVar.PrintFolder)
        ' CreateDirectory does nothing when the folder exists, so these calls are harmless on
        ' every start and create the whole tree on the first.
        System.IO.Directory.CreateDirectory(spCompFolder)
        System.IO.Directory.CreateDirectory(spDrawsFolder)
        System.IO.Directory.CreateDirectory(spLanguageFolder)
        System.IO.Directory.CreateDirectory(spLogDir)
        System.IO.Directory.CreateDirectory(spPrintLanguageFolder)
        System.IO.Directory.CreateDirectory(spRaceAndEquipmentFolder)
        System.IO.Directory.CreateDirectory(spRaceListFolder)
        System.IO.Directory.CreateDirectory(spSystemFolder)
        System.IO.Directory.CreateDirectory(GlobVar.BackupFolder)

        ' CREATE LOG FILE
        LogFileForms = System.IO.File.CreateText(spLogDir & "Forms.txt")

        ' The forms log was just created, replacing any earlier Forms.txt, so this entry is the
        ' first line of the new log.
        If sp_FormsTest = True Then
            LogActiveSub(Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod().Name, True, "Program is Starting")
        End If

        ' CONVERT RACE OBJECT FROM  V3 STRUCTURE TO V4 STRUCTURE. FUTURE VERSIONS, STARTING WITH V4, 
        ' ONLY NEED TO DEAL WITH THE NEW RACE TYPES
        Dim ThisEvent01 As String = ""
        Dim ThisClass01 As String = ""
        ' Walks all 4 x 3 = 12 event/class pairs. When ReadAllRaces succeeds the pair is already
        ' in the current format and is skipped. Otherwise the old files are read and converted,
        ' then saved; for example, Pony/Team reads Races_Team_Pony.dat and Equ_Team_Pony.dat.
        For Each ThisEvent01 In {"Int", "Dom", "Pony", "Cust"}
            For Each ThisClass01 In {"Ind", "Pair", "Team"}
                ready = RaceAdm.ReadAllRaces(ThisEvent01, ThisClass01)
                If ready = True Then
                    Continue For
                End If

                ThisRaceType = "Races_" & ThisClass01 & "_" & ThisEvent01 & ".dat"
                ExistingRacesThisType = New xOriginalRaces

                ThisEquType = "Equ_" & ThisClass01 & "_" & ThisEvent01 & ".dat"
                ExistingEquipmentThisType = New xOriginalEquipment

                xReadAllRaces(ThisRaceType, ExistingRacesThisType, ReadOK)
                xReadAllEquipment(ThisEquType, ExistingEquipmentThisType, ReadOK)

                ' !!!! NEXT LINE SETS DEFAULT VALUES FOR EACH ELEMENT IN THE RaceArray STRUCTURE AND IS SET TO EMPTY 
                RaceAdm.ConvertToNewClass(ExistingRacesThisType, ExistingEquipmentThisType)

                ' WRITE THE RACES DATA ABOVE TO NEW FILE OF CORRECT FILENAME
                ' THIS NEXT LINE IS USED TO RECREATE THE RACE DATA FILE WITH DEFAULT DATA VALUES IF NEW ELEMENTS HAVE BEEN ADDED TO THE RACE DATA FILE
                RaceAdm.SaveAllRaces(ThisEvent01, ThisClass01)

            Next
        Next

        ' Choice 1 needs no file. For choice 2, GetFiles uses the default file name as a search
        ' pattern: no match falls back to English, one match loads it and shows the language
        ' menus, and more than one reports an error.
        Select Case GlobVar.LanguageChoise

            Case 1  ' ENGLISH

            Case 2  ' DANISH

                Select Case Directory.GetFiles(spLanguageFolder, GlobVar.DefaultLanguageFile).Length
                    Case 0  ' NO FILE EXIST WITH THE DEFAULT LANGUAGE NAME HAS BEEN FOUND
                        MsgBox("language database not found! Default English will be used instead.")
                        GlobVar.LanguageChoise = 1

                    Case 1  ' THE FIRST FILE (AND ONLY FILE) WITH LAST USED LANGUAGE NAME HAS BEEN FOUND
                        ReadLanguageFile(GlobVar.DefaultLanguageFile, False)
                        tsmi_LguComp.Visible = True
                        tsmi_LguRaces.Visible = True

                    Case Else
                        MsgBox("ERROR")
                End Select

            Case Else
                MsgBox("Error in GP_LanguageChoise!")
        End Select

        ' The third top menu's caption shows the competition type from the global values; any
        ' other value leaves the caption unchanged.
        Select Case GlobVar.CompType
            Case "Ind"
                tsmi3.Text = txtComT031
            Case "Pair"
                tsmi3.Text = txtComT032
            Case "Team"
                tsmi3.Text = txtComT033
            Case Else
        End Select

        Call Create_LanguageMenuItems()

        Call Create_PrintLanguageMenuItems()

        ' The last-used competitions are loaded before their menu items are built from them.
        ReadyLastUsedComps()

        Create_LUC_MenuItems2("JustCreateTheMenuItems")

        Dim gpMsgTitle As String
        Dim gpMsgText As String
        Dim gpMsgTextLeft As String
        Dim gpMsgTextRight As String
        Dim gpMsgTextEnd1 As String
        Dim gpMsgTextEnd2 As String

        ' Builds one warning that lists only those default logos that are configured but whose
        ' resolved file is missing. An empty setting is not a missing logo.
        gpMsgTitle = "Could not find Default Logo(s)"
        gpMsgText = "The following Logo(s) pre-configured as Default for the PDF documents where not found:" & vbCr & vbCr
        gpMsgTextLeft = Nothing
        gpMsgTextRight = Nothing
        gpMsgTextEnd1 = Nothing
        gpMsgTextEnd2 = Nothing

        If Not String.IsNullOrEmpty(GlobVar.DefaultLeftLogo) Then
            If Not File.Exists(LogoFullPathNameToDisplay(GlobVar.DefaultLeftLogo)) Then
                gpMsgTextLeft = "The Logo in the Upper Left Corner: " & GlobVar.DefaultLeftLogo & vbCrLf
            End If
        End If

        If Not String.IsNullOrEmpty(GlobVar.DefaultRightLogo) Then
            If Not File.Exists(LogoFullPathNameToDisplay(GlobVar.DefaultRightLogo)) Then
                gpMsgTextRight = "The Logo in the Upper Right Corner: " & GlobVar.DefaultRightLogo & vbCrLf
            End If
        End If
        gpMsgTextEnd1 = vbCrLf & "The missing Logo(s) will not be printed for new Competitions." & vbCr & vbCr
        gpMsgTextEnd2 = "Please condider to update your default logos using the menu option 'File - Configure Logos'."

        ' Shown only when at least one side is missing; the absent side contributes Nothing, which
        ' concatenates as an empty string.
        If gpMsgTextLeft IsNot Nothing Or gpMsgTextRight IsNot Nothing Then gpMsgBox(gpMsgText & gpMsgTextLeft & gpMsgTextRight & gpMsgTextEnd1 & gpMsgTextEnd2, gpMsgTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Warning, 1)

        ImportedLogos.ReadFromFile()

        ' Hat colour sequence entries are copied from index 1 up to the last element, so index 0
        ' of the file array is never used.
        xReadColorFile("PreDefHatColSeq.dat", xGPColors, ReadOK)
        If ReadOK = True Then
            For i = 1 To xGPColors.Length - 1
                spPreDefHatColSeqName(i) = xGPColors(i).ColorName
                spPreDefHatColSeqShortCode(i) = xGPColors(i).ColorShortCode
                spPreDefHatColSeqColour(i) = System.Drawing.Color.FromArgb(xGPColors(i).CompR, xGPColors(i).CompG, xGPColors(i).CompB)
            Next
        End If

        xReadColorFile("PreDefColors.dat", xGPColors, ReadOK)
        If ReadOK = True Then
            For i = 1 To spNumPreDefCols
                ' An entry with an empty name and RGB 0,0,0 is treated as an unused slot. It gets
                ' blank names and white, so a real black colour needs a name to survive. Other
                ' entries are copied as read.
                If xGPColors(i).ColorName = "" And xGPColors(i).CompR = 0 And xGPColors(i).CompG = 0 And xGPColors(i).CompB = 0 Then
                    spPreDefColName(i) = ""
                    spPreDefColShortCode(i) = ""
                    spPreDefColColour(i) = Color.FromArgb(255, 255, 255)
                Else
                    spPreDefColName(i) = xGPColors(i).ColorName
                    spPreDefColShortCode(i) = xGPColors(i).ColorShortCode
                    spPreDefColColour(i) = System.Drawing.Color.FromArgb(xGPColors(i).CompR, xGPColors(i).CompG, xGPColors(i).CompB)
                End If
            Next
        End If

        ' PREDEFINED CONFIGURATION OF MEMBERS OF IMGA
        MembersOfIMGA.Add("Australia", "Australia")
        ' Each member country is stored with its name as both key and value.
        MembersOfIMGA.Add("Austria", "Austria")
        MembersOfIMGA.Add("Belgium", "Belgium")
        MembersOfIMGA.Add("Burkina Faso", "Burkina Faso")
        MembersOfIMGA.Add("Canada", "Canada")
        MembersOfIMGA.Add("Czech Republic", "Czech Republic")
        MembersOfIMGA.Add("Denmark", "Denmark")
        MembersOfIMGA.Add("England", "England")
        MembersOfIMGA.Add("France", "France")
        MembersOfIMGA.Add("Germany", "Germany")
        MembersOfIMGA.Add("Iran", "Iran")
        MembersOfIMGA.Add("Ireland", "Ireland")
        MembersOfIMGA.Add("Italy", "Italy")
        MembersOfIMGA.Add("Luxembourg", "Luxembourg")
        MembersOfIMGA.Add("New Zealand", "New Zealand")
        MembersOfIMGA.Add("Nigeria", "Nigeria")
        MembersOfIMGA.Add("Northern Ireland", "Northern Ireland")
        MembersOfIMGA.Add("Norway", "Norway")
        MembersOfIMGA.Add("Scotland", "Scotland")
        MembersOfIMGA.Add("South Africa", "South Africa")
        MembersOfIMGA.Add("South Korea", "South Korea")
        MembersOfIMGA.Add("Sweden", "Sweden")
        MembersOfIMGA.Add("Switzerland", "Switzerland")
        MembersOfIMGA.Add("USA", "USA")
        MembersOfIMGA.Add("Wales", "Wales")

        ' SET FOR PRELEASE VERSIONS THE END DATE
        If tpShowDevelopmentVersion = True Then
            ' Compares now with the expiry date set by the release type. Up to and including that
            ' moment, a dialog is given a day count; after it, a message is shown and End stops
            ' the program. Errors are only displayed in auto-test mode.
            Try
                Dim CompDat As Integer = DateTime.Compare(Now, tpPreleaseExpireDate)
                Dim DaysLeft As TimeSpan = DateTime.Now.Subtract(tpPreleaseExpireDate)
                If CompDat <= 0 Then

                    Dim Frm_Prelease_expiery As New frm_Prelease(DaysLeft.Days)
                    Frm_Prelease_expiery.ShowDialog()
                ElseIf CompDat > 0 Then
                    gpMsgTitle = "This version of SyveVel has expired"
                    gpMsgText = "This version of SyveVel is a prelease. It has now expired." & vbCrLf & vbCrLf
                    gpMsgTextLeft = "SyveVel will now Exit."
                    gpMsgTextRight = ""
                    gpMsgTextEnd1 = ""
                    gpMsgTextEnd2 = ""
                    MsgBox(gpMsgText & gpMsgTextLeft, MsgBoxStyle.Information, gpMsgTitle)
                    End
                End If
            Catch ex As Exception
                If tpAutoTest = True Then
                    MsgBox(ex.Message)
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs once, after the form is first displayed, so the main menu is on screen when its items
    ''' are updated and their coordinates are dumped.
    ''' </summary>
    Private Sub frm_Start_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        UpdateMainMenuItems9()
        DumpMainMenuCoordinates()

    End Sub
    ''' <summary>
    ''' Only assigns captions; the window title combines the dotted version string with a fixed
    ''' product line.
    ''' </summary>
    Private Sub ApplyLanguage()

        ' The user-documentation and PDF items share one text variable, and so do the installation
        ' and framework pairs, so each pair always shows the same caption.
        Me.Text = "SyveVel v" & sp_thisGP_VersionDotRelease & " - " & "Professional Software for Mounted Games"

        M0.Text = txtF00T100
        tsmi1.Text = txtF00T101                        'File
        tsmi2.Text = txtF00T102                        'Edit
        tsmi4.Text = txtF00T104                        'Race at Hand
        tsmi6.Text = txtF00T105                        ' Equipment
        tsmi_M10.Text = txtF00T106                       ' Global Parameters
        tsmi_M8.Text = txtF00T108                        '"Help"

        tsmi_FileCreateNewComp.Text = txtF00T201                   ' Create New Competition
        tsmi_FileOpenComp.Text = txtF00T202                        ' OpenCompetition
        tsmi_FileCloseComp.Text = txtF00T203                       ' CloseCompetition
        tsmi_DeleteFiles.Text = txtF00T204                         ' "Delete Data Files"
        M0_ConfigureRaces.Text = txtF00T205        '"Configure Races"
        M0_ConfCols.Text = txtF00T206
        M0_GlobalParameters.Text = txtF00T207
        tsmi_ShowPrintedDocuments.Text = txtF00T208
        tsmi_ConfPrintLanguages.Text = txtF00T209
        mnu_File_Backup.Text = txtF00T210
        mnu_File_Restore.Text = txtF00T211
        mnu_File_Exit.Text = txtF00T219
        ConfHatColSeq.Text = txtF00T224
        PreDefCols.Text = txtF00T225
        ForAllCompetToolStripMenuItem.Text = txtF00T226
        ThisCompetitionOnlyToolStripMenuItem.Text = txtF00T227
        tsmi_CreateNewPrintLanguage.Text = txtF00T228
        tsmi_M1_Export.Text = txtF00T229
        tsmi_M1_Import.Text = txtF00T230
        tsmi_M12.Text = txtF00T231
        tsmi_M13.Text = txtF00T232
        tsmi_M11.Text = txtF00T233
        ViewDocumentationToolStripMenuItem.Text = txtF00T234
        ViewDocumentationPDFToolStripMenuItem.Text = txtF00T235
        ViewPresentationPDFToolStripMenuItem.Text = txtF00T236
        AboutSyveVelToolStripMenuItem.Text = txtF00T237
        tsmi_UserDocWord.Text = txtF00T238
        tsmi_UserDocPDF.Text = txtF00T238
        InstallationToolStripMenuItem.Text = txtF00T239
        tsmi_InstalPDF.Text = txtF00T239
        tsmi_Licence.Text = txtF00T240
        NETFrameworkToolStripMenuItem.Text = txtF00T241
        tsmi_FrameworkPDF.Text = txtF00T241
        tsmi_README.Text = txtF00T242
    End Sub

    ''' <summary>
    ''' Any click on the menu strip clears the info labels; the False and "NotUsed" arguments mean
    ''' no welcome text is shown.
    ''' </summary>
    Private Sub mnst_MainMenu_Click(sender As Object, e As System.EventArgs) Handles mnst_MainMenu.Click
        ReSetUserInfo(False, "NotUsed")

    End Sub

    ''' <summary>
    ''' Recomputes the File menu every time it opens, so its state always matches whether a
    ''' competition is open. The tsmiEnabeled flags it sets are read by the submenu click handlers.
    ''' </summary>
    Private Sub M0_DropDownOpening(sender As Object, e As System.EventArgs) Handles M0.DropDownOpening

        ' The three delete items are always re-enabled; their visibility is controlled below by
        ' whether they are put back into the submenu.
        tsmi_DeleteFiles.Enabled = True
        tsmi_DeleteComps.Enabled = True
        tsmi_DeleteRaceLists.Enabled = True

        ' With no competition open, the global configuration, delete, backup and restore submenus
        ' are allowed. Close stays available only for a competition that has not yet been saved
        ' for the first time.
        If String.IsNullOrEmpty(sp_CompID) Then

            tsmiEnabeledSubMenuDelFiles = True
            tsmiEnabeledSubMenuRace = True
            tsmiEnabeledSubMenuEqu = True
            tsmiEnabeledSubMenuGP = True
            ThisCompetitionOnlyToolStripMenuItem.Enabled = False
            tsmiEnabeledSubMenuBackup = True
            tsmiEnabeledSubMenuRestore = True
            tsmi_LogosThisCompOnly.Enabled = False
            If sp_CompNotYetSaved1stTime = True Then
                tsmi_FileCloseComp.Enabled = True
            Else
                tsmi_FileCloseComp.Enabled = False
            End If
        End If
        ' With a competition open, the global submenus are blocked and the per-competition items
        ' are enabled instead.
        If Not String.IsNullOrEmpty(sp_CompID) Then

            tsmi_FileCloseComp.Enabled = True

            tsmiEnabeledSubMenuDelFiles = False
            tsmiEnabeledSubMenuRace = False '     Competition is open
            tsmiEnabeledSubMenuEqu = False
            tsmiEnabeledSubMenuGP = False
            ThisCompetitionOnlyToolStripMenuItem.Enabled = True
            tsmiEnabeledSubMenuBackup = False
            tsmiEnabeledSubMenuRestore = False
            tsmi_LogosThisCompOnly.Enabled = True
        End If

        ' For example, with zero saved competitions, Open Competition is greyed out.
        If sp_NumSavedComps > 0 Then
            tsmi_FileOpenComp.Enabled = True
        Else
            tsmi_FileOpenComp.Enabled = False
        End If

        ' DELETE FILES SUBMENU
        tsmi_DeleteFiles.DropDownItems.Clear()
        ' The submenu is emptied and refilled from the existing items rather than hidden. When
        ' blocked, the parent has no children, so a click on it reaches its own Click handler.
        If tsmiEnabeledSubMenuDelFiles = True Then
            tsmi_DeleteFiles.DropDownItems.AddRange(New ToolStripItem() {tsmi_DeleteComps, tsmi_DeleteRaceLists})
        End If

        ' CONFIGURE RACES SUBMENU
        M0_ConfigureRaces.DropDownItems.Clear()
        ' For example, with a competition open the flag is False and Configure Races stays empty,
        ' so clicking it goes to M0_ConfigureRaces_Click.
        If tsmiEnabeledSubMenuRace = True Then
            M0_ConfigureRaces.DropDownItems.AddRange(New ToolStripItem() {tsmi_RaceInt, tsmi_RaceDom, tsmi_RaceCust, tsmi_RacePony})
        End If

        ' CONFIGURE EQUIPMENT LAYOUT SUBMENU
        M0_ConfigureEquipmentLayout.DropDownItems.Clear()
        If tsmiEnabeledSubMenuEqu = True Then
            M0_ConfigureEquipmentLayout.DropDownItems.AddRange(New ToolStripItem() {tsmi_EquLayoutInt, tsmi_EquLayoutDom, tsmi_EquLayoutCust, tsmi_EquLayoutPony})
        End If

    End Sub

    ''' <summary>
    ''' Reached only when the submenu was left empty; it then explains why race configuration is
    ''' unavailable.
    ''' </summary>
    Private Sub M0_ConfigureRaces_Click(sender As Object, e As System.EventArgs) Handles M0_ConfigureRaces.Click
        If tsmiEnabeledSubMenuRace = False Then
            DisplaySubMenuNotEnabeledMessage("ConfRace")
        End If

    End Sub


    ''' <summary>
    ''' Passes the event and class codes as one "event:class" string, using the same Int and Ind
    ''' codes as the startup conversion loop.
    ''' </summary>
    Private Sub tsmi_ConfRaceIntInd_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceIntInd.Click
        tsmi_ConfRace("Int:Ind")
    End Sub

End Class
