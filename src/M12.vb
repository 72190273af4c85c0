' Holds the program's shared state as public module fields: debug and test switches, data folder
' paths, the open competition's identity and per-form status, print and screen layout defaults,
' colour tables and the pending action list. A Module's members are shared and visible without
' qualification, so any form or routine reads and writes these fields directly, and a change made
' in one place is seen everywhere. Field initializers run once, top to bottom, when the module is
' first used, so each derived field depends on the fields declared above it. The one callable
' member is an external Win32 SendMessage declaration.
Imports System.IO
Imports System.Runtime.InteropServices
Module M12
    Public spDebuggerMode As Boolean
    Public tp_PrintCountBackInfo As Boolean
    Public spTutorialMode As Boolean
    Public tpAutoTest As Boolean
    Public tpAutoTestNumber As String
    Public tp_SuppresTestUpload As Boolean
    Public spSuppressSavedMessages As Boolean
    Public spCheckForDebugger As Boolean
    Public tpShowDevelopmentVersion As Boolean
    Public tpPreleaseExpireDate As DateTime
    Public tpTB0 As Boolean
    Public tpDelayedTB As Boolean
    Public tstStartTime As DateTime
    Public tstStopTime As DateTime
    Public tstElapsedTime1 As TimeSpan
    Public tstElapsedTime2 As TimeSpan
    Public tstElapsedTime3 As TimeSpan
    Public tstElapsedTime4 As TimeSpan
    Public sp_CompNotYetSaved1stTime As Boolean
    Public sp_CompIdentityChanges As Boolean
    Public sp_CompFileChangesName As Boolean
    Public sp_ActiveFormNum As Integer
    Public sp_CompID As String
    Public sp_CompFileName As String
    Public sp_CompDisplayName As String
    Public spFullPrintFolderName As String
    Public spPaperFontSizeCompNameReduced As Integer
    ''' <summary>
    ''' These per-form arrays are declared without bounds and stay Nothing until they are sized with
    ''' ReDim, so indexing them before then throws a NullReferenceException.
    ''' </summary>
    Public sp_FormIsSaved() As Boolean
    Public sp_FormHasMandentoryData(,) As Boolean
    Public sp_FormIsLoading() As Boolean
    Public spInstalledFolder As String
    Public spAppData As String
    Public spSystemFolder As String
    Public spCompFolder As String
    Public spDrawsFolder As String
    Public spRaceAndEquipmentFolder As String
    Public spEquipmentFolder As String
    Public spRacesFolder As String
    Public spRaceListFolder As String
    Public spLanguageFolder As String
    Public spPrintLanguageFolder As String
    Public spDocFolder As String
    Public spImportedLogosFullFileName As String                         ' Full file names for team logo images
    Public LogFileForms As StreamWriter
    Public spDecimalSeparator As Char
    Public LineC As String
    Public Line1 As String
    Public Line2 As String
    Public Line3 As String
    ''' <summary>
    ''' Win32 message that turns a window's redrawing off when sent with wParam 0 and back on with a
    ''' nonzero wParam; it is sent through SendMessage so that many control changes can be made
    ''' without repainting after each one.
    ''' </summary>
    Public Const WM_SETREDRAW As Integer = &HB
    Public GpIniFirstTimeV4Use As Boolean
    Public spChOssMsgDisabled As Boolean
    Public spCurrentLanguageFile As String
    Public spLogLevel As Integer
    Public spNumPrintLanguages As Integer
    Public spUseThisLanguage() As Boolean
    Public PrintThisPLgu() As Boolean
    Public fpvRstFileType As String
    Public fpvRstSourceFolder As String

    ''' <summary>
    ''' Each group below is a count followed by a String array and a Boolean array, all unsized
    ''' here; the count is a separate field and does not track the arrays' real lengths.
    ''' </summary>
    Public fpvNumRstCompEntries As Integer
    Public fpvRstCompEntryName() As String
    Public fpvRstThisCompEntry() As Boolean
    Public fpvNumRstDrawEntries As Integer
    Public fpvRstDrawEntryName() As String
    Public fpvRstThisDrawEntry() As Boolean
    Public fpvNumRstRaceEquEntries As Integer
    Public fpvRstRaceEquEntryName() As String
    Public fpvRstThisRaceEquEntry() As Boolean
    Public fpvNumRstRLEntries As Integer
    Public fpvRstRLEntryName() As String
    Public fpvRstThisRLEntry() As Boolean
    Public fpvNumRstSysEntries As Integer
    Public fpvRstSysEntryName() As String
    Public fpvRstThisSysEntry() As Boolean
    Public fpvNumRstRaceEntries As Integer
    Public fpvRstRaceEntryName() As String
    Public fpvRstThisRaceEntry() As Boolean
    Public fpvNumRstEquEntries As Integer
    Public fpvRstEquEntryName() As String
    Public fpvRstThisEquEntry() As Boolean
    Public spFullPrintName As String

    ''' <summary>
    ''' Binds to the ANSI SendMessageA export of user32 with all four arguments as 32-bit integers;
    ''' SetLastError lets a caller read the Win32 error through Marshal.GetLastWin32Error after a
    ''' failed call.
    ''' </summary>
    <DllImport("user32", EntryPoint:="SendMessageA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Function SendMessage(ByVal handle As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As _
    Integer
    End Function

    Public LastUsedLogoLeft As String = Nothing
    Public LastUsedLogoLeftAsString As String = Nothing

    ' **************************   LOCAL and GLOBAL Variables   ************************************************
    Public sp_thisGP_VersionRelease As Integer = sp_thisGP_Version & sp_thisGP_Release
    ''' <summary>
    ''' The same joining with the fix number appended, so 4, 2 and 1 give 421; like the line above,
    ''' it is computed once at start-up.
    ''' </summary>
    Public sp_thisGP_VersionReleaseFix As Integer = sp_thisGP_Version & sp_thisGP_Release & sp_thisGP_Fix
    Public sp_thisGP_VersionDotRelease As String = sp_thisGP_Version & "." & sp_thisGP_Release
    Public sp_thisGP_VersionDotReleaseDotFix As String = sp_thisGP_Version & "." & sp_thisGP_Release & "." & sp_thisGP_Fix
    Public spDevelopmentPhase As Boolean = False
    Public sp_FormsTest As Boolean = False
    Public tp_FormsTestOSS As Boolean = False
    Public sp_TestDataInput As Boolean = False
    Public FtpTesting As Boolean = False
    Public tp_UseFastDraws As Boolean = False
    Public tp_DisplayLUCUpdates As Boolean = False
    Public tp_OSSTestMode As Boolean = False
    Public tp_UpdatesAvailableTest As Boolean = False
    Public tp_ForceV3Convertion As Boolean = False
    Public tp_SplitPointTesting As Boolean = False
    Public tp_AdditionalInfo As Boolean = False
    Public tpComfirmWhenFormsOpen As Boolean = False
    Public sp_TotNumFormsInSlot As Integer = 14
    ''' <summary>
    ''' VB array bounds are upper indices, so this holds 15 counters, 0 through 14. It relies on
    ''' sp_TotNumFormsInSlot being initialized on the line above, and a later change to that field
    ''' does not resize the array.
    ''' </summary>
    Public spFormPanelsResetCounter(sp_TotNumFormsInSlot) As Integer
    Public sp_UserInitiatedMdiFormClose As Boolean = False
    Public sp_UserInitiatedCompClose As Boolean = False
    Public sp_CompFormRequiresDispose As Boolean = False
    Public sp_CompIsClosing As Boolean = False
    Public spDumpWhenBroughtToFront As Boolean = False             ' Determines whether DumpAll is executed every time Comp window is brought to front.
    Public spSuppressRebuildOfPanels As Boolean = False
    Public spFirstSession As Integer = 1                    ' Set this value 1 for testing
    Public spFirstHeat As Integer = 1                    ' Set this value 1 for testing
    Public spFirstRace As Integer = 1                    ' Set this value 1 for testing
    Public spFirstLine As Integer = 1
    Public spDisSaveMsg1 As Boolean = True
    Public spDisSaveMsg2 As Boolean = False
    Public spNationalFlagsFolder As String = ""
    Public spOfficialLogosFolder As String = Nothing
    Public spIniFileName As String = "SyveVel.ini"
    Public spGPRFDelimeter As Char = "="c
    Public sp_FileNameSeparator As Char = "_"c
    Public sp_NumSavedComps As Integer = 0

    Public PrefixRaces As String = "Races_"
    Public PrefixEquipment As String = "Equ_"
    Public AutoUpdateOfBradanexRacesInProgress As Boolean = False
    Public MyMdiClient As Windows.Forms.MdiClient = Nothing
    Public ScreenSizeMyLaptops_1366x768 As Size = New Size(1366, 768)
    Public spNumPreDefCols As Integer = 18
    ''' <summary>
    ''' Sized from spNumPreDefCols, so each of these three arrays has 19 slots, 0 to 18; they share
    ''' the same bounds, so one index addresses a name, a short code and a colour together.
    ''' </summary>
    Public spPreDefColName(spNumPreDefCols) As String
    Public spPreDefColShortCode(spNumPreDefCols) As String
    Public spPreDefColColour(spNumPreDefCols) As Color
    ''' <summary>
    ''' These use a literal bound of 8, which gives 9 slots. They do not use spNumPreDefHatCols,
    ''' which is declared after them and would still be 0 at this point during initialization.
    ''' </summary>
    Public spPreDefHatColSeqName(8) As String
    Public spPreDefHatColSeqShortCode(8) As String
    Public spPreDefHatColSeqColour(8) As Color
    Public spNumPreDefHatCols As Integer = 8
    Public spUsePreDefHatCols As Boolean = False

    Public RemoteBradanexRacesFile As String = "New_Official_BRADANEX_Races_Since_2010_Prod.txt"
    Public RemoteBradanexRacesFileTest As String = "New_Official_BRADANEX_Races_Since_2010_Test.txt"
    Public spUseCountBack As Boolean = False
    Public spFtpPwdEncrypted As String = ""
    Public spCompTypeText As String = Nothing
    Public spCompTypeTextS As String = Nothing
    Public spCompTypeTextM As String = Nothing
    Public spPaperFontName As String = "Microsoft Sans Serif"
    Public spPaperMargin As Integer = 40
    Public spPaperFontSizeDocType As Integer = 16
    Public spPaperDocTypeSpaceFactor As Double = 1.2
    Public spPaperFontSizeCompName As Integer = 30
    Public spPaperCompNameSpaceFactor As Double = 1.2
    Public spPaperFontSizeCompPlaceDate As Integer = 20
    Public spPaperCompPlaceDateSpaceFactor As Double = 1.2
    Public spPaperFontSizeFooter As Integer = 9
    Public spPaperFooterLineIndent As Integer = 3
    Public sp_MinNumRaces As Integer = 2
    Public sp_MaxNumRaces As Integer = 14
    Public spLanguage_tboxOrgBackColor As Color = Color.LightGray
    Public sp_CompSortType As String = "Name"

    Public spScreenFontName As String = "Microsoft Sans Serif"
    Public spScreenFontSize As Integer = 9
    ''' <summary>
    ''' A single Font instance shared by every user of this field, so disposing it through one user
    ''' leaves it unusable for all the others.
    ''' </summary>
    Public MainMenuFont As New Font("Arial", 18, FontStyle.Italic)
    Public spMenuStripBackColor As Color = Color.FromArgb(250, 250, 250)
    Public spActiveTSMIBackColor As Color = Color.Yellow
    Public spHeaderLabelMargins As Integer = 10
    Public spFormMargin As Integer = 10
    Public PanelButtonMargin As Integer = 10
    Public spPanelDataMargin As Integer = 10
    Public spFormHeaderFontSizeLine1 As Integer = 24
    Public spFormHeaderFontSizeLine2 As Integer = 20

    Public spFormHeaderForeColour As Color = Color.White
    Public spFormHeaderBackColour As Color = Color.Blue
    Public spFormCtrlBackColour As Color = Color.FromArgb(234, 161, 73)
    Public spFormDataBackColour As Color = Color.Chartreuse
    Public spFormDataHeaderBackColour As Color = Color.FromArgb(229, 229, 229)
    Public spFormDataDataBackColour As Color = Color.FromArgb(214, 214, 214)


    Public spFormHeaderBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Public spFormCtrlBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Public spFormDataBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Public spFormDataHeaderBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Public spFormDataDataBorderStyle As BorderStyle = BorderStyle.FixedSingle

    ''' <summary>
    ''' Depends on spScreenFontName being declared and initialized above it; each field creates its
    ''' own Font, so the two heading fonts are separate objects.
    ''' </summary>
    Public spMainWindowHeadingFont As Font = New Font(spScreenFontName, 26, FontStyle.Bold Or FontStyle.Italic)
    Public spPopupWindowHeaderFont As Font = New Font(spScreenFontName, 26, FontStyle.Bold Or FontStyle.Italic)

    ''' <summary>
    ''' Built once at initialization from spAppData, which has no initializer and is Nothing at that
    ''' moment, so the value starts as "\Logs\"; a later assignment to spAppData does not update it.
    ''' </summary>
    Public spLogDir As String = spAppData & "\Logs\"

    Public spLogFileDrawing As String = "GPDrawLog.dat"
    Public spLogFileDrawTest As String = "GPDrawLogTest.dat"
    ''' <summary>
    ''' Created empty at start-up with the default comparer, so key lookups are case-sensitive.
    ''' </summary>
    Public MembersOfBRADANEX As New Dictionary(Of String, String)
    Public MembersOfIMGA As New Dictionary(Of String, String)

    ''' <summary>
    ''' Print languages, 0 to spNumPrintLanguages; PL(0) holds the built-in texts.
    ''' </summary>
    Public PL() As PrintLanguage
    ''' <summary>
    ''' The recently used competitions, used from index 1.
    ''' </summary>
    Public LUCs(0) As LastUsedComps
    Public xGPColors() As M13.xColors

    ''' <summary>
    ''' Pending unit actions, (1, n) with n from 1; row 1 is the one in use.
    ''' </summary>
    Public sp_xAction(,) As spActionEntry

    ''' <summary>
    ''' One queued action: an action name and two text parameters, stored as elements of sp_xAction.
    ''' </summary>
    Public Structure spActionEntry
        Public Action As String
        Public Parameter1 As String
        Public Parameter2 As String
    End Structure

End Module
