' Lets the user choose print options for the session summaries and writes the choices back into
' the caller's option array. The caller passes two Boolean arrays. In the enabled array, index 0
' chooses between a Print dialog with Cancel and a Start Upload dialog without Cancel. Indices 1
' and 2 of both arrays belong to the separate-lines and national-flags checkboxes. Arrays are
' reference types, so the stored lcOptions is the caller's array, and values written on OK are
' visible to the caller after the dialog closes.
Option Strict On

Public Class frm_PrtSesSum

    Private lcOptions() As Boolean
    Private lcEnabled() As Boolean

    Public Sub New(ByRef newOptions() As Boolean, newEnabled() As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        ' Hiding the control box removes the title-bar buttons, leaving OK and, when shown, Cancel
        ' as the on-screen ways to close the form.
        Me.ControlBox = False
        lcOptions = newOptions
        lcEnabled = newEnabled
    End Sub

    Private Sub PrtSesSum_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        If lcEnabled(0) = True Then
            btn_OK.Text = "Print"
            btn_Cancel.Visible = True
        ElseIf lcEnabled(0) = False Then
            btn_OK.Text = "Start Upload"
            btn_Cancel.Visible = False
        End If

        Dim bolFont14b As New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim bolFont14u As New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim plnFont12 As New Font("Microsoft Sans Serif", 12, FontStyle.Regular)

        ' Configure controls
        btn_Cancel.Text = "Cancel"
        btn_OK.Font = bolFont14u
        btn_Cancel.Font = bolFont14u
        btn_OK.Size = New Size(180, 80)
        btn_Cancel.Size = New Size(180, 80)
        lbl_Heading.Font = bolFont14b
        chbox_UseSeparateLines.Font = plnFont12
        chbox_UseNationalFlags.Font = plnFont12
        chbox_UseSeparateLines.Text = "Print each riders name on separate lines (pairs only)"
        chbox_UseNationalFlags.Text = "Print National Flags (if assigned)"

        ' A disabled option is also forced unchecked, so pressing OK stores False for it even if
        ' the caller passed True.
        If lcEnabled(1) = True Then
            chbox_UseSeparateLines.Enabled = True
            chbox_UseSeparateLines.Checked = lcOptions(1)
        Else
            chbox_UseSeparateLines.Enabled = False
            chbox_UseSeparateLines.Checked = False
        End If

        'NOTE  for UseNationalFlags   if True then flags to be printed
        If lcEnabled(2) = True Then
            chbox_UseNationalFlags.Enabled = True
            chbox_UseNationalFlags.Checked = lcOptions(2)
        Else
            chbox_UseNationalFlags.Enabled = False
            chbox_UseNationalFlags.Checked = False
        End If

        ' Configure Form
        Me.Text = "Session Summeries print options"
        lbl_Heading.Text = "Print options for the Session Summeries"
    End Sub

    Private Sub frm_PrtSesSum_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Focus is set in Shown because the controls can take focus only once the form is
        ' displayed.
        btn_OK.Focus()
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        ' Only indices 1 and 2 are written back, and only on OK; Cancel leaves the caller's array
        ' as it was.
        lcOptions(1) = chbox_UseSeparateLines.Checked
        lcOptions(2) = chbox_UseNationalFlags.Checked
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
