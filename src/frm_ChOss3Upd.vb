''' <summary>
''' Form to Choose a new Point Value for a penalty code
''' </summary>
''' <remarks></remarks>
Public Class frm_ChOss3Upd

    ''' <summary>
    ''' New replaces this array with the caller's array, so the declared size has no effect and the
    ''' OK button writes straight into the array the caller holds.
    ''' </summary>
    Private wrk_Values(1) As String

    Private stbox_NewPoint As NumbersOnlyTextBox

    ''' <summary>
    ''' called when the form is being set up
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef newValues() As String)
        '   This call is required by the Windows Form Designer.
        InitializeComponent()

        '   Add any initialization after the InitializeComponent() call.
        wrk_Values = newValues

    End Sub

    ''' <summary>
    ''' Event triggered when the form is loaded
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChOss3Upd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim x As System.Drawing.Font

        '   Position the Form
        Me.Location = New Point(CInt(F0.Width / 2) - CInt(Me.Width / 2), 50)

        '   Apply language
        Call ApplyLanguage()
        rtbox_Info.BackColor = Me.BackColor

        '   Create the input field
        x = New Drawing.Font("Arial", 10, FontStyle.Regular)

        ' The input box is built at load time, 10 pixels right of the auto-sized label and 3
        ' pixels higher than it.
        stbox_NewPoint = New NumbersOnlyTextBox
        stbox_NewPoint.Location = New Point(lbl_NewPoints.Location.X + lbl_NewPoints.Width + 10, lbl_NewPoints.Location.Y - 3)
        stbox_NewPoint.Width = 60
        stbox_NewPoint.TabIndex = 1
        stbox_NewPoint.Font = x
        Me.Controls.Add(stbox_NewPoint)

    End Sub

    ''' <summary>
    ''' Sets the language for all dialog texts
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ApplyLanguage()

        Me.Text = "Enter new Points"
        btn_OK.Text = "OK"
        btn_Cancel.Text = "Cancel"

    End Sub

    ''' <summary>
    ''' Button for accepting the form data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        wrk_Values(0) = stbox_NewPoint.Text
        ' OK answers Yes rather than OK, so callers must test for Yes before reading element 0 of
        ' their array.
        Me.DialogResult = Windows.Forms.DialogResult.Yes

    End Sub

    ''' <summary>
    ''' Button for closing the form without storing the entered information
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
