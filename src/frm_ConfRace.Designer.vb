<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ConfRace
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
        Me.lbox_Races = New System.Windows.Forms.ListBox()
        Me.lbl_RaceName = New System.Windows.Forms.Label()
        Me.tbox_RaceName = New System.Windows.Forms.TextBox()
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.btn_Rename = New System.Windows.Forms.Button()
        Me.btn_Delete = New System.Windows.Forms.Button()
        Me.btn_SaveClose = New System.Windows.Forms.Button()
        Me.btn_CancelClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(225, 31)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Configure Races"
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_Info.Location = New System.Drawing.Point(20, 70)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.ReadOnly = True
        Me.rtbox_Info.Size = New System.Drawing.Size(720, 110)
        Me.rtbox_Info.TabIndex = 1
        Me.rtbox_Info.TabStop = False
        Me.rtbox_Info.Text = ""
        '
        'lbox_Races
        '
        Me.lbox_Races.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbox_Races.FormattingEnabled = True
        Me.lbox_Races.IntegralHeight = False
        Me.lbox_Races.ItemHeight = 20
        Me.lbox_Races.Location = New System.Drawing.Point(20, 200)
        Me.lbox_Races.Name = "lbox_Races"
        Me.lbox_Races.Size = New System.Drawing.Size(400, 440)
        Me.lbox_Races.TabIndex = 2
        '
        'lbl_RaceName
        '
        Me.lbl_RaceName.AutoSize = True
        Me.lbl_RaceName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RaceName.Location = New System.Drawing.Point(440, 200)
        Me.lbl_RaceName.Name = "lbl_RaceName"
        Me.lbl_RaceName.Size = New System.Drawing.Size(100, 20)
        Me.lbl_RaceName.TabIndex = 3
        Me.lbl_RaceName.Text = "Race Name"
        '
        'tbox_RaceName
        '
        Me.tbox_RaceName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_RaceName.Location = New System.Drawing.Point(440, 230)
        Me.tbox_RaceName.Name = "tbox_RaceName"
        Me.tbox_RaceName.Size = New System.Drawing.Size(300, 26)
        Me.tbox_RaceName.TabIndex = 4
        '
        'btn_Add
        '
        Me.btn_Add.Location = New System.Drawing.Point(440, 275)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(140, 40)
        Me.btn_Add.TabIndex = 5
        Me.btn_Add.Text = "Add"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'btn_Rename
        '
        Me.btn_Rename.Location = New System.Drawing.Point(440, 330)
        Me.btn_Rename.Name = "btn_Rename"
        Me.btn_Rename.Size = New System.Drawing.Size(140, 40)
        Me.btn_Rename.TabIndex = 6
        Me.btn_Rename.Text = "Rename"
        Me.btn_Rename.UseVisualStyleBackColor = True
        '
        'btn_Delete
        '
        Me.btn_Delete.Location = New System.Drawing.Point(440, 385)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(140, 40)
        Me.btn_Delete.TabIndex = 7
        Me.btn_Delete.Text = "Delete"
        Me.btn_Delete.UseVisualStyleBackColor = True
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(780, 70)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(200, 50)
        Me.btn_SaveClose.TabIndex = 8
        Me.btn_SaveClose.Text = "Save && Close"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        '
        'btn_CancelClose
        '
        Me.btn_CancelClose.Location = New System.Drawing.Point(780, 130)
        Me.btn_CancelClose.Name = "btn_CancelClose"
        Me.btn_CancelClose.Size = New System.Drawing.Size(200, 50)
        Me.btn_CancelClose.TabIndex = 9
        Me.btn_CancelClose.Text = "Cancel && Close"
        Me.btn_CancelClose.UseVisualStyleBackColor = True
        '
        'frm_ConfRace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 660)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_CancelClose)
        Me.Controls.Add(Me.btn_SaveClose)
        Me.Controls.Add(Me.btn_Delete)
        Me.Controls.Add(Me.btn_Rename)
        Me.Controls.Add(Me.btn_Add)
        Me.Controls.Add(Me.tbox_RaceName)
        Me.Controls.Add(Me.lbl_RaceName)
        Me.Controls.Add(Me.lbox_Races)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_ConfRace"
        Me.Text = "frm_ConfRace"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents lbox_Races As System.Windows.Forms.ListBox
    Friend WithEvents lbl_RaceName As System.Windows.Forms.Label
    Friend WithEvents tbox_RaceName As System.Windows.Forms.TextBox
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents btn_Rename As System.Windows.Forms.Button
    Friend WithEvents btn_Delete As System.Windows.Forms.Button
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
    Friend WithEvents btn_CancelClose As System.Windows.Forms.Button
End Class
