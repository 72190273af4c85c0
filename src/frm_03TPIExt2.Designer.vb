<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03TPIExt2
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
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.lbl_Header = New System.Windows.Forms.Label()
        Me.rtbox_UserInfo = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(818, 89)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(202, 47)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'lbl_Header
        '
        Me.lbl_Header.AutoSize = True
        Me.lbl_Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Header.Location = New System.Drawing.Point(42, 44)
        Me.lbl_Header.Name = "lbl_Header"
        Me.lbl_Header.Size = New System.Drawing.Size(103, 31)
        Me.lbl_Header.TabIndex = 2
        Me.lbl_Header.Text = "Header"
        '
        'rtbox_UserInfo
        '
        Me.rtbox_UserInfo.Location = New System.Drawing.Point(36, 89)
        Me.rtbox_UserInfo.Name = "rtbox_UserInfo"
        Me.rtbox_UserInfo.Size = New System.Drawing.Size(708, 132)
        Me.rtbox_UserInfo.TabIndex = 75
        Me.rtbox_UserInfo.Text = ""
        '
        'frm_03TPIExt2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1054, 540)
        Me.Controls.Add(Me.rtbox_UserInfo)
        Me.Controls.Add(Me.lbl_Header)
        Me.Controls.Add(Me.btn_Close)
        Me.Name = "frm_03TPIExt2"
        Me.Text = "Extended Input Fields - Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_Header As System.Windows.Forms.Label
    Friend WithEvents rtbox_UserInfo As System.Windows.Forms.RichTextBox
End Class
