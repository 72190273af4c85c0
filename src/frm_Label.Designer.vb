<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Label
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
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label()
        Me.btn_CtrlHigh = New System.Windows.Forms.Button()
        Me.btn_CtrlLow = New System.Windows.Forms.Button()
        Me.lbl_FormID = New System.Windows.Forms.Label()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.lbl_I2 = New System.Windows.Forms.Label()
        Me.rbtn_T1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_P1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_T2 = New System.Windows.Forms.RadioButton()
        Me.rbtn_P2 = New System.Windows.Forms.RadioButton()
        Me.gbox_T1 = New System.Windows.Forms.GroupBox()
        Me.chbox_T1_Heading = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_PonyNames = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_TrainerName = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_RiderNames = New System.Windows.Forms.CheckBox()
        Me.rbtn_T1_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_T1_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_T1_TrainerPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_RiderPhones = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_T1_PrintExample = New System.Windows.Forms.Button()
        Me.gbox_T2 = New System.Windows.Forms.GroupBox()
        Me.chbox_T2_Heading = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_TeamName = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_TrainerName = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_RiderName = New System.Windows.Forms.CheckBox()
        Me.rbtn_T2_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_T2_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_T2_TrainerPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_RiderPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_T2_PrintExample = New System.Windows.Forms.Button()
        Me.gbox_P1 = New System.Windows.Forms.GroupBox()
        Me.chbox_P1_Heading = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_PonyNames = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_RiderNames = New System.Windows.Forms.CheckBox()
        Me.rbtn_P1_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_P1_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_P1_RiderPhones = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_P1_PrintExample = New System.Windows.Forms.Button()
        Me.gbox_P2 = New System.Windows.Forms.GroupBox()
        Me.chbox_P2_Heading = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_PairName = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_RiderName = New System.Windows.Forms.CheckBox()
        Me.rbtn_P2_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_P2_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_P2_RiderPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_P2_PrintExample = New System.Windows.Forms.Button()
        Me.gbox_I2 = New System.Windows.Forms.GroupBox()
        Me.chbox_I2_Heading = New System.Windows.Forms.CheckBox()
        Me.rbtn_I2_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_I2_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_I2_RiderName = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_RiderPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_I2_PrintExample = New System.Windows.Forms.Button()
        Me.btn_T1_PrintAll = New System.Windows.Forms.Button()
        Me.btn_T2_PrintAll = New System.Windows.Forms.Button()
        Me.btn_P1_PrintAll = New System.Windows.Forms.Button()
        Me.btn_P2_PrintAll = New System.Windows.Forms.Button()
        Me.btn_I2_PrintAll = New System.Windows.Forms.Button()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.lbl_HeadingText = New System.Windows.Forms.Label()
        Me.tbox_HeadingText = New System.Windows.Forms.TextBox()
        Me.lbl_AddText1 = New System.Windows.Forms.Label()
        Me.tbox_AddText1 = New System.Windows.Forms.TextBox()
        Me.lbl_AddText2 = New System.Windows.Forms.Label()
        Me.tbox_AddText2 = New System.Windows.Forms.TextBox()
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.gbox_T1.SuspendLayout()
        Me.gbox_T2.SuspendLayout()
        Me.gbox_P1.SuspendLayout()
        Me.gbox_P2.SuspendLayout()
        Me.gbox_I2.SuspendLayout()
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
        Me.lbl_FormID.Text = "11Label"
        Me.lbl_FormID.Visible = False
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.AutoScroll = True
        Me.pnl_FormCtrl.Controls.Add(Me.btn_I2_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_P2_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_P1_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_T2_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_T1_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_I2)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_P2)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_P1)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_T2)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_T1)
        Me.pnl_FormCtrl.Controls.Add(Me.rbtn_P2)
        Me.pnl_FormCtrl.Controls.Add(Me.rbtn_T2)
        Me.pnl_FormCtrl.Controls.Add(Me.rbtn_P1)
        Me.pnl_FormCtrl.Controls.Add(Me.rbtn_T1)
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_I2)
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(12, 125)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1250, 260)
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
        Me.lbl_Heading.Text = "Signs"
        '
        'lbl_I2
        '
        Me.lbl_I2.AutoSize = True
        Me.lbl_I2.Location = New System.Drawing.Point(20, 77)
        Me.lbl_I2.Name = "lbl_I2"
        Me.lbl_I2.Size = New System.Drawing.Size(100, 13)
        Me.lbl_I2.TabIndex = 1
        Me.lbl_I2.Visible = False
        '
        'rbtn_T1
        '
        Me.rbtn_T1.AutoSize = True
        Me.rbtn_T1.Location = New System.Drawing.Point(20, 77)
        Me.rbtn_T1.Name = "rbtn_T1"
        Me.rbtn_T1.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_T1.TabIndex = 2
        Me.rbtn_T1.TabStop = True
        Me.rbtn_T1.UseVisualStyleBackColor = True
        Me.rbtn_T1.Visible = False
        '
        'rbtn_P1
        '
        Me.rbtn_P1.AutoSize = True
        Me.rbtn_P1.Location = New System.Drawing.Point(20, 77)
        Me.rbtn_P1.Name = "rbtn_P1"
        Me.rbtn_P1.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_P1.TabIndex = 3
        Me.rbtn_P1.TabStop = True
        Me.rbtn_P1.UseVisualStyleBackColor = True
        Me.rbtn_P1.Visible = False
        '
        'rbtn_T2
        '
        Me.rbtn_T2.AutoSize = True
        Me.rbtn_T2.Location = New System.Drawing.Point(600, 77)
        Me.rbtn_T2.Name = "rbtn_T2"
        Me.rbtn_T2.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_T2.TabIndex = 4
        Me.rbtn_T2.TabStop = True
        Me.rbtn_T2.UseVisualStyleBackColor = True
        Me.rbtn_T2.Visible = False
        '
        'rbtn_P2
        '
        Me.rbtn_P2.AutoSize = True
        Me.rbtn_P2.Location = New System.Drawing.Point(600, 77)
        Me.rbtn_P2.Name = "rbtn_P2"
        Me.rbtn_P2.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_P2.TabIndex = 5
        Me.rbtn_P2.TabStop = True
        Me.rbtn_P2.UseVisualStyleBackColor = True
        Me.rbtn_P2.Visible = False
        '
        'gbox_T1
        '
        Me.gbox_T1.Controls.Add(Me.btn_T1_PrintExample)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_Footer)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_Header)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_AddText2)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_AddText1)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_RiderPhones)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_TrainerPhone)
        Me.gbox_T1.Controls.Add(Me.rbtn_T1_CustHeading)
        Me.gbox_T1.Controls.Add(Me.rbtn_T1_StdHeading)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_RiderNames)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_TrainerName)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_PonyNames)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_Heading)
        Me.gbox_T1.Location = New System.Drawing.Point(20, 101)
        Me.gbox_T1.Name = "gbox_T1"
        Me.gbox_T1.Size = New System.Drawing.Size(575, 137)
        Me.gbox_T1.TabIndex = 6
        Me.gbox_T1.Visible = False
        '
        'chbox_T1_Heading
        '
        Me.chbox_T1_Heading.AutoSize = True
        Me.chbox_T1_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_T1_Heading.Name = "chbox_T1_Heading"
        Me.chbox_T1_Heading.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_Heading.TabIndex = 0
        Me.chbox_T1_Heading.UseVisualStyleBackColor = True
        '
        'chbox_T1_PonyNames
        '
        Me.chbox_T1_PonyNames.AutoSize = True
        Me.chbox_T1_PonyNames.Location = New System.Drawing.Point(20, 50)
        Me.chbox_T1_PonyNames.Name = "chbox_T1_PonyNames"
        Me.chbox_T1_PonyNames.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_PonyNames.TabIndex = 1
        Me.chbox_T1_PonyNames.UseVisualStyleBackColor = True
        '
        'chbox_T1_TrainerName
        '
        Me.chbox_T1_TrainerName.AutoSize = True
        Me.chbox_T1_TrainerName.Location = New System.Drawing.Point(20, 80)
        Me.chbox_T1_TrainerName.Name = "chbox_T1_TrainerName"
        Me.chbox_T1_TrainerName.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_TrainerName.TabIndex = 2
        Me.chbox_T1_TrainerName.UseVisualStyleBackColor = True
        '
        'chbox_T1_RiderNames
        '
        Me.chbox_T1_RiderNames.AutoSize = True
        Me.chbox_T1_RiderNames.Location = New System.Drawing.Point(20, 110)
        Me.chbox_T1_RiderNames.Name = "chbox_T1_RiderNames"
        Me.chbox_T1_RiderNames.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_RiderNames.TabIndex = 3
        Me.chbox_T1_RiderNames.UseVisualStyleBackColor = True
        '
        'rbtn_T1_StdHeading
        '
        Me.rbtn_T1_StdHeading.AutoSize = True
        Me.rbtn_T1_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_T1_StdHeading.Name = "rbtn_T1_StdHeading"
        Me.rbtn_T1_StdHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_T1_StdHeading.TabIndex = 4
        Me.rbtn_T1_StdHeading.TabStop = True
        Me.rbtn_T1_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_T1_CustHeading
        '
        Me.rbtn_T1_CustHeading.AutoSize = True
        Me.rbtn_T1_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_T1_CustHeading.Name = "rbtn_T1_CustHeading"
        Me.rbtn_T1_CustHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_T1_CustHeading.TabIndex = 5
        Me.rbtn_T1_CustHeading.TabStop = True
        Me.rbtn_T1_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_T1_TrainerPhone
        '
        Me.chbox_T1_TrainerPhone.AutoSize = True
        Me.chbox_T1_TrainerPhone.Location = New System.Drawing.Point(200, 80)
        Me.chbox_T1_TrainerPhone.Name = "chbox_T1_TrainerPhone"
        Me.chbox_T1_TrainerPhone.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_TrainerPhone.TabIndex = 6
        Me.chbox_T1_TrainerPhone.UseVisualStyleBackColor = True
        '
        'chbox_T1_RiderPhones
        '
        Me.chbox_T1_RiderPhones.AutoSize = True
        Me.chbox_T1_RiderPhones.Location = New System.Drawing.Point(200, 110)
        Me.chbox_T1_RiderPhones.Name = "chbox_T1_RiderPhones"
        Me.chbox_T1_RiderPhones.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_RiderPhones.TabIndex = 7
        Me.chbox_T1_RiderPhones.UseVisualStyleBackColor = True
        '
        'chbox_T1_AddText1
        '
        Me.chbox_T1_AddText1.AutoSize = True
        Me.chbox_T1_AddText1.Location = New System.Drawing.Point(380, 20)
        Me.chbox_T1_AddText1.Name = "chbox_T1_AddText1"
        Me.chbox_T1_AddText1.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_AddText1.TabIndex = 8
        Me.chbox_T1_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_T1_AddText2
        '
        Me.chbox_T1_AddText2.AutoSize = True
        Me.chbox_T1_AddText2.Location = New System.Drawing.Point(380, 50)
        Me.chbox_T1_AddText2.Name = "chbox_T1_AddText2"
        Me.chbox_T1_AddText2.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_AddText2.TabIndex = 9
        Me.chbox_T1_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_T1_Header
        '
        Me.chbox_T1_Header.AutoSize = True
        Me.chbox_T1_Header.Location = New System.Drawing.Point(380, 80)
        Me.chbox_T1_Header.Name = "chbox_T1_Header"
        Me.chbox_T1_Header.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_Header.TabIndex = 10
        Me.chbox_T1_Header.UseVisualStyleBackColor = True
        '
        'chbox_T1_Footer
        '
        Me.chbox_T1_Footer.AutoSize = True
        Me.chbox_T1_Footer.Location = New System.Drawing.Point(380, 110)
        Me.chbox_T1_Footer.Name = "chbox_T1_Footer"
        Me.chbox_T1_Footer.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T1_Footer.TabIndex = 11
        Me.chbox_T1_Footer.UseVisualStyleBackColor = True
        '
        'btn_T1_PrintExample
        '
        Me.btn_T1_PrintExample.Location = New System.Drawing.Point(470, 105)
        Me.btn_T1_PrintExample.Name = "btn_T1_PrintExample"
        Me.btn_T1_PrintExample.Size = New System.Drawing.Size(95, 25)
        Me.btn_T1_PrintExample.TabIndex = 12
        Me.btn_T1_PrintExample.UseVisualStyleBackColor = True
        '
        'gbox_T2
        '
        Me.gbox_T2.Controls.Add(Me.btn_T2_PrintExample)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_Footer)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_Header)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_AddText2)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_AddText1)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_RiderPhone)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_TrainerPhone)
        Me.gbox_T2.Controls.Add(Me.rbtn_T2_CustHeading)
        Me.gbox_T2.Controls.Add(Me.rbtn_T2_StdHeading)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_RiderName)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_TrainerName)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_TeamName)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_Heading)
        Me.gbox_T2.Location = New System.Drawing.Point(600, 101)
        Me.gbox_T2.Name = "gbox_T2"
        Me.gbox_T2.Size = New System.Drawing.Size(575, 137)
        Me.gbox_T2.TabIndex = 7
        Me.gbox_T2.Visible = False
        '
        'chbox_T2_Heading
        '
        Me.chbox_T2_Heading.AutoSize = True
        Me.chbox_T2_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_T2_Heading.Name = "chbox_T2_Heading"
        Me.chbox_T2_Heading.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_Heading.TabIndex = 0
        Me.chbox_T2_Heading.UseVisualStyleBackColor = True
        '
        'chbox_T2_TeamName
        '
        Me.chbox_T2_TeamName.AutoSize = True
        Me.chbox_T2_TeamName.Location = New System.Drawing.Point(20, 50)
        Me.chbox_T2_TeamName.Name = "chbox_T2_TeamName"
        Me.chbox_T2_TeamName.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_TeamName.TabIndex = 1
        Me.chbox_T2_TeamName.UseVisualStyleBackColor = True
        '
        'chbox_T2_TrainerName
        '
        Me.chbox_T2_TrainerName.AutoSize = True
        Me.chbox_T2_TrainerName.Location = New System.Drawing.Point(20, 80)
        Me.chbox_T2_TrainerName.Name = "chbox_T2_TrainerName"
        Me.chbox_T2_TrainerName.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_TrainerName.TabIndex = 2
        Me.chbox_T2_TrainerName.UseVisualStyleBackColor = True
        '
        'chbox_T2_RiderName
        '
        Me.chbox_T2_RiderName.AutoSize = True
        Me.chbox_T2_RiderName.Location = New System.Drawing.Point(20, 110)
        Me.chbox_T2_RiderName.Name = "chbox_T2_RiderName"
        Me.chbox_T2_RiderName.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_RiderName.TabIndex = 3
        Me.chbox_T2_RiderName.UseVisualStyleBackColor = True
        '
        'rbtn_T2_StdHeading
        '
        Me.rbtn_T2_StdHeading.AutoSize = True
        Me.rbtn_T2_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_T2_StdHeading.Name = "rbtn_T2_StdHeading"
        Me.rbtn_T2_StdHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_T2_StdHeading.TabIndex = 4
        Me.rbtn_T2_StdHeading.TabStop = True
        Me.rbtn_T2_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_T2_CustHeading
        '
        Me.rbtn_T2_CustHeading.AutoSize = True
        Me.rbtn_T2_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_T2_CustHeading.Name = "rbtn_T2_CustHeading"
        Me.rbtn_T2_CustHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_T2_CustHeading.TabIndex = 5
        Me.rbtn_T2_CustHeading.TabStop = True
        Me.rbtn_T2_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_T2_TrainerPhone
        '
        Me.chbox_T2_TrainerPhone.AutoSize = True
        Me.chbox_T2_TrainerPhone.Location = New System.Drawing.Point(200, 80)
        Me.chbox_T2_TrainerPhone.Name = "chbox_T2_TrainerPhone"
        Me.chbox_T2_TrainerPhone.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_TrainerPhone.TabIndex = 6
        Me.chbox_T2_TrainerPhone.UseVisualStyleBackColor = True
        '
        'chbox_T2_RiderPhone
        '
        Me.chbox_T2_RiderPhone.AutoSize = True
        Me.chbox_T2_RiderPhone.Location = New System.Drawing.Point(200, 110)
        Me.chbox_T2_RiderPhone.Name = "chbox_T2_RiderPhone"
        Me.chbox_T2_RiderPhone.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_RiderPhone.TabIndex = 7
        Me.chbox_T2_RiderPhone.UseVisualStyleBackColor = True
        '
        'chbox_T2_AddText1
        '
        Me.chbox_T2_AddText1.AutoSize = True
        Me.chbox_T2_AddText1.Location = New System.Drawing.Point(380, 20)
        Me.chbox_T2_AddText1.Name = "chbox_T2_AddText1"
        Me.chbox_T2_AddText1.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_AddText1.TabIndex = 8
        Me.chbox_T2_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_T2_AddText2
        '
        Me.chbox_T2_AddText2.AutoSize = True
        Me.chbox_T2_AddText2.Location = New System.Drawing.Point(380, 50)
        Me.chbox_T2_AddText2.Name = "chbox_T2_AddText2"
        Me.chbox_T2_AddText2.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_AddText2.TabIndex = 9
        Me.chbox_T2_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_T2_Header
        '
        Me.chbox_T2_Header.AutoSize = True
        Me.chbox_T2_Header.Location = New System.Drawing.Point(380, 80)
        Me.chbox_T2_Header.Name = "chbox_T2_Header"
        Me.chbox_T2_Header.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_Header.TabIndex = 10
        Me.chbox_T2_Header.UseVisualStyleBackColor = True
        '
        'chbox_T2_Footer
        '
        Me.chbox_T2_Footer.AutoSize = True
        Me.chbox_T2_Footer.Location = New System.Drawing.Point(380, 110)
        Me.chbox_T2_Footer.Name = "chbox_T2_Footer"
        Me.chbox_T2_Footer.Size = New System.Drawing.Size(150, 17)
        Me.chbox_T2_Footer.TabIndex = 11
        Me.chbox_T2_Footer.UseVisualStyleBackColor = True
        '
        'btn_T2_PrintExample
        '
        Me.btn_T2_PrintExample.Location = New System.Drawing.Point(470, 105)
        Me.btn_T2_PrintExample.Name = "btn_T2_PrintExample"
        Me.btn_T2_PrintExample.Size = New System.Drawing.Size(95, 25)
        Me.btn_T2_PrintExample.TabIndex = 12
        Me.btn_T2_PrintExample.UseVisualStyleBackColor = True
        '
        'gbox_P1
        '
        Me.gbox_P1.Controls.Add(Me.btn_P1_PrintExample)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_Footer)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_Header)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_AddText2)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_AddText1)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_RiderPhones)
        Me.gbox_P1.Controls.Add(Me.rbtn_P1_CustHeading)
        Me.gbox_P1.Controls.Add(Me.rbtn_P1_StdHeading)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_RiderNames)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_PonyNames)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_Heading)
        Me.gbox_P1.Location = New System.Drawing.Point(20, 101)
        Me.gbox_P1.Name = "gbox_P1"
        Me.gbox_P1.Size = New System.Drawing.Size(575, 137)
        Me.gbox_P1.TabIndex = 8
        Me.gbox_P1.Visible = False
        '
        'chbox_P1_Heading
        '
        Me.chbox_P1_Heading.AutoSize = True
        Me.chbox_P1_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_P1_Heading.Name = "chbox_P1_Heading"
        Me.chbox_P1_Heading.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P1_Heading.TabIndex = 0
        Me.chbox_P1_Heading.UseVisualStyleBackColor = True
        '
        'chbox_P1_PonyNames
        '
        Me.chbox_P1_PonyNames.AutoSize = True
        Me.chbox_P1_PonyNames.Location = New System.Drawing.Point(20, 50)
        Me.chbox_P1_PonyNames.Name = "chbox_P1_PonyNames"
        Me.chbox_P1_PonyNames.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P1_PonyNames.TabIndex = 1
        Me.chbox_P1_PonyNames.UseVisualStyleBackColor = True
        '
        'chbox_P1_RiderNames
        '
        Me.chbox_P1_RiderNames.AutoSize = True
        Me.chbox_P1_RiderNames.Location = New System.Drawing.Point(20, 80)
        Me.chbox_P1_RiderNames.Name = "chbox_P1_RiderNames"
        Me.chbox_P1_RiderNames.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P1_RiderNames.TabIndex = 2
        Me.chbox_P1_RiderNames.UseVisualStyleBackColor = True
        '
        'rbtn_P1_StdHeading
        '
        Me.rbtn_P1_StdHeading.AutoSize = True
        Me.rbtn_P1_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_P1_StdHeading.Name = "rbtn_P1_StdHeading"
        Me.rbtn_P1_StdHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_P1_StdHeading.TabIndex = 3
        Me.rbtn_P1_StdHeading.TabStop = True
        Me.rbtn_P1_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_P1_CustHeading
        '
        Me.rbtn_P1_CustHeading.AutoSize = True
        Me.rbtn_P1_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_P1_CustHeading.Name = "rbtn_P1_CustHeading"
        Me.rbtn_P1_CustHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_P1_CustHeading.TabIndex = 4
        Me.rbtn_P1_CustHeading.TabStop = True
        Me.rbtn_P1_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_P1_RiderPhones
        '
        Me.chbox_P1_RiderPhones.AutoSize = True
        Me.chbox_P1_RiderPhones.Location = New System.Drawing.Point(200, 80)
        Me.chbox_P1_RiderPhones.Name = "chbox_P1_RiderPhones"
        Me.chbox_P1_RiderPhones.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P1_RiderPhones.TabIndex = 5
        Me.chbox_P1_RiderPhones.UseVisualStyleBackColor = True
        '
        'chbox_P1_AddText1
        '
        Me.chbox_P1_AddText1.AutoSize = True
        Me.chbox_P1_AddText1.Location = New System.Drawing.Point(380, 20)
        Me.chbox_P1_AddText1.Name = "chbox_P1_AddText1"
        Me.chbox_P1_AddText1.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P1_AddText1.TabIndex = 6
        Me.chbox_P1_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_P1_AddText2
        '
        Me.chbox_P1_AddText2.AutoSize = True
        Me.chbox_P1_AddText2.Location = New System.Drawing.Point(380, 50)
        Me.chbox_P1_AddText2.Name = "chbox_P1_AddText2"
        Me.chbox_P1_AddText2.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P1_AddText2.TabIndex = 7
        Me.chbox_P1_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_P1_Header
        '
        Me.chbox_P1_Header.AutoSize = True
        Me.chbox_P1_Header.Location = New System.Drawing.Point(380, 80)
        Me.chbox_P1_Header.Name = "chbox_P1_Header"
        Me.chbox_P1_Header.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P1_Header.TabIndex = 8
        Me.chbox_P1_Header.UseVisualStyleBackColor = True
        '
        'chbox_P1_Footer
        '
        Me.chbox_P1_Footer.AutoSize = True
        Me.chbox_P1_Footer.Location = New System.Drawing.Point(380, 110)
        Me.chbox_P1_Footer.Name = "chbox_P1_Footer"
        Me.chbox_P1_Footer.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P1_Footer.TabIndex = 9
        Me.chbox_P1_Footer.UseVisualStyleBackColor = True
        '
        'btn_P1_PrintExample
        '
        Me.btn_P1_PrintExample.Location = New System.Drawing.Point(470, 105)
        Me.btn_P1_PrintExample.Name = "btn_P1_PrintExample"
        Me.btn_P1_PrintExample.Size = New System.Drawing.Size(95, 25)
        Me.btn_P1_PrintExample.TabIndex = 10
        Me.btn_P1_PrintExample.UseVisualStyleBackColor = True
        '
        'gbox_P2
        '
        Me.gbox_P2.Controls.Add(Me.btn_P2_PrintExample)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_Footer)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_Header)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_AddText2)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_AddText1)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_RiderPhone)
        Me.gbox_P2.Controls.Add(Me.rbtn_P2_CustHeading)
        Me.gbox_P2.Controls.Add(Me.rbtn_P2_StdHeading)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_RiderName)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_PairName)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_Heading)
        Me.gbox_P2.Location = New System.Drawing.Point(600, 101)
        Me.gbox_P2.Name = "gbox_P2"
        Me.gbox_P2.Size = New System.Drawing.Size(575, 137)
        Me.gbox_P2.TabIndex = 9
        Me.gbox_P2.Visible = False
        '
        'chbox_P2_Heading
        '
        Me.chbox_P2_Heading.AutoSize = True
        Me.chbox_P2_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_P2_Heading.Name = "chbox_P2_Heading"
        Me.chbox_P2_Heading.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P2_Heading.TabIndex = 0
        Me.chbox_P2_Heading.UseVisualStyleBackColor = True
        '
        'chbox_P2_PairName
        '
        Me.chbox_P2_PairName.AutoSize = True
        Me.chbox_P2_PairName.Location = New System.Drawing.Point(20, 50)
        Me.chbox_P2_PairName.Name = "chbox_P2_PairName"
        Me.chbox_P2_PairName.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P2_PairName.TabIndex = 1
        Me.chbox_P2_PairName.UseVisualStyleBackColor = True
        '
        'chbox_P2_RiderName
        '
        Me.chbox_P2_RiderName.AutoSize = True
        Me.chbox_P2_RiderName.Location = New System.Drawing.Point(20, 80)
        Me.chbox_P2_RiderName.Name = "chbox_P2_RiderName"
        Me.chbox_P2_RiderName.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P2_RiderName.TabIndex = 2
        Me.chbox_P2_RiderName.UseVisualStyleBackColor = True
        '
        'rbtn_P2_StdHeading
        '
        Me.rbtn_P2_StdHeading.AutoSize = True
        Me.rbtn_P2_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_P2_StdHeading.Name = "rbtn_P2_StdHeading"
        Me.rbtn_P2_StdHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_P2_StdHeading.TabIndex = 3
        Me.rbtn_P2_StdHeading.TabStop = True
        Me.rbtn_P2_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_P2_CustHeading
        '
        Me.rbtn_P2_CustHeading.AutoSize = True
        Me.rbtn_P2_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_P2_CustHeading.Name = "rbtn_P2_CustHeading"
        Me.rbtn_P2_CustHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_P2_CustHeading.TabIndex = 4
        Me.rbtn_P2_CustHeading.TabStop = True
        Me.rbtn_P2_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_P2_RiderPhone
        '
        Me.chbox_P2_RiderPhone.AutoSize = True
        Me.chbox_P2_RiderPhone.Location = New System.Drawing.Point(200, 80)
        Me.chbox_P2_RiderPhone.Name = "chbox_P2_RiderPhone"
        Me.chbox_P2_RiderPhone.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P2_RiderPhone.TabIndex = 5
        Me.chbox_P2_RiderPhone.UseVisualStyleBackColor = True
        '
        'chbox_P2_AddText1
        '
        Me.chbox_P2_AddText1.AutoSize = True
        Me.chbox_P2_AddText1.Location = New System.Drawing.Point(380, 20)
        Me.chbox_P2_AddText1.Name = "chbox_P2_AddText1"
        Me.chbox_P2_AddText1.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P2_AddText1.TabIndex = 6
        Me.chbox_P2_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_P2_AddText2
        '
        Me.chbox_P2_AddText2.AutoSize = True
        Me.chbox_P2_AddText2.Location = New System.Drawing.Point(380, 50)
        Me.chbox_P2_AddText2.Name = "chbox_P2_AddText2"
        Me.chbox_P2_AddText2.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P2_AddText2.TabIndex = 7
        Me.chbox_P2_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_P2_Header
        '
        Me.chbox_P2_Header.AutoSize = True
        Me.chbox_P2_Header.Location = New System.Drawing.Point(380, 80)
        Me.chbox_P2_Header.Name = "chbox_P2_Header"
        Me.chbox_P2_Header.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P2_Header.TabIndex = 8
        Me.chbox_P2_Header.UseVisualStyleBackColor = True
        '
        'chbox_P2_Footer
        '
        Me.chbox_P2_Footer.AutoSize = True
        Me.chbox_P2_Footer.Location = New System.Drawing.Point(380, 110)
        Me.chbox_P2_Footer.Name = "chbox_P2_Footer"
        Me.chbox_P2_Footer.Size = New System.Drawing.Size(150, 17)
        Me.chbox_P2_Footer.TabIndex = 9
        Me.chbox_P2_Footer.UseVisualStyleBackColor = True
        '
        'btn_P2_PrintExample
        '
        Me.btn_P2_PrintExample.Location = New System.Drawing.Point(470, 105)
        Me.btn_P2_PrintExample.Name = "btn_P2_PrintExample"
        Me.btn_P2_PrintExample.Size = New System.Drawing.Size(95, 25)
        Me.btn_P2_PrintExample.TabIndex = 10
        Me.btn_P2_PrintExample.UseVisualStyleBackColor = True
        '
        'gbox_I2
        '
        Me.gbox_I2.Controls.Add(Me.btn_I2_PrintExample)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_Footer)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_Header)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_AddText2)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_AddText1)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_RiderPhone)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_RiderName)
        Me.gbox_I2.Controls.Add(Me.rbtn_I2_CustHeading)
        Me.gbox_I2.Controls.Add(Me.rbtn_I2_StdHeading)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_Heading)
        Me.gbox_I2.Location = New System.Drawing.Point(20, 101)
        Me.gbox_I2.Name = "gbox_I2"
        Me.gbox_I2.Size = New System.Drawing.Size(1000, 77)
        Me.gbox_I2.TabIndex = 10
        Me.gbox_I2.Visible = False
        '
        'chbox_I2_Heading
        '
        Me.chbox_I2_Heading.AutoSize = True
        Me.chbox_I2_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_I2_Heading.Name = "chbox_I2_Heading"
        Me.chbox_I2_Heading.Size = New System.Drawing.Size(150, 17)
        Me.chbox_I2_Heading.TabIndex = 0
        Me.chbox_I2_Heading.UseVisualStyleBackColor = True
        '
        'rbtn_I2_StdHeading
        '
        Me.rbtn_I2_StdHeading.AutoSize = True
        Me.rbtn_I2_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_I2_StdHeading.Name = "rbtn_I2_StdHeading"
        Me.rbtn_I2_StdHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_I2_StdHeading.TabIndex = 1
        Me.rbtn_I2_StdHeading.TabStop = True
        Me.rbtn_I2_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_I2_CustHeading
        '
        Me.rbtn_I2_CustHeading.AutoSize = True
        Me.rbtn_I2_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_I2_CustHeading.Name = "rbtn_I2_CustHeading"
        Me.rbtn_I2_CustHeading.Size = New System.Drawing.Size(150, 17)
        Me.rbtn_I2_CustHeading.TabIndex = 2
        Me.rbtn_I2_CustHeading.TabStop = True
        Me.rbtn_I2_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_I2_RiderName
        '
        Me.chbox_I2_RiderName.AutoSize = True
        Me.chbox_I2_RiderName.Location = New System.Drawing.Point(380, 20)
        Me.chbox_I2_RiderName.Name = "chbox_I2_RiderName"
        Me.chbox_I2_RiderName.Size = New System.Drawing.Size(150, 17)
        Me.chbox_I2_RiderName.TabIndex = 3
        Me.chbox_I2_RiderName.UseVisualStyleBackColor = True
        '
        'chbox_I2_RiderPhone
        '
        Me.chbox_I2_RiderPhone.AutoSize = True
        Me.chbox_I2_RiderPhone.Location = New System.Drawing.Point(380, 50)
        Me.chbox_I2_RiderPhone.Name = "chbox_I2_RiderPhone"
        Me.chbox_I2_RiderPhone.Size = New System.Drawing.Size(150, 17)
        Me.chbox_I2_RiderPhone.TabIndex = 4
        Me.chbox_I2_RiderPhone.UseVisualStyleBackColor = True
        '
        'chbox_I2_AddText1
        '
        Me.chbox_I2_AddText1.AutoSize = True
        Me.chbox_I2_AddText1.Location = New System.Drawing.Point(560, 20)
        Me.chbox_I2_AddText1.Name = "chbox_I2_AddText1"
        Me.chbox_I2_AddText1.Size = New System.Drawing.Size(150, 17)
        Me.chbox_I2_AddText1.TabIndex = 5
        Me.chbox_I2_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_I2_AddText2
        '
        Me.chbox_I2_AddText2.AutoSize = True
        Me.chbox_I2_AddText2.Location = New System.Drawing.Point(560, 50)
        Me.chbox_I2_AddText2.Name = "chbox_I2_AddText2"
        Me.chbox_I2_AddText2.Size = New System.Drawing.Size(150, 17)
        Me.chbox_I2_AddText2.TabIndex = 6
        Me.chbox_I2_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_I2_Header
        '
        Me.chbox_I2_Header.AutoSize = True
        Me.chbox_I2_Header.Location = New System.Drawing.Point(740, 20)
        Me.chbox_I2_Header.Name = "chbox_I2_Header"
        Me.chbox_I2_Header.Size = New System.Drawing.Size(150, 17)
        Me.chbox_I2_Header.TabIndex = 7
        Me.chbox_I2_Header.UseVisualStyleBackColor = True
        '
        'chbox_I2_Footer
        '
        Me.chbox_I2_Footer.AutoSize = True
        Me.chbox_I2_Footer.Location = New System.Drawing.Point(740, 50)
        Me.chbox_I2_Footer.Name = "chbox_I2_Footer"
        Me.chbox_I2_Footer.Size = New System.Drawing.Size(150, 17)
        Me.chbox_I2_Footer.TabIndex = 8
        Me.chbox_I2_Footer.UseVisualStyleBackColor = True
        '
        'btn_I2_PrintExample
        '
        Me.btn_I2_PrintExample.Location = New System.Drawing.Point(890, 45)
        Me.btn_I2_PrintExample.Name = "btn_I2_PrintExample"
        Me.btn_I2_PrintExample.Size = New System.Drawing.Size(95, 25)
        Me.btn_I2_PrintExample.TabIndex = 9
        Me.btn_I2_PrintExample.UseVisualStyleBackColor = True
        '
        'btn_T1_PrintAll
        '
        Me.btn_T1_PrintAll.Location = New System.Drawing.Point(465, 72)
        Me.btn_T1_PrintAll.Name = "btn_T1_PrintAll"
        Me.btn_T1_PrintAll.Size = New System.Drawing.Size(130, 28)
        Me.btn_T1_PrintAll.TabIndex = 11
        Me.btn_T1_PrintAll.UseVisualStyleBackColor = True
        Me.btn_T1_PrintAll.Visible = False
        '
        'btn_T2_PrintAll
        '
        Me.btn_T2_PrintAll.Location = New System.Drawing.Point(1045, 72)
        Me.btn_T2_PrintAll.Name = "btn_T2_PrintAll"
        Me.btn_T2_PrintAll.Size = New System.Drawing.Size(130, 28)
        Me.btn_T2_PrintAll.TabIndex = 12
        Me.btn_T2_PrintAll.UseVisualStyleBackColor = True
        Me.btn_T2_PrintAll.Visible = False
        '
        'btn_P1_PrintAll
        '
        Me.btn_P1_PrintAll.Location = New System.Drawing.Point(465, 72)
        Me.btn_P1_PrintAll.Name = "btn_P1_PrintAll"
        Me.btn_P1_PrintAll.Size = New System.Drawing.Size(130, 28)
        Me.btn_P1_PrintAll.TabIndex = 13
        Me.btn_P1_PrintAll.UseVisualStyleBackColor = True
        Me.btn_P1_PrintAll.Visible = False
        '
        'btn_P2_PrintAll
        '
        Me.btn_P2_PrintAll.Location = New System.Drawing.Point(1045, 72)
        Me.btn_P2_PrintAll.Name = "btn_P2_PrintAll"
        Me.btn_P2_PrintAll.Size = New System.Drawing.Size(130, 28)
        Me.btn_P2_PrintAll.TabIndex = 14
        Me.btn_P2_PrintAll.UseVisualStyleBackColor = True
        Me.btn_P2_PrintAll.Visible = False
        '
        'btn_I2_PrintAll
        '
        Me.btn_I2_PrintAll.Location = New System.Drawing.Point(890, 72)
        Me.btn_I2_PrintAll.Name = "btn_I2_PrintAll"
        Me.btn_I2_PrintAll.Size = New System.Drawing.Size(130, 28)
        Me.btn_I2_PrintAll.TabIndex = 15
        Me.btn_I2_PrintAll.UseVisualStyleBackColor = True
        Me.btn_I2_PrintAll.Visible = False
        '
        'pnl_FormData
        '
        Me.pnl_FormData.AutoScroll = True
        Me.pnl_FormData.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.pnl_FormData.Controls.Add(Me.tbox_AddText2)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddText2)
        Me.pnl_FormData.Controls.Add(Me.tbox_AddText1)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddText1)
        Me.pnl_FormData.Controls.Add(Me.tbox_HeadingText)
        Me.pnl_FormData.Controls.Add(Me.lbl_HeadingText)
        Me.pnl_FormData.Location = New System.Drawing.Point(12, 400)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1250, 350)
        Me.pnl_FormData.TabIndex = 2
        '
        'lbl_HeadingText
        '
        Me.lbl_HeadingText.AutoSize = True
        Me.lbl_HeadingText.Location = New System.Drawing.Point(20, 20)
        Me.lbl_HeadingText.Name = "lbl_HeadingText"
        Me.lbl_HeadingText.Size = New System.Drawing.Size(100, 13)
        Me.lbl_HeadingText.TabIndex = 0
        '
        'tbox_HeadingText
        '
        Me.tbox_HeadingText.Location = New System.Drawing.Point(20, 38)
        Me.tbox_HeadingText.Name = "tbox_HeadingText"
        Me.tbox_HeadingText.Size = New System.Drawing.Size(600, 20)
        Me.tbox_HeadingText.TabIndex = 1
        '
        'lbl_AddText1
        '
        Me.lbl_AddText1.AutoSize = True
        Me.lbl_AddText1.Location = New System.Drawing.Point(20, 78)
        Me.lbl_AddText1.Name = "lbl_AddText1"
        Me.lbl_AddText1.Size = New System.Drawing.Size(100, 13)
        Me.lbl_AddText1.TabIndex = 2
        '
        'tbox_AddText1
        '
        Me.tbox_AddText1.Location = New System.Drawing.Point(20, 96)
        Me.tbox_AddText1.Multiline = True
        Me.tbox_AddText1.Name = "tbox_AddText1"
        Me.tbox_AddText1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbox_AddText1.Size = New System.Drawing.Size(300, 250)
        Me.tbox_AddText1.TabIndex = 3
        '
        'lbl_AddText2
        '
        Me.lbl_AddText2.AutoSize = True
        Me.lbl_AddText2.Location = New System.Drawing.Point(340, 78)
        Me.lbl_AddText2.Name = "lbl_AddText2"
        Me.lbl_AddText2.Size = New System.Drawing.Size(100, 13)
        Me.lbl_AddText2.TabIndex = 4
        '
        'tbox_AddText2
        '
        Me.tbox_AddText2.Location = New System.Drawing.Point(340, 96)
        Me.tbox_AddText2.Multiline = True
        Me.tbox_AddText2.Name = "tbox_AddText2"
        Me.tbox_AddText2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbox_AddText2.Size = New System.Drawing.Size(800, 250)
        Me.tbox_AddText2.TabIndex = 5
        '
        'frm_Label
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1274, 762)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_Label"
        Me.Text = "frm_Label"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.gbox_T1.ResumeLayout(False)
        Me.gbox_T1.PerformLayout()
        Me.gbox_T2.ResumeLayout(False)
        Me.gbox_T2.PerformLayout()
        Me.gbox_P1.ResumeLayout(False)
        Me.gbox_P1.PerformLayout()
        Me.gbox_P2.ResumeLayout(False)
        Me.gbox_P2.PerformLayout()
        Me.gbox_I2.ResumeLayout(False)
        Me.gbox_I2.PerformLayout()
        Me.pnl_FormData.ResumeLayout(False)
        Me.pnl_FormData.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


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
