''' <summary>
''' Shows an about dialog. On load it styles both buttons, fills the labels from language text and
''' version fields, and centres itself over the MDI client area. Clicking the form, the wired labels
''' or Close sets DialogResult to Cancel. Double-clicking the test-data label flips a shared flag,
''' and many clicks on the development-phase label raise an internal error.
''' </summary>
Public Class frm_About
    Private Sub frm_About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim mFont As Font

        Me.MinimizeBox = False
        Me.MaximizeBox = False

        mFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)

        btn_Licence.Font = mFont
        btn_Close.Font = mFont

        ApplyButtonStyle(btn_Licence)
        ApplyButtonStyle(btn_Close)

        ApplyLanguage()

        ' Centres on the MDI client's size: a client width of 1000 and a form width of 400 give X
        ' = (1000 - 400) / 2 = 300.
        Me.Location = New Point(CInt((MyMdiClient.Width - Me.Width) / 2), CInt((MyMdiClient.Height - Me.Height) / 2))

    End Sub

    ''' <summary>
    ''' Most labels take their text from shared language strings, while version and build get fixed
    ''' English prefixes.
    ''' </summary>
    Private Sub ApplyLanguage()
        Me.Text = txtF89T101
        lbl_SyveVel.Text = txtF89T111      'SyveVel
        lbl_Version.Text = "Version " & sp_thisGP_VersionDotReleaseDotFix
        lbl_Build.Text = "Build: " & sp_thisGP_BuildNum
        lbl_Me.Text = txtF89T131            'Questions directed to:
        lbl_MeEmail.Text = txtF89T132       'contact e-mail address
        btn_Close.Text = txtF89T171         'Close
        lbl_Copywrite.Text = txtF89T181     'SyveVel is copyrighted freeware....
    End Sub


    Private Sub frm_About_Click(sender As Object, e As EventArgs) Handles Me.Click
        ' Setting DialogResult closes a modally shown form, so each click handler below ends the
        ' dialog the same way.
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub lbl_SyveVel_Click(sender As Object, e As EventArgs) Handles lbl_SyveVel.Click
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub lbl_Version_Click(sender As Object, e As EventArgs) Handles lbl_Version.Click
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub lbl_Build_Click(sender As Object, e As EventArgs) Handles lbl_Build.Click
        DialogResult = DialogResult.Cancel
    End Sub


    Private Sub lbl_Me_Click(sender As Object, e As EventArgs) Handles lbl_Me.Click
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub lbl_MeEmail_Click(sender As Object, e As EventArgs) Handles lbl_MeEmail.Click
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub tbox_Info_Click(sender As Object, e As EventArgs)
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub lbl_Copywrite_Click(sender As Object, e As EventArgs) Handles lbl_Copywrite.Click
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub lbl_DevelopmentPhase_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        If spDevelopmentPhase Then
            spDevelopmentPhase = False
            MsgBox("Test mode is off")
        Else
            spDevelopmentPhase = True
            MsgBox("Test mode is on!")
        End If
    End Sub

    Private Sub lbl_TestDataInput_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lbl_TestDataInput.MouseDoubleClick
        ' Each double-click inverts the flag and reports the new state, so two double-clicks
        ' restore the starting value.
        If sp_TestDataInput Then
            sp_TestDataInput = False
            MsgBox("Testing of data input is off")
        Else
            sp_TestDataInput = True
            MsgBox("Testing of data input is on!")
        End If
    End Sub

    Private Sub btn_Licence_Click(sender As Object, e As EventArgs) Handles btn_Licence.Click
        Dim thisForm As New frm_Licence
        ' ShowDialog leaves the form undisposed after it closes, so Dispose is called explicitly.
        thisForm.ShowDialog()
        thisForm.Dispose()
    End Sub


    ''' <summary>
    ''' Clicks are counted per dialog instance, starting from zero for each new About form.
    ''' </summary>
    Dim crachClickCounter As Integer = 0

    Private Sub lbl_DevelopmentPhase_Click(sender As Object, e As EventArgs) Handles lbl_DevelopmentPhase.Click
        crachClickCounter += 1
        ' The counter is never reset, so the error fires on the 21st click and on every click
        ' after it.
        If crachClickCounter > 20 Then
            InternalError(20200403010101)
        End If

    End Sub

End Class
