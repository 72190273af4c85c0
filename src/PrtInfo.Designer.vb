<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PrtInfo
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
      Me.SuspendLayout()
      '
      'PrtInfo
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(705, 267)
      Me.AutoSize = True
      Me.Name = "PrtInfo"
      Me.Text = "PrtInfo"
      Me.ResumeLayout(False)

   End Sub

   Private lbl_Heading As System.Windows.Forms.Label
   Private lbl_InfoLine1 As System.Windows.Forms.Label
   Private lbl_InfoLine2 As System.Windows.Forms.Label
   Private lbl_InfoLine3 As System.Windows.Forms.Label
   Private lbl_InfoLine4 As System.Windows.Forms.Label
   Private chbox_DisableThis As System.Windows.Forms.CheckBox
   Private btn_OK As System.Windows.Forms.Button
   Private lbl_OKInfo As System.Windows.Forms.Label

End Class
