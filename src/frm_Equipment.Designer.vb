<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Equipment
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
        Me.lbl_RaceName = New System.Windows.Forms.Label()
        Me.btn_CancelClose = New System.Windows.Forms.Button()
        Me.gbox_Layout1 = New System.Windows.Forms.GroupBox()
        Me.rtbox_Layout1 = New System.Windows.Forms.RichTextBox()
        Me.gbox_Layout2 = New System.Windows.Forms.GroupBox()
        Me.rtbox_Layout2 = New System.Windows.Forms.RichTextBox()
        Me.gbox_Layout3 = New System.Windows.Forms.GroupBox()
        Me.rtbox_Layout3 = New System.Windows.Forms.RichTextBox()
        Me.cbox_AllRaces = New System.Windows.Forms.ComboBox()
        Me.btn_SaveClose = New System.Windows.Forms.Button()
        Me.btn_Down = New System.Windows.Forms.Button()
        Me.btn_Up = New System.Windows.Forms.Button()
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.gbox_Layout1.SuspendLayout()
        Me.gbox_Layout2.SuspendLayout()
        Me.gbox_Layout3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(81, 32)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(413, 46)
        Me.lbl_Heading.TabIndex = 32
        Me.lbl_Heading.Text = "Configure Equipment"
        '
        'lbl_RaceName
        '
        Me.lbl_RaceName.AutoSize = True
        Me.lbl_RaceName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RaceName.Location = New System.Drawing.Point(759, 159)
        Me.lbl_RaceName.Name = "lbl_RaceName"
        Me.lbl_RaceName.Size = New System.Drawing.Size(166, 31)
        Me.lbl_RaceName.TabIndex = 33
        Me.lbl_RaceName.Text = "Race Name"
        '
        'btn_CancelClose
        '
        Me.btn_CancelClose.Location = New System.Drawing.Point(993, 85)
        Me.btn_CancelClose.Name = "btn_CancelClose"
        Me.btn_CancelClose.Size = New System.Drawing.Size(177, 57)
        Me.btn_CancelClose.TabIndex = 34
        Me.btn_CancelClose.Text = "Cancel && Close"
        Me.btn_CancelClose.UseVisualStyleBackColor = True
        '
        'gbox_Layout1
        '
        Me.gbox_Layout1.Controls.Add(Me.rtbox_Layout1)
        Me.gbox_Layout1.Location = New System.Drawing.Point(258, 193)
        Me.gbox_Layout1.Name = "gbox_Layout1"
        Me.gbox_Layout1.Size = New System.Drawing.Size(901, 100)
        Me.gbox_Layout1.TabIndex = 35
        Me.gbox_Layout1.TabStop = False
        Me.gbox_Layout1.Text = "Equipment Layout for 1st. Rider"
        '
        'rtbox_Layout1
        '
        Me.rtbox_Layout1.Location = New System.Drawing.Point(3, 30)
        Me.rtbox_Layout1.Name = "rtbox_Layout1"
        Me.rtbox_Layout1.Size = New System.Drawing.Size(875, 64)
        Me.rtbox_Layout1.TabIndex = 0
        Me.rtbox_Layout1.Text = ""
        '
        'gbox_Layout2
        '
        Me.gbox_Layout2.Controls.Add(Me.rtbox_Layout2)
        Me.gbox_Layout2.Location = New System.Drawing.Point(261, 312)
        Me.gbox_Layout2.Name = "gbox_Layout2"
        Me.gbox_Layout2.Size = New System.Drawing.Size(901, 100)
        Me.gbox_Layout2.TabIndex = 36
        Me.gbox_Layout2.TabStop = False
        Me.gbox_Layout2.Text = "Equipment Layout for Playing Area"
        '
        'rtbox_Layout2
        '
        Me.rtbox_Layout2.Location = New System.Drawing.Point(3, 30)
        Me.rtbox_Layout2.Name = "rtbox_Layout2"
        Me.rtbox_Layout2.Size = New System.Drawing.Size(875, 64)
        Me.rtbox_Layout2.TabIndex = 0
        Me.rtbox_Layout2.Text = ""
        '
        'gbox_Layout3
        '
        Me.gbox_Layout3.Controls.Add(Me.rtbox_Layout3)
        Me.gbox_Layout3.Location = New System.Drawing.Point(264, 429)
        Me.gbox_Layout3.Name = "gbox_Layout3"
        Me.gbox_Layout3.Size = New System.Drawing.Size(901, 100)
        Me.gbox_Layout3.TabIndex = 37
        Me.gbox_Layout3.TabStop = False
        Me.gbox_Layout3.Text = "Equipment Layout for Changeover End"
        '
        'rtbox_Layout3
        '
        Me.rtbox_Layout3.Location = New System.Drawing.Point(3, 30)
        Me.rtbox_Layout3.Name = "rtbox_Layout3"
        Me.rtbox_Layout3.Size = New System.Drawing.Size(875, 64)
        Me.rtbox_Layout3.TabIndex = 0
        Me.rtbox_Layout3.Text = ""
        '
        'cbox_AllRaces
        '
        Me.cbox_AllRaces.FormattingEnabled = True
        Me.cbox_AllRaces.Location = New System.Drawing.Point(39, 272)
        Me.cbox_AllRaces.Name = "cbox_AllRaces"
        Me.cbox_AllRaces.Size = New System.Drawing.Size(159, 21)
        Me.cbox_AllRaces.TabIndex = 38
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(755, 85)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(189, 57)
        Me.btn_SaveClose.TabIndex = 39
        Me.btn_SaveClose.Text = "Save  Close"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        '
        'btn_Down
        '
        Me.btn_Down.Location = New System.Drawing.Point(39, 193)
        Me.btn_Down.Name = "btn_Down"
        Me.btn_Down.Size = New System.Drawing.Size(75, 23)
        Me.btn_Down.TabIndex = 40
        Me.btn_Down.Text = "Down"
        Me.btn_Down.UseVisualStyleBackColor = True
        '
        'btn_Up
        '
        Me.btn_Up.Location = New System.Drawing.Point(141, 193)
        Me.btn_Up.Name = "btn_Up"
        Me.btn_Up.Size = New System.Drawing.Size(75, 23)
        Me.btn_Up.TabIndex = 41
        Me.btn_Up.Text = "Up"
        Me.btn_Up.UseVisualStyleBackColor = True
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Location = New System.Drawing.Point(14, 81)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.Size = New System.Drawing.Size(684, 96)
        Me.rtbox_Info.TabIndex = 42
        Me.rtbox_Info.Text = ""
        '
        'frm_Equipment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1202, 714)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.btn_Up)
        Me.Controls.Add(Me.btn_Down)
        Me.Controls.Add(Me.btn_SaveClose)
        Me.Controls.Add(Me.cbox_AllRaces)
        Me.Controls.Add(Me.gbox_Layout3)
        Me.Controls.Add(Me.gbox_Layout2)
        Me.Controls.Add(Me.gbox_Layout1)
        Me.Controls.Add(Me.btn_CancelClose)
        Me.Controls.Add(Me.lbl_RaceName)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_Equipment"
        Me.Text = "frm_Equipment"
        Me.gbox_Layout1.ResumeLayout(False)
        Me.gbox_Layout2.ResumeLayout(False)
        Me.gbox_Layout3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents lbl_RaceName As System.Windows.Forms.Label
    Friend WithEvents btn_CancelClose As System.Windows.Forms.Button
    Friend WithEvents gbox_Layout1 As System.Windows.Forms.GroupBox
    Friend WithEvents rtbox_Layout1 As System.Windows.Forms.RichTextBox
    Friend WithEvents gbox_Layout2 As System.Windows.Forms.GroupBox
    Friend WithEvents rtbox_Layout2 As System.Windows.Forms.RichTextBox
    Friend WithEvents gbox_Layout3 As System.Windows.Forms.GroupBox
    Friend WithEvents rtbox_Layout3 As System.Windows.Forms.RichTextBox
    Friend WithEvents cbox_AllRaces As System.Windows.Forms.ComboBox
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
    Friend WithEvents btn_Down As System.Windows.Forms.Button
    Friend WithEvents btn_Up As System.Windows.Forms.Button
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox

End Class
