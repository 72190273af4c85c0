<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PrtSesSum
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
        Me.chbox_UseNationalFlags = New System.Windows.Forms.CheckBox()
        Me.chbox_UseSeparateLines = New System.Windows.Forms.CheckBox()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chbox_UseNationalFlags
        '
        Me.chbox_UseNationalFlags.AutoSize = True
        Me.chbox_UseNationalFlags.Location = New System.Drawing.Point(61, 119)
        Me.chbox_UseNationalFlags.Name = "chbox_UseNationalFlags"
        Me.chbox_UseNationalFlags.Size = New System.Drawing.Size(117, 17)
        Me.chbox_UseNationalFlags.TabIndex = 10
        Me.chbox_UseNationalFlags.Text = "Print National Flags"
        Me.chbox_UseNationalFlags.UseVisualStyleBackColor = True
        '
        'chbox_UseSeparateLines
        '
        Me.chbox_UseSeparateLines.AutoSize = True
        Me.chbox_UseSeparateLines.Location = New System.Drawing.Point(32, 87)
        Me.chbox_UseSeparateLines.Name = "chbox_UseSeparateLines"
        Me.chbox_UseSeparateLines.Size = New System.Drawing.Size(214, 17)
        Me.chbox_UseSeparateLines.TabIndex = 9
        Me.chbox_UseSeparateLines.Text = "Print each riders name on separate lines"
        Me.chbox_UseSeparateLines.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(29, 31)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(303, 17)
        Me.lbl_Heading.TabIndex = 8
        Me.lbl_Heading.Text = "Print options for the Paper Score Sheets"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(480, 199)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(100, 54)
        Me.btn_Cancel.TabIndex = 12
        Me.btn_Cancel.Text = "Cancel Print"
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_OK.Location = New System.Drawing.Point(145, 199)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(187, 54)
        Me.btn_OK.TabIndex = 11
        Me.btn_OK.Text = "Print"
        '
        'frm_PrtSesSum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 309)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.chbox_UseNationalFlags)
        Me.Controls.Add(Me.chbox_UseSeparateLines)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_PrtSesSum"
        Me.Text = "PrtSesSum"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chbox_UseNationalFlags As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseSeparateLines As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
End Class
