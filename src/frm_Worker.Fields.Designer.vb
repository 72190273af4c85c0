Partial Class frm_Worker
    Inherits System.Windows.Forms.Form

    Friend WithEvents cbox_NumLinesSes As System.Windows.Forms.ComboBox
    Friend WithEvents rbtn_DoubleSes As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_NumLinesSes As System.Windows.Forms.Label
    Friend WithEvents rbtn_NormalSes As System.Windows.Forms.RadioButton
    Friend WithEvents cbox_2ndPopulateFin As System.Windows.Forms.ComboBox
    Friend WithEvents btn_PrintFin As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents cbox_1stPopulateSes As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_1stPopulateFin As System.Windows.Forms.ComboBox
    Friend WithEvents tbox_Info As System.Windows.Forms.TextBox
    Friend WithEvents btn_PrintSes As System.Windows.Forms.Button
    Friend WithEvents cbox_2ndPopulateSes As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_2ndPopulateSF As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_1stPopulateSF As System.Windows.Forms.ComboBox
    Friend WithEvents btn_PrintSF As System.Windows.Forms.Button
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents btn_DeleteSF As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteFin As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteSes As System.Windows.Forms.Button
    Friend WithEvents btn_ResetSes As System.Windows.Forms.Button
    Friend WithEvents btn_ResetSF As System.Windows.Forms.Button
    Friend WithEvents btn_ResetFin As System.Windows.Forms.Button
    Friend WithEvents lbl_SemiFinals As System.Windows.Forms.Label
    Friend WithEvents lbl_Sessions As System.Windows.Forms.Label
    Friend WithEvents lbl_Finals As System.Windows.Forms.Label
    Friend WithEvents lbl_NumLinesFin As System.Windows.Forms.Label
    Friend WithEvents cbox_NumLinesFin As System.Windows.Forms.ComboBox
    Friend WithEvents rbtn_DoubleFin As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NormalFin As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_NumLinesSF As System.Windows.Forms.Label
    Friend WithEvents cbox_NumLinesSF As System.Windows.Forms.ComboBox
    Friend WithEvents rbtn_DoubleSF As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NormalSF As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_SemiFinals As System.Windows.Forms.Panel
    Friend WithEvents pnl_Finals As System.Windows.Forms.Panel
    Friend WithEvents pnl_Sessions As System.Windows.Forms.Panel
    Friend WithEvents tbox_Heading2 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Heading1 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Heading3 As System.Windows.Forms.TextBox
    Friend WithEvents btn_CtrlLow As System.Windows.Forms.Button
    Friend WithEvents btn_CtrlHigh As System.Windows.Forms.Button
    Friend WithEvents lbl_FormID As System.Windows.Forms.Label

End Class
