''' <summary>
''' The six score-sheet switches of frm_OSS. The caller puts them in AccessibleName as a CSV of
''' Booleans in the order TotalsOnly, PosMode, OSSCountBack, OSSAutoUploadMode, AssistLiveStream,
''' OSSTestMode, and in AccessibleDescription whether session 1 has started and whether the last
''' session is closed. OK writes all six back to AccessibleName in the same order; Cancel leaves
''' it as it was.
''' </summary>
Public Class frm_OSSswitches

    Private chbox_Switch() As CheckBox

    Private Sub frm_OSSswitches_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Switches() As String = Me.AccessibleName.Split(","c)
        Dim State() As String = Me.AccessibleDescription.Split(","c)
        Dim i As Integer

        chbox_Switch = New CheckBox() {chbox_TotalsOnly, chbox_PosMode, chbox_CountBack, _
                                       chbox_AutoUploadCurHeat, chbox_AssistLiveStream, chbox_OSSTestMode}
        Me.ApplyLanguage()

        For i = 0 To 5
            chbox_Switch(i).Checked = CBool(Switches(i))
        Next

        ' Totals Only decides how every result is entered, so it cannot change once session 1 has
        ' results (frm_OSS reports an error if it does).
        lbl_Info.Text = ""
        If CBool(State(0)) Then
            chbox_TotalsOnly.Enabled = False
            lbl_Info.Text = "Session 1 has started, so Totals Only can no longer be changed."
        End If
        If CBool(State(1)) Then
            If lbl_Info.Text <> "" Then lbl_Info.Text = lbl_Info.Text & vbCrLf
            lbl_Info.Text = lbl_Info.Text & "The last session is closed; the switches now apply to the semi-finals and finals."
        End If
    End Sub

    Private Sub ApplyLanguage()
        Me.Text = "Score Sheet Switches"
        lbl_Heading.Text = "Score Sheet Switches"
        chbox_PosMode.Text = txtF05T256
        chbox_CountBack.Text = txtF05T252
        chbox_AutoUploadCurHeat.Text = txtF05T254
        chbox_OSSTestMode.Text = txtF05T251
        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim i As Integer
        Dim Result As String = ""

        For i = 0 To 5
            If i > 0 Then Result = Result & ","
            Result = Result & CStr(chbox_Switch(i).Checked)
        Next
        Me.AccessibleName = Result
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
