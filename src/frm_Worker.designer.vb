Partial Class frm_Worker
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cbox_NumLinesSes = New System.Windows.Forms.ComboBox()
        Me.rbtn_DoubleSes = New System.Windows.Forms.RadioButton()
        Me.lbl_NumLinesSes = New System.Windows.Forms.Label()
        Me.rbtn_NormalSes = New System.Windows.Forms.RadioButton()
        Me.cbox_2ndPopulateFin = New System.Windows.Forms.ComboBox()
        Me.btn_PrintFin = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.cbox_1stPopulateSes = New System.Windows.Forms.ComboBox()
        Me.cbox_1stPopulateFin = New System.Windows.Forms.ComboBox()
        Me.tbox_Info = New System.Windows.Forms.TextBox()
        Me.btn_PrintSes = New System.Windows.Forms.Button()
        Me.cbox_2ndPopulateSF = New System.Windows.Forms.ComboBox()
        Me.cbox_1stPopulateSF = New System.Windows.Forms.ComboBox()
        Me.cbox_2ndPopulateSes = New System.Windows.Forms.ComboBox()
        Me.btn_PrintSF = New System.Windows.Forms.Button()
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.btn_CtrlLow = New System.Windows.Forms.Button()
        Me.btn_CtrlHigh = New System.Windows.Forms.Button()
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.tbox_Heading3 = New System.Windows.Forms.TextBox()
        Me.tbox_Heading2 = New System.Windows.Forms.TextBox()
        Me.tbox_Heading1 = New System.Windows.Forms.TextBox()
        Me.pnl_SemiFinals = New System.Windows.Forms.Panel()
        Me.btn_DeleteSF = New System.Windows.Forms.Button()
        Me.lbl_NumLinesSF = New System.Windows.Forms.Label()
        Me.btn_ResetSF = New System.Windows.Forms.Button()
        Me.cbox_NumLinesSF = New System.Windows.Forms.ComboBox()
        Me.rbtn_DoubleSF = New System.Windows.Forms.RadioButton()
        Me.lbl_SemiFinals = New System.Windows.Forms.Label()
        Me.rbtn_NormalSF = New System.Windows.Forms.RadioButton()
        Me.pnl_Finals = New System.Windows.Forms.Panel()
        Me.lbl_NumLinesFin = New System.Windows.Forms.Label()
        Me.btn_DeleteFin = New System.Windows.Forms.Button()
        Me.cbox_NumLinesFin = New System.Windows.Forms.ComboBox()
        Me.rbtn_DoubleFin = New System.Windows.Forms.RadioButton()
        Me.btn_ResetFin = New System.Windows.Forms.Button()
        Me.rbtn_NormalFin = New System.Windows.Forms.RadioButton()
        Me.lbl_Finals = New System.Windows.Forms.Label()
        Me.pnl_Sessions = New System.Windows.Forms.Panel()
        Me.btn_ResetSes = New System.Windows.Forms.Button()
        Me.btn_DeleteSes = New System.Windows.Forms.Button()
        Me.lbl_Sessions = New System.Windows.Forms.Label()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.lbl_FormID = New System.Windows.Forms.Label()
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.pnl_SemiFinals.SuspendLayout()
        Me.pnl_Finals.SuspendLayout()
        Me.pnl_Sessions.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbox_NumLinesSes
        '
        Me.cbox_NumLinesSes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumLinesSes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_NumLinesSes.FormattingEnabled = True
        Me.cbox_NumLinesSes.Location = New System.Drawing.Point(268, 17)
        Me.cbox_NumLinesSes.Name = "cbox_NumLinesSes"
        Me.cbox_NumLinesSes.Size = New System.Drawing.Size(43, 23)
        Me.cbox_NumLinesSes.TabIndex = 3
        '
        'rbtn_DoubleSes
        '
        Me.rbtn_DoubleSes.AutoSize = True
        Me.rbtn_DoubleSes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_DoubleSes.Location = New System.Drawing.Point(197, 18)
        Me.rbtn_DoubleSes.Name = "rbtn_DoubleSes"
        Me.rbtn_DoubleSes.Size = New System.Drawing.Size(65, 19)
        Me.rbtn_DoubleSes.TabIndex = 2
        Me.rbtn_DoubleSes.TabStop = True
        Me.rbtn_DoubleSes.Text = "Double"
        Me.rbtn_DoubleSes.UseVisualStyleBackColor = True
        '
        'lbl_NumLinesSes
        '
        Me.lbl_NumLinesSes.AutoSize = True
        Me.lbl_NumLinesSes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NumLinesSes.Location = New System.Drawing.Point(319, 20)
        Me.lbl_NumLinesSes.Name = "lbl_NumLinesSes"
        Me.lbl_NumLinesSes.Size = New System.Drawing.Size(38, 15)
        Me.lbl_NumLinesSes.TabIndex = 58
        Me.lbl_NumLinesSes.Text = "Lines"
        '
        'rbtn_NormalSes
        '
        Me.rbtn_NormalSes.AutoSize = True
        Me.rbtn_NormalSes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_NormalSes.Location = New System.Drawing.Point(112, 18)
        Me.rbtn_NormalSes.Name = "rbtn_NormalSes"
        Me.rbtn_NormalSes.Size = New System.Drawing.Size(66, 19)
        Me.rbtn_NormalSes.TabIndex = 0
        Me.rbtn_NormalSes.TabStop = True
        Me.rbtn_NormalSes.Text = "Normal"
        Me.rbtn_NormalSes.UseVisualStyleBackColor = True
        '
        'cbox_2ndPopulateFin
        '
        Me.cbox_2ndPopulateFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_2ndPopulateFin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_2ndPopulateFin.FormattingEnabled = True
        Me.cbox_2ndPopulateFin.Location = New System.Drawing.Point(513, 13)
        Me.cbox_2ndPopulateFin.Name = "cbox_2ndPopulateFin"
        Me.cbox_2ndPopulateFin.Size = New System.Drawing.Size(130, 23)
        Me.cbox_2ndPopulateFin.TabIndex = 55
        '
        'btn_PrintFin
        '
        Me.btn_PrintFin.Location = New System.Drawing.Point(671, 20)
        Me.btn_PrintFin.Name = "btn_PrintFin"
        Me.btn_PrintFin.Size = New System.Drawing.Size(83, 23)
        Me.btn_PrintFin.TabIndex = 68
        Me.btn_PrintFin.Text = "Print"
        Me.btn_PrintFin.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(33, 15)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(134, 31)
        Me.lbl_Heading.TabIndex = 67
        Me.lbl_Heading.Text = "AP or AR"
        '
        'cbox_1stPopulateSes
        '
        Me.cbox_1stPopulateSes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_1stPopulateSes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_1stPopulateSes.FormattingEnabled = True
        Me.cbox_1stPopulateSes.Location = New System.Drawing.Point(387, 17)
        Me.cbox_1stPopulateSes.Name = "cbox_1stPopulateSes"
        Me.cbox_1stPopulateSes.Size = New System.Drawing.Size(130, 23)
        Me.cbox_1stPopulateSes.TabIndex = 52
        '
        'cbox_1stPopulateFin
        '
        Me.cbox_1stPopulateFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_1stPopulateFin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_1stPopulateFin.FormattingEnabled = True
        Me.cbox_1stPopulateFin.Location = New System.Drawing.Point(377, 13)
        Me.cbox_1stPopulateFin.Name = "cbox_1stPopulateFin"
        Me.cbox_1stPopulateFin.Size = New System.Drawing.Size(130, 23)
        Me.cbox_1stPopulateFin.TabIndex = 54
        '
        'tbox_Info
        '
        Me.tbox_Info.BackColor = System.Drawing.SystemColors.Control
        Me.tbox_Info.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbox_Info.Location = New System.Drawing.Point(563, 15)
        Me.tbox_Info.Multiline = True
        Me.tbox_Info.Name = "tbox_Info"
        Me.tbox_Info.Size = New System.Drawing.Size(502, 58)
        Me.tbox_Info.TabIndex = 69
        Me.tbox_Info.Text = "xxxxxxxxxxx"
        '
        'btn_PrintSes
        '
        Me.btn_PrintSes.Location = New System.Drawing.Point(682, 16)
        Me.btn_PrintSes.Name = "btn_PrintSes"
        Me.btn_PrintSes.Size = New System.Drawing.Size(81, 23)
        Me.btn_PrintSes.TabIndex = 63
        Me.btn_PrintSes.Text = "Print"
        Me.btn_PrintSes.UseVisualStyleBackColor = True
        '
        'cbox_2ndPopulateSF
        '
        Me.cbox_2ndPopulateSF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_2ndPopulateSF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_2ndPopulateSF.FormattingEnabled = True
        Me.cbox_2ndPopulateSF.Location = New System.Drawing.Point(513, 16)
        Me.cbox_2ndPopulateSF.Name = "cbox_2ndPopulateSF"
        Me.cbox_2ndPopulateSF.Size = New System.Drawing.Size(130, 23)
        Me.cbox_2ndPopulateSF.TabIndex = 59
        '
        'cbox_1stPopulateSF
        '
        Me.cbox_1stPopulateSF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_1stPopulateSF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_1stPopulateSF.FormattingEnabled = True
        Me.cbox_1stPopulateSF.Location = New System.Drawing.Point(377, 16)
        Me.cbox_1stPopulateSF.Name = "cbox_1stPopulateSF"
        Me.cbox_1stPopulateSF.Size = New System.Drawing.Size(130, 23)
        Me.cbox_1stPopulateSF.TabIndex = 58
        '
        'cbox_2ndPopulateSes
        '
        Me.cbox_2ndPopulateSes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_2ndPopulateSes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_2ndPopulateSes.FormattingEnabled = True
        Me.cbox_2ndPopulateSes.Location = New System.Drawing.Point(523, 17)
        Me.cbox_2ndPopulateSes.Name = "cbox_2ndPopulateSes"
        Me.cbox_2ndPopulateSes.Size = New System.Drawing.Size(130, 23)
        Me.cbox_2ndPopulateSes.TabIndex = 53
        '
        'btn_PrintSF
        '
        Me.btn_PrintSF.Location = New System.Drawing.Point(672, 15)
        Me.btn_PrintSF.Name = "btn_PrintSF"
        Me.btn_PrintSF.Size = New System.Drawing.Size(83, 23)
        Me.btn_PrintSF.TabIndex = 73
        Me.btn_PrintSF.Text = "Print"
        Me.btn_PrintSF.UseVisualStyleBackColor = True
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.lbl_FormID)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlLow)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlHigh)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(31, 12)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1079, 97)
        Me.pnl_FormHeader.TabIndex = 77
        '
        'btn_CtrlLow
        '
        Me.btn_CtrlLow.Location = New System.Drawing.Point(988, 12)
        Me.btn_CtrlLow.Name = "btn_CtrlLow"
        Me.btn_CtrlLow.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlLow.TabIndex = 36
        Me.btn_CtrlLow.Text = "Ctrl Low"
        Me.btn_CtrlLow.UseVisualStyleBackColor = True
        '
        'btn_CtrlHigh
        '
        Me.btn_CtrlHigh.Location = New System.Drawing.Point(904, 12)
        Me.btn_CtrlHigh.Name = "btn_CtrlHigh"
        Me.btn_CtrlHigh.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlHigh.TabIndex = 35
        Me.btn_CtrlHigh.Text = "Ctrl High"
        Me.btn_CtrlHigh.UseVisualStyleBackColor = True
        '
        'lbl_CompPlaceDate
        '
        Me.lbl_CompPlaceDate.AutoSize = True
        Me.lbl_CompPlaceDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompPlaceDate.Location = New System.Drawing.Point(24, 43)
        Me.lbl_CompPlaceDate.Name = "lbl_CompPlaceDate"
        Me.lbl_CompPlaceDate.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompPlaceDate.TabIndex = 33
        Me.lbl_CompPlaceDate.Text = "Label2"
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompName.Location = New System.Drawing.Point(24, 12)
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompName.TabIndex = 32
        Me.lbl_CompName.Text = "Label1"
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.AutoScroll = True
        Me.pnl_FormCtrl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_FormCtrl.Controls.Add(Me.tbox_Heading3)
        Me.pnl_FormCtrl.Controls.Add(Me.tbox_Heading2)
        Me.pnl_FormCtrl.Controls.Add(Me.tbox_Heading1)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_SemiFinals)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_Finals)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_Sessions)
        Me.pnl_FormCtrl.Controls.Add(Me.tbox_Info)
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(31, 128)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1079, 330)
        Me.pnl_FormCtrl.TabIndex = 78
        '
        'tbox_Heading3
        '
        Me.tbox_Heading3.Location = New System.Drawing.Point(705, 88)
        Me.tbox_Heading3.Name = "tbox_Heading3"
        Me.tbox_Heading3.Size = New System.Drawing.Size(334, 20)
        Me.tbox_Heading3.TabIndex = 90
        '
        'tbox_Heading2
        '
        Me.tbox_Heading2.Location = New System.Drawing.Point(410, 88)
        Me.tbox_Heading2.Name = "tbox_Heading2"
        Me.tbox_Heading2.Size = New System.Drawing.Size(266, 20)
        Me.tbox_Heading2.TabIndex = 89
        '
        'tbox_Heading1
        '
        Me.tbox_Heading1.Location = New System.Drawing.Point(135, 88)
        Me.tbox_Heading1.Name = "tbox_Heading1"
        Me.tbox_Heading1.Size = New System.Drawing.Size(245, 20)
        Me.tbox_Heading1.TabIndex = 79
        '
        'pnl_SemiFinals
        '
        Me.pnl_SemiFinals.Controls.Add(Me.cbox_1stPopulateSF)
        Me.pnl_SemiFinals.Controls.Add(Me.btn_DeleteSF)
        Me.pnl_SemiFinals.Controls.Add(Me.btn_PrintSF)
        Me.pnl_SemiFinals.Controls.Add(Me.lbl_NumLinesSF)
        Me.pnl_SemiFinals.Controls.Add(Me.btn_ResetSF)
        Me.pnl_SemiFinals.Controls.Add(Me.cbox_NumLinesSF)
        Me.pnl_SemiFinals.Controls.Add(Me.cbox_2ndPopulateSF)
        Me.pnl_SemiFinals.Controls.Add(Me.rbtn_DoubleSF)
        Me.pnl_SemiFinals.Controls.Add(Me.lbl_SemiFinals)
        Me.pnl_SemiFinals.Controls.Add(Me.rbtn_NormalSF)
        Me.pnl_SemiFinals.Location = New System.Drawing.Point(23, 176)
        Me.pnl_SemiFinals.Name = "pnl_SemiFinals"
        Me.pnl_SemiFinals.Size = New System.Drawing.Size(1042, 42)
        Me.pnl_SemiFinals.TabIndex = 0
        '
        'btn_DeleteSF
        '
        Me.btn_DeleteSF.Location = New System.Drawing.Point(761, 15)
        Me.btn_DeleteSF.Name = "btn_DeleteSF"
        Me.btn_DeleteSF.Size = New System.Drawing.Size(99, 23)
        Me.btn_DeleteSF.TabIndex = 76
        Me.btn_DeleteSF.Text = "Delete Content"
        Me.btn_DeleteSF.UseVisualStyleBackColor = True
        '
        'lbl_NumLinesSF
        '
        Me.lbl_NumLinesSF.AutoSize = True
        Me.lbl_NumLinesSF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NumLinesSF.Location = New System.Drawing.Point(309, 18)
        Me.lbl_NumLinesSF.Name = "lbl_NumLinesSF"
        Me.lbl_NumLinesSF.Size = New System.Drawing.Size(38, 15)
        Me.lbl_NumLinesSF.TabIndex = 83
        Me.lbl_NumLinesSF.Text = "Lines"
        '
        'btn_ResetSF
        '
        Me.btn_ResetSF.Location = New System.Drawing.Point(867, 15)
        Me.btn_ResetSF.Name = "btn_ResetSF"
        Me.btn_ResetSF.Size = New System.Drawing.Size(139, 23)
        Me.btn_ResetSF.TabIndex = 75
        Me.btn_ResetSF.Text = "Reset Heat && Lines"
        Me.btn_ResetSF.UseVisualStyleBackColor = True
        '
        'cbox_NumLinesSF
        '
        Me.cbox_NumLinesSF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumLinesSF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_NumLinesSF.FormattingEnabled = True
        Me.cbox_NumLinesSF.Location = New System.Drawing.Point(258, 15)
        Me.cbox_NumLinesSF.Name = "cbox_NumLinesSF"
        Me.cbox_NumLinesSF.Size = New System.Drawing.Size(43, 23)
        Me.cbox_NumLinesSF.TabIndex = 82
        '
        'rbtn_DoubleSF
        '
        Me.rbtn_DoubleSF.AutoSize = True
        Me.rbtn_DoubleSF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_DoubleSF.Location = New System.Drawing.Point(187, 16)
        Me.rbtn_DoubleSF.Name = "rbtn_DoubleSF"
        Me.rbtn_DoubleSF.Size = New System.Drawing.Size(65, 19)
        Me.rbtn_DoubleSF.TabIndex = 81
        Me.rbtn_DoubleSF.TabStop = True
        Me.rbtn_DoubleSF.Text = "Double"
        Me.rbtn_DoubleSF.UseVisualStyleBackColor = True
        '
        'lbl_SemiFinals
        '
        Me.lbl_SemiFinals.AutoSize = True
        Me.lbl_SemiFinals.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SemiFinals.Location = New System.Drawing.Point(13, 19)
        Me.lbl_SemiFinals.Name = "lbl_SemiFinals"
        Me.lbl_SemiFinals.Size = New System.Drawing.Size(74, 15)
        Me.lbl_SemiFinals.TabIndex = 79
        Me.lbl_SemiFinals.Text = "Semi-Finals"
        '
        'rbtn_NormalSF
        '
        Me.rbtn_NormalSF.AutoSize = True
        Me.rbtn_NormalSF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_NormalSF.Location = New System.Drawing.Point(102, 16)
        Me.rbtn_NormalSF.Name = "rbtn_NormalSF"
        Me.rbtn_NormalSF.Size = New System.Drawing.Size(66, 19)
        Me.rbtn_NormalSF.TabIndex = 80
        Me.rbtn_NormalSF.TabStop = True
        Me.rbtn_NormalSF.Text = "Normal"
        Me.rbtn_NormalSF.UseVisualStyleBackColor = True
        '
        'pnl_Finals
        '
        Me.pnl_Finals.Controls.Add(Me.cbox_1stPopulateFin)
        Me.pnl_Finals.Controls.Add(Me.btn_PrintFin)
        Me.pnl_Finals.Controls.Add(Me.lbl_NumLinesFin)
        Me.pnl_Finals.Controls.Add(Me.btn_DeleteFin)
        Me.pnl_Finals.Controls.Add(Me.cbox_NumLinesFin)
        Me.pnl_Finals.Controls.Add(Me.cbox_2ndPopulateFin)
        Me.pnl_Finals.Controls.Add(Me.rbtn_DoubleFin)
        Me.pnl_Finals.Controls.Add(Me.btn_ResetFin)
        Me.pnl_Finals.Controls.Add(Me.rbtn_NormalFin)
        Me.pnl_Finals.Controls.Add(Me.lbl_Finals)
        Me.pnl_Finals.Location = New System.Drawing.Point(23, 242)
        Me.pnl_Finals.Name = "pnl_Finals"
        Me.pnl_Finals.Size = New System.Drawing.Size(1042, 45)
        Me.pnl_Finals.TabIndex = 0
        '
        'lbl_NumLinesFin
        '
        Me.lbl_NumLinesFin.AutoSize = True
        Me.lbl_NumLinesFin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NumLinesFin.Location = New System.Drawing.Point(308, 17)
        Me.lbl_NumLinesFin.Name = "lbl_NumLinesFin"
        Me.lbl_NumLinesFin.Size = New System.Drawing.Size(38, 15)
        Me.lbl_NumLinesFin.TabIndex = 87
        Me.lbl_NumLinesFin.Text = "Lines"
        '
        'btn_DeleteFin
        '
        Me.btn_DeleteFin.Location = New System.Drawing.Point(760, 21)
        Me.btn_DeleteFin.Name = "btn_DeleteFin"
        Me.btn_DeleteFin.Size = New System.Drawing.Size(100, 23)
        Me.btn_DeleteFin.TabIndex = 75
        Me.btn_DeleteFin.Text = "Delete Content"
        Me.btn_DeleteFin.UseVisualStyleBackColor = True
        '
        'cbox_NumLinesFin
        '
        Me.cbox_NumLinesFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumLinesFin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbox_NumLinesFin.FormattingEnabled = True
        Me.cbox_NumLinesFin.Location = New System.Drawing.Point(257, 14)
        Me.cbox_NumLinesFin.Name = "cbox_NumLinesFin"
        Me.cbox_NumLinesFin.Size = New System.Drawing.Size(43, 23)
        Me.cbox_NumLinesFin.TabIndex = 86
        '
        'rbtn_DoubleFin
        '
        Me.rbtn_DoubleFin.AutoSize = True
        Me.rbtn_DoubleFin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_DoubleFin.Location = New System.Drawing.Point(186, 15)
        Me.rbtn_DoubleFin.Name = "rbtn_DoubleFin"
        Me.rbtn_DoubleFin.Size = New System.Drawing.Size(65, 19)
        Me.rbtn_DoubleFin.TabIndex = 85
        Me.rbtn_DoubleFin.TabStop = True
        Me.rbtn_DoubleFin.Text = "Double"
        Me.rbtn_DoubleFin.UseVisualStyleBackColor = True
        '
        'btn_ResetFin
        '
        Me.btn_ResetFin.Location = New System.Drawing.Point(866, 20)
        Me.btn_ResetFin.Name = "btn_ResetFin"
        Me.btn_ResetFin.Size = New System.Drawing.Size(139, 23)
        Me.btn_ResetFin.TabIndex = 75
        Me.btn_ResetFin.Text = "Reset Heat && Lines"
        Me.btn_ResetFin.UseVisualStyleBackColor = True
        '
        'rbtn_NormalFin
        '
        Me.rbtn_NormalFin.AutoSize = True
        Me.rbtn_NormalFin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtn_NormalFin.Location = New System.Drawing.Point(101, 15)
        Me.rbtn_NormalFin.Name = "rbtn_NormalFin"
        Me.rbtn_NormalFin.Size = New System.Drawing.Size(66, 19)
        Me.rbtn_NormalFin.TabIndex = 84
        Me.rbtn_NormalFin.TabStop = True
        Me.rbtn_NormalFin.Text = "Normal"
        Me.rbtn_NormalFin.UseVisualStyleBackColor = True
        '
        'lbl_Finals
        '
        Me.lbl_Finals.AutoSize = True
        Me.lbl_Finals.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Finals.Location = New System.Drawing.Point(21, 16)
        Me.lbl_Finals.Name = "lbl_Finals"
        Me.lbl_Finals.Size = New System.Drawing.Size(41, 15)
        Me.lbl_Finals.TabIndex = 77
        Me.lbl_Finals.Text = "Finals"
        '
        'pnl_Sessions
        '
        Me.pnl_Sessions.Controls.Add(Me.btn_ResetSes)
        Me.pnl_Sessions.Controls.Add(Me.btn_DeleteSes)
        Me.pnl_Sessions.Controls.Add(Me.btn_PrintSes)
        Me.pnl_Sessions.Controls.Add(Me.lbl_NumLinesSes)
        Me.pnl_Sessions.Controls.Add(Me.cbox_2ndPopulateSes)
        Me.pnl_Sessions.Controls.Add(Me.cbox_NumLinesSes)
        Me.pnl_Sessions.Controls.Add(Me.cbox_1stPopulateSes)
        Me.pnl_Sessions.Controls.Add(Me.lbl_Sessions)
        Me.pnl_Sessions.Controls.Add(Me.rbtn_NormalSes)
        Me.pnl_Sessions.Controls.Add(Me.rbtn_DoubleSes)
        Me.pnl_Sessions.Location = New System.Drawing.Point(23, 114)
        Me.pnl_Sessions.Name = "pnl_Sessions"
        Me.pnl_Sessions.Size = New System.Drawing.Size(1042, 56)
        Me.pnl_Sessions.TabIndex = 88
        '
        'btn_ResetSes
        '
        Me.btn_ResetSes.Location = New System.Drawing.Point(877, 16)
        Me.btn_ResetSes.Name = "btn_ResetSes"
        Me.btn_ResetSes.Size = New System.Drawing.Size(139, 23)
        Me.btn_ResetSes.TabIndex = 75
        Me.btn_ResetSes.Text = "Reset Heat && Lines"
        Me.btn_ResetSes.UseVisualStyleBackColor = True
        '
        'btn_DeleteSes
        '
        Me.btn_DeleteSes.Location = New System.Drawing.Point(769, 16)
        Me.btn_DeleteSes.Name = "btn_DeleteSes"
        Me.btn_DeleteSes.Size = New System.Drawing.Size(101, 23)
        Me.btn_DeleteSes.TabIndex = 74
        Me.btn_DeleteSes.Text = "Delete Content"
        Me.btn_DeleteSes.UseVisualStyleBackColor = True
        '
        'lbl_Sessions
        '
        Me.lbl_Sessions.AutoSize = True
        Me.lbl_Sessions.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Sessions.Location = New System.Drawing.Point(23, 20)
        Me.lbl_Sessions.Name = "lbl_Sessions"
        Me.lbl_Sessions.Size = New System.Drawing.Size(60, 15)
        Me.lbl_Sessions.TabIndex = 78
        Me.lbl_Sessions.Text = "Sessions"
        '
        'pnl_FormData
        '
        Me.pnl_FormData.AutoScroll = True
        Me.pnl_FormData.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.pnl_FormData.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl_FormData.Location = New System.Drawing.Point(31, 503)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(691, 174)
        Me.pnl_FormData.TabIndex = 79
        '
        'lbl_FormID
        '
        Me.lbl_FormID.AutoSize = True
        Me.lbl_FormID.ForeColor = System.Drawing.Color.Black
        Me.lbl_FormID.Location = New System.Drawing.Point(3, 0)
        Me.lbl_FormID.Name = "lbl_FormID"
        Me.lbl_FormID.Size = New System.Drawing.Size(0, 13)
        Me.lbl_FormID.TabIndex = 83
        Me.lbl_FormID.Visible = False
        '
        'frm_Worker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1198, 752)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_Worker"
        Me.Text = "frm_Worker"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.pnl_SemiFinals.ResumeLayout(False)
        Me.pnl_SemiFinals.PerformLayout()
        Me.pnl_Finals.ResumeLayout(False)
        Me.pnl_Finals.PerformLayout()
        Me.pnl_Sessions.ResumeLayout(False)
        Me.pnl_Sessions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
