''' <summary>
''' Intro message of a finals configuration, shown by frm_Finals when the user picks one. The
''' caller sets AccessibleName to "Default" or "LowerFinals" before ShowDialog.
''' </summary>
Public Class frm_MsgBox

    ''' <summary>
    ''' Load calls ApplyLanguage, so every caption and the info text are set from AccessibleName
    ''' before the dialog first appears.
    ''' </summary>
    Private Sub frm_MsgBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ApplyLanguage()
    End Sub

    Private Sub ApplyLanguage()
        ' nl2 holds two line breaks, which leave a blank line between paragraphs in the info box.
        Dim nl2 As String = vbCrLf & vbCrLf
        ' Units is the plural display name from Comp, and it is spliced into both info texts.
        Dim Units As String = Comp.DisplayTypePlural(False)
        ' Common is appended to the end of every info text, so the editing rules appear for both
        ' configurations.
        Dim Common As String = "You can change the number of lines of each semi-final and final in its box. " & _
                               "Each change is checked and saved at once; the text above the boxes shows the result " & _
                               "in black when the configuration is OK, in blue when it is allowed but not commonly used, " & _
                               "and in red when it cannot be used." & nl2 & _
                               "The configuration can no longer be changed once the semi-finals or finals have started."

        ' The button caption comes from the shared text txtComT010, while the window title,
        ' heading and info texts below are fixed English strings.
        btn_OK.Text = txtComT010
        ' An AccessibleName other than the two cases matches nothing, so the title, heading and
        ' info text keep their designer values.
        Select Case Me.AccessibleName
            Case "Default"
                Me.Text = "Default Configuration"
                lbl_Heading.Text = "Default Configuration"
                ' The layouts described here are the ones frm_Finals builds in hdlr_btn_Default_Click.
                If Comp.NumSemiFinals = 0 Then
                    tbox_Info.Text = "The default configuration has no semi-finals. The finals are built from the last session: " & _
                                     "the A-Final gets as many lines as the first heat of the last session, and further finals " & _
                                     "(B, C, ...) of the same size are added until all " & Units & " of the last session have a line. " & _
                                     "The last final takes the lines that are left." & nl2 & Common
                Else
                    ' Any nonzero Comp.NumSemiFinals takes this branch, and the text always
                    ' describes two semi-finals.
                    tbox_Info.Text = "The default configuration has two semi-finals and one A-Final, all with the same number of lines. " & _
                                     "That number is the number of lines in the first heat of the last session, one less if two " & _
                                     "semi-finals of that size would need more lines than the last session has. If the last session has only " & _
                                     "one heat, each semi-final gets half of its lines." & nl2 & Common
                End If
            Case "LowerFinals"
                Me.Text = "Lower Finals (IMGA) Configuration"
                lbl_Heading.Text = "Lower Finals (IMGA) Configuration"
                ' The layout described here is the one frm_Finals builds in hdlr_btn_LowerFinals_Click.
                tbox_Info.Text = "The Lower Finals configuration has two semi-finals and an A-Final and a B-Final, all with the same " & _
                                 "number of lines. The other " & Units & " of the last session ride in further finals (C, D, ...) " & _
                                 "of the same size; the last final takes the lines that are left." & nl2 & _
                                 "The two semi-finals and the A and B Finals always keep the same number of lines: a change in one " & _
                                 "of them is copied to the others, and the B-Final box is locked." & nl2 & Common
        End Select
        ' Setting SelectionLength to 0 removes any selection in the info box, so the text is not
        ' shown highlighted.
        tbox_Info.SelectionLength = 0
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Setting DialogResult on a modal form closes it and returns OK from ShowDialog to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
