<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_OSSswitches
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
        Me.chbox_TotalsOnly = New System.Windows.Forms.CheckBox()
        Me.chbox_PosMode = New System.Windows.Forms.CheckBox()
        Me.chbox_CountBack = New System.Windows.Forms.CheckBox()
        Me.chbox_AutoUploadCurHeat = New System.Windows.Forms.CheckBox()
        Me.chbox_AssistLiveStream = New System.Windows.Forms.CheckBox()
        Me.chbox_OSSTestMode = New System.Windows.Forms.CheckBox()
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Arial", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(110, 24)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "lbl_Heading"
        '
        'chbox_TotalsOnly
        '
        Me.chbox_TotalsOnly.AutoSize = True
        Me.chbox_TotalsOnly.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbox_TotalsOnly.Location = New System.Drawing.Point(30, 65)
        Me.chbox_TotalsOnly.Name = "chbox_TotalsOnly"
        Me.chbox_TotalsOnly.Size = New System.Drawing.Size(200, 21)
        Me.chbox_TotalsOnly.TabIndex = 1
        Me.chbox_TotalsOnly.Text = "Totals Only"
        Me.chbox_TotalsOnly.UseVisualStyleBackColor = True
        '
        'chbox_PosMode
        '
        Me.chbox_PosMode.AutoSize = True
        Me.chbox_PosMode.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbox_PosMode.Location = New System.Drawing.Point(30, 97)
        Me.chbox_PosMode.Name = "chbox_PosMode"
        Me.chbox_PosMode.Size = New System.Drawing.Size(200, 21)
        Me.chbox_PosMode.TabIndex = 2
        Me.chbox_PosMode.Text = "Enter Positions"
        Me.chbox_PosMode.UseVisualStyleBackColor = True
        '
        'chbox_CountBack
        '
        Me.chbox_CountBack.AutoSize = True
        Me.chbox_CountBack.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbox_CountBack.Location = New System.Drawing.Point(30, 129)
        Me.chbox_CountBack.Name = "chbox_CountBack"
        Me.chbox_CountBack.Size = New System.Drawing.Size(200, 21)
        Me.chbox_CountBack.TabIndex = 3
        Me.chbox_CountBack.Text = "Count Back"
        Me.chbox_CountBack.UseVisualStyleBackColor = True
        '
        'chbox_AutoUploadCurHeat
        '
        Me.chbox_AutoUploadCurHeat.AutoSize = True
        Me.chbox_AutoUploadCurHeat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbox_AutoUploadCurHeat.Location = New System.Drawing.Point(30, 161)
        Me.chbox_AutoUploadCurHeat.Name = "chbox_AutoUploadCurHeat"
        Me.chbox_AutoUploadCurHeat.Size = New System.Drawing.Size(200, 21)
        Me.chbox_AutoUploadCurHeat.TabIndex = 4
        Me.chbox_AutoUploadCurHeat.Text = "Auto Upload Current Heat"
        Me.chbox_AutoUploadCurHeat.UseVisualStyleBackColor = True
        '
        'chbox_AssistLiveStream
        '
        Me.chbox_AssistLiveStream.AutoSize = True
        Me.chbox_AssistLiveStream.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbox_AssistLiveStream.Location = New System.Drawing.Point(30, 193)
        Me.chbox_AssistLiveStream.Name = "chbox_AssistLiveStream"
        Me.chbox_AssistLiveStream.Size = New System.Drawing.Size(200, 21)
        Me.chbox_AssistLiveStream.TabIndex = 5
        Me.chbox_AssistLiveStream.Text = "Assist Live Stream"
        Me.chbox_AssistLiveStream.UseVisualStyleBackColor = True
        '
        'chbox_OSSTestMode
        '
        Me.chbox_OSSTestMode.AutoSize = True
        Me.chbox_OSSTestMode.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbox_OSSTestMode.Location = New System.Drawing.Point(30, 225)
        Me.chbox_OSSTestMode.Name = "chbox_OSSTestMode"
        Me.chbox_OSSTestMode.Size = New System.Drawing.Size(200, 21)
        Me.chbox_OSSTestMode.TabIndex = 6
        Me.chbox_OSSTestMode.Text = "Test Mode"
        Me.chbox_OSSTestMode.UseVisualStyleBackColor = True
        '
        'lbl_Info
        '
        Me.lbl_Info.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info.ForeColor = System.Drawing.Color.Blue
        Me.lbl_Info.Location = New System.Drawing.Point(27, 262)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(460, 48)
        Me.lbl_Info.TabIndex = 9
        '
        'btn_OK
        '
        Me.btn_OK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.Location = New System.Drawing.Point(140, 317)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 36)
        Me.btn_OK.TabIndex = 7
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.Location = New System.Drawing.Point(280, 317)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(100, 36)
        Me.btn_Cancel.TabIndex = 8
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_OSSswitches
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(520, 372)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_Info)
        Me.Controls.Add(Me.chbox_OSSTestMode)
        Me.Controls.Add(Me.chbox_AssistLiveStream)
        Me.Controls.Add(Me.chbox_AutoUploadCurHeat)
        Me.Controls.Add(Me.chbox_CountBack)
        Me.Controls.Add(Me.chbox_PosMode)
        Me.Controls.Add(Me.chbox_TotalsOnly)
        Me.Controls.Add(Me.lbl_Heading)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frm_OSSswitches"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_OSSswitches"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents chbox_TotalsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_PosMode As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_CountBack As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_AutoUploadCurHeat As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_AssistLiveStream As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_OSSTestMode As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
