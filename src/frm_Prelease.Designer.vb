<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Prelease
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
        Me.tbox_Info4 = New System.Windows.Forms.TextBox()
        Me.tbox_Info5 = New System.Windows.Forms.TextBox()
        Me.tbox_Info3 = New System.Windows.Forms.TextBox()
        Me.tbox_Info2 = New System.Windows.Forms.TextBox()
        Me.tbox_Info1 = New System.Windows.Forms.TextBox()
        Me.tbox_Info6 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(25, 435)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(851, 44)
        Me.btn_OK.TabIndex = 5
        Me.btn_OK.Text = "press OK to continue"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'tbox_Info4
        '
        Me.tbox_Info4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbox_Info4.Location = New System.Drawing.Point(25, 198)
        Me.tbox_Info4.Multiline = True
        Me.tbox_Info4.Name = "tbox_Info4"
        Me.tbox_Info4.ReadOnly = True
        Me.tbox_Info4.Size = New System.Drawing.Size(851, 59)
        Me.tbox_Info4.TabIndex = 0
        Me.tbox_Info4.TabStop = False
        Me.tbox_Info4.Text = "tbox_Info4"
        '
        'tbox_Info5
        '
        Me.tbox_Info5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbox_Info5.Location = New System.Drawing.Point(25, 290)
        Me.tbox_Info5.Multiline = True
        Me.tbox_Info5.Name = "tbox_Info5"
        Me.tbox_Info5.ReadOnly = True
        Me.tbox_Info5.Size = New System.Drawing.Size(851, 58)
        Me.tbox_Info5.TabIndex = 6
        Me.tbox_Info5.TabStop = False
        Me.tbox_Info5.Text = "tbox_Info5"
        '
        'tbox_Info3
        '
        Me.tbox_Info3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbox_Info3.Location = New System.Drawing.Point(25, 142)
        Me.tbox_Info3.Name = "tbox_Info3"
        Me.tbox_Info3.ReadOnly = True
        Me.tbox_Info3.Size = New System.Drawing.Size(851, 20)
        Me.tbox_Info3.TabIndex = 0
        Me.tbox_Info3.TabStop = False
        Me.tbox_Info3.Text = "tbox_Info3"
        '
        'tbox_Info2
        '
        Me.tbox_Info2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbox_Info2.Location = New System.Drawing.Point(25, 88)
        Me.tbox_Info2.Name = "tbox_Info2"
        Me.tbox_Info2.ReadOnly = True
        Me.tbox_Info2.Size = New System.Drawing.Size(851, 20)
        Me.tbox_Info2.TabIndex = 0
        Me.tbox_Info2.TabStop = False
        Me.tbox_Info2.Text = "tbox_Info2"
        '
        'tbox_Info1
        '
        Me.tbox_Info1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbox_Info1.Location = New System.Drawing.Point(25, 37)
        Me.tbox_Info1.Name = "tbox_Info1"
        Me.tbox_Info1.ReadOnly = True
        Me.tbox_Info1.Size = New System.Drawing.Size(851, 20)
        Me.tbox_Info1.TabIndex = 0
        Me.tbox_Info1.TabStop = False
        Me.tbox_Info1.Text = "tbox_Info1"
        '
        'tbox_Info6
        '
        Me.tbox_Info6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbox_Info6.Location = New System.Drawing.Point(25, 381)
        Me.tbox_Info6.Name = "tbox_Info6"
        Me.tbox_Info6.ReadOnly = True
        Me.tbox_Info6.Size = New System.Drawing.Size(851, 20)
        Me.tbox_Info6.TabIndex = 7
        Me.tbox_Info6.TabStop = False
        Me.tbox_Info6.Text = "tbox_Info6"
        '
        'frm_Prelease
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(918, 504)
        Me.Controls.Add(Me.tbox_Info6)
        Me.Controls.Add(Me.tbox_Info1)
        Me.Controls.Add(Me.tbox_Info2)
        Me.Controls.Add(Me.tbox_Info3)
        Me.Controls.Add(Me.tbox_Info5)
        Me.Controls.Add(Me.tbox_Info4)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_Prelease"
        Me.Text = "Prelease"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents tbox_Info4 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info5 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info3 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info2 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info1 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info6 As System.Windows.Forms.TextBox
End Class
