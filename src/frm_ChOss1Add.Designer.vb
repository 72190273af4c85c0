<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOss1Add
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.cbox_Values1 = New System.Windows.Forms.ComboBox()
        Me.lbl_Info1 = New System.Windows.Forms.Label()
        Me.cbox_Values2 = New System.Windows.Forms.ComboBox()
        Me.lbl_Info2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btn_OK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_Cancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(244, 306)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_OK.Location = New System.Drawing.Point(3, 3)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(67, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "OK"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(76, 3)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(67, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(42, 29)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(99, 25)
        Me.lbl_Heading.TabIndex = 6
        Me.lbl_Heading.Text = "Heading"
        '
        'cbox_Values1
        '
        Me.cbox_Values1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_Values1.FormattingEnabled = True
        Me.cbox_Values1.Location = New System.Drawing.Point(47, 145)
        Me.cbox_Values1.Name = "cbox_Values1"
        Me.cbox_Values1.Size = New System.Drawing.Size(341, 21)
        Me.cbox_Values1.TabIndex = 5
        '
        'lbl_Info1
        '
        Me.lbl_Info1.AutoSize = True
        Me.lbl_Info1.Location = New System.Drawing.Point(44, 74)
        Me.lbl_Info1.Name = "lbl_Info1"
        Me.lbl_Info1.Size = New System.Drawing.Size(111, 13)
        Me.lbl_Info1.TabIndex = 7
        Me.lbl_Info1.Text = "Select an item to Add:"
        '
        'cbox_Values2
        '
        Me.cbox_Values2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_Values2.FormattingEnabled = True
        Me.cbox_Values2.Location = New System.Drawing.Point(46, 229)
        Me.cbox_Values2.Name = "cbox_Values2"
        Me.cbox_Values2.Size = New System.Drawing.Size(341, 21)
        Me.cbox_Values2.TabIndex = 8
        '
        'lbl_Info2
        '
        Me.lbl_Info2.AutoSize = True
        Me.lbl_Info2.Location = New System.Drawing.Point(44, 199)
        Me.lbl_Info2.Name = "lbl_Info2"
        Me.lbl_Info2.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Info2.TabIndex = 9
        Me.lbl_Info2.Text = "The item will be added to:"
        '
        'frm_ChOss1Add
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(420, 368)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Info2)
        Me.Controls.Add(Me.cbox_Values2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.cbox_Values1)
        Me.Controls.Add(Me.lbl_Info1)
        Me.Name = "frm_ChOss1Add"
        Me.Text = "frm_ChOss1Add"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As Label
    Friend WithEvents cbox_Values1 As ComboBox
    Friend WithEvents lbl_Info1 As Label
    Friend WithEvents cbox_Values2 As ComboBox
    Friend WithEvents lbl_Info2 As Label
End Class
