<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_WorkerP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_WorkerP))
        Me.tbox_Info = New System.Windows.Forms.TextBox
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'tbox_Info
        '
        Me.tbox_Info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbox_Info.Location = New System.Drawing.Point(27, 27)
        Me.tbox_Info.Multiline = True
        Me.tbox_Info.Name = "tbox_Info"
        Me.tbox_Info.ReadOnly = True
        Me.tbox_Info.Size = New System.Drawing.Size(456, 128)
        Me.tbox_Info.TabIndex = 53
        Me.tbox_Info.Text = resources.GetString("tbox_Info.Text")
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(603, 74)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(78, 31)
        Me.btn_Close.TabIndex = 52
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        Me.btn_Close.Visible = False
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(603, 27)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(78, 31)
        Me.btn_OK.TabIndex = 51
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'frm_WorkerP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 464)
        Me.Controls.Add(Me.tbox_Info)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_WorkerP"
        Me.Text = "frm_WorkerP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbox_Info As System.Windows.Forms.TextBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
End Class
