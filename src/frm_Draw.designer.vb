<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Draw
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
        Me.components = New System.ComponentModel.Container()
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.btn_CtrlLow = New System.Windows.Forms.Button()
        Me.btn_CtrlHigh = New System.Windows.Forms.Button()
        Me.lbl_FormID = New System.Windows.Forms.Label()
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.tbox_DrawInfo = New System.Windows.Forms.TextBox()
        Me.gbox_Noof = New System.Windows.Forms.GroupBox()
        Me.lbl_NumHeats = New System.Windows.Forms.Label()
        Me.cbox_NumHeats = New System.Windows.Forms.ComboBox()
        Me.lbl_NumLines = New System.Windows.Forms.Label()
        Me.cbox_NumLines = New System.Windows.Forms.ComboBox()
        Me.gbox_DrawMode = New System.Windows.Forms.GroupBox()
        Me.rbtn_DrawModeNormalDraw = New System.Windows.Forms.RadioButton()
        Me.rbtn_DrawModeSeeding = New System.Windows.Forms.RadioButton()
        Me.rbtn_DrawModeIMGADraw = New System.Windows.Forms.RadioButton()
        Me.pnl_Buttons = New System.Windows.Forms.Panel()
        Me.btn_DrawAllSessions = New System.Windows.Forms.Button()
        Me.btn_AnalyseDraw = New System.Windows.Forms.Button()
        Me.btn_AllocateNames = New System.Windows.Forms.Button()
        Me.btn_Rearrange = New System.Windows.Forms.Button()
        Me.btn_DeleteAll = New System.Windows.Forms.Button()
        Me.btn_PrintDraw = New System.Windows.Forms.Button()
        Me.btn_UploadDraw = New System.Windows.Forms.Button()
        Me.btn_CancelDraw = New System.Windows.Forms.Button()
        Me.btn_SelectHighQualityDraw = New System.Windows.Forms.Button()
        Me.gbox_DrawQuality = New System.Windows.Forms.GroupBox()
        Me.rbtn_DrawFast = New System.Windows.Forms.RadioButton()
        Me.rbtn_DrawBestKnown = New System.Windows.Forms.RadioButton()
        Me.rbtn_DrawExtensive = New System.Windows.Forms.RadioButton()
        Me.lbl_Million = New System.Windows.Forms.Label()
        Me.gbox_DrawStore = New System.Windows.Forms.GroupBox()
        Me.lbl_ChooseDraw = New System.Windows.Forms.Label()
        Me.cbox_SavedDraws = New System.Windows.Forms.ComboBox()
        Me.btn_SaveDrawToFile = New System.Windows.Forms.Button()
        Me.btn_RenameSavedDraw = New System.Windows.Forms.Button()
        Me.btn_DeleteSavedDraw = New System.Windows.Forms.Button()
        Me.gbox_DrawProgress = New System.Windows.Forms.GroupBox()
        Me.pbar_Draw = New System.Windows.Forms.ProgressBar()
        Me.tbox_NumProcessed = New System.Windows.Forms.TextBox()
        Me.tbox_PercentProcessed = New System.Windows.Forms.TextBox()
        Me.tbox_TimeRemaining = New System.Windows.Forms.TextBox()
        Me.gbox_ValPriority = New System.Windows.Forms.GroupBox()
        Me.rbtn_PriBalanced = New System.Windows.Forms.RadioButton()
        Me.rbtn_PriRule1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_PriRule2 = New System.Windows.Forms.RadioButton()
        Me.gbox_Weighting = New System.Windows.Forms.GroupBox()
        Me.lbl_2times = New System.Windows.Forms.Label()
        Me.cbox_2times = New System.Windows.Forms.ComboBox()
        Me.lbl_3times = New System.Windows.Forms.Label()
        Me.cbox_3times = New System.Windows.Forms.ComboBox()
        Me.lbl_4times = New System.Windows.Forms.Label()
        Me.cbox_4times = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbtn_Background = New System.Windows.Forms.RadioButton()
        Me.rbtn_Foreground = New System.Windows.Forms.RadioButton()
        Me.btn_PrintAnalyze = New System.Windows.Forms.Button()
        Me.btn_AnalyzeDrawOLD = New System.Windows.Forms.Button()
        Me.btn_Update = New System.Windows.Forms.Button()
        Me.tbox_HelpDrawQuality = New System.Windows.Forms.TextBox()
        Me.tbox_HelpDrawRules = New System.Windows.Forms.TextBox()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.lbl_AddInfoR1Twice = New System.Windows.Forms.Label()
        Me.rtbox_AddInfoR1Twice = New System.Windows.Forms.RichTextBox()
        Me.lbl_AddInfoR1ThreeTimes = New System.Windows.Forms.Label()
        Me.rtbox_AddInfoR1ThreeTimes = New System.Windows.Forms.RichTextBox()
        Me.lbl_AddInfoR1FourTimes = New System.Windows.Forms.Label()
        Me.rtbox_AddInfoR1FourTimes = New System.Windows.Forms.RichTextBox()
        Me.lbl_AddInfoR2Twice = New System.Windows.Forms.Label()
        Me.rtbox_AddInfoR2Twice = New System.Windows.Forms.RichTextBox()
        Me.lbl_AddInfoR2ThreeTimes = New System.Windows.Forms.Label()
        Me.rtbox_AddInfoR2ThreeTimes = New System.Windows.Forms.RichTextBox()
        Me.lbl_AddInfoR2FourTimes = New System.Windows.Forms.Label()
        Me.rtbox_AddInfoR2FourTimes = New System.Windows.Forms.RichTextBox()
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmr_NewDrawCompleted = New System.Windows.Forms.Timer(Me.components)
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.gbox_Noof.SuspendLayout()
        Me.gbox_DrawMode.SuspendLayout()
        Me.pnl_Buttons.SuspendLayout()
        Me.gbox_DrawQuality.SuspendLayout()
        Me.gbox_DrawStore.SuspendLayout()
        Me.gbox_DrawProgress.SuspendLayout()
        Me.gbox_ValPriority.SuspendLayout()
        Me.gbox_Weighting.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnl_FormData.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlLow)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlHigh)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_FormID)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1173, 97)
        Me.pnl_FormHeader.TabIndex = 0
        '
        'btn_CtrlLow
        '
        Me.btn_CtrlLow.Name = "btn_CtrlLow"
        Me.btn_CtrlLow.TabIndex = 4
        '
        'btn_CtrlHigh
        '
        Me.btn_CtrlHigh.Name = "btn_CtrlHigh"
        Me.btn_CtrlHigh.TabIndex = 3
        '
        'lbl_FormID
        '
        Me.lbl_FormID.AutoSize = True
        Me.lbl_FormID.ForeColor = System.Drawing.Color.Black
        Me.lbl_FormID.Location = New System.Drawing.Point(3, 0)
        Me.lbl_FormID.Name = "lbl_FormID"
        Me.lbl_FormID.Size = New System.Drawing.Size(43, 13)
        Me.lbl_FormID.TabIndex = 2
        Me.lbl_FormID.Text = "04Draw"
        Me.lbl_FormID.Visible = False
        '
        'lbl_CompPlaceDate
        '
        Me.lbl_CompPlaceDate.AutoSize = True
        Me.lbl_CompPlaceDate.Name = "lbl_CompPlaceDate"
        Me.lbl_CompPlaceDate.TabIndex = 1
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.TabIndex = 0
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormCtrl.Controls.Add(Me.tbox_DrawInfo)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_Noof)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_DrawMode)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_Buttons)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_CancelDraw)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_SelectHighQualityDraw)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_DrawQuality)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_DrawStore)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_DrawProgress)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_ValPriority)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_Weighting)
        Me.pnl_FormCtrl.Controls.Add(Me.GroupBox2)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrintAnalyze)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_AnalyzeDrawOLD)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_Update)
        Me.pnl_FormCtrl.Controls.Add(Me.tbox_HelpDrawQuality)
        Me.pnl_FormCtrl.Controls.Add(Me.tbox_HelpDrawRules)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1173, 205)
        Me.pnl_FormCtrl.TabIndex = 1
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.TabIndex = 0
        '
        'tbox_DrawInfo
        '
        Me.tbox_DrawInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbox_DrawInfo.Name = "tbox_DrawInfo"
        Me.tbox_DrawInfo.ReadOnly = True
        Me.tbox_DrawInfo.TabIndex = 1
        Me.tbox_DrawInfo.TabStop = False
        '
        'gbox_Noof
        '
        Me.gbox_Noof.Controls.Add(Me.lbl_NumHeats)
        Me.gbox_Noof.Controls.Add(Me.cbox_NumHeats)
        Me.gbox_Noof.Controls.Add(Me.lbl_NumLines)
        Me.gbox_Noof.Controls.Add(Me.cbox_NumLines)
        Me.gbox_Noof.Name = "gbox_Noof"
        Me.gbox_Noof.Size = New System.Drawing.Size(170, 115)
        Me.gbox_Noof.TabIndex = 2
        Me.gbox_Noof.TabStop = False
        '
        'lbl_NumHeats
        '
        Me.lbl_NumHeats.AutoSize = True
        Me.lbl_NumHeats.Location = New System.Drawing.Point(10, 38)
        Me.lbl_NumHeats.Name = "lbl_NumHeats"
        Me.lbl_NumHeats.TabIndex = 0
        '
        'cbox_NumHeats
        '
        Me.cbox_NumHeats.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbox_NumHeats.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumHeats.FormattingEnabled = True
        Me.cbox_NumHeats.Location = New System.Drawing.Point(108, 34)
        Me.cbox_NumHeats.Name = "cbox_NumHeats"
        Me.cbox_NumHeats.Size = New System.Drawing.Size(48, 21)
        Me.cbox_NumHeats.TabIndex = 1
        '
        'lbl_NumLines
        '
        Me.lbl_NumLines.AutoSize = True
        Me.lbl_NumLines.Location = New System.Drawing.Point(10, 78)
        Me.lbl_NumLines.Name = "lbl_NumLines"
        Me.lbl_NumLines.TabIndex = 2
        '
        'cbox_NumLines
        '
        Me.cbox_NumLines.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbox_NumLines.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumLines.FormattingEnabled = True
        Me.cbox_NumLines.Location = New System.Drawing.Point(108, 74)
        Me.cbox_NumLines.Name = "cbox_NumLines"
        Me.cbox_NumLines.Size = New System.Drawing.Size(48, 21)
        Me.cbox_NumLines.TabIndex = 3
        '
        'gbox_DrawMode
        '
        Me.gbox_DrawMode.Controls.Add(Me.rbtn_DrawModeNormalDraw)
        Me.gbox_DrawMode.Controls.Add(Me.rbtn_DrawModeSeeding)
        Me.gbox_DrawMode.Controls.Add(Me.rbtn_DrawModeIMGADraw)
        Me.gbox_DrawMode.Name = "gbox_DrawMode"
        Me.gbox_DrawMode.Size = New System.Drawing.Size(170, 115)
        Me.gbox_DrawMode.TabIndex = 3
        Me.gbox_DrawMode.TabStop = False
        '
        'rbtn_DrawModeNormalDraw
        '
        Me.rbtn_DrawModeNormalDraw.AccessibleName = "NormalDraw"
        Me.rbtn_DrawModeNormalDraw.AutoSize = True
        Me.rbtn_DrawModeNormalDraw.Location = New System.Drawing.Point(10, 28)
        Me.rbtn_DrawModeNormalDraw.Name = "rbtn_DrawModeNormalDraw"
        Me.rbtn_DrawModeNormalDraw.TabIndex = 0
        Me.rbtn_DrawModeNormalDraw.TabStop = True
        Me.rbtn_DrawModeNormalDraw.UseVisualStyleBackColor = True
        '
        'rbtn_DrawModeSeeding
        '
        Me.rbtn_DrawModeSeeding.AccessibleName = "Seeding"
        Me.rbtn_DrawModeSeeding.AutoSize = True
        Me.rbtn_DrawModeSeeding.Location = New System.Drawing.Point(10, 55)
        Me.rbtn_DrawModeSeeding.Name = "rbtn_DrawModeSeeding"
        Me.rbtn_DrawModeSeeding.TabIndex = 1
        Me.rbtn_DrawModeSeeding.UseVisualStyleBackColor = True
        '
        'rbtn_DrawModeIMGADraw
        '
        Me.rbtn_DrawModeIMGADraw.AccessibleName = "IMGADraw"
        Me.rbtn_DrawModeIMGADraw.AutoSize = True
        Me.rbtn_DrawModeIMGADraw.Location = New System.Drawing.Point(10, 82)
        Me.rbtn_DrawModeIMGADraw.Name = "rbtn_DrawModeIMGADraw"
        Me.rbtn_DrawModeIMGADraw.TabIndex = 2
        Me.rbtn_DrawModeIMGADraw.UseVisualStyleBackColor = True
        '
        'pnl_Buttons
        '
        Me.pnl_Buttons.Controls.Add(Me.btn_DrawAllSessions)
        Me.pnl_Buttons.Controls.Add(Me.btn_AnalyseDraw)
        Me.pnl_Buttons.Controls.Add(Me.btn_AllocateNames)
        Me.pnl_Buttons.Controls.Add(Me.btn_Rearrange)
        Me.pnl_Buttons.Controls.Add(Me.btn_DeleteAll)
        Me.pnl_Buttons.Controls.Add(Me.btn_PrintDraw)
        Me.pnl_Buttons.Controls.Add(Me.btn_UploadDraw)
        Me.pnl_Buttons.Name = "pnl_Buttons"
        Me.pnl_Buttons.Size = New System.Drawing.Size(760, 131)
        Me.pnl_Buttons.TabIndex = 4
        '
        'btn_DrawAllSessions
        '
        Me.btn_DrawAllSessions.Name = "btn_DrawAllSessions"
        Me.btn_DrawAllSessions.TabIndex = 0
        '
        'btn_AnalyseDraw
        '
        Me.btn_AnalyseDraw.Name = "btn_AnalyseDraw"
        Me.btn_AnalyseDraw.TabIndex = 1
        Me.btn_AnalyseDraw.Text = "Analyse Draw"
        '
        'btn_AllocateNames
        '
        Me.btn_AllocateNames.Name = "btn_AllocateNames"
        Me.btn_AllocateNames.TabIndex = 2
        '
        'btn_Rearrange
        '
        Me.btn_Rearrange.Name = "btn_Rearrange"
        Me.btn_Rearrange.TabIndex = 3
        '
        'btn_DeleteAll
        '
        Me.btn_DeleteAll.Name = "btn_DeleteAll"
        Me.btn_DeleteAll.TabIndex = 4
        '
        'btn_PrintDraw
        '
        Me.btn_PrintDraw.Name = "btn_PrintDraw"
        Me.btn_PrintDraw.TabIndex = 5
        '
        'btn_UploadDraw
        '
        Me.btn_UploadDraw.Name = "btn_UploadDraw"
        Me.btn_UploadDraw.TabIndex = 6
        '
        'btn_CancelDraw
        '
        Me.btn_CancelDraw.Location = New System.Drawing.Point(940, 150)
        Me.btn_CancelDraw.Name = "btn_CancelDraw"
        Me.btn_CancelDraw.Size = New System.Drawing.Size(100, 40)
        Me.btn_CancelDraw.TabIndex = 5
        Me.btn_CancelDraw.UseVisualStyleBackColor = True
        '
        'btn_SelectHighQualityDraw
        '
        Me.btn_SelectHighQualityDraw.Location = New System.Drawing.Point(1050, 150)
        Me.btn_SelectHighQualityDraw.Name = "btn_SelectHighQualityDraw"
        Me.btn_SelectHighQualityDraw.Size = New System.Drawing.Size(100, 40)
        Me.btn_SelectHighQualityDraw.TabIndex = 6
        Me.btn_SelectHighQualityDraw.Text = "Select a High Quality Draw"
        Me.btn_SelectHighQualityDraw.UseVisualStyleBackColor = True
        '
        'gbox_DrawQuality
        '
        Me.gbox_DrawQuality.Controls.Add(Me.rbtn_DrawFast)
        Me.gbox_DrawQuality.Controls.Add(Me.rbtn_DrawBestKnown)
        Me.gbox_DrawQuality.Controls.Add(Me.rbtn_DrawExtensive)
        Me.gbox_DrawQuality.Controls.Add(Me.lbl_Million)
        Me.gbox_DrawQuality.Location = New System.Drawing.Point(940, 10)
        Me.gbox_DrawQuality.Name = "gbox_DrawQuality"
        Me.gbox_DrawQuality.Size = New System.Drawing.Size(210, 105)
        Me.gbox_DrawQuality.TabIndex = 7
        Me.gbox_DrawQuality.TabStop = False
        '
        'rbtn_DrawFast
        '
        Me.rbtn_DrawFast.AutoSize = True
        Me.rbtn_DrawFast.Location = New System.Drawing.Point(10, 20)
        Me.rbtn_DrawFast.Name = "rbtn_DrawFast"
        Me.rbtn_DrawFast.TabIndex = 0
        Me.rbtn_DrawFast.UseVisualStyleBackColor = True
        '
        'rbtn_DrawBestKnown
        '
        Me.rbtn_DrawBestKnown.AutoSize = True
        Me.rbtn_DrawBestKnown.Location = New System.Drawing.Point(10, 45)
        Me.rbtn_DrawBestKnown.Name = "rbtn_DrawBestKnown"
        Me.rbtn_DrawBestKnown.TabIndex = 1
        Me.rbtn_DrawBestKnown.Text = "Best Known Draw"
        Me.rbtn_DrawBestKnown.UseVisualStyleBackColor = True
        '
        'rbtn_DrawExtensive
        '
        Me.rbtn_DrawExtensive.AutoSize = True
        Me.rbtn_DrawExtensive.Location = New System.Drawing.Point(10, 70)
        Me.rbtn_DrawExtensive.Name = "rbtn_DrawExtensive"
        Me.rbtn_DrawExtensive.TabIndex = 2
        Me.rbtn_DrawExtensive.UseVisualStyleBackColor = True
        '
        'lbl_Million
        '
        Me.lbl_Million.AutoSize = True
        Me.lbl_Million.Location = New System.Drawing.Point(130, 72)
        Me.lbl_Million.Name = "lbl_Million"
        Me.lbl_Million.TabIndex = 3
        '
        'gbox_DrawStore
        '
        Me.gbox_DrawStore.Controls.Add(Me.lbl_ChooseDraw)
        Me.gbox_DrawStore.Controls.Add(Me.cbox_SavedDraws)
        Me.gbox_DrawStore.Controls.Add(Me.btn_SaveDrawToFile)
        Me.gbox_DrawStore.Controls.Add(Me.btn_RenameSavedDraw)
        Me.gbox_DrawStore.Controls.Add(Me.btn_DeleteSavedDraw)
        Me.gbox_DrawStore.Location = New System.Drawing.Point(940, 10)
        Me.gbox_DrawStore.Name = "gbox_DrawStore"
        Me.gbox_DrawStore.Size = New System.Drawing.Size(210, 130)
        Me.gbox_DrawStore.TabIndex = 8
        Me.gbox_DrawStore.TabStop = False
        '
        'lbl_ChooseDraw
        '
        Me.lbl_ChooseDraw.AutoSize = True
        Me.lbl_ChooseDraw.Location = New System.Drawing.Point(10, 20)
        Me.lbl_ChooseDraw.Name = "lbl_ChooseDraw"
        Me.lbl_ChooseDraw.TabIndex = 0
        '
        'cbox_SavedDraws
        '
        Me.cbox_SavedDraws.FormattingEnabled = True
        Me.cbox_SavedDraws.Location = New System.Drawing.Point(10, 40)
        Me.cbox_SavedDraws.Name = "cbox_SavedDraws"
        Me.cbox_SavedDraws.Size = New System.Drawing.Size(190, 21)
        Me.cbox_SavedDraws.TabIndex = 1
        '
        'btn_SaveDrawToFile
        '
        Me.btn_SaveDrawToFile.Location = New System.Drawing.Point(10, 70)
        Me.btn_SaveDrawToFile.Name = "btn_SaveDrawToFile"
        Me.btn_SaveDrawToFile.Size = New System.Drawing.Size(60, 45)
        Me.btn_SaveDrawToFile.TabIndex = 2
        Me.btn_SaveDrawToFile.UseVisualStyleBackColor = True
        '
        'btn_RenameSavedDraw
        '
        Me.btn_RenameSavedDraw.Location = New System.Drawing.Point(75, 70)
        Me.btn_RenameSavedDraw.Name = "btn_RenameSavedDraw"
        Me.btn_RenameSavedDraw.Size = New System.Drawing.Size(60, 45)
        Me.btn_RenameSavedDraw.TabIndex = 3
        Me.btn_RenameSavedDraw.UseVisualStyleBackColor = True
        '
        'btn_DeleteSavedDraw
        '
        Me.btn_DeleteSavedDraw.Location = New System.Drawing.Point(140, 70)
        Me.btn_DeleteSavedDraw.Name = "btn_DeleteSavedDraw"
        Me.btn_DeleteSavedDraw.Size = New System.Drawing.Size(60, 45)
        Me.btn_DeleteSavedDraw.TabIndex = 4
        Me.btn_DeleteSavedDraw.UseVisualStyleBackColor = True
        '
        'gbox_DrawProgress
        '
        Me.gbox_DrawProgress.Controls.Add(Me.pbar_Draw)
        Me.gbox_DrawProgress.Controls.Add(Me.tbox_NumProcessed)
        Me.gbox_DrawProgress.Controls.Add(Me.tbox_PercentProcessed)
        Me.gbox_DrawProgress.Controls.Add(Me.tbox_TimeRemaining)
        Me.gbox_DrawProgress.Location = New System.Drawing.Point(940, 10)
        Me.gbox_DrawProgress.Name = "gbox_DrawProgress"
        Me.gbox_DrawProgress.Size = New System.Drawing.Size(210, 105)
        Me.gbox_DrawProgress.TabIndex = 9
        Me.gbox_DrawProgress.TabStop = False
        '
        'pbar_Draw
        '
        Me.pbar_Draw.Location = New System.Drawing.Point(10, 20)
        Me.pbar_Draw.Name = "pbar_Draw"
        Me.pbar_Draw.Size = New System.Drawing.Size(190, 20)
        Me.pbar_Draw.TabIndex = 0
        '
        'tbox_NumProcessed
        '
        Me.tbox_NumProcessed.Location = New System.Drawing.Point(10, 48)
        Me.tbox_NumProcessed.Name = "tbox_NumProcessed"
        Me.tbox_NumProcessed.ReadOnly = True
        Me.tbox_NumProcessed.Size = New System.Drawing.Size(90, 20)
        Me.tbox_NumProcessed.TabIndex = 1
        Me.tbox_NumProcessed.TabStop = False
        '
        'tbox_PercentProcessed
        '
        Me.tbox_PercentProcessed.Location = New System.Drawing.Point(110, 48)
        Me.tbox_PercentProcessed.Name = "tbox_PercentProcessed"
        Me.tbox_PercentProcessed.ReadOnly = True
        Me.tbox_PercentProcessed.Size = New System.Drawing.Size(90, 20)
        Me.tbox_PercentProcessed.TabIndex = 2
        Me.tbox_PercentProcessed.TabStop = False
        '
        'tbox_TimeRemaining
        '
        Me.tbox_TimeRemaining.Location = New System.Drawing.Point(10, 75)
        Me.tbox_TimeRemaining.Name = "tbox_TimeRemaining"
        Me.tbox_TimeRemaining.ReadOnly = True
        Me.tbox_TimeRemaining.Size = New System.Drawing.Size(190, 20)
        Me.tbox_TimeRemaining.TabIndex = 3
        Me.tbox_TimeRemaining.TabStop = False
        '
        'gbox_ValPriority
        '
        Me.gbox_ValPriority.Controls.Add(Me.rbtn_PriBalanced)
        Me.gbox_ValPriority.Controls.Add(Me.rbtn_PriRule1)
        Me.gbox_ValPriority.Controls.Add(Me.rbtn_PriRule2)
        Me.gbox_ValPriority.Location = New System.Drawing.Point(940, 10)
        Me.gbox_ValPriority.Name = "gbox_ValPriority"
        Me.gbox_ValPriority.Size = New System.Drawing.Size(210, 105)
        Me.gbox_ValPriority.TabIndex = 10
        Me.gbox_ValPriority.TabStop = False
        Me.gbox_ValPriority.Text = "Validation Priority"
        '
        'rbtn_PriBalanced
        '
        Me.rbtn_PriBalanced.AutoSize = True
        Me.rbtn_PriBalanced.Checked = True
        Me.rbtn_PriBalanced.Location = New System.Drawing.Point(10, 20)
        Me.rbtn_PriBalanced.Name = "rbtn_PriBalanced"
        Me.rbtn_PriBalanced.TabIndex = 0
        Me.rbtn_PriBalanced.TabStop = True
        Me.rbtn_PriBalanced.Text = "Balanced"
        Me.rbtn_PriBalanced.UseVisualStyleBackColor = True
        '
        'rbtn_PriRule1
        '
        Me.rbtn_PriRule1.AutoSize = True
        Me.rbtn_PriRule1.Location = New System.Drawing.Point(10, 45)
        Me.rbtn_PriRule1.Name = "rbtn_PriRule1"
        Me.rbtn_PriRule1.TabIndex = 1
        Me.rbtn_PriRule1.Text = "Rule 1"
        Me.rbtn_PriRule1.UseVisualStyleBackColor = True
        '
        'rbtn_PriRule2
        '
        Me.rbtn_PriRule2.AutoSize = True
        Me.rbtn_PriRule2.Location = New System.Drawing.Point(10, 70)
        Me.rbtn_PriRule2.Name = "rbtn_PriRule2"
        Me.rbtn_PriRule2.TabIndex = 2
        Me.rbtn_PriRule2.Text = "Rule 2"
        Me.rbtn_PriRule2.UseVisualStyleBackColor = True
        '
        'gbox_Weighting
        '
        Me.gbox_Weighting.Controls.Add(Me.lbl_2times)
        Me.gbox_Weighting.Controls.Add(Me.cbox_2times)
        Me.gbox_Weighting.Controls.Add(Me.lbl_3times)
        Me.gbox_Weighting.Controls.Add(Me.cbox_3times)
        Me.gbox_Weighting.Controls.Add(Me.lbl_4times)
        Me.gbox_Weighting.Controls.Add(Me.cbox_4times)
        Me.gbox_Weighting.Location = New System.Drawing.Point(940, 10)
        Me.gbox_Weighting.Name = "gbox_Weighting"
        Me.gbox_Weighting.Size = New System.Drawing.Size(210, 105)
        Me.gbox_Weighting.TabIndex = 11
        Me.gbox_Weighting.TabStop = False
        Me.gbox_Weighting.Text = "Weighting"
        Me.gbox_Weighting.Visible = False
        '
        'lbl_2times
        '
        Me.lbl_2times.AutoSize = True
        Me.lbl_2times.Location = New System.Drawing.Point(10, 23)
        Me.lbl_2times.Name = "lbl_2times"
        Me.lbl_2times.TabIndex = 0
        Me.lbl_2times.Text = "Twice"
        '
        'cbox_2times
        '
        Me.cbox_2times.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_2times.FormattingEnabled = True
        Me.cbox_2times.Location = New System.Drawing.Point(120, 20)
        Me.cbox_2times.Name = "cbox_2times"
        Me.cbox_2times.Size = New System.Drawing.Size(80, 21)
        Me.cbox_2times.TabIndex = 1
        '
        'lbl_3times
        '
        Me.lbl_3times.AutoSize = True
        Me.lbl_3times.Location = New System.Drawing.Point(10, 50)
        Me.lbl_3times.Name = "lbl_3times"
        Me.lbl_3times.TabIndex = 2
        Me.lbl_3times.Text = "Three times"
        '
        'cbox_3times
        '
        Me.cbox_3times.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_3times.FormattingEnabled = True
        Me.cbox_3times.Location = New System.Drawing.Point(120, 47)
        Me.cbox_3times.Name = "cbox_3times"
        Me.cbox_3times.Size = New System.Drawing.Size(80, 21)
        Me.cbox_3times.TabIndex = 3
        '
        'lbl_4times
        '
        Me.lbl_4times.AutoSize = True
        Me.lbl_4times.Location = New System.Drawing.Point(10, 77)
        Me.lbl_4times.Name = "lbl_4times"
        Me.lbl_4times.TabIndex = 4
        Me.lbl_4times.Text = "Four times"
        '
        'cbox_4times
        '
        Me.cbox_4times.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_4times.FormattingEnabled = True
        Me.cbox_4times.Location = New System.Drawing.Point(120, 74)
        Me.cbox_4times.Name = "cbox_4times"
        Me.cbox_4times.Size = New System.Drawing.Size(80, 21)
        Me.cbox_4times.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtn_Background)
        Me.GroupBox2.Controls.Add(Me.rbtn_Foreground)
        Me.GroupBox2.Location = New System.Drawing.Point(940, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(210, 70)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Draw Processing"
        Me.GroupBox2.Visible = False
        '
        'rbtn_Background
        '
        Me.rbtn_Background.AutoSize = True
        Me.rbtn_Background.Checked = True
        Me.rbtn_Background.Location = New System.Drawing.Point(10, 20)
        Me.rbtn_Background.Name = "rbtn_Background"
        Me.rbtn_Background.TabIndex = 0
        Me.rbtn_Background.TabStop = True
        Me.rbtn_Background.Text = "Background"
        Me.rbtn_Background.UseVisualStyleBackColor = True
        '
        'rbtn_Foreground
        '
        Me.rbtn_Foreground.AutoSize = True
        Me.rbtn_Foreground.Location = New System.Drawing.Point(10, 43)
        Me.rbtn_Foreground.Name = "rbtn_Foreground"
        Me.rbtn_Foreground.TabIndex = 1
        Me.rbtn_Foreground.Text = "Foreground"
        Me.rbtn_Foreground.UseVisualStyleBackColor = True
        '
        'btn_PrintAnalyze
        '
        Me.btn_PrintAnalyze.Location = New System.Drawing.Point(940, 150)
        Me.btn_PrintAnalyze.Name = "btn_PrintAnalyze"
        Me.btn_PrintAnalyze.Size = New System.Drawing.Size(100, 40)
        Me.btn_PrintAnalyze.TabIndex = 13
        Me.btn_PrintAnalyze.Text = "Print Analysis"
        Me.btn_PrintAnalyze.UseVisualStyleBackColor = True
        Me.btn_PrintAnalyze.Visible = False
        '
        'btn_AnalyzeDrawOLD
        '
        Me.btn_AnalyzeDrawOLD.Location = New System.Drawing.Point(1050, 150)
        Me.btn_AnalyzeDrawOLD.Name = "btn_AnalyzeDrawOLD"
        Me.btn_AnalyzeDrawOLD.Size = New System.Drawing.Size(100, 40)
        Me.btn_AnalyzeDrawOLD.TabIndex = 14
        Me.btn_AnalyzeDrawOLD.Text = "Analyse Draw"
        Me.btn_AnalyzeDrawOLD.UseVisualStyleBackColor = True
        Me.btn_AnalyzeDrawOLD.Visible = False
        '
        'btn_Update
        '
        Me.btn_Update.Location = New System.Drawing.Point(940, 150)
        Me.btn_Update.Name = "btn_Update"
        Me.btn_Update.Size = New System.Drawing.Size(100, 40)
        Me.btn_Update.TabIndex = 15
        Me.btn_Update.Text = "Update"
        Me.btn_Update.UseVisualStyleBackColor = True
        Me.btn_Update.Visible = False
        '
        'tbox_HelpDrawQuality
        '
        Me.tbox_HelpDrawQuality.Location = New System.Drawing.Point(940, 10)
        Me.tbox_HelpDrawQuality.Multiline = True
        Me.tbox_HelpDrawQuality.Name = "tbox_HelpDrawQuality"
        Me.tbox_HelpDrawQuality.ReadOnly = True
        Me.tbox_HelpDrawQuality.Size = New System.Drawing.Size(210, 60)
        Me.tbox_HelpDrawQuality.TabIndex = 16
        Me.tbox_HelpDrawQuality.TabStop = False
        Me.tbox_HelpDrawQuality.Visible = False
        '
        'tbox_HelpDrawRules
        '
        Me.tbox_HelpDrawRules.Location = New System.Drawing.Point(940, 75)
        Me.tbox_HelpDrawRules.Multiline = True
        Me.tbox_HelpDrawRules.Name = "tbox_HelpDrawRules"
        Me.tbox_HelpDrawRules.ReadOnly = True
        Me.tbox_HelpDrawRules.Size = New System.Drawing.Size(210, 60)
        Me.tbox_HelpDrawRules.TabIndex = 17
        Me.tbox_HelpDrawRules.TabStop = False
        Me.tbox_HelpDrawRules.Visible = False
        '
        'pnl_FormData
        '
        Me.pnl_FormData.AutoScroll = True
        Me.pnl_FormData.Controls.Add(Me.lbl_AddInfoR1Twice)
        Me.pnl_FormData.Controls.Add(Me.rtbox_AddInfoR1Twice)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddInfoR1ThreeTimes)
        Me.pnl_FormData.Controls.Add(Me.rtbox_AddInfoR1ThreeTimes)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddInfoR1FourTimes)
        Me.pnl_FormData.Controls.Add(Me.rtbox_AddInfoR1FourTimes)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddInfoR2Twice)
        Me.pnl_FormData.Controls.Add(Me.rtbox_AddInfoR2Twice)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddInfoR2ThreeTimes)
        Me.pnl_FormData.Controls.Add(Me.rtbox_AddInfoR2ThreeTimes)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddInfoR2FourTimes)
        Me.pnl_FormData.Controls.Add(Me.rtbox_AddInfoR2FourTimes)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1173, 380)
        Me.pnl_FormData.TabIndex = 2
        '
        'lbl_AddInfoR1Twice
        '
        Me.lbl_AddInfoR1Twice.AutoSize = True
        Me.lbl_AddInfoR1Twice.Location = New System.Drawing.Point(20, 20)
        Me.lbl_AddInfoR1Twice.Name = "lbl_AddInfoR1Twice"
        Me.lbl_AddInfoR1Twice.TabIndex = 0
        Me.lbl_AddInfoR1Twice.Text = "Rule 1, twice"
        Me.lbl_AddInfoR1Twice.Visible = False
        '
        'rtbox_AddInfoR1Twice
        '
        Me.rtbox_AddInfoR1Twice.Location = New System.Drawing.Point(20, 40)
        Me.rtbox_AddInfoR1Twice.Name = "rtbox_AddInfoR1Twice"
        Me.rtbox_AddInfoR1Twice.ReadOnly = True
        Me.rtbox_AddInfoR1Twice.Size = New System.Drawing.Size(170, 80)
        Me.rtbox_AddInfoR1Twice.TabIndex = 1
        Me.rtbox_AddInfoR1Twice.TabStop = False
        Me.rtbox_AddInfoR1Twice.Text = ""
        Me.rtbox_AddInfoR1Twice.Visible = False
        '
        'lbl_AddInfoR1ThreeTimes
        '
        Me.lbl_AddInfoR1ThreeTimes.AutoSize = True
        Me.lbl_AddInfoR1ThreeTimes.Location = New System.Drawing.Point(210, 20)
        Me.lbl_AddInfoR1ThreeTimes.Name = "lbl_AddInfoR1ThreeTimes"
        Me.lbl_AddInfoR1ThreeTimes.TabIndex = 2
        Me.lbl_AddInfoR1ThreeTimes.Text = "Rule 1, three times"
        Me.lbl_AddInfoR1ThreeTimes.Visible = False
        '
        'rtbox_AddInfoR1ThreeTimes
        '
        Me.rtbox_AddInfoR1ThreeTimes.Location = New System.Drawing.Point(210, 40)
        Me.rtbox_AddInfoR1ThreeTimes.Name = "rtbox_AddInfoR1ThreeTimes"
        Me.rtbox_AddInfoR1ThreeTimes.ReadOnly = True
        Me.rtbox_AddInfoR1ThreeTimes.Size = New System.Drawing.Size(170, 80)
        Me.rtbox_AddInfoR1ThreeTimes.TabIndex = 3
        Me.rtbox_AddInfoR1ThreeTimes.TabStop = False
        Me.rtbox_AddInfoR1ThreeTimes.Text = ""
        Me.rtbox_AddInfoR1ThreeTimes.Visible = False
        '
        'lbl_AddInfoR1FourTimes
        '
        Me.lbl_AddInfoR1FourTimes.AutoSize = True
        Me.lbl_AddInfoR1FourTimes.Location = New System.Drawing.Point(400, 20)
        Me.lbl_AddInfoR1FourTimes.Name = "lbl_AddInfoR1FourTimes"
        Me.lbl_AddInfoR1FourTimes.TabIndex = 4
        Me.lbl_AddInfoR1FourTimes.Text = "Rule 1, four times"
        Me.lbl_AddInfoR1FourTimes.Visible = False
        '
        'rtbox_AddInfoR1FourTimes
        '
        Me.rtbox_AddInfoR1FourTimes.Location = New System.Drawing.Point(400, 40)
        Me.rtbox_AddInfoR1FourTimes.Name = "rtbox_AddInfoR1FourTimes"
        Me.rtbox_AddInfoR1FourTimes.ReadOnly = True
        Me.rtbox_AddInfoR1FourTimes.Size = New System.Drawing.Size(170, 80)
        Me.rtbox_AddInfoR1FourTimes.TabIndex = 5
        Me.rtbox_AddInfoR1FourTimes.TabStop = False
        Me.rtbox_AddInfoR1FourTimes.Text = ""
        Me.rtbox_AddInfoR1FourTimes.Visible = False
        '
        'lbl_AddInfoR2Twice
        '
        Me.lbl_AddInfoR2Twice.AutoSize = True
        Me.lbl_AddInfoR2Twice.Location = New System.Drawing.Point(20, 140)
        Me.lbl_AddInfoR2Twice.Name = "lbl_AddInfoR2Twice"
        Me.lbl_AddInfoR2Twice.TabIndex = 6
        Me.lbl_AddInfoR2Twice.Text = "Rule 2, twice"
        Me.lbl_AddInfoR2Twice.Visible = False
        '
        'rtbox_AddInfoR2Twice
        '
        Me.rtbox_AddInfoR2Twice.Location = New System.Drawing.Point(20, 160)
        Me.rtbox_AddInfoR2Twice.Name = "rtbox_AddInfoR2Twice"
        Me.rtbox_AddInfoR2Twice.ReadOnly = True
        Me.rtbox_AddInfoR2Twice.Size = New System.Drawing.Size(170, 80)
        Me.rtbox_AddInfoR2Twice.TabIndex = 7
        Me.rtbox_AddInfoR2Twice.TabStop = False
        Me.rtbox_AddInfoR2Twice.Text = ""
        Me.rtbox_AddInfoR2Twice.Visible = False
        '
        'lbl_AddInfoR2ThreeTimes
        '
        Me.lbl_AddInfoR2ThreeTimes.AutoSize = True
        Me.lbl_AddInfoR2ThreeTimes.Location = New System.Drawing.Point(210, 140)
        Me.lbl_AddInfoR2ThreeTimes.Name = "lbl_AddInfoR2ThreeTimes"
        Me.lbl_AddInfoR2ThreeTimes.TabIndex = 8
        Me.lbl_AddInfoR2ThreeTimes.Text = "Rule 2, three times"
        Me.lbl_AddInfoR2ThreeTimes.Visible = False
        '
        'rtbox_AddInfoR2ThreeTimes
        '
        Me.rtbox_AddInfoR2ThreeTimes.Location = New System.Drawing.Point(210, 160)
        Me.rtbox_AddInfoR2ThreeTimes.Name = "rtbox_AddInfoR2ThreeTimes"
        Me.rtbox_AddInfoR2ThreeTimes.ReadOnly = True
        Me.rtbox_AddInfoR2ThreeTimes.Size = New System.Drawing.Size(170, 80)
        Me.rtbox_AddInfoR2ThreeTimes.TabIndex = 9
        Me.rtbox_AddInfoR2ThreeTimes.TabStop = False
        Me.rtbox_AddInfoR2ThreeTimes.Text = ""
        Me.rtbox_AddInfoR2ThreeTimes.Visible = False
        '
        'lbl_AddInfoR2FourTimes
        '
        Me.lbl_AddInfoR2FourTimes.AutoSize = True
        Me.lbl_AddInfoR2FourTimes.Location = New System.Drawing.Point(400, 140)
        Me.lbl_AddInfoR2FourTimes.Name = "lbl_AddInfoR2FourTimes"
        Me.lbl_AddInfoR2FourTimes.TabIndex = 10
        Me.lbl_AddInfoR2FourTimes.Text = "Rule 2, four times"
        Me.lbl_AddInfoR2FourTimes.Visible = False
        '
        'rtbox_AddInfoR2FourTimes
        '
        Me.rtbox_AddInfoR2FourTimes.Location = New System.Drawing.Point(400, 160)
        Me.rtbox_AddInfoR2FourTimes.Name = "rtbox_AddInfoR2FourTimes"
        Me.rtbox_AddInfoR2FourTimes.ReadOnly = True
        Me.rtbox_AddInfoR2FourTimes.Size = New System.Drawing.Size(170, 80)
        Me.rtbox_AddInfoR2FourTimes.TabIndex = 11
        Me.rtbox_AddInfoR2FourTimes.TabStop = False
        Me.rtbox_AddInfoR2FourTimes.Text = ""
        Me.rtbox_AddInfoR2FourTimes.Visible = False
        '
        'frm_Draw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 660)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_Draw"
        AddHandler Me.Load, AddressOf Me.frm_Draw_Load
        AddHandler Me.Shown, AddressOf Me.frm_Draw_Shown
        AddHandler Me.Activated, AddressOf Me.frm_Draw_Activated
        AddHandler Me.KeyDown, AddressOf Me.Me_KeyDown
        AddHandler Me.FormClosed, AddressOf Me.frm_FormClosed
        AddHandler Me.Paint, AddressOf Me.frm_Draw_Paint
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.gbox_Noof.ResumeLayout(False)
        Me.gbox_Noof.PerformLayout()
        Me.gbox_DrawMode.ResumeLayout(False)
        Me.gbox_DrawMode.PerformLayout()
        Me.pnl_Buttons.ResumeLayout(False)
        Me.gbox_DrawQuality.ResumeLayout(False)
        Me.gbox_DrawQuality.PerformLayout()
        Me.gbox_DrawStore.ResumeLayout(False)
        Me.gbox_DrawStore.PerformLayout()
        Me.gbox_DrawProgress.ResumeLayout(False)
        Me.gbox_DrawProgress.PerformLayout()
        Me.gbox_ValPriority.ResumeLayout(False)
        Me.gbox_ValPriority.PerformLayout()
        Me.gbox_Weighting.ResumeLayout(False)
        Me.gbox_Weighting.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.pnl_FormData.ResumeLayout(False)
        Me.pnl_FormData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents rtbox_AddInfoR1ThreeTimes As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbox_AddInfoR1Twice As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbox_AddInfoR2Twice As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_AddInfoR1Twice As System.Windows.Forms.Label
    Friend WithEvents lbl_AddInfoR2Twice As System.Windows.Forms.Label
    Friend WithEvents rtbox_AddInfoR2ThreeTimes As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_AddInfoR1ThreeTimes As System.Windows.Forms.Label
    Friend WithEvents lbl_AddInfoR2ThreeTimes As System.Windows.Forms.Label
    Friend WithEvents lbl_AddInfoR2FourTimes As System.Windows.Forms.Label
    Friend WithEvents rtbox_AddInfoR1FourTimes As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_AddInfoR1FourTimes As System.Windows.Forms.Label
    Friend WithEvents rtbox_AddInfoR2FourTimes As System.Windows.Forms.RichTextBox
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents btn_AllocateNames As System.Windows.Forms.Button
    Friend WithEvents gbox_DrawMode As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_DrawModeIMGADraw As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DrawModeSeeding As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DrawModeNormalDraw As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents gbox_Noof As System.Windows.Forms.GroupBox
    Friend WithEvents cbox_NumLines As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NumLines As System.Windows.Forms.Label
    Friend WithEvents cbox_NumHeats As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NumHeats As System.Windows.Forms.Label
    Friend WithEvents btn_DeleteAll As System.Windows.Forms.Button
    Friend WithEvents btn_UploadDraw As System.Windows.Forms.Button
    Friend WithEvents btn_PrintDraw As System.Windows.Forms.Button
    Friend WithEvents gbox_DrawProgress As System.Windows.Forms.GroupBox
    Friend WithEvents tbox_PercentProcessed As System.Windows.Forms.TextBox
    Friend WithEvents tbox_NumProcessed As System.Windows.Forms.TextBox
    Friend WithEvents pbar_Draw As System.Windows.Forms.ProgressBar
    Friend WithEvents tbox_TimeRemaining As System.Windows.Forms.TextBox
    Friend WithEvents btn_PrintAnalyze As System.Windows.Forms.Button
    Friend WithEvents tbox_DrawInfo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Rearrange As System.Windows.Forms.Button
    Friend WithEvents gbox_DrawQuality As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_DrawExtensive As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Million As System.Windows.Forms.Label
    Friend WithEvents rbtn_DrawBestKnown As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DrawFast As System.Windows.Forms.RadioButton
    Friend WithEvents btn_AnalyzeDrawOLD As System.Windows.Forms.Button
    Friend WithEvents gbox_DrawStore As System.Windows.Forms.GroupBox
    Friend WithEvents btn_RenameSavedDraw As System.Windows.Forms.Button
    Friend WithEvents lbl_ChooseDraw As System.Windows.Forms.Label
    Friend WithEvents cbox_SavedDraws As System.Windows.Forms.ComboBox
    Friend WithEvents btn_SaveDrawToFile As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteSavedDraw As System.Windows.Forms.Button
    Friend WithEvents btn_CancelDraw As System.Windows.Forms.Button
    Friend WithEvents btn_DrawAllSessions As System.Windows.Forms.Button
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
End Class
