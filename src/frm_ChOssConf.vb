''' <summary>
''' Shows a notice after an online score sheet update was confirmed or declined. The constructor
''' takes the kind of outcome and a caller-owned one-element flag array. Load picks the title and
''' message from that kind. The OK button writes the checkbox state back into the shared array, so
''' the caller can stop showing these prompts.
''' </summary>
Public Class frm_ChOssConf

    Private wrk_DisableConfirmation(0) As Boolean
    Private wrk_ConfirmationType As String

    Public Sub New(ByVal new_ConfirmationType As String, _
                   ByRef new_DisableConfirmation() As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        wrk_ConfirmationType = new_ConfirmationType
        ' The caller's array reference is kept rather than copied, so writing element 0 later
        ' changes the caller's own flag.
        wrk_DisableConfirmation = new_DisableConfirmation
    End Sub

    Private Sub ChOssConf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        chbox_DisableConfirmation.Text = "In the future, do not display these confirmation prompts."

        ' Only the exact strings "OK" and "Cancel" are recognised; any other value shows an error
        ' box and leaves the designer's title and label text in place.
        If wrk_ConfirmationType = "OK" Then
            Me.Text = "Update confirmed"
            lbl_Message.Text = "Remember to save your changes before returning to the Online Score Sheets."
        ElseIf wrk_ConfirmationType = "Cancel" Then
            Me.Text = "Update declined"
            lbl_Message.Text = "No update was made!"
        Else
            MsgBox("Internal ERROR in ChOssConf_Load")
        End If

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Only this button writes the flag, so closing the window any other way leaves the
        ' caller's value as it was.
        wrk_DisableConfirmation(0) = chbox_DisableConfirmation.Checked
        Me.Close()
    End Sub
End Class
