<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TimeArena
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
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.lbl_FormID = New System.Windows.Forms.Label()
        Me.btn_CtrlLow = New System.Windows.Forms.Button()
        Me.btn_CtrlHigh = New System.Windows.Forms.Button()
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(27, 13)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(263, 31)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Start-time and Arena"
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.lbl_FormID)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlLow)
        Me.pnl_FormHeader.Controls.Add(Me.btn_CtrlHigh)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(12, 12)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1116, 87)
        Me.pnl_FormHeader.TabIndex = 55
        '
        'lbl_FormID
        '
        Me.lbl_FormID.AutoSize = True
        Me.lbl_FormID.ForeColor = System.Drawing.Color.Black
        Me.lbl_FormID.Location = New System.Drawing.Point(3, 1)
        Me.lbl_FormID.Name = "lbl_FormID"
        Me.lbl_FormID.Size = New System.Drawing.Size(44, 13)
        Me.lbl_FormID.TabIndex = 83
        Me.lbl_FormID.Text = "14xxxxx"
        Me.lbl_FormID.Visible = False
        '
        'btn_CtrlLow
        '
        Me.btn_CtrlLow.Location = New System.Drawing.Point(1022, 6)
        Me.btn_CtrlLow.Name = "btn_CtrlLow"
        Me.btn_CtrlLow.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlLow.TabIndex = 37
        Me.btn_CtrlLow.Text = "Ctrl Low"
        Me.btn_CtrlLow.UseVisualStyleBackColor = True
        '
        'btn_CtrlHigh
        '
        Me.btn_CtrlHigh.Location = New System.Drawing.Point(938, 6)
        Me.btn_CtrlHigh.Name = "btn_CtrlHigh"
        Me.btn_CtrlHigh.Size = New System.Drawing.Size(78, 70)
        Me.btn_CtrlHigh.TabIndex = 36
        Me.btn_CtrlHigh.Text = "Ctrl High"
        Me.btn_CtrlHigh.UseVisualStyleBackColor = True
        '
        'lbl_CompPlaceDate
        '
        Me.lbl_CompPlaceDate.AutoSize = True
        Me.lbl_CompPlaceDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompPlaceDate.Location = New System.Drawing.Point(27, 45)
        Me.lbl_CompPlaceDate.Name = "lbl_CompPlaceDate"
        Me.lbl_CompPlaceDate.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompPlaceDate.TabIndex = 35
        Me.lbl_CompPlaceDate.Text = "Label2"
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompName.Location = New System.Drawing.Point(27, 14)
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompName.TabIndex = 34
        Me.lbl_CompName.Text = "Label1"
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(12, 121)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1116, 160)
        Me.pnl_FormCtrl.TabIndex = 56
        '
        'pnl_FormData
        '
        Me.pnl_FormData.Location = New System.Drawing.Point(12, 302)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1116, 374)
        Me.pnl_FormData.TabIndex = 57
        '
        'frm_TimeArena
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1153, 688)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_TimeArena"
        Me.Text = "frm_TimeArena"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents btn_CtrlLow As System.Windows.Forms.Button
    Friend WithEvents btn_CtrlHigh As System.Windows.Forms.Button
    Friend WithEvents lbl_FormID As System.Windows.Forms.Label
End Class
