' Builds and maintains the dynamic parts of the start form's menus: the numbered list of recently
' used competitions in the M0 drop-down, the screen-language choices and the print-language
' choices, plus a few test helpers. The recent list is held in the 1-based LUCs array, and each
' rebuild removes the old numbered items by their names "1".."n" before reinserting them, so the
' array and the menu must stay in step between calls. Language and print-language items carry
' their key in the item Name, which shared click handlers read back to load a language or to open
' the single frm_Plgu screen held in FC6. The coordinate dumps and the draw dump do nothing unless
' tpAutoTest is set.
Imports System.IO
Imports System.Reflection
Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' list throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

#Region "V1) Main Screen development Routines (not for distribution)"
#Region "V1.1) Main Menu Handling & Initiation"


    ''' <summary>
    ''' Rebuilds the recent-competition entries in the M0 drop-down from LUCs, optionally first
    ''' putting the current competition at the top ("InsertNewEntryAtTop") or refreshing the top
    ''' entry ("RenameTopEntry"); any other action string just redraws the existing list.
    ''' </summary>
    Public Sub Create_LUC_MenuItems2(ByVal LUCaction As String)

        Dim NumberOfMenuItemsToAdd As Integer

        Dim M0 As System.Windows.Forms.ToolStripMenuItem = Me.M0 'Menu strip

        Dim xNCID As String = "" 'Competition
        Dim xNCN As String = ""
        Dim xNCP As String = ""
        Dim xNCD As String = ""

        Try
            ' LUCs is used from index 1, so the item count is Length - 1; if reading the length
            ' fails (for example LUCs was never created) the count falls back to 0.
            NumberOfMenuItemsToAdd = LUCs.Length - 1
        Catch ex As Exception
            NumberOfMenuItemsToAdd = 0
        End Try

        '1) First remove:  1) the preceding seperator...

        Dim LUC_before_separator As ToolStripSeparator = CType(M0.DropDownItems("tss_BeforeFileLUCs"), ToolStripSeparator)
        M0.DropDownItems.Remove(LUC_before_separator)

        '2) Second remove all the existing LUCs
        Dim iLUC As Integer
        Dim iMI As Integer
        Dim VI As Integer
        Dim tmi As ToolStripMenuItem


        ' The items were named by their position when added in the last rebuild, so each is found
        ' again by the name CStr(iLUC); this relies on the menu still matching the current LUCs
        ' length.
        For iLUC = 1 To NumberOfMenuItemsToAdd
            tmi = CType(M0.DropDownItems(CStr(iLUC)), ToolStripMenuItem)
            iMI = M0.DropDownItems.IndexOf(tmi)
            M0.DropDownItems.Remove(tmi)
        Next

        '3) Insert new entry at top if necessary
        If LUCaction = "InsertNewEntryAtTop" Then
            ' Example: with four entries the array grows to index 5, entries 1..4 move to 2..5,
            ' and slot 1 gets the current competition.
            NumberOfMenuItemsToAdd = NumberOfMenuItemsToAdd + 1 'Add an extra one


            'Shift them all down
            ReDim Preserve LUCs(NumberOfMenuItemsToAdd) 'Increase size of array
            ' The shift runs from the bottom up so no entry is overwritten before it has been
            ' copied.
            For iLUC = NumberOfMenuItemsToAdd To 2 Step -1
                LUCs(iLUC) = LUCs(iLUC - 1)  'Shift all down
            Next

            LUCs(1) = New LastUsedComps

            If spDevelopmentPhase And sp_CompFileName = "" Then
                MsgBox("Invalid call 2 in progres")
            End If

            'Get New sp_CompID 
            xFindCompInfoFromCompName(xNCID, sp_CompFileName, xNCN, xNCP, xNCD)
            ' The ID is taken from sp_CompID, while name, place and date come from the lookup by
            ' sp_CompFileName.
            LUCs(1).CompID = sp_CompID
            LUCs(1).CompName = xNCN
            LUCs(1).CompPlace = xNCP
            LUCs(1).CompDate = xNCD

        End If

        'Rename the top entry... this would occur if an existing competition is renmaed
        If LUCaction = "RenameTopEntry" Then

            If spDevelopmentPhase And sp_CompFileName = "" Then
                MsgBox("Invalid call 3 in progres")
            End If

            xFindCompInfoFromCompName(xNCID, sp_CompFileName, xNCN, xNCP, xNCD)
            LUCs(1).CompID = sp_CompID
            LUCs(1).CompName = xNCN
            LUCs(1).CompPlace = xNCP
            LUCs(1).CompDate = xNCD

        End If

        'Now delete any double ups on the list (may not be any of them, so may not remove any

        For iLUC = 2 To NumberOfMenuItemsToAdd
            ' Only the top entry is compared against the rest, and only its first duplicate is
            ' removed before leaving the loop; e.g. if entries 1 and 3 share an ID, entry 4 moves
            ' to 3 and the count drops by one.
            If LUCs(1).CompID = LUCs(iLUC).CompID Then
                'They are the same! remove the lower one
                For VI = iLUC To NumberOfMenuItemsToAdd - 1
                    LUCs(VI) = LUCs(VI + 1)
                Next
                NumberOfMenuItemsToAdd = NumberOfMenuItemsToAdd - 1 'Redim the luc array
                ReDim Preserve LUCs(NumberOfMenuItemsToAdd)
                Exit For
            End If
        Next


        '4) Delete any exrta LLUCs down to 6
        If NumberOfMenuItemsToAdd > 6 Then
            ' The list is capped at six entries; ReDim Preserve drops everything beyond index 6.
            NumberOfMenuItemsToAdd = 6
            ReDim Preserve LUCs(NumberOfMenuItemsToAdd)
        End If


        '5) Put all LUCs back
        iMI = M0.DropDownItems.IndexOf(tss_BeforeFileExit)

        ' The separator is recreated only when there is something to show, and it takes the name
        ' that step 1 looks up on the next rebuild.
        If NumberOfMenuItemsToAdd > 0 Then
            Dim TSS2 As New ToolStripSeparator
            TSS2.Name = "tss_BeforeFileLUCs" 'Dynamic screen (add after the existing LUCs
            M0.DropDownItems.Insert(iMI, TSS2)
        End If

        '5c) Put LUCs back in
        Dim LUC_string As String
        Dim tmi2 As System.Windows.Forms.ToolStripMenuItem

        For iLUC = 1 To NumberOfMenuItemsToAdd
            LUC_string = LUCs(iLUC).CompName 'With the first char as a hot key

            ' The caption is the position plus the competition name, e.g. "1. " followed by the
            ' name; all items share Handler_LUCMenuItem_Click.
            tmi2 = New System.Windows.Forms.ToolStripMenuItem(CStr(iLUC) & ". " & LUC_string, Nothing, New System.EventHandler(AddressOf Handler_LUCMenuItem_Click))
            tmi2.Name = CStr(iLUC)

            ' Items go at iMI + 1, iMI + 2 and so on, i.e. directly after the new separator and
            ' before tss_BeforeFileExit.
            M0.DropDownItems.Insert(iMI + iLUC, tmi2)

        Next

    End Sub

    ''' <summary>
    ''' Returns the file name for a competition whose file name starts with the given CompID, or ""
    ''' when the folder cannot be read or nothing matches.
    ''' </summary>
    Private Function xFindCompFileName(ByVal CompID As String) As String
        Dim f1 As String
        Dim cnt As Integer
        Dim iFN As Integer

        Dim sFileName As String

        'Do Not use Call_LogActiveSub2 here

        sFileName = ""
        Dim sa() As String
        Try
            sa = System.IO.Directory.GetFiles(spCompFolder)
        Catch ex As Exception
            MsgBox("Unable to read any Competitions!")
            GoTo L1
        End Try

        For iFN = 0 To sa.Length - 1

            ' The CompID is compared with the first 21 characters of the file name, so an ID of
            ' another length never matches.
            f1 = Strings.Left(M4.FindFileName(sa(iFN), False), 21)
            If CompID = f1 Then
                cnt = cnt + 1
                ' When several files match, each match overwrites the previous one, so the result
                ' is the last match in the order GetFiles returned them.
                sFileName = FindFileName(sa(iFN), False) 'find short file name   

            End If

        Next

        If cnt = 0 Then
            Dim mResponse As Integer
            mResponse = MessageBox.Show("Could not find Competition with CompID = " & CompID & "!", "Competition not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If cnt > 1 Then
            Dim mResponse As Integer
            mResponse = MessageBox.Show("WARNING!! More than one Competition with CompID = " & CompID & " was found! Last one used", "Multiple Competitions found", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        If sp_FormsTest Then
            LogActiveSub2(MethodBase.GetCurrentMethod.DeclaringType.Name, MethodBase.GetCurrentMethod.Name, False, "", True, sFileName)
        End If

' The folder-read failure jumps here, skipping the search and the log call, so the result stays
' "".
L1:
        xFindCompFileName = sFileName

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ExitSyveVel.Click
        ' Ends the whole application, not just this form.
        Application.Exit()
    End Sub

    Private Sub TestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_Test.Click


    End Sub

    ''' <summary>
    ''' Writes the horizontal position of each top-level menu item plus 30 to a fixed test file, one
    ''' value per line.
    ''' </summary>
    Sub DumpMainMenuCoordinates()

        If tpAutoTest = False Then Exit Sub

        Using writer As System.IO.StreamWriter = New System.IO.StreamWriter("D:\AutoTestTemp\MainMenuCoordinates.txt")

            writer.WriteLine(CStr(Me.tsmi1.Bounds.Location.X + 30))
            writer.WriteLine(CStr(Me.tsmi2.Bounds.Location.X + 30))
            writer.WriteLine(CStr(Me.tsmi3.Bounds.Location.X + 30))
            writer.WriteLine(CStr(Me.tsmi4.Bounds.Location.X + 30))
            writer.WriteLine(CStr(Me.tsmi5.Bounds.Location.X + 30))
            writer.WriteLine(CStr(Me.tsmi6.Bounds.Location.X + 30))
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine(CStr(Me.tsmi_M10.Bounds.Location.X + 30))
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()
            writer.WriteLine()

            writer.WriteLine(CStr(Me.tsmi_M8.Bounds.Location.X + 30))
            writer.WriteLine(CStr(Me.tsmi_Exit.Bounds.Location.X + 30))

        End Using
    End Sub

    ''' <summary>
    ''' Writes one fixed-width line per top-level menu: caption in columns 1-70, X + 30 padded to
    ''' columns 71-80, then Y + 42.
    ''' </summary>
    Sub DumpMainMenuCoordinatesOLD()
        Dim x1 As String

        If tpAutoTest = False Then Exit Sub

        Using writer As System.IO.StreamWriter = New System.IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesForm00.txt")

            x1 = "File"
            x1 = x1.PadRight(70, " "c)
            ' Example: "File" padded to 70 characters, then an X of 5 gives "35" padded to ten
            ' characters, then the Y value plus 42.
            x1 = Strings.Left(x1, 70) & CStr(Me.M0.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.M0.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "Competition"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi1.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi1.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "Races"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi2.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi2.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "TPIs"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi3.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi3.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "The Draw"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi4.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi4.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "Finals"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi5.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi5.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "Score Sheets"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi6.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi6.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "Additional Documents"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi_M10.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi_M10.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "Help"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi_M8.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi_M8.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

            x1 = "Exit"
            x1 = x1.PadRight(70, " "c)
            x1 = Strings.Left(x1, 70) & CStr(Me.tsmi_Exit.Bounds.Location.X + 30).PadRight(10, " "c)
            x1 = Strings.Left(x1, 80) & CStr(Me.tsmi_Exit.Bounds.Location.Y + 42)
            writer.WriteLine(x1)

        End Using

    End Sub

    Private Sub DumpDrawuidToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DumpDrawuidToolStripMenuItem.Click
        Dim iDay As Integer
        Dim iHeat As Integer
        Dim iLine As Integer
        Dim s1 As String

        If tpAutoTest = False Then Exit Sub

        ' Walks every session, heat and line (all 1-based) and joins every draw entry with " - "
        ' into one string for a single message box.
        For iDay = 1 To Comp.TotNumSessions()
            For iHeat = 1 To Comp.NumHeats(iDay)
                For iLine = 1 To Comp.MaxNumLines()
                    ' s1 starts as Nothing, which VB concatenation treats as an empty string on
                    ' the first pass.
                    s1 = s1 & Comp.Draw(iDay, iHeat, iLine) & " - "
                Next
            Next
        Next
        MsgBox(s1)

    End Sub
    Private Sub tsmi_CreateNewLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_CreateNewPrintLanguage.Click

    End Sub


    Public Sub Handler_LanguageMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The clicked item's Name is the language key set in Create_LanguageMenuItems.
        Dim cTSMI As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Dim tempsa As String

        tempsa = cTSMI.Name()
        ' The built-in default item is the only one that passes True to ReadLanguageFile; every
        ' other item passes its file name with False.
        If tempsa = "tsmi_DefaultEnglish" Then
            ReadLanguageFile(tempsa, True)
        Else
            ReadLanguageFile(tempsa, False)
        End If

    End Sub

    ''' <summary>
    ''' Adds a default English entry followed by one entry per file in spLanguageFolder, in the
    ''' order GetFiles returns them, all wired to Handler_LanguageMenuItem_Click.
    ''' </summary>
    Private Sub Create_LanguageMenuItems()
        Dim iLanguage As Integer
        Dim LanguageName As String
        Dim LanguageFile As String
        Dim LanguageFiles() As String

        LanguageFiles = IO.Directory.GetFiles(spLanguageFolder)
        Dim numLanguages As Integer = LanguageFiles.Length

        Dim M0 As System.Windows.Forms.ToolStripMenuItem = Me.tsmi_ChooseLanguage

        Dim tmi As System.Windows.Forms.ToolStripMenuItem
        tmi = New System.Windows.Forms.ToolStripMenuItem("Deafault English", Nothing, New System.EventHandler(AddressOf Handler_LanguageMenuItem_Click))
        tmi.Name = "tsmi_DefaultEnglish"
        M0.DropDownItems.Add(tmi)

        For iLanguage = 0 To numLanguages - 1
            ' The visible caption uses FindFileName with True, while the Name, which the click
            ' handler passes to ReadLanguageFile, uses FindFileName with False.
            LanguageName = FindFileName(LanguageFiles(iLanguage), True)
            LanguageFile = FindFileName(LanguageFiles(iLanguage), False)
            tmi = New System.Windows.Forms.ToolStripMenuItem(LanguageName, Nothing, New System.EventHandler(AddressOf Handler_LanguageMenuItem_Click))
            tmi.Name = LanguageFile
            M0.DropDownItems.Add(tmi)
        Next

    End Sub

    Private Sub tsmi_CreateNewPrintLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_CreateNewPrintLanguage.Click

        ' FC6 holds at most one frm_Plgu screen; a second request reuses it instead of opening
        ' another.
        If FC6 Is Nothing Then
            FC6 = New frm_Plgu
            FC6.MdiParent = Me
            FC6.Text = "PL"
            FC6.AccessibleDescription = "" 'Blank = blank new language
            FC6.WindowState = System.Windows.Forms.FormWindowState.Maximized
            FC6.Show()
        Else
            FC6.WindowState = System.Windows.Forms.FormWindowState.Maximized
            FC6.BringToFront()
            ' FC6 can hold a screen whose Text is not "PL", and in that case the user is asked to
            ' close it first.
            If FC6.Text <> "PL" Then
                MsgBox("Please close this Config Screen before opening another!")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the print-language screen for the clicked language, passed as the item's Name through
    ''' AccessibleDescription.
    ''' </summary>
    Public Sub Handler_PrintLanguageMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctmi As ToolStripMenuItem
        ctmi = CType(sender, ToolStripMenuItem)

        If FC6 Is Nothing Then
            FC6 = New frm_Plgu
            FC6.MdiParent = Me
            FC6.Text = "PL"
            FC6.AccessibleDescription = ctmi.Name
            FC6.WindowState = System.Windows.Forms.FormWindowState.Maximized
            FC6.Show()
        Else
            FC6.WindowState = System.Windows.Forms.FormWindowState.Maximized
            FC6.BringToFront()
            If FC6.Text <> "PL" Then
                MsgBox("Please close this Config Screen before opening another!")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads every print-language file into PL and adds one menu entry for each under
    ''' tsmi_ConfPrintLanguages.
    ''' </summary>
    Private Sub Create_PrintLanguageMenuItems()
        Dim iL As Integer
        Dim ctmi As System.Windows.Forms.ToolStripMenuItem
        Dim sa() As String

        sa = IO.Directory.GetFiles(spPrintLanguageFolder)
        ' Sorting fixes the numbering: e.g. two files sort to PL(1) and PL(2), and their menu
        ' items are named "1" and "2".
        Array.Sort(sa)
        spNumPrintLanguages = sa.Length
        ReDim Preserve PL(spNumPrintLanguages)
        ' Slot 0 stays an empty PrintLanguage, so file i - 1 fills slot i.
        PL(0) = New PrintLanguage
        For iL = 1 To spNumPrintLanguages 'Don't treat basic as a language
            PL(iL) = New PrintLanguage
            PL(iL).LanguageName = FindFileName(sa(iL - 1), True)
            ReadPrintLanguageFile(PL(iL).LanguageName, iL)

        Next

        ctmi = Me.tsmi_ConfPrintLanguages
        For iL = 1 To spNumPrintLanguages 'Don't treat basic as a language
            Dim tsmi2 As New System.Windows.Forms.ToolStripMenuItem(PL(iL).LanguageName, Nothing, New System.EventHandler(AddressOf Handler_PrintLanguageMenuItem_Click))
            tsmi2.Name = CStr(iL) 'Number for printing

            ctmi.DropDownItems.Add(tsmi2)
        Next

        ' ReDim without Preserve recreates spUseThisLanguage with indexes 0..spNumPrintLanguages,
        ' discarding any earlier values.
        ReDim spUseThisLanguage(spNumPrintLanguages)


    End Sub

    Private Sub M0_ConfEquip_Int_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M0_ConfEquip_Int.Click

        ' This menu item only shows a message and performs no action.
        MsgBox("Do Not Use")

    End Sub


    Private Sub frm_Start_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If tpAutoTest Then
        End If

    End Sub

#End Region

#End Region
End Class
