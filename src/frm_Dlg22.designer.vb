<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Dlg22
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
        Me.btn_No = New System.Windows.Forms.Button()
        Me.btn_Yes = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_No
        '
        Me.btn_No.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_No.Location = New System.Drawing.Point(366, 378)
        Me.btn_No.Name = "btn_No"
        Me.btn_No.Size = New System.Drawing.Size(187, 58)
        Me.btn_No.TabIndex = 38
        Me.btn_No.Text = "Exit without Saving"
        Me.btn_No.UseVisualStyleBackColor = True
        '
        'btn_Yes
        '
        Me.btn_Yes.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Yes.Location = New System.Drawing.Point(121, 378)
        Me.btn_Yes.Name = "btn_Yes"
        Me.btn_Yes.Size = New System.Drawing.Size(167, 58)
        Me.btn_Yes.TabIndex = 37
        Me.btn_Yes.Text = "View Competitions"
        Me.btn_Yes.UseVisualStyleBackColor = True
        '
        'frm_Dlg22
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(675, 479)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_No)
        Me.Controls.Add(Me.btn_Yes)
        Me.Name = "frm_Dlg22"
        Me.Text = "frm_Dlg22"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_No As System.Windows.Forms.Button
    Friend WithEvents btn_Yes As System.Windows.Forms.Button
End Class
