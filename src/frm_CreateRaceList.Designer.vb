<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CreateRaceList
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
        Me.btn_SaveClose = New System.Windows.Forms.Button()
        Me.btn_CancelClose = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.pnl_GenerateRaceList = New System.Windows.Forms.Panel()
        Me.gbox_JustRandom = New System.Windows.Forms.GroupBox()
        Me.btn_GenerateJRR = New System.Windows.Forms.Button()
        Me.pnl_GenerateRaceList.SuspendLayout()
        Me.gbox_JustRandom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(698, 60)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(150, 50)
        Me.btn_SaveClose.TabIndex = 0
        Me.btn_SaveClose.Text = "Save && Close"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        '
        'btn_CancelClose
        '
        Me.btn_CancelClose.Location = New System.Drawing.Point(913, 60)
        Me.btn_CancelClose.Name = "btn_CancelClose"
        Me.btn_CancelClose.Size = New System.Drawing.Size(150, 50)
        Me.btn_CancelClose.TabIndex = 1
        Me.btn_CancelClose.Text = "Cancel && Close"
        Me.btn_CancelClose.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(30, 27)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(224, 31)
        Me.lbl_Heading.TabIndex = 2
        Me.lbl_Heading.Text = "Creat a Race List"
        '
        'pnl_GenerateRaceList
        '
        Me.pnl_GenerateRaceList.Controls.Add(Me.gbox_JustRandom)
        Me.pnl_GenerateRaceList.Location = New System.Drawing.Point(12, 188)
        Me.pnl_GenerateRaceList.Name = "pnl_GenerateRaceList"
        Me.pnl_GenerateRaceList.Size = New System.Drawing.Size(1039, 401)
        Me.pnl_GenerateRaceList.TabIndex = 3
        '
        'gbox_JustRandom
        '
        Me.gbox_JustRandom.Controls.Add(Me.btn_GenerateJRR)
        Me.gbox_JustRandom.Location = New System.Drawing.Point(33, 26)
        Me.gbox_JustRandom.Name = "gbox_JustRandom"
        Me.gbox_JustRandom.Size = New System.Drawing.Size(506, 61)
        Me.gbox_JustRandom.TabIndex = 0
        Me.gbox_JustRandom.TabStop = False
        Me.gbox_JustRandom.Text = "Just Random Races"
        '
        'btn_GenerateJRR
        '
        Me.btn_GenerateJRR.Location = New System.Drawing.Point(6, 19)
        Me.btn_GenerateJRR.Name = "btn_GenerateJRR"
        Me.btn_GenerateJRR.Size = New System.Drawing.Size(160, 36)
        Me.btn_GenerateJRR.TabIndex = 0
        Me.btn_GenerateJRR.Text = "Generate Race List"
        Me.btn_GenerateJRR.UseVisualStyleBackColor = True
        '
        'frm_CreateRaceList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1075, 601)
        Me.Controls.Add(Me.pnl_GenerateRaceList)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_CancelClose)
        Me.Controls.Add(Me.btn_SaveClose)
        Me.Name = "frm_CreateRaceList"
        Me.Text = "Create Race List"
        Me.pnl_GenerateRaceList.ResumeLayout(False)
        Me.gbox_JustRandom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
    Friend WithEvents btn_CancelClose As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents pnl_GenerateRaceList As System.Windows.Forms.Panel
    Friend WithEvents gbox_JustRandom As System.Windows.Forms.GroupBox
    Friend WithEvents btn_GenerateJRR As System.Windows.Forms.Button

End Class
