<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_RST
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
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.lbl_Backups = New System.Windows.Forms.Label()
        Me.lbox_Backups = New System.Windows.Forms.ListBox()
        Me.lbl_NoBackups = New System.Windows.Forms.Label()
        Me.btn_Restore = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Arial", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(25, 25)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(108, 32)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Restore"
        '
        'rtbox_Info
        '
        Me.rtbox_Info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbox_Info.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_Info.Location = New System.Drawing.Point(25, 80)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.ReadOnly = True
        Me.rtbox_Info.Size = New System.Drawing.Size(800, 110)
        Me.rtbox_Info.TabIndex = 5
        Me.rtbox_Info.TabStop = False
        Me.rtbox_Info.Text = ""
        '
        'lbl_Backups
        '
        Me.lbl_Backups.AutoSize = True
        Me.lbl_Backups.Font = New System.Drawing.Font("Arial", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Backups.Location = New System.Drawing.Point(25, 200)
        Me.lbl_Backups.Name = "lbl_Backups"
        Me.lbl_Backups.Size = New System.Drawing.Size(90, 22)
        Me.lbl_Backups.TabIndex = 6
        Me.lbl_Backups.Text = "Backups"
        '
        'lbox_Backups
        '
        Me.lbox_Backups.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbox_Backups.FormattingEnabled = True
        Me.lbox_Backups.IntegralHeight = False
        Me.lbox_Backups.ItemHeight = 18
        Me.lbox_Backups.Location = New System.Drawing.Point(25, 230)
        Me.lbox_Backups.Name = "lbox_Backups"
        Me.lbox_Backups.Size = New System.Drawing.Size(300, 360)
        Me.lbox_Backups.TabIndex = 1
        '
        'lbl_NoBackups
        '
        Me.lbl_NoBackups.AutoSize = True
        Me.lbl_NoBackups.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NoBackups.Location = New System.Drawing.Point(360, 230)
        Me.lbl_NoBackups.Name = "lbl_NoBackups"
        Me.lbl_NoBackups.Size = New System.Drawing.Size(260, 22)
        Me.lbl_NoBackups.TabIndex = 7
        Me.lbl_NoBackups.Text = "There are no backups to restore."
        Me.lbl_NoBackups.Visible = False
        '
        'btn_Restore
        '
        Me.btn_Restore.Location = New System.Drawing.Point(860, 25)
        Me.btn_Restore.Name = "btn_Restore"
        Me.btn_Restore.Size = New System.Drawing.Size(200, 50)
        Me.btn_Restore.TabIndex = 2
        Me.btn_Restore.Text = "Restore"
        Me.btn_Restore.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(860, 90)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(200, 50)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frm_RST
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 620)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_NoBackups)
        Me.Controls.Add(Me.lbox_Backups)
        Me.Controls.Add(Me.lbl_Backups)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Restore)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_RST"
        Me.Text = "Restore"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_Backups As System.Windows.Forms.Label
    Friend WithEvents lbox_Backups As System.Windows.Forms.ListBox
    Friend WithEvents lbl_NoBackups As System.Windows.Forms.Label
    Friend WithEvents btn_Restore As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
End Class
