''' <summary>
''' Print confirmation built entirely in code at Load. A click on the form or on any of its controls,
''' other than the check box, closes it.
''' </summary>
Public Class PrtInfo

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call

   End Sub

   ''' <summary>
   ''' Only clicks on the bare form surface arrive here; clicks on the child controls are wired to
   ''' Handler_Close in Load.
   ''' </summary>
   Private Sub PrtInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
      Me.Close()

   End Sub

   Private Sub PrtInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' Every control must exist before ApplyLanguage runs, because that method assigns Text to
      ' each of them and would otherwise hit a null reference.
      lbl_Heading = New Label
      lbl_InfoLine1 = New Label
      lbl_InfoLine2 = New Label
      lbl_InfoLine3 = New Label
      lbl_InfoLine4 = New Label
      btn_OK = New Button
      chbox_DisableThis = New CheckBox
      lbl_OKInfo = New Label

      ApplyLanguage()

      ' Controls are stacked at x = 50, fifty pixels apart from y = 50 down to y = 350, and
      ' AutoSize lets each label grow to fit its text.
      lbl_Heading.Location = New Point(50, 50)
      lbl_Heading.Font = New System.Drawing.Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
      lbl_Heading.AutoSize = True
      AddHandler lbl_Heading.Click, AddressOf Handler_Close
      Me.Controls.Add(lbl_Heading)

      lbl_InfoLine1.Location = New Point(50, 100)
      lbl_InfoLine1.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
      lbl_InfoLine1.AutoSize = True
      AddHandler lbl_InfoLine1.Click, AddressOf Handler_Close
      Me.Controls.Add(lbl_InfoLine1)

      lbl_InfoLine2.Location = New Point(50, 150)
      lbl_InfoLine2.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
      lbl_InfoLine2.AutoSize = True
      AddHandler lbl_InfoLine2.Click, AddressOf Handler_Close
      Me.Controls.Add(lbl_InfoLine2)

      lbl_InfoLine3.Location = New Point(50, 200)
      lbl_InfoLine3.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
      lbl_InfoLine3.AutoSize = True
      AddHandler lbl_InfoLine3.Click, AddressOf Handler_Close
      Me.Controls.Add(lbl_InfoLine3)

      lbl_InfoLine4.Location = New Point(50, 250)
      lbl_InfoLine4.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
      lbl_InfoLine4.AutoSize = True
      AddHandler lbl_InfoLine4.Click, AddressOf Handler_Close
      Me.Controls.Add(lbl_InfoLine4)

      chbox_DisableThis.Location = New Point(50, 300)
      chbox_DisableThis.Font = New System.Drawing.Font("Arial", 14, FontStyle.Regular)
      chbox_DisableThis.AutoSize = True
      ' With TabStop off, Tab never moves focus onto the check box, so focus stays on the OK
      ' button for ENTER.
      chbox_DisableThis.TabStop = False
      ' The check box shares the closing handler, but Handler_Close returns early for it, so
      ' ticking it leaves the window open.
      AddHandler chbox_DisableThis.Click, AddressOf Handler_Close
      Me.Controls.Add(chbox_DisableThis)

      lbl_OKInfo.Location = New Point(50, 350)
      lbl_OKInfo.Font = New System.Drawing.Font("Arial", 14, FontStyle.Regular)
      lbl_OKInfo.AutoSize = True
      AddHandler lbl_OKInfo.Click, AddressOf Handler_Close
      Me.Controls.Add(lbl_OKInfo)

      ' The button is placed at the same point as lbl_OKInfo; its job is to hold focus so that
      ' ENTER clicks it and the form closes through Handler_Close.
      btn_OK.Location = New Point(50, 350)
      AddHandler btn_OK.Click, AddressOf Handler_Close
      Me.Controls.Add(btn_OK)

   End Sub

   Private Sub ApplyLanguage()
      Me.Text = "Print confirmation"
      lbl_Heading.Text = "Print confirmation"
      lbl_InfoLine1.Text = "Your document, The Race list"
      lbl_InfoLine2.Text = "Was printed successfully."
      lbl_InfoLine3.Text = "Document Name: "
      lbl_InfoLine4.Text = "Located in: "
      btn_OK.Text = "OK"
      chbox_DisableThis.Text = "Do not show this again"
      lbl_OKInfo.Text = "Click anywhere inside this window or press ENTER to close"
   End Sub

   ''' <summary>
   ''' Shared click handler for every child control; the sender is compared by reference, and only
   ''' the check box is let through without closing.
   ''' </summary>
   Private Sub Handler_Close(ByVal Sender As Object, ByVal e As System.EventArgs)
      If Sender Is chbox_DisableThis Then Return
      Me.Close()
   End Sub

   ''' <summary>
   ''' Focus is set in Shown rather than Load, because a control cannot take focus until the form is
   ''' visible.
   ''' </summary>
   Private Sub PrtInfo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
      btn_OK.Focus()
   End Sub

End Class
