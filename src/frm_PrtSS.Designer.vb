<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_PrtSS
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   <System.Diagnostics.DebuggerNonUserCode()>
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
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.chbox_UseHatColor = New System.Windows.Forms.CheckBox()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.chbox_UseHatColorShortCode = New System.Windows.Forms.CheckBox()
        Me.chbox_PrintStartTimes = New System.Windows.Forms.CheckBox()
        Me.chbox_PrintArenaName = New System.Windows.Forms.CheckBox()
        Me.chbox_PrintAssistantReferees = New System.Windows.Forms.CheckBox()
        Me.chbox_PrintArenaParty = New System.Windows.Forms.CheckBox()
        Me.chbox_PPonAllPages = New System.Windows.Forms.CheckBox()
        Me.chbox_CFasFirstColumn = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(468, 248)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(100, 25)
        Me.btn_Cancel.TabIndex = 5
        Me.btn_Cancel.Text = "Cancel Print"
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_OK.Location = New System.Drawing.Point(309, 248)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 25)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "Print"
        '
        'chbox_UseHatColor
        '
        Me.chbox_UseHatColor.AutoSize = True
        Me.chbox_UseHatColor.Location = New System.Drawing.Point(22, 71)
        Me.chbox_UseHatColor.Name = "chbox_UseHatColor"
        Me.chbox_UseHatColor.Size = New System.Drawing.Size(229, 17)
        Me.chbox_UseHatColor.TabIndex = 6
        Me.chbox_UseHatColor.Text = "Use Hat Colour on the Paper Score Sheets"
        Me.chbox_UseHatColor.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(19, 15)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(303, 17)
        Me.lbl_Heading.TabIndex = 4
        Me.lbl_Heading.Text = "Print options for the Paper Score Sheets"
        '
        'chbox_UseHatColorShortCode
        '
        Me.chbox_UseHatColorShortCode.AutoSize = True
        Me.chbox_UseHatColorShortCode.Location = New System.Drawing.Point(51, 103)
        Me.chbox_UseHatColorShortCode.Name = "chbox_UseHatColorShortCode"
        Me.chbox_UseHatColorShortCode.Size = New System.Drawing.Size(183, 17)
        Me.chbox_UseHatColorShortCode.TabIndex = 7
        Me.chbox_UseHatColorShortCode.Text = "Also print Hat Colour Short Codes"
        Me.chbox_UseHatColorShortCode.UseVisualStyleBackColor = True
        '
        'chbox_PrintStartTimes
        '
        Me.chbox_PrintStartTimes.AutoSize = True
        Me.chbox_PrintStartTimes.Location = New System.Drawing.Point(309, 71)
        Me.chbox_PrintStartTimes.Name = "chbox_PrintStartTimes"
        Me.chbox_PrintStartTimes.Size = New System.Drawing.Size(126, 17)
        Me.chbox_PrintStartTimes.TabIndex = 8
        Me.chbox_PrintStartTimes.Text = "Also Print Start Times"
        Me.chbox_PrintStartTimes.UseVisualStyleBackColor = True
        '
        'chbox_PrintArenaName
        '
        Me.chbox_PrintArenaName.AutoSize = True
        Me.chbox_PrintArenaName.Location = New System.Drawing.Point(309, 103)
        Me.chbox_PrintArenaName.Name = "chbox_PrintArenaName"
        Me.chbox_PrintArenaName.Size = New System.Drawing.Size(132, 17)
        Me.chbox_PrintArenaName.TabIndex = 9
        Me.chbox_PrintArenaName.Text = "Also Print Arena Name"
        Me.chbox_PrintArenaName.UseVisualStyleBackColor = True
        '
        'chbox_PrintAssistantReferees
        '
        Me.chbox_PrintAssistantReferees.AutoSize = True
        Me.chbox_PrintAssistantReferees.Location = New System.Drawing.Point(309, 177)
        Me.chbox_PrintAssistantReferees.Name = "chbox_PrintAssistantReferees"
        Me.chbox_PrintAssistantReferees.Size = New System.Drawing.Size(161, 17)
        Me.chbox_PrintAssistantReferees.TabIndex = 10
        Me.chbox_PrintAssistantReferees.Text = "Also Print Assistant Referees"
        Me.chbox_PrintAssistantReferees.UseVisualStyleBackColor = True
        '
        'chbox_PrintArenaParty
        '
        Me.chbox_PrintArenaParty.AutoSize = True
        Me.chbox_PrintArenaParty.Location = New System.Drawing.Point(309, 139)
        Me.chbox_PrintArenaParty.Name = "chbox_PrintArenaParty"
        Me.chbox_PrintArenaParty.Size = New System.Drawing.Size(128, 17)
        Me.chbox_PrintArenaParty.TabIndex = 11
        Me.chbox_PrintArenaParty.Text = "Also Print Arena Party"
        Me.chbox_PrintArenaParty.UseVisualStyleBackColor = True
        '
        'chbox_PPonAllPages
        '
        Me.chbox_PPonAllPages.AutoSize = True
        Me.chbox_PPonAllPages.Location = New System.Drawing.Point(521, 103)
        Me.chbox_PPonAllPages.Name = "chbox_PPonAllPages"
        Me.chbox_PPonAllPages.Size = New System.Drawing.Size(210, 17)
        Me.chbox_PPonAllPages.TabIndex = 12
        Me.chbox_PPonAllPages.Text = "Print Penalty Point Column on all pages"
        Me.chbox_PPonAllPages.UseVisualStyleBackColor = True
        '
        'chbox_CFasFirstColumn
        '
        Me.chbox_CFasFirstColumn.AutoSize = True
        Me.chbox_CFasFirstColumn.Location = New System.Drawing.Point(521, 71)
        Me.chbox_CFasFirstColumn.Name = "chbox_CFasFirstColumn"
        Me.chbox_CFasFirstColumn.Size = New System.Drawing.Size(194, 17)
        Me.chbox_CFasFirstColumn.TabIndex = 13
        Me.chbox_CFasFirstColumn.Text = "Print Carried Forward as first column"
        Me.chbox_CFasFirstColumn.UseVisualStyleBackColor = True
        '
        'frm_PrtSS
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(992, 305)
        Me.ControlBox = False
        Me.Controls.Add(Me.chbox_CFasFirstColumn)
        Me.Controls.Add(Me.chbox_PPonAllPages)
        Me.Controls.Add(Me.chbox_PrintArenaParty)
        Me.Controls.Add(Me.chbox_PrintAssistantReferees)
        Me.Controls.Add(Me.chbox_PrintArenaName)
        Me.Controls.Add(Me.chbox_PrintStartTimes)
        Me.Controls.Add(Me.chbox_UseHatColorShortCode)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.chbox_UseHatColor)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_PrtSS"
        Me.Text = "frm_PrtSS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

   End Sub
   Friend WithEvents btn_Cancel As System.Windows.Forms.Button
   Friend WithEvents btn_OK As System.Windows.Forms.Button
   Friend WithEvents chbox_UseHatColor As System.Windows.Forms.CheckBox
   Friend WithEvents lbl_Heading As System.Windows.Forms.Label
   Friend WithEvents chbox_UseHatColorShortCode As System.Windows.Forms.CheckBox
   Friend WithEvents chbox_PrintStartTimes As System.Windows.Forms.CheckBox
   Friend WithEvents chbox_PrintArenaName As System.Windows.Forms.CheckBox
   Friend WithEvents chbox_PrintAssistantReferees As System.Windows.Forms.CheckBox
   Friend WithEvents chbox_PrintArenaParty As System.Windows.Forms.CheckBox
   Friend WithEvents chbox_PPonAllPages As System.Windows.Forms.CheckBox
   Friend WithEvents chbox_CFasFirstColumn As System.Windows.Forms.CheckBox

End Class
