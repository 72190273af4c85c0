<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOssConf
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
        Me.btn_OK = New System.Windows.Forms.Button
        Me.chbox_DisableConfirmation = New System.Windows.Forms.CheckBox
        Me.lbl_Message = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(435, 36)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'chbox_DisableConfirmation
        '
        Me.chbox_DisableConfirmation.Location = New System.Drawing.Point(48, 107)
        Me.chbox_DisableConfirmation.Name = "chbox_DisableConfirmation"
        Me.chbox_DisableConfirmation.Size = New System.Drawing.Size(266, 60)
        Me.chbox_DisableConfirmation.TabIndex = 1
        Me.chbox_DisableConfirmation.Text = "Hide these confirmation promps."
        Me.chbox_DisableConfirmation.UseVisualStyleBackColor = True
        '
        'lbl_Message
        '
        Me.lbl_Message.AutoSize = True
        Me.lbl_Message.Location = New System.Drawing.Point(45, 46)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Message.TabIndex = 3
        Me.lbl_Message.Text = "Message"
        '
        'frm_ChOssConf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 165)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Message)
        Me.Controls.Add(Me.chbox_DisableConfirmation)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_ChOssConf"
        Me.Text = "ChOssConf"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents chbox_DisableConfirmation As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
End Class
