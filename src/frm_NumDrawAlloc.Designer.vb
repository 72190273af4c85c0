<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NumDrawAlloc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NumDrawAlloc))
        Me.btn_ClearAll = New System.Windows.Forms.Button()
        Me.tbox_Info = New System.Windows.Forms.TextBox()
        Me.btn_FillAll = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_ClearAll
        '
        Me.btn_ClearAll.Location = New System.Drawing.Point(534, 201)
        Me.btn_ClearAll.Name = "btn_ClearAll"
        Me.btn_ClearAll.Size = New System.Drawing.Size(150, 50)
        Me.btn_ClearAll.TabIndex = 11
        Me.btn_ClearAll.Text = "Clear All"
        Me.btn_ClearAll.UseVisualStyleBackColor = true
        '
        'tbox_Info
        '
        Me.tbox_Info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbox_Info.Location = New System.Drawing.Point(27, 60)
        Me.tbox_Info.Multiline = true
        Me.tbox_Info.Name = "tbox_Info"
        Me.tbox_Info.ReadOnly = true
        Me.tbox_Info.Size = New System.Drawing.Size(490, 103)
        Me.tbox_Info.TabIndex = 10
        Me.tbox_Info.Text = resources.GetString("tbox_Info.Text")
        '
        'btn_FillAll
        '
        Me.btn_FillAll.Location = New System.Drawing.Point(12, 434)
        Me.btn_FillAll.Name = "btn_FillAll"
        Me.btn_FillAll.Size = New System.Drawing.Size(75, 23)
        Me.btn_FillAll.TabIndex = 9
        Me.btn_FillAll.Text = "Fill All"
        Me.btn_FillAll.UseVisualStyleBackColor = true
        Me.btn_FillAll.Visible = false
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(534, 108)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(150, 50)
        Me.btn_Cancel.TabIndex = 8
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = true
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = true
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 14!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic),System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(23, 22)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(391, 24)
        Me.lbl_Heading.TabIndex = 7
        Me.lbl_Heading.Text = "Populate the Draw Numbers with Names."
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(534, 22)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(150, 50)
        Me.btn_Save.TabIndex = 6
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = true
        '
        'frm_NumDrawAlloc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = true
        Me.AutoScrollMargin = New System.Drawing.Size(0, 20)
        Me.ClientSize = New System.Drawing.Size(728, 658)
        Me.ControlBox = false
        Me.Controls.Add(Me.btn_ClearAll)
        Me.Controls.Add(Me.tbox_Info)
        Me.Controls.Add(Me.btn_FillAll)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_Save)
        Me.Name = "frm_NumDrawAlloc"
        Me.Text = "frm_NumberDrawAlloc"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btn_ClearAll As System.Windows.Forms.Button
    Friend WithEvents tbox_Info As System.Windows.Forms.TextBox
    Friend WithEvents btn_FillAll As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_Save As System.Windows.Forms.Button
End Class
