<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Flags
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
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.lbl_InfoText = New System.Windows.Forms.Label
        Me.pnl_Flags = New System.Windows.Forms.Panel
        Me.lbl_MembersOfIMGA = New System.Windows.Forms.Label
        Me.lbl_NonMembersOfIMGA = New System.Windows.Forms.Label
        Me.pnl_Flags.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(985, 30)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(103, 71)
        Me.btn_Cancel.TabIndex = 0
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(53, 30)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(74, 13)
        Me.lbl_Heading.TabIndex = 1
        Me.lbl_Heading.Text = "National Flags"
        '
        'lbl_InfoText
        '
        Me.lbl_InfoText.AutoSize = True
        Me.lbl_InfoText.Location = New System.Drawing.Point(53, 69)
        Me.lbl_InfoText.Name = "lbl_InfoText"
        Me.lbl_InfoText.Size = New System.Drawing.Size(270, 13)
        Me.lbl_InfoText.TabIndex = 2
        Me.lbl_InfoText.Text = "Please select a Nationmal Føag belov by clikcking on it."
        '
        'pnl_Flags
        '
        Me.pnl_Flags.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Flags.Controls.Add(Me.lbl_NonMembersOfIMGA)
        Me.pnl_Flags.Controls.Add(Me.lbl_MembersOfIMGA)
        Me.pnl_Flags.Location = New System.Drawing.Point(3, 107)
        Me.pnl_Flags.Name = "pnl_Flags"
        Me.pnl_Flags.Size = New System.Drawing.Size(1176, 581)
        Me.pnl_Flags.TabIndex = 3
        '
        'lbl_MembersOfIMGA
        '
        Me.lbl_MembersOfIMGA.AutoSize = True
        Me.lbl_MembersOfIMGA.Location = New System.Drawing.Point(70, 50)
        Me.lbl_MembersOfIMGA.Name = "lbl_MembersOfIMGA"
        Me.lbl_MembersOfIMGA.Size = New System.Drawing.Size(92, 13)
        Me.lbl_MembersOfIMGA.TabIndex = 0
        Me.lbl_MembersOfIMGA.Text = "Members of IMGA"
        '
        'lbl_NonMembersOfIMGA
        '
        Me.lbl_NonMembersOfIMGA.AutoSize = True
        Me.lbl_NonMembersOfIMGA.Location = New System.Drawing.Point(70, 281)
        Me.lbl_NonMembersOfIMGA.Name = "lbl_NonMembersOfIMGA"
        Me.lbl_NonMembersOfIMGA.Size = New System.Drawing.Size(115, 13)
        Me.lbl_NonMembersOfIMGA.TabIndex = 1
        Me.lbl_NonMembersOfIMGA.Text = "Non Members of IMGA"
        '
        'frm_Flags
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1191, 768)
        Me.Controls.Add(Me.pnl_Flags)
        Me.Controls.Add(Me.lbl_InfoText)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Name = "frm_Flags"
        Me.Text = "All National Flags"
        Me.pnl_Flags.ResumeLayout(False)
        Me.pnl_Flags.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents lbl_InfoText As System.Windows.Forms.Label
    Friend WithEvents pnl_Flags As System.Windows.Forms.Panel
    Friend WithEvents lbl_NonMembersOfIMGA As System.Windows.Forms.Label
    Friend WithEvents lbl_MembersOfIMGA As System.Windows.Forms.Label
End Class
