<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SaveConfirm2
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
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.chbox_DisFutureSaveMsgs = New System.Windows.Forms.CheckBox()
        Me.lbl_LinkReadMore = New System.Windows.Forms.Label()
        Me.tbox_ReadMore = New System.Windows.Forms.TextBox()
        Me.lbl_InfoLine1 = New System.Windows.Forms.Label()
        Me.lbl_InfoLine3 = New System.Windows.Forms.Label()
        Me.lbl_InfoLine2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(100, 140)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "Yes"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(596, 167)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "No - Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'chbox_DisFutureSaveMsgs
        '
        Me.chbox_DisFutureSaveMsgs.AutoSize = True
        Me.chbox_DisFutureSaveMsgs.Location = New System.Drawing.Point(40, 211)
        Me.chbox_DisFutureSaveMsgs.Name = "chbox_DisFutureSaveMsgs"
        Me.chbox_DisFutureSaveMsgs.Size = New System.Drawing.Size(130, 17)
        Me.chbox_DisFutureSaveMsgs.TabIndex = 2
        Me.chbox_DisFutureSaveMsgs.Text = "Dis Future Save Msgs"
        Me.chbox_DisFutureSaveMsgs.UseVisualStyleBackColor = True
        '
        'lbl_LinkReadMore
        '
        Me.lbl_LinkReadMore.AutoSize = True
        Me.lbl_LinkReadMore.Location = New System.Drawing.Point(61, 241)
        Me.lbl_LinkReadMore.Name = "lbl_LinkReadMore"
        Me.lbl_LinkReadMore.Size = New System.Drawing.Size(68, 13)
        Me.lbl_LinkReadMore.TabIndex = 3
        Me.lbl_LinkReadMore.Text = "Read more..."
        '
        'tbox_ReadMore
        '
        Me.tbox_ReadMore.Location = New System.Drawing.Point(30, 272)
        Me.tbox_ReadMore.Multiline = True
        Me.tbox_ReadMore.Name = "tbox_ReadMore"
        Me.tbox_ReadMore.Size = New System.Drawing.Size(882, 178)
        Me.tbox_ReadMore.TabIndex = 4
        '
        'lbl_InfoLine1
        '
        Me.lbl_InfoLine1.AutoSize = True
        Me.lbl_InfoLine1.Location = New System.Drawing.Point(37, 28)
        Me.lbl_InfoLine1.Name = "lbl_InfoLine1"
        Me.lbl_InfoLine1.Size = New System.Drawing.Size(138, 13)
        Me.lbl_InfoLine1.TabIndex = 5
        Me.lbl_InfoLine1.Text = "Please Conform this Update"
        '
        'lbl_InfoLine3
        '
        Me.lbl_InfoLine3.AutoSize = True
        Me.lbl_InfoLine3.Location = New System.Drawing.Point(37, 98)
        Me.lbl_InfoLine3.Name = "lbl_InfoLine3"
        Me.lbl_InfoLine3.Size = New System.Drawing.Size(124, 13)
        Me.lbl_InfoLine3.TabIndex = 6
        Me.lbl_InfoLine3.Text = "Please read more info....."
        '
        'lbl_InfoLine2
        '
        Me.lbl_InfoLine2.AutoSize = True
        Me.lbl_InfoLine2.Location = New System.Drawing.Point(37, 64)
        Me.lbl_InfoLine2.Name = "lbl_InfoLine2"
        Me.lbl_InfoLine2.Size = New System.Drawing.Size(191, 13)
        Me.lbl_InfoLine2.TabIndex = 7
        Me.lbl_InfoLine2.Text = "(short description of the chage/update)"
        '
        'frm_SaveConfirm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 491)
        Me.Controls.Add(Me.lbl_InfoLine2)
        Me.Controls.Add(Me.lbl_InfoLine3)
        Me.Controls.Add(Me.lbl_InfoLine1)
        Me.Controls.Add(Me.tbox_ReadMore)
        Me.Controls.Add(Me.lbl_LinkReadMore)
        Me.Controls.Add(Me.chbox_DisFutureSaveMsgs)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_SaveConfirm2"
        Me.Text = "SaveConfirm2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents chbox_DisFutureSaveMsgs As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_LinkReadMore As System.Windows.Forms.Label
    Friend WithEvents tbox_ReadMore As System.Windows.Forms.TextBox
    Friend WithEvents lbl_InfoLine1 As System.Windows.Forms.Label
    Friend WithEvents lbl_InfoLine3 As System.Windows.Forms.Label
    Friend WithEvents lbl_InfoLine2 As System.Windows.Forms.Label
End Class
