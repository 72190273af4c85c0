<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LogoAdmin1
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
        Me.btn_SaveClose = New System.Windows.Forms.Button()
        Me.btn_UseDefaultLogos = New System.Windows.Forms.Button()
        Me.btn_AddRightLogo = New System.Windows.Forms.Button()
        Me.btn_RemoveLeftLogo = New System.Windows.Forms.Button()
        Me.btn_RemoveRightLogo = New System.Windows.Forms.Button()
        Me.btn_AddLeftLogo = New System.Windows.Forms.Button()
        Me.pnl_PaperTop = New System.Windows.Forms.Panel()
        Me.lbl_DocTypeCenter = New System.Windows.Forms.Label()
        Me.pbox_LogoLeft = New System.Windows.Forms.PictureBox()
        Me.lbl_DocTypeLeft = New System.Windows.Forms.Label()
        Me.pbox_LogoRight = New System.Windows.Forms.PictureBox()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.lbl_DocTypeRight = New System.Windows.Forms.Label()
        Me.lbl_CompLocationDate = New System.Windows.Forms.Label()
        Me.btn_Help = New System.Windows.Forms.Button()
        Me.chbox_AlsoUseThisComp = New System.Windows.Forms.CheckBox()
        Me.btn_ImportNewLogo = New System.Windows.Forms.Button()
        Me.btn_CancelClose = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.pnl_PaperExample = New System.Windows.Forms.Panel()
        Me.tbox_LogoConfigType = New System.Windows.Forms.TextBox()
        Me.tbox_Info = New System.Windows.Forms.TextBox()
        Me.pnl_Buttons = New System.Windows.Forms.Panel()
        Me.pnl_PaperTop.SuspendLayout()
        CType(Me.pbox_LogoLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbox_LogoRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_PaperExample.SuspendLayout()
        Me.pnl_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(23, 28)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(210, 68)
        Me.btn_SaveClose.TabIndex = 0
        Me.btn_SaveClose.Text = "Save && Close"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        '
        'btn_UseDefaultLogos
        '
        Me.btn_UseDefaultLogos.Location = New System.Drawing.Point(372, 18)
        Me.btn_UseDefaultLogos.Name = "btn_UseDefaultLogos"
        Me.btn_UseDefaultLogos.Size = New System.Drawing.Size(173, 40)
        Me.btn_UseDefaultLogos.TabIndex = 10
        Me.btn_UseDefaultLogos.Text = "Use Default Logos"
        Me.btn_UseDefaultLogos.UseVisualStyleBackColor = True
        '
        'btn_AddRightLogo
        '
        Me.btn_AddRightLogo.Location = New System.Drawing.Point(713, 94)
        Me.btn_AddRightLogo.Name = "btn_AddRightLogo"
        Me.btn_AddRightLogo.Size = New System.Drawing.Size(173, 54)
        Me.btn_AddRightLogo.TabIndex = 8
        Me.btn_AddRightLogo.Text = "Add Logo Here"
        Me.btn_AddRightLogo.UseVisualStyleBackColor = True
        '
        'btn_RemoveLeftLogo
        '
        Me.btn_RemoveLeftLogo.Location = New System.Drawing.Point(23, 18)
        Me.btn_RemoveLeftLogo.Name = "btn_RemoveLeftLogo"
        Me.btn_RemoveLeftLogo.Size = New System.Drawing.Size(170, 52)
        Me.btn_RemoveLeftLogo.TabIndex = 7
        Me.btn_RemoveLeftLogo.Text = "Remove This Logo"
        Me.btn_RemoveLeftLogo.UseVisualStyleBackColor = True
        '
        'btn_RemoveRightLogo
        '
        Me.btn_RemoveRightLogo.Location = New System.Drawing.Point(713, 23)
        Me.btn_RemoveRightLogo.Name = "btn_RemoveRightLogo"
        Me.btn_RemoveRightLogo.Size = New System.Drawing.Size(173, 52)
        Me.btn_RemoveRightLogo.TabIndex = 6
        Me.btn_RemoveRightLogo.Text = "Remove This Logo"
        Me.btn_RemoveRightLogo.UseVisualStyleBackColor = True
        '
        'btn_AddLeftLogo
        '
        Me.btn_AddLeftLogo.Location = New System.Drawing.Point(22, 77)
        Me.btn_AddLeftLogo.Name = "btn_AddLeftLogo"
        Me.btn_AddLeftLogo.Size = New System.Drawing.Size(170, 54)
        Me.btn_AddLeftLogo.TabIndex = 5
        Me.btn_AddLeftLogo.Text = "Add Logo Here"
        Me.btn_AddLeftLogo.UseVisualStyleBackColor = True
        '
        'pnl_PaperTop
        '
        Me.pnl_PaperTop.Controls.Add(Me.lbl_DocTypeCenter)
        Me.pnl_PaperTop.Controls.Add(Me.pbox_LogoLeft)
        Me.pnl_PaperTop.Controls.Add(Me.lbl_DocTypeLeft)
        Me.pnl_PaperTop.Controls.Add(Me.pbox_LogoRight)
        Me.pnl_PaperTop.Controls.Add(Me.lbl_CompName)
        Me.pnl_PaperTop.Controls.Add(Me.lbl_DocTypeRight)
        Me.pnl_PaperTop.Controls.Add(Me.lbl_CompLocationDate)
        Me.pnl_PaperTop.Location = New System.Drawing.Point(32, 186)
        Me.pnl_PaperTop.Name = "pnl_PaperTop"
        Me.pnl_PaperTop.Size = New System.Drawing.Size(854, 209)
        Me.pnl_PaperTop.TabIndex = 5
        '
        'lbl_DocTypeCenter
        '
        Me.lbl_DocTypeCenter.AutoSize = True
        Me.lbl_DocTypeCenter.Location = New System.Drawing.Point(401, 61)
        Me.lbl_DocTypeCenter.Name = "lbl_DocTypeCenter"
        Me.lbl_DocTypeCenter.Size = New System.Drawing.Size(52, 13)
        Me.lbl_DocTypeCenter.TabIndex = 5
        Me.lbl_DocTypeCenter.Text = "Race List"
        '
        'pbox_LogoLeft
        '
        Me.pbox_LogoLeft.Location = New System.Drawing.Point(18, 25)
        Me.pbox_LogoLeft.Name = "pbox_LogoLeft"
        Me.pbox_LogoLeft.Size = New System.Drawing.Size(70, 70)
        Me.pbox_LogoLeft.TabIndex = 0
        Me.pbox_LogoLeft.TabStop = False
        '
        'lbl_DocTypeLeft
        '
        Me.lbl_DocTypeLeft.AutoSize = True
        Me.lbl_DocTypeLeft.Location = New System.Drawing.Point(118, 61)
        Me.lbl_DocTypeLeft.Name = "lbl_DocTypeLeft"
        Me.lbl_DocTypeLeft.Size = New System.Drawing.Size(52, 13)
        Me.lbl_DocTypeLeft.TabIndex = 0
        Me.lbl_DocTypeLeft.Text = "Race List"
        '
        'pbox_LogoRight
        '
        Me.pbox_LogoRight.Location = New System.Drawing.Point(764, 25)
        Me.pbox_LogoRight.Name = "pbox_LogoRight"
        Me.pbox_LogoRight.Size = New System.Drawing.Size(70, 70)
        Me.pbox_LogoRight.TabIndex = 4
        Me.pbox_LogoRight.TabStop = False
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Location = New System.Drawing.Point(372, 116)
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.Size = New System.Drawing.Size(63, 13)
        Me.lbl_CompName.TabIndex = 2
        Me.lbl_CompName.Text = "Spring Pairs"
        '
        'lbl_DocTypeRight
        '
        Me.lbl_DocTypeRight.AutoSize = True
        Me.lbl_DocTypeRight.Location = New System.Drawing.Point(634, 61)
        Me.lbl_DocTypeRight.Name = "lbl_DocTypeRight"
        Me.lbl_DocTypeRight.Size = New System.Drawing.Size(52, 13)
        Me.lbl_DocTypeRight.TabIndex = 1
        Me.lbl_DocTypeRight.Text = "Race List"
        '
        'lbl_CompLocationDate
        '
        Me.lbl_CompLocationDate.AutoSize = True
        Me.lbl_CompLocationDate.Location = New System.Drawing.Point(337, 163)
        Me.lbl_CompLocationDate.Name = "lbl_CompLocationDate"
        Me.lbl_CompLocationDate.Size = New System.Drawing.Size(143, 13)
        Me.lbl_CompLocationDate.TabIndex = 3
        Me.lbl_CompLocationDate.Text = "Somewhere, 2 - 3 April, 2018"
        '
        'btn_Help
        '
        Me.btn_Help.Location = New System.Drawing.Point(23, 335)
        Me.btn_Help.Name = "btn_Help"
        Me.btn_Help.Size = New System.Drawing.Size(210, 73)
        Me.btn_Help.TabIndex = 4
        Me.btn_Help.Text = "Help && Instructions"
        Me.btn_Help.UseVisualStyleBackColor = True
        '
        'chbox_AlsoUseThisComp
        '
        Me.chbox_AlsoUseThisComp.AutoSize = True
        Me.chbox_AlsoUseThisComp.Location = New System.Drawing.Point(23, 120)
        Me.chbox_AlsoUseThisComp.Name = "chbox_AlsoUseThisComp"
        Me.chbox_AlsoUseThisComp.Size = New System.Drawing.Size(187, 17)
        Me.chbox_AlsoUseThisComp.TabIndex = 3
        Me.chbox_AlsoUseThisComp.Text = "Also Assign to Current Competition"
        Me.chbox_AlsoUseThisComp.UseVisualStyleBackColor = True
        '
        'btn_ImportNewLogo
        '
        Me.btn_ImportNewLogo.Location = New System.Drawing.Point(23, 250)
        Me.btn_ImportNewLogo.Name = "btn_ImportNewLogo"
        Me.btn_ImportNewLogo.Size = New System.Drawing.Size(210, 67)
        Me.btn_ImportNewLogo.TabIndex = 2
        Me.btn_ImportNewLogo.Text = "Import your own Logo"
        Me.btn_ImportNewLogo.UseVisualStyleBackColor = True
        '
        'btn_CancelClose
        '
        Me.btn_CancelClose.Location = New System.Drawing.Point(23, 172)
        Me.btn_CancelClose.Name = "btn_CancelClose"
        Me.btn_CancelClose.Size = New System.Drawing.Size(210, 66)
        Me.btn_CancelClose.TabIndex = 1
        Me.btn_CancelClose.Text = "Cancel && Close"
        Me.btn_CancelClose.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(41, 24)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(178, 13)
        Me.lbl_Heading.TabIndex = 2
        Me.lbl_Heading.Text = "Configure Logos for PDF documents"
        '
        'pnl_PaperExample
        '
        Me.pnl_PaperExample.Controls.Add(Me.tbox_LogoConfigType)
        Me.pnl_PaperExample.Controls.Add(Me.tbox_Info)
        Me.pnl_PaperExample.Controls.Add(Me.pnl_PaperTop)
        Me.pnl_PaperExample.Controls.Add(Me.btn_RemoveLeftLogo)
        Me.pnl_PaperExample.Controls.Add(Me.btn_AddRightLogo)
        Me.pnl_PaperExample.Controls.Add(Me.btn_AddLeftLogo)
        Me.pnl_PaperExample.Controls.Add(Me.btn_RemoveRightLogo)
        Me.pnl_PaperExample.Controls.Add(Me.btn_UseDefaultLogos)
        Me.pnl_PaperExample.Location = New System.Drawing.Point(21, 107)
        Me.pnl_PaperExample.Name = "pnl_PaperExample"
        Me.pnl_PaperExample.Size = New System.Drawing.Size(900, 516)
        Me.pnl_PaperExample.TabIndex = 11
        '
        'tbox_LogoConfigType
        '
        Me.tbox_LogoConfigType.Location = New System.Drawing.Point(20, 442)
        Me.tbox_LogoConfigType.Name = "tbox_LogoConfigType"
        Me.tbox_LogoConfigType.Size = New System.Drawing.Size(510, 20)
        Me.tbox_LogoConfigType.TabIndex = 13
        Me.tbox_LogoConfigType.Text = "This is the Default config or only for this Comp"
        '
        'tbox_Info
        '
        Me.tbox_Info.Location = New System.Drawing.Point(298, 77)
        Me.tbox_Info.Multiline = True
        Me.tbox_Info.Name = "tbox_Info"
        Me.tbox_Info.Size = New System.Drawing.Size(335, 71)
        Me.tbox_Info.TabIndex = 12
        Me.tbox_Info.Text = "This is an example of how the upper part of the PDF documents will look like"
        '
        'pnl_Buttons
        '
        Me.pnl_Buttons.Controls.Add(Me.btn_Help)
        Me.pnl_Buttons.Controls.Add(Me.btn_SaveClose)
        Me.pnl_Buttons.Controls.Add(Me.chbox_AlsoUseThisComp)
        Me.pnl_Buttons.Controls.Add(Me.btn_CancelClose)
        Me.pnl_Buttons.Controls.Add(Me.btn_ImportNewLogo)
        Me.pnl_Buttons.Location = New System.Drawing.Point(927, 24)
        Me.pnl_Buttons.Name = "pnl_Buttons"
        Me.pnl_Buttons.Size = New System.Drawing.Size(283, 504)
        Me.pnl_Buttons.TabIndex = 5
        '
        'frm_LogoAdmin1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1221, 729)
        Me.Controls.Add(Me.pnl_Buttons)
        Me.Controls.Add(Me.pnl_PaperExample)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_LogoAdmin1"
        Me.Text = "Manage your Logos"
        Me.pnl_PaperTop.ResumeLayout(False)
        Me.pnl_PaperTop.PerformLayout()
        CType(Me.pbox_LogoLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbox_LogoRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_PaperExample.ResumeLayout(False)
        Me.pnl_PaperExample.PerformLayout()
        Me.pnl_Buttons.ResumeLayout(False)
        Me.pnl_Buttons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
    Friend WithEvents pbox_LogoLeft As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_CompLocationDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents lbl_DocTypeRight As System.Windows.Forms.Label
    Friend WithEvents lbl_DocTypeLeft As System.Windows.Forms.Label
    Friend WithEvents pnl_PaperTop As System.Windows.Forms.Panel
    Friend WithEvents pbox_LogoRight As System.Windows.Forms.PictureBox
    Friend WithEvents btn_RemoveRightLogo As System.Windows.Forms.Button
    Friend WithEvents btn_AddLeftLogo As System.Windows.Forms.Button
    Friend WithEvents btn_AddRightLogo As System.Windows.Forms.Button
    Friend WithEvents btn_RemoveLeftLogo As System.Windows.Forms.Button
    Friend WithEvents btn_ImportNewLogo As System.Windows.Forms.Button
    Friend WithEvents btn_CancelClose As System.Windows.Forms.Button
    Friend WithEvents chbox_AlsoUseThisComp As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents lbl_DocTypeCenter As System.Windows.Forms.Label
    Friend WithEvents btn_Help As System.Windows.Forms.Button
    Friend WithEvents btn_UseDefaultLogos As System.Windows.Forms.Button
    Friend WithEvents pnl_PaperExample As System.Windows.Forms.Panel
    Friend WithEvents tbox_Info As System.Windows.Forms.TextBox
    Friend WithEvents tbox_LogoConfigType As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Buttons As System.Windows.Forms.Panel
End Class
