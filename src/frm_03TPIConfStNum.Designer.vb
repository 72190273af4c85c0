<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03TPIConfStNum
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
        Me.btn_CancelClose = New System.Windows.Forms.Button
        Me.btn_SaveClose = New System.Windows.Forms.Button
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.cbox_StartNumStart = New System.Windows.Forms.ComboBox
        Me.rtbox_UserInfo = New System.Windows.Forms.RichTextBox
        Me.lbl_StartNumStart = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btn_CancelClose
        '
        Me.btn_CancelClose.Location = New System.Drawing.Point(828, 109)
        Me.btn_CancelClose.Name = "btn_CancelClose"
        Me.btn_CancelClose.Size = New System.Drawing.Size(190, 50)
        Me.btn_CancelClose.TabIndex = 59
        Me.btn_CancelClose.Text = "Cancel && Close"
        Me.btn_CancelClose.UseVisualStyleBackColor = True
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(828, 38)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(190, 50)
        Me.btn_SaveClose.TabIndex = 58
        Me.btn_SaveClose.Text = "Save && Close"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(50, 26)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Heading.TabIndex = 60
        Me.lbl_Heading.Text = "Heading"
        '
        'cbox_StartNumStart
        '
        Me.cbox_StartNumStart.FormattingEnabled = True
        Me.cbox_StartNumStart.Location = New System.Drawing.Point(828, 208)
        Me.cbox_StartNumStart.Name = "cbox_StartNumStart"
        Me.cbox_StartNumStart.Size = New System.Drawing.Size(50, 21)
        Me.cbox_StartNumStart.TabIndex = 61
        '
        'rtbox_UserInfo
        '
        Me.rtbox_UserInfo.Location = New System.Drawing.Point(35, 93)
        Me.rtbox_UserInfo.Name = "rtbox_UserInfo"
        Me.rtbox_UserInfo.Size = New System.Drawing.Size(752, 96)
        Me.rtbox_UserInfo.TabIndex = 62
        Me.rtbox_UserInfo.Text = ""
        '
        'lbl_StartNumStart
        '
        Me.lbl_StartNumStart.AutoSize = True
        Me.lbl_StartNumStart.Location = New System.Drawing.Point(825, 192)
        Me.lbl_StartNumStart.Name = "lbl_StartNumStart"
        Me.lbl_StartNumStart.Size = New System.Drawing.Size(95, 13)
        Me.lbl_StartNumStart.TabIndex = 63
        Me.lbl_StartNumStart.Text = "First StartNumStart"
        '
        'frm_03TPIConfStNum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1040, 286)
        Me.Controls.Add(Me.lbl_StartNumStart)
        Me.Controls.Add(Me.rtbox_UserInfo)
        Me.Controls.Add(Me.cbox_StartNumStart)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_CancelClose)
        Me.Controls.Add(Me.btn_SaveClose)
        Me.Name = "frm_03TPIConfStNum"
        Me.Text = "Configure Start Numbers"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_CancelClose As System.Windows.Forms.Button
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents cbox_StartNumStart As System.Windows.Forms.ComboBox
    Friend WithEvents rtbox_UserInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_StartNumStart As System.Windows.Forms.Label
End Class
