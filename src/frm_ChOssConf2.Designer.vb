<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOssConf2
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
        Me.lbl_InfoLine3 = New System.Windows.Forms.Label
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.tbox_ReadMore = New System.Windows.Forms.TextBox
        Me.lbl_LinkReadMore = New System.Windows.Forms.Label
        Me.chbox_DisFutureSaveMsgs = New System.Windows.Forms.CheckBox
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_OkCancel = New System.Windows.Forms.Label
        Me.lbl_Proceed = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbl_InfoLine3
        '
        Me.lbl_InfoLine3.AutoSize = True
        Me.lbl_InfoLine3.Location = New System.Drawing.Point(43, 401)
        Me.lbl_InfoLine3.Name = "lbl_InfoLine3"
        Me.lbl_InfoLine3.Size = New System.Drawing.Size(124, 13)
        Me.lbl_InfoLine3.TabIndex = 12
        Me.lbl_InfoLine3.Text = "Please read more info....."
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(34, 27)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(151, 13)
        Me.lbl_Heading.TabIndex = 11
        Me.lbl_Heading.Text = "Please Conform this Correction"
        '
        'tbox_ReadMore
        '
        Me.tbox_ReadMore.Location = New System.Drawing.Point(46, 495)
        Me.tbox_ReadMore.Multiline = True
        Me.tbox_ReadMore.Name = "tbox_ReadMore"
        Me.tbox_ReadMore.Size = New System.Drawing.Size(882, 178)
        Me.tbox_ReadMore.TabIndex = 10
        '
        'lbl_LinkReadMore
        '
        Me.lbl_LinkReadMore.AutoSize = True
        Me.lbl_LinkReadMore.Location = New System.Drawing.Point(67, 470)
        Me.lbl_LinkReadMore.Name = "lbl_LinkReadMore"
        Me.lbl_LinkReadMore.Size = New System.Drawing.Size(68, 13)
        Me.lbl_LinkReadMore.TabIndex = 9
        Me.lbl_LinkReadMore.Text = "Read more..."
        '
        'chbox_DisFutureSaveMsgs
        '
        Me.chbox_DisFutureSaveMsgs.AutoSize = True
        Me.chbox_DisFutureSaveMsgs.Location = New System.Drawing.Point(46, 440)
        Me.chbox_DisFutureSaveMsgs.Name = "chbox_DisFutureSaveMsgs"
        Me.chbox_DisFutureSaveMsgs.Size = New System.Drawing.Size(130, 17)
        Me.chbox_DisFutureSaveMsgs.TabIndex = 8
        Me.chbox_DisFutureSaveMsgs.Text = "Dis Future Save Msgs"
        Me.chbox_DisFutureSaveMsgs.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(55, 333)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(86, 37)
        Me.btn_OK.TabIndex = 13
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(479, 342)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(86, 37)
        Me.btn_Cancel.TabIndex = 14
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_OkCancel
        '
        Me.lbl_OkCancel.AutoSize = True
        Me.lbl_OkCancel.Location = New System.Drawing.Point(43, 304)
        Me.lbl_OkCancel.Name = "lbl_OkCancel"
        Me.lbl_OkCancel.Size = New System.Drawing.Size(210, 13)
        Me.lbl_OkCancel.TabIndex = 15
        Me.lbl_OkCancel.Text = "To confirm press OK. Press Cancel to abort"
        '
        'lbl_Proceed
        '
        Me.lbl_Proceed.AutoSize = True
        Me.lbl_Proceed.Location = New System.Drawing.Point(43, 271)
        Me.lbl_Proceed.Name = "lbl_Proceed"
        Me.lbl_Proceed.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Proceed.TabIndex = 16
        Me.lbl_Proceed.Text = "Do you want to proceed with this action?"
        '
        'frm_ChOssConf2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(963, 706)
        Me.Controls.Add(Me.lbl_Proceed)
        Me.Controls.Add(Me.lbl_OkCancel)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_InfoLine3)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.tbox_ReadMore)
        Me.Controls.Add(Me.lbl_LinkReadMore)
        Me.Controls.Add(Me.chbox_DisFutureSaveMsgs)
        Me.Name = "frm_ChOssConf2"
        Me.Text = "ChOssConf2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_InfoLine3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents tbox_ReadMore As System.Windows.Forms.TextBox
    Friend WithEvents lbl_LinkReadMore As System.Windows.Forms.Label
    Friend WithEvents chbox_DisFutureSaveMsgs As System.Windows.Forms.CheckBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_OkCancel As System.Windows.Forms.Label
    Friend WithEvents lbl_Proceed As System.Windows.Forms.Label
End Class
