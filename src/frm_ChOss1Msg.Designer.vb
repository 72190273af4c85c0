<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOss1Msg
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
        Me.lbl_Question = New System.Windows.Forms.Label()
        Me.lbl_Action = New System.Windows.Forms.Label()
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.tbox_Warnings = New System.Windows.Forms.TextBox()
        Me.tbox_Errors = New System.Windows.Forms.TextBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Yes = New System.Windows.Forms.Button()
        Me.btn_No = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Question
        '
        Me.lbl_Question.AutoSize = True
        Me.lbl_Question.Location = New System.Drawing.Point(34, 75)
        Me.lbl_Question.Name = "lbl_Question"
        Me.lbl_Question.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Question.TabIndex = 18
        Me.lbl_Question.Text = "lbl_Question"
        '
        'lbl_Action
        '
        Me.lbl_Action.AutoSize = True
        Me.lbl_Action.Location = New System.Drawing.Point(34, 62)
        Me.lbl_Action.Name = "lbl_Action"
        Me.lbl_Action.Size = New System.Drawing.Size(53, 13)
        Me.lbl_Action.TabIndex = 17
        Me.lbl_Action.Text = "lbl_Action"
        '
        'lbl_Info
        '
        Me.lbl_Info.AutoSize = True
        Me.lbl_Info.Location = New System.Drawing.Point(34, 49)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(41, 13)
        Me.lbl_Info.TabIndex = 16
        Me.lbl_Info.Text = "lbl_Info"
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(33, 19)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(104, 20)
        Me.lbl_Heading.TabIndex = 15
        Me.lbl_Heading.Text = "lbl_Heading"
        '
        'tbox_Warnings
        '
        Me.tbox_Warnings.Location = New System.Drawing.Point(12, 234)
        Me.tbox_Warnings.Multiline = True
        Me.tbox_Warnings.Name = "tbox_Warnings"
        Me.tbox_Warnings.Size = New System.Drawing.Size(641, 106)
        Me.tbox_Warnings.TabIndex = 12
        '
        'tbox_Errors
        '
        Me.tbox_Errors.Location = New System.Drawing.Point(12, 103)
        Me.tbox_Errors.Multiline = True
        Me.tbox_Errors.Name = "tbox_Errors"
        Me.tbox_Errors.Size = New System.Drawing.Size(641, 108)
        Me.tbox_Errors.TabIndex = 11
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(37, 386)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(82, 43)
        Me.btn_OK.TabIndex = 19
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Yes
        '
        Me.btn_Yes.Location = New System.Drawing.Point(227, 386)
        Me.btn_Yes.Name = "btn_Yes"
        Me.btn_Yes.Size = New System.Drawing.Size(82, 43)
        Me.btn_Yes.TabIndex = 20
        Me.btn_Yes.Text = "Yes"
        Me.btn_Yes.UseVisualStyleBackColor = True
        '
        'btn_No
        '
        Me.btn_No.Location = New System.Drawing.Point(422, 386)
        Me.btn_No.Name = "btn_No"
        Me.btn_No.Size = New System.Drawing.Size(82, 43)
        Me.btn_No.TabIndex = 21
        Me.btn_No.Text = "No"
        Me.btn_No.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(602, 386)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(82, 43)
        Me.btn_Cancel.TabIndex = 22
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_ChOss1Msg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 477)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_No)
        Me.Controls.Add(Me.btn_Yes)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_Question)
        Me.Controls.Add(Me.lbl_Action)
        Me.Controls.Add(Me.lbl_Info)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.tbox_Warnings)
        Me.Controls.Add(Me.tbox_Errors)
        Me.Name = "frm_ChOss1Msg"
        Me.Text = "frm_ChOss1Msg"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Question As System.Windows.Forms.Label
    Friend WithEvents lbl_Action As System.Windows.Forms.Label
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents tbox_Warnings As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Errors As System.Windows.Forms.TextBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Yes As System.Windows.Forms.Button
    Friend WithEvents btn_No As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
