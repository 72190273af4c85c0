<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_OSS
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
        Me.btn_ToggleSums = New System.Windows.Forms.Button()
        Me.btn_ForceSave = New System.Windows.Forms.Button()
        Me.btn_TestResetFinals = New System.Windows.Forms.Button()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.gbox_PrintPreRes = New System.Windows.Forms.GroupBox()
        Me.btn_PrintSession1 = New System.Windows.Forms.Button()
        Me.btn_PrintSession2 = New System.Windows.Forms.Button()
        Me.btn_PrintSession3 = New System.Windows.Forms.Button()
        Me.btn_PrintSession4 = New System.Windows.Forms.Button()
        Me.btn_PrintSemiFinal = New System.Windows.Forms.Button()
        Me.btn_PrintFinals1 = New System.Windows.Forms.Button()
        Me.btn_PrintFinalsAll = New System.Windows.Forms.Button()
        Me.btn_Upload = New System.Windows.Forms.Button()
        Me.pnl_OssSwitches = New System.Windows.Forms.Panel()
        Me.chbox_TotalsOnly = New System.Windows.Forms.CheckBox()
        Me.chbox_PosMode = New System.Windows.Forms.CheckBox()
        Me.chbox_CountBack = New System.Windows.Forms.CheckBox()
        Me.chbox_AutoUploadCurHeat = New System.Windows.Forms.CheckBox()
        Me.chbox_AssistLiveStream = New System.Windows.Forms.CheckBox()
        Me.chbox_OSSTestMode = New System.Windows.Forms.CheckBox()
        Me.chbox_UsePP = New System.Windows.Forms.CheckBox()
        Me.gbox_PrintPSS = New System.Windows.Forms.GroupBox()
        Me.btn_PrintPSSAll = New System.Windows.Forms.Button()
        Me.btn_PrintPSSSemiFinalsOnly = New System.Windows.Forms.Button()
        Me.btn_PrintPSSFinalsOnly = New System.Windows.Forms.Button()
        Me.gbox_PrintAddHeatInfo = New System.Windows.Forms.GroupBox()
        Me.btn_PrintAddInfoSessions = New System.Windows.Forms.Button()
        Me.btn_PrintAddInfoSemiFinals = New System.Windows.Forms.Button()
        Me.btn_PrintAddInfoFinals = New System.Windows.Forms.Button()
        Me.gbox_PrintAllResults = New System.Windows.Forms.GroupBox()
        Me.btn_PrintAllResultsPDF = New System.Windows.Forms.Button()
        Me.btn_PrintAllResultsExcel = New System.Windows.Forms.Button()
        Me.pnl_Buttons = New System.Windows.Forms.Panel()
        Me.btn_ScoreSheetCorrections = New System.Windows.Forms.Button()
        Me.btn_ConfHatColor = New System.Windows.Forms.Button()
        Me.btn_TestUpload = New System.Windows.Forms.Button()
        Me.btn_PrintIndividualEndResults = New System.Windows.Forms.Button()
        Me.btn_OpenHeat = New System.Windows.Forms.Button()
        Me.btn_CloseHeat = New System.Windows.Forms.Button()
        Me.btn_SortHeat = New System.Windows.Forms.Button()
        Me.rtbox_PrintScoreSheetsOnlyMsg = New System.Windows.Forms.RichTextBox()
        Me.gbox_SFPopMethod = New System.Windows.Forms.GroupBox()
        Me.rbtn_SFSeeding = New System.Windows.Forms.RadioButton()
        Me.rbtn_SFDraw = New System.Windows.Forms.RadioButton()
        Me.btn_ConfirmSemiAndFinals = New System.Windows.Forms.Button()
        Me.btn_DeleteAll = New System.Windows.Forms.Button()
        Me.btn_WriterHelp = New System.Windows.Forms.Button()
        Me.btn_ChangeOSS = New System.Windows.Forms.Button()
        Me.btn_OssSwitches = New System.Windows.Forms.Button()
        Me.chbox_AlwaysCF = New System.Windows.Forms.CheckBox()
        Me.chbox_AutoSave = New System.Windows.Forms.CheckBox()
        Me.chbox_LowerFinals = New System.Windows.Forms.CheckBox()
        Me.btn_ConfAddHeatInfo = New System.Windows.Forms.Button()
        Me.btn_AddFinal = New System.Windows.Forms.Button()
        Me.btn_GenerateOSS = New System.Windows.Forms.Button()
        Me.gbox_FinaleLines = New System.Windows.Forms.GroupBox()
        Me.pnl_FormCtrl2 = New System.Windows.Forms.Panel()
        Me.lbl_InvisibelBottomLabel = New System.Windows.Forms.Label()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.pnl_FormDataButtons = New System.Windows.Forms.Panel()
        Me.pnl_FormDataInfo = New System.Windows.Forms.Panel()
        Me.pnl_OSSActionButtons = New System.Windows.Forms.Panel()
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.bgw_UploadLastRace = New System.ComponentModel.BackgroundWorker()
        Me.bgw_UpdateWideScreen = New System.ComponentModel.BackgroundWorker()
        Me.bgw_UpdateDetailedResults = New System.ComponentModel.BackgroundWorker()
        Me.bgw_UploadLiveStream1 = New System.ComponentModel.BackgroundWorker()
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.gbox_PrintPreRes.SuspendLayout()
        Me.pnl_OssSwitches.SuspendLayout()
        Me.gbox_PrintPSS.SuspendLayout()
        Me.gbox_PrintAddHeatInfo.SuspendLayout()
        Me.gbox_PrintAllResults.SuspendLayout()
        Me.pnl_Buttons.SuspendLayout()
        Me.gbox_SFPopMethod.SuspendLayout()
        Me.pnl_FormData.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlLow)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlHigh)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_FormID)
        Me.pnl_FormHeader.Controls.Add(Me.btn_ToggleSums)
        Me.pnl_FormHeader.Controls.Add(Me.btn_ForceSave)
        Me.pnl_FormHeader.Controls.Add(Me.btn_TestResetFinals)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1173, 97)
        Me.pnl_FormHeader.TabIndex = 0
        '
        'btn_CtrlLow
        '
        Me.btn_CtrlLow.Name = "btn_CtrlLow"
        Me.btn_CtrlLow.TabIndex = 7
        '
        'btn_CtrlHigh
        '
        Me.btn_CtrlHigh.Name = "btn_CtrlHigh"
        Me.btn_CtrlHigh.TabIndex = 6
        '
        'lbl_FormID
        '
        Me.lbl_FormID.AutoSize = True
        Me.lbl_FormID.ForeColor = System.Drawing.Color.Black
        Me.lbl_FormID.Location = New System.Drawing.Point(3, 0)
        Me.lbl_FormID.Name = "lbl_FormID"
        Me.lbl_FormID.Size = New System.Drawing.Size(37, 13)
        Me.lbl_FormID.TabIndex = 5
        Me.lbl_FormID.Text = "06OSS"
        Me.lbl_FormID.Visible = False
        '
        'btn_ToggleSums
        '
        Me.btn_ToggleSums.Location = New System.Drawing.Point(480, 22)
        Me.btn_ToggleSums.Name = "btn_ToggleSums"
        Me.btn_ToggleSums.Size = New System.Drawing.Size(110, 52)
        Me.btn_ToggleSums.TabIndex = 2
        Me.btn_ToggleSums.Text = "Toggle Sums"
        Me.btn_ToggleSums.UseVisualStyleBackColor = True
        '
        'btn_ForceSave
        '
        Me.btn_ForceSave.Location = New System.Drawing.Point(600, 22)
        Me.btn_ForceSave.Name = "btn_ForceSave"
        Me.btn_ForceSave.Size = New System.Drawing.Size(110, 52)
        Me.btn_ForceSave.TabIndex = 3
        Me.btn_ForceSave.Text = "Force Save"
        Me.btn_ForceSave.UseVisualStyleBackColor = True
        '
        'btn_TestResetFinals
        '
        Me.btn_TestResetFinals.Location = New System.Drawing.Point(720, 22)
        Me.btn_TestResetFinals.Name = "btn_TestResetFinals"
        Me.btn_TestResetFinals.Size = New System.Drawing.Size(110, 52)
        Me.btn_TestResetFinals.TabIndex = 4
        Me.btn_TestResetFinals.Text = "Reset Finals"
        Me.btn_TestResetFinals.UseVisualStyleBackColor = True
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
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_PrintPreRes)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_OssSwitches)
        Me.pnl_FormCtrl.Controls.Add(Me.chbox_UsePP)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_PrintPSS)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_PrintAddHeatInfo)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_PrintAllResults)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_Buttons)
        Me.pnl_FormCtrl.Controls.Add(Me.rtbox_PrintScoreSheetsOnlyMsg)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_SFPopMethod)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ConfirmSemiAndFinals)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_DeleteAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_WriterHelp)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ChangeOSS)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_OssSwitches)
        Me.pnl_FormCtrl.Controls.Add(Me.chbox_AlwaysCF)
        Me.pnl_FormCtrl.Controls.Add(Me.chbox_AutoSave)
        Me.pnl_FormCtrl.Controls.Add(Me.chbox_LowerFinals)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ConfAddHeatInfo)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_AddFinal)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_GenerateOSS)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_FinaleLines)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_FormCtrl2)
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_InvisibelBottomLabel)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1173, 310)
        Me.pnl_FormCtrl.TabIndex = 1
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.TabIndex = 0
        '
        'gbox_PrintPreRes
        '
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSession1)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSession2)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSession3)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSession4)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSemiFinal)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintFinals1)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintFinalsAll)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_Upload)
        Me.gbox_PrintPreRes.Name = "gbox_PrintPreRes"
        Me.gbox_PrintPreRes.TabIndex = 1
        Me.gbox_PrintPreRes.TabStop = False
        '
        'btn_PrintSession1
        '
        Me.btn_PrintSession1.Name = "btn_PrintSession1"
        Me.btn_PrintSession1.TabIndex = 0
        Me.btn_PrintSession1.Visible = False
        '
        'btn_PrintSession2
        '
        Me.btn_PrintSession2.Name = "btn_PrintSession2"
        Me.btn_PrintSession2.TabIndex = 1
        Me.btn_PrintSession2.Visible = False
        '
        'btn_PrintSession3
        '
        Me.btn_PrintSession3.Name = "btn_PrintSession3"
        Me.btn_PrintSession3.TabIndex = 2
        Me.btn_PrintSession3.Visible = False
        '
        'btn_PrintSession4
        '
        Me.btn_PrintSession4.Name = "btn_PrintSession4"
        Me.btn_PrintSession4.TabIndex = 3
        Me.btn_PrintSession4.Visible = False
        '
        'btn_PrintSemiFinal
        '
        Me.btn_PrintSemiFinal.Name = "btn_PrintSemiFinal"
        Me.btn_PrintSemiFinal.TabIndex = 4
        Me.btn_PrintSemiFinal.Visible = False
        '
        'btn_PrintFinals1
        '
        Me.btn_PrintFinals1.Name = "btn_PrintFinals1"
        Me.btn_PrintFinals1.TabIndex = 5
        Me.btn_PrintFinals1.Visible = False
        '
        'btn_PrintFinalsAll
        '
        Me.btn_PrintFinalsAll.Name = "btn_PrintFinalsAll"
        Me.btn_PrintFinalsAll.TabIndex = 6
        Me.btn_PrintFinalsAll.Visible = False
        '
        'btn_Upload
        '
        Me.btn_Upload.Name = "btn_Upload"
        Me.btn_Upload.TabIndex = 7
        '
        'pnl_OssSwitches
        '
        Me.pnl_OssSwitches.Controls.Add(Me.chbox_TotalsOnly)
        Me.pnl_OssSwitches.Controls.Add(Me.chbox_PosMode)
        Me.pnl_OssSwitches.Controls.Add(Me.chbox_CountBack)
        Me.pnl_OssSwitches.Controls.Add(Me.chbox_AutoUploadCurHeat)
        Me.pnl_OssSwitches.Controls.Add(Me.chbox_AssistLiveStream)
        Me.pnl_OssSwitches.Controls.Add(Me.chbox_OSSTestMode)
        Me.pnl_OssSwitches.AutoScroll = True
        Me.pnl_OssSwitches.Name = "pnl_OssSwitches"
        Me.pnl_OssSwitches.Size = New System.Drawing.Size(250, 110)
        Me.pnl_OssSwitches.TabIndex = 2
        '
        'chbox_TotalsOnly
        '
        Me.chbox_TotalsOnly.AutoSize = True
        Me.chbox_TotalsOnly.Location = New System.Drawing.Point(8, 10)
        Me.chbox_TotalsOnly.Name = "chbox_TotalsOnly"
        Me.chbox_TotalsOnly.TabIndex = 0
        Me.chbox_TotalsOnly.Text = "Totals Only"
        Me.chbox_TotalsOnly.UseVisualStyleBackColor = True
        '
        'chbox_PosMode
        '
        Me.chbox_PosMode.AutoSize = True
        Me.chbox_PosMode.Location = New System.Drawing.Point(8, 42)
        Me.chbox_PosMode.Name = "chbox_PosMode"
        Me.chbox_PosMode.TabIndex = 1
        Me.chbox_PosMode.UseVisualStyleBackColor = True
        '
        'chbox_CountBack
        '
        Me.chbox_CountBack.AutoSize = True
        Me.chbox_CountBack.Location = New System.Drawing.Point(8, 74)
        Me.chbox_CountBack.Name = "chbox_CountBack"
        Me.chbox_CountBack.TabIndex = 2
        Me.chbox_CountBack.UseVisualStyleBackColor = True
        '
        'chbox_AutoUploadCurHeat
        '
        Me.chbox_AutoUploadCurHeat.AutoSize = True
        Me.chbox_AutoUploadCurHeat.Location = New System.Drawing.Point(130, 10)
        Me.chbox_AutoUploadCurHeat.Name = "chbox_AutoUploadCurHeat"
        Me.chbox_AutoUploadCurHeat.TabIndex = 3
        Me.chbox_AutoUploadCurHeat.UseVisualStyleBackColor = True
        '
        'chbox_AssistLiveStream
        '
        Me.chbox_AssistLiveStream.AutoSize = True
        Me.chbox_AssistLiveStream.Location = New System.Drawing.Point(130, 42)
        Me.chbox_AssistLiveStream.Name = "chbox_AssistLiveStream"
        Me.chbox_AssistLiveStream.TabIndex = 4
        Me.chbox_AssistLiveStream.Text = "Assist Live Stream"
        Me.chbox_AssistLiveStream.UseVisualStyleBackColor = True
        '
        'chbox_OSSTestMode
        '
        Me.chbox_OSSTestMode.AutoSize = True
        Me.chbox_OSSTestMode.Location = New System.Drawing.Point(130, 74)
        Me.chbox_OSSTestMode.Name = "chbox_OSSTestMode"
        Me.chbox_OSSTestMode.TabIndex = 5
        Me.chbox_OSSTestMode.UseVisualStyleBackColor = True
        '
        'chbox_UsePP
        '
        Me.chbox_UsePP.AutoSize = True
        Me.chbox_UsePP.Name = "chbox_UsePP"
        Me.chbox_UsePP.TabIndex = 3
        Me.chbox_UsePP.UseVisualStyleBackColor = True
        '
        'gbox_PrintPSS
        '
        Me.gbox_PrintPSS.Controls.Add(Me.btn_PrintPSSAll)
        Me.gbox_PrintPSS.Controls.Add(Me.btn_PrintPSSSemiFinalsOnly)
        Me.gbox_PrintPSS.Controls.Add(Me.btn_PrintPSSFinalsOnly)
        Me.gbox_PrintPSS.Name = "gbox_PrintPSS"
        Me.gbox_PrintPSS.TabIndex = 4
        Me.gbox_PrintPSS.TabStop = False
        '
        'btn_PrintPSSAll
        '
        Me.btn_PrintPSSAll.Name = "btn_PrintPSSAll"
        Me.btn_PrintPSSAll.TabIndex = 0
        '
        'btn_PrintPSSSemiFinalsOnly
        '
        Me.btn_PrintPSSSemiFinalsOnly.Name = "btn_PrintPSSSemiFinalsOnly"
        Me.btn_PrintPSSSemiFinalsOnly.TabIndex = 1
        '
        'btn_PrintPSSFinalsOnly
        '
        Me.btn_PrintPSSFinalsOnly.Name = "btn_PrintPSSFinalsOnly"
        Me.btn_PrintPSSFinalsOnly.TabIndex = 2
        '
        'gbox_PrintAddHeatInfo
        '
        Me.gbox_PrintAddHeatInfo.Controls.Add(Me.btn_PrintAddInfoSessions)
        Me.gbox_PrintAddHeatInfo.Controls.Add(Me.btn_PrintAddInfoSemiFinals)
        Me.gbox_PrintAddHeatInfo.Controls.Add(Me.btn_PrintAddInfoFinals)
        Me.gbox_PrintAddHeatInfo.Name = "gbox_PrintAddHeatInfo"
        Me.gbox_PrintAddHeatInfo.TabIndex = 5
        Me.gbox_PrintAddHeatInfo.TabStop = False
        '
        'btn_PrintAddInfoSessions
        '
        Me.btn_PrintAddInfoSessions.Name = "btn_PrintAddInfoSessions"
        Me.btn_PrintAddInfoSessions.TabIndex = 0
        '
        'btn_PrintAddInfoSemiFinals
        '
        Me.btn_PrintAddInfoSemiFinals.Name = "btn_PrintAddInfoSemiFinals"
        Me.btn_PrintAddInfoSemiFinals.TabIndex = 1
        '
        'btn_PrintAddInfoFinals
        '
        Me.btn_PrintAddInfoFinals.Name = "btn_PrintAddInfoFinals"
        Me.btn_PrintAddInfoFinals.TabIndex = 2
        '
        'gbox_PrintAllResults
        '
        Me.gbox_PrintAllResults.Controls.Add(Me.btn_PrintAllResultsPDF)
        Me.gbox_PrintAllResults.Controls.Add(Me.btn_PrintAllResultsExcel)
        Me.gbox_PrintAllResults.Name = "gbox_PrintAllResults"
        Me.gbox_PrintAllResults.TabIndex = 6
        Me.gbox_PrintAllResults.TabStop = False
        '
        'btn_PrintAllResultsPDF
        '
        Me.btn_PrintAllResultsPDF.Name = "btn_PrintAllResultsPDF"
        Me.btn_PrintAllResultsPDF.TabIndex = 0
        '
        'btn_PrintAllResultsExcel
        '
        Me.btn_PrintAllResultsExcel.Name = "btn_PrintAllResultsExcel"
        Me.btn_PrintAllResultsExcel.TabIndex = 1
        '
        'pnl_Buttons
        '
        Me.pnl_Buttons.Controls.Add(Me.btn_ScoreSheetCorrections)
        Me.pnl_Buttons.Controls.Add(Me.btn_ConfHatColor)
        Me.pnl_Buttons.Controls.Add(Me.btn_TestUpload)
        Me.pnl_Buttons.Controls.Add(Me.btn_PrintIndividualEndResults)
        Me.pnl_Buttons.Controls.Add(Me.btn_OpenHeat)
        Me.pnl_Buttons.Controls.Add(Me.btn_CloseHeat)
        Me.pnl_Buttons.Controls.Add(Me.btn_SortHeat)
        Me.pnl_Buttons.Name = "pnl_Buttons"
        Me.pnl_Buttons.TabIndex = 7
        '
        'btn_ScoreSheetCorrections
        '
        Me.btn_ScoreSheetCorrections.Name = "btn_ScoreSheetCorrections"
        Me.btn_ScoreSheetCorrections.TabIndex = 0
        Me.btn_ScoreSheetCorrections.Text = "Score Sheet Corrections"
        '
        'btn_ConfHatColor
        '
        Me.btn_ConfHatColor.Name = "btn_ConfHatColor"
        Me.btn_ConfHatColor.TabIndex = 1
        '
        'btn_TestUpload
        '
        Me.btn_TestUpload.Name = "btn_TestUpload"
        Me.btn_TestUpload.TabIndex = 2
        '
        'btn_PrintIndividualEndResults
        '
        Me.btn_PrintIndividualEndResults.Name = "btn_PrintIndividualEndResults"
        Me.btn_PrintIndividualEndResults.TabIndex = 3
        '
        'btn_OpenHeat
        '
        Me.btn_OpenHeat.Name = "btn_OpenHeat"
        Me.btn_OpenHeat.TabIndex = 4
        '
        'btn_CloseHeat
        '
        Me.btn_CloseHeat.Name = "btn_CloseHeat"
        Me.btn_CloseHeat.TabIndex = 5
        '
        'btn_SortHeat
        '
        Me.btn_SortHeat.Name = "btn_SortHeat"
        Me.btn_SortHeat.TabIndex = 6
        '
        'rtbox_PrintScoreSheetsOnlyMsg
        '
        Me.rtbox_PrintScoreSheetsOnlyMsg.Name = "rtbox_PrintScoreSheetsOnlyMsg"
        Me.rtbox_PrintScoreSheetsOnlyMsg.TabIndex = 8
        Me.rtbox_PrintScoreSheetsOnlyMsg.Text = ""
        '
        'gbox_SFPopMethod
        '
        Me.gbox_SFPopMethod.Controls.Add(Me.rbtn_SFSeeding)
        Me.gbox_SFPopMethod.Controls.Add(Me.rbtn_SFDraw)
        Me.gbox_SFPopMethod.Location = New System.Drawing.Point(20, 320)
        Me.gbox_SFPopMethod.Name = "gbox_SFPopMethod"
        Me.gbox_SFPopMethod.Size = New System.Drawing.Size(200, 75)
        Me.gbox_SFPopMethod.TabIndex = 9
        Me.gbox_SFPopMethod.TabStop = False
        Me.gbox_SFPopMethod.Visible = False
        '
        'rbtn_SFSeeding
        '
        Me.rbtn_SFSeeding.AutoSize = True
        Me.rbtn_SFSeeding.Location = New System.Drawing.Point(10, 20)
        Me.rbtn_SFSeeding.Name = "rbtn_SFSeeding"
        Me.rbtn_SFSeeding.TabIndex = 0
        Me.rbtn_SFSeeding.UseVisualStyleBackColor = True
        '
        'rbtn_SFDraw
        '
        Me.rbtn_SFDraw.AutoSize = True
        Me.rbtn_SFDraw.Location = New System.Drawing.Point(10, 45)
        Me.rbtn_SFDraw.Name = "rbtn_SFDraw"
        Me.rbtn_SFDraw.TabIndex = 1
        Me.rbtn_SFDraw.UseVisualStyleBackColor = True
        '
        'btn_ConfirmSemiAndFinals
        '
        Me.btn_ConfirmSemiAndFinals.Location = New System.Drawing.Point(240, 320)
        Me.btn_ConfirmSemiAndFinals.Name = "btn_ConfirmSemiAndFinals"
        Me.btn_ConfirmSemiAndFinals.Size = New System.Drawing.Size(110, 50)
        Me.btn_ConfirmSemiAndFinals.TabIndex = 10
        Me.btn_ConfirmSemiAndFinals.UseVisualStyleBackColor = True
        Me.btn_ConfirmSemiAndFinals.Visible = False
        '
        'btn_DeleteAll
        '
        Me.btn_DeleteAll.Location = New System.Drawing.Point(360, 320)
        Me.btn_DeleteAll.Name = "btn_DeleteAll"
        Me.btn_DeleteAll.Size = New System.Drawing.Size(110, 50)
        Me.btn_DeleteAll.TabIndex = 11
        Me.btn_DeleteAll.UseVisualStyleBackColor = True
        Me.btn_DeleteAll.Visible = False
        '
        'btn_WriterHelp
        '
        Me.btn_WriterHelp.Location = New System.Drawing.Point(480, 320)
        Me.btn_WriterHelp.Name = "btn_WriterHelp"
        Me.btn_WriterHelp.Size = New System.Drawing.Size(110, 50)
        Me.btn_WriterHelp.TabIndex = 12
        Me.btn_WriterHelp.UseVisualStyleBackColor = True
        Me.btn_WriterHelp.Visible = False
        '
        'btn_ChangeOSS
        '
        Me.btn_ChangeOSS.Location = New System.Drawing.Point(600, 320)
        Me.btn_ChangeOSS.Name = "btn_ChangeOSS"
        Me.btn_ChangeOSS.Size = New System.Drawing.Size(110, 50)
        Me.btn_ChangeOSS.TabIndex = 13
        Me.btn_ChangeOSS.Text = "Change Score Sheets"
        Me.btn_ChangeOSS.UseVisualStyleBackColor = True
        Me.btn_ChangeOSS.Visible = False
        '
        'btn_OssSwitches
        '
        Me.btn_OssSwitches.Location = New System.Drawing.Point(720, 320)
        Me.btn_OssSwitches.Name = "btn_OssSwitches"
        Me.btn_OssSwitches.Size = New System.Drawing.Size(110, 50)
        Me.btn_OssSwitches.TabIndex = 14
        Me.btn_OssSwitches.Text = "OSS Switches"
        Me.btn_OssSwitches.UseVisualStyleBackColor = True
        Me.btn_OssSwitches.Visible = False
        '
        'chbox_AlwaysCF
        '
        Me.chbox_AlwaysCF.AutoSize = True
        Me.chbox_AlwaysCF.Location = New System.Drawing.Point(840, 320)
        Me.chbox_AlwaysCF.Name = "chbox_AlwaysCF"
        Me.chbox_AlwaysCF.TabIndex = 15
        Me.chbox_AlwaysCF.UseVisualStyleBackColor = True
        Me.chbox_AlwaysCF.Visible = False
        '
        'chbox_AutoSave
        '
        Me.chbox_AutoSave.AutoSize = True
        Me.chbox_AutoSave.Location = New System.Drawing.Point(960, 320)
        Me.chbox_AutoSave.Name = "chbox_AutoSave"
        Me.chbox_AutoSave.TabIndex = 16
        Me.chbox_AutoSave.UseVisualStyleBackColor = True
        Me.chbox_AutoSave.Visible = False
        '
        'chbox_LowerFinals
        '
        Me.chbox_LowerFinals.AutoSize = True
        Me.chbox_LowerFinals.Location = New System.Drawing.Point(1080, 320)
        Me.chbox_LowerFinals.Name = "chbox_LowerFinals"
        Me.chbox_LowerFinals.TabIndex = 17
        Me.chbox_LowerFinals.Text = "Lower Finals"
        Me.chbox_LowerFinals.UseVisualStyleBackColor = True
        Me.chbox_LowerFinals.Visible = False
        '
        'btn_ConfAddHeatInfo
        '
        Me.btn_ConfAddHeatInfo.Location = New System.Drawing.Point(1200, 320)
        Me.btn_ConfAddHeatInfo.Name = "btn_ConfAddHeatInfo"
        Me.btn_ConfAddHeatInfo.Size = New System.Drawing.Size(110, 50)
        Me.btn_ConfAddHeatInfo.TabIndex = 18
        Me.btn_ConfAddHeatInfo.Text = "Configure Additional Heat Info"
        Me.btn_ConfAddHeatInfo.UseVisualStyleBackColor = True
        Me.btn_ConfAddHeatInfo.Visible = False
        '
        'btn_AddFinal
        '
        Me.btn_AddFinal.Location = New System.Drawing.Point(1320, 320)
        Me.btn_AddFinal.Name = "btn_AddFinal"
        Me.btn_AddFinal.Size = New System.Drawing.Size(110, 50)
        Me.btn_AddFinal.TabIndex = 19
        Me.btn_AddFinal.Text = "Add Final"
        Me.btn_AddFinal.UseVisualStyleBackColor = True
        Me.btn_AddFinal.Visible = False
        '
        'btn_GenerateOSS
        '
        Me.btn_GenerateOSS.Location = New System.Drawing.Point(1440, 320)
        Me.btn_GenerateOSS.Name = "btn_GenerateOSS"
        Me.btn_GenerateOSS.Size = New System.Drawing.Size(110, 50)
        Me.btn_GenerateOSS.TabIndex = 20
        Me.btn_GenerateOSS.Text = "Generate Score Sheets"
        Me.btn_GenerateOSS.UseVisualStyleBackColor = True
        Me.btn_GenerateOSS.Visible = False
        '
        'gbox_FinaleLines
        '
        Me.gbox_FinaleLines.Location = New System.Drawing.Point(20, 400)
        Me.gbox_FinaleLines.Name = "gbox_FinaleLines"
        Me.gbox_FinaleLines.Size = New System.Drawing.Size(200, 75)
        Me.gbox_FinaleLines.TabIndex = 21
        Me.gbox_FinaleLines.TabStop = False
        Me.gbox_FinaleLines.Text = "Finale Lines"
        Me.gbox_FinaleLines.Visible = False
        '
        'pnl_FormCtrl2
        '
        Me.pnl_FormCtrl2.Location = New System.Drawing.Point(240, 400)
        Me.pnl_FormCtrl2.Name = "pnl_FormCtrl2"
        Me.pnl_FormCtrl2.Size = New System.Drawing.Size(200, 75)
        Me.pnl_FormCtrl2.TabIndex = 22
        Me.pnl_FormCtrl2.Visible = False
        '
        'lbl_InvisibelBottomLabel
        '
        Me.lbl_InvisibelBottomLabel.AutoSize = True
        Me.lbl_InvisibelBottomLabel.Location = New System.Drawing.Point(460, 400)
        Me.lbl_InvisibelBottomLabel.Name = "lbl_InvisibelBottomLabel"
        Me.lbl_InvisibelBottomLabel.Size = New System.Drawing.Size(0, 13)
        Me.lbl_InvisibelBottomLabel.TabIndex = 23
        Me.lbl_InvisibelBottomLabel.Visible = False
        '
        'pnl_FormData
        '
        Me.pnl_FormData.Controls.Add(Me.pnl_FormDataInfo)
        Me.pnl_FormData.Controls.Add(Me.pnl_FormDataButtons)
        Me.pnl_FormData.Controls.Add(Me.pnl_OSSActionButtons)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1173, 300)
        Me.pnl_FormData.TabIndex = 2
        '
        'pnl_FormDataButtons
        '
        Me.pnl_FormDataButtons.Name = "pnl_FormDataButtons"
        Me.pnl_FormDataButtons.Size = New System.Drawing.Size(1153, 60)
        Me.pnl_FormDataButtons.TabIndex = 0
        '
        'pnl_FormDataInfo
        '
        Me.pnl_FormDataInfo.AutoScroll = True
        Me.pnl_FormDataInfo.Name = "pnl_FormDataInfo"
        Me.pnl_FormDataInfo.TabIndex = 1
        '
        'pnl_OSSActionButtons
        '
        Me.pnl_OSSActionButtons.Location = New System.Drawing.Point(10, 80)
        Me.pnl_OSSActionButtons.Name = "pnl_OSSActionButtons"
        Me.pnl_OSSActionButtons.Size = New System.Drawing.Size(200, 50)
        Me.pnl_OSSActionButtons.TabIndex = 2
        Me.pnl_OSSActionButtons.Visible = False
        '
        'frm_OSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 660)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_OSS"
        AddHandler Me.Load, AddressOf Me.frm_OSS_Load
        AddHandler Me.Shown, AddressOf Me.frm_OSS_Shown
        AddHandler Me.Activated, AddressOf Me.frm_OSS_Activated
        AddHandler Me.KeyDown, AddressOf Me.Me_KeyDown
        AddHandler Me.SizeChanged, AddressOf Me.frm_OSS_SizeChanged
        AddHandler Me.FormClosed, AddressOf Me.frm_FormClosed
        AddHandler Me.Paint, AddressOf Me.frm_OSS_Paint
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.gbox_PrintPreRes.ResumeLayout(False)
        Me.pnl_OssSwitches.ResumeLayout(False)
        Me.pnl_OssSwitches.PerformLayout()
        Me.gbox_PrintPSS.ResumeLayout(False)
        Me.gbox_PrintAddHeatInfo.ResumeLayout(False)
        Me.gbox_PrintAllResults.ResumeLayout(False)
        Me.pnl_Buttons.ResumeLayout(False)
        Me.gbox_SFPopMethod.ResumeLayout(False)
        Me.gbox_SFPopMethod.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.pnl_FormData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormDataInfo As System.Windows.Forms.Panel
    Friend WithEvents pnl_OSSActionButtons As System.Windows.Forms.Panel

    Friend WithEvents pnl_FormDataButtons As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormCtrl2 As System.Windows.Forms.Panel
    Friend WithEvents chbox_PosMode As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_Buttons As System.Windows.Forms.Panel
    Friend WithEvents btn_SortHeat As System.Windows.Forms.Button
    Friend WithEvents btn_CloseHeat As System.Windows.Forms.Button
    Friend WithEvents btn_TestUpload As System.Windows.Forms.Button
    Friend WithEvents btn_ConfHatColor As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteAll As System.Windows.Forms.Button
    Friend WithEvents btn_WriterHelp As System.Windows.Forms.Button
    Friend WithEvents btn_ChangeOSS As System.Windows.Forms.Button
    Friend WithEvents pnl_OssSwitches As System.Windows.Forms.Panel
    Friend WithEvents chbox_AlwaysCF As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_CountBack As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UsePP As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_OSSTestMode As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_AutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_AutoUploadCurHeat As System.Windows.Forms.CheckBox
    Friend WithEvents gbox_PrintPreRes As System.Windows.Forms.GroupBox
    Friend WithEvents btn_PrintSemiFinal As System.Windows.Forms.Button
    Friend WithEvents btn_Upload As System.Windows.Forms.Button
    Friend WithEvents btn_PrintSession1 As System.Windows.Forms.Button
    Friend WithEvents btn_PrintFinalsAll As System.Windows.Forms.Button
    Friend WithEvents btn_PrintSession2 As System.Windows.Forms.Button
    Friend WithEvents btn_PrintFinals1 As System.Windows.Forms.Button
    Friend WithEvents btn_PrintSession4 As System.Windows.Forms.Button
    Friend WithEvents btn_PrintSession3 As System.Windows.Forms.Button
    Friend WithEvents gbox_PrintPSS As System.Windows.Forms.GroupBox
    Friend WithEvents btn_PrintPSSSemiFinalsOnly As System.Windows.Forms.Button
    Friend WithEvents btn_PrintPSSFinalsOnly As System.Windows.Forms.Button
    Friend WithEvents gbox_PrintAddHeatInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btn_PrintAddInfoSemiFinals As System.Windows.Forms.Button
    Friend WithEvents btn_PrintAddInfoFinals As System.Windows.Forms.Button
    Friend WithEvents btn_PrintAddInfoSessions As System.Windows.Forms.Button
    Friend WithEvents gbox_PrintAllResults As System.Windows.Forms.GroupBox
    Friend WithEvents btn_PrintAllResultsPDF As System.Windows.Forms.Button
    Friend WithEvents btn_PrintAllResultsExcel As System.Windows.Forms.Button
    Friend WithEvents gbox_FinaleLines As System.Windows.Forms.GroupBox
    Friend WithEvents gbox_SFPopMethod As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_SFDraw As System.Windows.Forms.RadioButton
End Class
