<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Pres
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
        Me.lview_Results = New System.Windows.Forms.ListView()
        Me.col_Line = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Race = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Total = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Arial", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(150, 32)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "lbl_Heading"
        '
        'lview_Results
        '
        Me.lview_Results.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lview_Results.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Line, Me.col_Name, Me.col_Race, Me.col_Total})
        Me.lview_Results.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lview_Results.FullRowSelect = True
        Me.lview_Results.GridLines = True
        Me.lview_Results.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lview_Results.Location = New System.Drawing.Point(24, 70)
        Me.lview_Results.MultiSelect = False
        Me.lview_Results.Name = "lview_Results"
        Me.lview_Results.Size = New System.Drawing.Size(680, 380)
        Me.lview_Results.TabIndex = 2
        Me.lview_Results.UseCompatibleStateImageBehavior = False
        Me.lview_Results.View = System.Windows.Forms.View.Details
        '
        'col_Line
        '
        Me.col_Line.Text = "Line"
        Me.col_Line.Width = 70
        '
        'col_Name
        '
        Me.col_Name.Text = "Name"
        Me.col_Name.Width = 380
        '
        'col_Race
        '
        Me.col_Race.Text = "Race"
        Me.col_Race.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.col_Race.Width = 100
        '
        'col_Total
        '
        Me.col_Total.Text = "Total"
        Me.col_Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.col_Total.Width = 100
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Location = New System.Drawing.Point(604, 465)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(100, 36)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frm_Pres
        '
        Me.AcceptButton = Me.btn_Close
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Close
        Me.ClientSize = New System.Drawing.Size(728, 515)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.lview_Results)
        Me.Controls.Add(Me.lbl_Heading)
        Me.MinimizeBox = False
        Me.Name = "frm_Pres"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_Pres"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents lview_Results As System.Windows.Forms.ListView
    Friend WithEvents col_Line As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Race As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Total As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_Close As System.Windows.Forms.Button
End Class
