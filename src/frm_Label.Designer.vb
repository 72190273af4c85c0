Partial Class frm_Label
    Inherits System.Windows.Forms.Form

    Friend WithEvents chbox_P1_Footer As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T1_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_P1_StdHeading As System.Windows.Forms.RadioButton
    Friend WithEvents chbox_P1_Header As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_P1_CustHeading As System.Windows.Forms.RadioButton
    Friend WithEvents chbox_P1_PonyNames As System.Windows.Forms.CheckBox
    Friend WithEvents gbox_P1 As System.Windows.Forms.GroupBox
    Friend WithEvents chbox_P1_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents btn_P1_PrintAll As System.Windows.Forms.Button
    Friend WithEvents btn_P1_PrintExample As System.Windows.Forms.Button
    Friend WithEvents chbox_P1_AddText2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P1_RiderPhones As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P1_AddText1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P1_RiderNames As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P2_Header As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_P2_CustHeading As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_P2_StdHeading As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_I2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_I2_StdHeading As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_I2_CustHeading As System.Windows.Forms.RadioButton
    Friend WithEvents chbox_I2_Footer As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_Header As System.Windows.Forms.CheckBox
    Friend WithEvents btn_I2_PrintAll As System.Windows.Forms.Button
    Friend WithEvents btn_I2_PrintExample As System.Windows.Forms.Button
    Friend WithEvents chbox_I2_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_RiderName As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_AddText2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_AddText1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_RiderPhone As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_I2 As System.Windows.Forms.Label
    Friend WithEvents rbtn_P2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_P1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_T2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_T1 As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents chbox_P2_Footer As System.Windows.Forms.CheckBox
    Friend WithEvents btn_T2_PrintExample As System.Windows.Forms.Button
    Friend WithEvents chbox_T2_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents btn_T2_PrintAll As System.Windows.Forms.Button
    Friend WithEvents gbox_P2 As System.Windows.Forms.GroupBox
End Class
