<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Finals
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
        Me.components = New System.ComponentModel.Container
        Me.pnl_FormHeader = New System.Windows.Forms.Panel
        Me.btn_CtrlLow = New System.Windows.Forms.Button
        Me.btn_CtrlHigh = New System.Windows.Forms.Button
        Me.btn_ForceInternalError = New System.Windows.Forms.Button
        Me.lbl_FormID = New System.Windows.Forms.Label
        Me.tbox_InvalidConfigurationMsg = New System.Windows.Forms.TextBox
        Me.btn_ForceException = New System.Windows.Forms.Button
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label
        Me.lbl_CompName = New System.Windows.Forms.Label
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.pnl_FormData = New System.Windows.Forms.Panel
        Me.tbox_Info13 = New System.Windows.Forms.TextBox
        Me.tbox_Info12 = New System.Windows.Forms.TextBox
        Me.tbox_Info11 = New System.Windows.Forms.TextBox
        Me.tbox_Info3 = New System.Windows.Forms.TextBox
        Me.tbox_Info1 = New System.Windows.Forms.TextBox
        Me.tbox_Info2 = New System.Windows.Forms.TextBox
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.pnl_FormData.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlLow)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlHigh)
        Me.pnl_FormHeader.Controls.Add(Me.btn_ForceInternalError)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_FormID)
        Me.pnl_FormHeader.Controls.Add(Me.tbox_InvalidConfigurationMsg)
        Me.pnl_FormHeader.Controls.Add(Me.btn_ForceException)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(12, 12)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1107, 97)
        Me.pnl_FormHeader.TabIndex = 77
        '
        'btn_CtrlLow
        '
        Me.btn_CtrlLow.Location = New System.Drawing.Point(1016, 13)
        Me.btn_CtrlLow.Name = "btn_CtrlLow"
        Me.btn_CtrlLow.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlLow.TabIndex = 85
        Me.btn_CtrlLow.Text = "Ctrl Low"
        Me.btn_CtrlLow.UseVisualStyleBackColor = True
        '
        'btn_CtrlHigh
        '
        Me.btn_CtrlHigh.Location = New System.Drawing.Point(932, 13)
        Me.btn_CtrlHigh.Name = "btn_CtrlHigh"
        Me.btn_CtrlHigh.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlHigh.TabIndex = 84
        Me.btn_CtrlHigh.Text = "Ctrl High"
        Me.btn_CtrlHigh.UseVisualStyleBackColor = True
        '
        'btn_ForceInternalError
        '
        Me.btn_ForceInternalError.Location = New System.Drawing.Point(497, 22)
        Me.btn_ForceInternalError.Name = "btn_ForceInternalError"
        Me.btn_ForceInternalError.Size = New System.Drawing.Size(123, 52)
        Me.btn_ForceInternalError.TabIndex = 83
        Me.btn_ForceInternalError.Text = "Force Internal Error"
        Me.btn_ForceInternalError.UseVisualStyleBackColor = True
        Me.btn_ForceInternalError.Visible = False
        '
        'lbl_FormID
        '
        Me.lbl_FormID.AutoSize = True
        Me.lbl_FormID.ForeColor = System.Drawing.Color.Black
        Me.lbl_FormID.Location = New System.Drawing.Point(3, 0)
        Me.lbl_FormID.Name = "lbl_FormID"
        Me.lbl_FormID.Size = New System.Drawing.Size(41, 13)
        Me.lbl_FormID.TabIndex = 82
        Me.lbl_FormID.Text = "05Final"
        Me.lbl_FormID.Visible = False
        '
        'tbox_InvalidConfigurationMsg
        '
        Me.tbox_InvalidConfigurationMsg.Location = New System.Drawing.Point(217, 39)
        Me.tbox_InvalidConfigurationMsg.Name = "tbox_InvalidConfigurationMsg"
        Me.tbox_InvalidConfigurationMsg.Size = New System.Drawing.Size(257, 20)
        Me.tbox_InvalidConfigurationMsg.TabIndex = 81
        '
        'btn_ForceException
        '
        Me.btn_ForceException.Location = New System.Drawing.Point(645, 22)
        Me.btn_ForceException.Name = "btn_ForceException"
        Me.btn_ForceException.Size = New System.Drawing.Size(123, 52)
        Me.btn_ForceException.TabIndex = 80
        Me.btn_ForceException.Text = "Force Exception"
        Me.btn_ForceException.UseVisualStyleBackColor = True
        Me.btn_ForceException.Visible = False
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
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(12, 115)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1107, 150)
        Me.pnl_FormCtrl.TabIndex = 78
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(24, 15)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(175, 31)
        Me.lbl_Heading.TabIndex = 1
        Me.lbl_Heading.Text = "(Semi)-Finals"
        '
        'pnl_FormData
        '
        Me.pnl_FormData.Controls.Add(Me.tbox_Info13)
        Me.pnl_FormData.Controls.Add(Me.tbox_Info12)
        Me.pnl_FormData.Controls.Add(Me.tbox_Info11)
        Me.pnl_FormData.Controls.Add(Me.tbox_Info3)
        Me.pnl_FormData.Controls.Add(Me.tbox_Info1)
        Me.pnl_FormData.Controls.Add(Me.tbox_Info2)
        Me.pnl_FormData.Location = New System.Drawing.Point(12, 295)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1107, 382)
        Me.pnl_FormData.TabIndex = 79
        '
        'tbox_Info13
        '
        Me.tbox_Info13.Location = New System.Drawing.Point(20, 181)
        Me.tbox_Info13.Name = "tbox_Info13"
        Me.tbox_Info13.Size = New System.Drawing.Size(160, 20)
        Me.tbox_Info13.TabIndex = 82
        '
        'tbox_Info12
        '
        Me.tbox_Info12.Location = New System.Drawing.Point(20, 155)
        Me.tbox_Info12.Name = "tbox_Info12"
        Me.tbox_Info12.Size = New System.Drawing.Size(160, 20)
        Me.tbox_Info12.TabIndex = 81
        '
        'tbox_Info11
        '
        Me.tbox_Info11.Location = New System.Drawing.Point(20, 129)
        Me.tbox_Info11.Name = "tbox_Info11"
        Me.tbox_Info11.Size = New System.Drawing.Size(160, 20)
        Me.tbox_Info11.TabIndex = 80
        '
        'tbox_Info3
        '
        Me.tbox_Info3.Location = New System.Drawing.Point(20, 94)
        Me.tbox_Info3.Name = "tbox_Info3"
        Me.tbox_Info3.Size = New System.Drawing.Size(1074, 20)
        Me.tbox_Info3.TabIndex = 2
        '
        'tbox_Info1
        '
        Me.tbox_Info1.Location = New System.Drawing.Point(20, 12)
        Me.tbox_Info1.Name = "tbox_Info1"
        Me.tbox_Info1.Size = New System.Drawing.Size(1074, 20)
        Me.tbox_Info1.TabIndex = 1
        '
        'tbox_Info2
        '
        Me.tbox_Info2.Location = New System.Drawing.Point(20, 38)
        Me.tbox_Info2.Multiline = True
        Me.tbox_Info2.Name = "tbox_Info2"
        Me.tbox_Info2.Size = New System.Drawing.Size(1074, 50)
        Me.tbox_Info2.TabIndex = 0
        '
        'frm_Finals
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 714)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_Finals"
        Me.Text = "frm_Finals"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.pnl_FormData.ResumeLayout(False)
        Me.pnl_FormData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents tbox_InvalidConfigurationMsg As System.Windows.Forms.TextBox
    Friend WithEvents btn_ForceException As System.Windows.Forms.Button
    Friend WithEvents tbox_Info2 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info1 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info3 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info11 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info13 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info12 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FormID As System.Windows.Forms.Label
    Friend WithEvents btn_ForceInternalError As System.Windows.Forms.Button
    Friend WithEvents btn_CtrlLow As System.Windows.Forms.Button
    Friend WithEvents btn_CtrlHigh As System.Windows.Forms.Button
End Class
