<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Comp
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
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_EraseAll = New System.Windows.Forms.Button()
        Me.btn_DeleteCompetition = New System.Windows.Forms.Button()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.gbox_CompKeyInfo = New System.Windows.Forms.GroupBox()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.tbox_CompName = New System.Windows.Forms.TextBox()
        Me.lbl_CompPlace = New System.Windows.Forms.Label()
        Me.tbox_CompPlace = New System.Windows.Forms.TextBox()
        Me.lbl_CompDate = New System.Windows.Forms.Label()
        Me.btn_1Day = New System.Windows.Forms.Button()
        Me.btn_23Day = New System.Windows.Forms.Button()
        Me.lbl_StartDate = New System.Windows.Forms.Label()
        Me.dtp_StartDate = New System.Windows.Forms.DateTimePicker()
        Me.lbl_EndDate = New System.Windows.Forms.Label()
        Me.dtp_EndDate = New System.Windows.Forms.DateTimePicker()
        Me.chbox_UseMultiLanguagePrints = New System.Windows.Forms.CheckBox()
        Me.gbox_TypeOfCompetition = New System.Windows.Forms.GroupBox()
        Me.rbtn_Team = New System.Windows.Forms.RadioButton()
        Me.rbtn_Pair = New System.Windows.Forms.RadioButton()
        Me.rbtn_Individual = New System.Windows.Forms.RadioButton()
        Me.gbox_NumSessions = New System.Windows.Forms.GroupBox()
        Me.rbtn_1sessions = New System.Windows.Forms.RadioButton()
        Me.rbtn_2sessions = New System.Windows.Forms.RadioButton()
        Me.rbtn_3sessions = New System.Windows.Forms.RadioButton()
        Me.rbtn_4sessions = New System.Windows.Forms.RadioButton()
        Me.gbox_NumFinals = New System.Windows.Forms.GroupBox()
        Me.rbtn_0finals = New System.Windows.Forms.RadioButton()
        Me.rbtn_1finals = New System.Windows.Forms.RadioButton()
        Me.rbtn_2finals = New System.Windows.Forms.RadioButton()
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.pnl_FormData.SuspendLayout()
        Me.gbox_CompKeyInfo.SuspendLayout()
        Me.gbox_TypeOfCompetition.SuspendLayout()
        Me.gbox_NumSessions.SuspendLayout()
        Me.gbox_NumFinals.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_FormHeader.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(10, 10)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(960, 80)
        Me.pnl_FormHeader.TabIndex = 0
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(160, 31)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Competition"
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_FormCtrl.Controls.Add(Me.btn_Save)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_Close)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_EraseAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_DeleteCompetition)
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(10, 100)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(960, 72)
        Me.pnl_FormCtrl.TabIndex = 1
        '
        'btn_Save
        '
        Me.btn_Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Location = New System.Drawing.Point(10, 10)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(166, 50)
        Me.btn_Save.TabIndex = 0
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Location = New System.Drawing.Point(186, 10)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(166, 50)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_EraseAll
        '
        Me.btn_EraseAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_EraseAll.Location = New System.Drawing.Point(362, 10)
        Me.btn_EraseAll.Name = "btn_EraseAll"
        Me.btn_EraseAll.Size = New System.Drawing.Size(166, 50)
        Me.btn_EraseAll.TabIndex = 2
        Me.btn_EraseAll.Text = "Erase All"
        Me.btn_EraseAll.UseVisualStyleBackColor = True
        '
        'btn_DeleteCompetition
        '
        Me.btn_DeleteCompetition.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_DeleteCompetition.Location = New System.Drawing.Point(538, 10)
        Me.btn_DeleteCompetition.Name = "btn_DeleteCompetition"
        Me.btn_DeleteCompetition.Size = New System.Drawing.Size(166, 50)
        Me.btn_DeleteCompetition.TabIndex = 3
        Me.btn_DeleteCompetition.Text = "Delete Competition"
        Me.btn_DeleteCompetition.UseVisualStyleBackColor = True
        '
        'pnl_FormData
        '
        Me.pnl_FormData.AutoScroll = True
        Me.pnl_FormData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_FormData.Controls.Add(Me.gbox_CompKeyInfo)
        Me.pnl_FormData.Controls.Add(Me.gbox_TypeOfCompetition)
        Me.pnl_FormData.Controls.Add(Me.gbox_NumSessions)
        Me.pnl_FormData.Controls.Add(Me.gbox_NumFinals)
        Me.pnl_FormData.Location = New System.Drawing.Point(10, 182)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(960, 500)
        Me.pnl_FormData.TabIndex = 2
        '
        'gbox_CompKeyInfo
        '
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_CompName)
        Me.gbox_CompKeyInfo.Controls.Add(Me.tbox_CompName)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_CompPlace)
        Me.gbox_CompKeyInfo.Controls.Add(Me.tbox_CompPlace)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_CompDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.btn_1Day)
        Me.gbox_CompKeyInfo.Controls.Add(Me.btn_23Day)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_StartDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.dtp_StartDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_EndDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.dtp_EndDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.chbox_UseMultiLanguagePrints)
        Me.gbox_CompKeyInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbox_CompKeyInfo.Location = New System.Drawing.Point(20, 20)
        Me.gbox_CompKeyInfo.Name = "gbox_CompKeyInfo"
        Me.gbox_CompKeyInfo.Size = New System.Drawing.Size(900, 240)
        Me.gbox_CompKeyInfo.TabIndex = 0
        Me.gbox_CompKeyInfo.TabStop = False
        Me.gbox_CompKeyInfo.Text = "Competition Key Information"
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Location = New System.Drawing.Point(20, 38)
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.Size = New System.Drawing.Size(150, 20)
        Me.lbl_CompName.TabIndex = 0
        Me.lbl_CompName.Text = "Competition Name"
        '
        'tbox_CompName
        '
        Me.tbox_CompName.Location = New System.Drawing.Point(220, 35)
        Me.tbox_CompName.Name = "tbox_CompName"
        Me.tbox_CompName.Size = New System.Drawing.Size(600, 26)
        Me.tbox_CompName.TabIndex = 1
        '
        'lbl_CompPlace
        '
        Me.lbl_CompPlace.AutoSize = True
        Me.lbl_CompPlace.Location = New System.Drawing.Point(20, 78)
        Me.lbl_CompPlace.Name = "lbl_CompPlace"
        Me.lbl_CompPlace.Size = New System.Drawing.Size(50, 20)
        Me.lbl_CompPlace.TabIndex = 2
        Me.lbl_CompPlace.Text = "Place"
        '
        'tbox_CompPlace
        '
        Me.tbox_CompPlace.Location = New System.Drawing.Point(220, 75)
        Me.tbox_CompPlace.Name = "tbox_CompPlace"
        Me.tbox_CompPlace.Size = New System.Drawing.Size(600, 26)
        Me.tbox_CompPlace.TabIndex = 3
        '
        'lbl_CompDate
        '
        Me.lbl_CompDate.AutoSize = True
        Me.lbl_CompDate.Location = New System.Drawing.Point(20, 120)
        Me.lbl_CompDate.Name = "lbl_CompDate"
        Me.lbl_CompDate.Size = New System.Drawing.Size(44, 20)
        Me.lbl_CompDate.TabIndex = 4
        Me.lbl_CompDate.Text = "Date"
        '
        'btn_1Day
        '
        Me.btn_1Day.Location = New System.Drawing.Point(220, 114)
        Me.btn_1Day.Name = "btn_1Day"
        Me.btn_1Day.Size = New System.Drawing.Size(160, 32)
        Me.btn_1Day.TabIndex = 5
        Me.btn_1Day.Text = "1 Day"
        Me.btn_1Day.UseVisualStyleBackColor = True
        '
        'btn_23Day
        '
        Me.btn_23Day.Location = New System.Drawing.Point(390, 114)
        Me.btn_23Day.Name = "btn_23Day"
        Me.btn_23Day.Size = New System.Drawing.Size(160, 32)
        Me.btn_23Day.TabIndex = 6
        Me.btn_23Day.Text = "2-3 Days"
        Me.btn_23Day.UseVisualStyleBackColor = True
        '
        'lbl_StartDate
        '
        Me.lbl_StartDate.AutoSize = True
        Me.lbl_StartDate.Location = New System.Drawing.Point(20, 162)
        Me.lbl_StartDate.Name = "lbl_StartDate"
        Me.lbl_StartDate.Size = New System.Drawing.Size(83, 20)
        Me.lbl_StartDate.TabIndex = 7
        Me.lbl_StartDate.Text = "Start Date"
        '
        'dtp_StartDate
        '
        Me.dtp_StartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Long]
        Me.dtp_StartDate.Location = New System.Drawing.Point(220, 159)
        Me.dtp_StartDate.Name = "dtp_StartDate"
        Me.dtp_StartDate.Size = New System.Drawing.Size(260, 26)
        Me.dtp_StartDate.TabIndex = 8
        '
        'lbl_EndDate
        '
        Me.lbl_EndDate.AutoSize = True
        Me.lbl_EndDate.Location = New System.Drawing.Point(500, 162)
        Me.lbl_EndDate.Name = "lbl_EndDate"
        Me.lbl_EndDate.Size = New System.Drawing.Size(77, 20)
        Me.lbl_EndDate.TabIndex = 9
        Me.lbl_EndDate.Text = "End Date"
        '
        'dtp_EndDate
        '
        Me.dtp_EndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Long]
        Me.dtp_EndDate.Location = New System.Drawing.Point(610, 159)
        Me.dtp_EndDate.Name = "dtp_EndDate"
        Me.dtp_EndDate.Size = New System.Drawing.Size(260, 26)
        Me.dtp_EndDate.TabIndex = 10
        '
        'chbox_UseMultiLanguagePrints
        '
        Me.chbox_UseMultiLanguagePrints.AutoSize = True
        Me.chbox_UseMultiLanguagePrints.Location = New System.Drawing.Point(20, 202)
        Me.chbox_UseMultiLanguagePrints.Name = "chbox_UseMultiLanguagePrints"
        Me.chbox_UseMultiLanguagePrints.Size = New System.Drawing.Size(230, 24)
        Me.chbox_UseMultiLanguagePrints.TabIndex = 11
        Me.chbox_UseMultiLanguagePrints.Text = "Use Multi-Language Prints"
        Me.chbox_UseMultiLanguagePrints.UseVisualStyleBackColor = True
        '
        'gbox_TypeOfCompetition
        '
        Me.gbox_TypeOfCompetition.Controls.Add(Me.rbtn_Team)
        Me.gbox_TypeOfCompetition.Controls.Add(Me.rbtn_Pair)
        Me.gbox_TypeOfCompetition.Controls.Add(Me.rbtn_Individual)
        Me.gbox_TypeOfCompetition.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbox_TypeOfCompetition.Location = New System.Drawing.Point(20, 280)
        Me.gbox_TypeOfCompetition.Name = "gbox_TypeOfCompetition"
        Me.gbox_TypeOfCompetition.Size = New System.Drawing.Size(280, 180)
        Me.gbox_TypeOfCompetition.TabIndex = 1
        Me.gbox_TypeOfCompetition.TabStop = False
        Me.gbox_TypeOfCompetition.Text = "Type of Competition"
        '
        'rbtn_Team
        '
        Me.rbtn_Team.AutoSize = True
        Me.rbtn_Team.Location = New System.Drawing.Point(20, 35)
        Me.rbtn_Team.Name = "rbtn_Team"
        Me.rbtn_Team.Size = New System.Drawing.Size(67, 24)
        Me.rbtn_Team.TabIndex = 0
        Me.rbtn_Team.TabStop = True
        Me.rbtn_Team.Text = "Team"
        Me.rbtn_Team.UseVisualStyleBackColor = True
        '
        'rbtn_Pair
        '
        Me.rbtn_Pair.AutoSize = True
        Me.rbtn_Pair.Location = New System.Drawing.Point(20, 70)
        Me.rbtn_Pair.Name = "rbtn_Pair"
        Me.rbtn_Pair.Size = New System.Drawing.Size(56, 24)
        Me.rbtn_Pair.TabIndex = 1
        Me.rbtn_Pair.TabStop = True
        Me.rbtn_Pair.Text = "Pair"
        Me.rbtn_Pair.UseVisualStyleBackColor = True
        '
        'rbtn_Individual
        '
        Me.rbtn_Individual.AutoSize = True
        Me.rbtn_Individual.Location = New System.Drawing.Point(20, 105)
        Me.rbtn_Individual.Name = "rbtn_Individual"
        Me.rbtn_Individual.Size = New System.Drawing.Size(94, 24)
        Me.rbtn_Individual.TabIndex = 2
        Me.rbtn_Individual.TabStop = True
        Me.rbtn_Individual.Text = "Individual"
        Me.rbtn_Individual.UseVisualStyleBackColor = True
        '
        'gbox_NumSessions
        '
        Me.gbox_NumSessions.Controls.Add(Me.rbtn_1sessions)
        Me.gbox_NumSessions.Controls.Add(Me.rbtn_2sessions)
        Me.gbox_NumSessions.Controls.Add(Me.rbtn_3sessions)
        Me.gbox_NumSessions.Controls.Add(Me.rbtn_4sessions)
        Me.gbox_NumSessions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbox_NumSessions.Location = New System.Drawing.Point(330, 280)
        Me.gbox_NumSessions.Name = "gbox_NumSessions"
        Me.gbox_NumSessions.Size = New System.Drawing.Size(280, 180)
        Me.gbox_NumSessions.TabIndex = 2
        Me.gbox_NumSessions.TabStop = False
        Me.gbox_NumSessions.Text = "Number of Sessions"
        '
        'rbtn_1sessions
        '
        Me.rbtn_1sessions.AutoSize = True
        Me.rbtn_1sessions.Location = New System.Drawing.Point(20, 35)
        Me.rbtn_1sessions.Name = "rbtn_1sessions"
        Me.rbtn_1sessions.Size = New System.Drawing.Size(95, 24)
        Me.rbtn_1sessions.TabIndex = 0
        Me.rbtn_1sessions.TabStop = True
        Me.rbtn_1sessions.Text = "1 Session"
        Me.rbtn_1sessions.UseVisualStyleBackColor = True
        '
        'rbtn_2sessions
        '
        Me.rbtn_2sessions.AutoSize = True
        Me.rbtn_2sessions.Location = New System.Drawing.Point(20, 70)
        Me.rbtn_2sessions.Name = "rbtn_2sessions"
        Me.rbtn_2sessions.Size = New System.Drawing.Size(104, 24)
        Me.rbtn_2sessions.TabIndex = 1
        Me.rbtn_2sessions.TabStop = True
        Me.rbtn_2sessions.Text = "2 Sessions"
        Me.rbtn_2sessions.UseVisualStyleBackColor = True
        '
        'rbtn_3sessions
        '
        Me.rbtn_3sessions.AutoSize = True
        Me.rbtn_3sessions.Location = New System.Drawing.Point(20, 105)
        Me.rbtn_3sessions.Name = "rbtn_3sessions"
        Me.rbtn_3sessions.Size = New System.Drawing.Size(104, 24)
        Me.rbtn_3sessions.TabIndex = 2
        Me.rbtn_3sessions.TabStop = True
        Me.rbtn_3sessions.Text = "3 Sessions"
        Me.rbtn_3sessions.UseVisualStyleBackColor = True
        '
        'rbtn_4sessions
        '
        Me.rbtn_4sessions.AutoSize = True
        Me.rbtn_4sessions.Location = New System.Drawing.Point(20, 140)
        Me.rbtn_4sessions.Name = "rbtn_4sessions"
        Me.rbtn_4sessions.Size = New System.Drawing.Size(104, 24)
        Me.rbtn_4sessions.TabIndex = 3
        Me.rbtn_4sessions.TabStop = True
        Me.rbtn_4sessions.Text = "4 Sessions"
        Me.rbtn_4sessions.UseVisualStyleBackColor = True
        '
        'gbox_NumFinals
        '
        Me.gbox_NumFinals.Controls.Add(Me.rbtn_0finals)
        Me.gbox_NumFinals.Controls.Add(Me.rbtn_1finals)
        Me.gbox_NumFinals.Controls.Add(Me.rbtn_2finals)
        Me.gbox_NumFinals.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbox_NumFinals.Location = New System.Drawing.Point(640, 280)
        Me.gbox_NumFinals.Name = "gbox_NumFinals"
        Me.gbox_NumFinals.Size = New System.Drawing.Size(280, 180)
        Me.gbox_NumFinals.TabIndex = 3
        Me.gbox_NumFinals.TabStop = False
        Me.gbox_NumFinals.Text = "Number of Finals"
        '
        'rbtn_0finals
        '
        Me.rbtn_0finals.AutoSize = True
        Me.rbtn_0finals.Location = New System.Drawing.Point(20, 35)
        Me.rbtn_0finals.Name = "rbtn_0finals"
        Me.rbtn_0finals.Size = New System.Drawing.Size(87, 24)
        Me.rbtn_0finals.TabIndex = 0
        Me.rbtn_0finals.TabStop = True
        Me.rbtn_0finals.Text = "No Finals"
        Me.rbtn_0finals.UseVisualStyleBackColor = True
        '
        'rbtn_1finals
        '
        Me.rbtn_1finals.AutoSize = True
        Me.rbtn_1finals.Location = New System.Drawing.Point(20, 70)
        Me.rbtn_1finals.Name = "rbtn_1finals"
        Me.rbtn_1finals.Size = New System.Drawing.Size(74, 24)
        Me.rbtn_1finals.TabIndex = 1
        Me.rbtn_1finals.TabStop = True
        Me.rbtn_1finals.Text = "1 Final"
        Me.rbtn_1finals.UseVisualStyleBackColor = True
        '
        'rbtn_2finals
        '
        Me.rbtn_2finals.AutoSize = True
        Me.rbtn_2finals.Location = New System.Drawing.Point(20, 105)
        Me.rbtn_2finals.Name = "rbtn_2finals"
        Me.rbtn_2finals.Size = New System.Drawing.Size(83, 24)
        Me.rbtn_2finals.TabIndex = 2
        Me.rbtn_2finals.TabStop = True
        Me.rbtn_2finals.Text = "2 Finals"
        Me.rbtn_2finals.UseVisualStyleBackColor = True
        '
        'frm_Comp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 692)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Comp"
        Me.Text = "Competition"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormData.ResumeLayout(False)
        Me.gbox_CompKeyInfo.ResumeLayout(False)
        Me.gbox_CompKeyInfo.PerformLayout()
        Me.gbox_TypeOfCompetition.ResumeLayout(False)
        Me.gbox_TypeOfCompetition.PerformLayout()
        Me.gbox_NumSessions.ResumeLayout(False)
        Me.gbox_NumSessions.PerformLayout()
        Me.gbox_NumFinals.ResumeLayout(False)
        Me.gbox_NumFinals.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_EraseAll As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteCompetition As System.Windows.Forms.Button
    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents gbox_CompKeyInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents tbox_CompName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CompPlace As System.Windows.Forms.Label
    Friend WithEvents tbox_CompPlace As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CompDate As System.Windows.Forms.Label
    Friend WithEvents btn_1Day As System.Windows.Forms.Button
    Friend WithEvents btn_23Day As System.Windows.Forms.Button
    Friend WithEvents lbl_StartDate As System.Windows.Forms.Label
    Friend WithEvents dtp_StartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_EndDate As System.Windows.Forms.Label
    Friend WithEvents dtp_EndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chbox_UseMultiLanguagePrints As System.Windows.Forms.CheckBox
    Friend WithEvents gbox_TypeOfCompetition As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_Team As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Pair As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Individual As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_NumSessions As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_1sessions As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_2sessions As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_3sessions As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_4sessions As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_NumFinals As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_0finals As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_1finals As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_2finals As System.Windows.Forms.RadioButton
End Class
