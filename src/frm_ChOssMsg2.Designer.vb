<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOssMsg2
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
        Me.rtbox_MsgText = New System.Windows.Forms.RichTextBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.chbox_Approved = New System.Windows.Forms.CheckBox()
        Me.lbl_Warning = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rtbox_MsgText
        '
        Me.rtbox_MsgText.Location = New System.Drawing.Point(29, 87)
        Me.rtbox_MsgText.Name = "rtbox_MsgText"
        Me.rtbox_MsgText.Size = New System.Drawing.Size(1020, 272)
        Me.rtbox_MsgText.TabIndex = 0
        Me.rtbox_MsgText.Text = ""
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(348, 406)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(187, 54)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(717, 406)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(187, 54)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'chbox_Approved
        '
        Me.chbox_Approved.AutoSize = True
        Me.chbox_Approved.Location = New System.Drawing.Point(116, 426)
        Me.chbox_Approved.Name = "chbox_Approved"
        Me.chbox_Approved.Size = New System.Drawing.Size(107, 17)
        Me.chbox_Approved.TabIndex = 3
        Me.chbox_Approved.Text = "I intend to do this"
        Me.chbox_Approved.UseVisualStyleBackColor = True
        '
        'lbl_Warning
        '
        Me.lbl_Warning.AutoSize = True
        Me.lbl_Warning.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Warning.Location = New System.Drawing.Point(26, 28)
        Me.lbl_Warning.Name = "lbl_Warning"
        Me.lbl_Warning.Size = New System.Drawing.Size(121, 31)
        Me.lbl_Warning.TabIndex = 4
        Me.lbl_Warning.Text = "Warning"
        '
        'frm_ChOssMsg2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1073, 499)
        Me.Controls.Add(Me.lbl_Warning)
        Me.Controls.Add(Me.chbox_Approved)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.rtbox_MsgText)
        Me.Name = "frm_ChOssMsg2"
        Me.Text = "ChOssMsg2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rtbox_MsgText As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents chbox_Approved As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Warning As System.Windows.Forms.Label
End Class
