<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_OpnComp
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
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.lview_Comps = New System.Windows.Forms.ListView()
        Me.col_CompName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_CompPlace = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_CompDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btn_Open = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Info
        '
        Me.lbl_Info.AutoSize = True
        Me.lbl_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info.Location = New System.Drawing.Point(20, 15)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(300, 20)
        Me.lbl_Info.TabIndex = 0
        Me.lbl_Info.Text = "Select the competition to open"
        '
        'lview_Comps
        '
        Me.lview_Comps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lview_Comps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_CompName, Me.col_CompPlace, Me.col_CompDate})
        Me.lview_Comps.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lview_Comps.FullRowSelect = True
        Me.lview_Comps.HideSelection = False
        Me.lview_Comps.Location = New System.Drawing.Point(20, 45)
        Me.lview_Comps.MultiSelect = False
        Me.lview_Comps.Name = "lview_Comps"
        Me.lview_Comps.Size = New System.Drawing.Size(740, 340)
        Me.lview_Comps.TabIndex = 1
        Me.lview_Comps.UseCompatibleStateImageBehavior = False
        Me.lview_Comps.View = System.Windows.Forms.View.Details
        '
        'col_CompName
        '
        Me.col_CompName.Text = "Competition"
        Me.col_CompName.Width = 340
        '
        'col_CompPlace
        '
        Me.col_CompPlace.Text = "Place"
        Me.col_CompPlace.Width = 250
        '
        'col_CompDate
        '
        Me.col_CompDate.Text = "Date"
        Me.col_CompDate.Width = 120
        '
        'btn_Open
        '
        Me.btn_Open.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Open.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Open.Location = New System.Drawing.Point(480, 400)
        Me.btn_Open.Name = "btn_Open"
        Me.btn_Open.Size = New System.Drawing.Size(130, 40)
        Me.btn_Open.TabIndex = 2
        Me.btn_Open.Text = "Open"
        Me.btn_Open.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.Location = New System.Drawing.Point(630, 400)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(130, 40)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_OpnComp
        '
        Me.AcceptButton = Me.btn_Open
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(780, 455)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Open)
        Me.Controls.Add(Me.lview_Comps)
        Me.Controls.Add(Me.lbl_Info)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_OpnComp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open Competition"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
    Friend WithEvents lview_Comps As System.Windows.Forms.ListView
    Friend WithEvents col_CompName As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_CompPlace As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_CompDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_Open As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
