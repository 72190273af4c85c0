''' <summary>
''' A dialog that lets the user choose options for printing, reading its starting values from two
''' Boolean arrays the caller supplies. The constructor keeps references to both arrays. Load sets
''' the captions, restores the hat colour choice from options(1) and enables four check boxes from
''' entries 3 to 6 of the enabled array. OK copies eight check box states into options(1) to
''' options(8), which shows up in the caller's array because only the reference was stored. Cancel
''' leaves that array untouched. Index 0 is never read, so the arrays need at least 9 and 7
''' elements.
''' </summary>
Public Class frm_PrtSS

   Public Sub New(ByRef newOptions() As Boolean, ByVal newEnabled() As Boolean)
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call
      lcOptions = newOptions
      lcEnabled = newEnabled

   End Sub

   ''' <summary>
   ''' Holds the caller's own array, not a copy, so the writes in btn_OK_Click are what hand the
   ''' results back.
   ''' </summary>
   Dim lcOptions() As Boolean
   Dim lcEnabled() As Boolean

   Private Sub PrtSS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ApplyLanguage()

      ' The short-code box is cleared and disabled first; if the next line changes the hat colour
      ' state, CheckedChanged enables it again.
      chbox_UseHatColorShortCode.Checked = False
      chbox_UseHatColorShortCode.Enabled = False
      chbox_UseHatColor.Checked = lcOptions(1)

      ' Entries 3 to 6 of lcEnabled match entries 3 to 6 of lcOptions, one per optional print
      ' column.
      If lcEnabled(3) Then
         chbox_PrintStartTimes.Enabled = True
      Else
         chbox_PrintStartTimes.Enabled = False
      End If

      If lcEnabled(4) Then
         chbox_PrintArenaName.Enabled = True
      Else
         chbox_PrintArenaName.Enabled = False
      End If

      If lcEnabled(5) Then
         chbox_PrintAssistantReferees.Enabled = True
      Else
         chbox_PrintAssistantReferees.Enabled = False
      End If

      If lcEnabled(6) Then
         chbox_PrintArenaParty.Enabled = True
      Else
         chbox_PrintArenaParty.Enabled = False
      End If

   End Sub

   Private Sub ApplyLanguage()
      Me.Text = M15.txtF77T101
      lbl_Heading.Text = M15.txtF77T102
      chbox_UseHatColor.Text = M15.txtF77T111
      chbox_UseHatColorShortCode.Text = "Also print Hat Colour Short Codes"
      btn_OK.Text = M15.txtComT012
      btn_Cancel.Text = M15.txtF77T121
   End Sub

   ''' <summary>
   ''' Both branches clear the short-code box, so every toggle of the hat colour box resets that
   ''' choice.
   ''' </summary>
   Private Sub chbox_UseHatColor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_UseHatColor.CheckedChanged
      If chbox_UseHatColor.Checked = True Then
         chbox_UseHatColorShortCode.Enabled = True
         chbox_UseHatColorShortCode.Checked = False
      Else
         chbox_UseHatColorShortCode.Enabled = False
         chbox_UseHatColorShortCode.Checked = False
      End If
   End Sub

   Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
      lcOptions(1) = chbox_UseHatColor.Checked
      lcOptions(2) = chbox_UseHatColorShortCode.Checked
      lcOptions(3) = chbox_PrintStartTimes.Checked
      lcOptions(4) = chbox_PrintArenaName.Checked
      lcOptions(5) = chbox_PrintAssistantReferees.Checked
      lcOptions(6) = chbox_PrintArenaParty.Checked
      lcOptions(7) = chbox_PPonAllPages.Checked
      lcOptions(8) = chbox_CFasFirstColumn.Checked
      ' Setting DialogResult tells a ShowDialog caller that lcOptions has just been updated;
      ' Cancel sets Cancel and writes nothing.
      Me.DialogResult = DialogResult.OK
      Me.Close()
   End Sub

   Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
      Me.DialogResult = DialogResult.Cancel
      Me.Close()
   End Sub

End Class
