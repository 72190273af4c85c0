<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AnalyseDraw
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
        Me.rtbox_AddInfoR1ThreeTimes = New System.Windows.Forms.RichTextBox
        Me.rtbox_AddInfoR1Twice = New System.Windows.Forms.RichTextBox
        Me.rtbox_AddInfoR2Twice = New System.Windows.Forms.RichTextBox
        Me.lbl_AddInfoR1Twice = New System.Windows.Forms.Label
        Me.lbl_AddInfoR2Twice = New System.Windows.Forms.Label
        Me.rtbox_AddInfoR2ThreeTimes = New System.Windows.Forms.RichTextBox
        Me.lbl_AddInfoR1ThreeTimes = New System.Windows.Forms.Label
        Me.lbl_AddInfoR2ThreeTimes = New System.Windows.Forms.Label
        Me.lbl_AddInfoR2FourTimes = New System.Windows.Forms.Label
        Me.rtbox_AddInfoR1FourTimes = New System.Windows.Forms.RichTextBox
        Me.lbl_AddInfoR1FourTimes = New System.Windows.Forms.Label
        Me.rtbox_AddInfoR2FourTimes = New System.Windows.Forms.RichTextBox
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_PrintAnalyze = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'rtbox_AddInfoR1ThreeTimes
        '
        Me.rtbox_AddInfoR1ThreeTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_AddInfoR1ThreeTimes.Location = New System.Drawing.Point(78, 137)
        Me.rtbox_AddInfoR1ThreeTimes.Name = "rtbox_AddInfoR1ThreeTimes"
        Me.rtbox_AddInfoR1ThreeTimes.Size = New System.Drawing.Size(171, 30)
        Me.rtbox_AddInfoR1ThreeTimes.TabIndex = 65
        Me.rtbox_AddInfoR1ThreeTimes.Text = ""
        Me.rtbox_AddInfoR1ThreeTimes.Visible = False
        '
        'rtbox_AddInfoR1Twice
        '
        Me.rtbox_AddInfoR1Twice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_AddInfoR1Twice.Location = New System.Drawing.Point(78, 58)
        Me.rtbox_AddInfoR1Twice.Name = "rtbox_AddInfoR1Twice"
        Me.rtbox_AddInfoR1Twice.Size = New System.Drawing.Size(171, 30)
        Me.rtbox_AddInfoR1Twice.TabIndex = 61
        Me.rtbox_AddInfoR1Twice.Text = ""
        Me.rtbox_AddInfoR1Twice.Visible = False
        '
        'rtbox_AddInfoR2Twice
        '
        Me.rtbox_AddInfoR2Twice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_AddInfoR2Twice.Location = New System.Drawing.Point(343, 183)
        Me.rtbox_AddInfoR2Twice.Name = "rtbox_AddInfoR2Twice"
        Me.rtbox_AddInfoR2Twice.Size = New System.Drawing.Size(171, 30)
        Me.rtbox_AddInfoR2Twice.TabIndex = 62
        Me.rtbox_AddInfoR2Twice.Text = ""
        Me.rtbox_AddInfoR2Twice.Visible = False
        '
        'lbl_AddInfoR1Twice
        '
        Me.lbl_AddInfoR1Twice.AutoSize = True
        Me.lbl_AddInfoR1Twice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AddInfoR1Twice.Location = New System.Drawing.Point(75, 26)
        Me.lbl_AddInfoR1Twice.Name = "lbl_AddInfoR1Twice"
        Me.lbl_AddInfoR1Twice.Size = New System.Drawing.Size(47, 16)
        Me.lbl_AddInfoR1Twice.TabIndex = 63
        Me.lbl_AddInfoR1Twice.Text = "Label"
        Me.lbl_AddInfoR1Twice.Visible = False
        '
        'lbl_AddInfoR2Twice
        '
        Me.lbl_AddInfoR2Twice.AutoSize = True
        Me.lbl_AddInfoR2Twice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AddInfoR2Twice.Location = New System.Drawing.Point(340, 156)
        Me.lbl_AddInfoR2Twice.Name = "lbl_AddInfoR2Twice"
        Me.lbl_AddInfoR2Twice.Size = New System.Drawing.Size(47, 16)
        Me.lbl_AddInfoR2Twice.TabIndex = 64
        Me.lbl_AddInfoR2Twice.Text = "Label"
        Me.lbl_AddInfoR2Twice.Visible = False
        '
        'rtbox_AddInfoR2ThreeTimes
        '
        Me.rtbox_AddInfoR2ThreeTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_AddInfoR2ThreeTimes.Location = New System.Drawing.Point(343, 269)
        Me.rtbox_AddInfoR2ThreeTimes.Name = "rtbox_AddInfoR2ThreeTimes"
        Me.rtbox_AddInfoR2ThreeTimes.Size = New System.Drawing.Size(171, 30)
        Me.rtbox_AddInfoR2ThreeTimes.TabIndex = 66
        Me.rtbox_AddInfoR2ThreeTimes.Text = ""
        Me.rtbox_AddInfoR2ThreeTimes.Visible = False
        '
        'lbl_AddInfoR1ThreeTimes
        '
        Me.lbl_AddInfoR1ThreeTimes.AutoSize = True
        Me.lbl_AddInfoR1ThreeTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AddInfoR1ThreeTimes.Location = New System.Drawing.Point(75, 105)
        Me.lbl_AddInfoR1ThreeTimes.Name = "lbl_AddInfoR1ThreeTimes"
        Me.lbl_AddInfoR1ThreeTimes.Size = New System.Drawing.Size(47, 16)
        Me.lbl_AddInfoR1ThreeTimes.TabIndex = 67
        Me.lbl_AddInfoR1ThreeTimes.Text = "Label"
        Me.lbl_AddInfoR1ThreeTimes.Visible = False
        '
        'lbl_AddInfoR2ThreeTimes
        '
        Me.lbl_AddInfoR2ThreeTimes.AutoSize = True
        Me.lbl_AddInfoR2ThreeTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AddInfoR2ThreeTimes.Location = New System.Drawing.Point(340, 242)
        Me.lbl_AddInfoR2ThreeTimes.Name = "lbl_AddInfoR2ThreeTimes"
        Me.lbl_AddInfoR2ThreeTimes.Size = New System.Drawing.Size(47, 16)
        Me.lbl_AddInfoR2ThreeTimes.TabIndex = 68
        Me.lbl_AddInfoR2ThreeTimes.Text = "Label"
        Me.lbl_AddInfoR2ThreeTimes.Visible = False
        '
        'lbl_AddInfoR2FourTimes
        '
        Me.lbl_AddInfoR2FourTimes.AutoSize = True
        Me.lbl_AddInfoR2FourTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AddInfoR2FourTimes.Location = New System.Drawing.Point(340, 334)
        Me.lbl_AddInfoR2FourTimes.Name = "lbl_AddInfoR2FourTimes"
        Me.lbl_AddInfoR2FourTimes.Size = New System.Drawing.Size(47, 16)
        Me.lbl_AddInfoR2FourTimes.TabIndex = 72
        Me.lbl_AddInfoR2FourTimes.Text = "Label"
        Me.lbl_AddInfoR2FourTimes.Visible = False
        '
        'rtbox_AddInfoR1FourTimes
        '
        Me.rtbox_AddInfoR1FourTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_AddInfoR1FourTimes.Location = New System.Drawing.Point(78, 215)
        Me.rtbox_AddInfoR1FourTimes.Name = "rtbox_AddInfoR1FourTimes"
        Me.rtbox_AddInfoR1FourTimes.Size = New System.Drawing.Size(171, 30)
        Me.rtbox_AddInfoR1FourTimes.TabIndex = 69
        Me.rtbox_AddInfoR1FourTimes.Text = ""
        Me.rtbox_AddInfoR1FourTimes.Visible = False
        '
        'lbl_AddInfoR1FourTimes
        '
        Me.lbl_AddInfoR1FourTimes.AutoSize = True
        Me.lbl_AddInfoR1FourTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AddInfoR1FourTimes.Location = New System.Drawing.Point(75, 183)
        Me.lbl_AddInfoR1FourTimes.Name = "lbl_AddInfoR1FourTimes"
        Me.lbl_AddInfoR1FourTimes.Size = New System.Drawing.Size(47, 16)
        Me.lbl_AddInfoR1FourTimes.TabIndex = 71
        Me.lbl_AddInfoR1FourTimes.Text = "Label"
        Me.lbl_AddInfoR1FourTimes.Visible = False
        '
        'rtbox_AddInfoR2FourTimes
        '
        Me.rtbox_AddInfoR2FourTimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_AddInfoR2FourTimes.Location = New System.Drawing.Point(343, 361)
        Me.rtbox_AddInfoR2FourTimes.Name = "rtbox_AddInfoR2FourTimes"
        Me.rtbox_AddInfoR2FourTimes.Size = New System.Drawing.Size(171, 30)
        Me.rtbox_AddInfoR2FourTimes.TabIndex = 70
        Me.rtbox_AddInfoR2FourTimes.Text = ""
        Me.rtbox_AddInfoR2FourTimes.Visible = False
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(388, 27)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(94, 13)
        Me.lbl_Heading.TabIndex = 73
        Me.lbl_Heading.Text = "The Draw Analyse"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(618, 22)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(75, 23)
        Me.btn_Close.TabIndex = 74
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_PrintAnalyze
        '
        Me.btn_PrintAnalyze.Location = New System.Drawing.Point(618, 65)
        Me.btn_PrintAnalyze.Name = "btn_PrintAnalyze"
        Me.btn_PrintAnalyze.Size = New System.Drawing.Size(75, 23)
        Me.btn_PrintAnalyze.TabIndex = 75
        Me.btn_PrintAnalyze.Text = "Print"
        Me.btn_PrintAnalyze.UseVisualStyleBackColor = True
        '
        'frm_AnalyseDraw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(719, 483)
        Me.Controls.Add(Me.btn_PrintAnalyze)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.rtbox_AddInfoR1ThreeTimes)
        Me.Controls.Add(Me.rtbox_AddInfoR1Twice)
        Me.Controls.Add(Me.rtbox_AddInfoR2Twice)
        Me.Controls.Add(Me.lbl_AddInfoR1Twice)
        Me.Controls.Add(Me.lbl_AddInfoR2Twice)
        Me.Controls.Add(Me.rtbox_AddInfoR2ThreeTimes)
        Me.Controls.Add(Me.lbl_AddInfoR1ThreeTimes)
        Me.Controls.Add(Me.lbl_AddInfoR2ThreeTimes)
        Me.Controls.Add(Me.lbl_AddInfoR2FourTimes)
        Me.Controls.Add(Me.rtbox_AddInfoR1FourTimes)
        Me.Controls.Add(Me.lbl_AddInfoR1FourTimes)
        Me.Controls.Add(Me.rtbox_AddInfoR2FourTimes)
        Me.Name = "frm_AnalyseDraw"
        Me.Text = "AnalyseDraw"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbox_AddInfoR1ThreeTimes As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbox_AddInfoR1Twice As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbox_AddInfoR2Twice As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_AddInfoR1Twice As System.Windows.Forms.Label
    Friend WithEvents lbl_AddInfoR2Twice As System.Windows.Forms.Label
    Friend WithEvents rtbox_AddInfoR2ThreeTimes As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_AddInfoR1ThreeTimes As System.Windows.Forms.Label
    Friend WithEvents lbl_AddInfoR2ThreeTimes As System.Windows.Forms.Label
    Friend WithEvents lbl_AddInfoR2FourTimes As System.Windows.Forms.Label
    Friend WithEvents rtbox_AddInfoR1FourTimes As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_AddInfoR1FourTimes As System.Windows.Forms.Label
    Friend WithEvents rtbox_AddInfoR2FourTimes As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_PrintAnalyze As System.Windows.Forms.Button
End Class
