<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CrashDialogue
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
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.lbl_Header = New System.Windows.Forms.Label()
        Me.lbl_Info6 = New System.Windows.Forms.LinkLabel()
        Me.lbl_Info1 = New System.Windows.Forms.Label()
        Me.lbl_Info2 = New System.Windows.Forms.Label()
        Me.lbl_Info3 = New System.Windows.Forms.Label()
        Me.lbl_Info4 = New System.Windows.Forms.Label()
        Me.lbl_Info5 = New System.Windows.Forms.Label()
        Me.lbl_Info7 = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(134, 299)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(298, 58)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'lbl_Header
        '
        Me.lbl_Header.AutoSize = True
        Me.lbl_Header.Location = New System.Drawing.Point(38, 28)
        Me.lbl_Header.Name = "lbl_Header"
        Me.lbl_Header.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Header.TabIndex = 2
        Me.lbl_Header.Text = "Header"
        '
        'lbl_Info6
        '
        Me.lbl_Info6.AutoSize = True
        Me.lbl_Info6.Location = New System.Drawing.Point(131, 220)
        Me.lbl_Info6.Name = "lbl_Info6"
        Me.lbl_Info6.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Info6.TabIndex = 3
        Me.lbl_Info6.TabStop = True
        Me.lbl_Info6.Text = "Email: support@helpdesk.example"
        '
        'lbl_Info1
        '
        Me.lbl_Info1.AutoSize = True
        Me.lbl_Info1.Location = New System.Drawing.Point(131, 82)
        Me.lbl_Info1.Name = "lbl_Info1"
        Me.lbl_Info1.Size = New System.Drawing.Size(350, 13)
        Me.lbl_Info1.TabIndex = 4
        Me.lbl_Info1.Text = "Unfortunately SyveVel has encountered a problem and needs to close."
        '
        'lbl_Info2
        '
        Me.lbl_Info2.AutoSize = True
        Me.lbl_Info2.Location = New System.Drawing.Point(131, 111)
        Me.lbl_Info2.Name = "lbl_Info2"
        Me.lbl_Info2.Size = New System.Drawing.Size(499, 13)
        Me.lbl_Info2.TabIndex = 5
        Me.lbl_Info2.Text = "The data related to this competition are safe. Please restart SyveVel again usin" & _
    "g the same competition."
        '
        'lbl_Info3
        '
        Me.lbl_Info3.AutoSize = True
        Me.lbl_Info3.Location = New System.Drawing.Point(131, 137)
        Me.lbl_Info3.Name = "lbl_Info3"
        Me.lbl_Info3.Size = New System.Drawing.Size(274, 13)
        Me.lbl_Info3.TabIndex = 6
        Me.lbl_Info3.Text = "We apologize for the inconvenience this may cause you."
        '
        'lbl_Info4
        '
        Me.lbl_Info4.AutoSize = True
        Me.lbl_Info4.Location = New System.Drawing.Point(131, 165)
        Me.lbl_Info4.Name = "lbl_Info4"
        Me.lbl_Info4.Size = New System.Drawing.Size(730, 13)
        Me.lbl_Info4.TabIndex = 7
        Me.lbl_Info4.Text = "Relevant information will be generated and uploaded to the SyveVel server. This " & _
    "will be used to prevent similar problems in future releases of SyveVel."
        '
        'lbl_Info5
        '
        Me.lbl_Info5.AutoSize = True
        Me.lbl_Info5.Location = New System.Drawing.Point(131, 193)
        Me.lbl_Info5.Name = "lbl_Info5"
        Me.lbl_Info5.Size = New System.Drawing.Size(258, 13)
        Me.lbl_Info5.TabIndex = 8
        Me.lbl_Info5.Text = "If the problem persists then please ask for assistance:"
        '
        'lbl_Info7
        '
        Me.lbl_Info7.AutoSize = True
        Me.lbl_Info7.Location = New System.Drawing.Point(131, 246)
        Me.lbl_Info7.Name = "lbl_Info7"
        Me.lbl_Info7.Size = New System.Drawing.Size(119, 13)
        Me.lbl_Info7.TabIndex = 9
        Me.lbl_Info7.Text = "Phone: +00 123 45 678"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(500, 299)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(298, 58)
        Me.btn_Cancel.TabIndex = 10
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_CrashDialogue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(928, 400)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_Info7)
        Me.Controls.Add(Me.lbl_Info5)
        Me.Controls.Add(Me.lbl_Info4)
        Me.Controls.Add(Me.lbl_Info3)
        Me.Controls.Add(Me.lbl_Info2)
        Me.Controls.Add(Me.lbl_Info1)
        Me.Controls.Add(Me.lbl_Info6)
        Me.Controls.Add(Me.lbl_Header)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_CrashDialogue"
        Me.Text = "frm_Debug"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_Header As System.Windows.Forms.Label
    Friend WithEvents lbl_Info6 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_Info1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Info2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Info3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Info4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Info5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Info7 As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
