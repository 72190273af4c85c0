Partial Class frm_Label
    Inherits System.Windows.Forms.Form

    Friend WithEvents chbox_P2_PairName As System.Windows.Forms.CheckBox
    Friend WithEvents btn_P2_PrintAll As System.Windows.Forms.Button
    Friend WithEvents btn_P2_PrintExample As System.Windows.Forms.Button
    Friend WithEvents chbox_P2_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P2_RiderName As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P2_AddText2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P2_AddText1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P2_RiderPhone As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T1_PonyNames As System.Windows.Forms.CheckBox
    Friend WithEvents btn_T1_PrintAll As System.Windows.Forms.Button
    Friend WithEvents chbox_T1_TrainerName As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T2_RiderName As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T2_TrainerName As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T1_TrainerPhone As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T2_AddText2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T2_TrainerPhone As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T1_AddText1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T1_AddText2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T2_AddText1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T1_RiderNames As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T2_RiderPhone As System.Windows.Forms.CheckBox
    Friend WithEvents btn_T1_PrintExample As System.Windows.Forms.Button
    Friend WithEvents chbox_T1_RiderPhones As System.Windows.Forms.CheckBox
    Friend WithEvents gbox_T1 As System.Windows.Forms.GroupBox
    Friend WithEvents chbox_T1_Footer As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T1_Header As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_T1_StdHeading As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_T1_CustHeading As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_T2_CustHeading As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_T2_StdHeading As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_T2 As System.Windows.Forms.GroupBox
    Friend WithEvents chbox_T2_Footer As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T2_Header As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T2_TeamName As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_AddText2 As System.Windows.Forms.Label
    Friend WithEvents tbox_HeadingText As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AddText1 As System.Windows.Forms.Label
    Friend WithEvents lbl_HeadingText As System.Windows.Forms.Label
    Friend WithEvents tbox_AddText2 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_AddText1 As System.Windows.Forms.TextBox
End Class
