Partial Class frm_Start
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tbox_DoNotUse = New System.Windows.Forms.TextBox
        Me.lbl_Info0vrf = New System.Windows.Forms.Label
        Me.lbl_Info6 = New System.Windows.Forms.Label
        Me.lbl_Info5 = New System.Windows.Forms.Label
        Me.lbl_Info4 = New System.Windows.Forms.Label
        Me.lbl_Info3 = New System.Windows.Forms.Label
        Me.lbl_Info0 = New System.Windows.Forms.Label
        Me.lbl_Info2 = New System.Windows.Forms.Label
        Me.lbl_Info1 = New System.Windows.Forms.Label
        Me.mnst_MainMenu = New System.Windows.Forms.MenuStrip
        Me.M0 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_FileCreateNewComp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_FileOpenComp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_FileCloseComp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_DeleteFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_DeleteComps = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_DeleteRaceLists = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ImportCompetition = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ExportCompetition = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.M0_ConfigureRaces = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_RaceInt = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceIntInd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceIntPair = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceIntTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_RaceDom = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceDomInd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceDomPair = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceDomTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_RaceCust = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceCustInd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceCustPair = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRaceCustTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_RacePony = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRacePonyInd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRacePonyPair = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfRacePonyTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.M0_ConfigureEquipmentLayout = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutInt = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutIntInd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutIntPair = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutIntTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutDom = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutDomInd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutDomPair = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutDomTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutCust = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutCustInd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutCustPair = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutCustTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutPony = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutPonyInd = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutPonyPair = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_EquLayoutPonyTeam = New System.Windows.Forms.ToolStripMenuItem
        Me.M0_ConfCols = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfHatColSeq = New System.Windows.Forms.ToolStripMenuItem
        Me.PreDefCols = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfigureLogos = New System.Windows.Forms.ToolStripMenuItem
        Me.DefaultLogosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_LogosThisCompOnly = New System.Windows.Forms.ToolStripMenuItem
        Me.CinfigureEquipmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.M0_ConfEquip_Int = New System.Windows.Forms.ToolStripMenuItem
        Me.M0_ConfEquip_Dom = New System.Windows.Forms.ToolStripMenuItem
        Me.M0_ConfEquip_Pony = New System.Windows.Forms.ToolStripMenuItem
        Me.M0_GlobalParameters = New System.Windows.Forms.ToolStripMenuItem
        Me.UpgradeFromV3V4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ShowPrintedDocuments = New System.Windows.Forms.ToolStripMenuItem
        Me.ForAllCompetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThisCompetitionOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_ConfLanguages = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateNewLanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ChooseLanguage = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_LguComp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_LguRaces = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_ConfPrintLanguages = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_CreateNewPrintLanguage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_File_Backup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_File_Restore = New System.Windows.Forms.ToolStripMenuItem
        Me.tss_BeforeFileExit = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_File_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.FileMaintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_M1_Export = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_M1_Import = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi2 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi3 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi4 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi5 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi6 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_M10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_M11 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_M12 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_M13 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_M14 = New System.Windows.Forms.ToolStripMenuItem
        Me.AllPrintoutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_M8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewDocumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_UserDocWord = New System.Windows.Forms.ToolStripMenuItem
        Me.InstallationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NETFrameworkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewDocumentationPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_UserDocPDF = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_InstalPDF = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_FrameworkPDF = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewPresentationPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutSyveVelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_Licence = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_README = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_Test = New System.Windows.Forms.ToolStripMenuItem
        Me.DumpDrawuidToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.bgw_DownloadNewestVersion = New System.ComponentModel.BackgroundWorker
        Me.ofd_ImportComp = New System.Windows.Forms.OpenFileDialog
        Me.fbd_ExportComp = New System.Windows.Forms.FolderBrowserDialog
        Me.tmr_COCBlink = New System.Windows.Forms.Timer(Me.components)
        Me.btn_ExitSyveVel = New System.Windows.Forms.Button
        Me.mnst_MainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbox_DoNotUse
        '
        Me.tbox_DoNotUse.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_DoNotUse.ForeColor = System.Drawing.Color.Red
        Me.tbox_DoNotUse.Location = New System.Drawing.Point(74, 232)
        Me.tbox_DoNotUse.Name = "tbox_DoNotUse"
        Me.tbox_DoNotUse.ReadOnly = True
        Me.tbox_DoNotUse.Size = New System.Drawing.Size(737, 35)
        Me.tbox_DoNotUse.TabIndex = 27
        Me.tbox_DoNotUse.TabStop = False
        Me.tbox_DoNotUse.Text = "This is a Development Version, Use for testing purpose only!"
        Me.tbox_DoNotUse.Visible = False
        '
        'lbl_Info0vrf
        '
        Me.lbl_Info0vrf.AutoSize = True
        Me.lbl_Info0vrf.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info0vrf.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info0vrf.Location = New System.Drawing.Point(692, 172)
        Me.lbl_Info0vrf.Name = "lbl_Info0vrf"
        Me.lbl_Info0vrf.Size = New System.Drawing.Size(32, 24)
        Me.lbl_Info0vrf.TabIndex = 26
        Me.lbl_Info0vrf.Text = "vrf"
        Me.lbl_Info0vrf.Visible = False
        '
        'lbl_Info6
        '
        Me.lbl_Info6.AutoSize = True
        Me.lbl_Info6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info6.Location = New System.Drawing.Point(70, 479)
        Me.lbl_Info6.Name = "lbl_Info6"
        Me.lbl_Info6.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info6.TabIndex = 25
        Me.lbl_Info6.Text = "..................."
        Me.lbl_Info6.Visible = False
        '
        'lbl_Info5
        '
        Me.lbl_Info5.AutoSize = True
        Me.lbl_Info5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info5.Location = New System.Drawing.Point(70, 424)
        Me.lbl_Info5.Name = "lbl_Info5"
        Me.lbl_Info5.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info5.TabIndex = 24
        Me.lbl_Info5.Text = "..................."
        Me.lbl_Info5.Visible = False
        '
        'lbl_Info4
        '
        Me.lbl_Info4.AutoSize = True
        Me.lbl_Info4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info4.Location = New System.Drawing.Point(70, 375)
        Me.lbl_Info4.Name = "lbl_Info4"
        Me.lbl_Info4.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info4.TabIndex = 23
        Me.lbl_Info4.Text = "..................."
        Me.lbl_Info4.Visible = False
        '
        'lbl_Info3
        '
        Me.lbl_Info3.AutoSize = True
        Me.lbl_Info3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info3.Location = New System.Drawing.Point(70, 323)
        Me.lbl_Info3.Name = "lbl_Info3"
        Me.lbl_Info3.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info3.TabIndex = 22
        Me.lbl_Info3.Text = "..................."
        Me.lbl_Info3.Visible = False
        '
        'lbl_Info0
        '
        Me.lbl_Info0.AutoSize = True
        Me.lbl_Info0.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info0.Font = New System.Drawing.Font("Microsoft Sans Serif", 40.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info0.Location = New System.Drawing.Point(73, 133)
        Me.lbl_Info0.Name = "lbl_Info0"
        Me.lbl_Info0.Size = New System.Drawing.Size(603, 63)
        Me.lbl_Info0.TabIndex = 21
        Me.lbl_Info0.Text = "Welcome to SyveVel"
        Me.lbl_Info0.Visible = False
        '
        'lbl_Info2
        '
        Me.lbl_Info2.AutoSize = True
        Me.lbl_Info2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info2.Location = New System.Drawing.Point(70, 270)
        Me.lbl_Info2.Name = "lbl_Info2"
        Me.lbl_Info2.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info2.TabIndex = 20
        Me.lbl_Info2.Text = "..................."
        Me.lbl_Info2.Visible = False
        '
        'lbl_Info1
        '
        Me.lbl_Info1.AutoSize = True
        Me.lbl_Info1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info1.Location = New System.Drawing.Point(70, 219)
        Me.lbl_Info1.Name = "lbl_Info1"
        Me.lbl_Info1.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info1.TabIndex = 19
        Me.lbl_Info1.Text = "..................."
        Me.lbl_Info1.Visible = False
        '
        'mnst_MainMenu
        '
        Me.mnst_MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M0, Me.tsmi1, Me.tsmi2, Me.tsmi3, Me.tsmi4, Me.tsmi5, Me.tsmi6, Me.tsmi_M10, Me.AllPrintoutsToolStripMenuItem, Me.tsmi_M8, Me.tsmi_Exit, Me.tsmi_Test})
        Me.mnst_MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnst_MainMenu.Name = "mnst_MainMenu"
        Me.mnst_MainMenu.Size = New System.Drawing.Size(1142, 24)
        Me.mnst_MainMenu.TabIndex = 30
        Me.mnst_MainMenu.Text = "MenuStrip1"
        '
        'M0
        '
        Me.M0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_FileCreateNewComp, Me.tsmi_FileOpenComp, Me.tsmi_FileCloseComp, Me.tsmi_DeleteFiles, Me.ImportExportToolStripMenuItem, Me.ToolStripSeparator1, Me.M0_ConfigureRaces, Me.M0_ConfigureEquipmentLayout, Me.M0_ConfCols, Me.tsmi_ConfigureLogos, Me.CinfigureEquipmentToolStripMenuItem, Me.M0_GlobalParameters, Me.UpgradeFromV3V4ToolStripMenuItem, Me.tsmi_ShowPrintedDocuments, Me.ToolStripSeparator4, Me.tsmi_ConfLanguages, Me.tsmi_ConfPrintLanguages, Me.mnu_File_Backup, Me.mnu_File_Restore, Me.tss_BeforeFileExit, Me.mnu_File_Exit, Me.FileMaintToolStripMenuItem})
        Me.M0.Name = "M0"
        Me.M0.Size = New System.Drawing.Size(37, 20)
        Me.M0.Text = "File"
        '
        'tsmi_FileCreateNewComp
        '
        Me.tsmi_FileCreateNewComp.Name = "tsmi_FileCreateNewComp"
        Me.tsmi_FileCreateNewComp.Size = New System.Drawing.Size(227, 22)
        Me.tsmi_FileCreateNewComp.Text = "Create New Competition"
        '
        'tsmi_FileOpenComp
        '
        Me.tsmi_FileOpenComp.Name = "tsmi_FileOpenComp"
        Me.tsmi_FileOpenComp.Size = New System.Drawing.Size(227, 22)
        Me.tsmi_FileOpenComp.Text = "Open Competition"
        '
        'tsmi_FileCloseComp
        '
        Me.tsmi_FileCloseComp.Name = "tsmi_FileCloseComp"
        Me.tsmi_FileCloseComp.Size = New System.Drawing.Size(227, 22)
        Me.tsmi_FileCloseComp.Text = "Close Competition"
        '
        'tsmi_DeleteFiles
        '
        Me.tsmi_DeleteFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_DeleteComps, Me.tsmi_DeleteRaceLists})
        Me.tsmi_DeleteFiles.Name = "tsmi_DeleteFiles"
        Me.tsmi_DeleteFiles.Size = New System.Drawing.Size(227, 22)
        Me.tsmi_DeleteFiles.Text = "Delete Files"
        '
        'tsmi_DeleteComps
        '
        Me.tsmi_DeleteComps.Name = "tsmi_DeleteComps"
        Me.tsmi_DeleteComps.Size = New System.Drawing.Size(182, 22)
        Me.tsmi_DeleteComps.Text = "Delete Competitions"
        '
        'tsmi_DeleteRaceLists
        '
        Me.tsmi_DeleteRaceLists.Name = "tsmi_DeleteRaceLists"
        Me.tsmi_DeleteRaceLists.Size = New System.Drawing.Size(182, 22)
        Me.tsmi_DeleteRaceLists.Text = "Delete Race Lists"
        '
        'ImportExportToolStripMenuItem
        '
        Me.ImportExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_ImportCompetition, Me.tsmi_ExportCompetition})
        Me.ImportExportToolStripMenuItem.Name = "ImportExportToolStripMenuItem"
        Me.ImportExportToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ImportExportToolStripMenuItem.Text = "Import / Export"
        '
        'tsmi_ImportCompetition
        '
        Me.tsmi_ImportCompetition.Name = "tsmi_ImportCompetition"
        Me.tsmi_ImportCompetition.Size = New System.Drawing.Size(199, 22)
        Me.tsmi_ImportCompetition.Text = "Import a Competition"
        '
        'tsmi_ExportCompetition
        '
        Me.tsmi_ExportCompetition.Name = "tsmi_ExportCompetition"
        Me.tsmi_ExportCompetition.Size = New System.Drawing.Size(199, 22)
        Me.tsmi_ExportCompetition.Text = "Export this Competition"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(224, 6)
        '
        'M0_ConfigureRaces
        '
        Me.M0_ConfigureRaces.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_RaceInt, Me.tsmi_RaceDom, Me.tsmi_RaceCust, Me.tsmi_RacePony})
        Me.M0_ConfigureRaces.Name = "M0_ConfigureRaces"
        Me.M0_ConfigureRaces.Size = New System.Drawing.Size(227, 22)
        Me.M0_ConfigureRaces.Text = "Configure Races"
        '
        'tsmi_RaceInt
        '
        Me.tsmi_RaceInt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_ConfRaceIntInd, Me.tsmi_ConfRaceIntPair, Me.tsmi_ConfRaceIntTeam})
        Me.tsmi_RaceInt.Name = "tsmi_RaceInt"
        Me.tsmi_RaceInt.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_RaceInt.Text = "International"
        '
        'tsmi_ConfRaceIntInd
        '
        Me.tsmi_ConfRaceIntInd.Name = "tsmi_ConfRaceIntInd"
        Me.tsmi_ConfRaceIntInd.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceIntInd.Text = "Individual"
        '
        'tsmi_ConfRaceIntPair
        '
        Me.tsmi_ConfRaceIntPair.Name = "tsmi_ConfRaceIntPair"
        Me.tsmi_ConfRaceIntPair.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceIntPair.Text = "Pair"
        '
        'tsmi_ConfRaceIntTeam
        '
        Me.tsmi_ConfRaceIntTeam.Name = "tsmi_ConfRaceIntTeam"
        Me.tsmi_ConfRaceIntTeam.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceIntTeam.Text = "Team"
        '
        'tsmi_RaceDom
        '
        Me.tsmi_RaceDom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_ConfRaceDomInd, Me.tsmi_ConfRaceDomPair, Me.tsmi_ConfRaceDomTeam})
        Me.tsmi_RaceDom.Name = "tsmi_RaceDom"
        Me.tsmi_RaceDom.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_RaceDom.Text = "Domestic"
        '
        'tsmi_ConfRaceDomInd
        '
        Me.tsmi_ConfRaceDomInd.Name = "tsmi_ConfRaceDomInd"
        Me.tsmi_ConfRaceDomInd.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceDomInd.Text = "Individual"
        '
        'tsmi_ConfRaceDomPair
        '
        Me.tsmi_ConfRaceDomPair.Name = "tsmi_ConfRaceDomPair"
        Me.tsmi_ConfRaceDomPair.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceDomPair.Text = "Pair"
        '
        'tsmi_ConfRaceDomTeam
        '
        Me.tsmi_ConfRaceDomTeam.Name = "tsmi_ConfRaceDomTeam"
        Me.tsmi_ConfRaceDomTeam.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceDomTeam.Text = "Team"
        '
        'tsmi_RaceCust
        '
        Me.tsmi_RaceCust.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_ConfRaceCustInd, Me.tsmi_ConfRaceCustPair, Me.tsmi_ConfRaceCustTeam})
        Me.tsmi_RaceCust.Name = "tsmi_RaceCust"
        Me.tsmi_RaceCust.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_RaceCust.Text = "Custom"
        '
        'tsmi_ConfRaceCustInd
        '
        Me.tsmi_ConfRaceCustInd.Name = "tsmi_ConfRaceCustInd"
        Me.tsmi_ConfRaceCustInd.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceCustInd.Text = "Individual"
        '
        'tsmi_ConfRaceCustPair
        '
        Me.tsmi_ConfRaceCustPair.Name = "tsmi_ConfRaceCustPair"
        Me.tsmi_ConfRaceCustPair.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceCustPair.Text = "Pair"
        '
        'tsmi_ConfRaceCustTeam
        '
        Me.tsmi_ConfRaceCustTeam.Name = "tsmi_ConfRaceCustTeam"
        Me.tsmi_ConfRaceCustTeam.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRaceCustTeam.Text = "Team"
        '
        'tsmi_RacePony
        '
        Me.tsmi_RacePony.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_ConfRacePonyInd, Me.tsmi_ConfRacePonyPair, Me.tsmi_ConfRacePonyTeam})
        Me.tsmi_RacePony.Name = "tsmi_RacePony"
        Me.tsmi_RacePony.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_RacePony.Text = "Pony Club"
        '
        'tsmi_ConfRacePonyInd
        '
        Me.tsmi_ConfRacePonyInd.Name = "tsmi_ConfRacePonyInd"
        Me.tsmi_ConfRacePonyInd.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRacePonyInd.Text = "Individual"
        '
        'tsmi_ConfRacePonyPair
        '
        Me.tsmi_ConfRacePonyPair.Name = "tsmi_ConfRacePonyPair"
        Me.tsmi_ConfRacePonyPair.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRacePonyPair.Text = "Pair"
        '
        'tsmi_ConfRacePonyTeam
        '
        Me.tsmi_ConfRacePonyTeam.Name = "tsmi_ConfRacePonyTeam"
        Me.tsmi_ConfRacePonyTeam.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_ConfRacePonyTeam.Text = "Team"
        '
        'M0_ConfigureEquipmentLayout
        '
        Me.M0_ConfigureEquipmentLayout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_EquLayoutInt, Me.tsmi_EquLayoutDom, Me.tsmi_EquLayoutCust, Me.tsmi_EquLayoutPony})
        Me.M0_ConfigureEquipmentLayout.Name = "M0_ConfigureEquipmentLayout"
        Me.M0_ConfigureEquipmentLayout.Size = New System.Drawing.Size(227, 22)
        Me.M0_ConfigureEquipmentLayout.Text = "Configure Equipment Layout"
        '
        'tsmi_EquLayoutInt
        '
        Me.tsmi_EquLayoutInt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_EquLayoutIntInd, Me.tsmi_EquLayoutIntPair, Me.tsmi_EquLayoutIntTeam})
        Me.tsmi_EquLayoutInt.Name = "tsmi_EquLayoutInt"
        Me.tsmi_EquLayoutInt.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_EquLayoutInt.Text = "International"
        '
        'tsmi_EquLayoutIntInd
        '
        Me.tsmi_EquLayoutIntInd.Name = "tsmi_EquLayoutIntInd"
        Me.tsmi_EquLayoutIntInd.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutIntInd.Text = "Individual"
        '
        'tsmi_EquLayoutIntPair
        '
        Me.tsmi_EquLayoutIntPair.Name = "tsmi_EquLayoutIntPair"
        Me.tsmi_EquLayoutIntPair.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutIntPair.Text = "Pair"
        '
        'tsmi_EquLayoutIntTeam
        '
        Me.tsmi_EquLayoutIntTeam.Name = "tsmi_EquLayoutIntTeam"
        Me.tsmi_EquLayoutIntTeam.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutIntTeam.Text = "Team"
        '
        'tsmi_EquLayoutDom
        '
        Me.tsmi_EquLayoutDom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_EquLayoutDomInd, Me.tsmi_EquLayoutDomPair, Me.tsmi_EquLayoutDomTeam})
        Me.tsmi_EquLayoutDom.Name = "tsmi_EquLayoutDom"
        Me.tsmi_EquLayoutDom.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_EquLayoutDom.Text = "Domestic"
        '
        'tsmi_EquLayoutDomInd
        '
        Me.tsmi_EquLayoutDomInd.Name = "tsmi_EquLayoutDomInd"
        Me.tsmi_EquLayoutDomInd.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutDomInd.Text = "Individual"
        '
        'tsmi_EquLayoutDomPair
        '
        Me.tsmi_EquLayoutDomPair.Name = "tsmi_EquLayoutDomPair"
        Me.tsmi_EquLayoutDomPair.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutDomPair.Text = "Pair"
        '
        'tsmi_EquLayoutDomTeam
        '
        Me.tsmi_EquLayoutDomTeam.Name = "tsmi_EquLayoutDomTeam"
        Me.tsmi_EquLayoutDomTeam.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutDomTeam.Text = "Team"
        '
        'tsmi_EquLayoutCust
        '
        Me.tsmi_EquLayoutCust.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_EquLayoutCustInd, Me.tsmi_EquLayoutCustPair, Me.tsmi_EquLayoutCustTeam})
        Me.tsmi_EquLayoutCust.Name = "tsmi_EquLayoutCust"
        Me.tsmi_EquLayoutCust.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_EquLayoutCust.Text = "Custom"
        '
        'tsmi_EquLayoutCustInd
        '
        Me.tsmi_EquLayoutCustInd.Name = "tsmi_EquLayoutCustInd"
        Me.tsmi_EquLayoutCustInd.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutCustInd.Text = "Individual"
        '
        'tsmi_EquLayoutCustPair
        '
        Me.tsmi_EquLayoutCustPair.Name = "tsmi_EquLayoutCustPair"
        Me.tsmi_EquLayoutCustPair.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutCustPair.Text = "Pair"
        '
        'tsmi_EquLayoutCustTeam
        '
        Me.tsmi_EquLayoutCustTeam.Name = "tsmi_EquLayoutCustTeam"
        Me.tsmi_EquLayoutCustTeam.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutCustTeam.Text = "Team"
        '
        'tsmi_EquLayoutPony
        '
        Me.tsmi_EquLayoutPony.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_EquLayoutPonyInd, Me.tsmi_EquLayoutPonyPair, Me.tsmi_EquLayoutPonyTeam})
        Me.tsmi_EquLayoutPony.Name = "tsmi_EquLayoutPony"
        Me.tsmi_EquLayoutPony.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_EquLayoutPony.Text = "Pony Club"
        '
        'tsmi_EquLayoutPonyInd
        '
        Me.tsmi_EquLayoutPonyInd.Name = "tsmi_EquLayoutPonyInd"
        Me.tsmi_EquLayoutPonyInd.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutPonyInd.Text = "Individual"
        '
        'tsmi_EquLayoutPonyPair
        '
        Me.tsmi_EquLayoutPonyPair.Name = "tsmi_EquLayoutPonyPair"
        Me.tsmi_EquLayoutPonyPair.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutPonyPair.Text = "Pair"
        '
        'tsmi_EquLayoutPonyTeam
        '
        Me.tsmi_EquLayoutPonyTeam.Name = "tsmi_EquLayoutPonyTeam"
        Me.tsmi_EquLayoutPonyTeam.Size = New System.Drawing.Size(126, 22)
        Me.tsmi_EquLayoutPonyTeam.Text = "Team"
        '
        'M0_ConfCols
        '
        Me.M0_ConfCols.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfHatColSeq, Me.PreDefCols})
        Me.M0_ConfCols.Name = "M0_ConfCols"
        Me.M0_ConfCols.Size = New System.Drawing.Size(227, 22)
        Me.M0_ConfCols.Text = "Configure Colours"
        '
        'ConfHatColSeq
        '
        Me.ConfHatColSeq.Name = "ConfHatColSeq"
        Me.ConfHatColSeq.Size = New System.Drawing.Size(243, 22)
        Me.ConfHatColSeq.Text = "Predefined HatColour Sequence"
        '
        'PreDefCols
        '
        Me.PreDefCols.Name = "PreDefCols"
        Me.PreDefCols.Size = New System.Drawing.Size(243, 22)
        Me.PreDefCols.Text = "Predefined Colours"
        '
        'tsmi_ConfigureLogos
        '
        Me.tsmi_ConfigureLogos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefaultLogosToolStripMenuItem, Me.tsmi_LogosThisCompOnly})
        Me.tsmi_ConfigureLogos.Name = "tsmi_ConfigureLogos"
        Me.tsmi_ConfigureLogos.Size = New System.Drawing.Size(227, 22)
        Me.tsmi_ConfigureLogos.Text = "Configure Logos"
        '
        'DefaultLogosToolStripMenuItem
        '
        Me.DefaultLogosToolStripMenuItem.Name = "DefaultLogosToolStripMenuItem"
        Me.DefaultLogosToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.DefaultLogosToolStripMenuItem.Text = "Default Logos"
        '
        'tsmi_LogosThisCompOnly
        '
        Me.tsmi_LogosThisCompOnly.Name = "tsmi_LogosThisCompOnly"
        Me.tsmi_LogosThisCompOnly.Size = New System.Drawing.Size(187, 22)
        Me.tsmi_LogosThisCompOnly.Text = "This Competion Only"
        '
        'CinfigureEquipmentToolStripMenuItem
        '
        Me.CinfigureEquipmentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M0_ConfEquip_Int, Me.M0_ConfEquip_Dom, Me.M0_ConfEquip_Pony})
        Me.CinfigureEquipmentToolStripMenuItem.Name = "CinfigureEquipmentToolStripMenuItem"
        Me.CinfigureEquipmentToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CinfigureEquipmentToolStripMenuItem.Text = "Cinfigure Equipment"
        Me.CinfigureEquipmentToolStripMenuItem.Visible = False
        '
        'M0_ConfEquip_Int
        '
        Me.M0_ConfEquip_Int.Name = "M0_ConfEquip_Int"
        Me.M0_ConfEquip_Int.Size = New System.Drawing.Size(141, 22)
        Me.M0_ConfEquip_Int.Text = "International"
        '
        'M0_ConfEquip_Dom
        '
        Me.M0_ConfEquip_Dom.Name = "M0_ConfEquip_Dom"
        Me.M0_ConfEquip_Dom.Size = New System.Drawing.Size(141, 22)
        Me.M0_ConfEquip_Dom.Text = "Domestic"
        '
        'M0_ConfEquip_Pony
        '
        Me.M0_ConfEquip_Pony.Name = "M0_ConfEquip_Pony"
        Me.M0_ConfEquip_Pony.Size = New System.Drawing.Size(141, 22)
        Me.M0_ConfEquip_Pony.Text = "Pony Club"
        '
        'M0_GlobalParameters
        '
        Me.M0_GlobalParameters.Name = "M0_GlobalParameters"
        Me.M0_GlobalParameters.Size = New System.Drawing.Size(227, 22)
        Me.M0_GlobalParameters.Text = "Start-up Parameters"
        '
        'UpgradeFromV3V4ToolStripMenuItem
        '
        Me.UpgradeFromV3V4ToolStripMenuItem.Name = "UpgradeFromV3V4ToolStripMenuItem"
        Me.UpgradeFromV3V4ToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.UpgradeFromV3V4ToolStripMenuItem.Text = "Upgrade from v3 -> v4"
        Me.UpgradeFromV3V4ToolStripMenuItem.Visible = False
        '
        'tsmi_ShowPrintedDocuments
        '
        Me.tsmi_ShowPrintedDocuments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ForAllCompetToolStripMenuItem, Me.ThisCompetitionOnlyToolStripMenuItem})
        Me.tsmi_ShowPrintedDocuments.Name = "tsmi_ShowPrintedDocuments"
        Me.tsmi_ShowPrintedDocuments.Size = New System.Drawing.Size(227, 22)
        Me.tsmi_ShowPrintedDocuments.Text = "Show Printed Documents"
        '
        'ForAllCompetToolStripMenuItem
        '
        Me.ForAllCompetToolStripMenuItem.Name = "ForAllCompetToolStripMenuItem"
        Me.ForAllCompetToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ForAllCompetToolStripMenuItem.Text = "All Competitions"
        '
        'ThisCompetitionOnlyToolStripMenuItem
        '
        Me.ThisCompetitionOnlyToolStripMenuItem.Name = "ThisCompetitionOnlyToolStripMenuItem"
        Me.ThisCompetitionOnlyToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ThisCompetitionOnlyToolStripMenuItem.Text = "This Competition Only"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(224, 6)
        '
        'tsmi_ConfLanguages
        '
        Me.tsmi_ConfLanguages.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateNewLanguageToolStripMenuItem, Me.tsmi_ChooseLanguage, Me.tsmi_LguComp, Me.tsmi_LguRaces})
        Me.tsmi_ConfLanguages.Enabled = False
        Me.tsmi_ConfLanguages.Name = "tsmi_ConfLanguages"
        Me.tsmi_ConfLanguages.Size = New System.Drawing.Size(227, 22)
        Me.tsmi_ConfLanguages.Text = "Configure Language"
        Me.tsmi_ConfLanguages.Visible = False
        '
        'CreateNewLanguageToolStripMenuItem
        '
        Me.CreateNewLanguageToolStripMenuItem.Enabled = False
        Me.CreateNewLanguageToolStripMenuItem.Name = "CreateNewLanguageToolStripMenuItem"
        Me.CreateNewLanguageToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.CreateNewLanguageToolStripMenuItem.Text = "Create New Language"
        '
        'tsmi_ChooseLanguage
        '
        Me.tsmi_ChooseLanguage.Enabled = False
        Me.tsmi_ChooseLanguage.Name = "tsmi_ChooseLanguage"
        Me.tsmi_ChooseLanguage.Size = New System.Drawing.Size(190, 22)
        Me.tsmi_ChooseLanguage.Text = "Choose a Language"
        '
        'tsmi_LguComp
        '
        Me.tsmi_LguComp.Enabled = False
        Me.tsmi_LguComp.Name = "tsmi_LguComp"
        Me.tsmi_LguComp.Size = New System.Drawing.Size(190, 22)
        Me.tsmi_LguComp.Text = "Competition"
        Me.tsmi_LguComp.Visible = False
        '
        'tsmi_LguRaces
        '
        Me.tsmi_LguRaces.Enabled = False
        Me.tsmi_LguRaces.Name = "tsmi_LguRaces"
        Me.tsmi_LguRaces.Size = New System.Drawing.Size(190, 22)
        Me.tsmi_LguRaces.Text = "Races"
        Me.tsmi_LguRaces.Visible = False
        '
        'tsmi_ConfPrintLanguages
        '
        Me.tsmi_ConfPrintLanguages.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_CreateNewPrintLanguage})
        Me.tsmi_ConfPrintLanguages.Enabled = False
        Me.tsmi_ConfPrintLanguages.Name = "tsmi_ConfPrintLanguages"
        Me.tsmi_ConfPrintLanguages.Size = New System.Drawing.Size(227, 22)
        Me.tsmi_ConfPrintLanguages.Text = "Configure Print Languages"
        Me.tsmi_ConfPrintLanguages.Visible = False
        '
        'tsmi_CreateNewPrintLanguage
        '
        Me.tsmi_CreateNewPrintLanguage.Name = "tsmi_CreateNewPrintLanguage"
        Me.tsmi_CreateNewPrintLanguage.Size = New System.Drawing.Size(218, 22)
        Me.tsmi_CreateNewPrintLanguage.Text = "Create New Print Language"
        '
        'mnu_File_Backup
        '
        Me.mnu_File_Backup.Name = "mnu_File_Backup"
        Me.mnu_File_Backup.Size = New System.Drawing.Size(227, 22)
        Me.mnu_File_Backup.Text = "Backup"
        '
        'mnu_File_Restore
        '
        Me.mnu_File_Restore.Name = "mnu_File_Restore"
        Me.mnu_File_Restore.Size = New System.Drawing.Size(227, 22)
        Me.mnu_File_Restore.Text = "Restore"
        '
        'tss_BeforeFileExit
        '
        Me.tss_BeforeFileExit.Name = "tss_BeforeFileExit"
        Me.tss_BeforeFileExit.Size = New System.Drawing.Size(224, 6)
        '
        'mnu_File_Exit
        '
        Me.mnu_File_Exit.Name = "mnu_File_Exit"
        Me.mnu_File_Exit.Size = New System.Drawing.Size(227, 22)
        Me.mnu_File_Exit.Text = "Exit"
        '
        'FileMaintToolStripMenuItem
        '
        Me.FileMaintToolStripMenuItem.Name = "FileMaintToolStripMenuItem"
        Me.FileMaintToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FileMaintToolStripMenuItem.Text = "FileMaint"
        Me.FileMaintToolStripMenuItem.Visible = False
        '
        'tsmi1
        '
        Me.tsmi1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_M1_Export, Me.tsmi_M1_Import})
        Me.tsmi1.Enabled = False
        Me.tsmi1.Name = "tsmi1"
        Me.tsmi1.Size = New System.Drawing.Size(86, 20)
        Me.tsmi1.Text = "Competition"
        Me.tsmi1.ToolTipText = "Open an Event"
        '
        'tsmi_M1_Export
        '
        Me.tsmi_M1_Export.Name = "tsmi_M1_Export"
        Me.tsmi_M1_Export.Size = New System.Drawing.Size(110, 22)
        Me.tsmi_M1_Export.Text = "Export"
        Me.tsmi_M1_Export.Visible = False
        '
        'tsmi_M1_Import
        '
        Me.tsmi_M1_Import.Name = "tsmi_M1_Import"
        Me.tsmi_M1_Import.Size = New System.Drawing.Size(110, 22)
        Me.tsmi_M1_Import.Text = "Import"
        Me.tsmi_M1_Import.Visible = False
        '
        'tsmi2
        '
        Me.tsmi2.Enabled = False
        Me.tsmi2.Name = "tsmi2"
        Me.tsmi2.Size = New System.Drawing.Size(49, 20)
        Me.tsmi2.Text = "Races"
        '
        'tsmi3
        '
        Me.tsmi3.Enabled = False
        Me.tsmi3.Name = "tsmi3"
        Me.tsmi3.Size = New System.Drawing.Size(54, 20)
        Me.tsmi3.Text = "Teams"
        '
        'tsmi4
        '
        Me.tsmi4.Enabled = False
        Me.tsmi4.Name = "tsmi4"
        Me.tsmi4.ShowShortcutKeys = False
        Me.tsmi4.Size = New System.Drawing.Size(69, 20)
        Me.tsmi4.Text = "The Draw"
        '
        'tsmi5
        '
        Me.tsmi5.Enabled = False
        Me.tsmi5.Name = "tsmi5"
        Me.tsmi5.Size = New System.Drawing.Size(88, 20)
        Me.tsmi5.Text = "(Semi)-Finals"
        '
        'tsmi6
        '
        Me.tsmi6.Enabled = False
        Me.tsmi6.Name = "tsmi6"
        Me.tsmi6.Size = New System.Drawing.Size(85, 20)
        Me.tsmi6.Text = "Score Sheets"
        '
        'tsmi_M10
        '
        Me.tsmi_M10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_M11, Me.tsmi_M12, Me.tsmi_M13, Me.tsmi_M14})
        Me.tsmi_M10.Enabled = False
        Me.tsmi_M10.Name = "tsmi_M10"
        Me.tsmi_M10.Size = New System.Drawing.Size(138, 20)
        Me.tsmi_M10.Text = "Additional Documents"
        '
        'tsmi_M11
        '
        Me.tsmi_M11.Name = "tsmi_M11"
        Me.tsmi_M11.Size = New System.Drawing.Size(196, 22)
        Me.tsmi_M11.Text = "Paddock/Stable signs"
        '
        'tsmi_M12
        '
        Me.tsmi_M12.Name = "tsmi_M12"
        Me.tsmi_M12.Size = New System.Drawing.Size(196, 22)
        Me.tsmi_M12.Text = "Equipment Arena Party"
        '
        'tsmi_M13
        '
        Me.tsmi_M13.Name = "tsmi_M13"
        Me.tsmi_M13.Size = New System.Drawing.Size(196, 22)
        Me.tsmi_M13.Text = "Assistant Referees"
        '
        'tsmi_M14
        '
        Me.tsmi_M14.Name = "tsmi_M14"
        Me.tsmi_M14.Size = New System.Drawing.Size(196, 22)
        Me.tsmi_M14.Text = "Start-Time && Arena"
        '
        'AllPrintoutsToolStripMenuItem
        '
        Me.AllPrintoutsToolStripMenuItem.Enabled = False
        Me.AllPrintoutsToolStripMenuItem.Name = "AllPrintoutsToolStripMenuItem"
        Me.AllPrintoutsToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.AllPrintoutsToolStripMenuItem.Text = "All Printouts"
        Me.AllPrintoutsToolStripMenuItem.Visible = False
        '
        'tsmi_M8
        '
        Me.tsmi_M8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewDocumentationToolStripMenuItem, Me.ViewDocumentationPDFToolStripMenuItem, Me.ViewPresentationPDFToolStripMenuItem, Me.AboutSyveVelToolStripMenuItem, Me.TestToolStripMenuItem, Me.tsmi_Licence, Me.tsmi_README})
        Me.tsmi_M8.Name = "tsmi_M8"
        Me.tsmi_M8.Size = New System.Drawing.Size(44, 20)
        Me.tsmi_M8.Text = "Help"
        '
        'ViewDocumentationToolStripMenuItem
        '
        Me.ViewDocumentationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_UserDocWord, Me.InstallationToolStripMenuItem, Me.NETFrameworkToolStripMenuItem})
        Me.ViewDocumentationToolStripMenuItem.Name = "ViewDocumentationToolStripMenuItem"
        Me.ViewDocumentationToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ViewDocumentationToolStripMenuItem.Text = "View Documentation (Word)"
        '
        'tsmi_UserDocWord
        '
        Me.tsmi_UserDocWord.Name = "tsmi_UserDocWord"
        Me.tsmi_UserDocWord.Size = New System.Drawing.Size(183, 22)
        Me.tsmi_UserDocWord.Text = "User Documentation"
        '
        'InstallationToolStripMenuItem
        '
        Me.InstallationToolStripMenuItem.Name = "InstallationToolStripMenuItem"
        Me.InstallationToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.InstallationToolStripMenuItem.Text = "Installation"
        '
        'NETFrameworkToolStripMenuItem
        '
        Me.NETFrameworkToolStripMenuItem.Name = "NETFrameworkToolStripMenuItem"
        Me.NETFrameworkToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.NETFrameworkToolStripMenuItem.Text = ".NET Framework"
        '
        'ViewDocumentationPDFToolStripMenuItem
        '
        Me.ViewDocumentationPDFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_UserDocPDF, Me.tsmi_InstalPDF, Me.tsmi_FrameworkPDF})
        Me.ViewDocumentationPDFToolStripMenuItem.Name = "ViewDocumentationPDFToolStripMenuItem"
        Me.ViewDocumentationPDFToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ViewDocumentationPDFToolStripMenuItem.Text = "View Documentation (PDF)"
        '
        'tsmi_UserDocPDF
        '
        Me.tsmi_UserDocPDF.Name = "tsmi_UserDocPDF"
        Me.tsmi_UserDocPDF.Size = New System.Drawing.Size(183, 22)
        Me.tsmi_UserDocPDF.Text = "User Documentation"
        '
        'tsmi_InstalPDF
        '
        Me.tsmi_InstalPDF.Name = "tsmi_InstalPDF"
        Me.tsmi_InstalPDF.Size = New System.Drawing.Size(183, 22)
        Me.tsmi_InstalPDF.Text = "Installation"
        '
        'tsmi_FrameworkPDF
        '
        Me.tsmi_FrameworkPDF.Name = "tsmi_FrameworkPDF"
        Me.tsmi_FrameworkPDF.Size = New System.Drawing.Size(183, 22)
        Me.tsmi_FrameworkPDF.Text = ".NET Framework"
        '
        'ViewPresentationPDFToolStripMenuItem
        '
        Me.ViewPresentationPDFToolStripMenuItem.Name = "ViewPresentationPDFToolStripMenuItem"
        Me.ViewPresentationPDFToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ViewPresentationPDFToolStripMenuItem.Text = "View Presentation (PDF)"
        '
        'AboutSyveVelToolStripMenuItem
        '
        Me.AboutSyveVelToolStripMenuItem.Name = "AboutSyveVelToolStripMenuItem"
        Me.AboutSyveVelToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.AboutSyveVelToolStripMenuItem.Text = "About SyveVel"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.TestToolStripMenuItem.Text = "Turn On Form Confirmation"
        Me.TestToolStripMenuItem.Visible = False
        '
        'tsmi_Licence
        '
        Me.tsmi_Licence.Name = "tsmi_Licence"
        Me.tsmi_Licence.Size = New System.Drawing.Size(225, 22)
        Me.tsmi_Licence.Text = "Licence"
        '
        'tsmi_README
        '
        Me.tsmi_README.Name = "tsmi_README"
        Me.tsmi_README.Size = New System.Drawing.Size(225, 22)
        Me.tsmi_README.Text = "READ ME"
        '
        'tsmi_Exit
        '
        Me.tsmi_Exit.Name = "tsmi_Exit"
        Me.tsmi_Exit.Size = New System.Drawing.Size(37, 20)
        Me.tsmi_Exit.Text = "Exit"
        '
        'tsmi_Test
        '
        Me.tsmi_Test.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DumpDrawuidToolStripMenuItem})
        Me.tsmi_Test.Name = "tsmi_Test"
        Me.tsmi_Test.Size = New System.Drawing.Size(41, 20)
        Me.tsmi_Test.Text = "Test"
        '
        'DumpDrawuidToolStripMenuItem
        '
        Me.DumpDrawuidToolStripMenuItem.Name = "DumpDrawuidToolStripMenuItem"
        Me.DumpDrawuidToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.DumpDrawuidToolStripMenuItem.Text = "Dump Draw (uid)"
        '
        'bgw_DownloadNewestVersion
        '
        '
        'ofd_ImportComp
        '
        Me.ofd_ImportComp.FileName = "OpenFileDialog2"
        '
        'tmr_COCBlink
        '
        Me.tmr_COCBlink.Interval = 1000
        '
        'btn_ExitSyveVel
        '
        Me.btn_ExitSyveVel.Location = New System.Drawing.Point(1010, 45)
        Me.btn_ExitSyveVel.Name = "btn_ExitSyveVel"
        Me.btn_ExitSyveVel.Size = New System.Drawing.Size(102, 56)
        Me.btn_ExitSyveVel.TabIndex = 32
        Me.btn_ExitSyveVel.Text = "Exit"
        Me.btn_ExitSyveVel.UseVisualStyleBackColor = True
        Me.btn_ExitSyveVel.Visible = False
        '
        'frm_Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Feature_Graphic
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1142, 724)
        Me.Controls.Add(Me.btn_ExitSyveVel)
        Me.Controls.Add(Me.mnst_MainMenu)
        Me.Controls.Add(Me.tbox_DoNotUse)
        Me.Controls.Add(Me.lbl_Info0vrf)
        Me.Controls.Add(Me.lbl_Info6)
        Me.Controls.Add(Me.lbl_Info5)
        Me.Controls.Add(Me.lbl_Info4)
        Me.Controls.Add(Me.lbl_Info3)
        Me.Controls.Add(Me.lbl_Info0)
        Me.Controls.Add(Me.lbl_Info2)
        Me.Controls.Add(Me.lbl_Info1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnst_MainMenu
        Me.Name = "frm_Start"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnst_MainMenu.ResumeLayout(False)
        Me.mnst_MainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
