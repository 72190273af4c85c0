Partial Class frm_TPI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.pnl_FormDataInfo = New System.Windows.Forms.Panel()
        Me.pnl_FormDataButtons = New System.Windows.Forms.Panel()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.btn_ReconfigureStartNumbers = New System.Windows.Forms.Button()
        Me.chbox_UseStartNumbers = New System.Windows.Forms.CheckBox()
        Me.btn_PrintMasterList = New System.Windows.Forms.Button()
        Me.btn_PrintStartList = New System.Windows.Forms.Button()
        Me.btn_ReconfigureInputPanels = New System.Windows.Forms.Button()
        Me.btn_AttachFlagsAutomatically = New System.Windows.Forms.Button()
        Me.chbox_UseNationality = New System.Windows.Forms.CheckBox()
        Me.btn_AddNewUnit = New System.Windows.Forms.Button()
        Me.btn_AttachFlagManually = New System.Windows.Forms.Button()
        Me.btn_ReadUKForm = New System.Windows.Forms.Button()
        Me.btn_PrtParents = New System.Windows.Forms.Button()
        Me.btn_PrtAddInfo = New System.Windows.Forms.Button()
        Me.btn_DeleteDisplayedTPI = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.btn_DeleteAll = New System.Windows.Forms.Button()
        Me.btn_PrintPDFLong = New System.Windows.Forms.Button()
        Me.btn_ReadRegForms = New System.Windows.Forms.Button()
        Me.btn_PrintShort = New System.Windows.Forms.Button()
        Me.btn_Sort = New System.Windows.Forms.Button()
        Me.lbl_NumPartisipants = New System.Windows.Forms.Label()
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.btn_CtrlLow = New System.Windows.Forms.Button()
        Me.btn_CtrlHigh = New System.Windows.Forms.Button()
        Me.lbl_FormID = New System.Windows.Forms.Label()
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ofd_ReadUKSheet = New System.Windows.Forms.OpenFileDialog()
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_FormData.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.pnl_FormHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_FormData
        '
        Me.pnl_FormData.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnl_FormData.Controls.Add(Me.pnl_FormDataInfo)
        Me.pnl_FormData.Controls.Add(Me.pnl_FormDataButtons)
        Me.pnl_FormData.Location = New System.Drawing.Point(12, 327)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(876, 398)
        Me.pnl_FormData.TabIndex = 79
        '
        'pnl_FormDataInfo
        '
        Me.pnl_FormDataInfo.AutoScroll = True
        Me.pnl_FormDataInfo.Location = New System.Drawing.Point(17, 88)
        Me.pnl_FormDataInfo.Name = "pnl_FormDataInfo"
        Me.pnl_FormDataInfo.Size = New System.Drawing.Size(838, 290)
        Me.pnl_FormDataInfo.TabIndex = 1
        '
        'pnl_FormDataButtons
        '
        Me.pnl_FormDataButtons.Location = New System.Drawing.Point(17, 20)
        Me.pnl_FormDataButtons.Name = "pnl_FormDataButtons"
        Me.pnl_FormDataButtons.Size = New System.Drawing.Size(838, 53)
        Me.pnl_FormDataButtons.TabIndex = 0
        Me.pnl_FormDataButtons.Visible = False
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.AutoScroll = True
        Me.pnl_FormCtrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ReconfigureStartNumbers)
        Me.pnl_FormCtrl.Controls.Add(Me.chbox_UseStartNumbers)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrintMasterList)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrintStartList)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ReconfigureInputPanels)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_AttachFlagsAutomatically)
        Me.pnl_FormCtrl.Controls.Add(Me.chbox_UseNationality)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_AddNewUnit)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_AttachFlagManually)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ReadUKForm)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrtParents)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrtAddInfo)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_DeleteDisplayedTPI)
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_DeleteAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrintPDFLong)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ReadRegForms)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrintShort)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_Sort)
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(12, 125)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1145, 180)
        Me.pnl_FormCtrl.TabIndex = 78
        '
        'btn_ReconfigureStartNumbers
        '
        Me.btn_ReconfigureStartNumbers.Location = New System.Drawing.Point(725, 62)
        Me.btn_ReconfigureStartNumbers.Name = "btn_ReconfigureStartNumbers"
        Me.btn_ReconfigureStartNumbers.Size = New System.Drawing.Size(130, 50)
        Me.btn_ReconfigureStartNumbers.TabIndex = 83
        Me.btn_ReconfigureStartNumbers.Text = "Reconfigure Start Numbers"
        Me.btn_ReconfigureStartNumbers.UseVisualStyleBackColor = True
        '
        'chbox_UseStartNumbers
        '
        Me.chbox_UseStartNumbers.AutoSize = True
        Me.chbox_UseStartNumbers.Location = New System.Drawing.Point(726, 26)
        Me.chbox_UseStartNumbers.Name = "chbox_UseStartNumbers"
        Me.chbox_UseStartNumbers.Size = New System.Drawing.Size(115, 17)
        Me.chbox_UseStartNumbers.TabIndex = 82
        Me.chbox_UseStartNumbers.Text = "Use Start Numbers"
        Me.chbox_UseStartNumbers.UseVisualStyleBackColor = True
        '
        'btn_PrintMasterList
        '
        Me.btn_PrintMasterList.Location = New System.Drawing.Point(558, 117)
        Me.btn_PrintMasterList.Name = "btn_PrintMasterList"
        Me.btn_PrintMasterList.Size = New System.Drawing.Size(130, 50)
        Me.btn_PrintMasterList.TabIndex = 81
        Me.btn_PrintMasterList.Text = "Print Master List"
        Me.btn_PrintMasterList.UseVisualStyleBackColor = True
        '
        'btn_PrintStartList
        '
        Me.btn_PrintStartList.Location = New System.Drawing.Point(558, 62)
        Me.btn_PrintStartList.Name = "btn_PrintStartList"
        Me.btn_PrintStartList.Size = New System.Drawing.Size(130, 50)
        Me.btn_PrintStartList.TabIndex = 80
        Me.btn_PrintStartList.Text = "Print Start List"
        Me.btn_PrintStartList.UseVisualStyleBackColor = True
        '
        'btn_ReconfigureInputPanels
        '
        Me.btn_ReconfigureInputPanels.Location = New System.Drawing.Point(14, 82)
        Me.btn_ReconfigureInputPanels.Name = "btn_ReconfigureInputPanels"
        Me.btn_ReconfigureInputPanels.Size = New System.Drawing.Size(130, 50)
        Me.btn_ReconfigureInputPanels.TabIndex = 55
        Me.btn_ReconfigureInputPanels.Text = "Extended Variables"
        Me.btn_ReconfigureInputPanels.UseVisualStyleBackColor = True
        '
        'btn_AttachFlagsAutomatically
        '
        Me.btn_AttachFlagsAutomatically.Location = New System.Drawing.Point(962, 117)
        Me.btn_AttachFlagsAutomatically.Name = "btn_AttachFlagsAutomatically"
        Me.btn_AttachFlagsAutomatically.Size = New System.Drawing.Size(130, 50)
        Me.btn_AttachFlagsAutomatically.TabIndex = 54
        Me.btn_AttachFlagsAutomatically.Text = "Attach Flags Automatically"
        Me.btn_AttachFlagsAutomatically.UseVisualStyleBackColor = True
        '
        'chbox_UseNationality
        '
        Me.chbox_UseNationality.AutoSize = True
        Me.chbox_UseNationality.Location = New System.Drawing.Point(962, 26)
        Me.chbox_UseNationality.Name = "chbox_UseNationality"
        Me.chbox_UseNationality.Size = New System.Drawing.Size(113, 17)
        Me.chbox_UseNationality.TabIndex = 53
        Me.chbox_UseNationality.Text = "Include Nationality"
        Me.chbox_UseNationality.UseVisualStyleBackColor = True
        '
        'btn_AddNewUnit
        '
        Me.btn_AddNewUnit.Location = New System.Drawing.Point(150, 117)
        Me.btn_AddNewUnit.Name = "btn_AddNewUnit"
        Me.btn_AddNewUnit.Size = New System.Drawing.Size(130, 50)
        Me.btn_AddNewUnit.TabIndex = 8
        Me.btn_AddNewUnit.Text = "Add 1 extra Team manualy"
        Me.btn_AddNewUnit.UseVisualStyleBackColor = True
        '
        'btn_AttachFlagManually
        '
        Me.btn_AttachFlagManually.Location = New System.Drawing.Point(962, 61)
        Me.btn_AttachFlagManually.Name = "btn_AttachFlagManually"
        Me.btn_AttachFlagManually.Size = New System.Drawing.Size(130, 50)
        Me.btn_AttachFlagManually.TabIndex = 49
        Me.btn_AttachFlagManually.Text = "Attach Flag Manually"
        Me.btn_AttachFlagManually.UseVisualStyleBackColor = True
        '
        'btn_ReadUKForm
        '
        Me.btn_ReadUKForm.Location = New System.Drawing.Point(150, 64)
        Me.btn_ReadUKForm.Name = "btn_ReadUKForm"
        Me.btn_ReadUKForm.Size = New System.Drawing.Size(130, 50)
        Me.btn_ReadUKForm.TabIndex = 52
        Me.btn_ReadUKForm.Text = "Read All from 1 Excel (UK)"
        Me.btn_ReadUKForm.UseVisualStyleBackColor = True
        '
        'btn_PrtParents
        '
        Me.btn_PrtParents.Enabled = False
        Me.btn_PrtParents.Location = New System.Drawing.Point(422, 117)
        Me.btn_PrtParents.Name = "btn_PrtParents"
        Me.btn_PrtParents.Size = New System.Drawing.Size(130, 50)
        Me.btn_PrtParents.TabIndex = 51
        Me.btn_PrtParents.Text = "Print Parents/Guardians"
        Me.btn_PrtParents.UseVisualStyleBackColor = True
        '
        'btn_PrtAddInfo
        '
        Me.btn_PrtAddInfo.Enabled = False
        Me.btn_PrtAddInfo.Location = New System.Drawing.Point(558, 8)
        Me.btn_PrtAddInfo.Name = "btn_PrtAddInfo"
        Me.btn_PrtAddInfo.Size = New System.Drawing.Size(130, 50)
        Me.btn_PrtAddInfo.TabIndex = 50
        Me.btn_PrtAddInfo.Text = "Print Additional Info"
        Me.btn_PrtAddInfo.UseVisualStyleBackColor = True
        '
        'btn_DeleteDisplayedTPI
        '
        Me.btn_DeleteDisplayedTPI.Enabled = False
        Me.btn_DeleteDisplayedTPI.Location = New System.Drawing.Point(286, 8)
        Me.btn_DeleteDisplayedTPI.Name = "btn_DeleteDisplayedTPI"
        Me.btn_DeleteDisplayedTPI.Size = New System.Drawing.Size(130, 50)
        Me.btn_DeleteDisplayedTPI.TabIndex = 48
        Me.btn_DeleteDisplayedTPI.Text = "Delete displayed Team"
        Me.btn_DeleteDisplayedTPI.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(26, 12)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(102, 31)
        Me.lbl_Heading.TabIndex = 47
        Me.lbl_Heading.Text = "Teams"
        '
        'btn_DeleteAll
        '
        Me.btn_DeleteAll.Enabled = False
        Me.btn_DeleteAll.Location = New System.Drawing.Point(286, 64)
        Me.btn_DeleteAll.Name = "btn_DeleteAll"
        Me.btn_DeleteAll.Size = New System.Drawing.Size(130, 50)
        Me.btn_DeleteAll.TabIndex = 25
        Me.btn_DeleteAll.Text = "Delete All"
        Me.btn_DeleteAll.UseVisualStyleBackColor = True
        '
        'btn_PrintPDFLong
        '
        Me.btn_PrintPDFLong.Enabled = False
        Me.btn_PrintPDFLong.Location = New System.Drawing.Point(422, 64)
        Me.btn_PrintPDFLong.Name = "btn_PrintPDFLong"
        Me.btn_PrintPDFLong.Size = New System.Drawing.Size(130, 50)
        Me.btn_PrintPDFLong.TabIndex = 32
        Me.btn_PrintPDFLong.Text = "Print Detailed list"
        Me.btn_PrintPDFLong.UseVisualStyleBackColor = True
        '
        'btn_ReadRegForms
        '
        Me.btn_ReadRegForms.Location = New System.Drawing.Point(150, 8)
        Me.btn_ReadRegForms.Name = "btn_ReadRegForms"
        Me.btn_ReadRegForms.Size = New System.Drawing.Size(130, 50)
        Me.btn_ReadRegForms.TabIndex = 9
        Me.btn_ReadRegForms.Text = "Read Registration Forms"
        Me.btn_ReadRegForms.UseVisualStyleBackColor = True
        '
        'btn_PrintShort
        '
        Me.btn_PrintShort.Enabled = False
        Me.btn_PrintShort.Location = New System.Drawing.Point(422, 8)
        Me.btn_PrintShort.Name = "btn_PrintShort"
        Me.btn_PrintShort.Size = New System.Drawing.Size(130, 50)
        Me.btn_PrintShort.TabIndex = 28
        Me.btn_PrintShort.Text = "Print Short list"
        Me.btn_PrintShort.UseVisualStyleBackColor = True
        '
        'btn_Sort
        '
        Me.btn_Sort.Enabled = False
        Me.btn_Sort.Location = New System.Drawing.Point(286, 117)
        Me.btn_Sort.Name = "btn_Sort"
        Me.btn_Sort.Size = New System.Drawing.Size(130, 50)
        Me.btn_Sort.TabIndex = 29
        Me.btn_Sort.Text = "Sort"
        Me.btn_Sort.UseVisualStyleBackColor = True
        '
        'lbl_NumPartisipants
        '
        Me.lbl_NumPartisipants.AutoSize = True
        Me.lbl_NumPartisipants.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NumPartisipants.Location = New System.Drawing.Point(502, 53)
        Me.lbl_NumPartisipants.Name = "lbl_NumPartisipants"
        Me.lbl_NumPartisipants.Size = New System.Drawing.Size(165, 20)
        Me.lbl_NumPartisipants.TabIndex = 31
        Me.lbl_NumPartisipants.Text = "Total number of ....."
        Me.lbl_NumPartisipants.Visible = False
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlLow)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlHigh)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_FormID)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_NumPartisipants)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(12, 10)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1115, 97)
        Me.pnl_FormHeader.TabIndex = 77
        '
        'btn_CtrlLow
        '
        Me.btn_CtrlLow.Location = New System.Drawing.Point(1014, 12)
        Me.btn_CtrlLow.Name = "btn_CtrlLow"
        Me.btn_CtrlLow.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlLow.TabIndex = 86
        Me.btn_CtrlLow.Text = "Ctrl Low"
        Me.btn_CtrlLow.UseVisualStyleBackColor = True
        '
        'btn_CtrlHigh
        '
        Me.btn_CtrlHigh.Location = New System.Drawing.Point(930, 12)
        Me.btn_CtrlHigh.Name = "btn_CtrlHigh"
        Me.btn_CtrlHigh.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlHigh.TabIndex = 85
        Me.btn_CtrlHigh.Text = "Ctrl High"
        Me.btn_CtrlHigh.UseVisualStyleBackColor = True
        '
        'lbl_FormID
        '
        Me.lbl_FormID.AutoSize = True
        Me.lbl_FormID.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.lbl_FormID.Location = New System.Drawing.Point(0, 0)
        Me.lbl_FormID.Name = "lbl_FormID"
        Me.lbl_FormID.Size = New System.Drawing.Size(36, 13)
        Me.lbl_FormID.TabIndex = 84
        Me.lbl_FormID.Text = "03TPI"
        Me.lbl_FormID.Visible = False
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
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Please select the folder that you have stored the registration schemas for this " & _
            "event....."
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'ofd_ReadUKSheet
        '
        Me.ofd_ReadUKSheet.FileName = "OpenFileDialog1"
        '
        'frm_TPI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 660)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_TPI"
        Me.Text = "frm_TPI"
        Me.pnl_FormData.ResumeLayout(False)
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormDataInfo As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormDataButtons As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents btn_PrtParents As System.Windows.Forms.Button
    Friend WithEvents btn_PrtAddInfo As System.Windows.Forms.Button
    Friend WithEvents btn_AttachFlagManually As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteDisplayedTPI As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_DeleteAll As System.Windows.Forms.Button
    Friend WithEvents btn_AddNewUnit As System.Windows.Forms.Button
    Friend WithEvents btn_PrintPDFLong As System.Windows.Forms.Button
    Friend WithEvents btn_ReadRegForms As System.Windows.Forms.Button
    Friend WithEvents lbl_NumPartisipants As System.Windows.Forms.Label
    Friend WithEvents btn_PrintShort As System.Windows.Forms.Button
    Friend WithEvents btn_Sort As System.Windows.Forms.Button
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
End Class
