Partial Class frm_Race
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents gbox_RaceType As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_RaceType_Pony As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_RaceType_Cust As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_RaceType_Dom As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_RaceType_Int As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents gbox_NumRaces As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_NumRaces As System.Windows.Forms.Panel
    Friend WithEvents cbox_NumRaceSemiFin As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NumRaceSemiFin As System.Windows.Forms.Label
    Friend WithEvents cbox_NumRaceFin As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NumRaceFin As System.Windows.Forms.Label
    Friend WithEvents lbl_NumRaceSes As System.Windows.Forms.Label
    Friend WithEvents cbox_NumRaceSes As System.Windows.Forms.ComboBox
    Friend WithEvents chbox_SpecifyIndividualy As System.Windows.Forms.CheckBox
    Friend WithEvents btn_DeleteAll As System.Windows.Forms.Button
    Friend WithEvents btn_UploadRaceList As System.Windows.Forms.Button
    Friend WithEvents btn_PrintEquipment As System.Windows.Forms.Button
    Friend WithEvents gbox_RaceListStore As System.Windows.Forms.GroupBox
    Friend WithEvents btn_RenameRaceList As System.Windows.Forms.Button
    Friend WithEvents btn_SaveRaceList As System.Windows.Forms.Button
    Friend WithEvents cbox_ChooseRaceList As System.Windows.Forms.ComboBox
    Friend WithEvents btn_DeleteRaceList As System.Windows.Forms.Button
    Friend WithEvents lbl_ChooseRaceList As System.Windows.Forms.Label
    Friend WithEvents btn_PrintRaces As System.Windows.Forms.Button
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents btn_CtrlHigh As System.Windows.Forms.Button
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents gbox_NumTBRaces As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_NumTBRaces3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NumTBRaces2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NumTBRaces1 As System.Windows.Forms.RadioButton
    Friend WithEvents ttip_ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents rbtn_NumTBRaces0 As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_RaceSwapping As System.Windows.Forms.GroupBox
    Friend WithEvents chbox_UseSwapRacesInEvenHeats As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_ReverseOrder As System.Windows.Forms.RadioButton
End Class
