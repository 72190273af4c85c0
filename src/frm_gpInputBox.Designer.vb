<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_gpInputBox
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
        Me.pbox_Icon = New System.Windows.Forms.PictureBox()
        Me.tbox_Caption = New System.Windows.Forms.TextBox()
        Me.rtbox_Message = New System.Windows.Forms.RichTextBox()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.tbox_UserResponce = New System.Windows.Forms.TextBox()
        CType(Me.pbox_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbox_Icon
        '
        Me.pbox_Icon.Location = New System.Drawing.Point(27, 29)
        Me.pbox_Icon.Name = "pbox_Icon"
        Me.pbox_Icon.Size = New System.Drawing.Size(87, 75)
        Me.pbox_Icon.TabIndex = 12
        Me.pbox_Icon.TabStop = False
        '
        'tbox_Caption
        '
        Me.tbox_Caption.Location = New System.Drawing.Point(162, 46)
        Me.tbox_Caption.Name = "tbox_Caption"
        Me.tbox_Caption.Size = New System.Drawing.Size(720, 20)
        Me.tbox_Caption.TabIndex = 11
        '
        'rtbox_Message
        '
        Me.rtbox_Message.Location = New System.Drawing.Point(41, 130)
        Me.rtbox_Message.Name = "rtbox_Message"
        Me.rtbox_Message.Size = New System.Drawing.Size(821, 176)
        Me.rtbox_Message.TabIndex = 10
        Me.rtbox_Message.Text = ""
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(398, 390)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(50, 25)
        Me.btn_Cancel.TabIndex = 9
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(188, 390)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(50, 25)
        Me.btn_OK.TabIndex = 8
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'tbox_UserResponce
        '
        Me.tbox_UserResponce.Location = New System.Drawing.Point(162, 327)
        Me.tbox_UserResponce.Name = "tbox_UserResponce"
        Me.tbox_UserResponce.Size = New System.Drawing.Size(580, 20)
        Me.tbox_UserResponce.TabIndex = 13
        '
        'frm_gpInputBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 427)
        Me.Controls.Add(Me.tbox_UserResponce)
        Me.Controls.Add(Me.pbox_Icon)
        Me.Controls.Add(Me.tbox_Caption)
        Me.Controls.Add(Me.rtbox_Message)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_gpInputBox"
        Me.Text = "gpInputBox"
        CType(Me.pbox_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbox_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents tbox_Caption As System.Windows.Forms.TextBox
    Friend WithEvents rtbox_Message As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents tbox_UserResponce As System.Windows.Forms.TextBox
End Class
