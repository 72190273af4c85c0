<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOss1
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ChOss1))
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.btn_AddNewTPI = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.pnl_SHBP = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_AddExistingTPI = New System.Windows.Forms.Button()
        Me.btn_AddHeat = New System.Windows.Forms.Button()
        Me.btn_DelHeat = New System.Windows.Forms.Button()
        Me.btn_AddLine = New System.Windows.Forms.Button()
        Me.btn_DelLine = New System.Windows.Forms.Button()
        Me.lbl_Heat = New System.Windows.Forms.Label()
        Me.lbl_Session = New System.Windows.Forms.Label()
        Me.btn_RenameTPI = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Location = New System.Drawing.Point(32, 74)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.Size = New System.Drawing.Size(721, 217)
        Me.rtbox_Info.TabIndex = 55
        Me.rtbox_Info.Text = resources.GetString("rtbox_Info.Text")
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(788, 31)
        Me.lbl_Heading.TabIndex = 54
        Me.lbl_Heading.Text = "Adding, Deleting or Moving TPIs in the Online Score Sheets"
        '
        'btn_AddNewTPI
        '
        Me.btn_AddNewTPI.Location = New System.Drawing.Point(928, 71)
        Me.btn_AddNewTPI.Name = "btn_AddNewTPI"
        Me.btn_AddNewTPI.Size = New System.Drawing.Size(238, 34)
        Me.btn_AddNewTPI.TabIndex = 53
        Me.btn_AddNewTPI.Text = "Add a new Team"
        Me.btn_AddNewTPI.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(779, 107)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(118, 25)
        Me.btn_Close.TabIndex = 51
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(779, 71)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(118, 25)
        Me.btn_Save.TabIndex = 50
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'pnl_SHBP
        '
        Me.pnl_SHBP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_SHBP.Location = New System.Drawing.Point(32, 314)
        Me.pnl_SHBP.Name = "pnl_SHBP"
        Me.pnl_SHBP.Size = New System.Drawing.Size(1039, 57)
        Me.pnl_SHBP.TabIndex = 70
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(779, 283)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(118, 25)
        Me.Button1.TabIndex = 71
        Me.Button1.Text = "Info"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btn_AddExistingTPI
        '
        Me.btn_AddExistingTPI.Location = New System.Drawing.Point(928, 111)
        Me.btn_AddExistingTPI.Name = "btn_AddExistingTPI"
        Me.btn_AddExistingTPI.Size = New System.Drawing.Size(238, 23)
        Me.btn_AddExistingTPI.TabIndex = 72
        Me.btn_AddExistingTPI.Text = "Add a previously deleted team to this Session"
        Me.btn_AddExistingTPI.UseVisualStyleBackColor = True
        '
        'btn_AddHeat
        '
        Me.btn_AddHeat.Location = New System.Drawing.Point(928, 140)
        Me.btn_AddHeat.Name = "btn_AddHeat"
        Me.btn_AddHeat.Size = New System.Drawing.Size(238, 23)
        Me.btn_AddHeat.TabIndex = 73
        Me.btn_AddHeat.Text = "Add a new empty Heat"
        Me.btn_AddHeat.UseVisualStyleBackColor = True
        '
        'btn_DelHeat
        '
        Me.btn_DelHeat.Location = New System.Drawing.Point(928, 178)
        Me.btn_DelHeat.Name = "btn_DelHeat"
        Me.btn_DelHeat.Size = New System.Drawing.Size(238, 23)
        Me.btn_DelHeat.TabIndex = 74
        Me.btn_DelHeat.Text = "Delete this empty Heat"
        Me.btn_DelHeat.UseVisualStyleBackColor = True
        '
        'btn_AddLine
        '
        Me.btn_AddLine.Location = New System.Drawing.Point(928, 220)
        Me.btn_AddLine.Name = "btn_AddLine"
        Me.btn_AddLine.Size = New System.Drawing.Size(238, 23)
        Me.btn_AddLine.TabIndex = 75
        Me.btn_AddLine.Text = "Add a new Line to this Heat"
        Me.btn_AddLine.UseVisualStyleBackColor = True
        '
        'btn_DelLine
        '
        Me.btn_DelLine.Location = New System.Drawing.Point(928, 249)
        Me.btn_DelLine.Name = "btn_DelLine"
        Me.btn_DelLine.Size = New System.Drawing.Size(238, 23)
        Me.btn_DelLine.TabIndex = 76
        Me.btn_DelLine.Text = "Delete a Line from this Heat"
        Me.btn_DelLine.UseVisualStyleBackColor = True
        '
        'lbl_Heat
        '
        Me.lbl_Heat.AutoSize = True
        Me.lbl_Heat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heat.Location = New System.Drawing.Point(785, 218)
        Me.lbl_Heat.Name = "lbl_Heat"
        Me.lbl_Heat.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Heat.TabIndex = 78
        Me.lbl_Heat.Text = "Heat"
        '
        'lbl_Session
        '
        Me.lbl_Session.AutoSize = True
        Me.lbl_Session.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Session.Location = New System.Drawing.Point(785, 178)
        Me.lbl_Session.Name = "lbl_Session"
        Me.lbl_Session.Size = New System.Drawing.Size(73, 20)
        Me.lbl_Session.TabIndex = 77
        Me.lbl_Session.Text = "Session"
        '
        'btn_RenameTPI
        '
        Me.btn_RenameTPI.Location = New System.Drawing.Point(928, 42)
        Me.btn_RenameTPI.Name = "btn_RenameTPI"
        Me.btn_RenameTPI.Size = New System.Drawing.Size(238, 23)
        Me.btn_RenameTPI.TabIndex = 79
        Me.btn_RenameTPI.Text = "Rename TPI"
        Me.btn_RenameTPI.UseVisualStyleBackColor = True
        '
        'frm_ChOss1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 20)
        Me.ClientSize = New System.Drawing.Size(1178, 576)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_RenameTPI)
        Me.Controls.Add(Me.lbl_Heat)
        Me.Controls.Add(Me.lbl_Session)
        Me.Controls.Add(Me.btn_DelLine)
        Me.Controls.Add(Me.btn_AddLine)
        Me.Controls.Add(Me.btn_DelHeat)
        Me.Controls.Add(Me.btn_AddHeat)
        Me.Controls.Add(Me.btn_AddExistingTPI)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.pnl_SHBP)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_AddNewTPI)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Name = "frm_ChOss1"
        Me.Text = "frm_ChOss1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_AddNewTPI As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents pnl_SHBP As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_AddExistingTPI As System.Windows.Forms.Button
    Friend WithEvents btn_AddHeat As System.Windows.Forms.Button
    Friend WithEvents btn_DelHeat As System.Windows.Forms.Button
    Friend WithEvents btn_AddLine As System.Windows.Forms.Button
    Friend WithEvents btn_DelLine As System.Windows.Forms.Button
    Friend WithEvents lbl_Heat As System.Windows.Forms.Label
    Friend WithEvents lbl_Session As System.Windows.Forms.Label
    Friend WithEvents btn_RenameTPI As System.Windows.Forms.Button
#End Region
End Class
