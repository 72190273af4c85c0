<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Licence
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
        Me.rtbox_Licence = New System.Windows.Forms.RichTextBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rtbox_Licence
        '
        Me.rtbox_Licence.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbox_Licence.Location = New System.Drawing.Point(20, 20)
        Me.rtbox_Licence.Margin = New System.Windows.Forms.Padding(0)
        Me.rtbox_Licence.Name = "rtbox_Licence"
        Me.rtbox_Licence.Size = New System.Drawing.Size(751, 564)
        Me.rtbox_Licence.TabIndex = 0
        Me.rtbox_Licence.Text = ""
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(526, 23)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(188, 52)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frm_Licence
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(791, 604)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.rtbox_Licence)
        Me.Name = "frm_Licence"
        Me.Padding = New System.Windows.Forms.Padding(20)
        Me.Text = "Licence"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbox_Licence As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button

End Class
