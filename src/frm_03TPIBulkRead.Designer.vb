<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03TPIBulkRead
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_From = New System.Windows.Forms.Label()
        Me.lbl_To = New System.Windows.Forms.Label()
        Me.tbox_RowTo = New System.Windows.Forms.TextBox()
        Me.tbox_RowFrom = New System.Windows.Forms.TextBox()
        Me.chbox_UseHeader = New System.Windows.Forms.CheckBox()
        Me.rbtn_ReadUntilEmpty = New System.Windows.Forms.RadioButton()
        Me.rbtn_ReadTheseLines = New System.Windows.Forms.RadioButton()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.lbl_InfoType = New System.Windows.Forms.Label()
        Me.lbl_ColumnLetter = New System.Windows.Forms.Label()
        Me.pnl_Fields = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_From)
        Me.GroupBox1.Controls.Add(Me.lbl_To)
        Me.GroupBox1.Controls.Add(Me.tbox_RowTo)
        Me.GroupBox1.Controls.Add(Me.tbox_RowFrom)
        Me.GroupBox1.Controls.Add(Me.chbox_UseHeader)
        Me.GroupBox1.Controls.Add(Me.rbtn_ReadUntilEmpty)
        Me.GroupBox1.Controls.Add(Me.rbtn_ReadTheseLines)
        Me.GroupBox1.Location = New System.Drawing.Point(600, 135)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(317, 179)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "What Rows to read"
        '
        'lbl_From
        '
        Me.lbl_From.AutoSize = True
        Me.lbl_From.Location = New System.Drawing.Point(72, 118)
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Size = New System.Drawing.Size(27, 13)
        Me.lbl_From.TabIndex = 6
        Me.lbl_From.Text = "from"
        '
        'lbl_To
        '
        Me.lbl_To.AutoSize = True
        Me.lbl_To.Location = New System.Drawing.Point(160, 118)
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Size = New System.Drawing.Size(16, 13)
        Me.lbl_To.TabIndex = 5
        Me.lbl_To.Text = "to"
        '
        'tbox_RowTo
        '
        Me.tbox_RowTo.Location = New System.Drawing.Point(182, 115)
        Me.tbox_RowTo.Name = "tbox_RowTo"
        Me.tbox_RowTo.Size = New System.Drawing.Size(39, 20)
        Me.tbox_RowTo.TabIndex = 4
        '
        'tbox_RowFrom
        '
        Me.tbox_RowFrom.Location = New System.Drawing.Point(114, 115)
        Me.tbox_RowFrom.Name = "tbox_RowFrom"
        Me.tbox_RowFrom.Size = New System.Drawing.Size(39, 20)
        Me.tbox_RowFrom.TabIndex = 3
        '
        'chbox_UseHeader
        '
        Me.chbox_UseHeader.AutoSize = True
        Me.chbox_UseHeader.Location = New System.Drawing.Point(48, 53)
        Me.chbox_UseHeader.Name = "chbox_UseHeader"
        Me.chbox_UseHeader.Size = New System.Drawing.Size(195, 17)
        Me.chbox_UseHeader.TabIndex = 1
        Me.chbox_UseHeader.Text = "Use Header (start reading in Row 2)"
        Me.chbox_UseHeader.UseVisualStyleBackColor = True
        '
        'rbtn_ReadUntilEmpty
        '
        Me.rbtn_ReadUntilEmpty.AutoSize = True
        Me.rbtn_ReadUntilEmpty.Location = New System.Drawing.Point(29, 30)
        Me.rbtn_ReadUntilEmpty.Name = "rbtn_ReadUntilEmpty"
        Me.rbtn_ReadUntilEmpty.Size = New System.Drawing.Size(124, 17)
        Me.rbtn_ReadUntilEmpty.TabIndex = 0
        Me.rbtn_ReadUntilEmpty.Text = "Read until empty row"
        Me.rbtn_ReadUntilEmpty.UseVisualStyleBackColor = True
        '
        'rbtn_ReadTheseLines
        '
        Me.rbtn_ReadTheseLines.AutoSize = True
        Me.rbtn_ReadTheseLines.Location = New System.Drawing.Point(29, 92)
        Me.rbtn_ReadTheseLines.Name = "rbtn_ReadTheseLines"
        Me.rbtn_ReadTheseLines.Size = New System.Drawing.Size(143, 17)
        Me.rbtn_ReadTheseLines.TabIndex = 2
        Me.rbtn_ReadTheseLines.Text = "Read the following Rows"
        Me.rbtn_ReadTheseLines.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(824, 13)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(93, 32)
        Me.btn_OK.TabIndex = 4
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(824, 60)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(93, 30)
        Me.btn_Cancel.TabIndex = 5
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(15, 15)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(640, 31)
        Me.lbl_Heading.TabIndex = 60
        Me.lbl_Heading.Text = "Configure what info to read from the Excel sheet"
        '
        'lbl_InfoType
        '
        Me.lbl_InfoType.AutoSize = True
        Me.lbl_InfoType.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_InfoType.Location = New System.Drawing.Point(30, 65)
        Me.lbl_InfoType.Name = "lbl_InfoType"
        Me.lbl_InfoType.Size = New System.Drawing.Size(77, 18)
        Me.lbl_InfoType.TabIndex = 61
        Me.lbl_InfoType.Text = "Info Type"
        '
        'lbl_ColumnLetter
        '
        Me.lbl_ColumnLetter.AutoSize = True
        Me.lbl_ColumnLetter.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ColumnLetter.Location = New System.Drawing.Point(265, 65)
        Me.lbl_ColumnLetter.Name = "lbl_ColumnLetter"
        Me.lbl_ColumnLetter.Size = New System.Drawing.Size(226, 18)
        Me.lbl_ColumnLetter.TabIndex = 62
        Me.lbl_ColumnLetter.Text = "Column Letter in Excel Sheet"
        '
        'pnl_Fields
        '
        Me.pnl_Fields.AutoScroll = True
        Me.pnl_Fields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Fields.Location = New System.Drawing.Point(15, 90)
        Me.pnl_Fields.Name = "pnl_Fields"
        Me.pnl_Fields.Size = New System.Drawing.Size(560, 490)
        Me.pnl_Fields.TabIndex = 0
        '
        'frm_03TPIBulkRead
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl_Fields)
        Me.Controls.Add(Me.lbl_ColumnLetter)
        Me.Controls.Add(Me.lbl_InfoType)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frm_03TPIBulkRead"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Read from an Excel sheet"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_ReadUntilEmpty As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_ReadTheseLines As System.Windows.Forms.RadioButton
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents chbox_UseHeader As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_To As System.Windows.Forms.Label
    Friend WithEvents tbox_RowTo As System.Windows.Forms.TextBox
    Friend WithEvents tbox_RowFrom As System.Windows.Forms.TextBox
    Friend WithEvents lbl_From As System.Windows.Forms.Label
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents lbl_InfoType As System.Windows.Forms.Label
    Friend WithEvents lbl_ColumnLetter As System.Windows.Forms.Label
    Friend WithEvents pnl_Fields As System.Windows.Forms.Panel
End Class
