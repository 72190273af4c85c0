<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03TPIb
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
        Me.rbtn_Both = New System.Windows.Forms.RadioButton()
        Me.rbtn_1stRider = New System.Windows.Forms.RadioButton()
        Me.rbtn_2ndRider = New System.Windows.Forms.RadioButton()
        Me.lbl_Question = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'rbtn_Both
        '
        Me.rbtn_Both.AutoSize = True
        Me.rbtn_Both.Location = New System.Drawing.Point(121, 227)
        Me.rbtn_Both.Name = "rbtn_Both"
        Me.rbtn_Both.Size = New System.Drawing.Size(80, 17)
        Me.rbtn_Both.TabIndex = 0
        Me.rbtn_Both.TabStop = True
        Me.rbtn_Both.Text = "Both Riders"
        Me.rbtn_Both.UseVisualStyleBackColor = True
        '
        'rbtn_1stRider
        '
        Me.rbtn_1stRider.AutoSize = True
        Me.rbtn_1stRider.Location = New System.Drawing.Point(291, 227)
        Me.rbtn_1stRider.Name = "rbtn_1stRider"
        Me.rbtn_1stRider.Size = New System.Drawing.Size(89, 17)
        Me.rbtn_1stRider.TabIndex = 1
        Me.rbtn_1stRider.TabStop = True
        Me.rbtn_1stRider.Text = "1st Rider only"
        Me.rbtn_1stRider.UseVisualStyleBackColor = True
        '
        'rbtn_2ndRider
        '
        Me.rbtn_2ndRider.AutoSize = True
        Me.rbtn_2ndRider.Location = New System.Drawing.Point(485, 227)
        Me.rbtn_2ndRider.Name = "rbtn_2ndRider"
        Me.rbtn_2ndRider.Size = New System.Drawing.Size(93, 17)
        Me.rbtn_2ndRider.TabIndex = 2
        Me.rbtn_2ndRider.TabStop = True
        Me.rbtn_2ndRider.Text = "2nd Rider only"
        Me.rbtn_2ndRider.UseVisualStyleBackColor = True
        '
        'lbl_Question
        '
        Me.lbl_Question.AutoSize = True
        Me.lbl_Question.Location = New System.Drawing.Point(66, 84)
        Me.lbl_Question.Name = "lbl_Question"
        Me.lbl_Question.Size = New System.Drawing.Size(164, 13)
        Me.lbl_Question.TabIndex = 3
        Me.lbl_Question.Text = "Which ridre(s) will have this Flag?"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(610, 23)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 63)
        Me.btn_OK.TabIndex = 4
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(54, 23)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(149, 13)
        Me.lbl_Heading.TabIndex = 5
        Me.lbl_Heading.Text = "which Rider will have this Flag"
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Location = New System.Drawing.Point(47, 115)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.Size = New System.Drawing.Size(638, 81)
        Me.rtbox_Info.TabIndex = 6
        Me.rtbox_Info.Text = ""
        '
        'frm_03TPIb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 317)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_Question)
        Me.Controls.Add(Me.rbtn_2ndRider)
        Me.Controls.Add(Me.rbtn_1stRider)
        Me.Controls.Add(Me.rbtn_Both)
        Me.Name = "frm_03TPIb"
        Me.Text = "Assign Flags"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbtn_Both As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_1stRider As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_2ndRider As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Question As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
End Class
