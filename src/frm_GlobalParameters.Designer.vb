<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_GlobalParameters
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tctrl_Parms = New System.Windows.Forms.TabControl()
        Me.tpg_1 = New System.Windows.Forms.TabPage()
        Me.tpg_2 = New System.Windows.Forms.TabPage()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.btn_ResetAll = New System.Windows.Forms.Button()
        Me.btn_SaveAll = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.gbox_FolderforPrintouts = New System.Windows.Forms.GroupBox()
        Me.tbox_PrintFolder = New System.Windows.Forms.TextBox()
        Me.btn_PrintFolder = New System.Windows.Forms.Button()
        Me.btn_Save_PrintFolder = New System.Windows.Forms.Button()
        Me.btn_Reset_PrintFolder = New System.Windows.Forms.Button()
        Me.btn_Help_PrintFolder = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.gbox_FolderforBackupRestore = New System.Windows.Forms.GroupBox()
        Me.tbox_BackupFolder = New System.Windows.Forms.TextBox()
        Me.btn_BackupFolder = New System.Windows.Forms.Button()
        Me.btn_Save_BackupFolder = New System.Windows.Forms.Button()
        Me.btn_Reset_BackupFolder = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.gbox_GPInfoCenter = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbox_GPInfoCenter_Country = New System.Windows.Forms.ComboBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.gbox_PaperSize = New System.Windows.Forms.GroupBox()
        Me.rbtn_PaperSizeA4 = New System.Windows.Forms.RadioButton()
        Me.rbtn_PaperSizeLetter = New System.Windows.Forms.RadioButton()
        Me.btn_Save_PaperSize = New System.Windows.Forms.Button()
        Me.btn_Reset_PaperSize = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.gbox_FtpOptions = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbox_FtpPublicPath = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbox_FtpSite = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbox_FtpSitePwd = New System.Windows.Forms.TextBox()
        Me.chbox_FtpOptions_EnableSsl = New System.Windows.Forms.CheckBox()
        Me.chbox_FtpOptions_UsePassive = New System.Windows.Forms.CheckBox()
        Me.chbox_FtpOptions_UseBinary = New System.Windows.Forms.CheckBox()
        Me.chbox_FtpOptions_KeepAlive = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbox_FtpOptions_TimeOut = New System.Windows.Forms.ComboBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.gbox_LengthOfComp = New System.Windows.Forms.GroupBox()
        Me.rbtn_CompLength_OneDay = New System.Windows.Forms.RadioButton()
        Me.rbtn_CompLength_TwoThreeDay = New System.Windows.Forms.RadioButton()
        Me.btn_Save_CompLength = New System.Windows.Forms.Button()
        Me.btn_Reset_CompLength = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.gbox_TypeOfComp = New System.Windows.Forms.GroupBox()
        Me.rbtn_CompType_Individuals = New System.Windows.Forms.RadioButton()
        Me.rbtn_CompType_Pair = New System.Windows.Forms.RadioButton()
        Me.rbtn_CompType_Team = New System.Windows.Forms.RadioButton()
        Me.btn_Save_CompType = New System.Windows.Forms.Button()
        Me.btn_Reset_CompType = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.gbox_NoOfSessions = New System.Windows.Forms.GroupBox()
        Me.rbtn_NoofSes_1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NoofSes_2 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NoofSes_3 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NoofSes_4 = New System.Windows.Forms.RadioButton()
        Me.btn_Save_Sessions = New System.Windows.Forms.Button()
        Me.btn_Reset_Sessions = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.gbox_NoOfFinales = New System.Windows.Forms.GroupBox()
        Me.rbtn_NumFinales_0 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NumFinales_1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NumFinales_2 = New System.Windows.Forms.RadioButton()
        Me.btn_Save_Finales = New System.Windows.Forms.Button()
        Me.btn_Reset_Finales = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.gbox_NoOfLanes = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbox_Pref_NoofLanes = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbox_Max_NoofLanes = New System.Windows.Forms.ComboBox()
        Me.btn_Save_Lanes = New System.Windows.Forms.Button()
        Me.btn_Reset_Lanes = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.gbox_NoOfRaces = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbox_NumRacesSes = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbox_NumRacesFin = New System.Windows.Forms.ComboBox()
        Me.btn_Save_Races = New System.Windows.Forms.Button()
        Me.btn_Reset_Races = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.gbox_TypeOfRaces = New System.Windows.Forms.GroupBox()
        Me.rbtn_RaceType_Int = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Dom = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Pony = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Cust = New System.Windows.Forms.RadioButton()
        Me.btn_save_RaceType = New System.Windows.Forms.Button()
        Me.btn_reset_RaceType = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.gbox_LanguageChoise = New System.Windows.Forms.GroupBox()
        Me.rbtn_UseDefaultLanguage = New System.Windows.Forms.RadioButton()
        Me.rbtn_UseThisLanguage = New System.Windows.Forms.RadioButton()
        Me.cbox_UseThisLanguage = New System.Windows.Forms.ComboBox()
        Me.btn_reset_Language = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.gbox_DrawQuality = New System.Windows.Forms.GroupBox()
        Me.rbtn_DrawQuality1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_DrawQuality2 = New System.Windows.Forms.RadioButton()
        Me.btn_Save_DrawQu = New System.Windows.Forms.Button()
        Me.btn_Reset_DrawQu = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.gbox_DrawValidationType = New System.Windows.Forms.GroupBox()
        Me.rbtn_DrawValType1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_DrawValType2 = New System.Windows.Forms.RadioButton()
        Me.rbtn_DrawValTypeB = New System.Windows.Forms.RadioButton()
        Me.btn_Save_DrawValType = New System.Windows.Forms.Button()
        Me.btn_Reset_DrawValType = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.gbox_NumSessionsSeeding = New System.Windows.Forms.GroupBox()
        Me.rbtn_LastOnly = New System.Windows.Forms.RadioButton()
        Me.rbtn_All = New System.Windows.Forms.RadioButton()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.tbox_Help = New System.Windows.Forms.TextBox()
        Me.fbd_Print = New System.Windows.Forms.FolderBrowserDialog()
        Me.fbd_Backup = New System.Windows.Forms.FolderBrowserDialog()
        Me.tctrl_Parms.SuspendLayout()
        Me.tpg_1.SuspendLayout()
        Me.tpg_2.SuspendLayout()
        Me.gbox_FolderforPrintouts.SuspendLayout()
        Me.gbox_FolderforBackupRestore.SuspendLayout()
        Me.gbox_GPInfoCenter.SuspendLayout()
        Me.gbox_PaperSize.SuspendLayout()
        Me.gbox_FtpOptions.SuspendLayout()
        Me.gbox_LengthOfComp.SuspendLayout()
        Me.gbox_TypeOfComp.SuspendLayout()
        Me.gbox_NoOfSessions.SuspendLayout()
        Me.gbox_NoOfFinales.SuspendLayout()
        Me.gbox_NoOfLanes.SuspendLayout()
        Me.gbox_NoOfRaces.SuspendLayout()
        Me.gbox_TypeOfRaces.SuspendLayout()
        Me.gbox_LanguageChoise.SuspendLayout()
        Me.gbox_DrawQuality.SuspendLayout()
        Me.gbox_DrawValidationType.SuspendLayout()
        Me.gbox_NumSessionsSeeding.SuspendLayout()
        Me.SuspendLayout()
        '
        'tctrl_Parms
        '
        Me.tctrl_Parms.Controls.Add(Me.tpg_1)
        Me.tctrl_Parms.Controls.Add(Me.tpg_2)
        Me.tctrl_Parms.ItemSize = New System.Drawing.Size(488, 25)
        Me.tctrl_Parms.Location = New System.Drawing.Point(10, 110)
        Me.tctrl_Parms.Name = "tctrl_Parms"
        Me.tctrl_Parms.SelectedIndex = 0
        Me.tctrl_Parms.Size = New System.Drawing.Size(980, 600)
        Me.tctrl_Parms.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tctrl_Parms.TabIndex = 0
        '
        'tpg_1
        '
        Me.tpg_1.AutoScroll = True
        Me.tpg_1.Location = New System.Drawing.Point(4, 29)
        Me.tpg_1.Name = "tpg_1"
        Me.tpg_1.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_1.Size = New System.Drawing.Size(972, 567)
        Me.tpg_1.TabIndex = 0
        '
        'tpg_2
        '
        Me.tpg_2.AutoScroll = True
        Me.tpg_2.Location = New System.Drawing.Point(4, 29)
        Me.tpg_2.Name = "tpg_2"
        Me.tpg_2.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_2.Size = New System.Drawing.Size(972, 567)
        Me.tpg_2.TabIndex = 1
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(300, 31)
        Me.lbl_Heading.TabIndex = 1
        '
        'btn_ResetAll
        '
        Me.btn_ResetAll.Location = New System.Drawing.Point(660, 15)
        Me.btn_ResetAll.Name = "btn_ResetAll"
        Me.btn_ResetAll.Size = New System.Drawing.Size(150, 80)
        Me.btn_ResetAll.TabIndex = 2
        Me.btn_ResetAll.UseVisualStyleBackColor = True
        '
        'btn_SaveAll
        '
        Me.btn_SaveAll.Location = New System.Drawing.Point(830, 15)
        Me.btn_SaveAll.Name = "btn_SaveAll"
        Me.btn_SaveAll.Size = New System.Drawing.Size(150, 35)
        Me.btn_SaveAll.TabIndex = 3
        Me.btn_SaveAll.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(830, 60)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(150, 35)
        Me.btn_Close.TabIndex = 4
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'gbox_FolderforPrintouts
        '
        Me.gbox_FolderforPrintouts.Controls.Add(Me.Button8)
        Me.gbox_FolderforPrintouts.Controls.Add(Me.btn_Help_PrintFolder)
        Me.gbox_FolderforPrintouts.Controls.Add(Me.btn_Reset_PrintFolder)
        Me.gbox_FolderforPrintouts.Controls.Add(Me.btn_Save_PrintFolder)
        Me.gbox_FolderforPrintouts.Controls.Add(Me.btn_PrintFolder)
        Me.gbox_FolderforPrintouts.Controls.Add(Me.tbox_PrintFolder)
        Me.gbox_FolderforPrintouts.Location = New System.Drawing.Point(20, 120)
        Me.gbox_FolderforPrintouts.Name = "gbox_FolderforPrintouts"
        Me.gbox_FolderforPrintouts.Size = New System.Drawing.Size(700, 65)
        Me.gbox_FolderforPrintouts.TabIndex = 5
        '
        'tbox_PrintFolder
        '
        Me.tbox_PrintFolder.Location = New System.Drawing.Point(20, 27)
        Me.tbox_PrintFolder.Name = "tbox_PrintFolder"
        Me.tbox_PrintFolder.Size = New System.Drawing.Size(450, 20)
        Me.tbox_PrintFolder.TabIndex = 0
        '
        'btn_PrintFolder
        '
        Me.btn_PrintFolder.Location = New System.Drawing.Point(480, 24)
        Me.btn_PrintFolder.Name = "btn_PrintFolder"
        Me.btn_PrintFolder.Size = New System.Drawing.Size(180, 26)
        Me.btn_PrintFolder.TabIndex = 1
        Me.btn_PrintFolder.UseVisualStyleBackColor = True
        '
        'btn_Save_PrintFolder
        '
        Me.btn_Save_PrintFolder.Location = New System.Drawing.Point(20, 20)
        Me.btn_Save_PrintFolder.Name = "btn_Save_PrintFolder"
        Me.btn_Save_PrintFolder.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_PrintFolder.TabIndex = 2
        Me.btn_Save_PrintFolder.Text = "Save"
        Me.btn_Save_PrintFolder.UseVisualStyleBackColor = True
        Me.btn_Save_PrintFolder.Visible = False
        '
        'btn_Reset_PrintFolder
        '
        Me.btn_Reset_PrintFolder.Location = New System.Drawing.Point(85, 20)
        Me.btn_Reset_PrintFolder.Name = "btn_Reset_PrintFolder"
        Me.btn_Reset_PrintFolder.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_PrintFolder.TabIndex = 3
        Me.btn_Reset_PrintFolder.Text = "Reset"
        Me.btn_Reset_PrintFolder.UseVisualStyleBackColor = True
        Me.btn_Reset_PrintFolder.Visible = False
        '
        'btn_Help_PrintFolder
        '
        Me.btn_Help_PrintFolder.Location = New System.Drawing.Point(150, 20)
        Me.btn_Help_PrintFolder.Name = "btn_Help_PrintFolder"
        Me.btn_Help_PrintFolder.Size = New System.Drawing.Size(60, 23)
        Me.btn_Help_PrintFolder.TabIndex = 4
        Me.btn_Help_PrintFolder.Text = "?"
        Me.btn_Help_PrintFolder.UseVisualStyleBackColor = True
        Me.btn_Help_PrintFolder.Visible = False
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(215, 20)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(60, 23)
        Me.Button8.TabIndex = 5
        Me.Button8.Text = "?"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'gbox_FolderforBackupRestore
        '
        Me.gbox_FolderforBackupRestore.Controls.Add(Me.Button5)
        Me.gbox_FolderforBackupRestore.Controls.Add(Me.btn_Reset_BackupFolder)
        Me.gbox_FolderforBackupRestore.Controls.Add(Me.btn_Save_BackupFolder)
        Me.gbox_FolderforBackupRestore.Controls.Add(Me.btn_BackupFolder)
        Me.gbox_FolderforBackupRestore.Controls.Add(Me.tbox_BackupFolder)
        Me.gbox_FolderforBackupRestore.Location = New System.Drawing.Point(20, 205)
        Me.gbox_FolderforBackupRestore.Name = "gbox_FolderforBackupRestore"
        Me.gbox_FolderforBackupRestore.Size = New System.Drawing.Size(700, 65)
        Me.gbox_FolderforBackupRestore.TabIndex = 6
        '
        'tbox_BackupFolder
        '
        Me.tbox_BackupFolder.Location = New System.Drawing.Point(20, 27)
        Me.tbox_BackupFolder.Name = "tbox_BackupFolder"
        Me.tbox_BackupFolder.Size = New System.Drawing.Size(450, 20)
        Me.tbox_BackupFolder.TabIndex = 0
        '
        'btn_BackupFolder
        '
        Me.btn_BackupFolder.Location = New System.Drawing.Point(480, 24)
        Me.btn_BackupFolder.Name = "btn_BackupFolder"
        Me.btn_BackupFolder.Size = New System.Drawing.Size(180, 26)
        Me.btn_BackupFolder.TabIndex = 1
        Me.btn_BackupFolder.UseVisualStyleBackColor = True
        '
        'btn_Save_BackupFolder
        '
        Me.btn_Save_BackupFolder.Location = New System.Drawing.Point(20, 20)
        Me.btn_Save_BackupFolder.Name = "btn_Save_BackupFolder"
        Me.btn_Save_BackupFolder.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_BackupFolder.TabIndex = 2
        Me.btn_Save_BackupFolder.Text = "Save"
        Me.btn_Save_BackupFolder.UseVisualStyleBackColor = True
        Me.btn_Save_BackupFolder.Visible = False
        '
        'btn_Reset_BackupFolder
        '
        Me.btn_Reset_BackupFolder.Location = New System.Drawing.Point(85, 20)
        Me.btn_Reset_BackupFolder.Name = "btn_Reset_BackupFolder"
        Me.btn_Reset_BackupFolder.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_BackupFolder.TabIndex = 3
        Me.btn_Reset_BackupFolder.Text = "Reset"
        Me.btn_Reset_BackupFolder.UseVisualStyleBackColor = True
        Me.btn_Reset_BackupFolder.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(150, 20)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "?"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'gbox_GPInfoCenter
        '
        Me.gbox_GPInfoCenter.Controls.Add(Me.Button14)
        Me.gbox_GPInfoCenter.Controls.Add(Me.cbox_GPInfoCenter_Country)
        Me.gbox_GPInfoCenter.Controls.Add(Me.Label9)
        Me.gbox_GPInfoCenter.Location = New System.Drawing.Point(20, 290)
        Me.gbox_GPInfoCenter.Name = "gbox_GPInfoCenter"
        Me.gbox_GPInfoCenter.Size = New System.Drawing.Size(700, 65)
        Me.gbox_GPInfoCenter.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 13)
        Me.Label9.TabIndex = 0
        '
        'cbox_GPInfoCenter_Country
        '
        Me.cbox_GPInfoCenter_Country.FormattingEnabled = True
        Me.cbox_GPInfoCenter_Country.Location = New System.Drawing.Point(200, 25)
        Me.cbox_GPInfoCenter_Country.Name = "cbox_GPInfoCenter_Country"
        Me.cbox_GPInfoCenter_Country.Size = New System.Drawing.Size(200, 21)
        Me.cbox_GPInfoCenter_Country.TabIndex = 1
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(20, 20)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(60, 23)
        Me.Button14.TabIndex = 2
        Me.Button14.Text = "?"
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Visible = False
        '
        'gbox_PaperSize
        '
        Me.gbox_PaperSize.Controls.Add(Me.Button11)
        Me.gbox_PaperSize.Controls.Add(Me.btn_Reset_PaperSize)
        Me.gbox_PaperSize.Controls.Add(Me.btn_Save_PaperSize)
        Me.gbox_PaperSize.Controls.Add(Me.rbtn_PaperSizeLetter)
        Me.gbox_PaperSize.Controls.Add(Me.rbtn_PaperSizeA4)
        Me.gbox_PaperSize.Location = New System.Drawing.Point(20, 375)
        Me.gbox_PaperSize.Name = "gbox_PaperSize"
        Me.gbox_PaperSize.Size = New System.Drawing.Size(700, 85)
        Me.gbox_PaperSize.TabIndex = 8
        '
        'rbtn_PaperSizeA4
        '
        Me.rbtn_PaperSizeA4.AutoSize = True
        Me.rbtn_PaperSizeA4.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_PaperSizeA4.Name = "rbtn_PaperSizeA4"
        Me.rbtn_PaperSizeA4.Size = New System.Drawing.Size(120, 17)
        Me.rbtn_PaperSizeA4.TabIndex = 0
        Me.rbtn_PaperSizeA4.TabStop = True
        Me.rbtn_PaperSizeA4.UseVisualStyleBackColor = True
        '
        'rbtn_PaperSizeLetter
        '
        Me.rbtn_PaperSizeLetter.AutoSize = True
        Me.rbtn_PaperSizeLetter.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_PaperSizeLetter.Name = "rbtn_PaperSizeLetter"
        Me.rbtn_PaperSizeLetter.Size = New System.Drawing.Size(120, 17)
        Me.rbtn_PaperSizeLetter.TabIndex = 1
        Me.rbtn_PaperSizeLetter.TabStop = True
        Me.rbtn_PaperSizeLetter.UseVisualStyleBackColor = True
        '
        'btn_Save_PaperSize
        '
        Me.btn_Save_PaperSize.Location = New System.Drawing.Point(200, 20)
        Me.btn_Save_PaperSize.Name = "btn_Save_PaperSize"
        Me.btn_Save_PaperSize.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_PaperSize.TabIndex = 2
        Me.btn_Save_PaperSize.Text = "Save"
        Me.btn_Save_PaperSize.UseVisualStyleBackColor = True
        Me.btn_Save_PaperSize.Visible = False
        '
        'btn_Reset_PaperSize
        '
        Me.btn_Reset_PaperSize.Location = New System.Drawing.Point(265, 20)
        Me.btn_Reset_PaperSize.Name = "btn_Reset_PaperSize"
        Me.btn_Reset_PaperSize.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_PaperSize.TabIndex = 3
        Me.btn_Reset_PaperSize.Text = "Reset"
        Me.btn_Reset_PaperSize.UseVisualStyleBackColor = True
        Me.btn_Reset_PaperSize.Visible = False
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(330, 20)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(60, 23)
        Me.Button11.TabIndex = 4
        Me.Button11.Text = "?"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'gbox_FtpOptions
        '
        Me.gbox_FtpOptions.Controls.Add(Me.Button15)
        Me.gbox_FtpOptions.Controls.Add(Me.cbox_FtpOptions_TimeOut)
        Me.gbox_FtpOptions.Controls.Add(Me.Label8)
        Me.gbox_FtpOptions.Controls.Add(Me.chbox_FtpOptions_KeepAlive)
        Me.gbox_FtpOptions.Controls.Add(Me.chbox_FtpOptions_UseBinary)
        Me.gbox_FtpOptions.Controls.Add(Me.chbox_FtpOptions_UsePassive)
        Me.gbox_FtpOptions.Controls.Add(Me.chbox_FtpOptions_EnableSsl)
        Me.gbox_FtpOptions.Controls.Add(Me.tbox_FtpSitePwd)
        Me.gbox_FtpOptions.Controls.Add(Me.Label3)
        Me.gbox_FtpOptions.Controls.Add(Me.tbox_FtpSite)
        Me.gbox_FtpOptions.Controls.Add(Me.Label2)
        Me.gbox_FtpOptions.Controls.Add(Me.tbox_FtpPublicPath)
        Me.gbox_FtpOptions.Controls.Add(Me.Label1)
        Me.gbox_FtpOptions.Location = New System.Drawing.Point(20, 480)
        Me.gbox_FtpOptions.Name = "gbox_FtpOptions"
        Me.gbox_FtpOptions.Size = New System.Drawing.Size(700, 175)
        Me.gbox_FtpOptions.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 13)
        Me.Label1.TabIndex = 0
        '
        'tbox_FtpPublicPath
        '
        Me.tbox_FtpPublicPath.Location = New System.Drawing.Point(200, 25)
        Me.tbox_FtpPublicPath.Name = "tbox_FtpPublicPath"
        Me.tbox_FtpPublicPath.Size = New System.Drawing.Size(450, 20)
        Me.tbox_FtpPublicPath.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 13)
        Me.Label2.TabIndex = 2
        '
        'tbox_FtpSite
        '
        Me.tbox_FtpSite.Location = New System.Drawing.Point(200, 52)
        Me.tbox_FtpSite.Name = "tbox_FtpSite"
        Me.tbox_FtpSite.Size = New System.Drawing.Size(450, 20)
        Me.tbox_FtpSite.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 13)
        Me.Label3.TabIndex = 4
        '
        'tbox_FtpSitePwd
        '
        Me.tbox_FtpSitePwd.Location = New System.Drawing.Point(200, 79)
        Me.tbox_FtpSitePwd.Name = "tbox_FtpSitePwd"
        Me.tbox_FtpSitePwd.Size = New System.Drawing.Size(200, 20)
        Me.tbox_FtpSitePwd.TabIndex = 5
        '
        'chbox_FtpOptions_EnableSsl
        '
        Me.chbox_FtpOptions_EnableSsl.AutoSize = True
        Me.chbox_FtpOptions_EnableSsl.Location = New System.Drawing.Point(20, 110)
        Me.chbox_FtpOptions_EnableSsl.Name = "chbox_FtpOptions_EnableSsl"
        Me.chbox_FtpOptions_EnableSsl.Size = New System.Drawing.Size(150, 17)
        Me.chbox_FtpOptions_EnableSsl.TabIndex = 6
        Me.chbox_FtpOptions_EnableSsl.UseVisualStyleBackColor = True
        '
        'chbox_FtpOptions_UsePassive
        '
        Me.chbox_FtpOptions_UsePassive.AutoSize = True
        Me.chbox_FtpOptions_UsePassive.Location = New System.Drawing.Point(200, 110)
        Me.chbox_FtpOptions_UsePassive.Name = "chbox_FtpOptions_UsePassive"
        Me.chbox_FtpOptions_UsePassive.Size = New System.Drawing.Size(150, 17)
        Me.chbox_FtpOptions_UsePassive.TabIndex = 7
        Me.chbox_FtpOptions_UsePassive.UseVisualStyleBackColor = True
        '
        'chbox_FtpOptions_UseBinary
        '
        Me.chbox_FtpOptions_UseBinary.AutoSize = True
        Me.chbox_FtpOptions_UseBinary.Location = New System.Drawing.Point(380, 110)
        Me.chbox_FtpOptions_UseBinary.Name = "chbox_FtpOptions_UseBinary"
        Me.chbox_FtpOptions_UseBinary.Size = New System.Drawing.Size(150, 17)
        Me.chbox_FtpOptions_UseBinary.TabIndex = 8
        Me.chbox_FtpOptions_UseBinary.UseVisualStyleBackColor = True
        '
        'chbox_FtpOptions_KeepAlive
        '
        Me.chbox_FtpOptions_KeepAlive.AutoSize = True
        Me.chbox_FtpOptions_KeepAlive.Location = New System.Drawing.Point(560, 110)
        Me.chbox_FtpOptions_KeepAlive.Name = "chbox_FtpOptions_KeepAlive"
        Me.chbox_FtpOptions_KeepAlive.Size = New System.Drawing.Size(130, 17)
        Me.chbox_FtpOptions_KeepAlive.TabIndex = 9
        Me.chbox_FtpOptions_KeepAlive.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 13)
        Me.Label8.TabIndex = 10
        '
        'cbox_FtpOptions_TimeOut
        '
        Me.cbox_FtpOptions_TimeOut.FormattingEnabled = True
        Me.cbox_FtpOptions_TimeOut.Items.AddRange(New Object() {"10", "20", "30", "60", "100", "120", "180"})
        Me.cbox_FtpOptions_TimeOut.Location = New System.Drawing.Point(200, 137)
        Me.cbox_FtpOptions_TimeOut.Name = "cbox_FtpOptions_TimeOut"
        Me.cbox_FtpOptions_TimeOut.Size = New System.Drawing.Size(80, 21)
        Me.cbox_FtpOptions_TimeOut.TabIndex = 11
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(440, 20)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(60, 23)
        Me.Button15.TabIndex = 12
        Me.Button15.Text = "?"
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        '
        'gbox_LengthOfComp
        '
        Me.gbox_LengthOfComp.Controls.Add(Me.Button13)
        Me.gbox_LengthOfComp.Controls.Add(Me.btn_Reset_CompLength)
        Me.gbox_LengthOfComp.Controls.Add(Me.btn_Save_CompLength)
        Me.gbox_LengthOfComp.Controls.Add(Me.rbtn_CompLength_TwoThreeDay)
        Me.gbox_LengthOfComp.Controls.Add(Me.rbtn_CompLength_OneDay)
        Me.gbox_LengthOfComp.Location = New System.Drawing.Point(740, 120)
        Me.gbox_LengthOfComp.Name = "gbox_LengthOfComp"
        Me.gbox_LengthOfComp.Size = New System.Drawing.Size(700, 85)
        Me.gbox_LengthOfComp.TabIndex = 10
        '
        'rbtn_CompLength_OneDay
        '
        Me.rbtn_CompLength_OneDay.AutoSize = True
        Me.rbtn_CompLength_OneDay.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_CompLength_OneDay.Name = "rbtn_CompLength_OneDay"
        Me.rbtn_CompLength_OneDay.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_CompLength_OneDay.TabIndex = 0
        Me.rbtn_CompLength_OneDay.TabStop = True
        Me.rbtn_CompLength_OneDay.UseVisualStyleBackColor = True
        '
        'rbtn_CompLength_TwoThreeDay
        '
        Me.rbtn_CompLength_TwoThreeDay.AutoSize = True
        Me.rbtn_CompLength_TwoThreeDay.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_CompLength_TwoThreeDay.Name = "rbtn_CompLength_TwoThreeDay"
        Me.rbtn_CompLength_TwoThreeDay.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_CompLength_TwoThreeDay.TabIndex = 1
        Me.rbtn_CompLength_TwoThreeDay.TabStop = True
        Me.rbtn_CompLength_TwoThreeDay.UseVisualStyleBackColor = True
        '
        'btn_Save_CompLength
        '
        Me.btn_Save_CompLength.Location = New System.Drawing.Point(250, 20)
        Me.btn_Save_CompLength.Name = "btn_Save_CompLength"
        Me.btn_Save_CompLength.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_CompLength.TabIndex = 2
        Me.btn_Save_CompLength.Text = "Save"
        Me.btn_Save_CompLength.UseVisualStyleBackColor = True
        Me.btn_Save_CompLength.Visible = False
        '
        'btn_Reset_CompLength
        '
        Me.btn_Reset_CompLength.Location = New System.Drawing.Point(315, 20)
        Me.btn_Reset_CompLength.Name = "btn_Reset_CompLength"
        Me.btn_Reset_CompLength.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_CompLength.TabIndex = 3
        Me.btn_Reset_CompLength.Text = "Reset"
        Me.btn_Reset_CompLength.UseVisualStyleBackColor = True
        Me.btn_Reset_CompLength.Visible = False
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(380, 20)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(60, 23)
        Me.Button13.TabIndex = 4
        Me.Button13.Text = "?"
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Visible = False
        '
        'gbox_TypeOfComp
        '
        Me.gbox_TypeOfComp.Controls.Add(Me.Button6)
        Me.gbox_TypeOfComp.Controls.Add(Me.btn_Reset_CompType)
        Me.gbox_TypeOfComp.Controls.Add(Me.btn_Save_CompType)
        Me.gbox_TypeOfComp.Controls.Add(Me.rbtn_CompType_Team)
        Me.gbox_TypeOfComp.Controls.Add(Me.rbtn_CompType_Pair)
        Me.gbox_TypeOfComp.Controls.Add(Me.rbtn_CompType_Individuals)
        Me.gbox_TypeOfComp.Location = New System.Drawing.Point(740, 225)
        Me.gbox_TypeOfComp.Name = "gbox_TypeOfComp"
        Me.gbox_TypeOfComp.Size = New System.Drawing.Size(700, 110)
        Me.gbox_TypeOfComp.TabIndex = 11
        '
        'rbtn_CompType_Individuals
        '
        Me.rbtn_CompType_Individuals.AutoSize = True
        Me.rbtn_CompType_Individuals.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_CompType_Individuals.Name = "rbtn_CompType_Individuals"
        Me.rbtn_CompType_Individuals.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_CompType_Individuals.TabIndex = 0
        Me.rbtn_CompType_Individuals.TabStop = True
        Me.rbtn_CompType_Individuals.UseVisualStyleBackColor = True
        '
        'rbtn_CompType_Pair
        '
        Me.rbtn_CompType_Pair.AutoSize = True
        Me.rbtn_CompType_Pair.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_CompType_Pair.Name = "rbtn_CompType_Pair"
        Me.rbtn_CompType_Pair.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_CompType_Pair.TabIndex = 1
        Me.rbtn_CompType_Pair.TabStop = True
        Me.rbtn_CompType_Pair.UseVisualStyleBackColor = True
        '
        'rbtn_CompType_Team
        '
        Me.rbtn_CompType_Team.AutoSize = True
        Me.rbtn_CompType_Team.Location = New System.Drawing.Point(20, 75)
        Me.rbtn_CompType_Team.Name = "rbtn_CompType_Team"
        Me.rbtn_CompType_Team.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_CompType_Team.TabIndex = 2
        Me.rbtn_CompType_Team.TabStop = True
        Me.rbtn_CompType_Team.UseVisualStyleBackColor = True
        '
        'btn_Save_CompType
        '
        Me.btn_Save_CompType.Location = New System.Drawing.Point(250, 20)
        Me.btn_Save_CompType.Name = "btn_Save_CompType"
        Me.btn_Save_CompType.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_CompType.TabIndex = 3
        Me.btn_Save_CompType.Text = "Save"
        Me.btn_Save_CompType.UseVisualStyleBackColor = True
        Me.btn_Save_CompType.Visible = False
        '
        'btn_Reset_CompType
        '
        Me.btn_Reset_CompType.Location = New System.Drawing.Point(315, 20)
        Me.btn_Reset_CompType.Name = "btn_Reset_CompType"
        Me.btn_Reset_CompType.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_CompType.TabIndex = 4
        Me.btn_Reset_CompType.Text = "Reset"
        Me.btn_Reset_CompType.UseVisualStyleBackColor = True
        Me.btn_Reset_CompType.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(380, 20)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 23)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "?"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'gbox_NoOfSessions
        '
        Me.gbox_NoOfSessions.Controls.Add(Me.Button9)
        Me.gbox_NoOfSessions.Controls.Add(Me.btn_Reset_Sessions)
        Me.gbox_NoOfSessions.Controls.Add(Me.btn_Save_Sessions)
        Me.gbox_NoOfSessions.Controls.Add(Me.rbtn_NoofSes_4)
        Me.gbox_NoOfSessions.Controls.Add(Me.rbtn_NoofSes_3)
        Me.gbox_NoOfSessions.Controls.Add(Me.rbtn_NoofSes_2)
        Me.gbox_NoOfSessions.Controls.Add(Me.rbtn_NoofSes_1)
        Me.gbox_NoOfSessions.Location = New System.Drawing.Point(740, 355)
        Me.gbox_NoOfSessions.Name = "gbox_NoOfSessions"
        Me.gbox_NoOfSessions.Size = New System.Drawing.Size(700, 135)
        Me.gbox_NoOfSessions.TabIndex = 12
        '
        'rbtn_NoofSes_1
        '
        Me.rbtn_NoofSes_1.AutoSize = True
        Me.rbtn_NoofSes_1.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_NoofSes_1.Name = "rbtn_NoofSes_1"
        Me.rbtn_NoofSes_1.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_NoofSes_1.TabIndex = 0
        Me.rbtn_NoofSes_1.TabStop = True
        Me.rbtn_NoofSes_1.UseVisualStyleBackColor = True
        '
        'rbtn_NoofSes_2
        '
        Me.rbtn_NoofSes_2.AutoSize = True
        Me.rbtn_NoofSes_2.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_NoofSes_2.Name = "rbtn_NoofSes_2"
        Me.rbtn_NoofSes_2.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_NoofSes_2.TabIndex = 1
        Me.rbtn_NoofSes_2.TabStop = True
        Me.rbtn_NoofSes_2.UseVisualStyleBackColor = True
        '
        'rbtn_NoofSes_3
        '
        Me.rbtn_NoofSes_3.AutoSize = True
        Me.rbtn_NoofSes_3.Location = New System.Drawing.Point(20, 75)
        Me.rbtn_NoofSes_3.Name = "rbtn_NoofSes_3"
        Me.rbtn_NoofSes_3.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_NoofSes_3.TabIndex = 2
        Me.rbtn_NoofSes_3.TabStop = True
        Me.rbtn_NoofSes_3.UseVisualStyleBackColor = True
        '
        'rbtn_NoofSes_4
        '
        Me.rbtn_NoofSes_4.AutoSize = True
        Me.rbtn_NoofSes_4.Location = New System.Drawing.Point(20, 100)
        Me.rbtn_NoofSes_4.Name = "rbtn_NoofSes_4"
        Me.rbtn_NoofSes_4.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_NoofSes_4.TabIndex = 3
        Me.rbtn_NoofSes_4.TabStop = True
        Me.rbtn_NoofSes_4.UseVisualStyleBackColor = True
        '
        'btn_Save_Sessions
        '
        Me.btn_Save_Sessions.Location = New System.Drawing.Point(250, 20)
        Me.btn_Save_Sessions.Name = "btn_Save_Sessions"
        Me.btn_Save_Sessions.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_Sessions.TabIndex = 4
        Me.btn_Save_Sessions.Text = "Save"
        Me.btn_Save_Sessions.UseVisualStyleBackColor = True
        Me.btn_Save_Sessions.Visible = False
        '
        'btn_Reset_Sessions
        '
        Me.btn_Reset_Sessions.Location = New System.Drawing.Point(315, 20)
        Me.btn_Reset_Sessions.Name = "btn_Reset_Sessions"
        Me.btn_Reset_Sessions.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_Sessions.TabIndex = 5
        Me.btn_Reset_Sessions.Text = "Reset"
        Me.btn_Reset_Sessions.UseVisualStyleBackColor = True
        Me.btn_Reset_Sessions.Visible = False
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(380, 20)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(60, 23)
        Me.Button9.TabIndex = 6
        Me.Button9.Text = "?"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Visible = False
        '
        'gbox_NoOfFinales
        '
        Me.gbox_NoOfFinales.Controls.Add(Me.Button10)
        Me.gbox_NoOfFinales.Controls.Add(Me.btn_Reset_Finales)
        Me.gbox_NoOfFinales.Controls.Add(Me.btn_Save_Finales)
        Me.gbox_NoOfFinales.Controls.Add(Me.rbtn_NumFinales_2)
        Me.gbox_NoOfFinales.Controls.Add(Me.rbtn_NumFinales_1)
        Me.gbox_NoOfFinales.Controls.Add(Me.rbtn_NumFinales_0)
        Me.gbox_NoOfFinales.Location = New System.Drawing.Point(740, 510)
        Me.gbox_NoOfFinales.Name = "gbox_NoOfFinales"
        Me.gbox_NoOfFinales.Size = New System.Drawing.Size(700, 110)
        Me.gbox_NoOfFinales.TabIndex = 13
        '
        'rbtn_NumFinales_0
        '
        Me.rbtn_NumFinales_0.AutoSize = True
        Me.rbtn_NumFinales_0.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_NumFinales_0.Name = "rbtn_NumFinales_0"
        Me.rbtn_NumFinales_0.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_NumFinales_0.TabIndex = 0
        Me.rbtn_NumFinales_0.TabStop = True
        Me.rbtn_NumFinales_0.UseVisualStyleBackColor = True
        '
        'rbtn_NumFinales_1
        '
        Me.rbtn_NumFinales_1.AutoSize = True
        Me.rbtn_NumFinales_1.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_NumFinales_1.Name = "rbtn_NumFinales_1"
        Me.rbtn_NumFinales_1.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_NumFinales_1.TabIndex = 1
        Me.rbtn_NumFinales_1.TabStop = True
        Me.rbtn_NumFinales_1.UseVisualStyleBackColor = True
        '
        'rbtn_NumFinales_2
        '
        Me.rbtn_NumFinales_2.AutoSize = True
        Me.rbtn_NumFinales_2.Location = New System.Drawing.Point(20, 75)
        Me.rbtn_NumFinales_2.Name = "rbtn_NumFinales_2"
        Me.rbtn_NumFinales_2.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_NumFinales_2.TabIndex = 2
        Me.rbtn_NumFinales_2.TabStop = True
        Me.rbtn_NumFinales_2.UseVisualStyleBackColor = True
        '
        'btn_Save_Finales
        '
        Me.btn_Save_Finales.Location = New System.Drawing.Point(250, 20)
        Me.btn_Save_Finales.Name = "btn_Save_Finales"
        Me.btn_Save_Finales.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_Finales.TabIndex = 3
        Me.btn_Save_Finales.Text = "Save"
        Me.btn_Save_Finales.UseVisualStyleBackColor = True
        Me.btn_Save_Finales.Visible = False
        '
        'btn_Reset_Finales
        '
        Me.btn_Reset_Finales.Location = New System.Drawing.Point(315, 20)
        Me.btn_Reset_Finales.Name = "btn_Reset_Finales"
        Me.btn_Reset_Finales.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_Finales.TabIndex = 4
        Me.btn_Reset_Finales.Text = "Reset"
        Me.btn_Reset_Finales.UseVisualStyleBackColor = True
        Me.btn_Reset_Finales.Visible = False
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(380, 20)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(60, 23)
        Me.Button10.TabIndex = 5
        Me.Button10.Text = "?"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Visible = False
        '
        'gbox_NoOfLanes
        '
        Me.gbox_NoOfLanes.Controls.Add(Me.Button12)
        Me.gbox_NoOfLanes.Controls.Add(Me.btn_Reset_Lanes)
        Me.gbox_NoOfLanes.Controls.Add(Me.btn_Save_Lanes)
        Me.gbox_NoOfLanes.Controls.Add(Me.cbox_Max_NoofLanes)
        Me.gbox_NoOfLanes.Controls.Add(Me.Label7)
        Me.gbox_NoOfLanes.Controls.Add(Me.cbox_Pref_NoofLanes)
        Me.gbox_NoOfLanes.Controls.Add(Me.Label6)
        Me.gbox_NoOfLanes.Location = New System.Drawing.Point(740, 640)
        Me.gbox_NoOfLanes.Name = "gbox_NoOfLanes"
        Me.gbox_NoOfLanes.Size = New System.Drawing.Size(700, 85)
        Me.gbox_NoOfLanes.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(200, 13)
        Me.Label6.TabIndex = 0
        '
        'cbox_Pref_NoofLanes
        '
        Me.cbox_Pref_NoofLanes.FormattingEnabled = True
        Me.cbox_Pref_NoofLanes.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8"})
        Me.cbox_Pref_NoofLanes.Location = New System.Drawing.Point(250, 25)
        Me.cbox_Pref_NoofLanes.Name = "cbox_Pref_NoofLanes"
        Me.cbox_Pref_NoofLanes.Size = New System.Drawing.Size(60, 21)
        Me.cbox_Pref_NoofLanes.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(200, 13)
        Me.Label7.TabIndex = 2
        '
        'cbox_Max_NoofLanes
        '
        Me.cbox_Max_NoofLanes.FormattingEnabled = True
        Me.cbox_Max_NoofLanes.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8"})
        Me.cbox_Max_NoofLanes.Location = New System.Drawing.Point(250, 52)
        Me.cbox_Max_NoofLanes.Name = "cbox_Max_NoofLanes"
        Me.cbox_Max_NoofLanes.Size = New System.Drawing.Size(60, 21)
        Me.cbox_Max_NoofLanes.TabIndex = 3
        '
        'btn_Save_Lanes
        '
        Me.btn_Save_Lanes.Location = New System.Drawing.Point(350, 20)
        Me.btn_Save_Lanes.Name = "btn_Save_Lanes"
        Me.btn_Save_Lanes.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_Lanes.TabIndex = 4
        Me.btn_Save_Lanes.Text = "Save"
        Me.btn_Save_Lanes.UseVisualStyleBackColor = True
        Me.btn_Save_Lanes.Visible = False
        '
        'btn_Reset_Lanes
        '
        Me.btn_Reset_Lanes.Location = New System.Drawing.Point(415, 20)
        Me.btn_Reset_Lanes.Name = "btn_Reset_Lanes"
        Me.btn_Reset_Lanes.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_Lanes.TabIndex = 5
        Me.btn_Reset_Lanes.Text = "Reset"
        Me.btn_Reset_Lanes.UseVisualStyleBackColor = True
        Me.btn_Reset_Lanes.Visible = False
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(480, 20)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(60, 23)
        Me.Button12.TabIndex = 6
        Me.Button12.Text = "?"
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Visible = False
        '
        'gbox_NoOfRaces
        '
        Me.gbox_NoOfRaces.Controls.Add(Me.Button3)
        Me.gbox_NoOfRaces.Controls.Add(Me.btn_Reset_Races)
        Me.gbox_NoOfRaces.Controls.Add(Me.btn_Save_Races)
        Me.gbox_NoOfRaces.Controls.Add(Me.cbox_NumRacesFin)
        Me.gbox_NoOfRaces.Controls.Add(Me.Label5)
        Me.gbox_NoOfRaces.Controls.Add(Me.cbox_NumRacesSes)
        Me.gbox_NoOfRaces.Controls.Add(Me.Label4)
        Me.gbox_NoOfRaces.Location = New System.Drawing.Point(740, 745)
        Me.gbox_NoOfRaces.Name = "gbox_NoOfRaces"
        Me.gbox_NoOfRaces.Size = New System.Drawing.Size(700, 85)
        Me.gbox_NoOfRaces.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 13)
        Me.Label4.TabIndex = 0
        '
        'cbox_NumRacesSes
        '
        Me.cbox_NumRacesSes.FormattingEnabled = True
        Me.cbox_NumRacesSes.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14"})
        Me.cbox_NumRacesSes.Location = New System.Drawing.Point(250, 25)
        Me.cbox_NumRacesSes.Name = "cbox_NumRacesSes"
        Me.cbox_NumRacesSes.Size = New System.Drawing.Size(60, 21)
        Me.cbox_NumRacesSes.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 13)
        Me.Label5.TabIndex = 2
        '
        'cbox_NumRacesFin
        '
        Me.cbox_NumRacesFin.FormattingEnabled = True
        Me.cbox_NumRacesFin.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14"})
        Me.cbox_NumRacesFin.Location = New System.Drawing.Point(250, 52)
        Me.cbox_NumRacesFin.Name = "cbox_NumRacesFin"
        Me.cbox_NumRacesFin.Size = New System.Drawing.Size(60, 21)
        Me.cbox_NumRacesFin.TabIndex = 3
        '
        'btn_Save_Races
        '
        Me.btn_Save_Races.Location = New System.Drawing.Point(350, 20)
        Me.btn_Save_Races.Name = "btn_Save_Races"
        Me.btn_Save_Races.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_Races.TabIndex = 4
        Me.btn_Save_Races.Text = "Save"
        Me.btn_Save_Races.UseVisualStyleBackColor = True
        Me.btn_Save_Races.Visible = False
        '
        'btn_Reset_Races
        '
        Me.btn_Reset_Races.Location = New System.Drawing.Point(415, 20)
        Me.btn_Reset_Races.Name = "btn_Reset_Races"
        Me.btn_Reset_Races.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_Races.TabIndex = 5
        Me.btn_Reset_Races.Text = "Reset"
        Me.btn_Reset_Races.UseVisualStyleBackColor = True
        Me.btn_Reset_Races.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(480, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 23)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "?"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'gbox_TypeOfRaces
        '
        Me.gbox_TypeOfRaces.Controls.Add(Me.Button2)
        Me.gbox_TypeOfRaces.Controls.Add(Me.btn_reset_RaceType)
        Me.gbox_TypeOfRaces.Controls.Add(Me.btn_save_RaceType)
        Me.gbox_TypeOfRaces.Controls.Add(Me.rbtn_RaceType_Cust)
        Me.gbox_TypeOfRaces.Controls.Add(Me.rbtn_RaceType_Pony)
        Me.gbox_TypeOfRaces.Controls.Add(Me.rbtn_RaceType_Dom)
        Me.gbox_TypeOfRaces.Controls.Add(Me.rbtn_RaceType_Int)
        Me.gbox_TypeOfRaces.Location = New System.Drawing.Point(740, 850)
        Me.gbox_TypeOfRaces.Name = "gbox_TypeOfRaces"
        Me.gbox_TypeOfRaces.Size = New System.Drawing.Size(700, 135)
        Me.gbox_TypeOfRaces.TabIndex = 16
        '
        'rbtn_RaceType_Int
        '
        Me.rbtn_RaceType_Int.AutoSize = True
        Me.rbtn_RaceType_Int.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_RaceType_Int.Name = "rbtn_RaceType_Int"
        Me.rbtn_RaceType_Int.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_RaceType_Int.TabIndex = 0
        Me.rbtn_RaceType_Int.TabStop = True
        Me.rbtn_RaceType_Int.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Dom
        '
        Me.rbtn_RaceType_Dom.AutoSize = True
        Me.rbtn_RaceType_Dom.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_RaceType_Dom.Name = "rbtn_RaceType_Dom"
        Me.rbtn_RaceType_Dom.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_RaceType_Dom.TabIndex = 1
        Me.rbtn_RaceType_Dom.TabStop = True
        Me.rbtn_RaceType_Dom.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Pony
        '
        Me.rbtn_RaceType_Pony.AutoSize = True
        Me.rbtn_RaceType_Pony.Location = New System.Drawing.Point(20, 75)
        Me.rbtn_RaceType_Pony.Name = "rbtn_RaceType_Pony"
        Me.rbtn_RaceType_Pony.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_RaceType_Pony.TabIndex = 2
        Me.rbtn_RaceType_Pony.TabStop = True
        Me.rbtn_RaceType_Pony.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Cust
        '
        Me.rbtn_RaceType_Cust.AutoSize = True
        Me.rbtn_RaceType_Cust.Location = New System.Drawing.Point(20, 100)
        Me.rbtn_RaceType_Cust.Name = "rbtn_RaceType_Cust"
        Me.rbtn_RaceType_Cust.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_RaceType_Cust.TabIndex = 3
        Me.rbtn_RaceType_Cust.TabStop = True
        Me.rbtn_RaceType_Cust.UseVisualStyleBackColor = True
        '
        'btn_save_RaceType
        '
        Me.btn_save_RaceType.Location = New System.Drawing.Point(250, 20)
        Me.btn_save_RaceType.Name = "btn_save_RaceType"
        Me.btn_save_RaceType.Size = New System.Drawing.Size(60, 23)
        Me.btn_save_RaceType.TabIndex = 4
        Me.btn_save_RaceType.Text = "Save"
        Me.btn_save_RaceType.UseVisualStyleBackColor = True
        Me.btn_save_RaceType.Visible = False
        '
        'btn_reset_RaceType
        '
        Me.btn_reset_RaceType.Location = New System.Drawing.Point(315, 20)
        Me.btn_reset_RaceType.Name = "btn_reset_RaceType"
        Me.btn_reset_RaceType.Size = New System.Drawing.Size(60, 23)
        Me.btn_reset_RaceType.TabIndex = 5
        Me.btn_reset_RaceType.Text = "Reset"
        Me.btn_reset_RaceType.UseVisualStyleBackColor = True
        Me.btn_reset_RaceType.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(380, 20)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 23)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "?"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'gbox_LanguageChoise
        '
        Me.gbox_LanguageChoise.Controls.Add(Me.Button7)
        Me.gbox_LanguageChoise.Controls.Add(Me.btn_reset_Language)
        Me.gbox_LanguageChoise.Controls.Add(Me.cbox_UseThisLanguage)
        Me.gbox_LanguageChoise.Controls.Add(Me.rbtn_UseThisLanguage)
        Me.gbox_LanguageChoise.Controls.Add(Me.rbtn_UseDefaultLanguage)
        Me.gbox_LanguageChoise.Location = New System.Drawing.Point(20, 680)
        Me.gbox_LanguageChoise.Name = "gbox_LanguageChoise"
        Me.gbox_LanguageChoise.Size = New System.Drawing.Size(700, 85)
        Me.gbox_LanguageChoise.TabIndex = 17
        Me.gbox_LanguageChoise.Text = "Language"
        Me.gbox_LanguageChoise.Visible = False
        '
        'rbtn_UseDefaultLanguage
        '
        Me.rbtn_UseDefaultLanguage.AutoSize = True
        Me.rbtn_UseDefaultLanguage.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_UseDefaultLanguage.Name = "rbtn_UseDefaultLanguage"
        Me.rbtn_UseDefaultLanguage.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_UseDefaultLanguage.TabIndex = 0
        Me.rbtn_UseDefaultLanguage.TabStop = True
        Me.rbtn_UseDefaultLanguage.Text = "Use the default language"
        Me.rbtn_UseDefaultLanguage.UseVisualStyleBackColor = True
        '
        'rbtn_UseThisLanguage
        '
        Me.rbtn_UseThisLanguage.AutoSize = True
        Me.rbtn_UseThisLanguage.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_UseThisLanguage.Name = "rbtn_UseThisLanguage"
        Me.rbtn_UseThisLanguage.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_UseThisLanguage.TabIndex = 1
        Me.rbtn_UseThisLanguage.TabStop = True
        Me.rbtn_UseThisLanguage.Text = "Use this language:"
        Me.rbtn_UseThisLanguage.UseVisualStyleBackColor = True
        '
        'cbox_UseThisLanguage
        '
        Me.cbox_UseThisLanguage.FormattingEnabled = True
        Me.cbox_UseThisLanguage.Location = New System.Drawing.Point(200, 47)
        Me.cbox_UseThisLanguage.Name = "cbox_UseThisLanguage"
        Me.cbox_UseThisLanguage.Size = New System.Drawing.Size(250, 21)
        Me.cbox_UseThisLanguage.TabIndex = 2
        '
        'btn_reset_Language
        '
        Me.btn_reset_Language.Location = New System.Drawing.Point(500, 20)
        Me.btn_reset_Language.Name = "btn_reset_Language"
        Me.btn_reset_Language.Size = New System.Drawing.Size(60, 23)
        Me.btn_reset_Language.TabIndex = 3
        Me.btn_reset_Language.Text = "Reset"
        Me.btn_reset_Language.UseVisualStyleBackColor = True
        Me.btn_reset_Language.Visible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(565, 20)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 23)
        Me.Button7.TabIndex = 4
        Me.Button7.Text = "?"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'gbox_DrawQuality
        '
        Me.gbox_DrawQuality.Controls.Add(Me.Button1)
        Me.gbox_DrawQuality.Controls.Add(Me.btn_Reset_DrawQu)
        Me.gbox_DrawQuality.Controls.Add(Me.btn_Save_DrawQu)
        Me.gbox_DrawQuality.Controls.Add(Me.rbtn_DrawQuality2)
        Me.gbox_DrawQuality.Controls.Add(Me.rbtn_DrawQuality1)
        Me.gbox_DrawQuality.Location = New System.Drawing.Point(20, 780)
        Me.gbox_DrawQuality.Name = "gbox_DrawQuality"
        Me.gbox_DrawQuality.Size = New System.Drawing.Size(700, 85)
        Me.gbox_DrawQuality.TabIndex = 18
        Me.gbox_DrawQuality.Text = "Draw quality"
        Me.gbox_DrawQuality.Visible = False
        '
        'rbtn_DrawQuality1
        '
        Me.rbtn_DrawQuality1.AutoSize = True
        Me.rbtn_DrawQuality1.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_DrawQuality1.Name = "rbtn_DrawQuality1"
        Me.rbtn_DrawQuality1.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_DrawQuality1.TabIndex = 0
        Me.rbtn_DrawQuality1.TabStop = True
        Me.rbtn_DrawQuality1.Text = "Quality 1"
        Me.rbtn_DrawQuality1.UseVisualStyleBackColor = True
        '
        'rbtn_DrawQuality2
        '
        Me.rbtn_DrawQuality2.AutoSize = True
        Me.rbtn_DrawQuality2.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_DrawQuality2.Name = "rbtn_DrawQuality2"
        Me.rbtn_DrawQuality2.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_DrawQuality2.TabIndex = 1
        Me.rbtn_DrawQuality2.TabStop = True
        Me.rbtn_DrawQuality2.Text = "Quality 2"
        Me.rbtn_DrawQuality2.UseVisualStyleBackColor = True
        '
        'btn_Save_DrawQu
        '
        Me.btn_Save_DrawQu.Location = New System.Drawing.Point(250, 20)
        Me.btn_Save_DrawQu.Name = "btn_Save_DrawQu"
        Me.btn_Save_DrawQu.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_DrawQu.TabIndex = 2
        Me.btn_Save_DrawQu.Text = "Save"
        Me.btn_Save_DrawQu.UseVisualStyleBackColor = True
        Me.btn_Save_DrawQu.Visible = False
        '
        'btn_Reset_DrawQu
        '
        Me.btn_Reset_DrawQu.Location = New System.Drawing.Point(315, 20)
        Me.btn_Reset_DrawQu.Name = "btn_Reset_DrawQu"
        Me.btn_Reset_DrawQu.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_DrawQu.TabIndex = 3
        Me.btn_Reset_DrawQu.Text = "Reset"
        Me.btn_Reset_DrawQu.UseVisualStyleBackColor = True
        Me.btn_Reset_DrawQu.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(380, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "?"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'gbox_DrawValidationType
        '
        Me.gbox_DrawValidationType.Controls.Add(Me.Button4)
        Me.gbox_DrawValidationType.Controls.Add(Me.btn_Reset_DrawValType)
        Me.gbox_DrawValidationType.Controls.Add(Me.btn_Save_DrawValType)
        Me.gbox_DrawValidationType.Controls.Add(Me.rbtn_DrawValTypeB)
        Me.gbox_DrawValidationType.Controls.Add(Me.rbtn_DrawValType2)
        Me.gbox_DrawValidationType.Controls.Add(Me.rbtn_DrawValType1)
        Me.gbox_DrawValidationType.Location = New System.Drawing.Point(20, 880)
        Me.gbox_DrawValidationType.Name = "gbox_DrawValidationType"
        Me.gbox_DrawValidationType.Size = New System.Drawing.Size(700, 110)
        Me.gbox_DrawValidationType.TabIndex = 19
        Me.gbox_DrawValidationType.Text = "Draw validation type"
        Me.gbox_DrawValidationType.Visible = False
        '
        'rbtn_DrawValType1
        '
        Me.rbtn_DrawValType1.AutoSize = True
        Me.rbtn_DrawValType1.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_DrawValType1.Name = "rbtn_DrawValType1"
        Me.rbtn_DrawValType1.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_DrawValType1.TabIndex = 0
        Me.rbtn_DrawValType1.TabStop = True
        Me.rbtn_DrawValType1.Text = "Type 1"
        Me.rbtn_DrawValType1.UseVisualStyleBackColor = True
        '
        'rbtn_DrawValType2
        '
        Me.rbtn_DrawValType2.AutoSize = True
        Me.rbtn_DrawValType2.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_DrawValType2.Name = "rbtn_DrawValType2"
        Me.rbtn_DrawValType2.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_DrawValType2.TabIndex = 1
        Me.rbtn_DrawValType2.TabStop = True
        Me.rbtn_DrawValType2.Text = "Type 2"
        Me.rbtn_DrawValType2.UseVisualStyleBackColor = True
        '
        'rbtn_DrawValTypeB
        '
        Me.rbtn_DrawValTypeB.AutoSize = True
        Me.rbtn_DrawValTypeB.Location = New System.Drawing.Point(20, 75)
        Me.rbtn_DrawValTypeB.Name = "rbtn_DrawValTypeB"
        Me.rbtn_DrawValTypeB.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_DrawValTypeB.TabIndex = 2
        Me.rbtn_DrawValTypeB.TabStop = True
        Me.rbtn_DrawValTypeB.Text = "Type B"
        Me.rbtn_DrawValTypeB.UseVisualStyleBackColor = True
        '
        'btn_Save_DrawValType
        '
        Me.btn_Save_DrawValType.Location = New System.Drawing.Point(250, 20)
        Me.btn_Save_DrawValType.Name = "btn_Save_DrawValType"
        Me.btn_Save_DrawValType.Size = New System.Drawing.Size(60, 23)
        Me.btn_Save_DrawValType.TabIndex = 3
        Me.btn_Save_DrawValType.Text = "Save"
        Me.btn_Save_DrawValType.UseVisualStyleBackColor = True
        Me.btn_Save_DrawValType.Visible = False
        '
        'btn_Reset_DrawValType
        '
        Me.btn_Reset_DrawValType.Location = New System.Drawing.Point(315, 20)
        Me.btn_Reset_DrawValType.Name = "btn_Reset_DrawValType"
        Me.btn_Reset_DrawValType.Size = New System.Drawing.Size(60, 23)
        Me.btn_Reset_DrawValType.TabIndex = 4
        Me.btn_Reset_DrawValType.Text = "Reset"
        Me.btn_Reset_DrawValType.UseVisualStyleBackColor = True
        Me.btn_Reset_DrawValType.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(380, 20)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 23)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "?"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'gbox_NumSessionsSeeding
        '
        Me.gbox_NumSessionsSeeding.Controls.Add(Me.Button16)
        Me.gbox_NumSessionsSeeding.Controls.Add(Me.rbtn_All)
        Me.gbox_NumSessionsSeeding.Controls.Add(Me.rbtn_LastOnly)
        Me.gbox_NumSessionsSeeding.Location = New System.Drawing.Point(20, 1000)
        Me.gbox_NumSessionsSeeding.Name = "gbox_NumSessionsSeeding"
        Me.gbox_NumSessionsSeeding.Size = New System.Drawing.Size(700, 85)
        Me.gbox_NumSessionsSeeding.TabIndex = 20
        Me.gbox_NumSessionsSeeding.Text = "Sessions used for seeding"
        Me.gbox_NumSessionsSeeding.Visible = False
        '
        'rbtn_LastOnly
        '
        Me.rbtn_LastOnly.AutoSize = True
        Me.rbtn_LastOnly.Location = New System.Drawing.Point(20, 25)
        Me.rbtn_LastOnly.Name = "rbtn_LastOnly"
        Me.rbtn_LastOnly.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_LastOnly.TabIndex = 0
        Me.rbtn_LastOnly.TabStop = True
        Me.rbtn_LastOnly.Text = "Last session only"
        Me.rbtn_LastOnly.UseVisualStyleBackColor = True
        '
        'rbtn_All
        '
        Me.rbtn_All.AutoSize = True
        Me.rbtn_All.Location = New System.Drawing.Point(20, 50)
        Me.rbtn_All.Name = "rbtn_All"
        Me.rbtn_All.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_All.TabIndex = 1
        Me.rbtn_All.TabStop = True
        Me.rbtn_All.Text = "All sessions"
        Me.rbtn_All.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(250, 20)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(60, 23)
        Me.Button16.TabIndex = 2
        Me.Button16.Text = "?"
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Visible = False
        '
        'tbox_Help
        '
        Me.tbox_Help.Location = New System.Drawing.Point(740, 1000)
        Me.tbox_Help.Multiline = True
        Me.tbox_Help.Name = "tbox_Help"
        Me.tbox_Help.ReadOnly = True
        Me.tbox_Help.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbox_Help.Size = New System.Drawing.Size(400, 100)
        Me.tbox_Help.TabIndex = 21
        Me.tbox_Help.Visible = False
        '
        'frm_GlobalParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 660)
        Me.Controls.Add(Me.tbox_Help)
        Me.Controls.Add(Me.gbox_NumSessionsSeeding)
        Me.Controls.Add(Me.gbox_DrawValidationType)
        Me.Controls.Add(Me.gbox_DrawQuality)
        Me.Controls.Add(Me.gbox_LanguageChoise)
        Me.Controls.Add(Me.gbox_TypeOfRaces)
        Me.Controls.Add(Me.gbox_NoOfRaces)
        Me.Controls.Add(Me.gbox_NoOfLanes)
        Me.Controls.Add(Me.gbox_NoOfFinales)
        Me.Controls.Add(Me.gbox_NoOfSessions)
        Me.Controls.Add(Me.gbox_TypeOfComp)
        Me.Controls.Add(Me.gbox_LengthOfComp)
        Me.Controls.Add(Me.gbox_FtpOptions)
        Me.Controls.Add(Me.gbox_PaperSize)
        Me.Controls.Add(Me.gbox_GPInfoCenter)
        Me.Controls.Add(Me.gbox_FolderforBackupRestore)
        Me.Controls.Add(Me.gbox_FolderforPrintouts)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_SaveAll)
        Me.Controls.Add(Me.btn_ResetAll)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.tctrl_Parms)
        Me.Name = "frm_GlobalParameters"
        Me.Location = New System.Drawing.Point(22, 22)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Global Parameters"
        Me.tctrl_Parms.ResumeLayout(False)
        Me.tpg_1.ResumeLayout(False)
        Me.tpg_2.ResumeLayout(False)
        Me.gbox_FolderforPrintouts.ResumeLayout(False)
        Me.gbox_FolderforBackupRestore.ResumeLayout(False)
        Me.gbox_GPInfoCenter.ResumeLayout(False)
        Me.gbox_GPInfoCenter.PerformLayout()
        Me.gbox_PaperSize.ResumeLayout(False)
        Me.gbox_PaperSize.PerformLayout()
        Me.gbox_FtpOptions.ResumeLayout(False)
        Me.gbox_FtpOptions.PerformLayout()
        Me.gbox_LengthOfComp.ResumeLayout(False)
        Me.gbox_LengthOfComp.PerformLayout()
        Me.gbox_TypeOfComp.ResumeLayout(False)
        Me.gbox_TypeOfComp.PerformLayout()
        Me.gbox_NoOfSessions.ResumeLayout(False)
        Me.gbox_NoOfSessions.PerformLayout()
        Me.gbox_NoOfFinales.ResumeLayout(False)
        Me.gbox_NoOfFinales.PerformLayout()
        Me.gbox_NoOfLanes.ResumeLayout(False)
        Me.gbox_NoOfLanes.PerformLayout()
        Me.gbox_NoOfRaces.ResumeLayout(False)
        Me.gbox_NoOfRaces.PerformLayout()
        Me.gbox_TypeOfRaces.ResumeLayout(False)
        Me.gbox_TypeOfRaces.PerformLayout()
        Me.gbox_LanguageChoise.ResumeLayout(False)
        Me.gbox_LanguageChoise.PerformLayout()
        Me.gbox_DrawQuality.ResumeLayout(False)
        Me.gbox_DrawQuality.PerformLayout()
        Me.gbox_DrawValidationType.ResumeLayout(False)
        Me.gbox_DrawValidationType.PerformLayout()
        Me.gbox_NumSessionsSeeding.ResumeLayout(False)
        Me.gbox_NumSessionsSeeding.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents gbox_FtpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chbox_FtpOptions_KeepAlive As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_FtpOptions_UseBinary As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_FtpOptions_UsePassive As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_FtpOptions_EnableSsl As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbox_FtpOptions_TimeOut As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbox_FtpSitePwd As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbox_FtpSite As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbox_FtpPublicPath As System.Windows.Forms.TextBox
    Friend WithEvents btn_Reset_DrawQu As System.Windows.Forms.Button
    Friend WithEvents rbtn_DrawQuality2 As System.Windows.Forms.RadioButton
    Friend WithEvents fbd_Backup As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents rbtn_RaceType_Cust As System.Windows.Forms.RadioButton
    Friend WithEvents btn_PrintFolder As System.Windows.Forms.Button
    Friend WithEvents btn_Help_PrintFolder As System.Windows.Forms.Button
    Friend WithEvents gbox_DrawQuality As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_Save_DrawQu As System.Windows.Forms.Button
    Friend WithEvents rbtn_DrawQuality1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NumFinales_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents btn_Reset_DrawValType As System.Windows.Forms.Button
    Friend WithEvents btn_Reset_Finales As System.Windows.Forms.Button
    Friend WithEvents btn_Save_Finales As System.Windows.Forms.Button
    Friend WithEvents rbtn_NumFinales_1 As System.Windows.Forms.RadioButton
    Friend WithEvents tctrl_Parms As System.Windows.Forms.TabControl
    Friend WithEvents tpg_1 As System.Windows.Forms.TabPage
    Friend WithEvents tpg_2 As System.Windows.Forms.TabPage
    Friend WithEvents gbox_GPInfoCenter As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbox_GPInfoCenter_Country As System.Windows.Forms.ComboBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents btn_BackupFolder As System.Windows.Forms.Button
    Friend WithEvents btn_Reset_PrintFolder As System.Windows.Forms.Button
    Friend WithEvents tbox_BackupFolder As System.Windows.Forms.TextBox
    Friend WithEvents btn_Reset_CompLength As System.Windows.Forms.Button
    Friend WithEvents gbox_FolderforBackupRestore As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents btn_Save_BackupFolder As System.Windows.Forms.Button
    Friend WithEvents btn_Reset_BackupFolder As System.Windows.Forms.Button
    Friend WithEvents btn_Save_PrintFolder As System.Windows.Forms.Button
    Friend WithEvents tbox_PrintFolder As System.Windows.Forms.TextBox
    Friend WithEvents gbox_FolderforPrintouts As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Save_DrawValType As System.Windows.Forms.Button
    Friend WithEvents btn_reset_Language As System.Windows.Forms.Button
    Friend WithEvents btn_ResetAll As System.Windows.Forms.Button
    Friend WithEvents rbtn_DrawValType1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DrawValTypeB As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DrawValType2 As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_LanguageChoise As System.Windows.Forms.GroupBox
    Friend WithEvents cbox_UseThisLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents rbtn_UseThisLanguage As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_UseDefaultLanguage As System.Windows.Forms.RadioButton
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents gbox_NoOfFinales As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_NumFinales_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents gbox_DrawValidationType As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btn_Reset_Races As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_Save_Races As System.Windows.Forms.Button
    Friend WithEvents gbox_LengthOfComp As System.Windows.Forms.GroupBox

End Class
