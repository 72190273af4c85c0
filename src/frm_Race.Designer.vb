Partial Class frm_Race
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label()
        Me.btn_CtrlHigh = New System.Windows.Forms.Button()
        Me.btn_CtrlLow = New System.Windows.Forms.Button()
        Me.lbl_FormID = New System.Windows.Forms.Label()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.gbox_RaceListStore = New System.Windows.Forms.GroupBox()
        Me.lbl_ChooseRaceList = New System.Windows.Forms.Label()
        Me.cbox_ChooseRaceList = New System.Windows.Forms.ComboBox()
        Me.btn_SaveRaceList = New System.Windows.Forms.Button()
        Me.btn_RenameRaceList = New System.Windows.Forms.Button()
        Me.btn_DeleteRaceList = New System.Windows.Forms.Button()
        Me.gbox_NumRaces = New System.Windows.Forms.GroupBox()
        Me.pnl_NumRaces = New System.Windows.Forms.Panel()
        Me.lbl_NumRaceSes = New System.Windows.Forms.Label()
        Me.cbox_NumRaceSes = New System.Windows.Forms.ComboBox()
        Me.lbl_NumRaceSemiFin = New System.Windows.Forms.Label()
        Me.cbox_NumRaceSemiFin = New System.Windows.Forms.ComboBox()
        Me.lbl_NumRaceFin = New System.Windows.Forms.Label()
        Me.cbox_NumRaceFin = New System.Windows.Forms.ComboBox()
        Me.chbox_SpecifyIndividualy = New System.Windows.Forms.CheckBox()
        Me.gbox_RaceType = New System.Windows.Forms.GroupBox()
        Me.rbtn_RaceType_Int = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Dom = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Pony = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Cust = New System.Windows.Forms.RadioButton()
        Me.gbox_NumTBRaces = New System.Windows.Forms.GroupBox()
        Me.rbtn_NumTBRaces0 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NumTBRaces1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NumTBRaces2 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NumTBRaces3 = New System.Windows.Forms.RadioButton()
        Me.gbox_RaceSwapping = New System.Windows.Forms.GroupBox()
        Me.chbox_UseSwapRacesInEvenHeats = New System.Windows.Forms.CheckBox()
        Me.rbtn_Swap = New System.Windows.Forms.RadioButton()
        Me.rbtn_ReverseOrder = New System.Windows.Forms.RadioButton()
        Me.pnl_Buttons = New System.Windows.Forms.Panel()
        Me.btn_PrintRaces = New System.Windows.Forms.Button()
        Me.btn_PrintEquipment = New System.Windows.Forms.Button()
        Me.btn_DeleteAll = New System.Windows.Forms.Button()
        Me.btn_UploadRaceList = New System.Windows.Forms.Button()
        Me.btn_CreateRaceList = New System.Windows.Forms.Button()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.ttip_ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.bgw_DownloadUpdateOfficialRaces = New System.ComponentModel.BackgroundWorker()
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.gbox_RaceListStore.SuspendLayout()
        Me.gbox_NumRaces.SuspendLayout()
        Me.pnl_NumRaces.SuspendLayout()
        Me.gbox_RaceType.SuspendLayout()
        Me.gbox_NumTBRaces.SuspendLayout()
        Me.gbox_RaceSwapping.SuspendLayout()
        Me.pnl_Buttons.SuspendLayout()
        Me.pnl_FormData.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.lbl_FormID)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlLow)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlHigh)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(12, 10)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1250, 97)
        Me.pnl_FormHeader.TabIndex = 0
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompName.Location = New System.Drawing.Point(24, 12)
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompName.TabIndex = 0
        Me.lbl_CompName.Text = "Label1"
        '
        'lbl_CompPlaceDate
        '
        Me.lbl_CompPlaceDate.AutoSize = True
        Me.lbl_CompPlaceDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompPlaceDate.Location = New System.Drawing.Point(24, 43)
        Me.lbl_CompPlaceDate.Name = "lbl_CompPlaceDate"
        Me.lbl_CompPlaceDate.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompPlaceDate.TabIndex = 1
        Me.lbl_CompPlaceDate.Text = "Label2"
        '
        'btn_CtrlHigh
        '
        Me.btn_CtrlHigh.Location = New System.Drawing.Point(1065, 12)
        Me.btn_CtrlHigh.Name = "btn_CtrlHigh"
        Me.btn_CtrlHigh.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlHigh.TabIndex = 2
        Me.btn_CtrlHigh.Text = "Ctrl High"
        Me.btn_CtrlHigh.UseVisualStyleBackColor = True
        '
        'btn_CtrlLow
        '
        Me.btn_CtrlLow.Location = New System.Drawing.Point(1149, 12)
        Me.btn_CtrlLow.Name = "btn_CtrlLow"
        Me.btn_CtrlLow.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlLow.TabIndex = 3
        Me.btn_CtrlLow.Text = "Ctrl Low"
        Me.btn_CtrlLow.UseVisualStyleBackColor = True
        '
        'lbl_FormID
        '
        Me.lbl_FormID.AutoSize = True
        Me.lbl_FormID.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.lbl_FormID.Location = New System.Drawing.Point(0, 0)
        Me.lbl_FormID.Name = "lbl_FormID"
        Me.lbl_FormID.Size = New System.Drawing.Size(41, 13)
        Me.lbl_FormID.TabIndex = 4
        Me.lbl_FormID.Text = "02Race"
        Me.lbl_FormID.Visible = False
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.AutoScroll = True
        Me.pnl_FormCtrl.Controls.Add(Me.btn_CreateRaceList)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_Buttons)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_RaceSwapping)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_NumTBRaces)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_RaceType)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_NumRaces)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_RaceListStore)
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(12, 125)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1250, 310)
        Me.pnl_FormCtrl.TabIndex = 1
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(102, 31)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Races"
        '
        'gbox_RaceListStore
        '
        Me.gbox_RaceListStore.Controls.Add(Me.btn_DeleteRaceList)
        Me.gbox_RaceListStore.Controls.Add(Me.btn_RenameRaceList)
        Me.gbox_RaceListStore.Controls.Add(Me.btn_SaveRaceList)
        Me.gbox_RaceListStore.Controls.Add(Me.cbox_ChooseRaceList)
        Me.gbox_RaceListStore.Controls.Add(Me.lbl_ChooseRaceList)
        Me.gbox_RaceListStore.Location = New System.Drawing.Point(15, 72)
        Me.gbox_RaceListStore.Name = "gbox_RaceListStore"
        Me.gbox_RaceListStore.Size = New System.Drawing.Size(372, 135)
        Me.gbox_RaceListStore.TabIndex = 1
        '
        'lbl_ChooseRaceList
        '
        Me.lbl_ChooseRaceList.AutoSize = True
        Me.lbl_ChooseRaceList.Location = New System.Drawing.Point(15, 30)
        Me.lbl_ChooseRaceList.Name = "lbl_ChooseRaceList"
        Me.lbl_ChooseRaceList.Size = New System.Drawing.Size(100, 13)
        Me.lbl_ChooseRaceList.TabIndex = 0
        '
        'cbox_ChooseRaceList
        '
        Me.cbox_ChooseRaceList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbox_ChooseRaceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_ChooseRaceList.FormattingEnabled = True
        Me.cbox_ChooseRaceList.Location = New System.Drawing.Point(15, 55)
        Me.cbox_ChooseRaceList.Name = "cbox_ChooseRaceList"
        Me.cbox_ChooseRaceList.Size = New System.Drawing.Size(342, 21)
        Me.cbox_ChooseRaceList.TabIndex = 1
        '
        'btn_SaveRaceList
        '
        Me.btn_SaveRaceList.Location = New System.Drawing.Point(15, 92)
        Me.btn_SaveRaceList.Name = "btn_SaveRaceList"
        Me.btn_SaveRaceList.Size = New System.Drawing.Size(105, 30)
        Me.btn_SaveRaceList.TabIndex = 2
        Me.btn_SaveRaceList.UseVisualStyleBackColor = True
        '
        'btn_RenameRaceList
        '
        Me.btn_RenameRaceList.Location = New System.Drawing.Point(130, 92)
        Me.btn_RenameRaceList.Name = "btn_RenameRaceList"
        Me.btn_RenameRaceList.Size = New System.Drawing.Size(105, 30)
        Me.btn_RenameRaceList.TabIndex = 3
        Me.btn_RenameRaceList.UseVisualStyleBackColor = True
        '
        'btn_DeleteRaceList
        '
        Me.btn_DeleteRaceList.Location = New System.Drawing.Point(245, 92)
        Me.btn_DeleteRaceList.Name = "btn_DeleteRaceList"
        Me.btn_DeleteRaceList.Size = New System.Drawing.Size(105, 30)
        Me.btn_DeleteRaceList.TabIndex = 4
        Me.btn_DeleteRaceList.UseVisualStyleBackColor = True
        '
        'gbox_NumRaces
        '
        Me.gbox_NumRaces.Controls.Add(Me.chbox_SpecifyIndividualy)
        Me.gbox_NumRaces.Controls.Add(Me.pnl_NumRaces)
        Me.gbox_NumRaces.Location = New System.Drawing.Point(402, 15)
        Me.gbox_NumRaces.Name = "gbox_NumRaces"
        Me.gbox_NumRaces.Size = New System.Drawing.Size(221, 150)
        Me.gbox_NumRaces.TabIndex = 2
        '
        'pnl_NumRaces
        '
        Me.pnl_NumRaces.Controls.Add(Me.cbox_NumRaceFin)
        Me.pnl_NumRaces.Controls.Add(Me.lbl_NumRaceFin)
        Me.pnl_NumRaces.Controls.Add(Me.cbox_NumRaceSemiFin)
        Me.pnl_NumRaces.Controls.Add(Me.lbl_NumRaceSemiFin)
        Me.pnl_NumRaces.Controls.Add(Me.cbox_NumRaceSes)
        Me.pnl_NumRaces.Controls.Add(Me.lbl_NumRaceSes)
        Me.pnl_NumRaces.Location = New System.Drawing.Point(3, 22)
        Me.pnl_NumRaces.Name = "pnl_NumRaces"
        Me.pnl_NumRaces.Size = New System.Drawing.Size(215, 90)
        Me.pnl_NumRaces.TabIndex = 0
        '
        'lbl_NumRaceSes
        '
        Me.lbl_NumRaceSes.AutoSize = True
        Me.lbl_NumRaceSes.Location = New System.Drawing.Point(7, 8)
        Me.lbl_NumRaceSes.Name = "lbl_NumRaceSes"
        Me.lbl_NumRaceSes.Size = New System.Drawing.Size(70, 16)
        Me.lbl_NumRaceSes.TabIndex = 0
        '
        'cbox_NumRaceSes
        '
        Me.cbox_NumRaceSes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumRaceSes.FormattingEnabled = True
        Me.cbox_NumRaceSes.Location = New System.Drawing.Point(140, 5)
        Me.cbox_NumRaceSes.Name = "cbox_NumRaceSes"
        Me.cbox_NumRaceSes.Size = New System.Drawing.Size(60, 21)
        Me.cbox_NumRaceSes.TabIndex = 1
        '
        'lbl_NumRaceSemiFin
        '
        Me.lbl_NumRaceSemiFin.AutoSize = True
        Me.lbl_NumRaceSemiFin.Location = New System.Drawing.Point(7, 36)
        Me.lbl_NumRaceSemiFin.Name = "lbl_NumRaceSemiFin"
        Me.lbl_NumRaceSemiFin.Size = New System.Drawing.Size(90, 16)
        Me.lbl_NumRaceSemiFin.TabIndex = 2
        '
        'cbox_NumRaceSemiFin
        '
        Me.cbox_NumRaceSemiFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumRaceSemiFin.FormattingEnabled = True
        Me.cbox_NumRaceSemiFin.Location = New System.Drawing.Point(140, 33)
        Me.cbox_NumRaceSemiFin.Name = "cbox_NumRaceSemiFin"
        Me.cbox_NumRaceSemiFin.Size = New System.Drawing.Size(60, 21)
        Me.cbox_NumRaceSemiFin.TabIndex = 3
        '
        'lbl_NumRaceFin
        '
        Me.lbl_NumRaceFin.AutoSize = True
        Me.lbl_NumRaceFin.Location = New System.Drawing.Point(7, 64)
        Me.lbl_NumRaceFin.Name = "lbl_NumRaceFin"
        Me.lbl_NumRaceFin.Size = New System.Drawing.Size(55, 16)
        Me.lbl_NumRaceFin.TabIndex = 4
        '
        'cbox_NumRaceFin
        '
        Me.cbox_NumRaceFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumRaceFin.FormattingEnabled = True
        Me.cbox_NumRaceFin.Location = New System.Drawing.Point(140, 61)
        Me.cbox_NumRaceFin.Name = "cbox_NumRaceFin"
        Me.cbox_NumRaceFin.Size = New System.Drawing.Size(60, 21)
        Me.cbox_NumRaceFin.TabIndex = 5
        '
        'chbox_SpecifyIndividualy
        '
        Me.chbox_SpecifyIndividualy.AutoSize = True
        Me.chbox_SpecifyIndividualy.Location = New System.Drawing.Point(10, 118)
        Me.chbox_SpecifyIndividualy.Name = "chbox_SpecifyIndividualy"
        Me.chbox_SpecifyIndividualy.Size = New System.Drawing.Size(180, 17)
        Me.chbox_SpecifyIndividualy.TabIndex = 1
        Me.chbox_SpecifyIndividualy.UseVisualStyleBackColor = True
        '
        'gbox_RaceType
        '
        Me.gbox_RaceType.Controls.Add(Me.rbtn_RaceType_Cust)
        Me.gbox_RaceType.Controls.Add(Me.rbtn_RaceType_Pony)
        Me.gbox_RaceType.Controls.Add(Me.rbtn_RaceType_Dom)
        Me.gbox_RaceType.Controls.Add(Me.rbtn_RaceType_Int)
        Me.gbox_RaceType.Location = New System.Drawing.Point(638, 15)
        Me.gbox_RaceType.Name = "gbox_RaceType"
        Me.gbox_RaceType.Size = New System.Drawing.Size(186, 135)
        Me.gbox_RaceType.TabIndex = 3
        '
        'rbtn_RaceType_Int
        '
        Me.rbtn_RaceType_Int.AccessibleName = "Int"
        Me.rbtn_RaceType_Int.AutoSize = True
        Me.rbtn_RaceType_Int.Location = New System.Drawing.Point(10, 28)
        Me.rbtn_RaceType_Int.Name = "rbtn_RaceType_Int"
        Me.rbtn_RaceType_Int.Size = New System.Drawing.Size(120, 17)
        Me.rbtn_RaceType_Int.TabIndex = 0
        Me.rbtn_RaceType_Int.TabStop = True
        Me.rbtn_RaceType_Int.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Dom
        '
        Me.rbtn_RaceType_Dom.AccessibleName = "Dom"
        Me.rbtn_RaceType_Dom.AutoSize = True
        Me.rbtn_RaceType_Dom.Location = New System.Drawing.Point(10, 53)
        Me.rbtn_RaceType_Dom.Name = "rbtn_RaceType_Dom"
        Me.rbtn_RaceType_Dom.Size = New System.Drawing.Size(120, 17)
        Me.rbtn_RaceType_Dom.TabIndex = 1
        Me.rbtn_RaceType_Dom.TabStop = True
        Me.rbtn_RaceType_Dom.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Pony
        '
        Me.rbtn_RaceType_Pony.AccessibleName = "Pony"
        Me.rbtn_RaceType_Pony.AutoSize = True
        Me.rbtn_RaceType_Pony.Location = New System.Drawing.Point(10, 78)
        Me.rbtn_RaceType_Pony.Name = "rbtn_RaceType_Pony"
        Me.rbtn_RaceType_Pony.Size = New System.Drawing.Size(120, 17)
        Me.rbtn_RaceType_Pony.TabIndex = 2
        Me.rbtn_RaceType_Pony.TabStop = True
        Me.rbtn_RaceType_Pony.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Cust
        '
        Me.rbtn_RaceType_Cust.AccessibleName = "Cust"
        Me.rbtn_RaceType_Cust.AutoSize = True
        Me.rbtn_RaceType_Cust.Location = New System.Drawing.Point(10, 103)
        Me.rbtn_RaceType_Cust.Name = "rbtn_RaceType_Cust"
        Me.rbtn_RaceType_Cust.Size = New System.Drawing.Size(120, 17)
        Me.rbtn_RaceType_Cust.TabIndex = 3
        Me.rbtn_RaceType_Cust.TabStop = True
        Me.rbtn_RaceType_Cust.UseVisualStyleBackColor = True
        '
        'gbox_NumTBRaces
        '
        Me.gbox_NumTBRaces.Controls.Add(Me.rbtn_NumTBRaces3)
        Me.gbox_NumTBRaces.Controls.Add(Me.rbtn_NumTBRaces2)
        Me.gbox_NumTBRaces.Controls.Add(Me.rbtn_NumTBRaces1)
        Me.gbox_NumTBRaces.Controls.Add(Me.rbtn_NumTBRaces0)
        Me.gbox_NumTBRaces.Location = New System.Drawing.Point(839, 15)
        Me.gbox_NumTBRaces.Name = "gbox_NumTBRaces"
        Me.gbox_NumTBRaces.Size = New System.Drawing.Size(163, 135)
        Me.gbox_NumTBRaces.TabIndex = 4
        '
        'rbtn_NumTBRaces0
        '
        Me.rbtn_NumTBRaces0.AccessibleName = "0"
        Me.rbtn_NumTBRaces0.AutoSize = True
        Me.rbtn_NumTBRaces0.Location = New System.Drawing.Point(10, 28)
        Me.rbtn_NumTBRaces0.Name = "rbtn_NumTBRaces0"
        Me.rbtn_NumTBRaces0.Size = New System.Drawing.Size(100, 17)
        Me.rbtn_NumTBRaces0.TabIndex = 0
        Me.rbtn_NumTBRaces0.TabStop = True
        Me.rbtn_NumTBRaces0.UseVisualStyleBackColor = True
        '
        'rbtn_NumTBRaces1
        '
        Me.rbtn_NumTBRaces1.AccessibleName = "1"
        Me.rbtn_NumTBRaces1.AutoSize = True
        Me.rbtn_NumTBRaces1.Location = New System.Drawing.Point(10, 53)
        Me.rbtn_NumTBRaces1.Name = "rbtn_NumTBRaces1"
        Me.rbtn_NumTBRaces1.Size = New System.Drawing.Size(100, 17)
        Me.rbtn_NumTBRaces1.TabIndex = 1
        Me.rbtn_NumTBRaces1.TabStop = True
        Me.rbtn_NumTBRaces1.UseVisualStyleBackColor = True
        '
        'rbtn_NumTBRaces2
        '
        Me.rbtn_NumTBRaces2.AccessibleName = "2"
        Me.rbtn_NumTBRaces2.AutoSize = True
        Me.rbtn_NumTBRaces2.Location = New System.Drawing.Point(10, 78)
        Me.rbtn_NumTBRaces2.Name = "rbtn_NumTBRaces2"
        Me.rbtn_NumTBRaces2.Size = New System.Drawing.Size(100, 17)
        Me.rbtn_NumTBRaces2.TabIndex = 2
        Me.rbtn_NumTBRaces2.TabStop = True
        Me.rbtn_NumTBRaces2.UseVisualStyleBackColor = True
        '
        'rbtn_NumTBRaces3
        '
        Me.rbtn_NumTBRaces3.AccessibleName = "3"
        Me.rbtn_NumTBRaces3.AutoSize = True
        Me.rbtn_NumTBRaces3.Location = New System.Drawing.Point(10, 103)
        Me.rbtn_NumTBRaces3.Name = "rbtn_NumTBRaces3"
        Me.rbtn_NumTBRaces3.Size = New System.Drawing.Size(100, 17)
        Me.rbtn_NumTBRaces3.TabIndex = 3
        Me.rbtn_NumTBRaces3.TabStop = True
        Me.rbtn_NumTBRaces3.UseVisualStyleBackColor = True
        '
        'gbox_RaceSwapping
        '
        Me.gbox_RaceSwapping.Controls.Add(Me.rbtn_ReverseOrder)
        Me.gbox_RaceSwapping.Controls.Add(Me.rbtn_Swap)
        Me.gbox_RaceSwapping.Controls.Add(Me.chbox_UseSwapRacesInEvenHeats)
        Me.gbox_RaceSwapping.Location = New System.Drawing.Point(1017, 15)
        Me.gbox_RaceSwapping.Name = "gbox_RaceSwapping"
        Me.gbox_RaceSwapping.Size = New System.Drawing.Size(221, 135)
        Me.gbox_RaceSwapping.TabIndex = 5
        '
        'chbox_UseSwapRacesInEvenHeats
        '
        Me.chbox_UseSwapRacesInEvenHeats.AutoSize = True
        Me.chbox_UseSwapRacesInEvenHeats.Location = New System.Drawing.Point(10, 28)
        Me.chbox_UseSwapRacesInEvenHeats.Name = "chbox_UseSwapRacesInEvenHeats"
        Me.chbox_UseSwapRacesInEvenHeats.Size = New System.Drawing.Size(190, 17)
        Me.chbox_UseSwapRacesInEvenHeats.TabIndex = 0
        Me.chbox_UseSwapRacesInEvenHeats.UseVisualStyleBackColor = True
        '
        'rbtn_Swap
        '
        Me.rbtn_Swap.AccessibleName = "1"
        Me.rbtn_Swap.AutoSize = True
        Me.rbtn_Swap.Location = New System.Drawing.Point(25, 58)
        Me.rbtn_Swap.Name = "rbtn_Swap"
        Me.rbtn_Swap.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_Swap.TabIndex = 1
        Me.rbtn_Swap.TabStop = True
        Me.rbtn_Swap.UseVisualStyleBackColor = True
        '
        'rbtn_ReverseOrder
        '
        Me.rbtn_ReverseOrder.AccessibleName = "2"
        Me.rbtn_ReverseOrder.AutoSize = True
        Me.rbtn_ReverseOrder.Location = New System.Drawing.Point(25, 83)
        Me.rbtn_ReverseOrder.Name = "rbtn_ReverseOrder"
        Me.rbtn_ReverseOrder.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_ReverseOrder.TabIndex = 2
        Me.rbtn_ReverseOrder.TabStop = True
        Me.rbtn_ReverseOrder.UseVisualStyleBackColor = True
        '
        'pnl_Buttons
        '
        Me.pnl_Buttons.Controls.Add(Me.btn_UploadRaceList)
        Me.pnl_Buttons.Controls.Add(Me.btn_DeleteAll)
        Me.pnl_Buttons.Controls.Add(Me.btn_PrintEquipment)
        Me.pnl_Buttons.Controls.Add(Me.btn_PrintRaces)
        Me.pnl_Buttons.Location = New System.Drawing.Point(638, 165)
        Me.pnl_Buttons.Name = "pnl_Buttons"
        Me.pnl_Buttons.Size = New System.Drawing.Size(600, 40)
        Me.pnl_Buttons.TabIndex = 6
        '
        'btn_PrintRaces
        '
        Me.btn_PrintRaces.Location = New System.Drawing.Point(0, 0)
        Me.btn_PrintRaces.Name = "btn_PrintRaces"
        Me.btn_PrintRaces.Size = New System.Drawing.Size(142, 40)
        Me.btn_PrintRaces.TabIndex = 0
        Me.btn_PrintRaces.UseVisualStyleBackColor = True
        '
        'btn_PrintEquipment
        '
        Me.btn_PrintEquipment.Location = New System.Drawing.Point(152, 0)
        Me.btn_PrintEquipment.Name = "btn_PrintEquipment"
        Me.btn_PrintEquipment.Size = New System.Drawing.Size(142, 40)
        Me.btn_PrintEquipment.TabIndex = 1
        Me.btn_PrintEquipment.UseVisualStyleBackColor = True
        '
        'btn_DeleteAll
        '
        Me.btn_DeleteAll.Location = New System.Drawing.Point(304, 0)
        Me.btn_DeleteAll.Name = "btn_DeleteAll"
        Me.btn_DeleteAll.Size = New System.Drawing.Size(142, 40)
        Me.btn_DeleteAll.TabIndex = 2
        Me.btn_DeleteAll.UseVisualStyleBackColor = True
        '
        'btn_UploadRaceList
        '
        Me.btn_UploadRaceList.Location = New System.Drawing.Point(456, 0)
        Me.btn_UploadRaceList.Name = "btn_UploadRaceList"
        Me.btn_UploadRaceList.Size = New System.Drawing.Size(142, 40)
        Me.btn_UploadRaceList.TabIndex = 3
        Me.btn_UploadRaceList.UseVisualStyleBackColor = True
        '
        'btn_CreateRaceList
        '
        Me.btn_CreateRaceList.Location = New System.Drawing.Point(638, 220)
        Me.btn_CreateRaceList.Name = "btn_CreateRaceList"
        Me.btn_CreateRaceList.Size = New System.Drawing.Size(150, 30)
        Me.btn_CreateRaceList.TabIndex = 7
        Me.btn_CreateRaceList.Text = "Create Race List"
        Me.btn_CreateRaceList.UseVisualStyleBackColor = True
        Me.btn_CreateRaceList.Visible = False
        '
        'pnl_FormData
        '
        Me.pnl_FormData.AutoScroll = True
        Me.pnl_FormData.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.pnl_FormData.Location = New System.Drawing.Point(12, 450)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1250, 300)
        Me.pnl_FormData.TabIndex = 2
        '
        'frm_Race
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 660)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_Race"
        Me.Text = "frm_Race"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.gbox_RaceListStore.ResumeLayout(False)
        Me.gbox_RaceListStore.PerformLayout()
        Me.gbox_NumRaces.ResumeLayout(False)
        Me.gbox_NumRaces.PerformLayout()
        Me.pnl_NumRaces.ResumeLayout(False)
        Me.pnl_NumRaces.PerformLayout()
        Me.gbox_RaceType.ResumeLayout(False)
        Me.gbox_RaceType.PerformLayout()
        Me.gbox_NumTBRaces.ResumeLayout(False)
        Me.gbox_NumTBRaces.PerformLayout()
        Me.gbox_RaceSwapping.ResumeLayout(False)
        Me.gbox_RaceSwapping.PerformLayout()
        Me.pnl_Buttons.ResumeLayout(False)
        Me.pnl_FormData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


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
