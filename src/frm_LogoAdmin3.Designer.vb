<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LogoAdmin3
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
        Me.ofd_SelectFile = New System.Windows.Forms.OpenFileDialog()
        Me.FBD_FindFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.btn_OpenFileDialog = New System.Windows.Forms.Button()
        Me.btn_CancelClose = New System.Windows.Forms.Button()
        Me.btn_SaveClose = New System.Windows.Forms.Button()
        Me.rtb_InfoText = New System.Windows.Forms.RichTextBox()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.pbox_NewLogo = New System.Windows.Forms.PictureBox()
        Me.tbox_NewLogoName = New System.Windows.Forms.TextBox()
        CType(Me.pbox_NewLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ofd_SelectFile
        '
        Me.ofd_SelectFile.FileName = "OpenFileDialog1"
        '
        'btn_OpenFileDialog
        '
        Me.btn_OpenFileDialog.Location = New System.Drawing.Point(809, 177)
        Me.btn_OpenFileDialog.Name = "btn_OpenFileDialog"
        Me.btn_OpenFileDialog.Size = New System.Drawing.Size(200, 46)
        Me.btn_OpenFileDialog.TabIndex = 0
        Me.btn_OpenFileDialog.Text = "Select your new Logo"
        Me.btn_OpenFileDialog.UseVisualStyleBackColor = True
        '
        'btn_CancelClose
        '
        Me.btn_CancelClose.Location = New System.Drawing.Point(809, 98)
        Me.btn_CancelClose.Name = "btn_CancelClose"
        Me.btn_CancelClose.Size = New System.Drawing.Size(200, 61)
        Me.btn_CancelClose.TabIndex = 3
        Me.btn_CancelClose.Text = "Cancel && Close"
        Me.btn_CancelClose.UseVisualStyleBackColor = True
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(809, 34)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(200, 58)
        Me.btn_SaveClose.TabIndex = 2
        Me.btn_SaveClose.Text = "Save && Close"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        '
        'rtb_InfoText
        '
        Me.rtb_InfoText.Location = New System.Drawing.Point(25, 105)
        Me.rtb_InfoText.Name = "rtb_InfoText"
        Me.rtb_InfoText.Size = New System.Drawing.Size(739, 377)
        Me.rtb_InfoText.TabIndex = 5
        Me.rtb_InfoText.Text = "Instructions" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "1) ....." & Global.Microsoft.VisualBasic.ChrW(10) & "2) ....." & Global.Microsoft.VisualBasic.ChrW(10) & "3)....." &
        ""
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(31, 41)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(95, 13)
        Me.lbl_Heading.TabIndex = 6
        Me.lbl_Heading.Text = "Import a new Logo"
        '
        'pbox_NewLogo
        '
        Me.pbox_NewLogo.Location = New System.Drawing.Point(809, 244)
        Me.pbox_NewLogo.Name = "pbox_NewLogo"
        Me.pbox_NewLogo.Size = New System.Drawing.Size(200, 200)
        Me.pbox_NewLogo.TabIndex = 7
        Me.pbox_NewLogo.TabStop = False
        '
        'tbox_NewLogoName
        '
        Me.tbox_NewLogoName.Location = New System.Drawing.Point(809, 464)
        Me.tbox_NewLogoName.Name = "tbox_NewLogoName"
        Me.tbox_NewLogoName.Size = New System.Drawing.Size(200, 20)
        Me.tbox_NewLogoName.TabIndex = 9
        '
        'frm_LogoAdmin3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1102, 517)
        Me.Controls.Add(Me.tbox_NewLogoName)
        Me.Controls.Add(Me.pbox_NewLogo)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.rtb_InfoText)
        Me.Controls.Add(Me.btn_CancelClose)
        Me.Controls.Add(Me.btn_SaveClose)
        Me.Controls.Add(Me.btn_OpenFileDialog)
        Me.Name = "frm_LogoAdmin3"
        Me.Text = "Import a Logo"
        CType(Me.pbox_NewLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ofd_SelectFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FBD_FindFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btn_OpenFileDialog As System.Windows.Forms.Button
    Friend WithEvents btn_CancelClose As System.Windows.Forms.Button
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
    Friend WithEvents rtb_InfoText As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents pbox_NewLogo As System.Windows.Forms.PictureBox
    Friend WithEvents tbox_NewLogoName As System.Windows.Forms.TextBox
End Class
