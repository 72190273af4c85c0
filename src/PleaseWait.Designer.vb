<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PleaseWait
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
        Me.lbl_Dummy = New System.Windows.Forms.Label
        Me.lbl_Msg1 = New System.Windows.Forms.Label
        Me.lbl_Msg2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbl_Dummy
        '
        Me.lbl_Dummy.AutoSize = True
        Me.lbl_Dummy.Location = New System.Drawing.Point(468, 42)
        Me.lbl_Dummy.Name = "lbl_Dummy"
        Me.lbl_Dummy.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Dummy.TabIndex = 5
        '
        'lbl_Msg1
        '
        Me.lbl_Msg1.AutoSize = True
        Me.lbl_Msg1.Location = New System.Drawing.Point(106, 42)
        Me.lbl_Msg1.Name = "lbl_Msg1"
        Me.lbl_Msg1.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Msg1.TabIndex = 6
        Me.lbl_Msg1.Text = "Operation in progress ......"
        '
        'lbl_Msg2
        '
        Me.lbl_Msg2.AutoSize = True
        Me.lbl_Msg2.Location = New System.Drawing.Point(409, 55)
        Me.lbl_Msg2.Name = "lbl_Msg2"
        Me.lbl_Msg2.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Msg2.TabIndex = 7
        Me.lbl_Msg2.Text = "Operation in progress ......"
        '
        'PleaseWait
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 145)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Msg2)
        Me.Controls.Add(Me.lbl_Msg1)
        Me.Controls.Add(Me.lbl_Dummy)
        Me.Name = "PleaseWait"
        Me.Text = "PleaseWait"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Dummy As System.Windows.Forms.Label
    Friend WithEvents lbl_Msg1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Msg2 As System.Windows.Forms.Label
End Class
