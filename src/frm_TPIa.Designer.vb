<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TPIa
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
        Me.tbox_TPI = New System.Windows.Forms.TextBox()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.lbl_Header = New System.Windows.Forms.Label()
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'tbox_TPI
        '
        Me.tbox_TPI.Location = New System.Drawing.Point(215, 203)
        Me.tbox_TPI.Name = "tbox_TPI"
        Me.tbox_TPI.Size = New System.Drawing.Size(359, 20)
        Me.tbox_TPI.TabIndex = 0
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(508, 260)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(150, 43)
        Me.btn_Cancel.TabIndex = 10
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(242, 260)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(150, 43)
        Me.btn_OK.TabIndex = 9
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'lbl_Header
        '
        Me.lbl_Header.AutoSize = True
        Me.lbl_Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Header.Location = New System.Drawing.Point(86, 33)
        Me.lbl_Header.Name = "lbl_Header"
        Me.lbl_Header.Size = New System.Drawing.Size(126, 39)
        Me.lbl_Header.TabIndex = 11
        Me.lbl_Header.Text = "Label1"
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Location = New System.Drawing.Point(52, 83)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.Size = New System.Drawing.Size(812, 96)
        Me.rtbox_Info.TabIndex = 12
        Me.rtbox_Info.Text = ""
        '
        'frm_TPIa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 360)
        Me.ControlBox = False
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.lbl_Header)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.tbox_TPI)
        Me.Name = "frm_TPIa"
        Me.Text = "Rename or Add"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbox_TPI As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_Header As System.Windows.Forms.Label
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
End Class
