''' <summary>
''' A dialog that places itself near the top of the screen, centred on F0's width, and fills its
''' button caption and warning text from language strings. Each of the three change buttons opens
''' its own follow-up dialog modally, disposes it, and copies that dialog's result into this form's
''' DialogResult. Setting DialogResult closes this form when it is shown modally, so the caller
''' receives the child's outcome, or Cancel from the Cancel button.
''' </summary>
Public Class frm_ChOss0

    Private Sub frm_ChOss0_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' X is half F0's width minus half this form's width: with F0 900 wide and this form 400
        ' wide, the result is 450 - 200 = 250.
        Me.Location = New Point(CInt(F0.Width / 2) - CInt(Me.Width / 2), 30)

        '=====================================================================
        '===   Assign Language items
        '=====================================================================
        '
        ApplyLanguage()

    End Sub
    Private Sub frm_ChOss0_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, including the return from a child dialog, so focus goes
        ' back to Cancel each time.
        Me.btn_Cancel.Focus()
    End Sub
    Private Sub ApplyLanguage()

        '-- Set the Form Title
        Me.Text = "Updating the Online Score Sheets"

        '-- Apply the Language
        Select Case Comp.Type
            ' Any Comp.Type other than these three leaves the button's existing caption unchanged.
            Case "Ind"
                btn_ChangeTPI.Text = txtComT031
            Case "Pair"
                btn_ChangeTPI.Text = txtComT032
            Case "Team"
                btn_ChangeTPI.Text = txtComT033
        End Select


        Dim backupAdvice As String = "It is also highly recommended to create a backup of your SyveVel data before you make any updates to the Online Score Sheets. This is done from the main menu 'File – Backup'."

        ' The backup advice goes between the third and fourth language strings, and a wider gap
        ' sets off the last one.
        rtbox_Warning.Text = txtF20T301 & vbNewLine & vbNewLine _
                            & txtF20T302 & vbNewLine & vbNewLine _
                            & txtF20T303 & vbNewLine & vbNewLine _
                            & backupAdvice & vbNewLine & vbNewLine _
                            & txtF20T304 & vbNewLine & vbNewLine & vbNewLine _
                            & txtF20T305

    End Sub
    Private Sub btn_ChangeTPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangeTPI.Click
        Dim obj_F0 As New frm_ChOss1
        Dim result As DialogResult
        result = obj_F0.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' before its result is forwarded.
        obj_F0.Dispose()
        Me.DialogResult = result
    End Sub
    Private Sub btn_ChangeRaces_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangeRaces.Click
        Dim obj_F0 As New frm_ChOss2
        Dim result As DialogResult
        result = obj_F0.ShowDialog()
        obj_F0.Dispose()
        Me.DialogResult = result
    End Sub
    Private Sub btn_ChangePoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangePoints.Click
        Dim obj_F0 As New frm_ChOss3
        Dim result As DialogResult
        result = obj_F0.ShowDialog()
        obj_F0.Dispose()
        Me.DialogResult = result
    End Sub
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
