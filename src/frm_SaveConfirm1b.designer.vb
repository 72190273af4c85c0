<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SaveConfirm1b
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_SaveConfirm1b))
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_SaveBringForward = New System.Windows.Forms.Button()
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.btn_SaveDispose = New System.Windows.Forms.Button()
        Me.tbox_TestInfo = New System.Windows.Forms.TextBox()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.Location = New System.Drawing.Point(699, 340)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(200, 50)
        Me.btn_Cancel.TabIndex = 38
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_SaveBringForward
        '
        Me.btn_SaveBringForward.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SaveBringForward.Location = New System.Drawing.Point(102, 340)
        Me.btn_SaveBringForward.Name = "btn_SaveBringForward"
        Me.btn_SaveBringForward.Size = New System.Drawing.Size(200, 50)
        Me.btn_SaveBringForward.TabIndex = 37
        Me.btn_SaveBringForward.Text = "Save and Bring Forward"
        Me.btn_SaveBringForward.UseVisualStyleBackColor = True
        '
        'rtbox_Info
        '
        Me.rtbox_Info.BackColor = System.Drawing.SystemColors.Control
        Me.rtbox_Info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbox_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_Info.Location = New System.Drawing.Point(29, 95)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.ReadOnly = True
        Me.rtbox_Info.Size = New System.Drawing.Size(888, 233)
        Me.rtbox_Info.TabIndex = 35
        Me.rtbox_Info.TabStop = False
        Me.rtbox_Info.Text = resources.GetString("rtbox_Info.Text")
        '
        'btn_SaveDispose
        '
        Me.btn_SaveDispose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SaveDispose.Location = New System.Drawing.Point(385, 340)
        Me.btn_SaveDispose.Name = "btn_SaveDispose"
        Me.btn_SaveDispose.Size = New System.Drawing.Size(200, 50)
        Me.btn_SaveDispose.TabIndex = 39
        Me.btn_SaveDispose.Text = "Save but Delete"
        Me.btn_SaveDispose.UseVisualStyleBackColor = True
        '
        'tbox_TestInfo
        '
        Me.tbox_TestInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_TestInfo.Location = New System.Drawing.Point(29, 428)
        Me.tbox_TestInfo.Name = "tbox_TestInfo"
        Me.tbox_TestInfo.Size = New System.Drawing.Size(934, 24)
        Me.tbox_TestInfo.TabIndex = 40
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(225, 49)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(39, 13)
        Me.lbl_Heading.TabIndex = 41
        Me.lbl_Heading.Text = "Label1"
        '
        'frm_Dlg15
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(988, 496)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.tbox_TestInfo)
        Me.Controls.Add(Me.btn_SaveDispose)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_SaveBringForward)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Name = "frm_Dlg15"
        Me.Text = "Dlg15"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_SaveBringForward As System.Windows.Forms.Button
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_SaveDispose As System.Windows.Forms.Button
    Friend WithEvents tbox_TestInfo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
End Class
