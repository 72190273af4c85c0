<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MoveTPI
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
        Me.lbl_TheNewPos = New System.Windows.Forms.Label()
        Me.cbox_TheNewPos = New System.Windows.Forms.ComboBox()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Location = New System.Drawing.Point(24, 80)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.ReadOnly = True
        Me.rtbox_Info.Size = New System.Drawing.Size(744, 96)
        Me.rtbox_Info.TabIndex = 4
        Me.rtbox_Info.TabStop = False
        Me.rtbox_Info.Text = ""
        '
        'lbl_TheNewPos
        '
        Me.lbl_TheNewPos.AutoSize = True
        Me.lbl_TheNewPos.Location = New System.Drawing.Point(271, 240)
        Me.lbl_TheNewPos.Name = "lbl_TheNewPos"
        Me.lbl_TheNewPos.Size = New System.Drawing.Size(94, 13)
        Me.lbl_TheNewPos.TabIndex = 11
        Me.lbl_TheNewPos.Text = "The New Position:"
        '
        'cbox_TheNewPos
        '
        Me.cbox_TheNewPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_TheNewPos.FormattingEnabled = True
        Me.cbox_TheNewPos.Location = New System.Drawing.Point(387, 232)
        Me.cbox_TheNewPos.Name = "cbox_TheNewPos"
        Me.cbox_TheNewPos.Size = New System.Drawing.Size(95, 21)
        Me.cbox_TheNewPos.TabIndex = 1
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(523, 309)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(150, 43)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(126, 309)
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
        Me.lbl_Heading.Location = New System.Drawing.Point(30, 18)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(162, 31)
        Me.lbl_Heading.TabIndex = 12
        Me.lbl_Heading.Text = "Move a TPI"
        '
        'frm_MoveTPI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 388)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.lbl_TheNewPos)
        Me.Controls.Add(Me.cbox_TheNewPos)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_MoveTPI"
        Me.Text = "MoveTPI"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_TheNewPos As System.Windows.Forms.Label
    Friend WithEvents cbox_TheNewPos As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
End Class
