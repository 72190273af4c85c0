Partial Class frm_OSS
    Inherits System.Windows.Forms.Form

    Friend WithEvents rbtn_SFSeeding As System.Windows.Forms.RadioButton
    Friend WithEvents btn_GenerateOSS As System.Windows.Forms.Button
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents btn_CtrlHigh As System.Windows.Forms.Button
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents lbl_InvisibelBottomLabel As System.Windows.Forms.Label
    Friend WithEvents bgw_UploadLastRace As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgw_UpdateWideScreen As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgw_UpdateDetailedResults As System.ComponentModel.BackgroundWorker
    Friend WithEvents btn_ToggleSums As System.Windows.Forms.Button
    Friend WithEvents chbox_TotalsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_LowerFinals As System.Windows.Forms.CheckBox
    Friend WithEvents btn_OpenHeat As System.Windows.Forms.Button
    Friend WithEvents btn_AddFinal As System.Windows.Forms.Button
    Friend WithEvents btn_ForceSave As System.Windows.Forms.Button
    Friend WithEvents btn_PrintPSSAll As System.Windows.Forms.Button
    Friend WithEvents btn_ConfirmSemiAndFinals As System.Windows.Forms.Button
    Friend WithEvents btn_ConfAddHeatInfo As System.Windows.Forms.Button
    Friend WithEvents chbox_AssistLiveStream As System.Windows.Forms.CheckBox
    Friend WithEvents btn_OssSwitches As System.Windows.Forms.Button
    Friend WithEvents btn_TestResetFinals As System.Windows.Forms.Button
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents btn_ScoreSheetCorrections As System.Windows.Forms.Button
    Friend WithEvents bgw_UploadLiveStream1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btn_PrintIndividualEndResults As System.Windows.Forms.Button
    Friend WithEvents rtbox_PrintScoreSheetsOnlyMsg As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_CtrlLow As System.Windows.Forms.Button
    Friend WithEvents lbl_FormID As System.Windows.Forms.Label
End Class
