<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOss2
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
        Me.rbtn_HeatView = New System.Windows.Forms.RadioButton
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox
        Me.gbox_HowToView = New System.Windows.Forms.GroupBox
        Me.rbtn_SessionView = New System.Windows.Forms.RadioButton
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.pnl_SHBP = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.btn_AddRaceS = New System.Windows.Forms.Button
        Me.btn_SwapFirstLastRacesH = New System.Windows.Forms.Button
        Me.btn_ReverseAllRacesH = New System.Windows.Forms.Button
        Me.lbl_Heat = New System.Windows.Forms.Label
        Me.lbl_Session = New System.Windows.Forms.Label
        Me.btn_AddRaceH = New System.Windows.Forms.Button
        Me.gbox_HowToView.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbtn_HeatView
        '
        Me.rbtn_HeatView.AutoSize = True
        Me.rbtn_HeatView.Location = New System.Drawing.Point(14, 57)
        Me.rbtn_HeatView.Name = "rbtn_HeatView"
        Me.rbtn_HeatView.Size = New System.Drawing.Size(74, 17)
        Me.rbtn_HeatView.TabIndex = 1
        Me.rbtn_HeatView.TabStop = True
        Me.rbtn_HeatView.Text = "Heat View"
        Me.rbtn_HeatView.UseVisualStyleBackColor = True
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Location = New System.Drawing.Point(30, 72)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.Size = New System.Drawing.Size(721, 167)
        Me.rtbox_Info.TabIndex = 58
        Me.rtbox_Info.Text = ""
        '
        'gbox_HowToView
        '
        Me.gbox_HowToView.Controls.Add(Me.rbtn_HeatView)
        Me.gbox_HowToView.Controls.Add(Me.rbtn_SessionView)
        Me.gbox_HowToView.Location = New System.Drawing.Point(163, 400)
        Me.gbox_HowToView.Name = "gbox_HowToView"
        Me.gbox_HowToView.Size = New System.Drawing.Size(118, 90)
        Me.gbox_HowToView.TabIndex = 57
        Me.gbox_HowToView.TabStop = False
        Me.gbox_HowToView.Text = "How To View"
        Me.gbox_HowToView.Visible = False
        '
        'rbtn_SessionView
        '
        Me.rbtn_SessionView.AutoSize = True
        Me.rbtn_SessionView.Location = New System.Drawing.Point(14, 25)
        Me.rbtn_SessionView.Name = "rbtn_SessionView"
        Me.rbtn_SessionView.Size = New System.Drawing.Size(88, 17)
        Me.rbtn_SessionView.TabIndex = 0
        Me.rbtn_SessionView.TabStop = True
        Me.rbtn_SessionView.Text = "Session View"
        Me.rbtn_SessionView.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(841, 31)
        Me.lbl_Heading.TabIndex = 56
        Me.lbl_Heading.Text = "Adding, Deleting or Changing Races in the Online Score Sheets"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(777, 108)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(118, 25)
        Me.btn_Close.TabIndex = 54
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(777, 72)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(118, 25)
        Me.btn_Save.TabIndex = 53
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'pnl_SHBP
        '
        Me.pnl_SHBP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_SHBP.Location = New System.Drawing.Point(30, 254)
        Me.pnl_SHBP.Name = "pnl_SHBP"
        Me.pnl_SHBP.Size = New System.Drawing.Size(1039, 57)
        Me.pnl_SHBP.TabIndex = 67
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(951, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(118, 25)
        Me.Button1.TabIndex = 72
        Me.Button1.Text = "Info"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btn_AddRaceS
        '
        Me.btn_AddRaceS.Location = New System.Drawing.Point(926, 72)
        Me.btn_AddRaceS.Name = "btn_AddRaceS"
        Me.btn_AddRaceS.Size = New System.Drawing.Size(92, 25)
        Me.btn_AddRaceS.TabIndex = 73
        Me.btn_AddRaceS.Text = "Add Race"
        Me.btn_AddRaceS.UseVisualStyleBackColor = True
        '
        'btn_SwapFirstLastRacesH
        '
        Me.btn_SwapFirstLastRacesH.Location = New System.Drawing.Point(926, 108)
        Me.btn_SwapFirstLastRacesH.Name = "btn_SwapFirstLastRacesH"
        Me.btn_SwapFirstLastRacesH.Size = New System.Drawing.Size(214, 25)
        Me.btn_SwapFirstLastRacesH.TabIndex = 76
        Me.btn_SwapFirstLastRacesH.Text = "Swap first and last race for this Heat"
        Me.btn_SwapFirstLastRacesH.UseVisualStyleBackColor = True
        '
        'btn_ReverseAllRacesH
        '
        Me.btn_ReverseAllRacesH.Location = New System.Drawing.Point(926, 149)
        Me.btn_ReverseAllRacesH.Name = "btn_ReverseAllRacesH"
        Me.btn_ReverseAllRacesH.Size = New System.Drawing.Size(214, 25)
        Me.btn_ReverseAllRacesH.TabIndex = 77
        Me.btn_ReverseAllRacesH.Text = "Swap All races for this Heat"
        Me.btn_ReverseAllRacesH.UseVisualStyleBackColor = True
        '
        'lbl_Heat
        '
        Me.lbl_Heat.AutoSize = True
        Me.lbl_Heat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heat.Location = New System.Drawing.Point(773, 194)
        Me.lbl_Heat.Name = "lbl_Heat"
        Me.lbl_Heat.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Heat.TabIndex = 79
        Me.lbl_Heat.Text = "Heat"
        '
        'lbl_Session
        '
        Me.lbl_Session.AutoSize = True
        Me.lbl_Session.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Session.Location = New System.Drawing.Point(773, 154)
        Me.lbl_Session.Name = "lbl_Session"
        Me.lbl_Session.Size = New System.Drawing.Size(73, 20)
        Me.lbl_Session.TabIndex = 78
        Me.lbl_Session.Text = "Session"
        '
        'btn_AddRaceH
        '
        Me.btn_AddRaceH.Location = New System.Drawing.Point(1048, 72)
        Me.btn_AddRaceH.Name = "btn_AddRaceH"
        Me.btn_AddRaceH.Size = New System.Drawing.Size(92, 25)
        Me.btn_AddRaceH.TabIndex = 80
        Me.btn_AddRaceH.Text = "Add Race"
        Me.btn_AddRaceH.UseVisualStyleBackColor = True
        '
        'frm_ChOss2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 20)
        Me.ClientSize = New System.Drawing.Size(1175, 560)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_AddRaceH)
        Me.Controls.Add(Me.lbl_Heat)
        Me.Controls.Add(Me.lbl_Session)
        Me.Controls.Add(Me.btn_ReverseAllRacesH)
        Me.Controls.Add(Me.btn_SwapFirstLastRacesH)
        Me.Controls.Add(Me.btn_AddRaceS)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.pnl_SHBP)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.gbox_HowToView)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Name = "frm_ChOss2"
        Me.Text = "frm_ChOss2"
        Me.gbox_HowToView.ResumeLayout(False)
        Me.gbox_HowToView.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbtn_HeatView As System.Windows.Forms.RadioButton
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents gbox_HowToView As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_SessionView As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents pnl_SHBP As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_AddRaceS As System.Windows.Forms.Button
    Friend WithEvents btn_SwapFirstLastRacesH As System.Windows.Forms.Button
    Friend WithEvents btn_ReverseAllRacesH As System.Windows.Forms.Button
    Friend WithEvents lbl_Heat As System.Windows.Forms.Label
    Friend WithEvents lbl_Session As System.Windows.Forms.Label
    Friend WithEvents btn_AddRaceH As System.Windows.Forms.Button
End Class
