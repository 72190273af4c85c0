<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_gpMsgBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.rtbox_Message = New System.Windows.Forms.RichTextBox()
        Me.tbox_Caption = New System.Windows.Forms.TextBox()
        Me.pbox_Icon = New System.Windows.Forms.PictureBox()
        Me.btn_Yes = New System.Windows.Forms.Button()
        Me.btn_No = New System.Windows.Forms.Button()
        CType(Me.pbox_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(100, 352)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(50, 25)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(310, 352)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(50, 25)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'rtbox_Message
        '
        Me.rtbox_Message.Location = New System.Drawing.Point(64, 129)
        Me.rtbox_Message.Name = "rtbox_Message"
        Me.rtbox_Message.Size = New System.Drawing.Size(821, 176)
        Me.rtbox_Message.TabIndex = 3
        Me.rtbox_Message.Text = ""
        '
        'tbox_Caption
        '
        Me.tbox_Caption.Location = New System.Drawing.Point(185, 45)
        Me.tbox_Caption.Name = "tbox_Caption"
        Me.tbox_Caption.Size = New System.Drawing.Size(720, 20)
        Me.tbox_Caption.TabIndex = 4
        '
        'pbox_Icon
        '
        Me.pbox_Icon.Location = New System.Drawing.Point(50, 28)
        Me.pbox_Icon.Name = "pbox_Icon"
        Me.pbox_Icon.Size = New System.Drawing.Size(87, 75)
        Me.pbox_Icon.TabIndex = 5
        Me.pbox_Icon.TabStop = False
        '
        'btn_Yes
        '
        Me.btn_Yes.Location = New System.Drawing.Point(467, 352)
        Me.btn_Yes.Name = "btn_Yes"
        Me.btn_Yes.Size = New System.Drawing.Size(50, 25)
        Me.btn_Yes.TabIndex = 6
        Me.btn_Yes.Text = "Yes"
        Me.btn_Yes.UseVisualStyleBackColor = True
        '
        'btn_No
        '
        Me.btn_No.Location = New System.Drawing.Point(627, 352)
        Me.btn_No.Name = "btn_No"
        Me.btn_No.Size = New System.Drawing.Size(50, 25)
        Me.btn_No.TabIndex = 7
        Me.btn_No.Text = "No"
        Me.btn_No.UseVisualStyleBackColor = True
        '
        'frm_gpMsgBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1011, 450)
        Me.Controls.Add(Me.btn_No)
        Me.Controls.Add(Me.btn_Yes)
        Me.Controls.Add(Me.pbox_Icon)
        Me.Controls.Add(Me.tbox_Caption)
        Me.Controls.Add(Me.rtbox_Message)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_gpMsgBox"
        Me.Text = "gpMsgBox"
        CType(Me.pbox_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_OK As Button
    Friend WithEvents btn_Cancel As Button
    Friend WithEvents rtbox_Message As RichTextBox
    Friend WithEvents tbox_Caption As TextBox
    Friend WithEvents pbox_Icon As PictureBox
    Friend WithEvents btn_Yes As Button
    Friend WithEvents btn_No As Button
End Class
