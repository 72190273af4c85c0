<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DrawMoveHeat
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
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.lbl_TheNewHeat = New System.Windows.Forms.Label()
        Me.cbox_TheNewHeatPos = New System.Windows.Forms.ComboBox()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rtbox_Info
        '
        Me.rtbox_Info.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbox_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_Info.Location = New System.Drawing.Point(33, 94)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.ReadOnly = True
        Me.rtbox_Info.Size = New System.Drawing.Size(572, 96)
        Me.rtbox_Info.TabIndex = 0
        Me.rtbox_Info.TabStop = False
        Me.rtbox_Info.Text = ""
        '
        'lbl_TheNewHeat
        '
        Me.lbl_TheNewHeat.AutoSize = True
        Me.lbl_TheNewHeat.Location = New System.Drawing.Point(177, 240)
        Me.lbl_TheNewHeat.Name = "lbl_TheNewHeat"
        Me.lbl_TheNewHeat.Size = New System.Drawing.Size(152, 13)
        Me.lbl_TheNewHeat.TabIndex = 11
        Me.lbl_TheNewHeat.Text = "The New position for the Heat:"
        '
        'cbox_TheNewHeatPos
        '
        Me.cbox_TheNewHeatPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_TheNewHeatPos.FormattingEnabled = True
        Me.cbox_TheNewHeatPos.Location = New System.Drawing.Point(343, 237)
        Me.cbox_TheNewHeatPos.Name = "cbox_TheNewHeatPos"
        Me.cbox_TheNewHeatPos.Size = New System.Drawing.Size(55, 21)
        Me.cbox_TheNewHeatPos.TabIndex = 1
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(416, 293)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(150, 43)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(58, 293)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(150, 43)
        Me.btn_OK.TabIndex = 2
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(27, 23)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(345, 31)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Move a Heat in a Session"
        '
        'frm_DrawMoveHeat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 371)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.lbl_TheNewHeat)
        Me.Controls.Add(Me.cbox_TheNewHeatPos)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_DrawMoveHeat"
        Me.Text = "DrawMoveHeat"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_TheNewHeat As System.Windows.Forms.Label
    Friend WithEvents cbox_TheNewHeatPos As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
End Class
